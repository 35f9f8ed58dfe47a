''' <summary>
''' Provides a text editor child window whose target is set by the shared value txtContext. Contexts
''' 1 and 3 load Texte or AssTexte at the DesZ, DesS position on load and write the edited text back
''' on closing. Context 2 loads nothing and, on closing, saves the box to ScenarioWizard.ini under
''' the local application data folder. That file starts with a language line. Any edit sets CimMod
''' unless the caption is X_Macro.
''' </summary>
Public Class frmTexte

    Private Sub frmTexte_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        Dim zTexte As String = ""
        Dim zPath As String = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)

        If txtContext = 1 Then
            zTexte = txtTexte.Text
            ' Double quotes are stored as single quotes.
            zTexte = zTexte.Replace(Chr(34), "'")
            Texte(DesZ, DesS) = zTexte

            ' Non-empty text enables the comments menu and sets EssayFlag. Empty text clears
            ' neither.
            If zTexte <> "" Then
                frmMain.mnuKommentareZeigen.Enabled = True
                EssayFlag = True
            End If
        End If

        If txtContext = 2 Then
            ' A Sprache outside 1 to 3 leaves zTexte empty, so the file holds only the box text.
            Select Case Sprache
                Case 1
                    zTexte = "lang de" & vbCrLf
                Case 2
                    zTexte = "lang en" & vbCrLf
                Case 3
                    zTexte = "lang es" & vbCrLf
            End Select
            ' CreateDirectory does nothing if the folder exists, and WriteAllText replaces any
            ' earlier file.
            IO.Directory.CreateDirectory(zPath & "\ScW")
            IO.File.WriteAllText(zPath & "\ScW\ScenarioWizard.ini", zTexte & txtTexte.Text)
        End If

        If txtContext = 3 Then
            zTexte = txtTexte.Text
            zTexte = zTexte.Replace(Chr(34), "'")
            AssTexte(DesZ, DesS) = zTexte

            If zTexte <> "" Then
                frmMain.mnuKommentareZeigen.Enabled = True
                EssayFlag = True
            End If
        End If
    End Sub

    Private Sub frmTexte_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Texte in Textbox eintragen

        txtTexte.Font = New Drawing.Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, 0)

        If txtContext = 1 Then
            ' Filling the box raises TextChanged, so CimMod can be set just by opening the window.
            txtTexte.Text = Texte(DesZ, DesS)
        End If

        If txtContext = 3 Then txtTexte.Text = AssTexte(DesZ, DesS)

        txtTexte.Width = Me.Width - 45
        txtTexte.Height = Me.Height - 80
        txtTexte.SelectionStart = 0  ' Sorgt daß der Cursor vorn ist und nicht der Text zu Beginn markiert ist.
    End Sub

    Private Sub txtTexte_TextChanged(sender As Object, e As EventArgs) Handles txtTexte.TextChanged
        If Me.Text <> X_Macro Then CimMod = True
    End Sub

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmTexte_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        txtTexte.Width = Me.Width - 45
        txtTexte.Height = Me.Height - 80
    End Sub

End Class
