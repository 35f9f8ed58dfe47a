' Turns the module's scenario results into an HTML report and adjusts the reference scenario
' between iterations; every routine reads and writes shared module-level arrays rather than taking
' parameters. WriteProtokoll assembles one HTML string from the scenario list (SznList), weights
' (glist), the KO, WT and NIK values and the index values, then assigns it to the output window's
' web browser. Exec_Filter reorders those same parallel arrays by WT, cuts SznZahl down to the
' scenarios with WT of at least WTmin, totals the absolute CIM entries, and only then calls
' WriteProtokoll. Sukzession sums the CIM impacts of the current reference scenario Suk on every
' descriptor state and moves Suk according to OptSuk.
Imports System.Math

Partial Module Auswertung

    ''' <summary>
    ''' Orig = "SL" adds the X_SLM line and skips the whole settings block (convergence, weighting,
    ''' fixed states, filters, manager selection). The output then follows one of three paths: more
    ''' than Grenze scenarios produce only a count message; otherwise a table, a per-scenario
    ''' listing, or both are written.
    ''' </summary>
    Public Sub WriteProtokoll(Orig As String)

        ' Schreibt Tabelle der Szenarien mit ihren Kennzahlen im Ausgabefenster

        Dim sz, k As Long
        Dim z As Integer
        Dim Glist1 As String
        Dim Stext As String = ""
        Dim sn As String
        ' Scenario count above which no table is produced and the table button is disabled.
        Dim Grenze As Integer = 1000
        ' Percentage weights, filled only when glist(0) = 1; they stay 0 in every other mode.
        Dim gP(0 To SznZahl) As Single
        Dim Glist1D As Single
        Dim KO_Flag As Boolean

        ' Ausgabefenster definieren:
        frmSAusgabe.cmdTableau.Enabled = True

        ' sind Szenariotitel vorhanden?
        Dim WTitle As Boolean
        ' A title column or title row is written only if at least one scenario has a non-empty
        ' title.
        WTitle = False
        For sz = 1 To SznZahl
            If SznTitel(sz) <> "" Then WTitle = True
        Next

        ' Gewichte prozentual ausgeben?
        If glist(0) = 1 Then
            ' Converts raw weights to percentages of their total. For example, weights 2, 1, 1
            ' give a total of 4 and percentages 50, 25, 25. With a total of 0 the division is
            ' skipped and gP stays 0.
            Glist1D = 0
            For sz = 1 To SznZahl
                Glist1D = Glist1D + glist(sz)
            Next
            If Glist1D > 0 Then
                For sz = 1 To SznZahl
                    gP(sz) = glist(sz) * 100 / Glist1D
                Next
            End If
        End If

        ' WebBrowser Dokument aufbauen:

        frmSAusgabe.Show()
        frmSAusgabe.Text = X_frmWAusgabe

        Dim s As String
        ' Font size is 2*SGrad+1 pixels, so SGrad = 7 gives 15px. Str puts a leading space before
        ' positive numbers, and the same expression is reused for every table below.
        s = "<html><center><font face='Calibri'><p style='font-size:" & Str(2 * SGrad + 1) & "px'>"
        If Orig = "SL" Then
            s = s & X_SLM & "<br>"
        End If
        s = s & X_frmSAusgabe_Proto1 & CIMDateiName & ":<br>"

        If Orig <> "SL" Then    ' Neu 17.11.2016

            ' These three tests cover the convergence line. KonFlag off with Imax = 0, KonFlag on,
            ' and KonFlag off with Imax > 0 each add one line; a negative Imax with KonFlag off
            ' adds none.
            If Not KonFlag And Imax = 0 Then
                s = s & X_frmSAusgabe_Proto2 & "<br>"
            End If
            If KonFlag Then
                s = s & X_frmSAusgabe_Proto3 & "<br>"
            End If
            If Not KonFlag And Imax > 0 Then
                s = s & X_frmSAusgabe_Proto4 & Str(Imax) & "<br>"
            End If

            If Solver And OptWeight = 2 Then
                s = s & X_frmOptAus_Gewicht_b
                If Not FullFlag Then s = s & " (Monte-Carlo)"
                s = s & "<br>"
            End If

            ' OptWeight 2 or 3 adds the weighting label followed by the succession mode name for
            ' OptSuk 1 to 4. Any other OptSuk leaves the label without a mode name.
            If OptWeight > 1 Then
                If OptWeight = 2 Then s = s & X_frmOptAus_Gewicht_b & ", " & X_frmOptAus_Suk & ": "
                If OptWeight = 3 Then s = s & X_frmOptAus_Gewicht_c & ", " & X_frmOptAus_Suk & ": "
                If OptSuk = 1 Then s = s & X_frmOptAus_Suk1
                If OptSuk = 2 Then s = s & X_frmOptAus_Suk2
                If OptSuk = 3 Then s = s & X_frmOptAus_Suk3
                If OptSuk = 4 Then s = s & X_frmOptAus_Suk4
                s = s & "<br>"
            End If

            If Not Solver Then
                ' The Monte-Carlo run count is reported only when Solver is off.
                s = s & X_frmSAusgabe_Proto15 & " " & Format(N_MonteCarlo) & "<br>"
            End If

            If KO_Flag Then
                s = s & X_frmSAusgabe_Proto14 & Str(WTmin) & "<br>"
                KO_Flag = False
            End If

            s = s & "<br>"

            ' evtl Szenarien fixieren:
            Dim fflag As Boolean
            fflag = False
            ' Any descriptor with ZWahl > 0 triggers the heading. The rows are added only when
            ' ForceFlag is set, so otherwise the heading is followed by an empty table.
            For sz = 1 To DesZahl
                If ZWahl(sz) > 0 Then fflag = True
            Next
            If fflag Then
                Stext = X_frmSAusgabe_Proto6
                s = s & Stext & "<table cellpadding=2 border=1 rules=none style='font-size:" & Str(2 * SGrad + 1) & "px;text-align:left'>"
                If ForceFlag Then
                    For sz = 1 To DesZahl
                        If ZWahl(sz) > 0 Then
                            s = s & "<tr><td>" & DesName(sz) & ":</td><td>"
                            ' The OptAus flags choose how the state is shown: its number, its
                            ' short name, or its long name.
                            If OptAus1 Then s = s & Str(ZWahl(sz)) & "</td></tr>"
                            If OptAus2 Then s = s & ZusNameK(sz, ZWahl(sz)) & "</td></tr>"
                            If OptAus3 Then s = s & ZusName(sz, ZWahl(sz)) & "</td></tr>"
                        End If
                    Next
                End If
                s = s & "</table><br>"
            End If

            ' evtl axiomatische Selektion:
            fflag = False
            ' Only FilterContext = 2 lists the descriptor states marked in ScnFilter; other
            ' contexts skip this block.
            If FilterContext = 2 Then
                For sz = 1 To DesZahl
                    For k = 1 To ZusZahl(sz)
                        If ScnFilter(sz, k) Then fflag = True
                    Next
                Next
            End If
            If fflag Then
                Stext = X_frmSAusgabe_Proto6a
                s = s & Stext & "<table cellpadding=2 border=1 rules=none style='font-size:" & Str(2 * SGrad + 1) & "px;text-align:left'>"
                For sz = 1 To DesZahl
                    For k = 1 To ZusZahl(sz)
                        If ScnFilter(sz, k) Then
                            s = s & "<tr><td>" & DesName(sz) & ":</td><td>"
                            If OptAus1 Then s = s & Str(k) & "</td></tr>"
                            If OptAus2 Then s = s & ZusNameK(sz, k) & "</td></tr>"
                            If OptAus3 Then s = s & ZusName(sz, k) & "</td></tr>"
                        End If
                    Next
                Next
                s = s & "</table><br>"
            End If

            ' evtl Selektion durch den Manager:
            If SelectManag Then
                ' If more than one option flag is set, the last matching assignment decides Stext.
                If optSelManNum Then Stext = X_SelMan_2 & Str(SelManDiv) & ")"
                If optSelManDiv Then Stext = X_SelMan_3 & Str(SelManDiv) & ")"
                If optSelManRes Then Stext = "(" & X_frmConSelMan_Res & ")"
                s = s & X_SelMan_1 & Stext & "<br>"
                s = s & X_SelMan_4 & Str(SznZahl) & "<br>"
            End If

        End If

        ' For 201 to Grenze scenarios with OptAus3, a note is added, because the detailed listing
        ' is limited to 200 scenarios.
        If SznZahl > 200 And SznZahl <= Grenze And OptAus3 Then
            s = s & X_frmSAusgabe_Proto21 & "<br>"
        End If

        s = s & "<br>"

        If SznZahl > Grenze Then
            ' Above Grenze only the count, plus an extra note from 10000 on, is shown. The
            ' document is set here, the table button is disabled, and WriteProtocol is not called
            ' on this path.
            s = s & Str(SznZahl) & X_frmSAusgabe_Proto7
            s = s & "<br>"
            If SznZahl >= 10000 Then
                s = s & X_frmSAusgabe_Proto22 & "<br>"
            End If
            frmSAusgabe.webAusgabe.DocumentText = s
            frmSAusgabe.Text = X_frmSAusgabe
            frmSAusgabe.cmdTableau.Enabled = False
        Else
            ' sortierte Ausgabe aufbauen:

            If OptAus1 Or OptAus2 Or OptAus3 And SznZahl > 200 Then

                ' And binds tighter than Or, so the table is built when OptAus1 or OptAus2 is set,
                ' or when OptAus3 is set with more than 200 scenarios. OptAus3 with at most 200
                ' scenarios uses the listing further below instead.
                s = s & "<table cellpadding=2 border=1 rules=none style='font-size:" & Str(2 * SGrad + 1) & "px;text-align:center'>"

                ' header:
                s = s & "<tr align=left bgcolor=#CCCCCC><td>" & X_frmSAusgabe_Proto8 & "</td><td bgcolor=#FFFFFF>&nbsp;</td>"
                For sz = 1 To DesZahl
                    s = s & "<td align=center>&nbsp;" & DesNameK(sz) & "&nbsp;</td>"
                Next
                s = s & "<td bgcolor=#FFFFFF>&nbsp;</td>"
                ' The weight column exists only for glist(0) > 0 and carries a percent sign in
                ' mode 1. The row cells written at 206 and 207 cover modes 1 and 2.
                If glist(0) > 0 Then
                    s = s & "<td>" & X_frmSAusgabe_Proto10
                    If glist(0) = 1 Then s = s & " %"
                    s = s & "</td>"
                End If
                s = s & "<td>&nbsp;" & X_frmSAusgabe_Proto11a & "&nbsp;</td>"
                ' The NIK column header appears only when Imax > 0, matching the row cells at 211.
                If Imax > 0 Then s = s & "<td>&nbsp;" & X_frmSAusgabe_Proto16a & "&nbsp;</td>"
                s = s & "<td>" & X_frmSAusgabe_Proto12a & "</td>"
                If FlagIndex Then
                    For z = 1 To AssCount
                        sn = AssNameK(z)
                        s = s & "<td>" & sn & "</td>"
                    Next
                End If
                If WTitle Then
                    s = s & "<td>" & X_frmSAusgabe_Proto9a & "</td>"
                End If
                s = s & "</tr>"
                ' Rows follow the current array order, which is descending WT after Exec_Filter.
                For sz = 1 To SznZahl
                    s = s & "<tr><td>" & Str(sz) & "</td><td></td>"
                    For k = 1 To DesZahl
                        ' SznList holds one state digit per descriptor at even character
                        ' positions; descriptor 3, for example, is read from position 6. OptAus2
                        ' then replaces the digit with that state's short name.
                        If OptAus1 Or OptAus3 And SznZahl > 200 Then Glist1 = Mid(SznList(sz), 2 * k, 1)
                        If OptAus2 Then Glist1 = ZusNameK(k, Val(Mid(SznList(sz), 2 * k, 1)))
                        s = s & "<td align=center>" & Glist1 & "</td>"
                    Next
                    s = s & "<td>&nbsp;</td>"
                    If glist(0) = 1 Then s = s & "<td>" & Format(gP(sz), "0.00") & "</td>"
                    If glist(0) = 2 Then s = s & "<td>" & Str(glist(sz)) & "</td>"
                    ' KO = 999999 is shown as "-". The Code99 test runs afterwards, so a value
                    ' equal to Code99 is always shown as "X".
                    If Not KO(sz) = 999999 Then Glist1 = Str(KO(sz)) Else Glist1 = "-"
                    If KO(sz) = Code99 Then sn = "X" Else sn = Glist1
                    s = s & "<td>" & sn & "</td>"
                    If Imax > 0 Then s = s & "<td>" & Str(NIK(sz)) & "</td>"
                    If WT(sz) = Code99 Then sn = "X" Else sn = Str(WT(sz))
                    s = s & "<td>" & sn & "</td>"
                    If FlagIndex Then
                        For z = 1 To AssCount
                            ' One column per index from 1 to AssCount, read from IdxS by index and
                            ' scenario number.
                            s = s & "<td>" & Str(IdxS(z, sz)) & "</td>"
                        Next
                    End If
                    If WTitle Then
                        s = s & "<td align=left nowrap>" & SznTitel(sz) & "</td>"
                    End If
                    s = s & "</tr>"
                Next sz

                ' The legend explains the abbreviated column headers used above.
                s = s & "</table><font size=-2>"
                s = s & "&nbsp;" & X_frmSAusgabe_Proto11a & ": " & X_frmSAusgabe_Proto11 & "<br>"
                If Imax > 0 Then s = s & "&nbsp;" & X_frmSAusgabe_Proto16a & ": " & X_frmSAusgabe_Proto16 & "<br>"
                s = s & "&nbsp;" & X_frmSAusgabe_Proto12a & ": " & X_frmSAusgabe_Proto12 & "<br>"
                s = s & "</font><br><br>"

            End If

            ' kontinuierliche Ausgabe aufbauen:
            If OptAus3 And SznZahl > 0 And SznZahl <= 200 Then
                ' The detailed listing, one block per scenario, is only written for 1 to 200
                ' scenarios with OptAus3.
                s = s & "<table cellpadding=2 border=0 rules=none style='font-size:" & Str(2 * SGrad + 1) & "px;text-align:left'>"
                For k = 1 To SznZahl
                    s = s & "<tr><td bgcolor='#000000' colspan=2 align=center>"
                    s = s & "<font color='#FFFFFF'>"
                    s = s & X_frmSAusgabe_Proto9 & " "
                    s = s & Str(k) & "</td></tr>"
                    If SznTitel(k) <> "" Then s = s & "<tr><td style='color:#FFFFFF' bgcolor='#1F497D' colspan=2 align=center nowrap>" & SznTitel(k) & "</td></tr>"
                    s = s & "<tr><td bgcolor='#AAAAAA' colspan=2 align=center>"

                    ' Weight, KO, NIK, WT and the index values appear only when NumberFlag is 0 or
                    ' 2; the descriptor rows below are always written.
                    If NumberFlag = 0 Or NumberFlag = 2 Then
                        If glist(0) = 2 Then s = s & X_frmSAusgabe_Proto10 & Str(glist(k)) & "<br>"
                        ' Percent weights are rounded to two decimals, for example 33.3333 becomes
                        ' 33.33.
                        If glist(0) = 1 Then s = s & X_frmSAusgabe_Proto10 & Str(Round(gP(k), 2)) & "%<br>"
                        s = s & X_frmSAusgabe_Proto11 & ": "
                        If Not KO(k) = 999999 Then Glist1 = Str(KO(k)) Else Glist1 = "-"
                        If KO(k) = Code99 Then sn = "X" Else sn = Glist1
                        s = s & sn & "<br>"
                        If Imax > 0 Then s = s & X_frmSAusgabe_Proto16 & Str(NIK(k)) & "<br>"
                        s = s & X_frmSAusgabe_Proto12 & ": "
                        If WT(k) = Code99 Then sn = "X" Else sn = Str(WT(k))
                        s = s & sn
                        If FlagIndex Then
                            For z = 1 To AssCount
                                sn = AssName(z)
                                s = s & "<br>" & sn & ": " & Str(IdxS(z, k))
                            Next
                        End If
                    End If

                    s = s & "</td></tr>"
                    For sz = 1 To DesZahl
                        s = s & "<tr><td bgcolor='#EEECE1'>"
                        s = s & DesName(sz)
                        s = s & "</td><td bgcolor='#EEECE1'>"
                        ' The long state name is decoded from the same even-position digit of
                        ' SznList that the table uses.
                        s = s & ZusName(sz, Val(Mid(SznList(k), 2 * sz, 1)))
                        s = s & "</td></tr>"
                    Next
                    ' An empty spacer row 3*SGrad pixels high separates the scenario blocks.
                    s = s & "<tr height=" & Str(3 * SGrad) & "><td></td></tr>"

                Next k
                s = s & "</table><br>"
            End If

            ' The document is assigned once, after every part of the HTML has been appended.
            frmSAusgabe.webAusgabe.DocumentText = s
            frmSAusgabe.Text = X_frmSAusgabe
            ' With OptAus3 and more than 200 scenarios the listing was replaced by the table, so
            ' the additional button is enabled.
            If OptAus3 And SznZahl > 200 Then
                frmSAusgabe.cmdLT.Enabled = True
            End If

            ' The same HTML string is handed to WriteProtocol when ProtFlag is set.
            If ProtFlag Then WriteProtocol(s)

        End If

    End Sub

    ''' <summary>
    ''' Sorts the scenarios by WT in descending order, keeps only those reaching WTmin, computes
    ''' PunktSumme and shows the report.
    ''' </summary>
    Public Sub Exec_Filter()

        ' Durchführung der Filteridee "beste Worst-Case-Szenarien"

        Dim z As String
        Dim C, i, j, AUF As Long
        Dim test As Boolean

        ' Bubble sort: passes repeat until one pass makes no swap. SznList, Glist, WT, KO and NIK
        ' are swapped together so their entries stay aligned. The strict < comparison leaves
        ' scenarios with equal WT in their existing order.
        Do

            test = True

            For C = 1 To SznZahl - 1
                If WT(C) < WT(C + 1) Then
                    z = SznList(C)
                    SznList(C) = SznList(C + 1)
                    SznList(C + 1) = z
                    AUF = Glist(C)
                    Glist(C) = Glist(C + 1)
                    Glist(C + 1) = AUF
                    AUF = WT(C)
                    WT(C) = WT(C + 1)
                    WT(C + 1) = AUF
                    AUF = KO(C)
                    KO(C) = KO(C + 1)
                    KO(C + 1) = AUF
                    AUF = NIK(C)
                    NIK(C) = NIK(C + 1)
                    NIK(C + 1) = AUF
                    test = False
                End If
            Next C

        Loop Until test

        ' Because WT is now descending, the last index with WT >= WTmin marks the end of the kept
        ' block. For example, WT values 5, 3, 1 with WTmin = 2 give SznZahl = 2; if none
        ' qualifies, SznZahl becomes 0.
        AUF = 0
        For C = 1 To SznZahl
            If Not WT(C) < WTmin Then AUF = C
        Next C
        SznZahl = AUF

        ' Clears the browser before the report is rebuilt.
        frmSAusgabe.webAusgabe.DocumentText = "<html>"
        frmSAusgabe.Text = X_frmWAusgabe

        ' Gesamtsumme der CIM bestimmen:
        PunktSumme = 0
        ' PunktSumme sums the absolute values of every CIM entry over all pairs of descriptor
        ' states; AUF is free to serve as a loop variable here because SznZahl has already been
        ' set.
        For C = 1 To DesZahl
            For i = 1 To ZusZahl(C)
                For AUF = 1 To DesZahl
                    For j = 1 To ZusZahl(AUF)
                        PunktSumme = PunktSumme + Abs(CIM(C, i, AUF, j))
                    Next j
                Next AUF
            Next i
        Next C

        ' FilterFlag is set before the call, and the empty Orig makes WriteProtokoll include the
        ' full settings block.
        FilterFlag = True
        WriteProtokoll("")
        ' With no scenario left, the window is closed and a message containing Imax is shown.
        If SznZahl = 0 Then frmSAusgabe.Close() : MsgBox(X_frmSAusgabe_Proto13a & Str(Imax) & X_frmSAusgabe_Proto13b)

    End Sub

    ''' <summary>
    ''' wsuk(C, z) sums the CIM impacts of each descriptor's current reference state Suk(i) on state
    ''' z of descriptor C. OptSuk then selects how Suk moves, and each mode exits once done. A
    ''' descriptor with ZWahl &gt; 0 under ForceFlag is always set to its fixed state instead of
    ''' being moved freely.
    ''' </summary>
    Public Sub Sukzession()

        ' Ziel: Neuorientierung des Vergleichsszenarios bei der Durchführung von Iterationen

        Dim C, M, z, wMax, X, Y, i As Integer
        Dim flag As Boolean
        Dim wsuk(199, 10) As Integer
        Dim ikr(199) As Integer

        For C = 1 To DesZahl
            For z = 1 To ZusZahl(C)
                wsuk(C, z) = 0
                For i = 1 To DesZahl
                    wsuk(C, z) = wsuk(C, z) + CIM(i, Suk(i), C, z)
                Next
            Next
        Next

        'SUK Verschieben des fixierten Szenarios
        If OptSuk = 1 Then
            ' Mode 1 moves every free descriptor at once to its highest-balance state. With
            ' KonFlag on, the search is skipped unless the current balance is negative, and the
            ' strict > keeps the first maximum on ties.
            For C = 1 To DesZahl
                wMax = wsuk(C, Suk(C))
                z = Suk(C)
                If Not KonFlag Or wMax < 0 Then
                    For i = 1 To ZusZahl(C)
                        If wsuk(C, i) > wMax Then wMax = wsuk(C, i) : z = i
                    Next i
                End If
                ' The current state is kept unless the best balance exceeds it by more than Imax.
                ' For example, current 2, best 4 and Imax 2 give 4 <= 4, so nothing moves.
                If wMax <= wsuk(C, Suk(C)) + Imax Then z = Suk(C)
                If ZWahl(C) = 0 Or Not ForceFlag Then
                    Suk(C) = z
                Else
                    Suk(C) = ZWahl(C)
                End If
            Next C
            Exit Sub
        End If
        '------------------------------------------------

        'SUK Verschieben des Szenarios mit nächst größerer Veränderung
        If OptSuk = 2 Then
            ' Mode 2 changes at most one descriptor: the free descriptor whose best state beats
            ' its current balance by the largest positive margin M.
            M = 0
            flag = True
            For C = 1 To DesZahl

                If ZWahl(C) = 0 Or Not ForceFlag Then

                    wMax = wsuk(C, Suk(C))

                    For i = 1 To ZusZahl(C)
                        If wsuk(C, i) - wMax > M Then
                            M = wsuk(C, i) - wMax
                            X = C
                            z = i
                        End If
                    Next

                Else
                    ' A fixed descriptor that is not yet in its ZWahl state blocks the free move;
                    ' Y remembers the last such descriptor.
                    If Suk(C) <> ZWahl(C) Then
                        flag = False
                        Y = C
                    End If
                End If

            Next

            ' The move happens only if the margin exceeds Imax and no fixed descriptor deviates.
            ' With KonFlag on, it additionally requires the chosen descriptor's current balance to
            ' be negative.
            If M > Imax And flag Then If Not KonFlag Or wsuk(X, Suk(X)) < 0 Then Suk(X) = z
            If flag = False Then Suk(Y) = ZWahl(Y)
            Exit Sub
        End If
        '--------------------------------------------------

        '--------------------------------------------------
        If OptSuk = 3 Then
            ' Mode 3 selects the same target as mode 1 but moves only one state number towards it
            ' per call. For example, Suk 2 with target 5 becomes 3.
            For C = 1 To DesZahl
                wMax = wsuk(C, Suk(C))
                z = Suk(C)
                If Not KonFlag Or wMax < 0 Then
                    For i = 1 To ZusZahl(C)
                        If wsuk(C, i) > wMax Then wMax = wsuk(C, i) : z = i
                    Next i
                End If
                If wMax <= wsuk(C, Suk(C)) + Imax Then z = Suk(C)
                If ZWahl(C) = 0 Or Not ForceFlag Then
                    If z > Suk(C) Then Suk(C) = Suk(C) + 1
                    If z < Suk(C) Then Suk(C) = Suk(C) - 1
                Else
                    Suk(C) = ZWahl(C)
                End If
            Next C
            Exit Sub
        End If
        '--------------------------------------------------

        If OptSuk = 4 Then
            ' Mode 4 walks the descriptors in order and stops changing anything after the first
            ' free descriptor whose state changes. Descriptors after it, including fixed ones, are
            ' left untouched in this call.
            flag = True
            For C = 1 To DesZahl
                If flag Then
                    wMax = wsuk(C, Suk(C))
                    z = Suk(C)
                    If Not KonFlag Or wMax < 0 Then
                        For i = 1 To ZusZahl(C)
                            If wsuk(C, i) > wMax Then wMax = wsuk(C, i) : z = i
                        Next i
                    End If
                    If wMax <= wsuk(C, Suk(C)) + Imax Then z = Suk(C)
                    If ZWahl(C) = 0 Or Not ForceFlag Then
                        If z <> Suk(C) Then flag = False
                        Suk(C) = z
                    Else
                        Suk(C) = ZWahl(C)
                    End If
                End If
            Next
            Exit Sub
        End If

        ' Mode 5 gathers the free descriptors that have some state beating the current balance by
        ' more than Imax. It picks one of them at random, then picks at random among that
        ' descriptor's states with the maximal balance.
        If OptSuk = 5 Then
            ' Zufällige Auswahl eine der in Frage kommenden Deskriptoren:
            wMax = 0
            For C = 1 To DesZahl
                flag = False
                For i = 1 To ZusZahl(C)
                    If wsuk(C, i) > wsuk(C, Suk(C)) + Imax And (ZWahl(C) = 0 Or Not ForceFlag) Then flag = True
                Next
                If flag Then
                    wMax = wMax + 1
                    ikr(wMax) = C
                End If
            Next C
            ' Int(wMax*Rnd()+1) yields 1 to wMax. For example, wMax = 3 and Rnd = 0.7 give
            ' Int(3.1) = 3.
            X = ikr(Int(wMax * Rnd() + 1))
            M = -10000
            For i = 1 To ZusZahl(X)
                ' M starts at -10000, so any balance above that becomes the maximum; all states
                ' equal to it are collected for the random choice.
                If wsuk(X, i) > M Then M = wsuk(X, i)
            Next i
            wMax = 0
            For i = 1 To ZusZahl(X)
                If wsuk(X, i) = M Then
                    wMax = wMax + 1
                    ikr(wMax) = i
                End If
            Next i
            Y = ikr(Int(wMax * Rnd() + 1))
            Suk(X) = Y
            Exit Sub
        End If

    End Sub

End Module
