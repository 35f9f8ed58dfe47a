' Evaluates the dynamics of a set of DesZahl slots, where slot i takes one of ZusZahl(i) states,
' and shows the result in two ways. Attraktor builds start combinations, either all of them as an
' odometer or N_MonteCarlo random draws. From each start it calls Sukzession repeatedly until a
' combination recurs. It collects the distinct cycles with hit counts and renders them as HTML in
' frmAusgabe. GenSchritt fills the frmSchritt grid with the CIM table and the per-state sums for
' the current selection Wahl, then calls Sukzession once to mark slots that would change. Both
' routines pass combinations to Sukzession through the shared Suk array, copying in before each
' call and reading back after it.
Partial Module Auswertung

    Public Sub Attraktor()


        Dim Att(200) As String
        Dim i As Long, j As Long, k As Long, L As Long, FlagSperre As Boolean
        Dim BekAusAtt As String
        Dim AttHinweisFlag As Boolean, WahlFlag As Boolean
        Dim NormZahl As Long, NormCounter As Long, prozent As Single

        ' AttraktorFeld(n, k) holds the k-th combination string of cycle n, and AttraktorLänge(n)
        ' holds that cycle's length. AttraktorCount(n) counts how many starts ran into cycle n.
        ' SukLauf is the start combination and ProtSgl the combination being iterated. Index 0 of
        ' every array is never used.
        Dim AttraktorFeld(10000, 200) As String, AttraktorCount(10000) As Long, SukLauf(199) As Integer, ProtSgl(199) As Integer

        Dim Offset As Single
        Dim AttraktorLänge(10000) As Long

        If frmZusbest.Visible And FilterContext = 2 Then frmZusbest.Close()
        If frmAusgabe.Visible Then frmAusgabe.Close()
        If frmTableau.Visible Then frmTableau.Close()
        If frmKomment.Visible Then frmKomment.Close()
        If frmImpDiag.Visible Then frmImpDiag.Close()

        frmProgress.Show()


        ' Summing the logarithms gives the log of the product of all state counts, so its size can
        ' be checked before the product is formed in a Long.
        Offset = 0.0
        For i = 1 To DesZahl
            Offset = Offset + Math.Log(CDbl(ZusZahl(i)))
        Next

        ' Only the exhaustive mode multiplies the counts, so only that mode can exceed this bound;
        ' Monte Carlo runs skip the check.
        If Solver And Offset > 43.668 Then
            frmProgress.Close()
            MsgBox(X_Overflow)
            'Kapazitätsgrenze überschritten
            Exit Sub
        End If

        If Solver Then
            ' NormZahl is the number of start combinations. For counts (2,3,4) the exhaustive mode
            ' runs 24 starts.
            NormZahl = 1
            For i = 1 To DesZahl
                NormZahl = NormZahl * ZusZahl(i)
            Next
        Else
            NormZahl = N_MonteCarlo
        End If

        ' Progress step per run; with NormZahl = 400 each run advances the bar by 0.25 percent,
        ' reaching 100 on the last run.
        prozent = 100 / NormZahl

        For i = 1 To 10000
            ' Every count starts at 1 because the start that first discovers a cycle does not
            ' increment it; only later matches add one.
            AttraktorCount(i) = 1
        Next

        NormCounter = 0

        For i = 1 To DesZahl
            SukLauf(i) = 1
        Next
        ' The first slot starts one below its minimum so that the first increment inside the loop
        ' yields the all-ones combination.
        SukLauf(1) = 0


        For i1 = 1 To NormZahl
            Application.DoEvents()

            frmProgress.pgbAuswertung.Value = Int(prozent * i1)
            If BreakFlag Then Exit Sub


            If Solver Then 'Verifizierung
                SukLauf(1) = SukLauf(1) + 1

                ' Odometer carry. With counts (2,3) the starts run (1,1), (2,1), (1,2), (2,2),
                ' (1,3), (2,3). The last slot never wraps because the loop stops after NormZahl
                ' steps.
                For i = 1 To DesZahl - 1
                    If SukLauf(i) > ZusZahl(i) Then
                        SukLauf(i) = 1
                        SukLauf(i + 1) = SukLauf(i + 1) + 1
                    End If
                Next
            Else 'Monte Carlo
                For i = 1 To DesZahl
                    ' Rnd lies in [0,1), so Int(ZusZahl*Rnd+1) gives a state from 1 to ZusZahl;
                    ' the following line caps it at ZusZahl.
                    SukLauf(i) = Int(ZusZahl(i) * Rnd() + 1)
                    If SukLauf(i) > ZusZahl(i) Then SukLauf(i) = ZusZahl(i)
                Next
            End If

            For i = 1 To DesZahl
                ProtSgl(i) = SukLauf(i)
            Next

            L = 1
            ' Str puts a leading space before a positive number, so each slot takes two characters
            ' and slot k's state sits at position 2k. The later Mid$ lookups depend on every state
            ' number being a single digit.
            Att(1) = ""
            For i = 1 To DesZahl
                Att(1) = Att(1) + Str(ProtSgl(i))
            Next

            ' Each pass copies the combination into Suk, lets Sukzession advance it, and stores
            ' the result as the next string in Att.
            Do
                L = L + 1
                For i = 1 To DesZahl
                    Suk(i) = ProtSgl(i)
                Next

                Sukzession()

                For i = 1 To DesZahl
                    ProtSgl(i) = Suk(i)
                Next

                Att(L) = ""
                For i = 1 To DesZahl
                    Att(L) = Att(L) + Str(ProtSgl(i))
                Next

                ' Searches backwards from L-1 down to 2 for the same string. The outer loop ends
                ' once a match is found at some i > 1, or when L reaches 200. In the second case i
                ' ends at 1 and the whole path Att(1..199) is treated as one cycle.
                i = L - 1
                Do While Att(i) <> Att(L) And i > 1
                    i = i - 1
                Loop

            Loop While i = 1 And L < 200

            AttHinweisFlag = False


            ' The cycle is Att(i) through Att(L-1), of length L-i. For the sequence A, B, C, B the
            ' match is at i = 2 with L = 4, so the cycle stored is B, C with length 2.
            If NormCounter = 0 Then
                NormCounter = NormCounter + 1
                AttraktorLänge(NormCounter) = L - i
                For jLauf = 1 To AttraktorLänge(NormCounter)
                    AttraktorFeld(NormCounter, jLauf) = Att(i - 1 + jLauf)
                Next
            Else
                AttHinweisFlag = True
                ' Att(L) lies on the cycle just reached, so finding it in any stored cycle means
                ' the cycle is already known. Each matching entry adds one to that cycle's count.
                For j = 1 To NormCounter
                    For k = 1 To AttraktorLänge(j)
                        If AttraktorFeld(j, k) = Att(L) Then
                            AttHinweisFlag = False
                            AttraktorCount(j) = AttraktorCount(j) + 1
                        End If
                    Next k
                Next j
            End If



            If AttHinweisFlag Then
                ' The arrays hold at most 10000 cycles; one more new cycle aborts the whole
                ' evaluation.
                If NormCounter < 10000 Then
                    NormCounter = NormCounter + 1
                Else
                    MsgBox("Number of cycles exceeds limit. Evaluation aborted.")
                    Exit Sub
                End If
                AttraktorLänge(NormCounter) = L - i
                For jLauf = 1 To AttraktorLänge(NormCounter)
                    AttraktorFeld(NormCounter, jLauf) = Att(i - 1 + jLauf)
                Next
            End If
        Next i1

        frmProgress.Close()

        If frmAusgabe.Visible Then frmAusgabe.Close()

        frmAusgabe.Show()

        frmAusgabe.Text = X_frmWAusgabe

        ' Font size in pixels is 2*SGrad+1, so SGrad = 5 gives 11 px. The same size is reused for
        ' every table below.
        BekAusAtt = "<html><center><font face='Calibri'><p style='font-size:" + Str(2 * SGrad + 1) + "px'>"
        BekAusAtt = BekAusAtt + X_AlleAttraktoren1 + CIMDateiName & ":" & "<br>"
        ' Exactly one of these three header lines applies, chosen by KonFlag and whether Imax is
        ' zero.
        If (Not KonFlag) And Imax = 0 Then BekAusAtt = BekAusAtt + X_frmSAusgabe_Proto2 & "<br>"
        If KonFlag Then BekAusAtt = BekAusAtt + X_frmSAusgabe_Proto3 & "<br>"
        If (Not KonFlag) And Imax > 0 Then BekAusAtt = BekAusAtt + X_frmSAusgabe_Proto4 & Str(Imax) & "<br>"

        If Not FlagBasic Then
            If OptSuk = 1 Then BekAusAtt = BekAusAtt + X_frmOptAus_Suk & ": " & X_frmOptAus_Suk1 & "<br>"
            If OptSuk = 2 Then BekAusAtt = BekAusAtt + X_frmOptAus_Suk & ": " & X_frmOptAus_Suk2 & "<br>"
            If OptSuk = 3 Then BekAusAtt = BekAusAtt + X_frmOptAus_Suk & ": " & X_frmOptAus_Suk3 & "<br>"
            If OptSuk = 4 Then BekAusAtt = BekAusAtt + X_frmOptAus_Suk & ": " & X_frmOptAus_Suk4 & "<br>"
        End If


        If Not Solver Then BekAusAtt = BekAusAtt + X_frmSAusgabe_Proto15 & " " & Format(N_MonteCarlo) & "<br>"
        BekAusAtt = BekAusAtt & "<br>"

        ' This local flag records whether any slot has a preselected state in ZWahl.
        WahlFlag = False
        For i = 1 To DesZahl
            If ZWahl(i) > 0 Then WahlFlag = True
        Next


        If WahlFlag Then
            BekAusAtt = BekAusAtt & X_frmSAusgabe_Proto6 & "<table cellpadding=2 border=1 rules=none style='font-size:" + Str(2 * SGrad + 1) + "px;text-align:left'>"
            ' The table of preselected states gets rows only when ForceFlag is set; otherwise only
            ' the heading and an empty table are written.
            If ForceFlag Then
                For i = 1 To DesZahl
                    If ZWahl(i) > 0 Then
                        BekAusAtt = BekAusAtt & "<tr><td>" & DesName(i) & ":</td><td>"
                        ' OptAus1, OptAus2 and OptAus3 choose between the state number, the short
                        ' name and the full name. If several are set, their texts are appended one
                        ' after another.
                        If OptAus1 Then
                            BekAusAtt = BekAusAtt & Str(ZWahl(i)) & "</td></tr>"
                        End If
                        If OptAus2 Then
                            BekAusAtt = BekAusAtt & ZusNameK(i, ZWahl(i)) & "</td></tr>"
                        End If
                        If OptAus3 Then
                            BekAusAtt = BekAusAtt & ZusName(i, ZWahl(i)) & "</td></tr>"
                        End If

                    End If
                Next i


            End If
            BekAusAtt = BekAusAtt & "</table>"
            BekAusAtt = BekAusAtt & "<br>"

        End If

        ' The abort above fires when a 10001st cycle appears, so this note only shows when exactly
        ' 10000 cycles were collected.
        If NormCounter = 10000 Then
            BekAusAtt = BekAusAtt & X_frmSAusgabe_Proto7 & "<br>"
            BekAusAtt = BekAusAtt & "<br>"
        End If

        FlagSperre = False
        Dim Att_jz As Integer
        Att_jz = 0

        For i = 1 To NormCounter
            ' Cycles of length 1, which are fixed points, are left out. Att_jz numbers only the
            ' cycles that are printed, so the numbers have no gaps.
            If AttraktorLänge(i) > 1 Then
                Att_jz = Att_jz + 1
                BekAusAtt = BekAusAtt & "<br>"
                BekAusAtt = BekAusAtt & "<table cellpadding=2 border=1 rules=none style='font-size:" + Str(2 * SGrad + 1) + "px;text-align:left'>"
                ' One column for the row labels plus one per combination in the cycle.
                BekAusAtt = BekAusAtt & "<tr><td bgcolor='#000000' colspan=" & Str(AttraktorLänge(i) + 1) & " align=center>"
                BekAusAtt = BekAusAtt & "<font color='#FFFFFF'>"
                BekAusAtt = BekAusAtt & X_AlleAttraktoren2 & " "
                BekAusAtt = BekAusAtt & Str(Att_jz) & "</td></tr>"
                BekAusAtt = BekAusAtt & "<tr><td bgcolor='#AAAAAA' colspan=" & Str(AttraktorLänge(i) + 1) & ">"
                BekAusAtt = BekAusAtt & X_AlleAttraktoren4 & Str(AttraktorLänge(i))
                ' The hit count is printed only in the numeric display modes 0 and 2.
                If NumberFlag = 0 Or NumberFlag = 2 Then BekAusAtt = BekAusAtt & "<br>" & X_AlleAttraktoren5 & Str(AttraktorCount(i))
                BekAusAtt = BekAusAtt & "</td></tr>"

                BekAusAtt = BekAusAtt & "<tr bgcolor='#DDD9C3'><td>" & X_AlleAttraktoren6 & "</td>"
                For L = 1 To AttraktorLänge(i)
                    BekAusAtt = BekAusAtt & "<td align=center>" & Str(L) & "</td>"
                Next
                BekAusAtt = BekAusAtt & "</tr>"

                For k = 1 To DesZahl
                    BekAusAtt = BekAusAtt & "<tr><td bgcolor='#EEECE1'>"
                    BekAusAtt = BekAusAtt & DesName(k)
                    BekAusAtt = BekAusAtt & "</td>"
                    ' FlagSperre stays True only if slot k has the same state in every combination
                    ' of the cycle. In that case the state is printed once in a cell spanning all
                    ' columns.
                    FlagSperre = True
                    For j = 2 To AttraktorLänge(i)
                        ' Position 2k holds slot k's digit, because of the two-character layout
                        ' built with Str above.
                        If Mid$(AttraktorFeld(i, j), 2 * k, 1) <> Mid$(AttraktorFeld(i, 1), 2 * k, 1) Then FlagSperre = False
                    Next

                    If FlagSperre Then
                        BekAusAtt = BekAusAtt & "<td bgcolor='#EEECE1' colspan=" & Str(AttraktorLänge(i)) & " align=center>"
                        If OptAus1 Then BekAusAtt = BekAusAtt & Mid$(AttraktorFeld(i, 1), 2 * k, 1)
                        ' The digit is turned back into a state index to look up the state's name.
                        If OptAus2 Then BekAusAtt = BekAusAtt & ZusNameK(k, CInt(Val(Mid$(AttraktorFeld(i, 1), 2 * k, 1))))
                        If OptAus3 Then BekAusAtt = BekAusAtt & ZusName(k, CInt(Val(Mid$(AttraktorFeld(i, 1), 2 * k, 1))))
                        BekAusAtt = BekAusAtt & "</td>"

                    Else


                        For j = 1 To AttraktorLänge(i)
                            BekAusAtt = BekAusAtt & "<td bgcolor='#EEECE1'>"
                            If OptAus1 Then
                                BekAusAtt = BekAusAtt & Mid$(AttraktorFeld(i, j), 2 * k, 1)
                            End If
                            If OptAus2 Then BekAusAtt = BekAusAtt & ZusNameK(k, CInt(Val(Mid$(AttraktorFeld(i, j), 2 * k, 1))))
                            If OptAus3 Then BekAusAtt = BekAusAtt & ZusName(k, CInt(Val(Mid$(AttraktorFeld(i, j), 2 * k, 1))))
                            BekAusAtt = BekAusAtt & "</td>"
                        Next
                    End If
                    BekAusAtt = BekAusAtt & "</tr>"
                Next k

                BekAusAtt = BekAusAtt & "</table>"
                BekAusAtt = BekAusAtt & "<br>"
            End If
        Next i

        ' If every cycle found was a fixed point, a single message replaces the tables.
        If Att_jz = 0 Then BekAusAtt = BekAusAtt & X_AlleAttraktoren7 & "<br>"


        frmAusgabe.webAusgabe.DocumentText = BekAusAtt
        frmAusgabe.Text = X_frmSAusgabe
        ' The same HTML is appended to the protocol when protocol output is on.
        If ProtFlag Then Datei.WriteProtocol(BekAusAtt)

    End Sub

    ''' <summary>
    ''' Fills the frmSchritt grid for the current selection Wahl. Row 0 holds the selection marker,
    ''' rows 1-2 the column labels and row 3 the sums. Below them each slot gets a heading row
    ''' followed by one row per state. Columns mirror that layout, with one empty column between
    ''' slots.
    ''' </summary>
    Sub GenSchritt()

        Dim i As Int32, j As Int32, k As Int32, l As Int32, m As Int32, n1 As Int32, n2 As Integer, k1 As Int32
        Dim Tafel As String, StartPunkt As Boolean

        Dim ZusMax As Integer, ZusHilf As Integer
        Dim CIMNonZero As Boolean


        ' Sperre(i, j) is set when some selected state contributes the Code99 entry to state j of
        ' slot i.
        Dim Sperre(DesZahl, ZusZahlM) As Boolean
        Dim SektorSperre(,) As Boolean
        Dim ZeilenZahl As Integer


        Tafel = ""
        ' Without a prior selection each slot starts at state 1, unless ForceFlag is set and ZWahl
        ' holds a preselected state for it.
        If Not WahlFlag Then
            For i = 1 To DesZahl
                If ZWahl(i) = 0 Or Not ForceFlag Then
                    Wahl(i) = 1
                Else
                    Wahl(i) = ZWahl(i)
                End If
            Next
        End If

        frmSchritt.cmdTest.Text = X_frmSchritt_cmdTest1
        frmSchritt.cmdKommentar.Text = X_frmSchritt_Komm
        frmSchritt.cmdProt.Text = X_frmSchritt_Prot
        frmSchritt.cmdExport.Text = X_frmSchritt_Exp
        frmSchritt.chkHiddenRows.Text = X_frmSchritt_OptRows

        With frmSchritt.grdSchritt

            frmSchritt.Text = X_frmSchritt

            ' For counts (2,3) this gives 2+2+3 = 7: column 0 for labels, columns 1-2, separator
            ' column 3, and columns 4-6. Rows add the 4 header rows, giving 11.
            ZeilenZahl = DesZahl
            For i = 1 To DesZahl
                ZeilenZahl = ZeilenZahl + ZusZahl(i)
            Next

            .RowCount = ZeilenZahl + 4
            .ColumnCount = ZeilenZahl

            l = 0

            ' l walks the state columns and skips one separator column after every slot but the
            ' last.
            For i = 1 To DesZahl
                For j = 1 To ZusZahl(i)
                    l = l + 1
                    frmSchritt.grdSchritt.Item(l, 0).Style.BackColor = Color.Black
                    frmSchritt.grdSchritt.Item(l, 0).Style.ForeColor = Color.White
                    frmSchritt.grdSchritt.Item(l, 3).Style.BackColor = Color.Black
                    frmSchritt.grdSchritt.Item(l, 3).Style.ForeColor = Color.White
                Next
                If i < DesZahl Then l = l + 1
            Next

            k = 4

            ' k is the heading row of slot i and m the column before slot j's block. The block is
            ' greyed unless it is a diagonal block and Diag is not 1.
            For i = 1 To DesZahl
                m = 0
                For j = 1 To DesZahl

                    If i <> j Or Diag = 1 Then
                        For l = 1 To ZusZahl(i)
                            frmSchritt.grdSchritt.Item(0, k + l).Style.ForeColor = Color.Gray
                            For n1 = 1 To ZusZahl(j)
                                frmSchritt.grdSchritt.Item(m + n1, k + l).Style.BackColor = Color.LightGray
                                frmSchritt.grdSchritt.Item(m + n1, k + l).Style.ForeColor = Color.Gray
                            Next
                        Next
                    End If
                    m = m + ZusZahl(j) + 1
                Next j
                k = k + ZusZahl(i) + 1
            Next i


            'Titelzeile ===============================================
            For i = 1 To .ColumnCount - 1
                ' The loop starts at 1 because column 0 holds the left-aligned row labels.
                .Columns(i).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            Next i

            .Columns.Item(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet

            frmSchritt.grdSchritt.Item(0, 0).Value = X_frmSchritt_Titel

            frmSchritt.grdSchritt.Item(0, 3).Value = X_frmSchritt_Bilanz

            ZeilenZahl = 3

            ' Row labels start at row 4: each slot name is followed by its indented state names,
            ' matching the row offsets used for the matrix.
            For i = 1 To DesZahl
                ZeilenZahl = ZeilenZahl + 1
                frmSchritt.grdSchritt.Item(0, ZeilenZahl).Value = DesName(i) & ":"
                For j = 1 To ZusZahl(i)
                    ZeilenZahl = ZeilenZahl + 1
                    frmSchritt.grdSchritt.Item(0, ZeilenZahl).Value = "   " & ZusName(i, j)
                Next

            Next

            ZeilenZahl = 0
            For i = 1 To DesZahl
                For j = 1 To ZusZahl(i)
                    ZeilenZahl = ZeilenZahl + 1
                    ' Row 0 marks the selected state of each slot above its column.
                    If j = Wahl(i) Then frmSchritt.grdSchritt.Item(ZeilenZahl, 0).Value = "▼"c
                Next
                If i < DesZahl Then ZeilenZahl = ZeilenZahl + 1
            Next


            ZeilenZahl = 0
            For i = 1 To DesZahl
                For j = 1 To ZusZahl(i)
                    ZeilenZahl = ZeilenZahl + 1
                    frmSchritt.grdSchritt.Item(ZeilenZahl, 1).Value = DesNameK(i)

                    frmSchritt.grdSchritt.Item(ZeilenZahl, 2).Value = ZusNameK(i, j)
                Next
                If i < DesZahl Then ZeilenZahl = ZeilenZahl + 1
            Next

            ' SektorSperre(i, j) is False only when OptLeersektor is set and every entry of block
            ' i-j is zero. Such blocks are left blank in the matrix below.
            ReDim SektorSperre(DesZahl, DesZahl)

            For i = 1 To DesZahl
                For j = 1 To DesZahl
                    CIMNonZero = True
                    For k = 1 To ZusZahl(i)
                        For l = 1 To ZusZahl(j)
                            If CIM(i, k, j, l) <> 0 Then CIMNonZero = False
                        Next
                    Next
                    If OptLeersektor And CIMNonZero Then
                        SektorSperre(i, j) = False
                    Else
                        SektorSperre(i, j) = True
                    End If
                Next
            Next

            '/Matrix
            If CIMFlag Then
                ' ZusMax tracks the grid row (heading rows included) and k1 the grid column
                ' (separator columns included). For slot 2 with counts (2,3), k1 runs 4, 5, 6
                ' after passing column 3.
                ZusMax = 3
                For i = 1 To DesZahl

                    ZusMax = ZusMax + 1
                    For j = 1 To ZusZahl(i)

                        ZusMax = ZusMax + 1
                        k1 = -1

                        For k = 1 To DesZahl
                            k1 = k1 + 1
                            For l = 1 To ZusZahl(k)
                                k1 = k1 + 1
                                If (i <> k Or Diag = 1) Then
                                    If SektorSperre(i, k) Then


                                        ' Code99 entries show as X. In display mode 1 positive
                                        ' values become that many plus signs in green, negative
                                        ' ones that many minus signs in red, and zero shows empty.
                                        ' For example, -2 gives "--".
                                        If CIM(i, j, k, l) = Code99 Then
                                            If NumberFlag = 1 Then frmSchritt.grdSchritt.Item(k1, ZusMax).Style.ForeColor = Color.Red
                                            Tafel = " X"
                                        Else

                                            If NumberFlag = 0 Or NumberFlag = 2 Then Tafel = Str(CIM(i, j, k, l)) Else Tafel = ""

                                            If NumberFlag = 1 And CIM(i, j, k, l) > 0 Then
                                                frmSchritt.grdSchritt.Item(k1, ZusMax).Style.ForeColor = Color.Green
                                                Tafel = StrDup(Math.Abs(CIM(i, j, k, l)), "+")

                                            End If
                                            If NumberFlag = 1 And CIM(i, j, k, l) < 0 Then
                                                frmSchritt.grdSchritt.Item(k1, ZusMax).Style.ForeColor = Color.Red
                                                Tafel = StrDup(Math.Abs(CIM(i, j, k, l)), "-")

                                            End If


                                        End If


                                        frmSchritt.grdSchritt.Item(k1, ZusMax).Value = Tafel


                                    End If

                                End If
                            Next l
                        Next k

                        ' The row of the selected state is highlighted across the full width,
                        ' overriding the colours set above.
                        If j = Wahl(i) Then
                            For k1 = 0 To .ColumnCount - 1
                                frmSchritt.grdSchritt.Item(k1, ZusMax).Style.BackColor = Color.Tan
                                frmSchritt.grdSchritt.Item(k1, ZusMax).Style.ForeColor = Color.Black
                            Next k1
                        End If
                    Next j


                Next i


            End If
            '\Matrix


            '/Matrix
            l = 0
            ' ZusHilf becomes the largest column sum for slot i. The sum of state j adds CIM(k,
            ' Wahl(k), i, j) over every slot k, the diagonal included.
            For i = 1 To DesZahl
                ZusHilf = -100000000
                For j = 1 To ZusZahl(i)
                    n2 = 0
                    For k = 1 To DesZahl
                        n2 = n2 + CIM(k, Wahl(k), i, j)
                    Next
                    If n2 > ZusHilf Then
                        ZusHilf = n2
                    End If
                Next

                For j = 1 To ZusZahl(i)
                    l = l + 1
                    Sperre(i, j) = False
                    n2 = 0


                    ' n2 is the sum for this state. A single Code99 contribution blocks the state
                    ' regardless of the sum.
                    For k = 1 To DesZahl 'Sperrer
                        n2 = n2 + CIM(k, Wahl(k), i, j)
                        If CIM(k, Wahl(k), i, j) = Code99 Then
                            Sperre(i, j) = True
                        End If
                    Next


                    ' Preselected slots under ForceFlag get no value in the sums row.
                    If ZWahl(i) = 0 Or Not ForceFlag Then

                        If NumberFlag = 0 Or NumberFlag = 2 Then Tafel = Str(n2)

                        ' Display mode 1 shows only the rank. For sums (-2, 3, 3) the cells read
                        ' [-], [+], [+]: ties for the maximum both get [+], and sums of zero or
                        ' more below the maximum read [0].
                        If NumberFlag = 1 Then

                            If n2 < 0 Then
                                Tafel = "[-]"
                            Else
                                Tafel = "[0]"
                            End If
                            If n2 = ZusHilf Then
                                Tafel = "[+]"
                            End If
                        End If

                        ' Blocked states show an empty violet cell instead of their sum.
                        If Sperre(i, j) Then

                            frmSchritt.grdSchritt.Item(l, 3).Value = ""
                            frmSchritt.grdSchritt.Item(l, 3).Style.BackColor = Color.DarkViolet

                        Else
                            frmSchritt.grdSchritt.Item(l, 3).Value = Tafel


                        End If


                    End If

                Next
                If i < DesZahl Then l = l + 1
            Next


            '\Matrix

            '/Einsetzen Besteuerung
            If OptSuk = 5 Then
                ' Mode 5 is switched to mode 1 for this single Sukzession call and restored
                ' afterwards, so Sukzession never sees 5 here.
                StartPunkt = True
                OptSuk = 1
            Else
                StartPunkt = False
            End If

            For i = 1 To DesZahl
                Suk(i) = Wahl(i)
            Next

            ' Suk now holds the combination one step after the current selection.
            Sukzession()

            l = 0
            For i = 1 To DesZahl
                ' Slots whose state would change get their unblocked sum cells marked dark red. l
                ' + j uses the same column offsets as the grid layout.
                If Suk(i) <> Wahl(i) Then
                    For j = 1 To ZusZahl(i)
                        If Not Sperre(i, j) Then
                            frmSchritt.grdSchritt.Item(l + j, 3).Style.BackColor = Color.DarkRed
                        End If
                    Next
                End If
                l = l + ZusZahl(i) + 1
            Next
            If StartPunkt Then OptSuk = 5
            '\Einsetzen

            frmSchritt.grdSchritt.CurrentCell = frmSchritt.grdSchritt.Item(0, 1)


            .Columns(0).DefaultCellStyle.BackColor = Color.Silver
            .Rows(0).DefaultCellStyle.BackColor = Color.Silver
            .Rows(1).DefaultCellStyle.BackColor = Color.Silver
            .Rows(2).DefaultCellStyle.BackColor = Color.Silver
            .Rows(3).DefaultCellStyle.BackColor = Color.Silver


            ' Freezing the label column and the four header rows keeps them visible while
            ' scrolling.
            .Columns(0).Frozen = True
            .Rows(0).Frozen = True
            .Rows(1).Frozen = True
            .Rows(2).Frozen = True
            .Rows(3).Frozen = True


            ' The current cell is moved to the corner and deselected so that no matrix cell
            ' appears highlighted.
            frmSchritt.grdSchritt.CurrentCell = frmSchritt.grdSchritt.Item(0, 0)
            .CurrentCell.Selected = False


            SukProt = ""
            SukProtNum = 0

            ' The protocol restarts with step number 000 followed by the selected state of each
            ' slot, each written by Str with a leading space.
            SukProt = "000  "
            For i = 1 To DesZahl
                SukProt = SukProt & Str(Wahl(i))
            Next

            SukProt = SukProt & vbNewLine


            If SukProtFlag Then frmSukProt.txtSukProt.Text = SukProt


            If SukProtFlag Then frmSukProt.BringToFront()


        End With
    End Sub


End Module
