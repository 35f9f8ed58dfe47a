''' <summary>
''' Splash window. frmMain_Shown and the language menu items show it for a few seconds and close
''' it themselves.
''' </summary>
Friend Class frmStart

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmStart_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblFentezo.Text = X_Start_lblFentezo
        lblMeldetix.Text = X_Start_lblMeldetix
        lblProgramm.Text = X_Start_lblProgramm
        ' Centred in the main window.
        Left = (frmMain.ClientSize.Width - Width) \ 2
        Top = (frmMain.ClientSize.Height - Height) \ 3
    End Sub

End Class
