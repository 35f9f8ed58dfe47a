<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmTableau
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
        Me.webTableau = New System.Windows.Forms.WebBrowser()
        Me.lblSznWahl = New System.Windows.Forms.Label()
        Me.txtSznNr = New System.Windows.Forms.TextBox()
        Me.cmdLinks = New System.Windows.Forms.Button()
        Me.cmdRechts = New System.Windows.Forms.Button()
        Me.lblDesWahl = New System.Windows.Forms.Label()
        Me.cboDes = New System.Windows.Forms.ComboBox()
        Me.cmdHoch = New System.Windows.Forms.Button()
        Me.cmdRunter = New System.Windows.Forms.Button()
        Me.cmdSort = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'webTableau
        '
        Me.webTableau.Location = New System.Drawing.Point(10, 10)
        Me.webTableau.Name = "webTableau"
        Me.webTableau.Size = New System.Drawing.Size(760, 470)
        Me.webTableau.TabIndex = 0
        '
        'lblSznWahl
        '
        Me.lblSznWahl.AutoSize = True
        Me.lblSznWahl.Location = New System.Drawing.Point(10, 496)
        Me.lblSznWahl.Name = "lblSznWahl"
        Me.lblSznWahl.TabIndex = 1
        '
        'txtSznNr
        '
        Me.txtSznNr.Location = New System.Drawing.Point(140, 492)
        Me.txtSznNr.Name = "txtSznNr"
        Me.txtSznNr.Size = New System.Drawing.Size(40, 22)
        Me.txtSznNr.TabIndex = 2
        Me.txtSznNr.Text = "1"
        '
        'cmdLinks
        '
        Me.cmdLinks.Location = New System.Drawing.Point(185, 490)
        Me.cmdLinks.Name = "cmdLinks"
        Me.cmdLinks.Size = New System.Drawing.Size(28, 26)
        Me.cmdLinks.TabIndex = 3
        Me.cmdLinks.Text = "<"
        '
        'cmdRechts
        '
        Me.cmdRechts.Location = New System.Drawing.Point(215, 490)
        Me.cmdRechts.Name = "cmdRechts"
        Me.cmdRechts.Size = New System.Drawing.Size(28, 26)
        Me.cmdRechts.TabIndex = 4
        Me.cmdRechts.Text = ">"
        '
        'lblDesWahl
        '
        Me.lblDesWahl.AutoSize = True
        Me.lblDesWahl.Location = New System.Drawing.Point(270, 496)
        Me.lblDesWahl.Name = "lblDesWahl"
        Me.lblDesWahl.TabIndex = 5
        '
        'cboDes
        '
        Me.cboDes.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDes.Location = New System.Drawing.Point(390, 492)
        Me.cboDes.Name = "cboDes"
        Me.cboDes.Size = New System.Drawing.Size(180, 22)
        Me.cboDes.TabIndex = 6
        '
        'cmdHoch
        '
        Me.cmdHoch.Location = New System.Drawing.Point(575, 490)
        Me.cmdHoch.Name = "cmdHoch"
        Me.cmdHoch.Size = New System.Drawing.Size(28, 26)
        Me.cmdHoch.TabIndex = 7
        Me.cmdHoch.Text = "^"
        '
        'cmdRunter
        '
        Me.cmdRunter.Location = New System.Drawing.Point(605, 490)
        Me.cmdRunter.Name = "cmdRunter"
        Me.cmdRunter.Size = New System.Drawing.Size(28, 26)
        Me.cmdRunter.TabIndex = 8
        Me.cmdRunter.Text = "v"
        '
        'cmdSort
        '
        Me.cmdSort.Location = New System.Drawing.Point(660, 490)
        Me.cmdSort.Name = "cmdSort"
        Me.cmdSort.Size = New System.Drawing.Size(110, 26)
        Me.cmdSort.TabIndex = 9
        '
        'frmTableau
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(780, 525)
        Me.Controls.Add(Me.webTableau)
        Me.Controls.Add(Me.lblSznWahl)
        Me.Controls.Add(Me.txtSznNr)
        Me.Controls.Add(Me.cmdLinks)
        Me.Controls.Add(Me.cmdRechts)
        Me.Controls.Add(Me.lblDesWahl)
        Me.Controls.Add(Me.cboDes)
        Me.Controls.Add(Me.cmdHoch)
        Me.Controls.Add(Me.cmdRunter)
        Me.Controls.Add(Me.cmdSort)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmTableau"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents webTableau As System.Windows.Forms.WebBrowser
    Friend WithEvents lblSznWahl As System.Windows.Forms.Label
    Friend WithEvents txtSznNr As System.Windows.Forms.TextBox
    Friend WithEvents cmdLinks As System.Windows.Forms.Button
    Friend WithEvents cmdRechts As System.Windows.Forms.Button
    Friend WithEvents lblDesWahl As System.Windows.Forms.Label
    Friend WithEvents cboDes As System.Windows.Forms.ComboBox
    Friend WithEvents cmdHoch As System.Windows.Forms.Button
    Friend WithEvents cmdRunter As System.Windows.Forms.Button
    Friend WithEvents cmdSort As System.Windows.Forms.Button
End Class
