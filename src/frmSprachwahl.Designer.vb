<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSprachwahl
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
        Me.cmdDeutsch = New System.Windows.Forms.Button()
        Me.cmdEnglisch = New System.Windows.Forms.Button()
        Me.cmdSpanisch = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cmdDeutsch
        '
        Me.cmdDeutsch.Location = New System.Drawing.Point(20, 20)
        Me.cmdDeutsch.Name = "cmdDeutsch"
        Me.cmdDeutsch.Size = New System.Drawing.Size(100, 30)
        Me.cmdDeutsch.TabIndex = 0
        Me.cmdDeutsch.Text = "Deutsch"
        Me.cmdDeutsch.UseVisualStyleBackColor = True
        '
        'cmdEnglisch
        '
        Me.cmdEnglisch.Location = New System.Drawing.Point(130, 20)
        Me.cmdEnglisch.Name = "cmdEnglisch"
        Me.cmdEnglisch.Size = New System.Drawing.Size(100, 30)
        Me.cmdEnglisch.TabIndex = 1
        Me.cmdEnglisch.Text = "English"
        Me.cmdEnglisch.UseVisualStyleBackColor = True
        '
        'cmdSpanisch
        '
        Me.cmdSpanisch.Location = New System.Drawing.Point(240, 20)
        Me.cmdSpanisch.Name = "cmdSpanisch"
        Me.cmdSpanisch.Size = New System.Drawing.Size(100, 30)
        Me.cmdSpanisch.TabIndex = 2
        Me.cmdSpanisch.Text = "Español"
        Me.cmdSpanisch.UseVisualStyleBackColor = True
        '
        'frmSprachwahl
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(360, 70)
        Me.Controls.Add(Me.cmdSpanisch)
        Me.Controls.Add(Me.cmdEnglisch)
        Me.Controls.Add(Me.cmdDeutsch)
        Me.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSprachwahl"
        Me.Text = " Sprache / Language / Idioma"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents cmdDeutsch As System.Windows.Forms.Button
    Friend WithEvents cmdEnglisch As System.Windows.Forms.Button
    Friend WithEvents cmdSpanisch As System.Windows.Forms.Button
End Class
