<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCIM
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
        Me.lblSelRow = New System.Windows.Forms.Label()
        Me.lstRow = New System.Windows.Forms.ListBox()
        Me.lblSelCol = New System.Windows.Forms.Label()
        Me.lstCol = New System.Windows.Forms.ListBox()
        Me.lblTitel = New System.Windows.Forms.Label()
        Me.grdSektor = New System.Windows.Forms.DataGridView()
        Me.lblExp = New System.Windows.Forms.Label()
        Me.txtExp = New System.Windows.Forms.TextBox()
        Me.lblQuota = New System.Windows.Forms.Label()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.lblSaved = New System.Windows.Forms.Label()
        CType(Me.grdSektor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblSelRow
        '
        Me.lblSelRow.Location = New System.Drawing.Point(10, 10)
        Me.lblSelRow.Name = "lblSelRow"
        Me.lblSelRow.Size = New System.Drawing.Size(230, 20)
        Me.lblSelRow.TabIndex = 0
        '
        'lstRow
        '
        Me.lstRow.Location = New System.Drawing.Point(10, 32)
        Me.lstRow.Name = "lstRow"
        Me.lstRow.Size = New System.Drawing.Size(230, 180)
        Me.lstRow.TabIndex = 1
        '
        'lblSelCol
        '
        Me.lblSelCol.Location = New System.Drawing.Point(10, 222)
        Me.lblSelCol.Name = "lblSelCol"
        Me.lblSelCol.Size = New System.Drawing.Size(230, 20)
        Me.lblSelCol.TabIndex = 2
        '
        'lstCol
        '
        Me.lstCol.Location = New System.Drawing.Point(10, 244)
        Me.lstCol.Name = "lstCol"
        Me.lstCol.Size = New System.Drawing.Size(230, 180)
        Me.lstCol.TabIndex = 3
        '
        'lblTitel
        '
        Me.lblTitel.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitel.Location = New System.Drawing.Point(260, 10)
        Me.lblTitel.Name = "lblTitel"
        Me.lblTitel.Size = New System.Drawing.Size(420, 20)
        Me.lblTitel.TabIndex = 4
        '
        'grdSektor
        '
        Me.grdSektor.AllowUserToAddRows = False
        Me.grdSektor.AllowUserToDeleteRows = False
        Me.grdSektor.AllowUserToResizeRows = False
        Me.grdSektor.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdSektor.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders
        Me.grdSektor.Location = New System.Drawing.Point(260, 35)
        Me.grdSektor.Name = "grdSektor"
        Me.grdSektor.Size = New System.Drawing.Size(420, 180)
        Me.grdSektor.TabIndex = 5
        '
        'lblExp
        '
        Me.lblExp.Location = New System.Drawing.Point(260, 222)
        Me.lblExp.Name = "lblExp"
        Me.lblExp.Size = New System.Drawing.Size(420, 20)
        Me.lblExp.TabIndex = 6
        '
        'txtExp
        '
        Me.txtExp.Location = New System.Drawing.Point(260, 244)
        Me.txtExp.Multiline = True
        Me.txtExp.Name = "txtExp"
        Me.txtExp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtExp.Size = New System.Drawing.Size(420, 180)
        Me.txtExp.TabIndex = 7
        '
        'lblQuota
        '
        Me.lblQuota.Location = New System.Drawing.Point(10, 440)
        Me.lblQuota.Name = "lblQuota"
        Me.lblQuota.Size = New System.Drawing.Size(400, 20)
        Me.lblQuota.TabIndex = 8
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(420, 434)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(120, 30)
        Me.cmdSave.TabIndex = 9
        '
        'lblSaved
        '
        Me.lblSaved.ForeColor = System.Drawing.Color.Green
        Me.lblSaved.Location = New System.Drawing.Point(550, 440)
        Me.lblSaved.Name = "lblSaved"
        Me.lblSaved.Size = New System.Drawing.Size(130, 20)
        Me.lblSaved.TabIndex = 10
        '
        'frmCIM
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(690, 475)
        Me.Controls.Add(Me.lblSelRow)
        Me.Controls.Add(Me.lstRow)
        Me.Controls.Add(Me.lblSelCol)
        Me.Controls.Add(Me.lstCol)
        Me.Controls.Add(Me.lblTitel)
        Me.Controls.Add(Me.grdSektor)
        Me.Controls.Add(Me.lblExp)
        Me.Controls.Add(Me.txtExp)
        Me.Controls.Add(Me.lblQuota)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.lblSaved)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmCIM"
        CType(Me.grdSektor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSelRow As System.Windows.Forms.Label
    Friend WithEvents lstRow As System.Windows.Forms.ListBox
    Friend WithEvents lblSelCol As System.Windows.Forms.Label
    Friend WithEvents lstCol As System.Windows.Forms.ListBox
    Friend WithEvents lblTitel As System.Windows.Forms.Label
    Friend WithEvents grdSektor As System.Windows.Forms.DataGridView
    Friend WithEvents lblExp As System.Windows.Forms.Label
    Friend WithEvents txtExp As System.Windows.Forms.TextBox
    Friend WithEvents lblQuota As System.Windows.Forms.Label
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents lblSaved As System.Windows.Forms.Label
End Class
