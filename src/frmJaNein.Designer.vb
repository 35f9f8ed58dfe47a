<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJaNein
#Region "Windows Form Designer generated code"
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
		Me.MdiParent = frmMain
        frmMain.Show()

	End Sub
    'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents cmdNein As System.Windows.Forms.Button
    Public WithEvents cmdJa As System.Windows.Forms.Button
    Public WithEvents lblText As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmJaNein))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdNein = New System.Windows.Forms.Button()
        Me.cmdJa = New System.Windows.Forms.Button()
        Me.lblText = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cmdNein
        '
        Me.cmdNein.AutoSize = True
        Me.cmdNein.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNein.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNein.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNein.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdNein.Location = New System.Drawing.Point(136, 77)
        Me.cmdNein.Name = "cmdNein"
        Me.cmdNein.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNein.Size = New System.Drawing.Size(43, 25)
        Me.cmdNein.TabIndex = 2
        Me.cmdNein.Text = "&Nein"
        Me.cmdNein.UseVisualStyleBackColor = False
        '
        'cmdJa
        '
        Me.cmdJa.BackColor = System.Drawing.SystemColors.Control
        Me.cmdJa.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdJa.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdJa.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdJa.Location = New System.Drawing.Point(47, 77)
        Me.cmdJa.Name = "cmdJa"
        Me.cmdJa.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdJa.Size = New System.Drawing.Size(56, 20)
        Me.cmdJa.TabIndex = 1
        Me.cmdJa.Text = "&Ja"
        Me.cmdJa.UseVisualStyleBackColor = False
        '
        'lblText
        '
        Me.lblText.AutoSize = True
        Me.lblText.BackColor = System.Drawing.SystemColors.Control
        Me.lblText.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblText.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblText.Location = New System.Drawing.Point(25, 11)
        Me.lblText.Name = "lblText"
        Me.lblText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblText.Size = New System.Drawing.Size(16, 9)
        Me.lblText.TabIndex = 0
        Me.lblText.Text = "Text"
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmJaNein
        '
        Me.AcceptButton = Me.cmdNein
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(428, 197)
        Me.Controls.Add(Me.cmdNein)
        Me.Controls.Add(Me.cmdJa)
        Me.Controls.Add(Me.lblText)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(4, 28)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmJaNein"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = " ScenarioWizard"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
