<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSukProt
#Region "Windows Form-Designer generierter Code "
	'Das Formular überschreibt den Löschvorgang von Dispose, um die Komponentenliste zu bereinigen.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Wird vom Windows Form-Designer benötigt.
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents txtSukProt As System.Windows.Forms.TextBox
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSukProt))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.txtSukProt = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'txtSukProt
        '
        Me.txtSukProt.AcceptsReturn = True
        Me.txtSukProt.BackColor = System.Drawing.SystemColors.Window
        Me.txtSukProt.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSukProt.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSukProt.Location = New System.Drawing.Point(30, 20)
        Me.txtSukProt.MaxLength = 0
        Me.txtSukProt.Multiline = True
        Me.txtSukProt.Name = "txtSukProt"
        Me.txtSukProt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSukProt.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtSukProt.Size = New System.Drawing.Size(332, 222)
        Me.txtSukProt.TabIndex = 0
        '
        'frmSukProt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(12.0!, 24.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(390, 267)
        Me.Controls.Add(Me.txtSukProt)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(5, 29)
        Me.Name = "frmSukProt"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = " Sukzessionsprotokoll"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
