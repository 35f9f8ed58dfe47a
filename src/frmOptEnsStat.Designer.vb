<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOptEnsStat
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
        Me.grpAusgabe = New System.Windows.Forms.GroupBox()
        Me.optText = New System.Windows.Forms.RadioButton()
        Me.optGraf = New System.Windows.Forms.RadioButton()
        Me.grpGewicht = New System.Windows.Forms.GroupBox()
        Me.optGew = New System.Windows.Forms.RadioButton()
        Me.optUng = New System.Windows.Forms.RadioButton()
        Me.grpWerte = New System.Windows.Forms.GroupBox()
        Me.optAbs = New System.Windows.Forms.RadioButton()
        Me.optRel = New System.Windows.Forms.RadioButton()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.grpAusgabe.SuspendLayout()
        Me.grpGewicht.SuspendLayout()
        Me.grpWerte.SuspendLayout()
        Me.SuspendLayout()
        '
        'grpAusgabe
        '
        Me.grpAusgabe.Controls.Add(Me.optText)
        Me.grpAusgabe.Controls.Add(Me.optGraf)
        Me.grpAusgabe.Location = New System.Drawing.Point(10, 5)
        Me.grpAusgabe.Name = "grpAusgabe"
        Me.grpAusgabe.Size = New System.Drawing.Size(300, 45)
        Me.grpAusgabe.TabIndex = 0
        Me.grpAusgabe.TabStop = False
        '
        'optText
        '
        Me.optText.Location = New System.Drawing.Point(10, 15)
        Me.optText.Name = "optText"
        Me.optText.Size = New System.Drawing.Size(135, 24)
        Me.optText.TabIndex = 0
        '
        'optGraf
        '
        Me.optGraf.Location = New System.Drawing.Point(155, 15)
        Me.optGraf.Name = "optGraf"
        Me.optGraf.Size = New System.Drawing.Size(135, 24)
        Me.optGraf.TabIndex = 1
        '
        'grpGewicht
        '
        Me.grpGewicht.Controls.Add(Me.optGew)
        Me.grpGewicht.Controls.Add(Me.optUng)
        Me.grpGewicht.Location = New System.Drawing.Point(10, 55)
        Me.grpGewicht.Name = "grpGewicht"
        Me.grpGewicht.Size = New System.Drawing.Size(300, 45)
        Me.grpGewicht.TabIndex = 1
        Me.grpGewicht.TabStop = False
        '
        'optGew
        '
        Me.optGew.Location = New System.Drawing.Point(10, 15)
        Me.optGew.Name = "optGew"
        Me.optGew.Size = New System.Drawing.Size(135, 24)
        Me.optGew.TabIndex = 0
        '
        'optUng
        '
        Me.optUng.Location = New System.Drawing.Point(155, 15)
        Me.optUng.Name = "optUng"
        Me.optUng.Size = New System.Drawing.Size(135, 24)
        Me.optUng.TabIndex = 1
        '
        'grpWerte
        '
        Me.grpWerte.Controls.Add(Me.optAbs)
        Me.grpWerte.Controls.Add(Me.optRel)
        Me.grpWerte.Location = New System.Drawing.Point(10, 105)
        Me.grpWerte.Name = "grpWerte"
        Me.grpWerte.Size = New System.Drawing.Size(300, 45)
        Me.grpWerte.TabIndex = 2
        Me.grpWerte.TabStop = False
        '
        'optAbs
        '
        Me.optAbs.Location = New System.Drawing.Point(10, 15)
        Me.optAbs.Name = "optAbs"
        Me.optAbs.Size = New System.Drawing.Size(135, 24)
        Me.optAbs.TabIndex = 0
        '
        'optRel
        '
        Me.optRel.Location = New System.Drawing.Point(155, 15)
        Me.optRel.Name = "optRel"
        Me.optRel.Size = New System.Drawing.Size(135, 24)
        Me.optRel.TabIndex = 1
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(110, 160)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 28)
        Me.cmdOK.TabIndex = 3
        '
        'frmOptEnsStat
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(320, 198)
        Me.Controls.Add(Me.grpAusgabe)
        Me.Controls.Add(Me.grpGewicht)
        Me.Controls.Add(Me.grpWerte)
        Me.Controls.Add(Me.cmdOK)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptEnsStat"
        Me.grpAusgabe.ResumeLayout(False)
        Me.grpGewicht.ResumeLayout(False)
        Me.grpWerte.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grpAusgabe As System.Windows.Forms.GroupBox
    Friend WithEvents optText As System.Windows.Forms.RadioButton
    Friend WithEvents optGraf As System.Windows.Forms.RadioButton
    Friend WithEvents grpGewicht As System.Windows.Forms.GroupBox
    Friend WithEvents optGew As System.Windows.Forms.RadioButton
    Friend WithEvents optUng As System.Windows.Forms.RadioButton
    Friend WithEvents grpWerte As System.Windows.Forms.GroupBox
    Friend WithEvents optAbs As System.Windows.Forms.RadioButton
    Friend WithEvents optRel As System.Windows.Forms.RadioButton
    Friend WithEvents cmdOK As System.Windows.Forms.Button
End Class
