<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMuster
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.optEvent = New System.Windows.Forms.RadioButton()
        Me.optPol2 = New System.Windows.Forms.RadioButton()
        Me.optPol3 = New System.Windows.Forms.RadioButton()
        Me.Controls.Add(Me.optEvent)
        Me.Controls.Add(Me.optPol2)
        Me.Controls.Add(Me.optPol3)
    End Sub
    Friend WithEvents optEvent As System.Windows.Forms.RadioButton
    Friend WithEvents optPol2 As System.Windows.Forms.RadioButton
    Friend WithEvents optPol3 As System.Windows.Forms.RadioButton
End Class
