<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGrafik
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
        Me.cmdSpeichern = New System.Windows.Forms.Button()
        Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog()
        Me.SuspendLayout()
        '
        'cmdSpeichern
        '
        Me.cmdSpeichern.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.cmdSpeichern.AutoSize = True
        Me.cmdSpeichern.Location = New System.Drawing.Point(650, 500)
        Me.cmdSpeichern.Name = "cmdSpeichern"
        Me.cmdSpeichern.Size = New System.Drawing.Size(120, 28)
        Me.cmdSpeichern.TabIndex = 0
        '
        'frmGrafik
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(780, 540)
        Me.Controls.Add(Me.cmdSpeichern)
        Me.Name = "frmGrafik"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdSpeichern As System.Windows.Forms.Button
    Friend WithEvents dlgFileSave As System.Windows.Forms.SaveFileDialog
End Class
