<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEdit
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.grdEdit = New System.Windows.Forms.DataGridView()
        Me.cmdAuf = New System.Windows.Forms.Button()
        Me.cmdAb = New System.Windows.Forms.Button()
        Me.cmdEnde = New System.Windows.Forms.Button()
        Me.cmdDruck = New System.Windows.Forms.Button()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.Controls.Add(Me.grdEdit)
        Me.Controls.Add(Me.cmdAuf)
        Me.Controls.Add(Me.cmdAb)
        Me.Controls.Add(Me.cmdEnde)
        Me.Controls.Add(Me.cmdDruck)
        Me.Controls.Add(Me.cmdTest)
    End Sub
    Friend WithEvents grdEdit As System.Windows.Forms.DataGridView
    Friend WithEvents cmdAuf As System.Windows.Forms.Button
    Friend WithEvents cmdAb As System.Windows.Forms.Button
    Friend WithEvents cmdEnde As System.Windows.Forms.Button
    Friend WithEvents cmdDruck As System.Windows.Forms.Button
    Friend WithEvents cmdTest As System.Windows.Forms.Button
End Class
