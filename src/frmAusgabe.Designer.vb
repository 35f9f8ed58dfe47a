<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAusgabe
    Inherits System.Windows.Forms.Form
#Region "Vom Windows Form Designer generierter Code "
	'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents cmdDruck As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	'HINWEIS: Die folgende Prozedur ist für den Windows Form-Designer notwendig
	'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
	'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAusgabe))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdDruck = New System.Windows.Forms.Button()
        Me.cmdExit = New System.Windows.Forms.Button()
        Me.DruckDokument = New System.Drawing.Printing.PrintDocument()
        Me.webAusgabe = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'cmdDruck
        '
        Me.cmdDruck.BackColor = System.Drawing.SystemColors.Control
        Me.cmdDruck.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdDruck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdDruck.Location = New System.Drawing.Point(408, 774)
        Me.cmdDruck.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdDruck.Name = "cmdDruck"
        Me.cmdDruck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdDruck.Size = New System.Drawing.Size(122, 38)
        Me.cmdDruck.TabIndex = 2
        Me.cmdDruck.Text = "Drucken"
        Me.cmdDruck.UseVisualStyleBackColor = False
        '
        'cmdExit
        '
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExit.Location = New System.Drawing.Point(168, 774)
        Me.cmdExit.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(122, 38)
        Me.cmdExit.TabIndex = 1
        Me.cmdExit.Text = "Schließen"
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'webAusgabe
        '
        Me.webAusgabe.Location = New System.Drawing.Point(12, 23)
        Me.webAusgabe.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webAusgabe.Name = "webAusgabe"
        Me.webAusgabe.Size = New System.Drawing.Size(698, 735)
        Me.webAusgabe.TabIndex = 3
        '
        'frmAusgabe
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(724, 815)
        Me.Controls.Add(Me.webAusgabe)
        Me.Controls.Add(Me.cmdDruck)
        Me.Controls.Add(Me.cmdExit)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(112, 174)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAusgabe"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Ergebnis-Ausgabe"
        Me.ResumeLayout(False)

    End Sub
#End Region
    Friend WithEvents DruckDokument As System.Drawing.Printing.PrintDocument
    Friend WithEvents webAusgabe As System.Windows.Forms.WebBrowser
End Class
