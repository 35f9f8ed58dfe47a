<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMap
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
        Me.grpTyp = New System.Windows.Forms.GroupBox()
        Me.optTyp1 = New System.Windows.Forms.RadioButton()
        Me.optTyp2 = New System.Windows.Forms.RadioButton()
        Me.optTyp3 = New System.Windows.Forms.RadioButton()
        Me.lblX = New System.Windows.Forms.Label()
        Me.cboX = New System.Windows.Forms.ComboBox()
        Me.lblY = New System.Windows.Forms.Label()
        Me.cboY = New System.Windows.Forms.ComboBox()
        Me.grpLabel = New System.Windows.Forms.GroupBox()
        Me.optNR = New System.Windows.Forms.RadioButton()
        Me.optNT = New System.Windows.Forms.RadioButton()
        Me.optTI = New System.Windows.Forms.RadioButton()
        Me.optNO = New System.Windows.Forms.RadioButton()
        Me.grpFlip = New System.Windows.Forms.GroupBox()
        Me.chkFlipV = New System.Windows.Forms.CheckBox()
        Me.chkFlipH = New System.Windows.Forms.CheckBox()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cmdTable = New System.Windows.Forms.Button()
        Me.lblMeldung = New System.Windows.Forms.Label()
        Me.picMap = New System.Windows.Forms.PictureBox()
        Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog()
        Me.grpTyp.SuspendLayout()
        Me.grpLabel.SuspendLayout()
        Me.grpFlip.SuspendLayout()
        CType(Me.picMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'grpTyp
        '
        Me.grpTyp.Controls.Add(Me.optTyp1)
        Me.grpTyp.Controls.Add(Me.optTyp2)
        Me.grpTyp.Controls.Add(Me.optTyp3)
        Me.grpTyp.Location = New System.Drawing.Point(10, 5)
        Me.grpTyp.Name = "grpTyp"
        Me.grpTyp.Size = New System.Drawing.Size(210, 130)
        Me.grpTyp.TabIndex = 0
        Me.grpTyp.TabStop = False
        '
        'optTyp1
        '
        Me.optTyp1.Location = New System.Drawing.Point(10, 18)
        Me.optTyp1.Name = "optTyp1"
        Me.optTyp1.Size = New System.Drawing.Size(190, 20)
        Me.optTyp1.TabIndex = 1
        '
        'optTyp2
        '
        Me.optTyp2.Location = New System.Drawing.Point(10, 40)
        Me.optTyp2.Name = "optTyp2"
        Me.optTyp2.Size = New System.Drawing.Size(190, 36)
        Me.optTyp2.TabIndex = 2
        '
        'optTyp3
        '
        Me.optTyp3.Location = New System.Drawing.Point(10, 80)
        Me.optTyp3.Name = "optTyp3"
        Me.optTyp3.Size = New System.Drawing.Size(190, 36)
        Me.optTyp3.TabIndex = 3
        '
        'lblX
        '
        Me.lblX.Location = New System.Drawing.Point(10, 142)
        Me.lblX.Name = "lblX"
        Me.lblX.Size = New System.Drawing.Size(70, 20)
        Me.lblX.TabIndex = 4
        '
        'cboX
        '
        Me.cboX.Location = New System.Drawing.Point(85, 140)
        Me.cboX.Name = "cboX"
        Me.cboX.Size = New System.Drawing.Size(135, 22)
        Me.cboX.TabIndex = 5
        Me.cboX.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lblY
        '
        Me.lblY.Location = New System.Drawing.Point(10, 170)
        Me.lblY.Name = "lblY"
        Me.lblY.Size = New System.Drawing.Size(70, 20)
        Me.lblY.TabIndex = 6
        '
        'cboY
        '
        Me.cboY.Location = New System.Drawing.Point(85, 168)
        Me.cboY.Name = "cboY"
        Me.cboY.Size = New System.Drawing.Size(135, 22)
        Me.cboY.TabIndex = 7
        Me.cboY.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'grpLabel
        '
        Me.grpLabel.Controls.Add(Me.optNR)
        Me.grpLabel.Controls.Add(Me.optNT)
        Me.grpLabel.Controls.Add(Me.optTI)
        Me.grpLabel.Controls.Add(Me.optNO)
        Me.grpLabel.Location = New System.Drawing.Point(10, 200)
        Me.grpLabel.Name = "grpLabel"
        Me.grpLabel.Size = New System.Drawing.Size(210, 120)
        Me.grpLabel.TabIndex = 8
        Me.grpLabel.TabStop = False
        '
        'optNR
        '
        Me.optNR.Location = New System.Drawing.Point(10, 18)
        Me.optNR.Name = "optNR"
        Me.optNR.Size = New System.Drawing.Size(190, 22)
        Me.optNR.TabIndex = 9
        '
        'optNT
        '
        Me.optNT.Location = New System.Drawing.Point(10, 42)
        Me.optNT.Name = "optNT"
        Me.optNT.Size = New System.Drawing.Size(190, 22)
        Me.optNT.TabIndex = 10
        '
        'optTI
        '
        Me.optTI.Location = New System.Drawing.Point(10, 66)
        Me.optTI.Name = "optTI"
        Me.optTI.Size = New System.Drawing.Size(190, 22)
        Me.optTI.TabIndex = 11
        '
        'optNO
        '
        Me.optNO.Location = New System.Drawing.Point(10, 90)
        Me.optNO.Name = "optNO"
        Me.optNO.Size = New System.Drawing.Size(190, 22)
        Me.optNO.TabIndex = 12
        '
        'grpFlip
        '
        Me.grpFlip.Controls.Add(Me.chkFlipV)
        Me.grpFlip.Controls.Add(Me.chkFlipH)
        Me.grpFlip.Location = New System.Drawing.Point(10, 325)
        Me.grpFlip.Name = "grpFlip"
        Me.grpFlip.Size = New System.Drawing.Size(210, 50)
        Me.grpFlip.TabIndex = 13
        Me.grpFlip.TabStop = False
        '
        'chkFlipV
        '
        Me.chkFlipV.Location = New System.Drawing.Point(10, 20)
        Me.chkFlipV.Name = "chkFlipV"
        Me.chkFlipV.Size = New System.Drawing.Size(90, 22)
        Me.chkFlipV.TabIndex = 14
        '
        'chkFlipH
        '
        Me.chkFlipH.Location = New System.Drawing.Point(105, 20)
        Me.chkFlipH.Name = "chkFlipH"
        Me.chkFlipH.Size = New System.Drawing.Size(90, 22)
        Me.chkFlipH.TabIndex = 15
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(10, 385)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(210, 28)
        Me.cmdSave.TabIndex = 16
        '
        'cmdTable
        '
        Me.cmdTable.Location = New System.Drawing.Point(10, 420)
        Me.cmdTable.Name = "cmdTable"
        Me.cmdTable.Size = New System.Drawing.Size(210, 28)
        Me.cmdTable.TabIndex = 17
        '
        'lblMeldung
        '
        Me.lblMeldung.Location = New System.Drawing.Point(240, 20)
        Me.lblMeldung.Name = "lblMeldung"
        Me.lblMeldung.Size = New System.Drawing.Size(400, 60)
        Me.lblMeldung.TabIndex = 18
        Me.lblMeldung.Visible = False
        '
        'picMap
        '
        Me.picMap.Location = New System.Drawing.Point(230, 10)
        Me.picMap.Name = "picMap"
        Me.picMap.Size = New System.Drawing.Size(540, 520)
        Me.picMap.TabIndex = 19
        Me.picMap.BackColor = System.Drawing.Color.White
        Me.picMap.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        '
        'frmMap
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(780, 540)
        Me.Controls.Add(Me.grpTyp)
        Me.Controls.Add(Me.lblX)
        Me.Controls.Add(Me.cboX)
        Me.Controls.Add(Me.lblY)
        Me.Controls.Add(Me.cboY)
        Me.Controls.Add(Me.grpLabel)
        Me.Controls.Add(Me.grpFlip)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdTable)
        Me.Controls.Add(Me.lblMeldung)
        Me.Controls.Add(Me.picMap)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmMap"
        Me.grpTyp.ResumeLayout(False)
        Me.grpLabel.ResumeLayout(False)
        Me.grpFlip.ResumeLayout(False)
        CType(Me.picMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpTyp As System.Windows.Forms.GroupBox
    Friend WithEvents optTyp1 As System.Windows.Forms.RadioButton
    Friend WithEvents optTyp2 As System.Windows.Forms.RadioButton
    Friend WithEvents optTyp3 As System.Windows.Forms.RadioButton
    Friend WithEvents lblX As System.Windows.Forms.Label
    Friend WithEvents cboX As System.Windows.Forms.ComboBox
    Friend WithEvents lblY As System.Windows.Forms.Label
    Friend WithEvents cboY As System.Windows.Forms.ComboBox
    Friend WithEvents grpLabel As System.Windows.Forms.GroupBox
    Friend WithEvents optNR As System.Windows.Forms.RadioButton
    Friend WithEvents optNT As System.Windows.Forms.RadioButton
    Friend WithEvents optTI As System.Windows.Forms.RadioButton
    Friend WithEvents optNO As System.Windows.Forms.RadioButton
    Friend WithEvents grpFlip As System.Windows.Forms.GroupBox
    Friend WithEvents chkFlipV As System.Windows.Forms.CheckBox
    Friend WithEvents chkFlipH As System.Windows.Forms.CheckBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdTable As System.Windows.Forms.Button
    Friend WithEvents lblMeldung As System.Windows.Forms.Label
    Friend WithEvents picMap As System.Windows.Forms.PictureBox
    Friend WithEvents dlgFileSave As System.Windows.Forms.SaveFileDialog
End Class
