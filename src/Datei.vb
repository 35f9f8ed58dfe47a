' Reads and writes the program's files and renders the loaded matrix as HTML tables, a bitmap and
' a protocol page. The routines keep no state of their own. They read and fill the program-wide
' names, the state counts ZusZahl, the four-index matrix CIM, the comment texts and the index
' columns ZusAss, plus flags such as CIMFlag, DZLOpen, CimMod and DzlMod, so each load replaces
' what the one before left. Names come first: DzlLaden and ScwLaden fill them through NamenLaden
' and then size CIM and Texte with Dimensionieren, and CIMLaden, Import and SLMLaden check or size
' against those counts. Each routine with an Abbruch label sends runtime errors there, and that
' label closes the file number and shows a message.
Option Strict Off
Option Explicit On

''' <summary>
''' Option Strict Off lets these routines take file names typed As Object and pass them to FileOpen,
''' and lets Input read a field straight into an Integer, converting it at run time. A field that
''' cannot be converted raises an error that the routine's Abbruch handler catches.
''' </summary>
Module Datei
    ''' <summary>
    ''' Loads a matrix file into CIM for the names already loaded. The header must repeat the
    ''' current DesZahl and every ZusZahl(c), otherwise no value is read. After the values are in,
    ''' CIMax, NumberFlag and Diag are derived from them, BinErweitern rewrites the binary types,
    ''' and an optional comment file beside the matrix file fills Texte. Any mismatch or runtime
    ''' error ends at Abbruch, which shows Ladefehler and clears CIMFlag.
    ''' </summary>
    Sub CIMLaden(ByRef CIMName As Object)
        Dim i, hi, c, d, f As Integer
        Dim dname1 As String
        Dim dname2 As String
        Dim zeile As String
        Dim dummy As String = ""

        ' From here on any runtime error jumps to Abbruch instead of reaching the caller, for
        ' example reading past the end of the file or meeting a field that is not a number.
        On Error GoTo Abbruch

        If frmEdit.Visible Then
            frmEdit.Close()
        End If

        zeile = ""
        ' FreeFile returns the lowest unused file number. The same variable i is reused later for
        ' the comment file, after this file has been closed.
        i = FreeFile()
        FileOpen(i, CIMName, OpenMode.Input)
        ' Input reads one field, which ends at a comma or line end, and removes surrounding
        ' quotes. The first field must match the signature exactly, including case and spacing.
        Input(i, zeile)
        If zeile <> "$ ScenarioWizard 1.0" Then
            MsgBox(Signaturfehler, MsgBoxStyle.Exclamation)
            GoTo Abbruch
        End If

        ' The second field is the title. It stays in zeile, untouched while the matrix is read,
        ' and becomes CIMDateiName on success.
        Input(i, zeile)

        Input(i, hi)
        ' The file's descriptor count must equal DesZahl from the loaded names. On a mismatch
        ' DesFehler is shown, then Abbruch also shows Ladefehler, and CIM is still unchanged at
        ' that point.
        If hi <> DesZahl Then
            MsgBox(DesFehler, MsgBoxStyle.Exclamation)
            GoTo Abbruch
        Else
            ' The state counts come next, one per descriptor, and each is compared with
            ' ZusZahl(c). Example: with ZusZahl = 2, 4, 3 the header fields must read 3, 2, 4, 3.
            ' A file reading 3, 2, 3, 3 stops at the second descriptor with ZusFehler.
            For c = 1 To DesZahl
                Input(i, d)
                If d <> ZusZahl(c) Then
                    MsgBox(ZusFehler, MsgBoxStyle.Exclamation)
                    GoTo Abbruch
                End If
            Next c
            ' CIMax is reset so that it ends as the largest magnitude in this file alone, not in a
            ' matrix loaded earlier.
            CIMax = 0

            ' Values arrive in the order CIMSpeichern writes them: for each row descriptor c and
            ' state d, all columns, descriptor hi by state f. Input treats commas and line ends
            ' alike, so line breaks in the file do not matter as long as the count is right. With
            ' ZusZahl = 2, 3 that is 5 rows of 5 values, 25 fields in all.
            For c = 1 To DesZahl
                For d = 1 To ZusZahl(c)
                    For hi = 1 To DesZahl
                        For f = 1 To ZusZahl(hi)
                            Input(i, CIM(c, d, hi, f))
                            ' NumberFlag is only ever lowered here: any value other than Code99
                            ' whose magnitude exceeds 3 sets it to 0. If every value lies within
                            ' -3 to 3, NumberFlag keeps whatever it held before the load.
                            If Math.Abs(CIM(c, d, hi, f)) > 3 And CIM(c, d, hi, f) <> Code99 Then
                                NumberFlag = 0
                            End If
                            ' Code99 is left out of CIMax. Example: the values 2, -5, 1 and Code99
                            ' give CIMax = 5.
                            If Math.Abs(CIM(c, d, hi, f)) > CIMax And CIM(c, d, hi, f) <> Code99 Then
                                CIMax = Math.Abs(CIM(c, d, hi, f))
                            End If
                        Next f
                    Next hi
                Next d
            Next c

            ' Diag becomes 0 only when every block whose row and column descriptor are the same
            ' holds nothing but zeros. The inner loops use ZusZahl(c) for both indexes because
            ' such a block is square. A single nonzero entry anywhere in such a block gives Diag =
            ' 1.
            Dim Diagonale As Boolean
            Diagonale = True
            For c = 1 To DesZahl
                For d = 1 To ZusZahl(c)
                    For hi = 1 To ZusZahl(c)
                        If CIM(c, d, c, hi) <> 0 Then
                            Diagonale = False
                        End If
                    Next hi
                Next d
            Next c
            If Diagonale Then
                Diag = 0
            Else
                Diag = 1
            End If

            ' These rewrites run after Diag, CIMax and NumberFlag are set, so those reflect the
            ' file's values.
            BinErweitern()

            FileClose(i)

            ' Success state: CIMFlag marks a loaded matrix, the title from the second field
            ' becomes CIMDateiName, and CimMod is cleared as after saving, whereas Import sets it.
            CIMFlag = True
            CIMDateiName = zeile
            CimMod = False

            ' The comment state is reset first. It is switched on again only if the comment file
            ' supplies at least one non-empty text, so a matrix without a comment file leaves the
            ' menu disabled.
            EssayFlag = False
            frmMain.mnuKommentareZeigen.Enabled = False

            ' The comment file name replaces the last three characters of the matrix file name
            ' with "kom". Example: "plan.abc" gives "plan.kom".
            dname1 = Microsoft.VisualBasic.Left$(CIMName, Len(CIMName) - 3)
            dname2 = dname1 & "kom"
            If My.Computer.FileSystem.FileExists(dname2) Then
                i = FreeFile()
                FileOpen(i, dname2, OpenMode.Input)
                ' The comment file holds one text per descriptor and then one per ordered
                ' descriptor pair, each a quoted text followed by a "# " label line, as
                ' CIMSpeichern writes it. Fields are joined until one begins with "#", so a text
                ' that Input splits at an unquoted comma is rejoined without that comma. Example:
                ' the fields "abc" and "# Name" give Texte(c, 0) = "abc".
                For c = 1 To DesZahl
                    zeile = ""
                    Input(i, dummy)
                    While Microsoft.VisualBasic.Left$(dummy, 1) <> "#"
                        zeile = zeile & dummy
                        Input(i, dummy)
                    End While
                    Texte(c, 0) = zeile
                    If zeile <> "" Then
                        EssayFlag = True
                        frmMain.mnuKommentareZeigen.Enabled = True
                    End If
                Next c
                ' Pair texts follow in row-major order, c then d, including the pairs where c
                ' equals d. This matches the loop order in CIMSpeichern.
                For c = 1 To DesZahl
                    For d = 1 To DesZahl
                        zeile = ""
                        Input(i, dummy)
                        While Microsoft.VisualBasic.Left$(dummy, 1) <> "#"
                            zeile = zeile & dummy
                            Input(i, dummy)
                        End While
                        Texte(c, d) = zeile
                        If zeile <> "" Then
                            EssayFlag = True
                            frmMain.mnuKommentareZeigen.Enabled = True
                        End If
                    Next d
                Next c
                FileClose(i)
            End If

            ' Exit Sub sits inside the Else branch, which is the only path on which the file is
            ' read to the end, so only a full read skips Abbruch.
            Exit Sub
        End If
' Reached on a signature or count mismatch or on any runtime error. If the error comes during the
' value loop, CIM already holds part of the new file's values. CIMFlag is cleared in every case.
Abbruch:
        FileClose(i)
        MsgBox(Ladefehler, MsgBoxStyle.Exclamation)
        CIMFlag = False
    End Sub
    ''' <summary>
    ''' Fills the cells of the binary descriptor types (OptDesTyp2 to 4) from the one cell per
    ''' descriptor pair that holds the judgment.
    ''' </summary>
    Sub BinErweitern()
        Dim c, hi As Integer

        ' Only CIM(c,2,hi,2) counts. Example for OptDesTyp3 with value 2: (2,1) = -2,
        ' (1,2) = -2, (1,1) = 2. Indexes 1 and 2 are written for every descriptor pair
        ' whatever ZusZahl says.
        If OptDesTyp2 Then
            ' OptDesTyp2: row state 1 is emptied, and (2,1) mirrors (2,2) with the opposite sign.
            ' Example: (2,2) = 3 gives (2,1) = -3, (1,1) = 0 and (1,2) = 0.
            For c = 1 To DesZahl
                For hi = 1 To DesZahl
                    CIM(c, 2, hi, 1) = -CIM(c, 2, hi, 2)
                    CIM(c, 1, hi, 1) = 0
                    CIM(c, 1, hi, 2) = 0
                Next hi
            Next c
        End If

        ' The three flags are tested one after another. If more than one is set, a later block
        ' overwrites cells that an earlier block wrote.
        If OptDesTyp3 Then
            For c = 1 To DesZahl
                For hi = 1 To DesZahl
                    CIM(c, 2, hi, 1) = -CIM(c, 2, hi, 2)
                    CIM(c, 1, hi, 2) = -CIM(c, 2, hi, 2)
                    CIM(c, 1, hi, 1) = CIM(c, 2, hi, 2)
                Next hi
            Next c
        End If

        ' OptDesTyp4: only CIM(c,3,hi,3) counts, and indexes 1 to 3 are written for every pair.
        ' Example: (3,3) = 2 gives (1,1) = 2, (1,3) = -2 and (3,1) = -2, and zero in the other
        ' five cells besides (3,3). The array must allow a third state in its second and fourth
        ' dimension, or the write raises an error.
        If OptDesTyp4 Then
            For c = 1 To DesZahl
                For hi = 1 To DesZahl
                    CIM(c, 1, hi, 1) = CIM(c, 3, hi, 3)
                    CIM(c, 1, hi, 2) = 0
                    CIM(c, 1, hi, 3) = -CIM(c, 3, hi, 3)

                    CIM(c, 2, hi, 1) = 0
                    CIM(c, 2, hi, 2) = 0
                    CIM(c, 2, hi, 3) = 0

                    CIM(c, 3, hi, 1) = -CIM(c, 3, hi, 3)
                    CIM(c, 3, hi, 2) = 0
                Next hi
            Next c
        End If
    End Sub
    ''' <summary>
    ''' Writes the matrix in the layout CIMLaden reads. That layout is the signature, the bare file
    ''' name as title, a header with DesZahl and each ZusZahl(c), then one line per row state with
    ''' every column value separated by commas. When EssayFlag is set, the texts go to a companion
    ''' comment file. Errors end at Abbruch with Speicherfehler.
    ''' </summary>
    Sub CIMSpeichern(ByRef CIMName As Object)
        Dim dname As String

        On Error GoTo Abbruch

        Dim c, hi, i, handle As Integer
        Dim index As Integer
        Dim trennkom As Boolean
        Dim title As String

        handle = FreeFile()
        FileOpen(handle, CIMName, OpenMode.Output)
        title = ""
        i = Len(CIMName)

        ' The title is the part after the last backslash, built by walking back from the end and
        ' prepending characters. "C:\data\plan.abc" gives "plan.abc", and a name without a
        ' backslash is taken whole. Forward slashes are not separators here, unlike in
        ' ScwSpeichern.
        For c = i To 1 Step -1
            If Mid$(CIMName, c, 1) <> "\" Then
                title = Microsoft.VisualBasic.Mid$(CIMName, c, 1) & title
            Else
                Exit For
            End If
        Next c
        PrintLine(handle, "$ ScenarioWizard 1.0")
        PrintLine(handle, title)
        ' The header line starts with DesZahl and then adds " , " and a state count for each
        ' descriptor. CIMLaden reads these back one field each and compares them with the loaded
        ' names.
        Print(handle, DesZahl)
        For c = 1 To DesZahl
            Print(handle, " , " & ZusZahl(c))
        Next c
        PrintLine(handle)
        For c = 1 To DesZahl
            For hi = 1 To ZusZahl(c)
                ' trennkom puts a comma before every value except the first of a row, so each line
                ' holds exactly as many values as all ZusZahl together. Example: ZusZahl = 2, 3
                ' gives five values and four commas per line.
                trennkom = False
                For i = 1 To DesZahl
                    For index = 1 To ZusZahl(i)
                        If trennkom Then
                            Print(handle, ",")
                        End If
                        Print(handle, CIM(c, hi, i, index))
                        trennkom = True
                    Next index
                Next i
                PrintLine(handle)
            Next hi
        Next c

        FileClose(handle)

        ' CimMod is cleared as soon as the matrix itself is written, before the comment file is
        ' attempted.
        CimMod = False

        ' The comment file is written only while EssayFlag is set. Otherwise no comment file is
        ' touched.
        If EssayFlag Then
            dname = Microsoft.VisualBasic.Left$(CIMName, Len(CIMName) - 3)
            dname = dname & "kom"
            handle = FreeFile()
            FileOpen(handle, dname, OpenMode.Output)
            For c = 1 To DesZahl
                ' Each text is wrapped in double quotes so that CIMLaden's Input takes commas
                ' inside it as part of the text. Each text is followed by a "# " label line, which
                ' ends CIMLaden's joining loop. Descriptor texts come first, then pair texts in
                ' row-major order.
                PrintLine(handle, Chr(34) & Texte(c, 0) & Chr(34))
                PrintLine(handle, "# " & DesNameK(c))
            Next c
            For c = 1 To DesZahl
                For hi = 1 To DesZahl
                    PrintLine(handle, Chr(34) & Texte(c, hi) & Chr(34))
                    PrintLine(handle, "# " & DesNameK(c) & " -> " & DesNameK(hi))
                Next hi
            Next c
            FileClose(handle)
        End If
        Exit Sub

Abbruch:
        FileClose(handle)
        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)
    End Sub
    ''' <summary>
    ''' Writes the descriptor list in the layout NamenLaden reads. That is the signature and bare
    ''' file name, then a long-name block of "&amp;" lines each followed by its " -" state lines, a
    ''' "#", the short-name block with states prefixed by one space, and two closing "#" lines.
    ''' DzlMod is cleared on success.
    ''' </summary>
    Sub DzlSpeichern(ByRef DzlName As Object)
        Dim c, hi, handle, i As Integer
        Dim zeile As String

        On Error GoTo Abbruch

        handle = FreeFile()
        FileOpen(handle, DzlName, OpenMode.Output)
        zeile = ""
        i = Len(DzlName)
        ' This is the same backslash walk as in CIMSpeichern: "C:\x\list.abc" gives "list.abc".
        For c = i To 1 Step -1
            If Mid$(DzlName, c, 1) <> "\" Then
                zeile = Mid$(DzlName, c, 1) & zeile
            Else
                Exit For
            End If
        Next c
        PrintLine(handle, "$ ScenarioWizard 1.0")
        PrintLine(handle, zeile)
        For c = 1 To DesZahl
            PrintLine(handle, "&" & DesName(c))

            Dim ZusZahlCannotBeLessOne = ZusZahl(c)

            For hi = 1 To ZusZahlCannotBeLessOne
                ' The " -" prefix is two characters long, which is what NamenLaden removes with
                ' Mid$(zeile, 3) when reading the long block.
                PrintLine(handle, " -" & ZusName(c, hi))
            Next hi
        Next c
        PrintLine(handle, "#")
        For c = 1 To DesZahl
            PrintLine(handle, "&" & DesNameK(c))

            Dim ZusZahlCannotBeLessOne = ZusZahl(c)

            For hi = 1 To ZusZahlCannotBeLessOne
                ' Short state names get a one-space prefix, and NamenLaden removes exactly one
                ' character from these lines with Mid$(zeile, 2).
                PrintLine(handle, " " & ZusNameK(c, hi))
            Next hi
        Next c
        ' The first "#" ends the short block. The second is the line NamenLaden reads and discards
        ' after it.
        PrintLine(handle, "#")
        PrintLine(handle, "#")
        FileClose(handle)
        DzlMod = False
        Exit Sub

Abbruch:
        FileClose(handle)
        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)
    End Sub
    ''' <summary>
    ''' Writes a scenario list with the 3.0 signature, a header line, the scenario count, a blank
    ''' line and one record per scenario. WriteLine separates the six fields with commas and quotes
    ''' the strings, so SLMLaden can read them back with Input. When EnsZahl is positive, the header
    ''' gets a leading "#" and two of the numeric fields are written as zero.
    ''' </summary>
    Sub SLMSpeichern(ByRef SLMName As Object)
        Dim handle As Integer
        Dim Handle0 As Integer

        On Error GoTo Abbruch

        Handle0 = FreeFile()
        FileOpen(Handle0, SLMName, OpenMode.Output)
        ' handle is not a file number here. It holds 0 and is written in place of NIK(k) and WT(k)
        ' when EnsZahl is positive.
        handle = 0
        PrintLine(Handle0, "$ ScenarioWizard 3.0")
        If EnsZahl > 0 Then
            PrintLine(Handle0, "#" & X_SLM)
        Else
            PrintLine(Handle0, X_SLM)
        End If
        PrintLine(Handle0, SznZahl)
        ' SLMLaden reads one field into zeile before the first record, which matches this empty
        ' line.
        PrintLine(Handle0)

        Dim k As Integer
        Dim sTitel As String

        For k = 1 To SznZahl
            If SznTitel(k) <> "" Then
                sTitel = SznTitel(k)
            Else
                sTitel = ""
            End If
            ' The field order is the scenario string, gList, KO, then NIK and WT (or two zeros),
            ' then the title. SLMLaden reads them in the same order and expects the title only
            ' after the 3.0 signature written above.
            If EnsZahl > 0 Then
                WriteLine(Handle0, SznList(k), gList(k), KO(k), handle, handle, sTitel)
            Else
                WriteLine(Handle0, SznList(k), gList(k), KO(k), NIK(k), WT(k), sTitel)
            End If
        Next k
        FileClose(Handle0)
        Exit Sub

Abbruch:
        FileClose(Handle0)
        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)
    End Sub
    ''' <summary>
    ''' Reads a scenario list into the working arrays and validates each scenario string against the
    ''' loaded descriptors. It then recomputes KO, WT and NIK for every scenario from the current
    ''' CIM, overwriting the values stored in the file, while gList is kept as read. With indexes
    ''' present, each scenario also gets its index sums in IdxS. Finally the results are copied into
    ''' the arrays ending in 0, and a failed read or validation ends at Abbruch with Ladefehler.
    ''' </summary>
    Sub SLMLaden(ByRef SLMName As Object)
        Dim handle As Integer
        Dim hi, i, j, k, kk As Integer
        Dim LokMax, Lcpk, Idx As Integer
        Dim zeile As String
        Dim Sig As String
        Dim dummy As String

        Dim flag0, flag1 As Boolean
        ' Both helper arrays have a fixed upper bound of 199 and are indexed by descriptor number.
        ' More descriptors than that would raise an error and end at Abbruch.
        Dim ZusFlag(199) As Boolean
        Dim IndexSzn(199) As Integer

        On Error GoTo Abbruch

        handle = FreeFile()
        FileOpen(handle, SLMName, OpenMode.Input)
        Sig = ""
        Input(handle, Sig)
        ' Version 2.0 records lack the title field. flag0 is True only for 3.0 and decides whether
        ' a title is read for each record.
        If Sig <> "$ ScenarioWizard 2.0" And Sig <> "$ ScenarioWizard 3.0" Then
            MsgBox(Signaturfehler, MsgBoxStyle.Exclamation)
            GoTo Abbruch
        End If
        If Sig = "$ ScenarioWizard 2.0" Then
            flag0 = False
        Else
            flag0 = True
        End If
        Input(handle, Sig)
        If (Mid$(Sig, 1, 1) = "#") Then
            flag1 = True
        Else
            flag1 = False
        End If
        Input(handle, SznZahl)
        ' A count above one million is refused before any array is resized.
        If SznZahl > 1000000 Then GoTo Abbruch

        ' ReDim without Preserve discards the previous scenario data. A file that fails later
        ' therefore leaves these arrays and SznZahl holding the new file's partial data, not the
        ' old list.
        ReDim SznList(SznZahl)
        ReDim SznTitel(SznZahl + 1)
        ReDim gList(SznZahl)
        ReDim KO(SznZahl)
        ReDim NIK(SznZahl)
        ReDim WT(SznZahl)

        ReDim IdxS(AssCount, SznZahl)

        Input(handle, zeile)
        ' raus first records whether any gList value read is positive. The same variable is reused
        ' later, per scenario, to detect Code99.
        Dim raus = False
        For hi = 1 To SznZahl
            Input(handle, SznList(hi))
            ' gList is read as text and converted with Val, so the last record's raw text stays in
            ' dummy for the decimal-point test after the loop.
            Input(handle, dummy)
            gList(hi) = Val(dummy)
            If gList(hi) > 0 Then raus = True
            Input(handle, KO(hi))
            Input(handle, NIK(hi))
            Input(handle, WT(hi))
            If flag0 Then
                Input(handle, SznTitel(hi))
            End If
        Next hi

        FileClose(handle)

        ' gList(0) summarises the list. ReDim reset it to 0; it becomes 2 when any value is
        ' positive, and then 1 when the last record's text contains a ".". Example: the values
        ' "0", "3" give 2, the values "3", "1.5" give 1, and all zeros give 0.
        If raus Then gList(0) = 2

        If InStr(dummy, ".", CompareMethod.Binary) > 0 Then gList(0) = 1

        ' Each scenario string holds one state digit per descriptor at the even positions 2, 4, 6
        ' and so on. A digit below 1, a non-digit (Val gives 0) or a value above ZusZahlM rejects
        ' the whole file. Example: characters 2, 4 and 6 reading "2", "1", "3" put descriptors 1
        ' to 3 in states 2, 1 and 3.
        For hi = 1 To SznZahl
            For j = 1 To DesZahl
                If Val(Mid$(SznList(hi), 2 * j, 1)) < 1 Then GoTo Abbruch
                If Val(Mid$(SznList(hi), 2 * j, 1)) > ZusZahlM Then GoTo Abbruch
            Next j
        Next hi

        ' ZusFlag(hi) stays True only when every entry in the columns of descriptor hi is zero,
        ' over all row descriptors and states. Such descriptors are skipped when KO is computed.
        For hi = 1 To DesZahl
            ZusFlag(hi) = True
            For j = 1 To DesZahl
                For k = 1 To ZusZahl(hi)
                    For kk = 1 To ZusZahl(j)
                        If CIM(j, kk, hi, k) <> 0 Then ZusFlag(hi) = False
                    Next kk
                Next k
            Next j
        Next hi

        ' IndexSzn(j) is the state of descriptor j in this scenario, decoded the same way as in
        ' the validation above.
        For hi = 1 To SznZahl
            For j = 1 To DesZahl
                IndexSzn(j) = Val(Mid$(SznList(hi), 2 * j, 1))
            Next j
            ' KO(hi) starts at 999999 so that the first qualifying descriptor replaces it. It
            ' stays 999999 if no descriptor qualifies, that is, if each descriptor has one state
            ' or only zero columns.
            KO(hi) = 999999
            raus = False
            For j = 1 To DesZahl
                ' This handles each descriptor j that has more than one state and a nonzero
                ' column. The column sum for state k is the sum over all descriptors i of CIM(i,
                ' state of i, j, k). LokMax first becomes the largest sum among the states other
                ' than the scenario's own, and the negation plus the loop below then give the own
                ' sum minus that largest. Example: sums 4, 1, -2 for states 1, 2, 3 give 4 - 1 = 3
                ' with own state 1, and 1 - 4 = -3 with own state 2. KO(hi) keeps the smallest
                ' result over all j.
                If Not ZusFlag(j) And ZusZahl(j) > 1 Then
                    LokMax = -999999
                    For k = 1 To ZusZahl(j)
                        Lcpk = 0
                        For i = 1 To DesZahl
                            Lcpk = Lcpk + CIM(i, IndexSzn(i), j, k)
                        Next i
                        If k <> IndexSzn(j) And Lcpk > LokMax Then LokMax = Lcpk
                    Next k
                    LokMax = -LokMax
                    For i = 1 To DesZahl
                        LokMax = LokMax + CIM(i, IndexSzn(i), j, IndexSzn(j))
                        ' A Code99 entry in the own-state column of any qualifying descriptor sets
                        ' KO(hi) to Code99, whatever the minimum was.
                        If CIM(i, IndexSzn(i), j, IndexSzn(j)) = Code99 Then raus = True
                    Next i
                    If KO(hi) > LokMax Then KO(hi) = LokMax
                End If
            Next j
            If raus Then
                KO(hi) = Code99
            End If

            ' WT(hi) adds CIM(j, state of j, k, state of k) over all ordered descriptor pairs,
            ' including the pairs with j = k. Column descriptors k with ZWahl(k) other than 0 are
            ' skipped, but only while ForceFlag is set. Example with two descriptors in states 1
            ' and 2: CIM(1,1,1,1) + CIM(1,1,2,2) + CIM(2,2,1,1) + CIM(2,2,2,2). Any Code99 term
            ' among those summed makes WT(hi) Code99.
            WT(hi) = 0
            raus = False
            For j = 1 To DesZahl
                For k = 1 To DesZahl
                    If ZWahl(k) = 0 Or Not ForceFlag Then
                        WT(hi) = WT(hi) + CIM(j, IndexSzn(j), k, IndexSzn(k))
                        If CIM(j, IndexSzn(j), k, IndexSzn(k)) = Code99 Then raus = True
                    End If
                Next k
            Next j
            If raus Then
                WT(hi) = Code99
            End If

            ' NIK(hi) counts the descriptors j for which some state has a strictly larger column
            ' sum than the scenario's own state. Ties do not count, and the own state never counts
            ' against itself. Example: sums 4, 1, -2 add one with own state 2 and none with own
            ' state 1. The same ZWahl and ForceFlag exclusion as for WT applies. Unlike KO, every
            ' descriptor is checked here, and Code99 gets no special handling.
            NIK(hi) = 0
            For j = 1 To DesZahl
                LokMax = 0
                For i = 1 To DesZahl
                    LokMax = LokMax + CIM(i, IndexSzn(i), j, IndexSzn(j))
                Next i
                raus = False
                For k = 1 To ZusZahl(j)
                    Lcpk = 0
                    For i = 1 To DesZahl
                        Lcpk = Lcpk + CIM(i, IndexSzn(i), j, k)
                    Next i
                    If Lcpk > LokMax Then raus = True
                Next k
                If raus And (ZWahl(j) = 0 Or Not ForceFlag) Then NIK(hi) = NIK(hi) + 1
            Next j

            ' calculate indexes

            If AssCount > 0 Then

                ' IdxS(j, hi) is the sum of ZusAss(j, i, state of i) over all descriptors i,
                ' giving one sum per index for this scenario.
                For j = 1 To AssCount
                    Idx = 0
                    For i = 1 To DesZahl
                        Idx = Idx + ZusAss(j, i, IndexSzn(i))
                    Next i
                    IdxS(j, hi) = Idx
                Next j
            End If
        Next hi

        Dim NameSco As String

        NameSco = ""
        For k = Len(SLMName) To 1 Step -1
            If Mid$(SLMName, k, 1) <> "\" Then
                NameSco = Microsoft.VisualBasic.Mid$(SLMName, k, 1) & NameSco
            Else
                Exit For
            End If
        Next k
        OptAus1 = True
        OptAus3 = False
        WriteProtokoll("SL")

        ' The list is copied into the arrays ending in 0, which are freshly sized to SznZahl, and
        ' SznZahl0 is set to match. ReDim creates new arrays and the elements are numbers or
        ' strings, so later changes to the working arrays do not alter these copies.
        ReDim SznList0(SznZahl)
        ReDim gList0(SznZahl)
        ReDim KO0(SznZahl)
        ReDim NIK0(SznZahl)
        ReDim W0(SznZahl)

        ReDim IdxS0(AssCount, SznZahl)
        ReDim SznTitel0(SznZahl)
        SznZahl0 = SznZahl
        For j = 1 To SznZahl
            SznList0(j) = SznList(j)
            gList0(j) = gList(j)
            KO0(j) = KO(j)
            NIK0(j) = NIK(j)
            W0(j) = WT(j)
            If AssCount > 0 Then
                For hi = 1 To AssCount
                    IdxS0(hi, j) = IdxS(hi, j)
                Next hi
            End If
            SznTitel0(j) = SznTitel(j)
        Next j
        Exit Sub

Abbruch:
        FileClose(handle)
        MsgBox(Ladefehler, MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' Writes the whole matrix as an HTML table. A first pass gathers layout data: which blocks are
    ''' drawn, whether the same-descriptor blocks are blank, the largest magnitude max, the legend
    ''' step z2 and the column width sn. The table then has two header rows and, for each
    ''' descriptor, a name row followed by one row per state. With NumberFlag 2 each cell is a color
    ''' derived from its value, and a color legend runs down the right side. Below 2 the values are
    ''' printed, with Code99 shown as "X".
    ''' </summary>
    Sub Export(ByRef FileName As Object)
        Dim i, hi As Integer, c As Integer, j As Integer
        Dim handle As Integer
        Dim max As Integer
        Dim ZusZahlN, z2, sn As Integer
        Dim Bug1 As Boolean
        Dim Bug2 As String
        Dim Senkrechte As Integer = 0
        Dim Farbraus As Boolean = False
        Dim Farbausgabe As Boolean = False
        ' Leersektor is sized from DesZahl on entry, so the names must be loaded before Export
        ' runs.
        Dim Leersektor(DesZahl, DesZahl) As Boolean
        Dim Kol As Single
        Dim Farb As String

        On Error GoTo Abbruch

        For hi = 1 To DesZahl
            For j = 1 To DesZahl
                Bug1 = True
                For c = 1 To ZusZahl(hi)
                    For i = 1 To ZusZahl(j)
                        If CIM(hi, c, j, i) <> 0 Then Bug1 = False
                    Next i
                Next c
                ' Leersektor(hi, j) True means the block is drawn with bordered cells and values.
                ' It is False only when OptLeersektor is on and every entry of the block is zero,
                ' and then the block shows unbordered blank cells.
                If OptLeersektor And Bug1 Then
                    Leersektor(hi, j) = False
                Else
                    Leersektor(hi, j) = True
                End If
            Next j
        Next hi

        ' Bug1 is reused here. It ends True only if all same-descriptor blocks are entirely zero,
        ' and then those blocks are drawn blank with no values, whatever OptLeersektor says.
        Bug1 = True
        For hi = 1 To DesZahl
            For c = 1 To ZusZahl(hi)
                For i = 1 To ZusZahl(hi)
                    If CIM(hi, c, hi, i) <> 0 Then Bug1 = False
                Next i
            Next c
        Next hi

        ' max starts at 1, so the later divisions by max never divide by zero, and a matrix with
        ' values only in -1 to 1 scales to 1. Senkrechte serves here as a temporary magnitude and
        ' later as the legend value.
        max = 1
        For hi = 1 To DesZahl
            For c = 1 To ZusZahl(hi)
                For j = 1 To DesZahl
                    For i = 1 To ZusZahl(j)
                        Senkrechte = Math.Abs(CIM(hi, c, j, i))
                        ' An entry is left out of max only when minus its magnitude equals Code99.
                        ' With FlagIndex set, the index values ZusAss also count toward max, so
                        ' the legend and the index colors share one scale.
                        If Senkrechte > max And -Senkrechte <> Code99 Then max = Senkrechte
                    Next i
                Next j
                If FlagIndex Then
                    For j = 1 To AssCount
                        Senkrechte = Math.Abs(ZusAss(j, hi, c))
                        If Senkrechte > max Then max = Senkrechte
                    Next j
                End If
            Next c
        Next hi

        ' ZusZahlN is the number of body rows: one name row per descriptor plus one row per state.
        ' The legend walks from -max to max in steps of z2, one value per row, and z2 grows when 2
        ' * max + 1 values would not fit. Example: max 10 with 8 rows gives 21 > 8, so z2 =
        ' Ceiling(21 / 8) = 3, and the legend shows -10, -7, -4, -1, 2, 5, 8.
        ZusZahlN = DesZahl
        For hi = 1 To DesZahl
            ZusZahlN = ZusZahlN + ZusZahl(hi)
        Next hi
        z2 = 1
        If 2 * max + 1 > ZusZahlN Then z2 = Math.Ceiling((2 * max + 1) / ZusZahlN)

        ' sn becomes the widest text a cell may hold: the longest short state name, or the longest
        ' Str of any value other than Code99. Str puts a space before non-negative numbers, so 7
        ' counts as 2 characters and -12 as 3.
        sn = 0
        For hi = 1 To DesZahl
            For c = 1 To ZusZahl(hi)
                If Len(ZusNameK(hi, c)) > sn Then sn = Len(ZusNameK(hi, c))
            Next c
        Next hi
        For hi = 1 To DesZahl
            For c = 1 To ZusZahl(hi)
                For j = 1 To DesZahl
                    For i = 1 To ZusZahl(j)
                        If Len(Str(CIM(hi, c, j, i))) > sn And CIM(hi, c, j, i) <> Code99 Then sn = Len(Str(CIM(hi, c, j, i)))

                        ' Any Code99 entry makes Farbausgabe True, which adds one "X" entry to the
                        ' color legend.
                        If CIM(hi, c, j, i) = Code99 Then
                            Farbausgabe = True
                        End If
                    Next i
                Next j
            Next c
        Next hi

        ' Integer division turns the character count into a column width. Example: sn = 3 gives
        ' 13, which is used as 26 for each state column and 13 for the spacer column between
        ' descriptors.
        sn = (9 * sn) \ 2

        handle = FreeFile()
        FileOpen(handle, FileName, OpenMode.Output)
        PrintLine(handle, "<html>")
        PrintLine(handle, "<head>")
        PrintLine(handle, "<title>CIM Name</title>")
        PrintLine(handle, "</head>")
        PrintLine(handle, "<body>")
        PrintLine(handle, "<font face='Arial,Times'>")

        ' The column group mirrors the body. It has the label column, then for each descriptor its
        ' state columns and, except after the last descriptor, one spacer. With FlagIndex it adds
        ' a spacer and a value column for each index.
        PrintLine(handle, "<table align=center border='0' cellspacing='0'>")
        PrintLine(handle, "<colgroup>")
        PrintLine(handle, "<col>")
        For hi = 1 To DesZahl
            For c = 1 To ZusZahl(hi)
                PrintLine(handle, "<col width=", Str(2 * sn), "span=1>")
            Next c
            If hi < DesZahl Then
                PrintLine(handle, "<col width=", Str(sn), "span=1>")
            End If
        Next hi
        If FlagIndex Then
            For hi = 1 To AssCount
                PrintLine(handle, "<col span=1>")
                PrintLine(handle, "<col width=", Str(2 * sn), "span=1>")
            Next hi
        End If
        PrintLine(handle, "</colgroup>")

        ' First header row: for each descriptor, a blank cell over the label or spacer column and
        ' the short name spanning its states. Only the last descriptor's name cell gets a right
        ' border.
        PrintLine(handle, "  <tr>")
        For hi = 1 To DesZahl
            PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-top:solid windowtext .5pt;border-right:solid windowtext .5pt'>&nbsp;</td>")
            If hi = DesZahl Then
                PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-top:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap colspan=", Str(ZusZahl(hi)), " align='center'> <b>", DesNameK(hi), "</b> </td>")
            Else
                PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-top:solid windowtext .5pt' nowrap colspan=", Str(ZusZahl(hi)), " align='center'> <b>", DesNameK(hi), "</b> </td>")
            End If
        Next hi
        If FlagIndex Then
            For hi = 1 To AssCount
                If hi = 1 Then
                    PrintLine(handle, "    <td>&nbsp;&nbsp;&nbsp;&nbsp;</td>")
                Else
                    PrintLine(handle, "    <td>&nbsp;</td>")
                End If
                PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-top:solid windowtext .5pt;border-left:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap align='center'>", AssNameK(hi), "</td>")
            Next hi
        End If
        PrintLine(handle, "  </tr>")

        ' Second header row: the short state names, with the same blank leading cell per
        ' descriptor. With FlagIndex, each index gets a spacer and an empty top-bordered cell
        ' under its name.
        PrintLine(handle, "  <tr>")
        For hi = 1 To DesZahl
            PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'>&nbsp;</td>")
            For c = 1 To ZusZahl(hi)
                If hi = DesZahl And c = ZusZahl(hi) Then
                    PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap align='center'>", ZusNameK(hi, c), "</td>")
                Else
                    PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-bottom:solid windowtext .5pt' nowrap align='center'>", ZusNameK(hi, c), "</td>")
                End If
            Next c
        Next hi


        If FlagIndex Then
            For hi = 1 To AssCount
                PrintLine(handle, "    <td>&nbsp;</td>")
                PrintLine(handle, "    <td style='border-top:solid windowtext .5pt' nowrap align='center'></td>")
            Next hi
        End If
        PrintLine(handle, "  </tr>")

        ' Senkrechte now steps through the legend. It starts at -max and rises by z2 each time a
        ' legend cell is written, on name rows and state rows alike.
        Senkrechte = -max
        For hi = 1 To DesZahl
            PrintLine(handle, "  <tr>")
            PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap> <b>", DesName(hi), "</b> </td>")
            For c = 1 To DesZahl
                For i = 1 To ZusZahl(c)
                    ' Row and column descriptor are the same here. With Bug1 these cells stay
                    ' blank and unbordered, except for the right edge of the table.
                    If hi = c And Bug1 Then
                        If c = DesZahl And i = ZusZahl(c) Then
                            PrintLine(handle, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                        Else
                            PrintLine(handle, "    <td></td>")
                        End If
                    Else
                        If c = DesZahl And i = ZusZahl(c) Then
                            If Leersektor(hi, c) Then
                                PrintLine(handle, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                            Else
                                PrintLine(handle, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                            End If
                        Else
                            If Leersektor(hi, c) Then
                                PrintLine(handle, "    <td style='border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                            Else
                                PrintLine(handle, "    <td>&nbsp;</td>")
                            End If
                        End If
                    End If
                Next i
                If c < DesZahl Then
                    PrintLine(handle, "    <td></td>")
                End If
            Next c

            If FlagIndex Then
                For c = 1 To AssCount
                    PrintLine(handle, "<td></td><td></td>")
                Next c
            End If

            ' Name rows show a legend cell only while Senkrechte is above -max and at most max.
            ' The first name row therefore never shows one, because Senkrechte still equals -max
            ' there, and the legend starts on the first state row.
            If NumberFlag = 2 Then
                If Senkrechte <= max And Senkrechte > -max Then
                    ' Kol maps a value to the range -1.9 to 1.9 relative to max. Each color
                    ' channel then moves linearly away from 255, with its own slope for positive
                    ' and for negative values. Example with max 10: 5 gives Kol 0.95 and channels
                    ' 185, 209, 141, so "#B9D18D"; -5 gives 253, 181, 127, so "#FDB57F"; 0 gives
                    ' "#FFFFFF".
                    Kol = 1.9 * Senkrechte / max
                    Farb = "#"
                    If Kol > 0 Then
                        Farb = Farb & Hex(Int(255 - 73 * Kol))
                        Farb = Farb & Hex(Int(255 - 48 * Kol))
                        Farb = Farb & Hex(Int(255 - 120 * Kol))
                    Else
                        Farb = Farb & Hex(Int(255 + 2 * Kol))
                        Farb = Farb & Hex(Int(255 + 77 * Kol))
                        Farb = Farb & Hex(Int(255 + 134 * Kol))
                    End If
                    PrintLine(handle, "  <td>&nbsp;&nbsp;&nbsp;&nbsp;</td><td style='border-left:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt;' bgcolor='" & Farb & "'>&nbsp;&nbsp;&nbsp;</td><td>&nbsp;" & Str(Senkrechte) & "</td>")
                    Senkrechte = Senkrechte + z2
                Else
                    PrintLine(handle, "  <td>&nbsp;&nbsp;&nbsp;&nbsp;</td><td>&nbsp;&nbsp;&nbsp;</td><td></td>")
                End If
            End If

            PrintLine(handle, "  </tr>")

            For c = 1 To ZusZahl(hi)
                PrintLine(handle, "  <tr>")
                If c = ZusZahl(hi) Then
                    PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt' nowrap>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;", ZusName(hi, c), "</td>")
                Else
                    PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;", ZusName(hi, c), "</td>")
                End If

                For j = 1 To DesZahl
                    For i = 1 To ZusZahl(j)
                        If hi = j And Bug1 Then
                            If j = DesZahl And i = ZusZahl(j) Then
                                If hi = DesZahl And c = ZusZahl(hi) Then
                                    PrintLine(handle, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                Else
                                    PrintLine(handle, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                                End If
                            Else
                                If hi = DesZahl And c = ZusZahl(hi) Then
                                    PrintLine(handle, "    <td style='border-bottom:solid windowtext .5pt'> &nbsp; </td>")
                                Else
                                    PrintLine(handle, "    <td> </td>")
                                End If
                            End If
                        Else
                            If Leersektor(hi, j) Then
                                If NumberFlag < 2 Then
                                    ' Below NumberFlag 2, a cell of a drawn block shows the value
                                    ' as Str gives it, and Code99 as " X". NumberFlag 2 instead
                                    ' fills the cell with a color, and Code99 cells with one fixed
                                    ' color.
                                    Bug2 = Str(CIM(hi, c, j, i))
                                    If CIM(hi, c, j, i) = Code99 Then
                                        Bug2 = " X"
                                    End If
                                    PrintLine(handle, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt' nowrap align='center'>", Bug2, "</td>")
                                End If
                                If NumberFlag = 2 Then
                                    If CIM(hi, c, j, i) = Code99 Then
                                        PrintLine(handle, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt;color:white' nowrap align='center' bgcolor='#7030A0'>&nbsp;</td>")
                                    Else
                                        ' This is the same color mapping as in the legend, so a
                                        ' cell and the legend entry for its value share a color.
                                        Kol = 1.9 * CIM(hi, c, j, i) / max
                                        Farb = "#"
                                        If Kol > 0 Then
                                            Farb = Farb & Hex(Int(255 - 73 * Kol))
                                            Farb = Farb & Hex(Int(255 - 48 * Kol))
                                            Farb = Farb & Hex(Int(255 - 120 * Kol))
                                        Else
                                            Farb = Farb & Hex(Int(255 + 2 * Kol))
                                            Farb = Farb & Hex(Int(255 + 77 * Kol))
                                            Farb = Farb & Hex(Int(255 + 134 * Kol))
                                        End If
                                        PrintLine(handle, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt' nowrap align='center' bgcolor='", Farb, "'>&nbsp;</td>")
                                    End If
                                End If
                            Else
                                ' Blocks that Leersektor hides keep only the table's outer
                                ' borders: a right border on the last column and a bottom border
                                ' on the last state row of the last descriptor.
                                If j = DesZahl And i = ZusZahl(j) Then
                                    If hi = DesZahl And c = ZusZahl(hi) Then
                                        PrintLine(handle, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                    Else
                                        PrintLine(handle, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                                    End If
                                Else
                                    If hi = DesZahl And c = ZusZahl(hi) Then
                                        PrintLine(handle, "    <td style='border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                    Else
                                        PrintLine(handle, "    <td>&nbsp;</td>")
                                    End If
                                End If
                            End If
                        End If
                    Next i
                    ' The spacer between descriptor blocks gets a right border when the following
                    ' block is drawn, so it forms that block's left edge. It stays blank when the
                    ' following block is a blanked same-descriptor block.
                    If j < DesZahl Then
                        If hi = j + 1 And Bug1 Then
                            If hi = DesZahl And c = ZusZahl(hi) Then
                                PrintLine(handle, "    <td style='border-bottom:solid windowtext .5pt'> &nbsp; </td>")
                            Else
                                PrintLine(handle, "    <td> </td>")
                            End If
                        Else
                            If hi = DesZahl And c = ZusZahl(hi) Then
                                If Leersektor(hi, j + 1) Then
                                    PrintLine(handle, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                Else
                                    PrintLine(handle, "    <td style='border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                End If
                            Else
                                If Leersektor(hi, j + 1) Then
                                    PrintLine(handle, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                                Else
                                    PrintLine(handle, "    <td>&nbsp;</td>")
                                End If
                            End If
                        End If
                    End If
                Next j
                ' Index columns: a spacer, then ZusAss(j, hi, c) either as a number or, with
                ' NumberFlag 2, as a color on the common max scale. The last state of each
                ' descriptor closes the box with a bottom border.
                If FlagIndex Then
                    For j = 1 To AssCount
                        PrintLine(handle, "    <td></td>")
                        If NumberFlag < 2 Then
                            Bug2 = "    <td style='border-top:solid windowtext .5pt;border-left:solid windowtext .5pt;border-right:solid windowtext .5pt"
                            If c = ZusZahl(hi) Then
                                Bug2 = Bug2 & ";border-bottom:solid windowtext .5pt"
                            End If
                            Bug2 = Bug2 & "' nowrap align='center'>" & Str(ZusAss(j, hi, c)) & "</td>"
                        End If
                        If NumberFlag = 2 Then
                            Kol = 1.9 * ZusAss(j, hi, c) / max
                            Farb = "#"
                            If Kol > 0 Then
                                Farb = Farb & Hex(Int(255 - 73 * Kol))
                                Farb = Farb & Hex(Int(255 - 48 * Kol))
                                Farb = Farb & Hex(Int(255 - 120 * Kol))
                            Else
                                Farb = Farb & Hex(Int(255 + 2 * Kol))
                                Farb = Farb & Hex(Int(255 + 77 * Kol))
                                Farb = Farb & Hex(Int(255 + 134 * Kol))
                            End If
                            Bug2 = "    <td style='border-top:solid windowtext .5pt;border-left:solid windowtext .5pt;border-right:solid windowtext .5pt"
                            If c = ZusZahl(hi) Then
                                Bug2 = Bug2 & ";border-bottom:solid windowtext .5pt"
                            End If
                            Bug2 = Bug2 & "' nowrap align='center' bgcolor='" & Farb & "'>&nbsp;</td>"

                        End If
                        PrintLine(handle, Bug2)
                    Next j
                End If
                If NumberFlag = 2 Then
                    ' Farbraus is set once the legend value passes max. On the next state row the
                    ' fixed-color "X" entry is then written once, provided some cell is Code99.
                    ' Example: max 3 and z2 1 give -3 to 3 on seven rows and "X" on the following
                    ' state row.
                    If Farbraus And Farbausgabe Then
                        PrintLine(handle, "  <td>&nbsp;&nbsp;&nbsp;</td><td style='border-left:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt;' bgcolor='#7030A0'>&nbsp;&nbsp;&nbsp;</td><td align=right>X</td>")
                        Farbraus = False
                    End If
                    If Senkrechte <= max Then
                        Kol = 1.9 * Senkrechte / max
                        Farb = "#"
                        If Kol > 0 Then
                            Farb = Farb & Hex(Int(255 - 73 * Kol))
                            Farb = Farb & Hex(Int(255 - 48 * Kol))
                            Farb = Farb & Hex(Int(255 - 120 * Kol))
                        Else
                            Farb = Farb & Hex(Int(255 + 2 * Kol))
                            Farb = Farb & Hex(Int(255 + 77 * Kol))
                            Farb = Farb & Hex(Int(255 + 134 * Kol))
                        End If
                        ' The first legend cell, on the first state row, gets a full border so the
                        ' legend has a top edge. Later cells add only left, right and bottom
                        ' borders.
                        If hi = 1 And c = 1 Then
                            PrintLine(handle, "  <td>&nbsp;&nbsp;&nbsp;</td><td style='border:solid windowtext .5pt' bgcolor='" & Farb & "'>&nbsp;&nbsp;&nbsp;</td><td>&nbsp;" & Str(Senkrechte) & "</td>")
                        Else
                            PrintLine(handle, "  <td>&nbsp;&nbsp;&nbsp;</td><td style='border-left:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt;' bgcolor='" & Farb & "'>&nbsp;&nbsp;&nbsp;</td><td>&nbsp;" & Str(Senkrechte) & "</td>")
                        End If

                        Senkrechte = Senkrechte + z2
                        If Senkrechte > max Then
                            Farbraus = True
                        End If
                    Else
                        PrintLine(handle, "  <td>&nbsp;&nbsp;&nbsp;</td><td>&nbsp;&nbsp;&nbsp;</td><td></td>")
                    End If
                End If
                PrintLine(handle, "  </tr>")
            Next c
        Next hi

        ' With OptExpBalRow, an empty row and a balance row are added. The first cell holds the
        ' X_frmSchritt_Bilanz label, and every other state cell is an empty bordered box. Each
        ' descriptor contributes ZusZahl + 1 cells: its states plus the leading spacer or label
        ' column.
        If OptExpBalRow Then
            'Leerzeile
            PrintLine(handle, "<tr>")
            For hi = 1 To DesZahl
                For c = 1 To ZusZahl(hi) + 1
                    PrintLine(handle, "<td>&nbsp;</td>")
                Next c
            Next hi
            PrintLine(handle, "</tr>")

            PrintLine(handle, "<tr>")
            For hi = 1 To DesZahl
                For c = 1 To ZusZahl(hi) + 1
                    If hi = 1 And c = 1 Then
                        PrintLine(handle, "<td bgcolor='#D0D0D0' style='border:solid windowtext .5pt'>&nbsp;<b>", X_frmSchritt_Bilanz, "</b></td>")
                    Else
                        If c > 1 Then
                            PrintLine(handle, "<td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-top:solid windowtext .5pt'></td>")
                        Else
                            PrintLine(handle, "<td style='border-right:solid windowtext .5pt'></td>")
                        End If
                    End If
                Next c
            Next hi
            PrintLine(handle, "</tr>")
        End If

        PrintLine(handle, "</table>")
        PrintLine(handle, "</font>")
        PrintLine(handle, "</body>")
        PrintLine(handle, "</html>")
        FileClose(handle)
        Exit Sub

Abbruch:
        FileClose(handle)
        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)
    End Sub
    ''' <summary>
    ''' Writes a compact HTML table of the chosen states only: one row and one column per
    ''' descriptor, each cell holding CIM(k, Wahl(k), j, Wahl(j)). Cells are tinted by sign, with
    ''' one fixed color each for positive, zero and negative values. Errors end at Abbruch with
    ''' Speicherfehler.
    ''' </summary>
    Sub ExportBilanzSpez(ByRef FileName As Object)
        Dim j, k, i As Integer
        Dim handle As Integer
        Dim OptLeersektor2 As Boolean = True

        On Error GoTo Abbruch

        ' OptLeersektor2 ends True only when every same-descriptor block is all zero, and then the
        ' diagonal cells are drawn empty. Unlike Export, this routine does not consult
        ' OptLeersektor.
        For k = 1 To DesZahl
            For j = 1 To ZusZahl(k)
                For i = 1 To ZusZahl(k)
                    If CIM(k, j, k, i) <> 0 Then OptLeersektor2 = False
                Next
            Next
        Next
        handle = FreeFile()
        FileOpen(handle, FileName, OpenMode.Output)
        PrintLine(handle, "<html>")
        PrintLine(handle, "<head>")
        PrintLine(handle, "<title>CIM Name</title>")
        PrintLine(handle, "</head>")
        PrintLine(handle, "<body>")
        PrintLine(handle, "<font face='Arial,Times'>")
        PrintLine(handle, "<table align=center border='0' cellspacing='0'>")
        PrintLine(handle, "  <tr><td style='border-right:solid windowtext .5pt'></td>")
        For k = 1 To DesZahl
            PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-top:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap align='center'>", DesNameK(k), "</td>")
        Next k
        PrintLine(handle, "  </tr>")
        PrintLine(handle, "  <tr><td style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'></td>")
        For k = 1 To DesZahl
            PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-bottom:solid windowtext .5pt;border-top:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap align='center'>", ZusNameK(k, Wahl(k)), "</td>")
        Next k
        PrintLine(handle, "  </tr>")

        For k = 1 To DesZahl
            PrintLine(handle, "  <tr>")
            ' Each row label combines the long descriptor name with the name of its chosen state.
            PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-bottom:solid windowtext .5pt;border-left:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap>", DesName(k), ": ", ZusName(k, Wahl(k)), "</td>")
            For j = 1 To DesZahl
                If k = j And OptLeersektor2 Then
                    PrintLine(handle, "    <td align='center' style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'></td>")
                Else
                    ' Exactly one of the three sign tests matches an Integer value, so each cell
                    ' is written once.
                    If CIM(k, Wahl(k), j, Wahl(j)) > 0 Then
                        PrintLine(handle, "    <td bgcolor='#C3D69B' align='center' style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'>", CIM(k, Wahl(k), j, Wahl(j)), "</td>")
                    End If
                    If CIM(k, Wahl(k), j, Wahl(j)) = 0 Then
                        PrintLine(handle, "    <td bgcolor='#DCDCDC' align='center' style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'>", CIM(k, Wahl(k), j, Wahl(j)), "</td>")
                    End If
                    If CIM(k, Wahl(k), j, Wahl(j)) < 0 Then
                        PrintLine(handle, "    <td bgcolor='#FAC090' align='center' style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'>", CIM(k, Wahl(k), j, Wahl(j)), "</td>")
                    End If
                End If
            Next j
            PrintLine(handle, "  </tr>")
        Next k
        PrintLine(handle, "</table>")
        PrintLine(handle, "</font>")
        PrintLine(handle, "</body>")
        PrintLine(handle, "</html>")
        FileClose(handle)
        Exit Sub

Abbruch:
        FileClose(handle)
        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)
    End Sub
    ''' <summary>
    ''' Writes the matrix as an HTML table laid out like Export, without the color mode. The chosen
    ''' state Wahl(k) of each descriptor is highlighted across its row, and a closing balance row is
    ''' added. For each descriptor k and state i, that row shows the column sum of CIM over the
    ''' chosen states of all descriptors, or a bracketed sign with NumberFlag 1. Errors end at
    ''' Abbruch with Speicherfehler.
    ''' </summary>
    Sub ExportBilanz(ByRef FileName As Object)
        Dim c, j As Integer
        Dim i As Integer, k As Integer
        Dim handle As Integer
        Dim sn As Integer
        Dim temp As String
        Dim hik As String = ""
        Dim Cvorzeichen As String
        Dim Leersektor(DesZahl, DesZahl) As Boolean
        Dim C7 As Boolean
        Dim suma As Integer
        Dim Max As Integer


        On Error GoTo Abbruch

        ' Leersektor and C7 follow the same rules as Leersektor and Bug1 in Export. A block is
        ' hidden only with OptLeersektor on and all zeros, and the same-descriptor blocks are
        ' blanked when all of them are zero.
        For k = 1 To DesZahl
            For i = 1 To DesZahl
                C7 = True
                For j = 1 To ZusZahl(k)
                    For c = 1 To ZusZahl(i)
                        If CIM(k, j, i, c) <> 0 Then C7 = False
                    Next c
                Next j
                If OptLeersektor And C7 Then
                    Leersektor(k, i) = False
                Else
                    Leersektor(k, i) = True
                End If
            Next i
        Next k

        C7 = True
        For k = 1 To DesZahl
            For j = 1 To ZusZahl(k)
                For i = 1 To ZusZahl(k)
                    If CIM(k, j, k, i) <> 0 Then C7 = False
                Next i
            Next j
        Next k

        ' sn covers the short state names and the Str of every value, Code99 included here. It
        ' then covers the balance sums of descriptors with ZWahl(k) = 0, since only those sums are
        ' printed as numbers.
        sn = 0
        For k = 1 To DesZahl
            For j = 1 To ZusZahl(k)
                If Len(ZusNameK(k, j)) > sn Then sn = Len(ZusNameK(k, j))
            Next j
        Next k
        For k = 1 To DesZahl
            For j = 1 To ZusZahl(k)
                For i = 1 To DesZahl
                    For c = 1 To ZusZahl(i)
                        If Len(Str(CIM(k, j, i, c))) > sn Then sn = Len(Str(CIM(k, j, i, c)))
                    Next c
                Next i
            Next j
        Next k

        For k = 1 To DesZahl
            If ZWahl(k) = 0 Then
                For j = 1 To ZusZahl(k)
                    suma = 0
                    For i = 1 To DesZahl
                        suma = suma + CIM(i, Wahl(i), k, j)
                    Next i
                    If Len(Str(suma)) > sn Then sn = Len(Str(suma))
                Next j
            End If
        Next k

        ' This is the same scaling as in Export: a character count of 4 gives 18.
        sn = (9 * sn) \ 2

        handle = FreeFile()
        FileOpen(handle, FileName, OpenMode.Output)
        PrintLine(handle, "<html>")
        PrintLine(handle, "<head>")
        PrintLine(handle, "<title>CIM Name</title>")
        PrintLine(handle, "</head>")
        PrintLine(handle, "<body>")
        PrintLine(handle, "<font face='Arial,Times'>")
        PrintLine(handle, "<table align=center border='0' cellspacing='0'>")
        PrintLine(handle, "<colgroup>")
        PrintLine(handle, "<col>")
        For k = 1 To DesZahl
            For j = 1 To ZusZahl(k)
                PrintLine(handle, "<col width=", Str(2 * sn), "span=1>")
            Next j
            If k < DesZahl Then
                PrintLine(handle, "<col width=", Str(sn), "span=1>")
            End If
        Next
        PrintLine(handle, "</colgroup>")
        PrintLine(handle, "  <tr>")
        For k = 1 To DesZahl
            PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-top:solid windowtext .5pt;border-right:solid windowtext .5pt'>&nbsp;</td>")
            If k = DesZahl Then
                PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-top:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap colspan=", Str(ZusZahl(k)), " align='center'> <b>", DesNameK(k), "</b> </td>")
            Else
                PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-top:solid windowtext .5pt' nowrap colspan=", Str(ZusZahl(k)), " align='center'> <b>", DesNameK(k), "</b> </td>")
            End If
        Next k
        PrintLine(handle, "  </tr>")
        PrintLine(handle, "  <tr>")
        For k = 1 To DesZahl
            PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt'>&nbsp;</td>")
            For j = 1 To ZusZahl(k)
                If k = DesZahl And j = ZusZahl(k) Then
                    PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-bottom:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap align='center'>", ZusNameK(k, j), "</td>")
                Else
                    PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-bottom:solid windowtext .5pt' nowrap align='center'>", ZusNameK(k, j), "</td>")
                End If
            Next j
        Next k
        PrintLine(handle, "  </tr>")
        For k = 1 To DesZahl
            PrintLine(handle, "  <tr>")
            PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap> <b>", DesName(k), "</b> </td>")
            For j = 1 To DesZahl
                For i = 1 To ZusZahl(j)
                    If k = j And C7 Then
                        If j = DesZahl And i = ZusZahl(j) Then
                            PrintLine(handle, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                        Else
                            PrintLine(handle, "    <td></td>")
                        End If
                    Else
                        If j = DesZahl And i = ZusZahl(j) Then
                            If Leersektor(k, j) Then
                                PrintLine(handle, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                            Else
                                PrintLine(handle, "    <td style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                            End If
                        Else
                            If Leersektor(k, j) Then
                                PrintLine(handle, "    <td style='border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                            Else
                                PrintLine(handle, "    <td>&nbsp;</td>")
                            End If
                        End If
                    End If
                Next i
                If j < DesZahl Then
                    PrintLine(handle, "    <td></td>")
                End If
            Next j
            PrintLine(handle, "  </tr>")
            ' temp holds the highlight attribute for the chosen state's row, which is inserted
            ' into every cell of that row. For the other rows it is empty.
            For i = 1 To ZusZahl(k)
                If i = Wahl(k) Then
                    temp = " bgcolor='#ACB9CA'"
                Else
                    temp = ""
                End If
                PrintLine(handle, "  <tr>")
                If i = ZusZahl(k) Then
                    If i = Wahl(k) Then
                        PrintLine(handle, "    <td bgcolor='#ACB9CA' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt' nowrap>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;", ZusName(k, i), "</td>")
                    Else
                        PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt' nowrap>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;", ZusName(k, i), "</td>")
                    End If
                Else
                    If i = Wahl(k) Then
                        PrintLine(handle, "    <td bgcolor='#ACB9CA' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;", ZusName(k, i), "</td>")
                    Else
                        PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-left:solid windowtext .5pt;border-right:solid windowtext .5pt' nowrap>&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;", ZusName(k, i), "</td>")
                    End If
                End If
                For j = 1 To DesZahl
                    For c = 1 To ZusZahl(j)
                        If k = j And C7 Then
                            If j = DesZahl And c = ZusZahl(j) Then
                                If k = DesZahl And i = ZusZahl(k) Then
                                    PrintLine(handle, "    <td", temp, " style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                Else
                                    PrintLine(handle, "    <td", temp, " style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                                End If
                            Else
                                If k = DesZahl And i = ZusZahl(k) Then
                                    PrintLine(handle, "    <td", temp, " style='border-bottom:solid windowtext .5pt'> &nbsp; </td>")
                                Else
                                    PrintLine(handle, "    <td", temp, "> &nbsp; </td>")
                                End If
                            End If
                        Else
                            ' NumberFlag 0 and 2 print the value itself. NumberFlag 1 prints its
                            ' magnitude as repeated signs, so 3 becomes "+++", -2 becomes "--" and
                            ' 0 becomes a blank.
                            If NumberFlag = 0 Or NumberFlag = 2 Then hik = Str(CIM(k, i, j, c))
                            If NumberFlag = 1 Then
                                If CIM(k, i, j, c) > 0 Then
                                    hik = StrDup(Math.Abs(CIM(k, i, j, c)), "+")
                                Else
                                    hik = StrDup(Math.Abs(CIM(k, i, j, c)), "-")
                                End If
                                If CIM(k, i, j, c) = 0 Then
                                    hik = "&nbsp;"
                                End If
                            End If
                            ' Drawn blocks get the right and bottom border on every cell to form a
                            ' grid. Hidden blocks keep only the outer table edges.
                            If Leersektor(k, j) Then
                                PrintLine(handle, "    <td", temp, " style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt' nowrap align='center'>", hik, "</td>")
                            Else
                                If j = DesZahl And c = ZusZahl(j) Then
                                    If k = DesZahl And i = ZusZahl(k) Then
                                        PrintLine(handle, "    <td", temp, " style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                    Else
                                        PrintLine(handle, "    <td", temp, " style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                                    End If
                                Else
                                    If k = DesZahl And i = ZusZahl(k) Then
                                        PrintLine(handle, "    <td", temp, " style='border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                    Else
                                        PrintLine(handle, "    <td", temp, ">&nbsp;</td>")
                                    End If
                                End If
                            End If
                        End If
                    Next c
                    If j < DesZahl Then
                        If k = j + 1 And C7 Then
                            If k = DesZahl And i = ZusZahl(k) Then
                                PrintLine(handle, "    <td", temp, " style='border-bottom:solid windowtext .5pt'> &nbsp; </td>")
                            Else
                                PrintLine(handle, "    <td", temp, "> &nbsp; </td>")
                            End If
                        Else
                            If k = DesZahl And i = ZusZahl(k) Then
                                If Leersektor(k, j + 1) Then
                                    PrintLine(handle, "    <td", temp, " style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                Else
                                    PrintLine(handle, "    <td", temp, " style='border-bottom:solid windowtext .5pt'>&nbsp;</td>")
                                End If
                            Else
                                If Leersektor(k, j + 1) Then
                                    PrintLine(handle, "    <td", temp, " style='border-right:solid windowtext .5pt'>&nbsp;</td>")
                                Else
                                    PrintLine(handle, "    <td", temp, ">&nbsp;</td>")
                                End If
                            End If
                        End If
                    End If
                Next j
                PrintLine(handle, "  </tr>")
            Next i
        Next k

        ' An empty row separates the body from the balance row.
        PrintLine(handle, "  <tr><td></td>")
        For k = 1 To DesZahl
            For i = 1 To ZusZahl(k)
                PrintLine(handle, "    <td></td>")
            Next i
            If k < DesZahl Then
                PrintLine(handle, "    <td>&nbsp;</td>")
            End If
        Next k
        PrintLine(handle, "  </tr>")

        PrintLine(handle, "  <tr>")
        PrintLine(handle, "    <td bgcolor='#D0D0D0' style='border-top:solid windowtext .5pt;border-left:solid windowtext .5pt;border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt' nowrap><b>", X_frmSchritt_Bilanz, "</b></td>")
        For k = 1 To DesZahl
            ' Max is the largest balance sum over this descriptor's states, found in a first pass.
            ' It starts at -30000, and the first sum above that replaces it.
            Max = -30000
            For i = 1 To ZusZahl(k)
                suma = 0
                For j = 1 To DesZahl
                    suma = suma + CIM(j, Wahl(j), k, i)
                Next j
                If suma > Max Then Max = suma
            Next i
            ' The balance for state i is the sum over all descriptors j of CIM(j, Wahl(j), k, i).
            ' It is printed as Str only when ZWahl(k) is 0, and as "-" otherwise. With NumberFlag
            ' 1 it becomes "[-]" when negative, "[0]" when positive and "[+]" when equal to Max,
            ' and a zero sum that is not Max keeps the number or dash. Example: sums 2, 5, -1 give
            ' "[0]", "[+]", "[-]".
            For i = 1 To ZusZahl(k)
                suma = 0
                For j = 1 To DesZahl
                    suma = suma + CIM(j, Wahl(j), k, i)
                Next j
                If ZWahl(k) = 0 Then
                    Cvorzeichen = Str(suma)
                Else
                    Cvorzeichen = "-"
                End If
                If NumberFlag = 1 Then
                    If suma < 0 Then Cvorzeichen = "[-]"
                    If suma > 0 Then Cvorzeichen = "[0]"
                    If suma = Max Then Cvorzeichen = "[+]"
                End If
                ' The chosen state's balance cell is shown inverted, white on black.
                If i = Wahl(k) Then
                    PrintLine(handle, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-top:solid windowtext .5pt;background-color:black;color:white' nowrap align='center'>", Cvorzeichen, "</td>")
                Else
                    PrintLine(handle, "    <td style='border-right:solid windowtext .5pt;border-bottom:solid windowtext .5pt;border-top:solid windowtext .5pt' nowrap align='center'>", Cvorzeichen, "</td>")
                End If
            Next i
            If k < DesZahl Then
                PrintLine(handle, "    <td style='border-right:solid windowtext .5pt'> &nbsp; </td>")
            End If
        Next k
        PrintLine(handle, "  </tr>")
        PrintLine(handle, "</table>")
        PrintLine(handle, "</font>")
        PrintLine(handle, "</body>")
        PrintLine(handle, "</html>")
        FileClose(handle)
        Exit Sub

Abbruch:
        FileClose(handle)
        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)
    End Sub
    ''' <summary>
    ''' Reads matrix values from a delimited text file into CIM for the names already loaded. Two
    ''' leading lines are skipped, then for each descriptor one heading line and one line per state.
    ''' CIM is re-created empty first. CIMax, NumberFlag and Diag keep their previous values, and
    ''' BinErweitern is not applied.
    ''' </summary>
    Sub Import(ByRef ImportName As Object)
        Dim c, hi, i, j As Integer
        Dim handle As Integer
        Dim index As Integer
        Dim cimtext As String
        Dim zeile As String

        On Error GoTo Abbruch

        handle = FreeFile()
        FileOpen(handle, ImportName, OpenMode.Input)
        zeile = LineInput(handle)
        zeile = LineInput(handle)

        ' ReDim without Preserve zeroes the whole matrix. It uses ZusZahlM, which Dimensionieren
        ' set when the names were loaded.
        ReDim CIM(DesZahl, ZusZahlM, DesZahl, ZusZahlM)

        For c = 1 To DesZahl
            zeile = LineInput(handle)
            For hi = 1 To ZusZahl(c)
                zeile = LineInput(handle)
                ' Commas become semicolons, so either separator works. The label field before the
                ' first semicolon is skipped: IndexOf counts from 0 while Mid counts from 1, so
                ' after the first increment below, index points at this semicolon.
                zeile = zeile.Replace(",", ";")
                index = zeile.IndexOf(";")

                ' Values are read one by one, each up to the next semicolon or the line end.
                ' Between descriptor blocks the code steps over one character, so the field there
                ' must be empty. Example: the line "L;1;2;;3;4" with two descriptors of two states
                ' each gives the values 1, 2, 3, 4.
                For i = 1 To DesZahl
                    index = index + 1
                    For j = 1 To ZusZahl(i)
                        cimtext = ""
                        index = index + 1
                        While Mid(zeile, index, 1) <> ";" And index <= Len(zeile)
                            cimtext = cimtext & Mid(zeile, index, 1)
                            index = index + 1
                        End While
                        ' A cell reading X in either case, with or without surrounding spaces,
                        ' becomes Code99. Any other text goes through Val, so an empty or
                        ' non-numeric cell gives 0, and "2abc" gives 2.
                        If UCase(Trim(cimtext)) = "X" Then
                            CIM(c, hi, i, j) = Code99
                        Else
                            CIM(c, hi, i, j) = Val(cimtext)
                        End If
                    Next j
                Next i
            Next hi
        Next c
        FileClose(handle)

        ' CIMDateiName is cleared, so ScwSpeichern later takes the title from the name of the file
        ' it writes.
        CIMFlag = True
        CIMDateiName = ""

        CimMod = True
        Exit Sub

Abbruch:
        FileClose(handle)
        MsgBox(Ladefehler, MsgBoxStyle.Exclamation)
    End Sub
    ''' <summary>
    ''' Writes the whole project in the 4.0 layout that ScwLaden reads: the title, long and short
    ''' names, one color line per state, the matrix rows and all comment texts. Indexes are stored
    ''' as extra descriptors with one empty state. Their values go into extra columns at the end of
    ''' each matrix row, followed by one all-zero row per index, so rows and columns both run over
    ''' descriptors and indexes. Success clears both DzlMod and CimMod.
    ''' </summary>
    Sub ScwSpeichern(ByRef ScwName As Object)
        Dim c, hi, i, handle As Integer
        Dim index As Integer
        Dim title As String
        Dim trennkom As Boolean


        On Error GoTo Abbruch

        handle = FreeFile()
        FileOpen(handle, ScwName, OpenMode.Output)
        ' The title comes from CIMDateiName, or else from the file name after the last "\" or "/". Every
        ' ".scw" is then removed, case-sensitively, and the result becomes the new CIMDateiName.
        title = CIMDateiName
        If title = "" Then
            i = Len(ScwName)
            For c = i To 1 Step -1
                If Mid$(ScwName, c, 1) <> "\" And Mid$(ScwName, c, 1) <> "/" Then
                    title = Microsoft.VisualBasic.Mid$(ScwName, c, 1) & title
                Else
                    Exit For
                End If
            Next c
            CIMDateiName = title
        End If
        title = title.Replace(".scw", "")
        CIMDateiName = title
        PrintLine(handle, "$ ScenarioWizard 4.0")
        PrintLine(handle, title)
        For c = 1 To DesZahl
            PrintLine(handle, "&" & DesName(c))
            For hi = 1 To ZusZahl(c)
                PrintLine(handle, " " & "-" & ZusName(c, hi))
            Next hi
        Next c
        ' Each index appears as a descriptor whose single state line is " -" with nothing after
        ' it. This is exactly what ScwLaden looks for at the end of the list.
        If FlagIndex Then
            For hi = 1 To AssCount
                PrintLine(handle, "&" & AssName(hi))
                PrintLine(handle, " -")
            Next hi
        End If
        PrintLine(handle, "#")

        For c = 1 To DesZahl
            PrintLine(handle, "&" & DesNameK(c))
            For hi = 1 To ZusZahl(c)
                PrintLine(handle, " " & ZusNameK(c, hi))
            Next hi
        Next c

        If FlagIndex Then
            For hi = 1 To AssCount
                PrintLine(handle, "&" & AssNameK(hi))
                ' A lone space gives an empty short state name once NamenLaden strips the first
                ' character.
                PrintLine(handle, " ")
            Next hi
        End If
        ' The first "#" closes the short block. The second is the line NamenLaden discards.
        PrintLine(handle, "#")

        PrintLine(handle, "#")

        ' One color line is written per real state. ScwLaden skips the "FFFFFF" lines for indexes
        ' together with the two "#" lines after them.
        For c = 1 To DesZahl
            For hi = 1 To ZusZahl(c)
                PrintLine(handle, ZusColor(c, hi))
            Next hi
        Next c
        If FlagIndex Then
            For hi = 1 To AssCount
                PrintLine(handle, "FFFFFF")
            Next hi
        End If
        PrintLine(handle, "#")
        PrintLine(handle, "#")
        ' Each real state row lists every CIM value and then one ZusAss value per index, all
        ' comma-separated. ScwLaden splits on commas and expects exactly this count. Example:
        ' ZusZahl = 2, 3 with two indexes gives seven values per row.
        For c = 1 To DesZahl
            For hi = 1 To ZusZahl(c)
                trennkom = False
                For i = 1 To DesZahl
                    For index = 1 To ZusZahl(i)
                        If trennkom Then
                            Print(handle, ",")
                        End If
                        Print(handle, CIM(c, hi, i, index))
                        trennkom = True
                    Next index
                Next i
                If FlagIndex Then
                    For index = 1 To AssCount
                        If trennkom Then
                            Print(handle, ",")
                        End If
                        Print(handle, ZusAss(index, c, hi))
                    Next index
                End If
                PrintLine(handle)
            Next hi
        Next c
        ' Each index gets a row of zeros of the same length, which ScwLaden skips on load.
        If FlagIndex Then
            For c = 1 To AssCount
                trennkom = False
                For i = 1 To DesZahl
                    For index = 1 To ZusZahl(i)
                        If trennkom Then
                            Print(handle, ",")
                        End If
                        Print(handle, " 0 ")
                        trennkom = True
                    Next index
                Next i
                For index = 1 To AssCount
                    If trennkom Then
                        Print(handle, ",")
                    End If
                    Print(handle, " 0 ")
                Next index
                PrintLine(handle)
            Next c
        End If
        ' This "#" ends the matrix, and ScwLaden skips it together with the index rows. Each text
        ' then follows its "# " label line, wrapped in quotes, which is the pair TextLaden reads.
        ' The order is the general text, each descriptor, each index, and then for each descriptor
        ' its pair texts followed by its index texts.
        PrintLine(handle, "#")
        PrintLine(handle, "# 0-0")
        PrintLine(handle, Chr(34) & Texte(0, 0) & Chr(34))
        For c = 1 To DesZahl
            PrintLine(handle, "# " & DesNameK(c))
            PrintLine(handle, Chr(34) & Texte(c, 0) & Chr(34))
        Next c
        If FlagIndex Then
            For c = 1 To AssCount
                PrintLine(handle, "# " & AssNameK(c))
                PrintLine(handle, Chr(34) & AssTexte(0, c) & Chr(34))
            Next c
        End If
        For c = 1 To DesZahl
            For hi = 1 To DesZahl
                PrintLine(handle, "# " & DesNameK(c) & " -> " & DesNameK(hi))
                PrintLine(handle, Chr(34) & Texte(c, hi) & Chr(34))
            Next hi
            If FlagIndex Then
                For hi = 1 To AssCount
                    PrintLine(handle, "# " & DesNameK(c) & " -> " & AssNameK(hi))
                    PrintLine(handle, Chr(34) & AssTexte(c, hi) & Chr(34))
                Next hi
            End If
        Next c
        ' The texts from indexes to descriptors and between indexes are written empty. ScwLaden
        ' closes the file before reaching them.
        If FlagIndex Then
            For c = 1 To AssCount
                For hi = 1 To DesZahl
                    PrintLine(handle, "# " & AssNameK(c) & " -> " & DesNameK(hi))
                    PrintLine(handle, Chr(34) & Chr(34))
                Next
                For hi = 1 To AssCount
                    PrintLine(handle, "# " & AssNameK(c) & " -> " & AssNameK(hi))
                    PrintLine(handle, Chr(34) & Chr(34))
                Next
            Next
        End If
        PrintLine(handle, "#")
        PrintLine(handle, "#")
        FileClose(handle)

        DzlMod = False
        CimMod = False

        Exit Sub


Abbruch:
        FileClose(handle)
        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)

    End Sub
    ''' <summary>
    ''' Saves the pixels of frm as an uncompressed 24-bit bitmap named Grafics.bmp, resolved against
    ''' the current directory. The header fields are written one by one, then each row as blue,
    ''' green and red bytes followed by its padding characters.
    ''' </summary>
    Sub SaveGrafics()
        Dim Length, Height As Integer
        Dim i As Integer
        Dim x As Integer, y As Integer
        Dim Bug As Integer
        Dim handle As Integer
        Dim Bug2 As Short
        Dim Fill As Char = "0"c

        Length = frm.Width
        Height = frm.Height
        ' The header and the pixels are written as bytes (FilePut in Binary mode), top row first.
        ' -4 * Int(-3 * Length / 4) is 3 * Length rounded up to a multiple of 4, because Int
        ' rounds toward minus infinity. The total is 54 plus that times Height.
        Bug = 54 - 4 * Height * Int(-3 * Length / 4)
        handle = FreeFile()
        ' Binary mode writes each FilePut value as raw bytes without separators. The Integer
        ' fields take four bytes each and the Short fields two.
        FileOpen(handle, "Grafics.bmp", OpenMode.Binary)
        ' The header comes in this order: "BM", the file size, a zero reserved field, the
        ' pixel-data offset 54, the info-header size 40, width, height, one plane and 24 bits per
        ' pixel. Six zero Integers follow, for compression, image size, the two resolutions and
        ' the two color counts.
        FilePut(handle, "BM")
        FilePut(handle, Bug)
        Bug = 0
        FilePut(handle, Bug)
        Bug = 54
        FilePut(handle, Bug)
        Bug = 40
        FilePut(handle, Bug)
        FilePut(handle, Length)
        ' The height is written negative, which in the bitmap format marks rows stored top to
        ' bottom. That is why row 0 of frm is written first.
        FilePut(handle, -Height)
        Bug2 = 1
        FilePut(handle, Bug2)
        Bug2 = 24
        FilePut(handle, Bug2)
        Bug = 0
        FilePut(handle, Bug)
        FilePut(handle, Bug)
        FilePut(handle, Bug)
        FilePut(handle, Bug)
        FilePut(handle, Bug)
        FilePut(handle, Bug)
        ' The padding per row is the rounded-up row size minus 3 * Length. Example: Length 5 gives
        ' 15 bytes, rounded up to 16, so one Fill is written per row; Length 4 gives 12 and no
        ' padding.
        Bug = -4 * Int(-3 * Length / 4) - 3 * Length
        For y = 0 To Height - 1
            For x = 0 To Length - 1
                Dim c As Color
                c = frm.GetPixel(x, y)
                FilePut(handle, c.B)
                FilePut(handle, c.G)
                FilePut(handle, c.R)
            Next x
            If Bug > 0 Then
                For i = 1 To Bug
                    FilePut(handle, Fill)
                Next i
            End If
        Next y
        FileClose(handle)
    End Sub

    ''' <summary>
    ''' Writes the given protocol HTML to Protocol.html in EnsFilePath, replacing any earlier file.
    ''' The two font sizes derived from SGrad are first set to the fixed sizes 13px and 12px, and
    ''' the closing paragraph, font and html tags are appended.
    ''' </summary>
    Sub WriteProtocol(Protokoll As String)
        Dim protok As String

        ' Str puts a space before the number, so the search text carries that space too. Example:
        ' SGrad 10 looks for "style='font-size: 21px" and then for " 20px" in the same way, the
        ' larger size being replaced first. The replacement text has a space before the equals
        ' sign.
        protok = Protokoll.Replace("style='font-size:" & Str(2 * SGrad + 1) & "px", "style ='font-size:13px")
        protok = protok.Replace("style='font-size:" & Str(2 * SGrad) & "px", "style ='font-size:12px")
        My.Computer.FileSystem.WriteAllText(EnsFilePath & "\Protocol.html", protok & "</p></font></html>", False)

    End Sub

    ''' <summary>
    ''' Reads a project file as ScwSpeichern writes it. The pseudo-descriptors with one empty state
    ''' after the real descriptors are the indexes, and their columns in the matrix rows are ZusAss.
    ''' </summary>
    Sub ScwLaden(ByRef ScwName As Object)
        Dim c, hi, i, k, index, handle As Integer
        Dim zeile As String
        Dim Werte() As String

        On Error GoTo Abbruch

        If frmEdit.Visible Then
            frmEdit.Close()
        End If

        handle = FreeFile()
        FileOpen(handle, ScwName, OpenMode.Input)
        If LineInput(handle) <> "$ ScenarioWizard 4.0" Then
            MsgBox(Signaturfehler, MsgBoxStyle.Exclamation)
            GoTo Abbruch
        End If
        zeile = LineInput(handle)
        ' NamenLaden reads descriptors and indexes alike and returns their total. The indexes are
        ' split off below.
        c = NamenLaden(handle)
        DesZahl = c
        ' The walk starts at the last entry and stops at the first one that is not a single
        ' empty-named state. Example: five entries, of which the last two have one empty state,
        ' give DesZahl 3 and AssCount 2. A real last descriptor with a single empty-named state
        ' would be counted as an index as well.
        For i = c To 1 Step -1
            If ZusZahl(i) = 1 And ZusName(i, 1) = "" Then DesZahl = i - 1 Else Exit For
        Next i
        AssCount = c - DesZahl
        FlagIndex = AssCount > 0
        ' Index values and texts from an earlier project are cleared, since fewer indexes, or
        ' none, may be read now.
        Array.Clear(ZusAss, 0, ZusAss.Length)
        Array.Clear(AssTexte, 0, AssTexte.Length)
        For k = 1 To AssCount
            AssName(k) = DesName(DesZahl + k)
            AssNameK(k) = DesNameK(DesZahl + k)
        Next k
        ' Dimensionieren runs after DesZahl is final, so CIM and Texte cover only the real
        ' descriptors and are empty before any value is read.
        Dimensionieren()
        CIMDateiName = zeile

        For c = 1 To DesZahl
            For hi = 1 To ZusZahl(c)
                ' One color line per real state comes first, in the order ScwSpeichern writes
                ' them.
                ZusColor(c, hi) = LineInput(handle)
            Next hi
        Next c
        ' The white lines of the indexes and the two "#" lines.
        For k = 1 To AssCount + 2
            LineInput(handle)
        Next k

        ' CIMax, NumberFlag and Diag as CIMLaden sets them.
        CIMax = 0
        Diag = 0
        For c = 1 To DesZahl
            For hi = 1 To ZusZahl(c)
                ' Each row is split on commas, and CInt raises an error for a field that is not a
                ' number, which ends at Abbruch. The first values fill CIM in column order, and
                ' the values from index onward are the index columns. Example: ZusZahl = 2, 3 with
                ' two indexes puts Werte(0) to Werte(4) into CIM and Werte(5) and Werte(6) into
                ' ZusAss.
                Werte = Split(LineInput(handle), ",")
                index = 0
                For i = 1 To DesZahl
                    For k = 1 To ZusZahl(i)
                        CIM(c, hi, i, k) = CInt(Werte(index))
                        index = index + 1
                        ' NumberFlag is only lowered, as in CIMLaden. Diag turns 1 at the first
                        ' nonzero value in a block whose row and column descriptor are the same.
                        If Math.Abs(CIM(c, hi, i, k)) > 3 And CIM(c, hi, i, k) <> Code99 Then NumberFlag = 0
                        If Math.Abs(CIM(c, hi, i, k)) > CIMax And CIM(c, hi, i, k) <> Code99 Then CIMax = Math.Abs(CIM(c, hi, i, k))
                        If c = i And CIM(c, hi, i, k) <> 0 Then Diag = 1
                    Next k
                Next i
                For k = 1 To AssCount
                    ZusAss(k, c, hi) = CInt(Werte(index + k - 1))
                Next k
            Next hi
        Next c
        ' The zero rows of the indexes and the "#" line.
        For k = 1 To AssCount + 1
            LineInput(handle)
        Next k

        ' Texts come in the order ScwSpeichern writes them. Each TextLaden call consumes one label
        ' line and one quoted text.
        Texte(0, 0) = TextLaden(handle)
        For c = 1 To DesZahl
            Texte(c, 0) = TextLaden(handle)
        Next c
        For k = 1 To AssCount
            AssTexte(0, k) = TextLaden(handle)
        Next k
        For c = 1 To DesZahl
            For hi = 1 To DesZahl
                Texte(c, hi) = TextLaden(handle)
            Next hi
            For k = 1 To AssCount
                AssTexte(c, k) = TextLaden(handle)
            Next k
        Next c
        FileClose(handle)

        ' The comments menu is enabled only if some text is non-empty.
        EssayFlag = False
        For c = 0 To DesZahl
            For hi = 0 To DesZahl
                If Texte(c, hi) <> "" Then EssayFlag = True
            Next hi
            For k = 0 To AssCount
                If AssTexte(c, k) <> "" Then EssayFlag = True
            Next k
        Next c
        frmMain.mnuKommentareZeigen.Enabled = EssayFlag

        ' A project carries both the names and the matrix, so both open flags are set and both
        ' change flags are cleared.
        CIMFlag = True
        DZLOpen = True
        CimMod = False
        DzlMod = False
        Exit Sub

Abbruch:
        FileClose(handle)
        MsgBox(Ladefehler, MsgBoxStyle.Exclamation)
        CIMFlag = False
    End Sub

    ''' <summary>
    ''' Reads a descriptor list as DzlSpeichern writes it. The matrix and the comments start empty.
    ''' </summary>
    Sub DzlLaden(ByRef DzlName As Object)
        Dim handle As Integer

        On Error GoTo Abbruch

        handle = FreeFile()
        FileOpen(handle, DzlName, OpenMode.Input)
        If LineInput(handle) <> "$ ScenarioWizard 1.0" Then
            MsgBox(Signaturfehler, MsgBoxStyle.Exclamation)
            GoTo Abbruch
        End If
        ' The title line is read and discarded.
        LineInput(handle)
        DesZahl = NamenLaden(handle)
        FileClose(handle)
        Dimensionieren()
        DZLOpen = True
        ' CIMFlag is cleared because a descriptor list carries names only.
        CIMFlag = False
        DzlMod = False
        Exit Sub

Abbruch:
        FileClose(handle)
        MsgBox(Ladefehler, MsgBoxStyle.Exclamation)
    End Sub

    ''' <summary>
    ''' ZusZahlM for the loaded descriptors, and CIM and Texte re-created empty in their sizes.
    ''' </summary>
    Sub Dimensionieren()
        Dim c As Integer

        ' Example: ZusZahl = 2, 4, 3 gives ZusZahlM = 4 and CIM bounds (3, 4, 3, 4). Descriptors
        ' with fewer states leave their higher slots at zero.
        ZusZahlM = 0
        For c = 1 To DesZahl
            If ZusZahl(c) > ZusZahlM Then ZusZahlM = ZusZahl(c)
        Next c
        ReDim CIM(DesZahl, ZusZahlM, DesZahl, ZusZahlM)
        ReDim Texte(DesZahl, DesZahl)
    End Sub

    ''' <summary>
    ''' Reads the long-name block up to "#" ("&amp;" lines open a descriptor, " -" lines hold its
    ''' states), the short-name block up to "#" and the "#" after it. Lines are read whole, since
    ''' a name can be a single space. Returns the number of descriptors read.
    ''' </summary>
    Function NamenLaden(ByVal handle As Integer) As Integer
        Dim c, hi As Integer
        Dim zeile As String

        zeile = LineInput(handle)
        While zeile <> "#"
            If Microsoft.VisualBasic.Left$(zeile, 1) = "&" Then
                ' ZusZahl(c) is reset when a descriptor opens, so the state lines after it are
                ' counted afresh. Each long state line drops its first two characters, the " -"
                ' prefix.
                c = c + 1
                DesName(c) = Mid$(zeile, 2)
                ZusZahl(c) = 0
            Else
                ZusZahl(c) = ZusZahl(c) + 1
                ZusName(c, ZusZahl(c)) = Mid$(zeile, 3)
            End If
            zeile = LineInput(handle)
        End While
        ' The short block is counted separately, and this second count is what the function
        ' returns. Short state names are stored by their position hi.
        c = 0
        zeile = LineInput(handle)
        While zeile <> "#"
            If Microsoft.VisualBasic.Left$(zeile, 1) = "&" Then
                c = c + 1
                DesNameK(c) = Mid$(zeile, 2)
                hi = 0
            Else
                hi = hi + 1
                ZusNameK(c, hi) = Mid$(zeile, 2)
            End If
            zeile = LineInput(handle)
        End While
        LineInput(handle)
        Return c
    End Function

    ''' <summary>
    ''' Skips a "#" label line and returns the quoted text after it, which may run over several
    ''' lines.
    ''' </summary>
    Function TextLaden(ByVal handle As Integer) As String
        Dim zeile As String

        LineInput(handle)
        zeile = LineInput(handle)
        ' Lines are joined with vbCrLf until the text is at least two characters long and ends in
        ' a quote. Example: a first line of a quote followed by ab and a second line of cd
        ' followed by a quote give ab, a line break, cd. A line of just two quotes returns an
        ' empty text, while a lone quote, of length 1, keeps reading.
        While Len(zeile) < 2 Or Microsoft.VisualBasic.Right$(zeile, 1) <> Chr(34)
            zeile = zeile & vbCrLf & LineInput(handle)
        End While
        ' The first and last characters, the quotes, are dropped, and any quote inside the text
        ' stays.
        Return Mid$(zeile, 2, Len(zeile) - 2)
    End Function
End Module
