''' <summary>
''' Consistent scenarios of an ensemble: the minimum number of members Nmin for which a scenario
''' must be consistent, then EnsembleLoesung.
''' </summary>
Friend Class frmOptEnsLoe

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmOptEnsLoe_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = X_frmOptEnsLoe
        lbl1.Text = X_frmOptEnsLoe_lbl1
        lbl2.Text = X_frmOptEnsLoe_lbl2
        cmdOK.Text = X_frmOptEnsLoe_cmdOK
        nudNmin.Maximum = Math.Max(EnsZahl, 1)
        nudNmin.Value = Math.Min(Math.Max(Nmin, 1), nudNmin.Maximum)
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Nmin = nudNmin.Value
        Close()
        EnsembleLoesung()
    End Sub

End Class
