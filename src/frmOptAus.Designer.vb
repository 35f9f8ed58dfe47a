<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOptAus
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Public WithEvents optSuk4 As System.Windows.Forms.RadioButton
    Public WithEvents optSuk3 As System.Windows.Forms.RadioButton
    Public WithEvents optSuk2 As System.Windows.Forms.RadioButton
    Public WithEvents optSuk1 As System.Windows.Forms.RadioButton
    Public WithEvents frmSuk As System.Windows.Forms.GroupBox
    Public WithEvents txtIK As System.Windows.Forms.TextBox
    Public WithEvents opt3 As System.Windows.Forms.RadioButton
    Public WithEvents opt2 As System.Windows.Forms.RadioButton
    Public WithEvents opt1 As System.Windows.Forms.RadioButton
    Public WithEvents frmKons As System.Windows.Forms.GroupBox
    Public WithEvents chkDiagonale As System.Windows.Forms.CheckBox
    Public WithEvents cmdOK As System.Windows.Forms.Button
    Public WithEvents opt5 As System.Windows.Forms.RadioButton
    Public WithEvents opt4 As System.Windows.Forms.RadioButton
    Public WithEvents txtMC As System.Windows.Forms.TextBox
    Public WithEvents frmLoesung As System.Windows.Forms.GroupBox
    Public WithEvents lblDiagonale As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmOptAus))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.frmSuk = New System.Windows.Forms.GroupBox()
        Me.optSuk5 = New System.Windows.Forms.RadioButton()
        Me.optSuk4 = New System.Windows.Forms.RadioButton()
        Me.optSuk3 = New System.Windows.Forms.RadioButton()
        Me.optSuk2 = New System.Windows.Forms.RadioButton()
        Me.optSuk1 = New System.Windows.Forms.RadioButton()
        Me.txtIK = New System.Windows.Forms.TextBox()
        Me.opt3 = New System.Windows.Forms.RadioButton()
        Me.opt2 = New System.Windows.Forms.RadioButton()
        Me.opt1 = New System.Windows.Forms.RadioButton()
        Me.frmKons = New System.Windows.Forms.GroupBox()
        Me.chkDiagonale = New System.Windows.Forms.CheckBox()
        Me.cmdOK = New System.Windows.Forms.Button()
        Me.frmLoesung = New System.Windows.Forms.GroupBox()
        Me.chkZyklen = New System.Windows.Forms.CheckBox()
        Me.opt5 = New System.Windows.Forms.RadioButton()
        Me.opt4 = New System.Windows.Forms.RadioButton()
        Me.txtMC = New System.Windows.Forms.TextBox()
        Me.lblDiagonale = New System.Windows.Forms.Label()
        Me.grpDiagonal = New System.Windows.Forms.GroupBox()
        Me.grpWeights = New System.Windows.Forms.GroupBox()
        Me.optWeight3 = New System.Windows.Forms.RadioButton()
        Me.optWeight2 = New System.Windows.Forms.RadioButton()
        Me.optWeight1 = New System.Windows.Forms.RadioButton()
        Me.frmSelect = New System.Windows.Forms.GroupBox()
        Me.chkSelect = New System.Windows.Forms.CheckBox()
        Me.frmSuk.SuspendLayout()
        Me.frmLoesung.SuspendLayout()
        Me.grpDiagonal.SuspendLayout()
        Me.grpWeights.SuspendLayout()
        Me.frmSelect.SuspendLayout()
        Me.SuspendLayout()
        '
        'frmSuk
        '
        Me.frmSuk.BackColor = System.Drawing.SystemColors.Control
        Me.frmSuk.Controls.Add(Me.optSuk5)
        Me.frmSuk.Controls.Add(Me.optSuk4)
        Me.frmSuk.Controls.Add(Me.optSuk3)
        Me.frmSuk.Controls.Add(Me.optSuk2)
        Me.frmSuk.Controls.Add(Me.optSuk1)
        Me.frmSuk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmSuk.Location = New System.Drawing.Point(866, 24)
        Me.frmSuk.Margin = New System.Windows.Forms.Padding(4)
        Me.frmSuk.Name = "frmSuk"
        Me.frmSuk.Padding = New System.Windows.Forms.Padding(0)
        Me.frmSuk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmSuk.Size = New System.Drawing.Size(218, 216)
        Me.frmSuk.TabIndex = 12
        Me.frmSuk.TabStop = False
        Me.frmSuk.Text = "Sukzession"
        '
        'optSuk5
        '
        Me.optSuk5.AutoSize = True
        Me.optSuk5.Enabled = False
        Me.optSuk5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSuk5.Location = New System.Drawing.Point(31, 181)
        Me.optSuk5.Margin = New System.Windows.Forms.Padding(4)
        Me.optSuk5.Name = "optSuk5"
        Me.optSuk5.Size = New System.Drawing.Size(147, 25)
        Me.optSuk5.TabIndex = 17
        Me.optSuk5.TabStop = True
        Me.optSuk5.Text = "Stochastisch"
        Me.optSuk5.UseVisualStyleBackColor = True
        Me.optSuk5.Visible = False
        '
        'optSuk4
        '
        Me.optSuk4.BackColor = System.Drawing.SystemColors.Control
        Me.optSuk4.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSuk4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSuk4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSuk4.Location = New System.Drawing.Point(31, 133)
        Me.optSuk4.Margin = New System.Windows.Forms.Padding(4)
        Me.optSuk4.Name = "optSuk4"
        Me.optSuk4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSuk4.Size = New System.Drawing.Size(174, 50)
        Me.optSuk4.TabIndex = 16
        Me.optSuk4.TabStop = True
        Me.optSuk4.Text = "Adiabatisch"
        Me.optSuk4.UseVisualStyleBackColor = False
        '
        'optSuk3
        '
        Me.optSuk3.BackColor = System.Drawing.SystemColors.Control
        Me.optSuk3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSuk3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSuk3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSuk3.Location = New System.Drawing.Point(31, 102)
        Me.optSuk3.Margin = New System.Windows.Forms.Padding(4)
        Me.optSuk3.Name = "optSuk3"
        Me.optSuk3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSuk3.Size = New System.Drawing.Size(174, 38)
        Me.optSuk3.TabIndex = 15
        Me.optSuk3.TabStop = True
        Me.optSuk3.Text = "Inkrementell"
        Me.optSuk3.UseVisualStyleBackColor = False
        '
        'optSuk2
        '
        Me.optSuk2.BackColor = System.Drawing.SystemColors.Control
        Me.optSuk2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSuk2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSuk2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSuk2.Location = New System.Drawing.Point(31, 64)
        Me.optSuk2.Margin = New System.Windows.Forms.Padding(4)
        Me.optSuk2.Name = "optSuk2"
        Me.optSuk2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSuk2.Size = New System.Drawing.Size(154, 38)
        Me.optSuk2.TabIndex = 14
        Me.optSuk2.TabStop = True
        Me.optSuk2.Text = "Lokal"
        Me.optSuk2.UseVisualStyleBackColor = False
        '
        'optSuk1
        '
        Me.optSuk1.BackColor = System.Drawing.SystemColors.Control
        Me.optSuk1.Checked = True
        Me.optSuk1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSuk1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optSuk1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSuk1.Location = New System.Drawing.Point(31, 28)
        Me.optSuk1.Margin = New System.Windows.Forms.Padding(4)
        Me.optSuk1.Name = "optSuk1"
        Me.optSuk1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSuk1.Size = New System.Drawing.Size(174, 38)
        Me.optSuk1.TabIndex = 13
        Me.optSuk1.TabStop = True
        Me.optSuk1.Text = "Gobal"
        Me.optSuk1.UseVisualStyleBackColor = False
        '
        'txtIK
        '
        Me.txtIK.AcceptsReturn = True
        Me.txtIK.BackColor = System.Drawing.SystemColors.Window
        Me.txtIK.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtIK.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtIK.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtIK.Location = New System.Drawing.Point(120, 240)
        Me.txtIK.Margin = New System.Windows.Forms.Padding(4)
        Me.txtIK.MaxLength = 0
        Me.txtIK.Name = "txtIK"
        Me.txtIK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtIK.Size = New System.Drawing.Size(74, 28)
        Me.txtIK.TabIndex = 7
        Me.txtIK.Text = "0"
        Me.txtIK.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'opt3
        '
        Me.opt3.BackColor = System.Drawing.SystemColors.Control
        Me.opt3.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt3.Location = New System.Drawing.Point(42, 180)
        Me.opt3.Margin = New System.Windows.Forms.Padding(4)
        Me.opt3.Name = "opt3"
        Me.opt3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt3.Size = New System.Drawing.Size(251, 50)
        Me.opt3.TabIndex = 6
        Me.opt3.TabStop = True
        Me.opt3.Text = "Max. Inkonsistenz:"
        Me.opt3.UseVisualStyleBackColor = False
        '
        'opt2
        '
        Me.opt2.BackColor = System.Drawing.SystemColors.Control
        Me.opt2.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt2.Location = New System.Drawing.Point(42, 120)
        Me.opt2.Margin = New System.Windows.Forms.Padding(4)
        Me.opt2.Name = "opt2"
        Me.opt2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt2.Size = New System.Drawing.Size(252, 50)
        Me.opt2.TabIndex = 5
        Me.opt2.TabStop = True
        Me.opt2.Text = "Schwache Konsistenz"
        Me.opt2.UseVisualStyleBackColor = False
        '
        'opt1
        '
        Me.opt1.BackColor = System.Drawing.SystemColors.Control
        Me.opt1.Checked = True
        Me.opt1.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt1.Location = New System.Drawing.Point(42, 60)
        Me.opt1.Margin = New System.Windows.Forms.Padding(4)
        Me.opt1.Name = "opt1"
        Me.opt1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt1.Size = New System.Drawing.Size(230, 50)
        Me.opt1.TabIndex = 4
        Me.opt1.TabStop = True
        Me.opt1.Text = "Starke Konsistenz"
        Me.opt1.UseVisualStyleBackColor = False
        '
        'frmKons
        '
        Me.frmKons.BackColor = System.Drawing.SystemColors.Control
        Me.frmKons.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmKons.Location = New System.Drawing.Point(24, 24)
        Me.frmKons.Margin = New System.Windows.Forms.Padding(4)
        Me.frmKons.Name = "frmKons"
        Me.frmKons.Padding = New System.Windows.Forms.Padding(0)
        Me.frmKons.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmKons.Size = New System.Drawing.Size(278, 282)
        Me.frmKons.TabIndex = 3
        Me.frmKons.TabStop = False
        Me.frmKons.Text = "Konsistenz"
        '
        'chkDiagonale
        '
        Me.chkDiagonale.BackColor = System.Drawing.SystemColors.Control
        Me.chkDiagonale.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDiagonale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDiagonale.Location = New System.Drawing.Point(20, 32)
        Me.chkDiagonale.Margin = New System.Windows.Forms.Padding(4)
        Me.chkDiagonale.Name = "chkDiagonale"
        Me.chkDiagonale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDiagonale.Size = New System.Drawing.Size(204, 26)
        Me.chkDiagonale.TabIndex = 2
        Me.chkDiagonale.UseVisualStyleBackColor = False
        '
        'cmdOK
        '
        Me.cmdOK.BackColor = System.Drawing.SystemColors.Control
        Me.cmdOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdOK.Location = New System.Drawing.Point(517, 332)
        Me.cmdOK.Margin = New System.Windows.Forms.Padding(4)
        Me.cmdOK.Name = "cmdOK"
        Me.cmdOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdOK.Size = New System.Drawing.Size(98, 38)
        Me.cmdOK.TabIndex = 0
        Me.cmdOK.Text = "&OK"
        Me.cmdOK.UseVisualStyleBackColor = False
        '
        'frmLoesung
        '
        Me.frmLoesung.BackColor = System.Drawing.SystemColors.Control
        Me.frmLoesung.Controls.Add(Me.chkZyklen)
        Me.frmLoesung.Controls.Add(Me.opt5)
        Me.frmLoesung.Controls.Add(Me.opt4)
        Me.frmLoesung.Controls.Add(Me.txtMC)
        Me.frmLoesung.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmLoesung.Location = New System.Drawing.Point(596, 24)
        Me.frmLoesung.Margin = New System.Windows.Forms.Padding(4)
        Me.frmLoesung.Name = "frmLoesung"
        Me.frmLoesung.Padding = New System.Windows.Forms.Padding(0)
        Me.frmLoesung.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmLoesung.Size = New System.Drawing.Size(246, 282)
        Me.frmLoesung.TabIndex = 8
        Me.frmLoesung.TabStop = False
        Me.frmLoesung.Text = "Lösungsmethode"
        '
        'chkZyklen
        '
        Me.chkZyklen.AutoSize = True
        Me.chkZyklen.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkZyklen.Location = New System.Drawing.Point(19, 217)
        Me.chkZyklen.Margin = New System.Windows.Forms.Padding(4)
        Me.chkZyklen.Name = "chkZyklen"
        Me.chkZyklen.Size = New System.Drawing.Size(221, 25)
        Me.chkZyklen.TabIndex = 12
        Me.chkZyklen.Text = "Zyklen mitberechnen"
        Me.chkZyklen.UseVisualStyleBackColor = True
        '
        'opt5
        '
        Me.opt5.BackColor = System.Drawing.SystemColors.Control
        Me.opt5.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt5.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt5.Location = New System.Drawing.Point(20, 111)
        Me.opt5.Margin = New System.Windows.Forms.Padding(4)
        Me.opt5.Name = "opt5"
        Me.opt5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt5.Size = New System.Drawing.Size(194, 38)
        Me.opt5.TabIndex = 11
        Me.opt5.TabStop = True
        Me.opt5.Text = "Monte Carlo:"
        Me.opt5.UseVisualStyleBackColor = False
        '
        'opt4
        '
        Me.opt4.BackColor = System.Drawing.SystemColors.Control
        Me.opt4.Checked = True
        Me.opt4.Cursor = System.Windows.Forms.Cursors.Default
        Me.opt4.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.opt4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opt4.Location = New System.Drawing.Point(20, 38)
        Me.opt4.Margin = New System.Windows.Forms.Padding(4)
        Me.opt4.Name = "opt4"
        Me.opt4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opt4.Size = New System.Drawing.Size(194, 50)
        Me.opt4.TabIndex = 10
        Me.opt4.TabStop = True
        Me.opt4.Text = "Exakt"
        Me.opt4.UseVisualStyleBackColor = False
        '
        'txtMC
        '
        Me.txtMC.AcceptsReturn = True
        Me.txtMC.BackColor = System.Drawing.SystemColors.Window
        Me.txtMC.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMC.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtMC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMC.Location = New System.Drawing.Point(56, 152)
        Me.txtMC.Margin = New System.Windows.Forms.Padding(4)
        Me.txtMC.MaxLength = 0
        Me.txtMC.Name = "txtMC"
        Me.txtMC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMC.Size = New System.Drawing.Size(122, 28)
        Me.txtMC.TabIndex = 9
        Me.txtMC.Text = "10000"
        Me.txtMC.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDiagonale
        '
        Me.lblDiagonale.BackColor = System.Drawing.SystemColors.Control
        Me.lblDiagonale.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDiagonale.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDiagonale.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiagonale.Location = New System.Drawing.Point(42, 35)
        Me.lblDiagonale.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblDiagonale.Name = "lblDiagonale"
        Me.lblDiagonale.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDiagonale.Size = New System.Drawing.Size(204, 26)
        Me.lblDiagonale.TabIndex = 1
        Me.lblDiagonale.Text = "Diagonalelemente"
        '
        'grpDiagonal
        '
        Me.grpDiagonal.Controls.Add(Me.lblDiagonale)
        Me.grpDiagonal.Controls.Add(Me.chkDiagonale)
        Me.grpDiagonal.Location = New System.Drawing.Point(322, 24)
        Me.grpDiagonal.Margin = New System.Windows.Forms.Padding(4)
        Me.grpDiagonal.Name = "grpDiagonal"
        Me.grpDiagonal.Padding = New System.Windows.Forms.Padding(4)
        Me.grpDiagonal.Size = New System.Drawing.Size(251, 79)
        Me.grpDiagonal.TabIndex = 15
        Me.grpDiagonal.TabStop = False
        Me.grpDiagonal.Text = "Diagonalelemente"
        '
        'grpWeights
        '
        Me.grpWeights.Controls.Add(Me.optWeight3)
        Me.grpWeights.Controls.Add(Me.optWeight2)
        Me.grpWeights.Controls.Add(Me.optWeight1)
        Me.grpWeights.Location = New System.Drawing.Point(324, 120)
        Me.grpWeights.Margin = New System.Windows.Forms.Padding(4)
        Me.grpWeights.Name = "grpWeights"
        Me.grpWeights.Padding = New System.Windows.Forms.Padding(4)
        Me.grpWeights.Size = New System.Drawing.Size(248, 186)
        Me.grpWeights.TabIndex = 16
        Me.grpWeights.TabStop = False
        Me.grpWeights.Text = "Gewichte berechnen"
        '
        'optWeight3
        '
        Me.optWeight3.AutoSize = True
        Me.optWeight3.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optWeight3.Location = New System.Drawing.Point(25, 130)
        Me.optWeight3.Margin = New System.Windows.Forms.Padding(4)
        Me.optWeight3.Name = "optWeight3"
        Me.optWeight3.Size = New System.Drawing.Size(191, 25)
        Me.optWeight3.TabIndex = 2
        Me.optWeight3.TabStop = True
        Me.optWeight3.Text = "Attraktorgewichte"
        Me.optWeight3.UseVisualStyleBackColor = True
        '
        'optWeight2
        '
        Me.optWeight2.AutoSize = True
        Me.optWeight2.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optWeight2.Location = New System.Drawing.Point(25, 89)
        Me.optWeight2.Margin = New System.Windows.Forms.Padding(4)
        Me.optWeight2.Name = "optWeight2"
        Me.optWeight2.Size = New System.Drawing.Size(166, 25)
        Me.optWeight2.TabIndex = 1
        Me.optWeight2.TabStop = True
        Me.optWeight2.Text = "Raumgewichte"
        Me.optWeight2.UseVisualStyleBackColor = True
        '
        'optWeight1
        '
        Me.optWeight1.AutoSize = True
        Me.optWeight1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.optWeight1.Location = New System.Drawing.Point(25, 47)
        Me.optWeight1.Margin = New System.Windows.Forms.Padding(4)
        Me.optWeight1.Name = "optWeight1"
        Me.optWeight1.Size = New System.Drawing.Size(83, 25)
        Me.optWeight1.TabIndex = 0
        Me.optWeight1.TabStop = True
        Me.optWeight1.Text = "keine"
        Me.optWeight1.UseVisualStyleBackColor = True
        '
        'frmSelect
        '
        Me.frmSelect.Controls.Add(Me.chkSelect)
        Me.frmSelect.Location = New System.Drawing.Point(866, 254)
        Me.frmSelect.Name = "frmSelect"
        Me.frmSelect.Size = New System.Drawing.Size(218, 68)
        Me.frmSelect.TabIndex = 17
        Me.frmSelect.TabStop = False
        Me.frmSelect.Text = "Selection Manager"
        '
        'chkSelect
        '
        Me.chkSelect.AutoSize = True
        Me.chkSelect.Checked = True
        Me.chkSelect.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSelect.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkSelect.Location = New System.Drawing.Point(32, 28)
        Me.chkSelect.Name = "chkSelect"
        Me.chkSelect.Size = New System.Drawing.Size(177, 26)
        Me.chkSelect.TabIndex = 0
        Me.chkSelect.Text = "Smart Selection"
        Me.chkSelect.UseVisualStyleBackColor = True
        '
        'frmOptAus
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1159, 396)
        Me.Controls.Add(Me.frmSelect)
        Me.Controls.Add(Me.grpWeights)
        Me.Controls.Add(Me.grpDiagonal)
        Me.Controls.Add(Me.frmSuk)
        Me.Controls.Add(Me.txtIK)
        Me.Controls.Add(Me.opt3)
        Me.Controls.Add(Me.opt2)
        Me.Controls.Add(Me.opt1)
        Me.Controls.Add(Me.frmKons)
        Me.Controls.Add(Me.cmdOK)
        Me.Controls.Add(Me.frmLoesung)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(238, 154)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptAus"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = " Auswertungs-Optionen"
        Me.frmSuk.ResumeLayout(False)
        Me.frmSuk.PerformLayout()
        Me.frmLoesung.ResumeLayout(False)
        Me.frmLoesung.PerformLayout()
        Me.grpDiagonal.ResumeLayout(False)
        Me.grpWeights.ResumeLayout(False)
        Me.grpWeights.PerformLayout()
        Me.frmSelect.ResumeLayout(False)
        Me.frmSelect.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents chkZyklen As System.Windows.Forms.CheckBox
    Friend WithEvents grpDiagonal As System.Windows.Forms.GroupBox
    Friend WithEvents grpWeights As System.Windows.Forms.GroupBox
    Friend WithEvents optWeight3 As System.Windows.Forms.RadioButton
    Friend WithEvents optWeight2 As System.Windows.Forms.RadioButton
    Friend WithEvents optWeight1 As System.Windows.Forms.RadioButton
    Friend WithEvents optSuk5 As System.Windows.Forms.RadioButton
    Friend WithEvents frmSelect As System.Windows.Forms.GroupBox
    Friend WithEvents chkSelect As CheckBox
End Class
