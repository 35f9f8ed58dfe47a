' Turns the cross-impact data held in Variable into HTML. Workbook and Workbook_Ens each build one
' long report string section by section, show frmProgress while building, close it, and then offer
' the result through the main form's save dialog. Workbook works on the single matrix CIM and the
' texts Texte, while Workbook_Ens works on the per-member arrays CIE and EnsText and leaves out
' descriptors and pairs that no member has filled in. In both, Par = "Row" makes each chapter's
' descriptor the row descriptor m of its matrices, and any other value makes it the column
' descriptor n. ScenDist counts how many descriptor states differ between each pair of scenarios
' and shows the counts in the comment form's browser control instead of saving them.
Partial Module Auswertung

#Region "Komplettes Segment Workbook"

    ''' <summary>
    ''' Builds the workbook as a title page, a table of contents, chapter 0 with every descriptor's
    ''' text, and then one chapter per descriptor k. Each chapter holds an overview table plus one
    ''' section for each partner descriptor i, with the state matrix and the pair's text. Every link
    ''' in the contents has a matching anchor because both use the same loops and the same diagonal
    ''' test.
    ''' </summary>
    Public Sub Workbook(ByVal Par As String)

        Dim Report As String
        Dim i, k, l, m, n, o, MaxI, MaxK As Integer
        Dim MessageCross As String

        ' Descriptor texts get their line feeds turned into <br> so they keep their line breaks in
        ' HTML; only entries 1 to DesZahl are written, in chapter 0.
        Dim Text(Variable.DesZahl) As String
        Dim NurNull As Boolean
        For i = 0 To Variable.DesZahl
            Text(i) = Replace(Variable.Texte(i, 0), vbLf, "<br>")
        Next

        ' The progress form stays open during the whole build and is advanced once per chapter in
        ' the main loop below.
        frmProgress.Show()
        frmProgress.Text = X_WorkBook_01

        Report = "<html>" &
            "<font face='Calibri'>" &
            "<table>" &
            "<tr><td bgcolor='#408080' style='border:solid windowtext .5pt'>" &
            "<font face='Arial' size='+1'><center><br><b>ScenarioWizard</b><br>&nbsp;</center></font>" &
            "</td></tr>" &
            "<tr><td>" &
            "<br><br>"

        Report = Report & "<br><br><br><br><br>"

        Report = Report & "<center><b><font face='Arial' size='+2'>" & X_WorkBook_02 & " <br><br>" &
            "'" & Variable.CIMDateiName & "'" &
            "</font></b><br><br>"

        Report = Report & "<br><br>" & X_WorkBook_03

        ' Par only changes the wording here; the same test later decides which descriptor is m and
        ' which is n.
        If Par = "Row" Then
            Report = Report & X_WorkBook_04 & "<br><br><br><br>"
        Else
            Report = Report & X_WorkBook_05 & "<br><br><br><br>"
        End If

        Report = Report & "<font face='Arial' size='+1'>" &
            "<b><p style='page-break-before:always'>" & X_WorkBook_06 & "</p></b>" &
            "</font>"

        ' The chapter 0 link uses the literal '# 0' so that it has the same shape as links built
        ' with Str$, which puts a space before non-negative numbers: Str$(3) gives " 3", so href
        ' "# 3" finds name=" 3".
        Report = Report & "<table>" &
            "<tr><td><b><p style='page-break-before:always'>" & X_WorkBook_07 & "</p></b></td><td><b><a href='# 0'>" & X_WorkBook_08 & " 0</a></b></td></tr>"

        For k = 1 To Variable.DesZahl
            Report = Report & "<tr><td></td><td></td></tr>"
            Report = Report & "<tr><td><b>" & X_WorkBook_09
            If Par = "Row" Then
                Report = Report & X_WorkBook_10 & " "
            Else
                Report = Report & X_WorkBook_11 & " "
            End If
            Report = Report & Variable.DesName(k) & "</b></td><td><b><a href='#" & Str$(k) & "'>" & X_WorkBook_08 & " " & Str$(k) & "</a></b></td></tr>"

            For i = 1 To Variable.DesZahl
                ' A descriptor's pair with itself is listed only when Diag = 1; the chapter loops
                ' use the same condition, so no link points to a missing section.
                If i <> k Or Variable.Diag = 1 Then
                    If Par = "Row" Then
                        ' The wording is the other way round from the chapter line above: for Row
                        ' the chapter uses X_WorkBook_10 and its sub-entries use X_WorkBook_11.
                        Report = Report & "<tr><td>..." & X_WorkBook_11 & " "
                    Else
                        Report = Report & "<tr><td>..." & X_WorkBook_10 & " "
                    End If
                    ' Section anchors join both numbers, for example k = 2 and i = 5 give "# 2-
                    ' 5", which matches the name written at the start of that section.
                    Report = Report & Variable.DesName(i) & "</td><td><a href='#" & Str$(k) & "-" & Str$(i) & "'>" & X_WorkBook_12 & " " & Str$(k) & " -" & Str$(i) & "</a></td></tr>"
                End If
            Next i
        Next k
        Report = Report & "</table>"
        Report = Report & "</center><br><br>"

        'Anfang des normalen Workbooks

        Report = Report & "<center><font face='Arial' size='+1'>" &
            "<b><p style='page-break-before:always'><a name=' 0'>" & X_WorkBook_08 & " 0: " & X_WorkBook_07 & "</a></p></b>" &
            "</font></center>"

        ' Chapter 0 puts a page-break heading before each descriptor's name and text.
        For i = 1 To Variable.DesZahl
            Report = Report & "<center><font face='Arial' size='+1'>" &
                "<b><p style='page-break-before:always'>" & X_WorkBook_07 & "</p></b>" &
                "</font></center>"
            Report = Report & "<b>" & Variable.DesName(i) & ":</b><br>"
            Report = Report & Text(i) & "<br><br>"
        Next

        Report = Report & "<br>"

        For k = 1 To Variable.DesZahl
            ' Percentage of chapters done, for example k = 3 of 8 descriptors gives Int(37.5) =
            ' 37; the last chapter always reaches 100.
            frmProgress.pgbAuswertung.Value = Int(100 * k / Variable.DesZahl)

            Report = Report & "<center><font face='Arial' size='+1'>" &
                "<b><p style='page-break-before:always'><a name='" & Str$(k) & "'>" & X_WorkBook_08 & " " & Str$(k) & "</a></p>"

            Report = Report & X_WorkBook_09
            If Par = "Row" Then
                Report = Report & X_WorkBook_10 & ": "
            Else
                Report = Report & X_WorkBook_11 & ": "
            End If
            Report = Report & Variable.DesName(k) & "</b>" &
                "</font><br><br><br>"

            ' The overview table has one row per partner descriptor, with a filled square when
            ' their matrix holds at least one nonzero value.
            Report = Report & "<table>"
            For i = 1 To Variable.DesZahl
                If i <> k Or Variable.Diag = 1 Then
                    ' m indexes the matrix rows and the first CIM and Texte index, and n indexes
                    ' the columns; for Row the chapter descriptor is m, otherwise it is n.
                    If Par = "Row" Then
                        m = k
                        n = i
                    Else
                        m = i
                        n = k
                    End If

                    ' NurNull stays True only if every cell CIM(m, l, n, o) over all state pairs
                    ' is zero, so the square is left out.
                    NurNull = True
                    MaxI = Variable.ZusZahl(m)
                    For l = 1 To MaxI
                        MaxK = Variable.ZusZahl(n)
                        For o = 1 To MaxK
                            If Variable.CIM(m, l, n, o) <> 0 Then NurNull = False
                        Next
                    Next
                    If NurNull Then
                        MessageCross = "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;"
                    Else
                        MessageCross = "&nbsp; &#9632; &nbsp;"
                    End If

                    Report = Report & "<tr><td>" & Variable.DesName(i) & "&nbsp;</td>" &
                        "<td style='border:solid windowtext .5pt'>" & MessageCross & "</td></tr>"
                End If
            Next
            Report = Report & "</table>"
            Report = Report & "</center><br><br><br>"

            For i = 1 To Variable.DesZahl
                If i <> k Or Variable.Diag = 1 Then

                    If Par = "Row" Then
                        m = k
                        n = i
                    Else
                        m = i
                        n = k
                    End If

                    Report = Report & "<center><p style='page-break-before:always'><a name='" & Str$(k) & "-" & Str$(i) & "'>" & X_WorkBook_12 & Str$(k) & " -" & Str$(i) & "</a></p>"

                    Report = Report & "<font face='Arial' size='+1'><b>" & X_WorkBook_13 & "<br>"
                    Report = Report & Variable.DesName(m) & "<br> " & X_WorkBook_11 & " <br> " & Variable.DesName(n)
                    Report = Report & "</b></font></center><br>"

                    Report = Report & "<br><b>Cross-Impacts:</b>"

                    ' The matrix sits in a table that avoids page breaks inside it. The colgroup
                    ' gives a label column, one narrow column per state of n, and a wide column
                    ' for the staircase labels, so every row spans ZusZahl(n) + 2 columns.
                    Report = Report & "<table cellpadding=10>" &
                        "<tr><td><center><p style='page-break-inside:avoid'>" &
                        "<table>" &
                        "<colgroup>" &
                        "<col>"
                    For l = 1 To Variable.ZusZahl(n)
                        Report = Report & "<col width=25>"
                    Next l
                    Report = Report & "<col width=300>" &
                        "</colgroup>"

                    Report = Report & "<tr>" &
                        "<td></td>" &
                        "<td colspan=" & Str$(Variable.ZusZahl(n) + 1) & "><b>" & Variable.DesName(n) & ":</b></td>" &
                        "</tr>"
                    ' Column states are labelled as a staircase. Row l has l cells, of which cells
                    ' 2 to l hold "|", followed by a cell spanning the rest. With ZusZahl(n) = 3,
                    ' the rows hold 1+4, 2+3 and 3+2 cells, so each state name starts above its
                    ' own column, and the name of m goes in the first cell of the last row.
                    For l = 1 To Variable.ZusZahl(n)
                        Report = Report & "<tr>"
                        For MaxK = 1 To l
                            If l = Variable.ZusZahl(n) And MaxK = 1 Then
                                Report = Report & "<td><b>" & Variable.DesName(m) & ":</b>"
                            Else
                                Report = Report & "<td align=center>"
                            End If
                            If MaxK > 1 Then Report = Report & "|"
                            Report = Report & "</td>"
                        Next MaxK
                        Report = Report & "<td colspan=" & Str$(Variable.ZusZahl(n) + 2 - l) & ">"
                        Report = Report & Variable.ZusName(n, l) & "</td>" &
                            "</tr>"
                    Next l

                    ' One row per state l of m, holding its name, one bordered cell per state of
                    ' n, and an empty cell under the wide label column.
                    For l = 1 To Variable.ZusZahl(m)
                        Report = Report & "<tr><td>" & Variable.ZusName(m, l) & "</td>"
                        For MaxK = 1 To Variable.ZusZahl(n)
                            Report = Report & "<td style='border:solid windowtext .5pt' align='center'>"
                            If Variable.CIM(m, l, n, MaxK) = 0 Then
                                Report = Report & "&nbsp;"
                            Else
                                ' Zero cells stay blank. NumberFlag 0 or 2 shows the value through
                                ' Str$, and NumberFlag 1 shows signs. Any other flag leaves
                                ' nonzero cells empty unless the value is Code99.
                                If Variable.NumberFlag = 0 Or Variable.NumberFlag = 2 Then
                                    MessageCross = Str$(Variable.CIM(m, l, n, MaxK))
                                Else
                                    MessageCross = ""
                                End If
                                ' One sign per unit of the value: 3 gives "+++" and -2 gives "--".
                                If Variable.NumberFlag = 1 And Variable.CIM(m, l, n, MaxK) > 0 Then MessageCross = StrDup(Math.Abs(Variable.CIM(m, l, n, MaxK)), "+")
                                If Variable.NumberFlag = 1 And Variable.CIM(m, l, n, MaxK) < 0 Then MessageCross = StrDup(Math.Abs(Variable.CIM(m, l, n, MaxK)), "-")
                                ' Checked last, so Code99 shows as "X" whatever NumberFlag says.
                                If Variable.CIM(m, l, n, MaxK) = Variable.Code99 Then MessageCross = "X"
                                Report = Report & MessageCross
                            End If
                            Report = Report & "</td>"
                        Next MaxK
                        Report = Report & "<td></td></tr>"
                    Next l
                    Report = Report & "</table></p></center></td></tr></table>"

                    Report = Report & "<br><br><b>" & X_WorkBook_15 & ":</b><br>"
                    ' The pair text is inserted as it is, without the line-feed conversion used
                    ' for descriptor texts.
                    Report = Report & Variable.Texte(m, n)

                End If
            Next i
        Next k

        Report = Report & "</font>" &
            "</html>"

        ' The progress form closes before the modal save dialog opens.
        frmProgress.Close()

        'Speichern

        frmMain.dlgFileSave.FileName = "Workbook.htm"
        frmMain.dlgFileSave.Filter = "htm-Files|*.htm"
        frmMain.dlgFileSave.FilterIndex = 1
        frmMain.dlgFileSave.Title = "Save Workbook"

        'Savedialog
        If frmMain.dlgFileSave.ShowDialog() = DialogResult.OK Then
            ' Nothing is written unless the user confirms the dialog; on cancel the report is
            ' discarded.
            Dim NewFile As Integer
            NewFile = FreeFile()
            ' Output mode creates the file or replaces an existing one, and the whole report is
            ' written in a single Print call.
            FileOpen(NewFile, frmMain.dlgFileSave.FileName, OpenMode.Output)
            Print(NewFile, Report)
            FileClose(NewFile)
        End If

    End Sub

    ''' <summary>
    ''' Builds the ensemble workbook in the same layout as Workbook, but has no chapter 0. It takes
    ''' the matrices and texts from every ensemble member and places them side by side. Descriptors
    ''' and pairs without any member entry are skipped throughout, based on KeineEintragung and
    ''' SkipDes.
    ''' </summary>
    Public Sub Workbook_Ens(ByVal Par As String)

        Dim Report As String
        Dim i, k, l, m, n, o, p, MaxI, MaxK, MaxL, TextEinschub As Integer
        Dim MessageCross, MessageText As String

        Dim Text(Variable.DesZahl) As String
        Dim NurNull As Boolean
        For i = 0 To Variable.DesZahl
            Text(i) = Replace(Variable.Texte(i, 0), vbLf, "<br>")
        Next

        'Felder für das Überspringen von Zeile/Spalte = Keine Eintragungen bei den Cross-Impacts

        Dim KeineEintragung(,) As Boolean = New Boolean(Variable.DesZahl, Variable.DesZahl) {}
        Dim FindeEintragung As Boolean

        ' KeineEintragung(k, i) ends up True when at least one ensemble member has a non-empty
        ' EnsText or a nonzero CIE cell for k as first and i as second descriptor. The diagonal k
        ' = i is checked too.
        For k = 1 To Variable.DesZahl
            For i = 1 To Variable.DesZahl
                FindeEintragung = False
                For MaxI = 1 To Variable.EnsZahl
                    ' The state loops run even after a text is found; the flag can only go from
                    ' False to True, so the result is the same.
                    If Variable.EnsText(MaxI, k, i) <> "" Then FindeEintragung = True
                    MaxK = Variable.ZusZahl(k)
                    For l = 1 To MaxK
                        MaxL = Variable.ZusZahl(i)
                        For m = 1 To MaxL
                            If Variable.CIE(MaxI, k, l, i, m) <> 0 Then FindeEintragung = True
                        Next
                    Next
                Next
                KeineEintragung(k, i) = FindeEintragung
            Next
        Next

        ' SkipDes(k) is True when descriptor k has an entry with any partner, including itself.
        ' Only those descriptors get a contents entry and a chapter.
        Dim SkipDes(Variable.DesZahl) As Boolean
        'Skipdes füllen
        If Par = "Row" Then
            For k = 1 To Variable.DesZahl
                SkipDes(k) = False
                For l = 1 To Variable.DesZahl
                    ' For Row, k is the first index of the pair.
                    If KeineEintragung(k, l) = True Then SkipDes(k) = True
                Next
            Next
        Else
            For k = 1 To Variable.DesZahl
                SkipDes(k) = False
                For l = 1 To Variable.DesZahl
                    ' For the column view, k is the second index of the pair.
                    If KeineEintragung(l, k) = True Then SkipDes(k) = True
                Next
            Next
        End If

        frmProgress.Show()
        frmProgress.Text = X_WorkBook_01

        Report = "<html>" &
            "<font face='Calibri'>" &
            "<table>" &
            "<tr><td bgcolor='#408080' style='border:solid windowtext .5pt'>" &
            "<font face='Arial' size='+1'><center><br><b>ScenarioWizard</b><br>&nbsp;</center></font>" &
            "</td></tr>" &
            "<tr><td>" &
            "<br><br>"

        Report = Report & "<br><br><br><br><br>"

        Report = Report & "<center><b><font face='Arial' size='+2'>" & X_WorkBook_02 & " <br><br>" &
            "'" & Variable.CIMDateiName & "'" &
            "</font></b><br><br>"

        Report = Report & "<br><br>" & X_WorkBook_03

        If Par = "Row" Then
            Report = Report & X_WorkBook_04 & "<br><br><br><br>"
        Else
            Report = Report & X_WorkBook_05 & "<br><br><br><br>"
        End If

        ' Lists the member names in the order of their EnsText and CIE index, which is also the
        ' left-to-right order of the matrices later.
        Report = Report & "<b><font size='+1'>Ensemble:</font></b><br><br>"
        For k = 1 To Variable.EnsZahl
            Report = Report & Variable.EnsName(k) & "<br>"
        Next

        Report = Report & "<font face='Arial' size='+1'>" &
            "<b><p style='page-break-before:always'>" & X_WorkBook_06 & "</p></b>" &
            "</font>"

        ' The first contents row is a blank placeholder, because this variant has no chapter 0.
        Report = Report & "<table>" &
            "<tr><td><b><p style='page-break-before:always'>" & "&nbsp;" & "</p></b></td><td></td></tr>"
        For k = 1 To Variable.DesZahl
            If SkipDes(k) = True Then
                Report = Report & "<tr><td></td><td></td></tr>"
                Report = Report & "<tr><td><b>" & X_WorkBook_09
                If Par = "Row" Then
                    Report = Report & X_WorkBook_10 & " "
                Else
                    Report = Report & X_WorkBook_11 & " "
                End If
                Report = Report & Variable.DesName(k) & "</b></td><td><b><a href='#" & Str$(k) & "'>" & X_WorkBook_08 & " " & Str$(k) & "</a></b></td></tr>"

                For i = 1 To Variable.DesZahl
                    If i <> k Or Variable.Diag = 1 Then
                        ' A sub-entry needs a pair with entries, tested with k first for Row and k
                        ' second for Column. With any other Par value no sub-entries are listed,
                        ' although the chapters below still treat it as the column view.
                        If (Par = "Row" And KeineEintragung(k, i) = True) Or (Par = "Column" And KeineEintragung(i, k) = True) Then
                            If Par = "Row" Then
                                Report = Report & "<tr><td>..." & X_WorkBook_11 & " "
                            Else
                                Report = Report & "<tr><td>..." & X_WorkBook_10 & " "
                            End If
                            Report = Report & Variable.DesName(i) & "</td><td><a href='#" & Str$(k) & "-" & Str$(i) & "'>" & X_WorkBook_12 & " " & Str$(k) & " -" & Str$(i) & "</a></td></tr>"
                        End If
                    End If
                Next i
            End If
        Next k
        Report = Report & "</table>"
        Report = Report & "</center><br>"

        'Anfang des normalen Workbooks
        For k = 1 To Variable.DesZahl
            If SkipDes(k) = True Then
                ' Progress moves only for chapters that are written, so it can jump. With 4
                ' descriptors where only 1 and 2 have entries, it shows 25 and then 50.
                frmProgress.pgbAuswertung.Value = Int(100 * k / Variable.DesZahl)

                Report = Report & "<center><font face='Arial' size='+1'>" &
                    "<b><p style='page-break-before:always'><a name='" & Str$(k) & "'>" & X_WorkBook_08 & " " & Str$(k) & "</a></p>"

                Report = Report & X_WorkBook_09
                If Par = "Row" Then
                    Report = Report & X_WorkBook_10 & ": "
                Else
                    Report = Report & X_WorkBook_11 & ": "
                End If
                Report = Report & Variable.DesName(k) & "</b>" &
                    "</font><br><br><br>"

                Report = Report & "<table>"
                For i = 1 To Variable.DesZahl
                    If i <> k Or Variable.Diag = 1 Then
                        If Par = "Row" Then
                            m = k
                            n = i
                        Else
                            m = i
                            n = k
                        End If

                        NurNull = True
                        MaxI = Variable.ZusZahl(m)
                        For l = 1 To MaxI
                            MaxK = Variable.ZusZahl(n)
                            For o = 1 To MaxK
                                If Variable.CIM(m, l, n, o) <> 0 Then NurNull = False
                            Next
                        Next
                        ' The filled square marks pairs that have ensemble entries, which is the
                        ' same test that decides below whether the pair gets a section. This keeps
                        ' the overview and the sections consistent.
                        If KeineEintragung(m, n) = True Then
                            MessageCross = "&nbsp; &#9632; &nbsp;"
                        Else
                            MessageCross = "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;"
                        End If

                        Report = Report & "<tr><td>" & Variable.DesName(i) & "&nbsp;</td>" &
                            "<td style='border:solid windowtext .5pt'>" & MessageCross & "</td></tr>"
                    End If
                Next
                Report = Report & "</table>"
                Report = Report & "</center><br><br><br>"

                For i = 1 To Variable.DesZahl
                    If i <> k Or Variable.Diag = 1 Then

                        If Par = "Row" Then
                            m = k
                            n = i
                        Else
                            m = i
                            n = k
                        End If

                        ' Pairs without any member entry get neither a section nor an anchor,
                        ' which matches the test used for their contents link.
                        If KeineEintragung(m, n) = True Then

                            Report = Report & "<center><p style='page-break-before:always'><a name='" & Str$(k) & "-" & Str$(i) & "'>" & X_WorkBook_12 & Str$(k) & " -" & Str$(i) & "</a></p>"

                            Report = Report & "<font face='Arial'><b>" & X_WorkBook_13 & " "
                            Report = Report & Variable.DesName(m) & " " & X_WorkBook_11 & " " & Variable.DesName(n)
                            Report = Report & "</b></font></center><br>"

                            ' Each member's column gets an equal share of the page width, for
                            ' example 3 members give 33%. This line runs only when EnsZahl is at
                            ' least 1, because KeineEintragung can only be True after a member
                            ' loop pass.
                            TextEinschub = Int(100 / Variable.EnsZahl)

                            ' One table row holds one top-aligned cell per member, each with that
                            ' member's matrix and text.
                            Report = Report & "<table><tr>"
                            For o = 1 To Variable.EnsZahl

                                Report = Report & "<td valign=top width='" & Str$(TextEinschub) & "%'><b>"
                                Report = Report & Variable.EnsName(o) & ":</b><br>"

                                Report = Report & "<table cellpadding=10>" &
                                    "<tr><td><center><p style='page-break-inside:avoid'>" &
                                    "<table>" &
                                    "<colgroup>" &
                                    "<col>"
                                For l = 1 To Variable.ZusZahl(n)
                                    Report = Report & "<col width=25>"
                                Next l
                                Report = Report & "<col width=300>" &
                                    "</colgroup>"

                                Report = Report & "<tr>" &
                                    "<td></td>" &
                                    "<td colspan=" & Str$(Variable.ZusZahl(n) + 1) & "><b><font size=2>" & Variable.DesName(n) & ":</font></b></td>" &
                                    "</tr>"
                                ' The same staircase of column-state labels as in Workbook, in a
                                ' smaller font to fit several members side by side.
                                For l = 1 To Variable.ZusZahl(n)
                                    Report = Report & "<tr>"
                                    For MaxK = 1 To l
                                        If l = Variable.ZusZahl(n) And MaxK = 1 Then
                                            Report = Report & "<td><b><font size=2>" & Variable.DesName(m) & ":</font></b>"
                                        Else
                                            Report = Report & "<td align=center>"
                                        End If
                                        If MaxK > 1 Then Report = Report & "|"
                                        Report = Report & "</td>"
                                    Next MaxK
                                    Report = Report & "<td colspan=" & Str$(Variable.ZusZahl(n) + 2 - l) & "><font size=2>"
                                    Report = Report & Variable.ZusName(n, l) & "</font></td>" &
                                        "</tr>"
                                Next l

                                For l = 1 To Variable.ZusZahl(m)
                                    Report = Report & "<tr><td><font size=2>" & Variable.ZusName(m, l) & "</font></td>"
                                    For MaxK = 1 To Variable.ZusZahl(n)
                                        Report = Report & "<td style='border:solid windowtext .5pt' align='center'>"
                                        ' Cells come from member o's CIE array, with the same m
                                        ' and n orientation as the single workbook.
                                        If Variable.CIE(o, m, l, n, MaxK) = 0 Then
                                            Report = Report & "&nbsp;"
                                        Else
                                            If Variable.NumberFlag = 0 Or Variable.NumberFlag = 2 Then
                                                MessageText = Str$(Variable.CIE(o, m, l, n, MaxK))
                                            Else
                                                MessageText = ""
                                            End If
                                            p = Variable.CIE(o, m, l, n, MaxK)
                                            ' Unlike Workbook, NumberFlag 1 maps only -3 to 3 to
                                            ' signs; any other nonzero value, for example 4,
                                            ' leaves the cell empty unless it equals Code99.
                                            If Variable.NumberFlag = 1 Then
                                                If p = -3 Then MessageText = "---"
                                                If p = -2 Then MessageText = "--"
                                                If p = -1 Then MessageText = "-"
                                                If p = 1 Then MessageText = "+"
                                                If p = 2 Then MessageText = "++"
                                                If p = 3 Then MessageText = "+++"
                                            End If
                                            ' Applied after the sign mapping, so Code99 always
                                            ' shows as "X".
                                            If p = Variable.Code99 Then
                                                MessageText = "X"
                                            End If
                                            Report = Report & MessageText
                                        End If
                                        Report = Report & "</td>"
                                    Next MaxK
                                    Report = Report & "<td></td></tr>"
                                Next l
                                Report = Report & "</table></p></center></td></tr></table>"

                                Report = Report & "<br><b><font size=2>" & X_WorkBook_15 & "</b><br>"
                                'neuer Text
                                Report = Report & Variable.EnsText(o, m, n)
                                Report = Report & "</font></td>"

                            Next o
                            Report = Report & "</tr></table>"

                        End If
                    End If
                Next i
            End If
        Next k

        Report = Report & "</font>" &
            "</html>"

        frmProgress.Close()

        'Speichern

        frmMain.dlgFileSave.FileName = "Workbook.htm"
        frmMain.dlgFileSave.Filter = "htm-Files|*.htm"
        frmMain.dlgFileSave.FilterIndex = 1
        frmMain.dlgFileSave.Title = "Save Workbook"

        'Savedialog
        If frmMain.dlgFileSave.ShowDialog() = DialogResult.OK Then
            Dim NewFile As Integer
            NewFile = FreeFile()
            ' Saved the same way as Workbook: only after the dialog is confirmed, replacing an
            ' existing file.
            FileOpen(NewFile, frmMain.dlgFileSave.FileName, OpenMode.Output)
            Print(NewFile, Report)
            FileClose(NewFile)
        End If

    End Sub

#End Region

#Region "Scen-Distanzen"

    ''' <summary>
    ''' Compares every pair of scenarios in SznList state by state. It shows how many pairs differ
    ''' by each distance and, for up to 300 scenarios, the full distance table.
    ''' </summary>
    Public Sub ScenDist()

        Dim Ausgabe As String
        Dim i, j, k, count As Integer
        ' A histogram indexed by distance, from 0 to 199, counting how many scenario pairs differ
        ' in that many descriptors.
        Dim Trennzeichen(199) As Integer
        ' Distances are stored symmetrically so that either index order can be used.
        Dim Abstand(Variable.SznZahl, Variable.SznZahl) As Integer

        'Szn-Abstände berechnen
        For i = 2 To Variable.SznZahl
            ' Only j < i is visited, so each unordered pair is counted once; 4 scenarios give 6
            ' pairs.
            For j = 1 To i - 1
                count = 0
                For k = 1 To Variable.DesZahl
                    ' Descriptor k's state is read as the single character at position 2 * k. For
                    ' example, entries that differ only at positions 4 and 6 have a distance of 2.
                    If Mid$(Variable.SznList(i), 2 * k, 1) <> Mid$(Variable.SznList(j), 2 * k, 1) Then count = count + 1
                Next
                Trennzeichen(count) = Trennzeichen(count) + 1
                Abstand(i, j) = count
                Abstand(j, i) = count
            Next
        Next

        Ausgabe = "<html><center><b><font size='+1'>" & X_Dist_2 & "</font></center></b><br><br>"

        Ausgabe = Ausgabe & X_Dist_3 & ":<br><br>"

        Ausgabe = Ausgabe & "<table border='single'><tr><td>" & X_Dist_4 & "</td><td>" & X_Dist_5 & "</td></tr>"
        ' Only distances 1 to DesZahl are listed; pairs with identical states, counted at index 0,
        ' are not shown.
        For i = 1 To Variable.DesZahl
            Ausgabe = Ausgabe & "<tr align='center'><td>" & Str$(i) & "</td><td>" & Str$(Trennzeichen(i)) & "</td></tr>"
        Next
        Ausgabe = Ausgabe & "</table><br><br>"

        ' The pairwise table is built only for up to 300 scenarios; above that the report holds
        ' just the histogram.
        If Variable.SznZahl <= 300 Then

            Ausgabe = Ausgabe & X_Dist_6 & ":<br><br>"

            Ausgabe = Ausgabe & "<font face='Arial'><table border='single' cellpadding=7 style='font-size: 10pt;'><tr align='center'><td></td>"
            For i = 1 To Variable.SznZahl
                Ausgabe = Ausgabe & "<td bgcolor='AAAAAA'><b>" & Str$(i) & "</b></td>"
            Next
            Ausgabe = Ausgabe & "</tr>"

            For i = 1 To Variable.SznZahl
                Ausgabe = Ausgabe & "<tr align='center'><td bgcolor='AAAAAA'><b>" & Str$(i) & "</b></td>"
                For j = 1 To Variable.SznZahl
                    ' Only the upper triangle shows numbers: cells below the diagonal are blank
                    ' and the diagonal shows "-", since the table is symmetric.
                    If j < i Then
                        Ausgabe = Ausgabe & "<td>&nbsp;</td>"
                    End If
                    If j = i Then
                        Ausgabe = Ausgabe & "<td>-</td>"
                    End If
                    If j > i Then
                        Ausgabe = Ausgabe & "<td>" & Str$(Abstand(i, j)) & "</td>"
                    End If
                Next
                Ausgabe = Ausgabe & "</tr>"
            Next
            Ausgabe = Ausgabe & "</table></font>"

        End If

        Ausgabe = Ausgabe & "</html>"

        ' The report is shown in the comment form's browser control and is not saved to a file.
        frmKomment.webKomment.DocumentText = Ausgabe

    End Sub

#End Region

End Module
