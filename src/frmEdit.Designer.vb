<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEdit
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEdit))
        Me.grdEdit = New System.Windows.Forms.DataGridView()
        Me.cmdAuf = New System.Windows.Forms.Button()
        Me.cmdAb = New System.Windows.Forms.Button()
        Me.cmdTest = New System.Windows.Forms.Button()
        Me.cmdEnde = New System.Windows.Forms.Button()
        Me.cmdDruck = New System.Windows.Forms.Button()
        Me.DruckDokument = New System.Drawing.Printing.PrintDocument()
        CType(Me.grdEdit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grdEdit
        '
        Me.grdEdit.AllowUserToAddRows = False
        Me.grdEdit.AllowUserToDeleteRows = False
        Me.grdEdit.AllowUserToResizeRows = False
        Me.grdEdit.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdEdit.ColumnHeadersVisible = False
        Me.grdEdit.Location = New System.Drawing.Point(10, 10)
        Me.grdEdit.Name = "grdEdit"
        Me.grdEdit.RowHeadersVisible = False
        Me.grdEdit.Size = New System.Drawing.Size(760, 480)
        Me.grdEdit.TabIndex = 0
        '
        'cmdAuf
        '
        Me.cmdAuf.Image = CType(resources.GetObject("cmdAuf.Image"), System.Drawing.Image)
        Me.cmdAuf.Location = New System.Drawing.Point(10, 500)
        Me.cmdAuf.Name = "cmdAuf"
        Me.cmdAuf.Size = New System.Drawing.Size(28, 30)
        Me.cmdAuf.TabIndex = 1
        Me.cmdAuf.Text = "+"
        Me.cmdAuf.Visible = False
        '
        'cmdAb
        '
        Me.cmdAb.Image = CType(resources.GetObject("cmdAb.Image"), System.Drawing.Image)
        Me.cmdAb.Location = New System.Drawing.Point(42, 500)
        Me.cmdAb.Name = "cmdAb"
        Me.cmdAb.Size = New System.Drawing.Size(28, 30)
        Me.cmdAb.TabIndex = 2
        Me.cmdAb.Text = "-"
        Me.cmdAb.Visible = False
        '
        'cmdTest
        '
        Me.cmdTest.Location = New System.Drawing.Point(330, 500)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(140, 30)
        Me.cmdTest.TabIndex = 3
        Me.cmdTest.Visible = False
        '
        'cmdEnde
        '
        Me.cmdEnde.Location = New System.Drawing.Point(480, 500)
        Me.cmdEnde.Name = "cmdEnde"
        Me.cmdEnde.Size = New System.Drawing.Size(140, 30)
        Me.cmdEnde.TabIndex = 4
        Me.cmdEnde.Visible = False
        '
        'cmdDruck
        '
        Me.cmdDruck.Location = New System.Drawing.Point(630, 500)
        Me.cmdDruck.Name = "cmdDruck"
        Me.cmdDruck.Size = New System.Drawing.Size(140, 30)
        Me.cmdDruck.TabIndex = 5
        Me.cmdDruck.Visible = False
        '
        'frmEdit
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(780, 540)
        Me.Controls.Add(Me.grdEdit)
        Me.Controls.Add(Me.cmdAuf)
        Me.Controls.Add(Me.cmdAb)
        Me.Controls.Add(Me.cmdTest)
        Me.Controls.Add(Me.cmdEnde)
        Me.Controls.Add(Me.cmdDruck)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmEdit"
        CType(Me.grdEdit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdEdit As System.Windows.Forms.DataGridView
    Friend WithEvents cmdAuf As System.Windows.Forms.Button
    Friend WithEvents cmdAb As System.Windows.Forms.Button
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents cmdEnde As System.Windows.Forms.Button
    Friend WithEvents cmdDruck As System.Windows.Forms.Button
    Friend WithEvents DruckDokument As System.Drawing.Printing.PrintDocument
End Class
