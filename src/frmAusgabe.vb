' Shows output in a web-browser control inside a child window of frmMain, with buttons to close it
' and to open a print preview. Load sizes and places the window relative to frmMain, lays out the
' browser and buttons, and disables three frmMain menu items. Closing the window by any route
' re-enables those items. Resize repeats the layout so the buttons stay at the bottom and the
' browser fills the space above them.
Option Explicit On

Friend Class frmAusgabe

    Private DruckseitenSettings As New Printing.PageSettings
    Private DruckString As String

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
        InitializeComponent()
        ' Makes the window a child of frmMain and shows frmMain, so the window opens inside the
        ' main frame.
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmAusgabe_FormClosed(sender As System.Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.mnuKonsStat.Enabled = True
        frmMain.mnuProfilAnaP.Enabled = True
        frmMain.mnuDesPower.Enabled = True
    End Sub

    Private Sub frmAusgabe_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Variable = Form deklarieren
        Dim zBreite, zHoehe, zLinks, zOben As Integer

        ' Größe von Form bestimmen
        zBreite = CInt(frmMain.Size.Width * 0.5)
        ' Example: frmMain at 1000 x 800 gives a 500 x 640 window placed at left 250, top 40.
        zHoehe = CInt(frmMain.Height * 0.8)
        Me.Size = New Size(zBreite, zHoehe)

        ' Position für webAusgabeControl bestimmen und webAusgabeControl einbauen
        zLinks = CInt(frmMain.Size.Width * 0.25)
        zOben = CInt(frmMain.Height * 0.05)
        Me.Left = zLinks
        Me.Top = zOben

        webAusgabe.Width = Me.Width - 50
        webAusgabe.Left = 20
        webAusgabe.Height = Me.Height - 120 - cmdExit.Height
        webAusgabe.Top = 30

        ' Position für cmdExit-Button festlegen
        cmdExit.Left = (Me.Width - 240) / 3
        cmdExit.Top = webAusgabe.Top + webAusgabe.Height + 12

        ' Position für cmdDruck-Button festlegen
        cmdDruck.Left = (Me.Width - 240) * 2 / 3 + 120
        cmdDruck.Top = webAusgabe.Top + webAusgabe.Height + 12

        ' Shrinks or grows the window so it ends two caption heights below the buttons. The size
        ' change raises Resize, which lays the controls out again.
        Me.Height = cmdExit.Top + cmdExit.Height + 2 * SystemInformation.CaptionHeight

        ' Variable bei Text- und Tooltext-Einträge initialisieren
        Me.Text = X_frmAusgabe
        cmdDruck.Text = X_frmAusgabe_cmdDruck
        cmdExit.Text = X_frmAusgabe_cmdExit

        ' Disable Menu-Elements
        frmMain.mnuKonsStat.Enabled = False
        frmMain.mnuProfilAnaP.Enabled = False
        frmMain.mnuDesPower.Enabled = False
    End Sub

    Private Sub cmdExit_Click(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
        ' Close raises FormClosed, which re-enables the same three menu items that are set again
        ' below.
        Me.Close()

        ' frmMain enable
        frmMain.mnuKonsStat.Enabled = True
        frmMain.mnuProfilAnaP.Enabled = True
        frmMain.mnuDesPower.Enabled = True
    End Sub

    Private Sub cmdDruck_Click(sender As System.Object, e As System.EventArgs) Handles cmdDruck.Click
        ' The print preview dialog of the browser control handles printing, so the page setup
        ' comes from that dialog.
        webAusgabe.ShowPrintPreviewDialog()
    End Sub

    Private Sub frmAusgabe_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        webAusgabe.Width = Me.Width - 50
        webAusgabe.Left = 20
        ' This height is provisional and is replaced at the end of the method, once the button
        ' position is known.
        webAusgabe.Height = Me.Height - 105 - cmdExit.Height
        webAusgabe.Top = 30

        ' Buttons are pinned to the bottom edge, two caption heights up from the outer height of
        ' the window.
        cmdExit.Top = Me.Height - cmdExit.Height - 2 * SystemInformation.CaptionHeight
        cmdExit.Left = (Me.Width - 240) / 3
        cmdDruck.Left = (Me.Width - 240) * 2 / 3 + 120
        cmdDruck.Top = cmdExit.Top
        ' Keeps a 12-pixel gap between the bottom of the browser and the top of the buttons.
        webAusgabe.Height = cmdExit.Top - webAusgabe.Top - 12
    End Sub
End Class
