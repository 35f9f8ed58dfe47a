<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOptEnsLoe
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
        Me.lbl1 = New System.Windows.Forms.Label()
        Me.nudNmin = New System.Windows.Forms.NumericUpDown()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.cmdOK = New System.Windows.Forms.Button()
        CType(Me.nudNmin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lbl1
        '
        Me.lbl1.Location = New System.Drawing.Point(10, 15)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(290, 20)
        Me.lbl1.TabIndex = 0
        '
        'nudNmin
        '
        Me.nudNmin.Location = New System.Drawing.Point(10, 40)
        Me.nudNmin.Name = "nudNmin"
        Me.nudNmin.Size = New System.Drawing.Size(60, 22)
        Me.nudNmin.TabIndex = 1
        Me.nudNmin.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lbl2
        '
        Me.lbl2.Location = New System.Drawing.Point(80, 42)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(220, 20)
        Me.lbl2.TabIndex = 2
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(110, 75)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 28)
        Me.cmdOK.TabIndex = 3
        '
        'frmOptEnsLoe
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(310, 115)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.nudNmin)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmOptEnsLoe"
        CType(Me.nudNmin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents nudNmin As System.Windows.Forms.NumericUpDown
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
