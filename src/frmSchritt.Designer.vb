<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSchritt
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.grdSchritt = New System.Windows.Forms.DataGridView()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.cmdProt = New System.Windows.Forms.Button()
        Me.cmdKommentar = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.chkHiddenRows = New System.Windows.Forms.CheckBox()
        Me.Controls.Add(Me.grdSchritt)
        Me.Controls.Add(Me.cmdTest)
        Me.Controls.Add(Me.cmdProt)
        Me.Controls.Add(Me.cmdKommentar)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.chkHiddenRows)
    End Sub
    Friend WithEvents grdSchritt As System.Windows.Forms.DataGridView
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents cmdProt As System.Windows.Forms.Button
    Friend WithEvents cmdKommentar As System.Windows.Forms.Button
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents chkHiddenRows As System.Windows.Forms.CheckBox
End Class
