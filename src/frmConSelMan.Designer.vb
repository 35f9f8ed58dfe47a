<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmConSelMan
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
        Me.optAus = New System.Windows.Forms.RadioButton()
        Me.optDiv = New System.Windows.Forms.RadioButton()
        Me.lblDiv = New System.Windows.Forms.Label()
        Me.txtDiversity = New System.Windows.Forms.TextBox()
        Me.optNum = New System.Windows.Forms.RadioButton()
        Me.lblNum = New System.Windows.Forms.Label()
        Me.txtNumber = New System.Windows.Forms.TextBox()
        Me.optRes = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdDist = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'optAus
        '
        Me.optAus.Location = New System.Drawing.Point(10, 10)
        Me.optAus.Name = "optAus"
        Me.optAus.Size = New System.Drawing.Size(330, 22)
        Me.optAus.TabIndex = 0
        '
        'optDiv
        '
        Me.optDiv.Location = New System.Drawing.Point(10, 40)
        Me.optDiv.Name = "optDiv"
        Me.optDiv.Size = New System.Drawing.Size(330, 22)
        Me.optDiv.TabIndex = 1
        '
        'lblDiv
        '
        Me.lblDiv.Location = New System.Drawing.Point(30, 68)
        Me.lblDiv.Name = "lblDiv"
        Me.lblDiv.Size = New System.Drawing.Size(200, 20)
        Me.lblDiv.TabIndex = 2
        '
        'txtDiversity
        '
        Me.txtDiversity.Location = New System.Drawing.Point(240, 65)
        Me.txtDiversity.Name = "txtDiversity"
        Me.txtDiversity.Size = New System.Drawing.Size(60, 22)
        Me.txtDiversity.TabIndex = 3
        '
        'optNum
        '
        Me.optNum.Location = New System.Drawing.Point(10, 95)
        Me.optNum.Name = "optNum"
        Me.optNum.Size = New System.Drawing.Size(330, 22)
        Me.optNum.TabIndex = 4
        '
        'lblNum
        '
        Me.lblNum.Location = New System.Drawing.Point(30, 123)
        Me.lblNum.Name = "lblNum"
        Me.lblNum.Size = New System.Drawing.Size(200, 20)
        Me.lblNum.TabIndex = 5
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(240, 120)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(60, 22)
        Me.txtNumber.TabIndex = 6
        '
        'optRes
        '
        Me.optRes.Location = New System.Drawing.Point(10, 150)
        Me.optRes.Name = "optRes"
        Me.optRes.Size = New System.Drawing.Size(330, 22)
        Me.optRes.TabIndex = 7
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(30, 185)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(130, 28)
        Me.cmdOK.TabIndex = 8
        '
        'cmdDist
        '
        Me.cmdDist.Location = New System.Drawing.Point(180, 185)
        Me.cmdDist.Name = "cmdDist"
        Me.cmdDist.Size = New System.Drawing.Size(130, 28)
        Me.cmdDist.TabIndex = 9
        '
        'frmConSelMan
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(345, 225)
        Me.Controls.Add(Me.optAus)
        Me.Controls.Add(Me.optDiv)
        Me.Controls.Add(Me.lblDiv)
        Me.Controls.Add(Me.txtDiversity)
        Me.Controls.Add(Me.optNum)
        Me.Controls.Add(Me.lblNum)
        Me.Controls.Add(Me.txtNumber)
        Me.Controls.Add(Me.optRes)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdDist)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmConSelMan"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents optAus As System.Windows.Forms.RadioButton
    Friend WithEvents optDiv As System.Windows.Forms.RadioButton
    Friend WithEvents lblDiv As System.Windows.Forms.Label
    Friend WithEvents txtDiversity As System.Windows.Forms.TextBox
    Friend WithEvents optNum As System.Windows.Forms.RadioButton
    Friend WithEvents lblNum As System.Windows.Forms.Label
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents optRes As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdDist As System.Windows.Forms.Button
End Class
