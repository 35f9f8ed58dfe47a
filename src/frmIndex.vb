''' <summary>
''' Edits the assessment columns of the shared data. A grid lists every group and its items down the
''' side, with one value column per assessment, and side panels let the user pick a type per column,
''' rename custom columns, and insert, delete or color columns. All state lives in shared arrays
''' (AssCount, AssType, AssName, AssNameK, ZusAss, DesZahl, ZusZahl). Each button handler changes
''' those arrays first, then calls ExecLoad to rebuild the grid and panels from them, and then
''' Adjust to resync the combo selections and the window size. Grid values reach ZusAss only through
''' cmdSave_Click, which reads the grid back and closes the form. While the form is open, the main
''' window's menus and most toolbar buttons are disabled, and frmIndex_Closed enables them again.
''' </summary>
Public Class frmIndex
    ''' <summary>
    ''' One type combo per assessment column, used at indexes 1 to AssCount; slot 0 stays unused,
    ''' and cmdInsert_Click stops at 9, which matches the upper bound.
    ''' </summary>
    Public DropBox(9) As ComboBox
    ''' <summary>
    ''' Caption label above each combo, indexed the same way as DropBox.
    ''' </summary>
    Public BoxLabel(9) As Label
    ''' <summary>
    ''' True when at least one column has custom type 0; ExecLoad sets it while filling cboName, and
    ''' cmdName_Click checks it before mapping the combo selection to a column.
    ''' </summary>
    Dim FlagName As Boolean
    ''' <summary>
    ''' Makes the form a child of the main window and shows the main window.
    ''' </summary>
    Sub New()

        ' Dieser Aufruf ist erforderlich.
        InitializeComponent()

        ' Alle Initialisierungen nach dem InitializeComponent()-Aufruf.
        MdiParent = frmMain  'Ist MDI Child Formular
        frmMain.Show()

    End Sub

    ''' <summary>
    ''' Creates the per-column combos and labels once, sets captions from the text variables, lays
    ''' everything out through ExecLoad and locks the main window's menus until frmIndex_Closed
    ''' unlocks them.
    ''' </summary>
    Private Sub frmIndex_Load(sender As System.Object, e As EventArgs) Handles MyBase.Load

        ' At least one assessment column is kept, so the grid gets a value column and DropBox(1)
        ' exists.
        If AssCount = 0 Then AssCount = 1
        Dim k As Integer

        For k = 1 To AssCount
            DropBox(k) = New ComboBox
            BoxLabel(k) = New Label
            With DropBox(k)
                .Parent = grpType
                ' Top is not set here; ExecLoad stacks the combos 47 pixels apart.
                .Parent.Controls.Add(DropBox(k))
                .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
                .Width = 140
                .Height = 20
                .Left = 20
            End With
            With BoxLabel(k)
                .Parent = grpType
                .Width = 100
                .Height = 20
                .Left = 20
                .Font = New Drawing.Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Point, 0)
                ' Str gives the number a leading space, so column 2 reads as the caption text
                ' followed by " 2:".
                .Text = X_Assess_Column + Str(k) + ":"
            End With
        Next

        grpType.Width = 200
        grpName.Width = 200
        grpInsert.Width = 200
        grpDelete.Width = 200
        grpColor.Width = 200

        grpType.Text = X_Assess_Select
        grpName.Text = X_Assess_Rename1
        lblName.Text = X_Assess_Rename2
        lblNameS.Text = X_Assess_Rename3
        cmdName.Text = X_Assess_cmdCol
        grpDelete.Text = X_Assess_Delete
        grpInsert.Text = X_Assess_Insert
        grpColor.Text = X_Assess_Color

        optColor1.Text = X_Map_Label_NO
        optColor2.Text = X_Map_Heatmap_Mono

        cmdUpdate.Text = X_Assess_cmdCol
        cmdDelete.Text = X_Assess_cmdDel
        cmdInsert.Text = X_Assess_cmdIns
        cmdColor.Text = X_Assess_cmdCol

        ExecLoad()

        ' Replaces the width ExecLoad set: the grid's right edge (its Left is 50) plus 330 for the
        ' panels on the right.
        Me.Width = grdZus.Left + grdZus.Width + 330
        ' Centers each button on x = 110 inside its 200-wide group box; a 75-wide button gets
        ' 72.5, stored as 72 on conversion to Integer.
        cmdUpdate.Left = 110 - cmdUpdate.Width / 2
        cmdName.Left = 110 - cmdName.Width / 2
        cmdInsert.Left = 110 - cmdInsert.Width / 2
        cmdDelete.Left = 110 - cmdDelete.Width / 2
        cmdColor.Left = 110 - cmdColor.Width / 2

        'Menüs deaktivieren

        frmMain.mnuDatei.Enabled = False
        frmMain.mnuBearbeiten.Enabled = False
        frmMain.mnuAuswertung.Enabled = False
        frmMain.mnuBooks.Enabled = False
        frmMain.mnuPresentation.Enabled = False
        frmMain.mnuOptionen.Enabled = False

        frmMain.ToolStripButton1.Enabled = False
        frmMain.ToolStripButton2.Enabled = False
        frmMain.ToolStripButton3.Enabled = False
        frmMain.ToolStripButton4.Enabled = False
        frmMain.ToolStripButton5.Enabled = False
        frmMain.ToolStripButton6.Enabled = False
        frmMain.ToolStripButton8.Enabled = False
        frmMain.ToolStripButton9.Enabled = False
        frmMain.ToolStripButton10.Enabled = False

    End Sub

    ''' <summary>
    ''' Rebuilds everything from the shared arrays: grid size, contents and colors, grid and window
    ''' size, then the side panels stacked below one another. Every column change calls it, so grid
    ''' entries not yet copied into ZusAss by cmdSave_Click are replaced by the stored values.
    ''' </summary>
    Private Sub ExecLoad()
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim grdCount As Integer
        Dim strZusName As String
        Dim WidthGrid As Integer
        Dim WidthTotal As Integer
        Dim HeightGrid As Integer
        Dim HeightTotal As Integer
        Dim Resolution As Integer

        Me.Text = frmMain.mnuIndex.Text
        Me.Font = New System.Drawing.Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, 0)
        If AssCount = 0 Then AssCount = 1

        'Datagridview

        With grdZus
            ' Row 0 holds headings, then each group gets one row followed by one row per item.
            ' With DesZahl = 2 and ZusZahl = 3 and 2, grdCount is 6 and RowCount 8: group rows 1
            ' and 5, item rows 2 to 4 and 6 to 7.
            grdCount = 1
            For i = 1 To DesZahl
                grdCount = grdCount + ZusZahl(i)
            Next

            .RowCount = grdCount + DesZahl
            ' Column 0 holds names, assessment i sits in column 2i-1, and the even columns between
            ' are gray spacers; three assessments use columns 0 to 5 with values in 1, 3 and 5.
            .ColumnCount = 2 * AssCount

            'Cells format

            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet
            For i = 1 To 2 * AssCount - 1
                .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            Next

            'First column

            For i = 0 To .ColumnCount - 1
                grdZus(i, 0).Style.BackColor = Color.Black
                grdZus(i, 0).ReadOnly = True
            Next

            'Column headings

            For i = 1 To AssCount
                grdZus(2 * i - 1, 0).Style.ForeColor = Color.White
                strZusName = AssNameK(i)
                grdZus(2 * i - 1, 0).Value = strZusName
            Next

            'Data update

            grdCount = 0
            ' The same walk (group row, then its items) is repeated in cmdSave_Click,
            ' cmdColor_Click and grdZus_MouseClick to map rows back to group and item indexes, so
            ' all four must change together.
            For i = 1 To DesZahl
                grdCount = grdCount + 1
                grdZus(0, grdCount).Value = DesName(i) + ":"
                grdZus(0, grdCount).Style.BackColor = Color.Silver
                For j = 1 To AssCount
                    grdZus(2 * j - 1, grdCount).Style.BackColor = Color.Silver
                    grdZus(2 * j - 2, grdCount).Style.BackColor = Color.Silver
                    ' Value cells in group rows are read-only; only item rows take input.
                    grdZus(2 * j - 1, grdCount).ReadOnly = True
                Next
                For j = 1 To ZusZahl(i)
                    grdCount = grdCount + 1
                    grdZus(0, grdCount).Value = "   " + ZusName(i, j)
                    grdZus(0, grdCount).Style.BackColor = Color.LightGray
                    For k = 1 To AssCount
                        grdZus(2 * k - 1, grdCount).Value = ZusAss(k, i, j)
                    Next
                    ' Spacers run up to column 2*(AssCount-1), so none follows the last value
                    ' column.
                    For k = 1 To AssCount - 1
                        grdZus(2 * k, grdCount).Style.BackColor = Color.LightGray
                        grdZus(2 * k, grdCount).ReadOnly = True
                    Next
                Next
            Next

            .Columns(0).ReadOnly = True
            ' Starting on the read-only heading cell and deselecting it leaves no value cell
            ' highlighted.
            .CurrentCell = grdZus(0, 0)
            .CurrentCell.Selected = False

        End With

        'Ensure grid visibility

        grdZus.AutoResizeColumns()
        ' Width is 35 plus all column widths, minus 10 below 144 DPI and another 10 below 120 DPI,
        ' so at 96 DPI it ends 20 lower.
        WidthTotal = 35
        For m = 0 To 2 * AssCount - 1
            WidthTotal = WidthTotal + grdZus.Columns(m).Width
        Next
        Using gr As Graphics = Me.CreateGraphics()
            Resolution = gr.DpiX
        End Using
        If Resolution < 144 Then WidthTotal = WidthTotal - 10
        If Resolution < 120 Then WidthTotal = WidthTotal - 10

        ' Caps the grid at 80 % of the main window width; the extra 100 in the test makes the cap
        ' apply somewhat before the grid alone would reach it.
        If WidthTotal + 100 < 0.8 * frmMain.Width Then
            grdZus.Width = WidthTotal
        Else
            grdZus.Width = 0.8 * frmMain.Width
        End If

        ' The extra 100 only shifts the comparison: an uncapped grid is exactly the sum of row
        ' heights, a capped one 80 % of the main window height minus 110.
        HeightTotal = 100
        For m = 0 To grdZus.RowCount - 1
            HeightTotal = HeightTotal + grdZus.Rows(m).Height
        Next
        If HeightTotal < 0.8 * frmMain.Height Then
            grdZus.Height = HeightTotal - 100
        Else
            grdZus.Height = 0.8 * frmMain.Height - 110
        End If

        ' The form wraps the grid with 140 extra height and 330 extra width for the panels; Adjust
        ' later resets the size from the panel positions.
        Me.Height = grdZus.Height + 140
        Me.Width = grdZus.Width + 330
        grdZus.Top = 20
        grdZus.Left = 50

        Me.Top = 40
        ' Centers the form horizontally in the main window, shifted 20 to the left.
        Me.Left = frmMain.Width / 2 - Me.Width / 2 - 20

        'cmdSave

        With cmdSave
            .Top = grdZus.Height + 35
            .Left = grdZus.Left + grdZus.Width / 2 - cmdSave.Width / 2
            .Text = X_frmSAusgabe_Speichern
        End With

        'Indicator type

        With grpType
            .Left = grdZus.Left + grdZus.Width + 30
            .Top = 25
        End With

        ' Each combo lists six entries whose index equals the type code, so SelectedIndex and
        ' AssType(i) match: entry 0 is the custom type, 1 to 5 the predefined ones. Combos sit 47
        ' apart with their label 19 above; with two columns they are at 47 and 94 and cmdUpdate at
        ' 131.
        For i = 1 To AssCount
            With DropBox(i)
                .Top = 47 * i
                .Items.Clear()
                For j = 0 To 5
                    If j = 0 Then
                        ' A custom column shows its own names; otherwise entry 0 offers the
                        ' generic custom name, numbered only when there are several columns.
                        If AssType(i) = 0 Then
                            strZusName = " " + AssName(i) + " (" + AssNameK(i) + ")"
                        Else
                            strZusName = " " + X_Type(0)
                            If AssCount > 1 Then strZusName = strZusName + Str(i)
                            strZusName = strZusName + " (" + X_TypeK(0)
                            If AssCount > 1 Then strZusName = strZusName + Str(i)
                            strZusName = strZusName + ")"
                        End If
                    Else
                        strZusName = " " + X_Type(j) + " (" + X_TypeK(j) + ")"
                    End If
                    .Items.Add(strZusName)
                Next
                .SelectedIndex = AssType(i)
            End With
            BoxLabel(i).Top = -19 + 47 * i
        Next

        With cmdUpdate
            .Top = 37 + 47 * AssCount
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
        End With

        ' Group height follows the button, e.g. 171 for two columns, and each group below starts
        ' 30 under the previous one.
        grpType.Height = cmdUpdate.Top + 40

        'Name

        With grpName
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
            .Left = grdZus.Left + grdZus.Width + 30
            .Top = grpType.Top + grpType.Height + 30
        End With
        With cmdName
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
        End With
        With cboName
            .Width = 160
            .Left = 30
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
            ' Only custom columns are listed, so the index here is not a column number;
            ' cmdName_Click maps it back by counting custom columns.
            .Items.Clear()
            FlagName = False
            For i = 1 To AssCount
                If AssType(i) = 0 Then
                    FlagName = True
                    strZusName = AssName(i) + " (" + AssNameK(i) + ")"
                    .Items.Add(strZusName)
                End If
            Next
            If FlagName Then .SelectedIndex = 0
        End With

        'Insert

        With grpInsert
            .Left = grdZus.Left + grdZus.Width + 30
            .Top = grpName.Top + grpName.Height + 30
        End With
        With cmdInsert
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
        End With

        'Delete

        With grpDelete
            .Left = grdZus.Left + grdZus.Width + 30
            .Top = grpInsert.Top + grpInsert.Height + 30
        End With
        With cboDelete
            .Width = 160
            .Left = 30
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
            .Items.Clear()
            ' The blank first entry makes the selected index equal the column number, and index 0
            ' means nothing is deleted.
            .Items.Add("")
            For i = 1 To AssCount
                strZusName = AssName(i) + " (" + AssNameK(i) + ")"
                .Items.Add(strZusName)
            Next
            .SelectedIndex = 0
        End With
        With cmdDelete
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
        End With

        'Color

        With grpColor
            .Left = grdZus.Left + grdZus.Width + 30
            .Top = grpDelete.Top + grpDelete.Height + 30
        End With
        With cboColor
            .Width = 160
            .Left = 30
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
            .Items.Clear()
            ' Here index 0 is column 1; cmdColor_Click adds 1.
            For i = 1 To AssCount
                strZusName = AssName(i) + " (" + AssNameK(i) + ")"
                .Items.Add(strZusName)
            Next
            .SelectedIndex = 0
        End With
        With optColor1
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
        End With
        With optColor2
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
        End With
        With optColor3
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
        End With
        With cmdColor
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
        End With

    End Sub

    ''' <summary>
    ''' Re-selects each type combo from AssType and sizes the window to reach past grpType's right
    ''' edge and below cmdSave, replacing the size ExecLoad set; every column-changing handler calls
    ''' it right after ExecLoad.
    ''' </summary>
    Private Sub Adjust()
        Dim j As Integer

        'type  combobox

        For j = 1 To AssCount
            DropBox(j).SelectedIndex = AssType(j)
        Next

        'Window size

        Me.Width = grpType.Left + grpType.Width + 70
        Me.Height = cmdSave.Top + cmdSave.Height + SystemInformation.CaptionHeight + 60

    End Sub

    ''' <summary>
    ''' Copies the grid back into ZusAss with the same row walk as ExecLoad: m steps over each group
    ''' row, then through its items, reading only the odd value columns.
    ''' </summary>
    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer

        FlagIndex = False
        m = 0
        For j = 1 To (DesZahl)
            m = m + 1
            For k = 1 To (ZusZahl(j))
                m = m + 1
                For i = 1 To AssCount
                    ' Empty cells count as 0; other values are converted on assignment to ZusAss.
                    If grdZus(2 * i - 1, m).Value Is Nothing OrElse IsDBNull(grdZus(2 * i - 1, m).Value) Then
                        ZusAss(i, j, k) = 0
                    Else
                        ZusAss(i, j, k) = grdZus(2 * i - 1, m).Value
                    End If
                    If ZusAss(i, j, k) <> 0 Then FlagIndex = True
                Next
            Next
        Next

        ' CimMod is raised only when some value is non-zero; FlagIndex then tells whether any
        ' index data exists.
        If FlagIndex Then CimMod = True
        Close()
    End Sub

    Private Sub cmdUpdate_Click(sender As Object, e As EventArgs) Handles cmdUpdate.Click

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim flg As Boolean

        ' Only predefined types (1 to 5) must be unique. Any number of columns may be custom.
        ' The selected types are checked before any type or name is changed.
        flg = True
        ' Each pair is compared once; types 2, 0, 2 are refused while 0, 0, 3 pass.
        For i = 1 To AssCount - 1
            For j = i + 1 To AssCount
                If DropBox(i).SelectedIndex = DropBox(j).SelectedIndex And DropBox(i).SelectedIndex > 0 Then flg = False
            Next
        Next
        If Not flg Then
            MsgBox("No predefined indicator type may be used more than once.")
            Exit Sub
        End If

        For i = 1 To AssCount
            ' k keeps the old type so the rename below can tell which columns involved a
            ' predefined type.
            k = AssType(i)
            AssType(i) = DropBox(i).SelectedIndex
            ' A column that stays custom keeps its user-given names. A column that is or was
            ' predefined takes the type's names, and one turned custom gets the generic name,
            ' numbered when there are several columns: column 2 gets it with " 2" appended.
            If AssType(i) > 0 Or k > 0 Then
                AssName(i) = X_Type(AssType(i))
                AssNameK(i) = X_TypeK(AssType(i))
                If AssType(i) = 0 And AssCount > 1 Then
                    AssName(i) = AssName(i) + Str(i)
                    AssNameK(i) = AssNameK(i) + Str(i)
                End If
            End If
        Next

        ExecLoad()
        Adjust()

    End Sub

    ''' <summary>
    ''' Removes the column picked in cboDelete by shifting later columns' values, types and names
    ''' down one slot and clearing the last slot, then drops the last combo and label. A sole
    ''' remaining column is not removed but cleared and reset to the unnumbered generic custom name.
    ''' </summary>
    Private Sub cmdDelete_Click(sender As Object, e As EventArgs) Handles cmdDelete.Click
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer

        k = cboDelete.SelectedIndex
        If k = 0 Then Exit Sub

        If k = AssCount Then
            For i = 1 To DesZahl
                For j = 1 To ZusZahl(i)
                    ZusAss(k, i, j) = 0
                Next
            Next
            AssType(k) = 0
        End If

        If k < AssCount Then
            ' With AssCount 3 and k 1, column 2 moves to 1 and column 3 to 2, slot 3 is cleared,
            ' and AssCount becomes 2.
            For m = k To AssCount - 1
                For i = 1 To DesZahl
                    For j = 1 To ZusZahl(i)
                        ZusAss(m, i, j) = ZusAss(m + 1, i, j)
                    Next
                Next
                AssType(m) = AssType(m + 1)
                AssName(m) = AssName(m + 1)
                AssNameK(m) = AssNameK(m + 1)
            Next m
            For i = 1 To DesZahl
                For j = 1 To ZusZahl(i)
                    ZusAss(AssCount, i, j) = 0
                Next
            Next
            AssType(AssCount) = 0
            AssName(AssCount) = ""
            AssNameK(AssCount) = ""
        End If

        If AssCount = 1 Then
            AssName(1) = X_Type(0)
            AssNameK(1) = X_TypeK(0)
        End If
        If AssCount > 1 Then
            ' Only the last controls go; ExecLoad refills the remaining combos' entries from the
            ' shifted arrays.
            DropBox(AssCount).Dispose()
            BoxLabel(AssCount).Dispose()
            AssCount = AssCount - 1
        End If
        ExecLoad()
        Adjust()

    End Sub

    ''' <summary>
    ''' Appends one column, up to 9, creating its combo and label aligned with the previous ones;
    ''' vertical placement and final entries come from ExecLoad. The new column's type is what
    ''' AssType holds for that slot, which cmdDelete_Click resets to 0 whenever it removes a column.
    ''' </summary>
    Private Sub cmdInsert_Click(sender As Object, e As EventArgs) Handles cmdInsert.Click

        Dim j As Integer
        Dim strZusName As String

        If AssCount = 9 Then Exit Sub
        AssCount = AssCount + 1

        DropBox(AssCount) = New ComboBox
        BoxLabel(AssCount) = New Label

        With DropBox(AssCount)
            .Parent = grpType
            .Parent.Controls.Add(DropBox(AssCount))
            .Font = New Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, 0)
            .Width = DropBox(AssCount - 1).Width
            .Height = 20
            .Left = DropBox(AssCount - 1).Left
            For j = 0 To 5
                strZusName = " " + X_Type(j)
                If j = 0 Then strZusName = strZusName + Str(AssCount)
                strZusName = strZusName + " (" + X_TypeK(j)
                If j = 0 Then
                    strZusName = strZusName + Str(AssCount) + ")"
                Else
                    strZusName = strZusName + ")"
                End If
                .Items.Add(strZusName)
            Next
        End With

        With BoxLabel(AssCount)
            .Parent = grpType
            .Width = 100
            .Height = 20
            .Left = BoxLabel(AssCount - 1).Left
            .Font = New Drawing.Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Point, 0)
            .Text = X_Assess_Column + Str(AssCount) + ":"
        End With

        'Index 1 and Final Outcome

        AssName(AssCount) = X_Type(0) + Str(AssCount)
        AssNameK(AssCount) = X_TypeK(0) + Str(AssCount)
        ' Going from one to two columns, a first column still carrying the unnumbered generic name
        ' is renamed with " 1", so both generic names are numbered.
        If AssCount = 2 And AssType(1) = 0 And AssName(1) = X_Type(0) Then
            strZusName = " " + X_Type(0) + " 1 (" + X_TypeK(0) + " 1)"
            DropBox(1).Items(0) = strZusName
            AssName(1) = X_Type(0) + " 1"
            AssNameK(1) = X_TypeK(0) + " 1"
        End If

        ExecLoad()
        Adjust()
    End Sub

    ''' <summary>
    ''' Colors the selected column's cells by value, stores each item's color as hex in ZusColor and
    ''' turns the other value columns white. indexMin is the lowest value (at most 0), indexIs the
    ''' highest (at least 0) and indexMax the largest magnitude.
    ''' </summary>
    Private Sub cmdColor_Click(sender As Object, e As EventArgs) Handles cmdColor.Click
        Dim b As Integer
        Dim g As Integer
        Dim r As Integer
        Dim zeile As Integer
        Dim spalte As Integer
        Dim index As Integer
        Dim indexIs As Integer
        Dim indexMin As Integer
        Dim indexMax As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        index = cboColor.SelectedIndex + 1
        indexMax = 0
        indexMin = 0
        indexIs = 0
        For j = 1 To DesZahl
            For k = 1 To ZusZahl(j)
                If Math.Abs(ZusAss(index, j, k)) > indexMax Then indexMax = Math.Abs(ZusAss(index, j, k))
                If ZusAss(index, j, k) < indexMin Then indexMin = ZusAss(index, j, k)
                If ZusAss(index, j, k) > indexIs Then indexIs = ZusAss(index, j, k)
            Next
        Next

        ' All values zero: every item color becomes white and the grid colors are left unchanged.
        If indexMax = 0 Then
            For j = 1 To DesZahl
                For k = 1 To ZusZahl(j)
                    ZusColor(j, k) = "FFFFFF"
                Next
            Next
        End If

        ' Here some value is non-zero, so indexIs - indexMin is positive and the divisions below
        ' are defined.
        If indexMax > 0 Then
            zeile = 0
            For j = 1 To DesZahl
                zeile = zeile + 1
                For k = 1 To ZusZahl(j)
                    zeile = zeile + 1
                    spalte = ZusAss(index, j, k)
                    r = 255
                    g = 255
                    b = 255
                    ' Mono scale from 240, 240, 240 at indexMin to 115, 127, 143 at indexIs. With
                    ' values -2 to 4, a value of 1 lies halfway: r = Int(240 - 62.5) = 177, g =
                    ' 183, b = 191.
                    If optColor2.Checked = True Then
                        r = Int((-125 * (spalte - indexMin)) / (indexIs - indexMin) + 240)
                        g = Int((-113 * (spalte - indexMin)) / (indexIs - indexMin) + 240)
                        b = Int((-97 * (spalte - indexMin)) / (indexIs - indexMin) + 240)
                    End If
                    ' Two-sided scale around 240, 240, 240 at zero: positive values lower r, g and
                    ' b, negative values raise r and lower g and b, both scaled by the full range.
                    ' With neither option checked the cell stays white.
                    If optColor3.Checked = True Then
                        If spalte > 0 Then
                            r = Int((-58 * spalte) / (indexIs - indexMin) + 240)
                            g = Int((-33 * spalte) / (indexIs - indexMin) + 240)
                            b = Int((-105 * spalte) / (indexIs - indexMin) + 240)
                        Else
                            r = Int((-13 * spalte) / (indexIs - indexMin) + 240)
                            g = Int((62 * spalte) / (indexIs - indexMin) + 240)
                            b = Int((119 * spalte) / (indexIs - indexMin) + 240)
                        End If
                    End If
                    ' Every component here stays between 115 and 255, so Hex yields two digits
                    ' each and the string has six characters.
                    ZusColor(j, k) = Hex(r) + Hex(g) + Hex(b)
                    For i = 1 To AssCount
                        If i = index Then
                            grdZus(2 * i - 1, zeile).Style.BackColor = Color.FromArgb(r, g, b)
                        Else
                            grdZus(2 * i - 1, zeile).Style.BackColor = Color.White
                        End If
                    Next
                Next
            Next
        End If

    End Sub

    ''' <summary>
    ''' On right click, maps the current cell to DesZ (group index, or 0 for the heading row) and
    ''' DesS (assessment index), then opens frmTexte with txtContext 3. Group rows, column 0 and
    ''' spacer columns leave a -1 and nothing opens.
    ''' </summary>
    Private Sub grdZus_MouseClick(sender As Object, e As MouseEventArgs) Handles grdZus.MouseClick

        Dim i As Integer
        Dim j As Integer
        Dim xPos As Integer
        Dim yPos As Integer
        Dim k As Integer
        Dim strZusName As String

        If e.Button = MouseButtons.Right Then
            frmTexte.Close()
            xPos = grdZus.CurrentCell.ColumnIndex
            yPos = grdZus.CurrentCell.RowIndex
            DesZ = -1
            DesS = -1
            k = 0
            If k = yPos Then DesZ = 0

            ' Same row walk as ExecLoad, but only item rows set DesZ, to their group i.
            For i = 1 To DesZahl
                k = k + 1
                For j = 1 To ZusZahl(i)
                    k = k + 1
                    If k = yPos Then DesZ = i
                Next
            Next

            ' k runs 1, 3, 5 and so on, matching value column 2i-1.
            k = -1
            For i = 1 To AssCount
                k = k + 2
                If k = xPos Then DesS = i
            Next

            If DesZ = -1 Or DesS = -1 Then Exit Sub
            txtContext = 3
            frmTexte.Show()
            If DesZ = 0 Then frmTexte.Text = AssNameK(DesS) Else frmTexte.Text = DesNameK(DesZ) + " ➔ " + AssNameK(DesS)
        End If

    End Sub

    ''' <summary>
    ''' Renames the custom column selected in cboName. Both names must differ from every other
    ''' column's names and from the five predefined type names, and an empty box keeps the existing
    ''' name.
    ''' </summary>
    Private Sub cmdName_Click(sender As Object, e As EventArgs) Handles cmdName.Click

        Dim Ind As Integer
        Dim n As Integer
        Dim f As Integer
        Dim Index As Integer
        Dim flagU As Boolean

        If FlagName = False Then Exit Sub
        Ind = cboName.SelectedIndex + 1
        f = 0
        ' Picks the Ind-th column with type 0; with types 1, 0, 0 and combo index 1, Ind is 2 and
        ' Index becomes column 3.
        For n = 1 To AssCount
            If AssType(n) = 0 Then
                f = f + 1
                If f = Ind Then Index = n
            End If
        Next
        flagU = True
        For n = 1 To AssCount
            If n <> Index Then
                If AssName(n) = txtName.Text Then flagU = False
                If AssNameK(n) = txtNameS.Text Then flagU = False
            End If
        Next
        For n = 1 To 5
            If X_Type(n) = txtName.Text Then flagU = False
            If X_TypeK(n) = txtNameS.Text Then flagU = False
        Next
        If flagU = False Then
            MsgBox("Names must be unique")
        Else
            If txtName.Text <> "" Then AssName(Index) = txtName.Text
            If txtNameS.Text <> "" Then AssNameK(Index) = txtNameS.Text
            ' Entry 0 of a combo is the custom type, so its text shows the new names.
            DropBox(Index).Items(0) = AssName(Index) + " (" + AssNameK(Index) + ")"
            ExecLoad()
            Adjust()
        End If

    End Sub

    ''' <summary>
    ''' Re-enables the menus and toolbar buttons that frmIndex_Load disabled.
    ''' </summary>
    Private Sub frmIndex_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        frmMain.mnuDatei.Enabled = True
        frmMain.mnuBearbeiten.Enabled = True
        frmMain.mnuAuswertung.Enabled = True
        frmMain.mnuBooks.Enabled = True
        frmMain.mnuPresentation.Enabled = True
        frmMain.mnuOptionen.Enabled = True

        frmMain.ToolStripButton1.Enabled = True
        frmMain.ToolStripButton2.Enabled = True
        frmMain.ToolStripButton3.Enabled = True
        frmMain.ToolStripButton4.Enabled = True
        frmMain.ToolStripButton5.Enabled = True
        frmMain.ToolStripButton6.Enabled = True
        frmMain.ToolStripButton8.Enabled = True
        frmMain.ToolStripButton9.Enabled = True
        frmMain.ToolStripButton10.Enabled = True
    End Sub

End Class
