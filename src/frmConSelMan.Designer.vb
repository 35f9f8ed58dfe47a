<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmConSelMan
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.txtDiversity = New System.Windows.Forms.TextBox()
        Me.Controls.Add(Me.txtNumber)
        Me.Controls.Add(Me.txtDiversity)
    End Sub
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtDiversity As System.Windows.Forms.TextBox
End Class
