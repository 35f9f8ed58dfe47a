<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmMuster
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
        Me.optMulti = New System.Windows.Forms.RadioButton()
        Me.optEvent = New System.Windows.Forms.RadioButton()
        Me.optPol2 = New System.Windows.Forms.RadioButton()
        Me.optPol3 = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.grpTyp.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpTyp
        '
        Me.grpTyp.Controls.Add(Me.optMulti)
        Me.grpTyp.Controls.Add(Me.optEvent)
        Me.grpTyp.Controls.Add(Me.optPol2)
        Me.grpTyp.Controls.Add(Me.optPol3)
        Me.grpTyp.Location = New System.Drawing.Point(10, 5)
        Me.grpTyp.Name = "grpTyp"
        Me.grpTyp.Size = New System.Drawing.Size(220, 130)
        Me.grpTyp.TabIndex = 0
        Me.grpTyp.TabStop = False
        '
        'optMulti
        '
        Me.optMulti.Location = New System.Drawing.Point(10, 18)
        Me.optMulti.Name = "optMulti"
        Me.optMulti.Size = New System.Drawing.Size(200, 24)
        Me.optMulti.TabIndex = 1
        '
        'optEvent
        '
        Me.optEvent.Location = New System.Drawing.Point(10, 44)
        Me.optEvent.Name = "optEvent"
        Me.optEvent.Size = New System.Drawing.Size(200, 24)
        Me.optEvent.TabIndex = 2
        '
        'optPol2
        '
        Me.optPol2.Location = New System.Drawing.Point(10, 70)
        Me.optPol2.Name = "optPol2"
        Me.optPol2.Size = New System.Drawing.Size(200, 24)
        Me.optPol2.TabIndex = 3
        '
        'optPol3
        '
        Me.optPol3.Location = New System.Drawing.Point(10, 96)
        Me.optPol3.Name = "optPol3"
        Me.optPol3.Size = New System.Drawing.Size(200, 24)
        Me.optPol3.TabIndex = 4
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(70, 145)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 28)
        Me.cmdOK.TabIndex = 5
        '
        'frmMuster
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(240, 185)
        Me.Controls.Add(Me.grpTyp)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMuster"
        Me.grpTyp.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents grpTyp As System.Windows.Forms.GroupBox
    Friend WithEvents optMulti As System.Windows.Forms.RadioButton
    Friend WithEvents optEvent As System.Windows.Forms.RadioButton
    Friend WithEvents optPol2 As System.Windows.Forms.RadioButton
    Friend WithEvents optPol3 As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
