<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmEnsLad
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
        Me.txtDir = New System.Windows.Forms.TextBox()
        Me.cmdDir = New System.Windows.Forms.Button()
        Me.cboTyp = New System.Windows.Forms.ComboBox()
        Me.lbl2 = New System.Windows.Forms.Label()
        Me.lstDateien = New System.Windows.Forms.ListBox()
        Me.cmdZu = New System.Windows.Forms.Button()
        Me.cmdWeg = New System.Windows.Forms.Button()
        Me.cmdAlle = New System.Windows.Forms.Button()
        Me.lbl3 = New System.Windows.Forms.Label()
        Me.lstEnsemble = New System.Windows.Forms.ListBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.cmdBreak = New System.Windows.Forms.Button()
        Me.dlgOrdner = New System.Windows.Forms.FolderBrowserDialog()
        Me.SuspendLayout()
        '
        'lbl1
        '
        Me.lbl1.Location = New System.Drawing.Point(10, 12)
        Me.lbl1.Name = "lbl1"
        Me.lbl1.Size = New System.Drawing.Size(80, 20)
        Me.lbl1.TabIndex = 0
        '
        'txtDir
        '
        Me.txtDir.Location = New System.Drawing.Point(90, 10)
        Me.txtDir.Name = "txtDir"
        Me.txtDir.Size = New System.Drawing.Size(370, 22)
        Me.txtDir.TabIndex = 1
        '
        'cmdDir
        '
        Me.cmdDir.Location = New System.Drawing.Point(465, 9)
        Me.cmdDir.Name = "cmdDir"
        Me.cmdDir.Size = New System.Drawing.Size(30, 24)
        Me.cmdDir.TabIndex = 2
        Me.cmdDir.Text = "..."
        '
        'cboTyp
        '
        Me.cboTyp.Location = New System.Drawing.Point(10, 40)
        Me.cboTyp.Name = "cboTyp"
        Me.cboTyp.Size = New System.Drawing.Size(485, 22)
        Me.cboTyp.TabIndex = 3
        Me.cboTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'lbl2
        '
        Me.lbl2.Location = New System.Drawing.Point(10, 72)
        Me.lbl2.Name = "lbl2"
        Me.lbl2.Size = New System.Drawing.Size(200, 20)
        Me.lbl2.TabIndex = 4
        '
        'lstDateien
        '
        Me.lstDateien.Location = New System.Drawing.Point(10, 94)
        Me.lstDateien.Name = "lstDateien"
        Me.lstDateien.Size = New System.Drawing.Size(200, 240)
        Me.lstDateien.TabIndex = 5
        Me.lstDateien.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'cmdZu
        '
        Me.cmdZu.Location = New System.Drawing.Point(220, 120)
        Me.cmdZu.Name = "cmdZu"
        Me.cmdZu.Size = New System.Drawing.Size(75, 28)
        Me.cmdZu.TabIndex = 6
        '
        'cmdWeg
        '
        Me.cmdWeg.Location = New System.Drawing.Point(220, 155)
        Me.cmdWeg.Name = "cmdWeg"
        Me.cmdWeg.Size = New System.Drawing.Size(75, 28)
        Me.cmdWeg.TabIndex = 7
        '
        'cmdAlle
        '
        Me.cmdAlle.Location = New System.Drawing.Point(220, 190)
        Me.cmdAlle.Name = "cmdAlle"
        Me.cmdAlle.Size = New System.Drawing.Size(75, 28)
        Me.cmdAlle.TabIndex = 8
        '
        'lbl3
        '
        Me.lbl3.Location = New System.Drawing.Point(305, 72)
        Me.lbl3.Name = "lbl3"
        Me.lbl3.Size = New System.Drawing.Size(190, 20)
        Me.lbl3.TabIndex = 9
        '
        'lstEnsemble
        '
        Me.lstEnsemble.Location = New System.Drawing.Point(305, 94)
        Me.lstEnsemble.Name = "lstEnsemble"
        Me.lstEnsemble.Size = New System.Drawing.Size(190, 240)
        Me.lstEnsemble.TabIndex = 10
        Me.lstEnsemble.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        '
        'cmdOK
        '
        Me.cmdOK.Location = New System.Drawing.Point(150, 345)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.Size = New System.Drawing.Size(100, 28)
        Me.cmdOK.TabIndex = 11
        '
        'cmdBreak
        '
        Me.cmdBreak.Location = New System.Drawing.Point(260, 345)
        Me.cmdBreak.Name = "cmdBreak"
        Me.cmdBreak.Size = New System.Drawing.Size(100, 28)
        Me.cmdBreak.TabIndex = 12
        '
        'dlgOrdner
        '
        '
        'frmEnsLad
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(505, 385)
        Me.Controls.Add(Me.lbl1)
        Me.Controls.Add(Me.txtDir)
        Me.Controls.Add(Me.cmdDir)
        Me.Controls.Add(Me.cboTyp)
        Me.Controls.Add(Me.lbl2)
        Me.Controls.Add(Me.lstDateien)
        Me.Controls.Add(Me.cmdZu)
        Me.Controls.Add(Me.cmdWeg)
        Me.Controls.Add(Me.cmdAlle)
        Me.Controls.Add(Me.lbl3)
        Me.Controls.Add(Me.lstEnsemble)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.cmdBreak)
        Me.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmEnsLad"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lbl1 As System.Windows.Forms.Label
    Friend WithEvents txtDir As System.Windows.Forms.TextBox
    Friend WithEvents cmdDir As System.Windows.Forms.Button
    Friend WithEvents cboTyp As System.Windows.Forms.ComboBox
    Friend WithEvents lbl2 As System.Windows.Forms.Label
    Friend WithEvents lstDateien As System.Windows.Forms.ListBox
    Friend WithEvents cmdZu As System.Windows.Forms.Button
    Friend WithEvents cmdWeg As System.Windows.Forms.Button
    Friend WithEvents cmdAlle As System.Windows.Forms.Button
    Friend WithEvents lbl3 As System.Windows.Forms.Label
    Friend WithEvents lstEnsemble As System.Windows.Forms.ListBox
    Friend WithEvents cmdOK As System.Windows.Forms.Button
    Friend WithEvents cmdBreak As System.Windows.Forms.Button
    Friend WithEvents dlgOrdner As System.Windows.Forms.FolderBrowserDialog
End Class
