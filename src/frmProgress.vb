''' <summary>
''' Progress of long analyses. The analyses set pgbAuswertung.Value (0 to 100) and close the
''' window when they are done; their loops stop once BreakFlag is True.
''' </summary>
Friend Class frmProgress

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmProgress_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = X_frmProgress
        pgbAuswertung.Minimum = 0
        pgbAuswertung.Maximum = 100
        pgbAuswertung.Value = 0
        BreakFlag = False
        Left = (frmMain.ClientSize.Width - Width) \ 2
        Top = (frmMain.ClientSize.Height - Height) \ 3
    End Sub

    ''' <summary>
    ''' Closing the window breaks the running analysis. The analyses close it the same way when
    ''' they end, which leaves BreakFlag True until the next Load clears it.
    ''' </summary>
    Private Sub frmProgress_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason = CloseReason.UserClosing Then BreakFlag = True
    End Sub

End Class
