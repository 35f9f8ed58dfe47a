<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProb1
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmProb1))
        Me.imlProb = New System.Windows.Forms.ImageList(Me.components)
        Me.pnlProb = New System.Windows.Forms.Panel()
        Me.webProb = New System.Windows.Forms.WebBrowser()
        Me.grpProb = New System.Windows.Forms.GroupBox()
        Me.cmdProb = New System.Windows.Forms.Button()
        Me.pnlProb.SuspendLayout()
        Me.grpProb.SuspendLayout()
        Me.SuspendLayout()
        '
        'imlProb
        '
        Me.imlProb.ImageStream = CType(resources.GetObject("imlProb.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlProb.TransparentColor = System.Drawing.Color.Transparent
        Me.imlProb.Images.SetKeyName(0, "x-office-address-book.png")
        '
        'pnlProb
        '
        Me.pnlProb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.pnlProb.Controls.Add(Me.webProb)
        Me.pnlProb.Controls.Add(Me.grpProb)
        Me.pnlProb.Location = New System.Drawing.Point(1, 12)
        Me.pnlProb.Name = "pnlProb"
        Me.pnlProb.Size = New System.Drawing.Size(587, 297)
        Me.pnlProb.TabIndex = 0
        '
        'webProb
        '
        Me.webProb.AllowNavigation = False
        Me.webProb.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.webProb.Location = New System.Drawing.Point(0, 0)
        Me.webProb.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webProb.Name = "webProb"
        Me.webProb.Size = New System.Drawing.Size(587, 297)
        Me.webProb.TabIndex = 2
        '
        'grpProb
        '
        Me.grpProb.Controls.Add(Me.cmdProb)
        Me.grpProb.Location = New System.Drawing.Point(374, 255)
        Me.grpProb.Name = "grpProb"
        Me.grpProb.Size = New System.Drawing.Size(213, 42)
        Me.grpProb.TabIndex = 4
        Me.grpProb.TabStop = False
        '
        'cmdProb
        '
        Me.cmdProb.Dock = System.Windows.Forms.DockStyle.Fill
        Me.cmdProb.Location = New System.Drawing.Point(3, 16)
        Me.cmdProb.Name = "cmdProb"
        Me.cmdProb.Size = New System.Drawing.Size(207, 23)
        Me.cmdProb.TabIndex = 4
        Me.cmdProb.Tag = "cmdClose1"
        Me.cmdProb.Text = "Schließen"
        Me.cmdProb.UseVisualStyleBackColor = True
        '
        'frmProb1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(589, 307)
        Me.Controls.Add(Me.pnlProb)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximumSize = New System.Drawing.Size(1920, 480)
        Me.MinimumSize = New System.Drawing.Size(480, 307)
        Me.Name = "frmProb1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "frmProb1"
        Me.pnlProb.ResumeLayout(False)
        Me.grpProb.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents imlProb As ImageList
    Public WithEvents pnlProb As Panel
    Public WithEvents webProb As WebBrowser
    Friend WithEvents grpProb As GroupBox
    Friend WithEvents cmdProb As Button
End Class
