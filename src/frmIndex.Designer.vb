<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIndex
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIndex))
        Me.grdZus = New System.Windows.Forms.DataGridView()
        Me.cmdSave = New System.Windows.Forms.Button()
        Me.cboDelete = New System.Windows.Forms.ComboBox()
        Me.cmdDelete = New System.Windows.Forms.Button()
        Me.cmdInsert = New System.Windows.Forms.Button()
        Me.cboColor = New System.Windows.Forms.ComboBox()
        Me.optColor1 = New System.Windows.Forms.RadioButton()
        Me.optColor2 = New System.Windows.Forms.RadioButton()
        Me.optColor3 = New System.Windows.Forms.RadioButton()
        Me.cmdColor = New System.Windows.Forms.Button()
        Me.grpType = New System.Windows.Forms.GroupBox()
        Me.cmdUpdate = New System.Windows.Forms.Button()
        Me.grpDelete = New System.Windows.Forms.GroupBox()
        Me.grpInsert = New System.Windows.Forms.GroupBox()
        Me.grpColor = New System.Windows.Forms.GroupBox()
        Me.grpName = New System.Windows.Forms.GroupBox()
        Me.cboName = New System.Windows.Forms.ComboBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtNameS = New System.Windows.Forms.TextBox()
        Me.cmdName = New System.Windows.Forms.Button()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblNameS = New System.Windows.Forms.Label()
        CType(Me.grdZus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpType.SuspendLayout()
        Me.grpDelete.SuspendLayout()
        Me.grpInsert.SuspendLayout()
        Me.grpColor.SuspendLayout()
        Me.grpName.SuspendLayout()
        Me.SuspendLayout()
        '
        'grdZus
        '
        Me.grdZus.AllowUserToAddRows = False
        Me.grdZus.AllowUserToDeleteRows = False
        Me.grdZus.AllowUserToResizeColumns = False
        Me.grdZus.AllowUserToResizeRows = False
        Me.grdZus.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.AllCells
        Me.grdZus.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.grdZus.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.grdZus.ColumnHeadersVisible = False
        Me.grdZus.Location = New System.Drawing.Point(275, 106)
        Me.grdZus.Name = "grdZus"
        Me.grdZus.RowHeadersVisible = False
        Me.grdZus.RowHeadersWidth = 62
        Me.grdZus.RowTemplate.Height = 28
        Me.grdZus.Size = New System.Drawing.Size(280, 175)
        Me.grdZus.TabIndex = 0
        '
        'cmdSave
        '
        Me.cmdSave.Location = New System.Drawing.Point(365, 335)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(119, 37)
        Me.cmdSave.TabIndex = 1
        Me.cmdSave.Text = "Speichern"
        Me.cmdSave.UseVisualStyleBackColor = True
        '
        'cboDelete
        '
        Me.cboDelete.FormattingEnabled = True
        Me.cboDelete.Location = New System.Drawing.Point(28, 34)
        Me.cboDelete.Name = "cboDelete"
        Me.cboDelete.Size = New System.Drawing.Size(121, 28)
        Me.cboDelete.TabIndex = 3
        '
        'cmdDelete
        '
        Me.cmdDelete.AutoSize = True
        Me.cmdDelete.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdDelete.Location = New System.Drawing.Point(38, 70)
        Me.cmdDelete.Name = "cmdDelete"
        Me.cmdDelete.Size = New System.Drawing.Size(66, 30)
        Me.cmdDelete.TabIndex = 4
        Me.cmdDelete.Text = "Delete"
        Me.cmdDelete.UseVisualStyleBackColor = True
        '
        'cmdInsert
        '
        Me.cmdInsert.AutoSize = True
        Me.cmdInsert.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdInsert.Location = New System.Drawing.Point(38, 30)
        Me.cmdInsert.Name = "cmdInsert"
        Me.cmdInsert.Size = New System.Drawing.Size(60, 30)
        Me.cmdInsert.TabIndex = 6
        Me.cmdInsert.Text = "Insert"
        Me.cmdInsert.UseVisualStyleBackColor = True
        '
        'cboColor
        '
        Me.cboColor.FormattingEnabled = True
        Me.cboColor.Location = New System.Drawing.Point(30, 30)
        Me.cboColor.Name = "cboColor"
        Me.cboColor.Size = New System.Drawing.Size(121, 28)
        Me.cboColor.TabIndex = 9
        '
        'optColor1
        '
        Me.optColor1.AutoSize = True
        Me.optColor1.Checked = True
        Me.optColor1.Location = New System.Drawing.Point(34, 65)
        Me.optColor1.Name = "optColor1"
        Me.optColor1.Size = New System.Drawing.Size(72, 24)
        Me.optColor1.TabIndex = 11
        Me.optColor1.TabStop = True
        Me.optColor1.Text = "None"
        Me.optColor1.UseVisualStyleBackColor = True
        '
        'optColor2
        '
        Me.optColor2.AutoSize = True
        Me.optColor2.Location = New System.Drawing.Point(34, 90)
        Me.optColor2.Name = "optColor2"
        Me.optColor2.Size = New System.Drawing.Size(127, 24)
        Me.optColor2.TabIndex = 12
        Me.optColor2.Text = "Monochrome"
        Me.optColor2.UseVisualStyleBackColor = True
        '
        'optColor3
        '
        Me.optColor3.AutoSize = True
        Me.optColor3.Location = New System.Drawing.Point(34, 115)
        Me.optColor3.Name = "optColor3"
        Me.optColor3.Size = New System.Drawing.Size(82, 24)
        Me.optColor3.TabIndex = 13
        Me.optColor3.Text = "Bicolor"
        Me.optColor3.UseVisualStyleBackColor = True
        '
        'cmdColor
        '
        Me.cmdColor.AutoSize = True
        Me.cmdColor.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdColor.Location = New System.Drawing.Point(38, 148)
        Me.cmdColor.Name = "cmdColor"
        Me.cmdColor.Size = New System.Drawing.Size(44, 30)
        Me.cmdColor.TabIndex = 14
        Me.cmdColor.Text = "Set"
        Me.cmdColor.UseVisualStyleBackColor = True
        '
        'grpType
        '
        Me.grpType.Controls.Add(Me.cmdUpdate)
        Me.grpType.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpType.Location = New System.Drawing.Point(641, 11)
        Me.grpType.Name = "grpType"
        Me.grpType.Size = New System.Drawing.Size(200, 86)
        Me.grpType.TabIndex = 15
        Me.grpType.TabStop = False
        Me.grpType.Text = "Select indicator type"
        '
        'cmdUpdate
        '
        Me.cmdUpdate.AutoSize = True
        Me.cmdUpdate.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdUpdate.Location = New System.Drawing.Point(42, 31)
        Me.cmdUpdate.Name = "cmdUpdate"
        Me.cmdUpdate.Size = New System.Drawing.Size(72, 30)
        Me.cmdUpdate.TabIndex = 2
        Me.cmdUpdate.Text = "Update"
        Me.cmdUpdate.UseVisualStyleBackColor = True
        '
        'grpDelete
        '
        Me.grpDelete.Controls.Add(Me.cboDelete)
        Me.grpDelete.Controls.Add(Me.cmdDelete)
        Me.grpDelete.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpDelete.Location = New System.Drawing.Point(641, 286)
        Me.grpDelete.Name = "grpDelete"
        Me.grpDelete.Size = New System.Drawing.Size(200, 131)
        Me.grpDelete.TabIndex = 16
        Me.grpDelete.TabStop = False
        Me.grpDelete.Text = "Delete indicator"
        '
        'grpInsert
        '
        Me.grpInsert.Controls.Add(Me.cmdInsert)
        Me.grpInsert.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpInsert.Location = New System.Drawing.Point(641, 428)
        Me.grpInsert.Name = "grpInsert"
        Me.grpInsert.Size = New System.Drawing.Size(200, 82)
        Me.grpInsert.TabIndex = 17
        Me.grpInsert.TabStop = False
        Me.grpInsert.Text = "Insert new indicator"
        '
        'grpColor
        '
        Me.grpColor.Controls.Add(Me.cboColor)
        Me.grpColor.Controls.Add(Me.optColor1)
        Me.grpColor.Controls.Add(Me.optColor2)
        Me.grpColor.Controls.Add(Me.optColor3)
        Me.grpColor.Controls.Add(Me.cmdColor)
        Me.grpColor.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grpColor.Location = New System.Drawing.Point(641, 529)
        Me.grpColor.Name = "grpColor"
        Me.grpColor.Size = New System.Drawing.Size(200, 192)
        Me.grpColor.TabIndex = 18
        Me.grpColor.TabStop = False
        Me.grpColor.Text = "Color coding"
        '
        'grpName
        '
        Me.grpName.Controls.Add(Me.lblNameS)
        Me.grpName.Controls.Add(Me.lblName)
        Me.grpName.Controls.Add(Me.cmdName)
        Me.grpName.Controls.Add(Me.txtNameS)
        Me.grpName.Controls.Add(Me.txtName)
        Me.grpName.Controls.Add(Me.cboName)
        Me.grpName.Location = New System.Drawing.Point(641, 111)
        Me.grpName.Name = "grpName"
        Me.grpName.Size = New System.Drawing.Size(200, 160)
        Me.grpName.TabIndex = 19
        Me.grpName.TabStop = False
        Me.grpName.Text = "Indicator name"
        '
        'cboName
        '
        Me.cboName.FormattingEnabled = True
        Me.cboName.Location = New System.Drawing.Point(37, 30)
        Me.cboName.Name = "cboName"
        Me.cboName.Size = New System.Drawing.Size(121, 28)
        Me.cboName.TabIndex = 0
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(22, 85)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(113, 26)
        Me.txtName.TabIndex = 1
        '
        'txtNameS
        '
        Me.txtNameS.Location = New System.Drawing.Point(141, 85)
        Me.txtNameS.Name = "txtNameS"
        Me.txtNameS.Size = New System.Drawing.Size(39, 26)
        Me.txtNameS.TabIndex = 2
        '
        'cmdName
        '
        Me.cmdName.AutoSize = True
        Me.cmdName.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.cmdName.Location = New System.Drawing.Point(83, 120)
        Me.cmdName.Name = "cmdName"
        Me.cmdName.Size = New System.Drawing.Size(44, 30)
        Me.cmdName.TabIndex = 3
        Me.cmdName.Text = "Set"
        Me.cmdName.UseVisualStyleBackColor = True
        '
        'lblName
        '
        Me.lblName.AutoSize = True
        Me.lblName.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblName.Location = New System.Drawing.Point(23, 66)
        Me.lblName.Name = "lblName"
        Me.lblName.Size = New System.Drawing.Size(45, 17)
        Me.lblName.TabIndex = 4
        Me.lblName.Text = "Name"
        '
        'lblNameS
        '
        Me.lblNameS.AutoSize = True
        Me.lblNameS.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNameS.Location = New System.Drawing.Point(142, 66)
        Me.lblNameS.Name = "lblNameS"
        Me.lblNameS.Size = New System.Drawing.Size(37, 17)
        Me.lblNameS.TabIndex = 5
        Me.lblNameS.Text = "Abb."
        '
        'frmIndex
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(9.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(956, 731)
        Me.Controls.Add(Me.grpName)
        Me.Controls.Add(Me.grpColor)
        Me.Controls.Add(Me.grpInsert)
        Me.Controls.Add(Me.grpDelete)
        Me.Controls.Add(Me.grpType)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.grdZus)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIndex"
        Me.Text = "Index"
        CType(Me.grdZus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpType.ResumeLayout(False)
        Me.grpType.PerformLayout()
        Me.grpDelete.ResumeLayout(False)
        Me.grpDelete.PerformLayout()
        Me.grpInsert.ResumeLayout(False)
        Me.grpInsert.PerformLayout()
        Me.grpColor.ResumeLayout(False)
        Me.grpColor.PerformLayout()
        Me.grpName.ResumeLayout(False)
        Me.grpName.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents grdZus As DataGridView
    Friend WithEvents cmdSave As Button
    Friend WithEvents cboDelete As ComboBox
    Friend WithEvents cmdDelete As Button
    Friend WithEvents cmdInsert As Button
    Friend WithEvents cboColor As ComboBox
    Friend WithEvents optColor1 As RadioButton
    Friend WithEvents optColor2 As RadioButton
    Friend WithEvents optColor3 As RadioButton
    Friend WithEvents cmdColor As Button
    Friend WithEvents grpType As GroupBox
    Friend WithEvents grpDelete As GroupBox
    Friend WithEvents grpInsert As GroupBox
    Friend WithEvents grpColor As GroupBox
    Friend WithEvents cmdUpdate As Button
    Friend WithEvents grpName As GroupBox
    Friend WithEvents txtNameS As TextBox
    Friend WithEvents txtName As TextBox
    Friend WithEvents cboName As ComboBox
    Friend WithEvents lblNameS As Label
    Friend WithEvents lblName As Label
    Friend WithEvents cmdName As Button
End Class
