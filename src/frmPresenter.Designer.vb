<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPresenter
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
        Me.mnuPresenter = New System.Windows.Forms.MenuStrip()
        Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuData = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTab = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInside = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMy = New System.Windows.Forms.ToolStripMenuItem()
        Me.grpPresenter = New System.Windows.Forms.GroupBox()
        Me.optText = New System.Windows.Forms.RadioButton()
        Me.optData = New System.Windows.Forms.RadioButton()
        Me.optBeide = New System.Windows.Forms.RadioButton()
        Me.txtAbout = New System.Windows.Forms.TextBox()
        Me.txtExplan = New System.Windows.Forms.TextBox()
        Me.lblTitel = New System.Windows.Forms.Label()
        Me.lblSave = New System.Windows.Forms.Label()
        Me.lblOutIn = New System.Windows.Forms.Label()
        Me.lblDrivers = New System.Windows.Forms.Label()
        Me.lblCheck = New System.Windows.Forms.Label()
        Me.lblScalePlus = New System.Windows.Forms.Label()
        Me.lblScaleMinus = New System.Windows.Forms.Label()
        Me.lblBalance = New System.Windows.Forms.Label()
        Me.lblStory = New System.Windows.Forms.Label()
        Me.mnuPresenter.SuspendLayout()
        Me.grpPresenter.SuspendLayout()
        Me.SuspendLayout()
        '
        'mnuPresenter
        '
        Me.mnuPresenter.AllowMerge = False
        Me.mnuPresenter.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout, Me.mnuDes, Me.mnuData, Me.mnuTab, Me.mnuInside, Me.mnuMy})
        Me.mnuPresenter.Location = New System.Drawing.Point(0, 0)
        Me.mnuPresenter.Name = "mnuPresenter"
        Me.mnuPresenter.TabIndex = 0
        '
        'mnuAbout
        '
        Me.mnuAbout.Name = "mnuAbout"
        '
        'mnuDes
        '
        Me.mnuDes.Name = "mnuDes"
        '
        'mnuData
        '
        Me.mnuData.Name = "mnuData"
        '
        'mnuTab
        '
        Me.mnuTab.Name = "mnuTab"
        '
        'mnuInside
        '
        Me.mnuInside.Name = "mnuInside"
        '
        'mnuMy
        '
        Me.mnuMy.Name = "mnuMy"
        '
        'grpPresenter
        '
        Me.grpPresenter.Controls.Add(Me.optText)
        Me.grpPresenter.Controls.Add(Me.optData)
        Me.grpPresenter.Controls.Add(Me.optBeide)
        Me.grpPresenter.Location = New System.Drawing.Point(400, 60)
        Me.grpPresenter.Name = "grpPresenter"
        Me.grpPresenter.Size = New System.Drawing.Size(370, 50)
        Me.grpPresenter.TabIndex = 1
        Me.grpPresenter.TabStop = False
        '
        'optText
        '
        Me.optText.Location = New System.Drawing.Point(10, 18)
        Me.optText.Name = "optText"
        Me.optText.Size = New System.Drawing.Size(115, 24)
        Me.optText.TabIndex = 0
        '
        'optData
        '
        Me.optData.Location = New System.Drawing.Point(130, 18)
        Me.optData.Name = "optData"
        Me.optData.Size = New System.Drawing.Size(115, 24)
        Me.optData.TabIndex = 1
        '
        'optBeide
        '
        Me.optBeide.Location = New System.Drawing.Point(250, 18)
        Me.optBeide.Name = "optBeide"
        Me.optBeide.Size = New System.Drawing.Size(115, 24)
        Me.optBeide.TabIndex = 2
        '
        'txtAbout
        '
        Me.txtAbout.Location = New System.Drawing.Point(10, 60)
        Me.txtAbout.Multiline = True
        Me.txtAbout.Name = "txtAbout"
        Me.txtAbout.ReadOnly = True
        Me.txtAbout.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtAbout.Size = New System.Drawing.Size(300, 200)
        Me.txtAbout.TabIndex = 2
        Me.txtAbout.Visible = False
        '
        'txtExplan
        '
        Me.txtExplan.Location = New System.Drawing.Point(10, 60)
        Me.txtExplan.Multiline = True
        Me.txtExplan.Name = "txtExplan"
        Me.txtExplan.ReadOnly = True
        Me.txtExplan.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtExplan.Size = New System.Drawing.Size(300, 200)
        Me.txtExplan.TabIndex = 2
        Me.txtExplan.Visible = False
        '
        'lblTitel
        '
        Me.lblTitel.AutoSize = True
        Me.lblTitel.Location = New System.Drawing.Point(10, 30)
        Me.lblTitel.Name = "lblTitel"
        Me.lblTitel.Size = New System.Drawing.Size(80, 20)
        Me.lblTitel.Visible = False
        '
        'lblSave
        '
        Me.lblSave.AutoSize = False
        Me.lblSave.Location = New System.Drawing.Point(10, 30)
        Me.lblSave.Name = "lblSave"
        Me.lblSave.Size = New System.Drawing.Size(80, 20)
        Me.lblSave.Visible = False
        Me.lblSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblSave.ForeColor = System.Drawing.Color.Blue
        '
        'lblOutIn
        '
        Me.lblOutIn.AutoSize = True
        Me.lblOutIn.Location = New System.Drawing.Point(10, 30)
        Me.lblOutIn.Name = "lblOutIn"
        Me.lblOutIn.Size = New System.Drawing.Size(80, 20)
        Me.lblOutIn.Visible = False
        Me.lblOutIn.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblOutIn.ForeColor = System.Drawing.Color.Blue
        '
        'lblDrivers
        '
        Me.lblDrivers.AutoSize = True
        Me.lblDrivers.Location = New System.Drawing.Point(10, 30)
        Me.lblDrivers.Name = "lblDrivers"
        Me.lblDrivers.Size = New System.Drawing.Size(80, 20)
        Me.lblDrivers.Visible = False
        Me.lblDrivers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblDrivers.ForeColor = System.Drawing.Color.Blue
        '
        'lblCheck
        '
        Me.lblCheck.AutoSize = True
        Me.lblCheck.Location = New System.Drawing.Point(10, 30)
        Me.lblCheck.Name = "lblCheck"
        Me.lblCheck.Size = New System.Drawing.Size(80, 20)
        Me.lblCheck.Visible = False
        Me.lblCheck.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblCheck.ForeColor = System.Drawing.Color.Blue
        '
        'lblScalePlus
        '
        Me.lblScalePlus.AutoSize = True
        Me.lblScalePlus.Location = New System.Drawing.Point(10, 30)
        Me.lblScalePlus.Name = "lblScalePlus"
        Me.lblScalePlus.Size = New System.Drawing.Size(80, 20)
        Me.lblScalePlus.Visible = False
        Me.lblScalePlus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblScalePlus.ForeColor = System.Drawing.Color.Blue
        '
        'lblScaleMinus
        '
        Me.lblScaleMinus.AutoSize = False
        Me.lblScaleMinus.Location = New System.Drawing.Point(10, 30)
        Me.lblScaleMinus.Name = "lblScaleMinus"
        Me.lblScaleMinus.Size = New System.Drawing.Size(80, 20)
        Me.lblScaleMinus.Visible = False
        Me.lblScaleMinus.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblScaleMinus.ForeColor = System.Drawing.Color.Blue
        '
        'lblBalance
        '
        Me.lblBalance.AutoSize = True
        Me.lblBalance.Location = New System.Drawing.Point(10, 30)
        Me.lblBalance.Name = "lblBalance"
        Me.lblBalance.Size = New System.Drawing.Size(80, 20)
        Me.lblBalance.Visible = False
        '
        'lblStory
        '
        Me.lblStory.AutoSize = True
        Me.lblStory.Location = New System.Drawing.Point(10, 30)
        Me.lblStory.Name = "lblStory"
        Me.lblStory.Size = New System.Drawing.Size(80, 20)
        Me.lblStory.Visible = False
        Me.lblStory.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblStory.ForeColor = System.Drawing.Color.Blue
        '
        'frmPresenter
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(780, 540)
        Me.Controls.Add(Me.lblTitel)
        Me.Controls.Add(Me.lblSave)
        Me.Controls.Add(Me.lblOutIn)
        Me.Controls.Add(Me.lblDrivers)
        Me.Controls.Add(Me.lblCheck)
        Me.Controls.Add(Me.lblScalePlus)
        Me.Controls.Add(Me.lblScaleMinus)
        Me.Controls.Add(Me.lblBalance)
        Me.Controls.Add(Me.lblStory)
        Me.Controls.Add(Me.txtExplan)
        Me.Controls.Add(Me.txtAbout)
        Me.Controls.Add(Me.grpPresenter)
        Me.Controls.Add(Me.mnuPresenter)
        Me.Name = "frmPresenter"
        Me.mnuPresenter.ResumeLayout(False)
        Me.mnuPresenter.PerformLayout()
        Me.grpPresenter.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents mnuPresenter As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuTab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuInside As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents grpPresenter As System.Windows.Forms.GroupBox
    Friend WithEvents optText As System.Windows.Forms.RadioButton
    Friend WithEvents optData As System.Windows.Forms.RadioButton
    Friend WithEvents optBeide As System.Windows.Forms.RadioButton
    Friend WithEvents txtAbout As System.Windows.Forms.TextBox
    Friend WithEvents txtExplan As System.Windows.Forms.TextBox
    Friend WithEvents lblTitel As System.Windows.Forms.Label
    Friend WithEvents lblSave As System.Windows.Forms.Label
    Friend WithEvents lblOutIn As System.Windows.Forms.Label
    Friend WithEvents lblDrivers As System.Windows.Forms.Label
    Friend WithEvents lblCheck As System.Windows.Forms.Label
    Friend WithEvents lblScalePlus As System.Windows.Forms.Label
    Friend WithEvents lblScaleMinus As System.Windows.Forms.Label
    Friend WithEvents lblBalance As System.Windows.Forms.Label
    Friend WithEvents lblStory As System.Windows.Forms.Label
End Class
