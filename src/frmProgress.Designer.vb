<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmProgress
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.pgbAuswertung = New System.Windows.Forms.ProgressBar()
        Me.SuspendLayout()
        '
        'pgbAuswertung
        '
        Me.pgbAuswertung.Location = New System.Drawing.Point(20, 20)
        Me.pgbAuswertung.Name = "pgbAuswertung"
        Me.pgbAuswertung.Size = New System.Drawing.Size(360, 25)
        Me.pgbAuswertung.TabIndex = 0
        '
        'frmProgress
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(400, 65)
        Me.Controls.Add(Me.pgbAuswertung)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProgress"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pgbAuswertung As System.Windows.Forms.ProgressBar
End Class
