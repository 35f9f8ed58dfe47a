<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmStart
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
        Me.lblFentezo = New System.Windows.Forms.Label()
        Me.lblMeldetix = New System.Windows.Forms.Label()
        Me.lblProgramm = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblFentezo
        '
        Me.lblFentezo.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblFentezo.Location = New System.Drawing.Point(20, 20)
        Me.lblFentezo.Name = "lblFentezo"
        Me.lblFentezo.Size = New System.Drawing.Size(420, 30)
        Me.lblFentezo.TabIndex = 0
        Me.lblFentezo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMeldetix
        '
        Me.lblMeldetix.Font = New System.Drawing.Font("Arial", 18.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblMeldetix.Location = New System.Drawing.Point(20, 60)
        Me.lblMeldetix.Name = "lblMeldetix"
        Me.lblMeldetix.Size = New System.Drawing.Size(420, 50)
        Me.lblMeldetix.TabIndex = 1
        Me.lblMeldetix.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblProgramm
        '
        Me.lblProgramm.Font = New System.Drawing.Font("Arial", 11.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblProgramm.Location = New System.Drawing.Point(20, 120)
        Me.lblProgramm.Name = "lblProgramm"
        Me.lblProgramm.Size = New System.Drawing.Size(420, 60)
        Me.lblProgramm.TabIndex = 2
        Me.lblProgramm.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'frmStart
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(460, 200)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblProgramm)
        Me.Controls.Add(Me.lblMeldetix)
        Me.Controls.Add(Me.lblFentezo)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmStart"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblFentezo As System.Windows.Forms.Label
    Friend WithEvents lblMeldetix As System.Windows.Forms.Label
    Friend WithEvents lblProgramm As System.Windows.Forms.Label
End Class
