''' <summary>
''' Language choice, shown by frmMain.Macro while no "lang" line has set Sprache. Macro waits,
''' pumping events, until Sprache is no longer 0; Macro then calls the language routine. The
''' captions are literal, since no X_ text is set yet.
''' </summary>
Friend Class frmSprachwahl

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmSprachwahl_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Left = (frmMain.ClientSize.Width - Width) \ 2
        Top = (frmMain.ClientSize.Height - Height) \ 3
    End Sub

    Private Sub cmdDeutsch_Click(sender As Object, e As EventArgs) Handles cmdDeutsch.Click
        Sprache = 1
        Close()
    End Sub

    Private Sub cmdEnglisch_Click(sender As Object, e As EventArgs) Handles cmdEnglisch.Click
        Sprache = 2
        Close()
    End Sub

    Private Sub cmdSpanisch_Click(sender As Object, e As EventArgs) Handles cmdSpanisch.Click
        Sprache = 3
        Close()
    End Sub

    ''' <summary>
    ''' Closing by the user without a choice would leave Macro's loop waiting for ever.
    ''' </summary>
    Private Sub frmSprachwahl_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Sprache = 0 And e.CloseReason = CloseReason.UserClosing Then e.Cancel = True
    End Sub

End Class
