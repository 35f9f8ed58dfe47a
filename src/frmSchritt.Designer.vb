<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSchritt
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
        Me.grdSchritt = New System.Windows.Forms.DataGridView()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.cmdProt = New System.Windows.Forms.Button()
        Me.cmdKommentar = New System.Windows.Forms.Button()
        Me.cmdExport = New System.Windows.Forms.Button()
        Me.chkHiddenRows = New System.Windows.Forms.CheckBox()
        Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog()
        CType(Me.grdSchritt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdSchritt
        '
        Me.grdSchritt.AllowUserToAddRows = False
        Me.grdSchritt.AllowUserToDeleteRows = False
        Me.grdSchritt.AllowUserToResizeRows = False
        Me.grdSchritt.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdSchritt.ColumnHeadersVisible = False
        Me.grdSchritt.Location = New System.Drawing.Point(10, 10)
        Me.grdSchritt.Name = "grdSchritt"
        Me.grdSchritt.ReadOnly = True
        Me.grdSchritt.RowHeadersVisible = False
        Me.grdSchritt.Size = New System.Drawing.Size(760, 480)
        Me.grdSchritt.TabIndex = 0
        '
        'cmdTest
        '
        Me.cmdTest.Location = New System.Drawing.Point(10, 500)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(120, 30)
        Me.cmdTest.TabIndex = 1
        '
        'cmdProt
        '
        Me.cmdProt.Location = New System.Drawing.Point(140, 500)
        Me.cmdProt.Name = "cmdProt"
        Me.cmdProt.Size = New System.Drawing.Size(120, 30)
        Me.cmdProt.TabIndex = 2
        '
        'cmdKommentar
        '
        Me.cmdKommentar.Location = New System.Drawing.Point(270, 500)
        Me.cmdKommentar.Name = "cmdKommentar"
        Me.cmdKommentar.Size = New System.Drawing.Size(120, 30)
        Me.cmdKommentar.TabIndex = 3
        '
        'cmdExport
        '
        Me.cmdExport.Location = New System.Drawing.Point(400, 500)
        Me.cmdExport.Name = "cmdExport"
        Me.cmdExport.Size = New System.Drawing.Size(120, 30)
        Me.cmdExport.TabIndex = 4
        '
        'chkHiddenRows
        '
        Me.chkHiddenRows.AutoSize = True
        Me.chkHiddenRows.Location = New System.Drawing.Point(535, 506)
        Me.chkHiddenRows.Name = "chkHiddenRows"
        Me.chkHiddenRows.TabIndex = 5
        '
        'frmSchritt
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(780, 540)
        Me.Controls.Add(Me.grdSchritt)
        Me.Controls.Add(Me.cmdTest)
        Me.Controls.Add(Me.cmdProt)
        Me.Controls.Add(Me.cmdKommentar)
        Me.Controls.Add(Me.cmdExport)
        Me.Controls.Add(Me.chkHiddenRows)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmSchritt"
        CType(Me.grdSchritt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grdSchritt As System.Windows.Forms.DataGridView
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents cmdProt As System.Windows.Forms.Button
    Friend WithEvents cmdKommentar As System.Windows.Forms.Button
    Friend WithEvents cmdExport As System.Windows.Forms.Button
    Friend WithEvents chkHiddenRows As System.Windows.Forms.CheckBox
    Friend WithEvents dlgFileSave As System.Windows.Forms.SaveFileDialog
End Class
