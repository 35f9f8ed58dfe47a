<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmPresenter
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.grpPresenter = New System.Windows.Forms.GroupBox()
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
        Me.Controls.Add(Me.grpPresenter)
        Me.Controls.Add(Me.txtAbout)
        Me.Controls.Add(Me.txtExplan)
        Me.Controls.Add(Me.lblTitel)
        Me.Controls.Add(Me.lblSave)
        Me.Controls.Add(Me.lblOutIn)
        Me.Controls.Add(Me.lblDrivers)
        Me.Controls.Add(Me.lblCheck)
        Me.Controls.Add(Me.lblScalePlus)
        Me.Controls.Add(Me.lblScaleMinus)
        Me.Controls.Add(Me.lblBalance)
        Me.Controls.Add(Me.lblStory)
    End Sub
    Friend WithEvents grpPresenter As System.Windows.Forms.GroupBox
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
    Friend lblDes(0), lblVar(0), lblControl(0) As System.Windows.Forms.Label
    Friend cmdScen(0) As System.Windows.Forms.Button
End Class
