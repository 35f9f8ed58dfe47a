''' <summary>
''' Edits, in the grid grdDzl, a table held in shared arrays: row i (1 to DesZahl) holds an item
''' name in column 0 and its ZusZahl(i) variant names in columns 1 to 9, with two name sets
''' (DesName/ZusName and DesNameK/ZusNameK), variant colours, ZusAss entries, comment texts and the
''' four-index matrix CIM(item, variant, item, variant). The add, delete and move buttons change the
''' arrays, CIM, Texte and the grid together, so every index stays aligned. Typed names reach the
''' arrays only through the grid-to-array copy, which runs on exit, on closing and on a click or
''' double-click on the form. Load disables the main menus and builds the grid; FormClosed resets
''' fixed variants for OptDesTyp2 to OptDesTyp4 and re-enables the menus according to DesZahl. Each
''' structural edit sets DzlMod and CimMod.
''' </summary>
Friend Class frmDzlEdit

    ''' <summary>
    ''' Makes the form a child window of frmMain and shows frmMain, so constructing this form also
    ''' brings the main window up.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.MdiParent = frmMain
        frmMain.Show()

    End Sub
    ''' <summary>
    ''' Copies the grid back into one name set. While cmdNamen shows X_DzlEdit_cmdKNamen the grid
    ''' holds DesName/ZusName, otherwise DesNameK/ZusNameK (see cmdNamen_Click). Only columns 1 to
    ''' ZusZahl(i) are read per row, so cells past a row's last variant are ignored. Besides a click
    ''' on the form itself, FormClosing and cmdEnde_Click call this before padding.
    ''' </summary>
    Private Sub frmDzlEdit_Click(sender As Object, e As EventArgs) Handles Me.Click
        Dim i, j As Integer
        With grdDzl
            If cmdNamen.Text = X_DzlEdit_cmdKNamen Then
                For i = 1 To DesZahl
                    ' Grid row i maps straight to array index i, and column 0 is the item name.
                    DesName(i) = grdDzl(0, i).Value
                    For j = 1 To ZusZahl(i)
                        ZusName(i, j) = grdDzl(j, i).Value
                    Next j
                Next i
            Else
                For i = 1 To DesZahl
                    DesNameK(i) = grdDzl(0, i).Value
                    For j = 1 To ZusZahl(i)
                        ZusNameK(i, j) = grdDzl(j, i).Value
                    Next j
                Next i
            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs after FormClosing has copied and padded the names. For the fixed OptDesTyp2, OptDesTyp3
    ''' and OptDesTyp4 layouts, every row's variants in both name sets are overwritten with fixed
    ''' labels, whatever was typed. The main menus locked in Load are then re-enabled, and the
    ''' data-dependent menus are set from DesZahl.
    ''' </summary>
    Private Sub frmDzlEdit_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Dim i As Integer
        If OptDesTyp2 = True Then
            For i = 1 To DesZahl
                ' Type 2 layout: two variants "0" and "1" per row, identical in both name sets.
                ZusZahl(i) = 2
                ZusName(i, 1) = "0"
                ZusName(i, 2) = "1"
                ZusNameK(i, 1) = "0"
                ZusNameK(i, 2) = "1"
            Next i
            ' The move and delete handlers loop up to ZusZahlM, so it has to follow the fixed
            ' variant count.
            ZusZahlM = 2
        End If
        ' Type 3 layout: "-" and "+". ZusZahlM is set inside the loop, so it only changes when at
        ' least one row exists.
        If OptDesTyp3 = True Then
            For i = 1 To DesZahl
                ZusZahl(i) = 2
                ZusName(i, 1) = "-"
                ZusName(i, 2) = "+"
                ZusNameK(i, 1) = "-"
                ZusNameK(i, 2) = "+"
                ZusZahlM = 2
            Next i
        End If
        ' Type 4 layout: three variants "-", "0" and "+", with ZusZahlM = 3.
        If OptDesTyp4 = True Then
            For i = 1 To DesZahl
                ZusZahl(i) = 3
                ZusName(i, 1) = "-"
                ZusName(i, 2) = "0"
                ZusName(i, 3) = "+"
                ZusNameK(i, 1) = "-"
                ZusNameK(i, 2) = "0"
                ZusNameK(i, 3) = "+"
                ZusZahlM = 3
            Next i
        End If
        frmMain.mnuDatei.Enabled = True
        frmMain.mnuBearbeiten.Enabled = True
        frmMain.mnuAuswertung.Enabled = True
        frmMain.mnuBooks.Enabled = True
        frmMain.mnuPresentation.Enabled = True
        frmMain.mnuOptionen.Enabled = True
        ' With fewer than two items every data-dependent menu listed here is disabled; mnuExport
        ' is not touched in this branch.
        If DesZahl < 2 Then
            frmMain.mnuDzlSpeichern.Enabled = False
            frmMain.mnuProjectInfo.Enabled = False
            frmMain.mnuCiBearbeiten.Enabled = False
            frmMain.mnuDzlList.Enabled = False
            frmMain.mnuCISector.Enabled = False
            frmMain.mnuIndex.Enabled = False
            frmMain.mnuBooksWorkbookColumns.Enabled = False
            frmMain.mnuBooksWorkbookRows.Enabled = False
            frmMain.mnuFaktor.Enabled = False
            frmMain.mnuTransponieren.Enabled = False
            frmMain.mnuCiStandard.Enabled = False
            frmMain.mnuZufall.Enabled = False
            frmMain.mnuZusBest.Enabled = False
            frmMain.mnuKonsStat.Enabled = False
            frmMain.mnuCiEinzel.Enabled = False
            frmMain.mnuCiStatAtt.Enabled = False
            frmMain.mnuSystemGrid.Enabled = False
            frmMain.mnuProfilAnaP.Enabled = False
            frmMain.mnuDesPower.Enabled = False
            frmMain.mnuEinflAna.Enabled = False
        End If
        ' With two or more items, the save, info, list and workbook menus come on. The analysis
        ' menus are then left to MatrixMenues when CIMFlag is set; otherwise mnuZufall is the only
        ' one of them enabled.
        If DesZahl > 1 Then
            frmMain.mnuDzlSpeichern.Enabled = True
            frmMain.mnuProjectInfo.Enabled = True
            frmMain.mnuExport.Enabled = True
            frmMain.mnuCiBearbeiten.Enabled = True
            frmMain.mnuDzlList.Enabled = True
            frmMain.mnuCISector.Enabled = True
            frmMain.mnuIndex.Enabled = True
            frmMain.mnuBooksWorkbookColumns.Enabled = True
            frmMain.mnuBooksWorkbookRows.Enabled = True
            If CIMFlag = True Then
                MatrixMenues()
            Else
                frmMain.mnuFaktor.Enabled = False
                frmMain.mnuTransponieren.Enabled = False
                frmMain.mnuCiStandard.Enabled = False
                frmMain.mnuZufall.Enabled = True
                frmMain.mnuZusBest.Enabled = False
                frmMain.mnuKonsStat.Enabled = False
                frmMain.mnuCiEinzel.Enabled = False
                frmMain.mnuCiStatAtt.Enabled = False
                frmMain.mnuSystemGrid.Enabled = False
                frmMain.mnuProfilAnaP.Enabled = False
                frmMain.mnuDesPower.Enabled = False
                frmMain.mnuEinflAna.Enabled = False
            End If
        End If
        ' These three options on frmMuster are disabled after every close, regardless of layout or
        ' item count.
        frmMuster.optEvent.Enabled = False
        frmMuster.optPol2.Enabled = False
        frmMuster.optPol3.Enabled = False
    End Sub

    ''' <summary>
    ''' Before the form closes, the grid is copied into the shown name set. Every empty item or
    ''' variant name in both sets, within rows 1 to DesZahl and variants 1 to ZusZahl(i), is then
    ''' replaced by a single space, so none of them is left as an empty string. cmdEnde_Click runs
    ''' the same steps, and its Close call raises this handler again with the same result.
    ''' </summary>
    Private Sub frmDzlEdit_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' The click handler takes plain EventArgs, so the FormClosingEventArgs can be passed on
        ' unchanged.
        frmDzlEdit_Click(sender, e)
        Dim i, j As Integer
        For i = 1 To DesZahl
            If DesName(i) = "" Then DesName(i) = " "
            If DesNameK(i) = "" Then DesNameK(i) = " "
            For j = 1 To ZusZahl(i)
                If ZusName(i, j) = "" Then ZusName(i, j) = " "
                If ZusNameK(i, j) = "" Then ZusNameK(i, j) = " "
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' Locks the top-level menus of frmMain until FormClosed re-enables them, sets the captions and
    ''' builds the grid: GenDzlEdit for OptDesTyp1, GenDzlEdit_bin otherwise. From here
    ''' frmDzlEdit_Click treats the grid as holding DesName/ZusName, because of the cmdNamen caption
    ''' set below. DzlMod starts False and the paint colour starts white.
    ''' </summary>
    Private Sub frmDzlEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        frmMain.mnuDatei.Enabled = False
        frmMain.mnuBearbeiten.Enabled = False
        frmMain.mnuAuswertung.Enabled = False
        frmMain.mnuBooks.Enabled = False
        frmMain.mnuPresentation.Enabled = False
        frmMain.mnuOptionen.Enabled = False
        Text = X_DzlEdit
        cmdCut.Text = X_DzlEdit_cmdCut
        cmdEnde.Text = X_DzlEdit_cmdEnde
        cmdNeu.Text = X_DzlEdit_cmdNeu
        cmdColor.Text = X_DzlEdit_cmdColor

        If OptDesTyp1 = True Then
            GenDzlEdit()
        Else
            GenDzlEdit_bin()
        End If
        ' All structural buttons start enabled; cmdNamen_Click disables them while the K name set
        ' is shown.
        cmdNeu.Enabled = True
        cmdCut.Enabled = True
        cmdUp.Enabled = True
        cmdDown.Enabled = True
        cmdLeft.Enabled = True
        cmdRight.Enabled = True
        cmdNamen.Text = X_DzlEdit_cmdKNamen
        DzlMod = False
        ColorSelect = System.Drawing.Color.White
    End Sub

    ''' <summary>
    ''' Exit button: the same copy and padding as FormClosing, then Close, which raises FormClosing
    ''' and FormClosed.
    ''' </summary>
    Private Sub cmdEnde_Click(sender As Object, e As EventArgs) Handles cmdEnde.Click
        Dim i, j As Integer
        frmDzlEdit_Click(sender, e)
        For i = 1 To DesZahl
            If DesName(i) = "" Then DesName(i) = " "
            If DesNameK(i) = "" Then DesNameK(i) = " "
            For j = 1 To ZusZahl(i)
                If ZusName(i, j) = "" Then ZusName(i, j) = " "
                If ZusNameK(i, j) = "" Then ZusNameK(i, j) = " "
            Next j
        Next i
        Close()
    End Sub

    ''' <summary>
    ''' Adds either a new item or a new variant, chosen by the current cell. Column 0 on a row below
    ''' the last item appends an item. Any variant column of an existing row with fewer than nine
    ''' variants appends a variant at that row's end. The cases need ix = 0 and ix &gt; 0, so at
    ''' most one runs, and DzlMod and CimMod are set even when neither applies.
    ''' </summary>
    Private Sub cmdNeu_Click(sender As Object, e As EventArgs) Handles cmdNeu.Click
        Dim i, j, k, l, ix, iy, ZusZahlMalt, DesZahlNeu As Integer
        Dim CIMNeu(,,,) As Integer
        Dim TexteNeu(,) As String
        ix = grdDzl.CurrentCellAddress.X : iy = grdDzl.CurrentCellAddress.Y
        ' Example: with DesZahl = 4 and the cursor at (0, 5), DesZahl becomes 5 and the new item
        ' starts with ZusZahl(5) = 1.
        If ix = 0 And iy > DesZahl Then
            DesZahl = DesZahl + 1
            ZusZahl(DesZahl) = 1
            ' ZusZahlM is the largest ZusZahl. An empty table has 0, and the new one-variant row
            ' raises it to 1.
            If ZusZahlM = 0 Then ZusZahlM = 1
            ' ReDim without Preserve clears an array, and Preserve could only change the last
            ' dimension. So CIM and Texte are first copied into CIMNeu and TexteNeu at their old
            ' sizes, then re-created and copied back.
            If CIMFlag Then
                ' CIMNeu uses the old item count DesZahl - 1 and the current ZusZahlM, which is
                ' wide enough for every old entry.
                ReDim CIMNeu(DesZahl - 1, ZusZahlM, DesZahl - 1, ZusZahlM)
                For i = 1 To DesZahl - 1
                    For j = 1 To ZusZahl(i)
                        For k = 1 To DesZahl - 1
                            For l = 1 To ZusZahl(k)
                                CIMNeu(i, j, k, l) = CIM(i, j, k, l)
                            Next l
                        Next k
                    Next j
                Next i
            End If
            ' Texte also uses index 0, so rows and columns 0 to the old count are copied.
            ReDim TexteNeu(DesZahl - 1, DesZahl - 1)
            If EssayFlag Then
                For i = 0 To DesZahl - 1
                    For j = 0 To DesZahl - 1
                        TexteNeu(i, j) = Texte(i, j)
                    Next j
                Next i
            End If
            ' The new CIM width depends on the layout: ZusZahlM variants for OptDesTyp1, a fixed 2
            ' for OptDesTyp2 and OptDesTyp3, and a fixed 3 for OptDesTyp4.
            If OptDesTyp1 = True Then ReDim CIM(DesZahl, ZusZahlM, DesZahl, ZusZahlM)
            If OptDesTyp2 = True Or OptDesTyp3 = True Then
                ReDim CIM(DesZahl, 2, DesZahl, 2)
            End If
            If OptDesTyp4 = True Then ReDim CIM(DesZahl, 3, DesZahl, 3)
            ' Texte grows to the new count and is refilled only when EssayFlag is set; otherwise
            ' the new array stays empty.
            ReDim Texte(DesZahl, DesZahl)
            If CIMFlag Then
                For i = 1 To DesZahl - 1
                    For j = 1 To ZusZahl(i)
                        For k = 1 To DesZahl - 1
                            For l = 1 To ZusZahl(k)
                                CIM(i, j, k, l) = CIMNeu(i, j, k, l)
                            Next l
                        Next k
                    Next j
                Next i
            End If
            If EssayFlag Then
                For i = 0 To DesZahl - 1
                    For j = 0 To DesZahl - 1
                        Texte(i, j) = TexteNeu(i, j)
                    Next j
                Next i
            End If
            ' Grid rows are only prepared while DesZahl is under 199. The new row's variant
            ' columns 1 to 9 are locked, column 0 is made editable in light gray and, for
            ' OptDesTyp1, column 1 is opened in white for the first variant. The cursor then goes
            ' to column 0 of the next row, so a second press appends another item.
            If DesZahl < 199 Then
                grdDzl.Rows(DesZahl).ReadOnly = False
                For j = 1 To 9 : grdDzl(j, DesZahl).ReadOnly = True : Next j
                grdDzl.CurrentCell = grdDzl(0, DesZahl)
                grdDzl.CurrentCell.ReadOnly = False
                grdDzl.CurrentCell.Style.BackColor = System.Drawing.Color.LightGray
                If OptDesTyp1 = True Then
                    grdDzl.CurrentCell = grdDzl(1, DesZahl)
                    grdDzl.CurrentCell.ReadOnly = False
                    grdDzl.CurrentCell.Style.BackColor = System.Drawing.Color.White
                End If
                grdDzl.CurrentCell = grdDzl(0, DesZahl + 1)
            End If
        End If
        ' Variant case: ix may lie past the row's last variant, but the new variant always goes to
        ' column ZusZahl(iy) after the increment. Example: a row with 2 variants and ZusZahlM = 2
        ' gets variant 3, and ZusZahlM becomes 3, so CIM must widen.
        If ix > 0 And iy > 0 And iy <= DesZahl And ZusZahl(iy) < 9 Then
            ZusZahl(iy) = ZusZahl(iy) + 1
            ' ZusZahlMalt keeps the old width; it bounds the copy into CIMNeu, because CIM was
            ' only that wide.
            ZusZahlMalt = ZusZahlM
            If ZusZahl(iy) > ZusZahlM Then ZusZahlM = ZusZahl(iy)
            If CIMFlag Then
                ReDim CIMNeu(DesZahl, ZusZahlM, DesZahl, ZusZahlM)
                For i = 1 To DesZahl
                    For j = 1 To ZusZahlMalt
                        For k = 1 To DesZahl
                            For l = 1 To ZusZahlMalt
                                CIMNeu(i, j, k, l) = CIM(i, j, k, l)
                            Next l
                        Next k
                    Next j
                Next i
            End If
            ' CIM is re-created here even when CIMFlag is off, so its size follows DesZahl and
            ' ZusZahlM; a new Integer array starts all zero.
            ReDim CIM(DesZahl, ZusZahlM, DesZahl, ZusZahlM)
            If CIMFlag Then
                ' Copying back over the new width reads the untouched zero slots of CIMNeu, so
                ' entries for the new variant start at 0.
                For i = 1 To DesZahl
                    For j = 1 To ZusZahlM
                        For k = 1 To DesZahl
                            For l = 1 To ZusZahlM
                                CIM(i, j, k, l) = CIMNeu(i, j, k, l)
                            Next l
                        Next k
                    Next j
                Next i
            End If
            ' Opens the new variant cell for typing in white, with the cursor on it.
            grdDzl.CurrentCell = grdDzl(ZusZahl(iy), iy)
            grdDzl.CurrentCell.ReadOnly = False
            grdDzl.CurrentCell.Style.BackColor = System.Drawing.Color.White
        End If
        DzlMod = True
        CimMod = True
    End Sub

    ''' <summary>
    ''' Deletes the variant or the item under the current cell after a Yes/No question. In a variant
    ''' column (li &gt; 0) it removes that variant, provided the row keeps at least one. In column 0
    ''' it removes the whole item, provided more than two items exist. The cases need li &gt; 0 and
    ''' li = 0, so at most one runs; both recompute ZusZahlM as the largest remaining ZusZahl.
    ''' </summary>
    Private Sub cmdCut_Click(sender As Object, e As EventArgs) Handles cmdCut.Click
        Dim i, j, li, lj, ix, iy, iz, iw, iv, itemp, k, r, g, b As Integer
        Dim ZusZahlAlt As Integer
        Dim txt As String
        li = grdDzl.CurrentCellAddress.X : lj = grdDzl.CurrentCellAddress.Y
        ' li <= ZusZahl(lj) keeps the cursor on a real variant, and ZusZahl(lj) > 1 keeps the last
        ' variant of a row from being removed.
        If li > 0 And lj > 0 And lj <= DesZahl And li <= ZusZahl(lj) And ZusZahl(lj) > 1 Then
            iy = lj
            With grdDzl
                ' Answering No leaves the arrays, the grid and DzlMod/CimMod untouched, because
                ' Exit Sub skips everything after it.
                If MsgBox(X_DzlEdit_msg8 + X_DzlEdit_msg3 + DesName(iy) + ":" + ZusName(iy, li) + X_DzlEdit_msg5, MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                ' Shift left from li: each slot up to ZusZahl(iy) - 1 takes its right neighbour's
                ' name, K name, colour and ZusAss values, and the last slot is cleared. Example:
                ' variants A, B, C with li = 1 become B, C, "". When the last variant itself is
                ' picked, this loop is skipped and only the lines below clear and lock its cell.
                If li < ZusZahl(iy) Then
                    For j = li To ZusZahl(iy)
                        If li < ZusZahl(iy) And j < ZusZahl(iy) Then
                            ZusName(iy, j) = ZusName(iy, j + 1)
                            ZusNameK(iy, j) = ZusNameK(iy, j + 1)
                            ZusColor(iy, j) = ZusColor(iy, j + 1)
                            If FlagIndex Then
                                For i = 1 To AssCount
                                    ZusAss(i, iy, j) = ZusAss(i, iy, j + 1)
                                Next
                            End If
                            ' This turns the shifted "RRGGBB" string back into a colour, two hex
                            ' digits per channel: "05C80A" gives r=5, g=200, b=10. A variant
                            ' without a colour string is shown white.
                            If ZusColor(iy, j) <> "" Then
                                r = Convert.ToInt16((Mid(ZusColor(iy, j), 1, 2)), 16)
                                g = Convert.ToInt16((Mid(ZusColor(iy, j), 3, 2)), 16)
                                b = Convert.ToInt16((Mid(ZusColor(iy, j), 5, 2)), 16)
                                grdDzl.Item(j, iy).Style.BackColor = System.Drawing.Color.FromArgb(r, g, b)
                            Else
                                grdDzl.Item(j, iy).Style.BackColor = System.Drawing.Color.White
                            End If

                        Else
                            ZusName(iy, j) = "" : ZusNameK(iy, j) = "" : ZusColor(iy, j) = ""
                            If FlagIndex Then
                                For i = 1 To AssCount
                                    ZusAss(i, iy, j) = 0
                                Next
                            End If
                        End If
                        ' Writing ZusName into the grid matches what is shown, because cmdCut is
                        ' disabled while the K set is displayed.
                        grdDzl.CurrentCell = grdDzl(j, iy)
                        grdDzl.CurrentCell.Value = ZusName(iy, j)
                    Next j
                End If
                ' The row's old last column is locked, grayed and emptied, marking it as past the
                ' row's variants.
                grdDzl.CurrentCell = grdDzl(ZusZahl(iy), iy)
                grdDzl.CurrentCell.ReadOnly = True
                grdDzl.CurrentCell.Style.BackColor = System.Drawing.Color.DarkGray
                grdDzl.CurrentCell.Value = ""
            End With
            ' CIM is shifted on both sides where the item appears: first in the first index pair,
            ' then in the second, each time clearing the old last slot to 0. ZusZahl(iy) still
            ' holds the old count here, so the loops reach the slot that goes away.
            If CIMFlag Then
                If li < ZusZahl(iy) Then
                    For i = li To ZusZahl(iy) - 1
                        For ix = 1 To DesZahl
                            For iv = 1 To ZusZahl(ix)
                                CIM(iy, i, ix, iv) = CIM(iy, i + 1, ix, iv)
                            Next iv
                        Next ix
                    Next i
                End If
                For ix = 1 To DesZahl
                    For iv = 1 To ZusZahl(ix)
                        CIM(iy, ZusZahl(iy), ix, iv) = 0
                    Next iv
                Next ix
                If li < ZusZahl(iy) Then
                    For i = li To ZusZahl(iy) - 1
                        For ix = 1 To DesZahl
                            For iv = 1 To ZusZahl(ix)
                                CIM(ix, iv, iy, i) = CIM(ix, iv, iy, i + 1)
                            Next iv
                        Next ix
                    Next i
                End If
                For ix = 1 To DesZahl
                    For iv = 1 To ZusZahl(ix)
                        CIM(ix, iv, iy, ZusZahl(iy)) = 0
                    Next iv
                Next ix
            End If
            ' The decrement comes after all shifts, because they used the old count as their
            ' bound.
            ZusZahl(iy) = ZusZahl(iy) - 1
            ZusZahlM = 0
            For j = 1 To DesZahl
                If ZusZahl(j) > ZusZahlM Then ZusZahlM = ZusZahl(j)
            Next j
        End If
        ' DesZahl > 2 means at least two items remain after the deletion.
        If li = 0 And lj > 0 And lj <= DesZahl And DesZahl > 2 Then
            With grdDzl
                If MsgBox(X_DzlEdit_msg8 + X_DzlEdit_msg4 + DesName(lj) + X_DzlEdit_msg5, MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                ' Each row from lj on takes the values of the row below it, in the arrays and in
                ' column 0 of the grid.
                For i = lj To DesZahl
                    grdDzl.CurrentCell = grdDzl(0, i)
                    DesName(i) = DesName(i + 1)
                    DesNameK(i) = DesNameK(i + 1)
                    .CurrentCell.Value = DesName(i)
                    ' ZusZahl moves with its row, so later loops bounded by ZusZahl(i) see the
                    ' right count.
                    ZusZahl(i) = ZusZahl(i + 1)
                    ' Colours and ZusAss shift for every type. Variant names shift only for free
                    ' variants; the other types get their variants reset on closing.
                    For j = 1 To ZusZahlM
                        ZusColor(i, j) = ZusColor(i + 1, j)
                        If FlagIndex Then
                            For k = 1 To AssCount
                                ZusAss(k, i, j) = ZusAss(k, i + 1, j)
                            Next
                        End If
                    Next j
                    ' Each variant cell copies the value and back colour of the cell below, and is
                    ' locked exactly when its new name is empty.
                    If OptDesTyp1 = True Then
                        For j = 1 To ZusZahlM
                            ZusName(i, j) = ZusName(i + 1, j)
                            grdDzl.CurrentCell = grdDzl(j, i)
                            .CurrentCell.Value = ZusName(i, j)
                            grdDzl.Item(j, i).Style.BackColor = grdDzl.Item(j, i + 1).Style.BackColor
                            If ZusName(i, j) = "" Then
                                .CurrentCell.ReadOnly = True
                            Else
                                .CurrentCell.ReadOnly = False
                            End If
                            ZusNameK(i, j) = ZusNameK(i + 1, j)
                        Next j
                    End If
                Next i
                ' The former last row is emptied, locked and grayed: column 0 always, variant
                ' columns 1 to ZusZahlM only for OptDesTyp1.
                grdDzl.CurrentCell = grdDzl(0, DesZahl)
                .CurrentCell.Value = ""
                .CurrentCell.ReadOnly = True
                .CurrentCell.Style.BackColor = System.Drawing.Color.DarkGray
                If OptDesTyp1 = True Then
                    For j = 1 To ZusZahlM
                        grdDzl.CurrentCell = grdDzl(j, DesZahl)
                        .CurrentCell.Value = ""
                        .CurrentCell.ReadOnly = True
                        .CurrentCell.Style.BackColor = System.Drawing.Color.DarkGray
                    Next j
                End If
            End With
            ' CIM rows lj to DesZahl - 1 take the next item's block in the first index pair, and
            ' the last item's block is zeroed; the same is then done for the second pair. The
            ' loops run to ZusZahlM for every item, so all variant slots move, not just the used
            ' ones.
            If CIMFlag Then
                If lj < DesZahl Then
                    For i = lj To DesZahl - 1
                        For ix = 1 To DesZahl
                            For iv = 1 To ZusZahlM
                                For iz = 1 To ZusZahlM
                                    CIM(i, iz, ix, iv) = CIM(i + 1, iz, ix, iv)
                                Next iz
                            Next iv
                        Next ix
                    Next i
                End If
                For ix = 1 To DesZahl
                    For iv = 1 To ZusZahlM
                        For iz = 1 To ZusZahlM
                            CIM(DesZahl, iz, ix, iv) = 0
                        Next iz
                    Next iv
                Next ix
                If lj < DesZahl Then
                    For i = lj To DesZahl - 1
                        For ix = 1 To DesZahl
                            For iv = 1 To ZusZahlM
                                For iz = 1 To ZusZahlM
                                    CIM(ix, iv, i, iz) = CIM(ix, iv, i + 1, iz)
                                Next iz
                            Next iv
                        Next ix
                    Next i
                End If
                For ix = 1 To DesZahl
                    For iv = 1 To ZusZahlM
                        For iz = 1 To ZusZahlM
                            CIM(ix, iv, DesZahl, iz) = 0
                        Next iz
                    Next iv
                Next ix
            End If
            ' Texte is shifted by rows (columns 0 to DesZahl) and then by columns (rows 1 to
            ' DesZahl); AssTexte is shifted by rows only. The last row and column are then
            ' emptied.
            If EssayFlag Then
                If lj < DesZahl Then
                    For i = lj To DesZahl - 1
                        For j = 0 To DesZahl
                            Texte(i, j) = Texte(i + 1, j)
                        Next j
                        For iv = 1 To AssCount
                            AssTexte(i, iv) = AssTexte(i + 1, iv)
                        Next iv
                    Next i
                End If
                For j = 0 To DesZahl
                    Texte(DesZahl, j) = ""
                Next j
                For iv = 1 To AssCount
                    AssTexte(DesZahl, iv) = ""
                Next iv
                If lj < DesZahl Then
                    For i = lj To DesZahl - 1
                        For j = 1 To DesZahl
                            Texte(j, i) = Texte(j, i + 1)
                        Next j
                    Next i
                End If
                For j = 1 To DesZahl
                    Texte(j, DesZahl) = ""
                Next j
                ' EssayFlag and the comments menu are recomputed from the comments left in rows 0
                ' to DesZahl.
                EssayFlag = False
                frmMain.mnuKommentareZeigen.Enabled = False
                For k = 0 To DesZahl
                    For j = 0 To DesZahl
                        If Texte(k, j) <> "" Then
                            EssayFlag = True
                            frmMain.mnuKommentareZeigen.Enabled = True
                        End If
                    Next j
                Next k
            End If
            ' DesZahl drops only after every shift, since all the loops above were bounded by the
            ' old count.
            DesZahl = DesZahl - 1
            ZusZahlM = 0
            For j = 1 To DesZahl
                If ZusZahl(j) > ZusZahlM Then ZusZahlM = ZusZahl(j)
            Next j
        End If
        ' Clears the selection highlight. The flags below are set even when no case applied.
        grdDzl.CurrentCell.Selected = False
        DzlMod = True
        CimMod = True
    End Sub

    ''' <summary>
    ''' Swaps the item in the cursor row (column 0 only) with the next item in every per-item
    ''' structure: both name sets, colours, ZusAss, ZusZahl, the Texte row and column, AssTexte, CIM
    ''' in both index pairs, and all grid cells with their ReadOnly state. The last item cannot move
    ''' down, because lj &lt; DesZahl is required.
    ''' </summary>
    Private Sub cmdDown_Click(sender As Object, e As EventArgs) Handles cmdDown.Click
        Dim i, j, k, li, lj, r, g, b As Integer
        Dim txt As String
        Dim ReadOnlyAlt As Boolean
        li = grdDzl.CurrentCellAddress.X : lj = grdDzl.CurrentCellAddress.Y
        If li = 0 And lj > 0 And lj < DesZahl Then
            With grdDzl
                txt = DesName(lj + 1) : DesName(lj + 1) = DesName(lj) : DesName(lj) = txt
                txt = DesNameK(lj + 1) : DesNameK(lj + 1) = DesNameK(lj) : DesNameK(lj) = txt
                ' The loop runs to ZusZahlM, not ZusZahl, so every slot either row might use is
                ' swapped, including empty ones.
                For i = 1 To ZusZahlM
                    txt = ZusName(lj + 1, i)
                    ZusName(lj + 1, i) = ZusName(lj, i)
                    ZusName(lj, i) = txt
                    txt = ZusNameK(lj + 1, i)
                    ZusNameK(lj + 1, i) = ZusNameK(lj, i)
                    ZusNameK(lj, i) = txt
                Next i
                For i = 1 To ZusZahlM
                    txt = ZusColor(lj + 1, i)
                    ZusColor(lj + 1, i) = ZusColor(lj, i)
                    ZusColor(lj, i) = txt
                Next
                If FlagIndex Then
                    For i = 1 To AssCount
                        For j = 1 To ZusZahlM
                            k = ZusAss(i, lj + 1, j)
                            ZusAss(i, lj + 1, j) = ZusAss(i, lj, j)
                            ZusAss(i, lj, j) = k
                        Next
                    Next
                End If
                i = ZusZahl(lj + 1) : ZusZahl(lj + 1) = ZusZahl(lj) : ZusZahl(lj) = i
                ' The Texte row swap includes column 0; the column swap further down covers rows 1
                ' to DesZahl.
                For i = 0 To DesZahl
                    txt = Texte(lj, i) : Texte(lj, i) = Texte(lj + 1, i) : Texte(lj + 1, i) = txt
                Next i
                ' Swapping first on the first item index and then on the second relabels every
                ' entry, including those linking the two rows. For example, CIM(lj, k, lj + 1, j)
                ' moves to (lj + 1, k, lj + 1, j) in the first pass and to (lj + 1, k, lj, j) in
                ' the second.
                If CIMFlag Then
                    For i = 1 To DesZahl
                        For j = 1 To ZusZahlM
                            For k = 1 To ZusZahlM
                                r = CIM(lj, k, i, j)
                                CIM(lj, k, i, j) = CIM(lj + 1, k, i, j)
                                CIM(lj + 1, k, i, j) = r
                            Next k
                        Next j
                    Next i
                    For i = 1 To DesZahl
                        For j = 1 To ZusZahlM
                            For k = 1 To ZusZahlM
                                r = CIM(i, j, lj, k)
                                CIM(i, j, lj, k) = CIM(i, j, lj + 1, k)
                                CIM(i, j, lj + 1, k) = r
                            Next k
                        Next j
                    Next i
                End If
                For i = 1 To DesZahl
                    txt = Texte(i, lj) : Texte(i, lj) = Texte(i, lj + 1) : Texte(i, lj + 1) = txt
                Next i
                For i = 1 To AssCount
                    txt = AssTexte(lj, i) : AssTexte(lj, i) = AssTexte(lj + 1, i) : AssTexte(lj + 1, i) = txt
                Next i
                ' Values and ReadOnly flags of columns 0 to 9 are swapped directly, covering the
                ' item column and all nine variant columns.
                For i = 0 To 9
                    txt = grdDzl(i, lj).Value
                    ReadOnlyAlt = grdDzl(i, lj).ReadOnly
                    grdDzl(i, lj).Value = grdDzl(i, lj + 1).Value
                    grdDzl(i, lj).ReadOnly = grdDzl(i, lj + 1).ReadOnly
                    grdDzl(i, lj + 1).Value = txt
                    grdDzl(i, lj + 1).ReadOnly = ReadOnlyAlt
                Next i
                ' Back colours are rebuilt from the swapped arrays rather than swapped: columns
                ' past ZusZahl are dark gray, variants without a colour are white, and the rest
                ' are decoded from their RRGGBB string.
                For i = 1 To 9
                    If i > ZusZahl(lj + 1) Then
                        grdDzl(i, lj + 1).Style.BackColor = System.Drawing.Color.DarkGray
                    ElseIf ZusColor(lj + 1, i) = "" Then
                        grdDzl(i, lj + 1).Style.BackColor = System.Drawing.Color.White
                    Else
                        r = Convert.ToInt16((Mid(ZusColor(lj + 1, i), 1, 2)), 16)
                        g = Convert.ToInt16((Mid(ZusColor(lj + 1, i), 3, 2)), 16)
                        b = Convert.ToInt16((Mid(ZusColor(lj + 1, i), 5, 2)), 16)
                        grdDzl(i, lj + 1).Style.BackColor = System.Drawing.Color.FromArgb(r, g, b)
                    End If
                    If i > ZusZahl(lj) Then
                        grdDzl(i, lj).Style.BackColor = System.Drawing.Color.DarkGray
                    ElseIf ZusColor(lj, i) = "" Then
                        grdDzl(i, lj).Style.BackColor = System.Drawing.Color.White
                    Else
                        r = Convert.ToInt16((Mid(ZusColor(lj, i), 1, 2)), 16)
                        g = Convert.ToInt16((Mid(ZusColor(lj, i), 3, 2)), 16)
                        b = Convert.ToInt16((Mid(ZusColor(lj, i), 5, 2)), 16)
                        grdDzl(i, lj).Style.BackColor = System.Drawing.Color.FromArgb(r, g, b)
                    End If
                Next i
                ' The cursor moves with the item, so repeated presses keep moving it down.
                grdDzl.CurrentCell = grdDzl(li, lj + 1)
            End With
        End If
        DzlMod = True
        CimMod = True
    End Sub

    ''' <summary>
    ''' Mirror of cmdDown_Click with the previous row: the same structures are swapped between lj
    ''' and lj - 1, and the first item cannot move up because lj &gt; 1 is required.
    ''' </summary>
    Private Sub cmdUp_Click(sender As Object, e As EventArgs) Handles cmdUp.Click
        Dim i, j, k, li, lj, r, g, b As Integer
        Dim txt As String
        Dim ReadOnlyAlt As Boolean
        li = grdDzl.CurrentCellAddress.X : lj = grdDzl.CurrentCellAddress.Y
        If li = 0 And lj > 1 And lj <= DesZahl Then
            With grdDzl
                txt = DesName(lj - 1) : DesName(lj - 1) = DesName(lj) : DesName(lj) = txt
                txt = DesNameK(lj - 1) : DesNameK(lj - 1) = DesNameK(lj) : DesNameK(lj) = txt
                For i = 1 To ZusZahlM
                    txt = ZusName(lj - 1, i)
                    ZusName(lj - 1, i) = ZusName(lj, i)
                    ZusName(lj, i) = txt
                    txt = ZusNameK(lj - 1, i)
                    ZusNameK(lj - 1, i) = ZusNameK(lj, i)
                    ZusNameK(lj, i) = txt
                Next i
                For i = 1 To ZusZahlM
                    txt = ZusColor(lj - 1, i)
                    ZusColor(lj - 1, i) = ZusColor(lj, i)
                    ZusColor(lj, i) = txt
                Next
                If FlagIndex Then
                    For i = 1 To AssCount
                        For j = 1 To ZusZahlM
                            k = ZusAss(i, lj - 1, j)
                            ZusAss(i, lj - 1, j) = ZusAss(i, lj, j)
                            ZusAss(i, lj, j) = k
                        Next
                    Next
                End If
                For i = 0 To DesZahl
                    txt = Texte(lj, i) : Texte(lj, i) = Texte(lj - 1, i) : Texte(lj - 1, i) = txt
                Next i
                i = ZusZahl(lj - 1) : ZusZahl(lj - 1) = ZusZahl(lj) : ZusZahl(lj) = i
                If CIMFlag Then
                    For i = 1 To DesZahl
                        ' As in cmdDown_Click, the two passes over the first and second index
                        ' pairs also carry entries that link the two swapped items.
                        For j = 1 To ZusZahlM
                            For k = 1 To ZusZahlM
                                r = CIM(lj, k, i, j)
                                CIM(lj, k, i, j) = CIM(lj - 1, k, i, j)
                                CIM(lj - 1, k, i, j) = r
                            Next k
                        Next j
                    Next i
                    For i = 1 To DesZahl
                        For j = 1 To ZusZahlM
                            For k = 1 To ZusZahlM
                                r = CIM(i, j, lj, k)
                                CIM(i, j, lj, k) = CIM(i, j, lj - 1, k)
                                CIM(i, j, lj - 1, k) = r
                            Next k
                        Next j
                    Next i
                End If
                For i = 1 To DesZahl
                    txt = Texte(i, lj) : Texte(i, lj) = Texte(i, lj - 1) : Texte(i, lj - 1) = txt
                Next i
                For i = 1 To AssCount
                    txt = AssTexte(lj, i) : AssTexte(lj, i) = AssTexte(lj - 1, i) : AssTexte(lj - 1, i) = txt
                Next i
                For i = 0 To 9
                    txt = grdDzl(i, lj).Value
                    ReadOnlyAlt = grdDzl(i, lj).ReadOnly
                    grdDzl(i, lj).Value = grdDzl(i, lj - 1).Value
                    grdDzl(i, lj).ReadOnly = grdDzl(i, lj - 1).ReadOnly
                    grdDzl(i, lj - 1).Value = txt
                    grdDzl(i, lj - 1).ReadOnly = ReadOnlyAlt
                Next i
                ' Colours for both rows are recomputed from the swapped ZusZahl and ZusColor, with
                ' dark gray past the last variant.
                For i = 1 To 9
                    If i > ZusZahl(lj - 1) Then
                        grdDzl(i, lj - 1).Style.BackColor = System.Drawing.Color.DarkGray
                    ElseIf ZusColor(lj - 1, i) = "" Then
                        grdDzl(i, lj - 1).Style.BackColor = System.Drawing.Color.White
                    Else
                        r = Convert.ToInt16((Mid(ZusColor(lj - 1, i), 1, 2)), 16)
                        g = Convert.ToInt16((Mid(ZusColor(lj - 1, i), 3, 2)), 16)
                        b = Convert.ToInt16((Mid(ZusColor(lj - 1, i), 5, 2)), 16)
                        grdDzl(i, lj - 1).Style.BackColor = System.Drawing.Color.FromArgb(r, g, b)
                    End If
                    If i > ZusZahl(lj) Then
                        grdDzl(i, lj).Style.BackColor = System.Drawing.Color.DarkGray
                    ElseIf ZusColor(lj, i) = "" Then
                        grdDzl(i, lj).Style.BackColor = System.Drawing.Color.White
                    Else
                        r = Convert.ToInt16((Mid(ZusColor(lj, i), 1, 2)), 16)
                        g = Convert.ToInt16((Mid(ZusColor(lj, i), 3, 2)), 16)
                        b = Convert.ToInt16((Mid(ZusColor(lj, i), 5, 2)), 16)
                        grdDzl(i, lj).Style.BackColor = System.Drawing.Color.FromArgb(r, g, b)
                    End If
                Next i
                ' The cursor follows the item, so repeated presses keep moving it up.
                grdDzl.CurrentCell = grdDzl(li, lj - 1)
            End With
        End If
        DzlMod = True
        CimMod = True
    End Sub

    ''' <summary>
    ''' Toggles which name set the grid shows. Before each switch, the grid contents are saved into
    ''' the set being hidden, and the other set is then written into the cells, so edits made in
    ''' either view are kept. While the K set is shown, the add, delete and move buttons are
    ''' disabled, so structural edits only happen while DesName/ZusName is on screen.
    ''' </summary>
    Private Sub cmdNamen_Click(sender As Object, e As EventArgs) Handles cmdNamen.Click
        Dim i, j As Integer
        ' Caption X_DzlEdit_cmdLNamen means DesNameK/ZusNameK is on screen; the other caption
        ' means DesName/ZusName is.
        If cmdNamen.Text = X_DzlEdit_cmdLNamen Then
            cmdNamen.Text = X_DzlEdit_cmdKNamen
            cmdNeu.Enabled = True
            cmdCut.Enabled = True
            cmdUp.Enabled = True
            cmdDown.Enabled = True
            cmdLeft.Enabled = True
            cmdRight.Enabled = True
            For i = 1 To DesZahl
                DesNameK(i) = grdDzl(0, i).Value
                grdDzl(0, i).Value = DesName(i)
                For j = 1 To ZusZahl(i)
                    ZusNameK(i, j) = grdDzl(j, i).Value
                    grdDzl(j, i).Value = ZusName(i, j)
                Next j
            Next i
        Else
            cmdNamen.Text = X_DzlEdit_cmdLNamen
            cmdNeu.Enabled = False
            cmdCut.Enabled = False
            cmdUp.Enabled = False
            cmdDown.Enabled = False
            cmdLeft.Enabled = False
            cmdRight.Enabled = False
            For i = 1 To DesZahl
                DesName(i) = grdDzl(0, i).Value
                grdDzl(0, i).Value = DesNameK(i)
                For j = 1 To ZusZahl(i)
                    ZusName(i, j) = grdDzl(j, i).Value
                    grdDzl(j, i).Value = ZusNameK(i, j)
                Next j
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Swaps the variant at the cursor with its left neighbour in the same row: both name sets, the
    ''' colour string, ZusAss, CIM in both index pairs, and the cell value and back colour. li &gt;
    ''' 1 means the variant in column 1 cannot move left, and li &lt;= ZusZahl(lj) keeps the cursor
    ''' on a real variant.
    ''' </summary>
    Private Sub cmdLeft_Click(sender As Object, e As EventArgs) Handles cmdLeft.Click
        Dim li, lj As Integer
        Dim txt As String
        Dim i, j, k As Integer
        Dim FarbeAlt As System.Drawing.Color
        li = grdDzl.CurrentCellAddress.X : lj = grdDzl.CurrentCellAddress.Y
        If li > 1 And lj > 0 And lj <= DesZahl And li <= ZusZahl(lj) Then
            txt = ZusName(lj, li - 1) : ZusName(lj, li - 1) = ZusName(lj, li) : ZusName(lj, li) = txt
            txt = ZusNameK(lj, li - 1) : ZusNameK(lj, li - 1) = ZusNameK(lj, li) : ZusNameK(lj, li) = txt
            txt = ZusColor(lj, li - 1) : ZusColor(lj, li - 1) = ZusColor(lj, li) : ZusColor(lj, li) = txt
            If FlagIndex Then
                For i = 1 To AssCount
                    j = ZusAss(i, lj, li - 1) : ZusAss(i, lj, li - 1) = ZusAss(i, lj, li) : ZusAss(i, lj, li) = j
                Next
            End If
            ' CIM is swapped first in the first index pair, then in the second, so entries linking
            ' two variants of the same item are relabelled correctly too.
            If CIMFlag Then
                For i = 1 To DesZahl
                    For j = 1 To ZusZahl(i)
                        k = CIM(lj, li, i, j) : CIM(lj, li, i, j) = CIM(lj, li - 1, i, j) : CIM(lj, li - 1, i, j) = k
                    Next j
                Next i
                For i = 1 To DesZahl
                    For j = 1 To ZusZahl(i)
                        k = CIM(i, j, lj, li) : CIM(i, j, lj, li) = CIM(i, j, lj, li - 1) : CIM(i, j, lj, li - 1) = k
                    Next j
                Next i
            End If
            ' ReadOnly is not swapped; both columns lie within the row's variants.
            txt = grdDzl(li, lj).Value : grdDzl(li, lj).Value = grdDzl(li - 1, lj).Value : grdDzl(li - 1, lj).Value = txt
            grdDzl.CurrentCell = grdDzl(li - 1, lj)
            FarbeAlt = grdDzl(li - 1, lj).Style.BackColor
            grdDzl(li - 1, lj).Style.BackColor = grdDzl(li, lj).Style.BackColor
            grdDzl(li, lj).Style.BackColor = FarbeAlt
        End If
        DzlMod = True
        CimMod = True
    End Sub

    ''' <summary>
    ''' Mirror of cmdLeft_Click with the right neighbour. li &lt; ZusZahl(lj) requires a neighbour
    ''' to exist, so the last variant cannot move right.
    ''' </summary>
    Private Sub cmdRight_Click(sender As Object, e As EventArgs) Handles cmdRight.Click
        Dim li, lj As Integer
        Dim txt As String
        Dim i, j, k As Integer
        Dim FarbeAlt As System.Drawing.Color
        li = grdDzl.CurrentCellAddress.X : lj = grdDzl.CurrentCellAddress.Y
        If li > 0 And lj > 0 And lj <= DesZahl And li < ZusZahl(lj) Then
            txt = ZusName(lj, li + 1) : ZusName(lj, li + 1) = ZusName(lj, li) : ZusName(lj, li) = txt
            txt = ZusNameK(lj, li + 1) : ZusNameK(lj, li + 1) = ZusNameK(lj, li) : ZusNameK(lj, li) = txt
            txt = ZusColor(lj, li + 1) : ZusColor(lj, li + 1) = ZusColor(lj, li) : ZusColor(lj, li) = txt
            If FlagIndex Then
                For i = 1 To AssCount
                    j = ZusAss(i, lj, li + 1) : ZusAss(i, lj, li + 1) = ZusAss(i, lj, li) : ZusAss(i, lj, li) = j
                Next
            End If
            If CIMFlag Then
                For i = 1 To DesZahl
                    For j = 1 To ZusZahl(i)
                        k = CIM(lj, li, i, j) : CIM(lj, li, i, j) = CIM(lj, li + 1, i, j) : CIM(lj, li + 1, i, j) = k
                    Next j
                Next i
                For i = 1 To DesZahl
                    For j = 1 To ZusZahl(i)
                        k = CIM(i, j, lj, li) : CIM(i, j, lj, li) = CIM(i, j, lj, li + 1) : CIM(i, j, lj, li + 1) = k
                    Next j
                Next i
            End If
            txt = grdDzl(li, lj).Value : grdDzl(li, lj).Value = grdDzl(li + 1, lj).Value : grdDzl(li + 1, lj).Value = txt
            FarbeAlt = grdDzl(li + 1, lj).Style.BackColor
            grdDzl(li + 1, lj).Style.BackColor = grdDzl(li, lj).Style.BackColor
            grdDzl(li, lj).Style.BackColor = FarbeAlt
            grdDzl.CurrentCell = grdDzl(li + 1, lj)
        End If
        DzlMod = True
        CimMod = True
    End Sub

    ''' <summary>
    ''' Removes double quotes (ChrW(34)), commas (ChrW(44)) and semicolons (ChrW(59)) from the
    ''' current cell one at a time, showing a message for each, and writes the cleaned text back.
    ''' Each loop repeats until its character is gone. Example: "a,b,c" shows the message twice and
    ''' ends as "abc". The handler reads CurrentCell, not the cell given in e.
    ''' </summary>
    Private Sub grdDzl_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles grdDzl.CellValueChanged
        Dim txt As String
        Dim i As Integer
        Dim entdeckt As Boolean
        ' A cleared cell holding Nothing also compares equal to "" in VB, so it leaves here
        ' without setting the flags.
        txt = grdDzl.CurrentCell.Value
        If txt = "" Then
            Exit Sub
        End If
        Do
            entdeckt = True
            i = txt.IndexOf(CChar(ChrW(34)))
            If i >= 0 Then
                entdeckt = False
                MsgBox((X_DzlEdit_msg6))
                txt = txt.Remove(i, 1)
                grdDzl.CurrentCell.Value = txt
            End If
        Loop Until entdeckt
        Do
            entdeckt = True
            i = txt.IndexOf(CChar(ChrW(44)))
            If i >= 0 Then
                entdeckt = False
                MsgBox((X_DzlEdit_msg6))
                txt = txt.Remove(i, 1)
                grdDzl.CurrentCell.Value = txt
            End If
        Loop Until entdeckt
        Do
            entdeckt = True
            i = txt.IndexOf(CChar(ChrW(59)))
            If i >= 0 Then
                entdeckt = False
                MsgBox((X_DzlEdit_msg6))
                txt = txt.Remove(i, 1)
                grdDzl.CurrentCell.Value = txt
            End If
        Loop Until entdeckt
        DzlMod = True
        CimMod = True
    End Sub

    ''' <summary>
    ''' A right click on a row opens frmTexte for it. DesS, DesZ and txtContext are set first; row 0
    ''' opens it with the X_PInfo caption, and rows 1 to DesZahl with the item's K name. frmTexte is
    ''' closed first, even when the click falls outside rows 0 to DesZahl (a negative RowIndex from
    ''' empty space included); in that case nothing is opened.
    ''' </summary>
    Private Sub grdDzl_MouseClick(sender As Object, e As MouseEventArgs) Handles grdDzl.MouseClick
        Dim CellIndex As Integer
        If e.Button = Windows.Forms.MouseButtons.Right Then
            frmTexte.Close()
            CellIndex = grdDzl.HitTest(e.X, e.Y).RowIndex
            If CellIndex < 0 Or CellIndex > DesZahl Then Exit Sub
            DesS = 0
            DesZ = CellIndex
            txtContext = 1
            If CellIndex = 0 Then
                frmTexte.Show()
                frmTexte.Text = X_PInfo
            Else
                frmTexte.Show()
                frmTexte.Text = DesNameK(DesZ)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user pick the paint colour used by grdDzl_MouseDoubleClick, offering four preset
    ''' custom colours built with RGB. Cancelling keeps the previous ColorSelect; lblColor shows the
    ''' current choice.
    ''' </summary>
    Private Sub cmdColor_Click(sender As Object, e As EventArgs) Handles cmdColor.Click
        Dim Colors(3) As Integer
        Colors(0) = RGB(196, 189, 151)
        Colors(1) = RGB(215, 228, 189)
        Colors(2) = RGB(255, 255, 175)
        Colors(3) = RGB(255, 170, 170)
        ColorDialog1.CustomColors = Colors
        If ColorDialog1.ShowDialog() <> Windows.Forms.DialogResult.OK Then Exit Sub
        ColorSelect = ColorDialog1.Color
        lblColor.BackColor = ColorSelect
    End Sub

    ''' <summary>
    ''' Paints the current variant cell (row and column above 0) with ColorSelect and stores the
    ''' colour as a six-digit hex string in ZusColor, which the delete and move handlers decode
    ''' again. Locked cells, including those past a row's variants, are skipped.
    ''' </summary>
    Private Sub grdDzl_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles grdDzl.MouseDoubleClick
        Dim txt As String
        Dim xPos As Integer = grdDzl.CurrentCellAddress.X
        Dim yPos As Integer = grdDzl.CurrentCellAddress.Y
        If xPos > 0 And yPos > 0 And Not grdDzl.CurrentCell.ReadOnly Then
            grdDzl.CurrentCell.Style.BackColor = ColorSelect
            ' Each channel is padded to two digits by checking the running length. For R=255, G=0,
            ' B=7: B gives "07", G gives "007", which is padded to "0007", and R gives "FF0007".
            txt = Hex(ColorSelect.B)
            If Len(txt) = 1 Then txt = "0" + txt
            txt = Hex(ColorSelect.G) + txt
            If Len(txt) = 3 Then txt = "0" + txt
            txt = Hex(ColorSelect.R) + txt
            If Len(txt) = 5 Then txt = "0" + txt
            ZusColor(yPos, xPos) = txt
            grdDzl.CurrentCell.Selected = False
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking the form fills every empty, editable cell of the first 26 item rows with a
    ''' default name, then copies the grid into the shown name set as frmDzlEdit_Click does. Column
    ''' 0 gets a letter from Chr(64 + i), and variant j adds a digit from Chr(48 + j), so row 3
    ''' gives "C" in column 0 and "C2" in column 2.
    ''' </summary>
    Private Sub frmDzlEdit_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles Me.MouseDoubleClick
        Dim i, j As Integer
        Dim maxDes As Integer = DesZahl
        ' 26 is the number of letters from A (Chr(65)) to Z, so rows beyond 26 keep their empty
        ' cells.
        If maxDes > 26 Then maxDes = 26
        For i = 1 To maxDes
            ' j runs to ZusZahlM; for j from 1 to 9, Chr(48 + j) gives the digits 1 to 9.
            For j = 0 To ZusZahlM
                If grdDzl(j, i).ReadOnly = False And grdDzl(j, i).Value = "" Then
                    If i > 0 Then
                        Dim myText As String = Chr(64 + i)
                        If j > 0 Then
                            myText = myText + Chr(48 + j)
                        End If
                        grdDzl(j, i).Value = myText
                    End If
                End If
            Next
        Next i
        With grdDzl
            If cmdNamen.Text = X_DzlEdit_cmdKNamen Then
                For i = 1 To DesZahl
                    DesName(i) = grdDzl(0, i).Value
                    For j = 1 To ZusZahl(i)
                        ZusName(i, j) = grdDzl(j, i).Value
                    Next j
                Next i
            Else
                For i = 1 To DesZahl
                    DesNameK(i) = grdDzl(0, i).Value
                    For j = 1 To ZusZahl(i)
                        ZusNameK(i, j) = grdDzl(j, i).Value
                    Next j
                Next i
            End If
        End With
    End Sub

    ''' <summary>
    ''' Clamps the width and lays out the controls after a resize. The width is limited to 95% of
    ''' frmMain but is never below 850, because Max is applied last. Example: with frmMain 1000
    ''' wide, a width of 1200 becomes 950 and a width of 600 becomes 850. The grid fills the form
    ''' minus fixed margins, and the buttons sit 100 above the bottom edge in one row.
    ''' </summary>
    Private Sub frmDzlEdit_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Me.Width = Math.Max(850, Math.Min(Me.Width, 0.95 * frmMain.Width))
        grdDzl.Height = Me.Height - 145
        grdDzl.Width = Me.Width - 55
        cmdNeu.Top = Me.Height - 100
        cmdUp.Top = Me.Height - 100
        cmdDown.Top = Me.Height - 100
        cmdCut.Top = Me.Height - 100
        cmdLeft.Top = Me.Height - 100
        cmdRight.Top = Me.Height - 100
        cmdEnde.Top = Me.Height - 100
        cmdNamen.Top = Me.Height - 100
        grpColor.Top = Me.Height - 115
        ' The row starts 390 pixels left of the horizontal centre, and each following control
        ' starts 10 after the previous one's right edge, in the order Cut, Neu, Down, Up, Left,
        ' Right, Namen, Ende, then the colour group.
        cmdCut.Left = (Me.Width / 2) - 390
        cmdNeu.Left = cmdCut.Left + cmdCut.Width + 10
        cmdDown.Left = cmdNeu.Left + cmdNeu.Width + 10
        cmdUp.Left = cmdDown.Left + cmdDown.Width + 10
        cmdLeft.Left = cmdUp.Left + cmdUp.Width + 10
        cmdRight.Left = cmdLeft.Left + cmdLeft.Width + 10
        cmdNamen.Left = cmdRight.Left + cmdRight.Width + 10
        cmdEnde.Left = cmdNamen.Left + cmdNamen.Width + 10
        grpColor.Left = cmdEnde.Left + cmdEnde.Width + 10
    End Sub
End Class
