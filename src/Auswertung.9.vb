' Reduces the current list of scenario strings, together with their parallel arrays, to a selected
' subset, chosen in one or more of three modes driven by module-level option flags.
' SelectionManager_smart first restores the working arrays from their 0-suffixed copies. It then
' builds a Hamming-style distance matrix and sorts the scenarios by total distance. Depending on
' the options, it grows a max-min diverse set from a seed pair, picks a fixed number of scenarios
' the same way, or drops redundant scenarios by level frequency. CumDis supplies the tie-breaking
' score and also writes the candidate into the caller's index array, since arrays are passed by
' reference even when declared ByVal. Each mode ends by compacting the kept rows to the front and
' setting SznZahl to the kept count.
Partial Module Auswertung

    Sub SelectionManager_smart()

        SznZahl = SznZahl0

        Dim haIdx() As Integer

        ' haIdx first records original positions through the sort; later it holds the chosen rows,
        ' in order of selection.
        ReDim haIdx(SznZahl)

        Dim haSum() As Integer
        Dim haKONik() As Integer
        Dim Vergl As Integer
        Dim Temp() As Integer

        Dim p As Integer

        Dim RelDis As Integer
        Dim MaxDis As Integer
        Dim MinDis As Integer
        Dim CurCumDis As Integer
        Dim MaxCumDis As Integer
        Dim MaxCumDis_Bin As Integer
        Dim MaxDisS As Integer
        Dim MaxDisI As Integer
        Dim MaxDisJ As Integer
        Dim PosResT As Integer
        Dim PosResMax As Integer

        Dim SznListS() As String
        Dim KOS() As Integer
        Dim NIKS() As Integer
        Dim WTS() As Integer
        Dim IdxSS(,) As Integer
        Dim SznTitelS() As String
        Dim gListS() As Double, TempG As Double
        Dim DisH(,) As Integer

        Dim tab(,) As Integer
        Dim tab2(,) As Integer

        Dim i As Integer
        Dim j As Integer
        Dim k As Integer
        Dim m As Integer
        Dim n As Integer

        Dim VgSw As Boolean
        Dim TempS As String

        ReDim haKONik(DesZahl)
        ReDim Temp(DesZahl)
        ReDim haSum(SznZahl)
        ReDim Dis(SznZahl, SznZahl)
        ReDim DisH(SznZahl, SznZahl)

        ' Restores every parallel array from its saved copy, so repeated runs start from the full
        ' list rather than from an earlier selection.
        For i = 1 To SznZahl

            SznList(i) = SznList0(i)  ' Fehler durch dynamische Design-Ergaenzung
            gList(i) = gList0(i)      ' Fehler durch dynamische Design-Ergaenzung

            KO(i) = KO0(i)
            NIK(i) = NIK0(i)
            WT(i) = W0(i)

            For j = 1 To AssCount
                IdxS(j, i) = IdxS0(j, i)
            Next j
            SznTitel(i) = SznTitel0(i)
        Next i

        If frmZusbest.Visible And FilterContext = 2 Then ExecFilter()  ' Neu Filtersetting 2 wenn ExecFilter(3) nicht für Neu OK war

        ' With fewer than three scenarios there is no pair plus third candidate to choose from, so
        ' the list is emptied and the routine stops.
        If SznZahl < 3 Then
            SznZahl = 0
            WriteProtokoll("")
            MsgBox(X_SelMan_Msg_3)
            Exit Sub
        End If
        ' Berechnung der Distanzmatrix
        For i = 1 To SznZahl - 1
            For j = i + 1 To SznZahl
                p = 0
                For k = 1 To DesZahl
                    ' Distance counts mismatching characters at the even positions 2, 4, ...,
                    ' 2*DesZahl only. For example, with DesZahl=2, strings "a1b2" and "a1b3"
                    ' differ at position 4 only, giving p=1.
                    If Mid(SznList(i), 2 * k, 1) <> Mid(SznList(j), 2 * k, 1) Then
                        p = p + 1
                    End If
                Next k
                DisH(i, j) = p
                DisH(j, i) = p
            Next j
        Next i
        ' haSum(i) is the row sum of DisH, i.e. how far scenario i is from all others in total.
        For i = 1 To SznZahl
            Vergl = 0
            For j = 1 To SznZahl
                Vergl = Vergl + DisH(i, j)
            Next j
            haSum(i) = Vergl
            haIdx(i) = i
        Next i
        ' Bubblesort
        Do
            ' Sorts by haSum descending, breaking ties by SznList ascending. Every parallel array
            ' is swapped in step so that row i still describes one scenario, and haIdx keeps the
            ' pre-sort position.
            VgSw = True
            For i = 1 To SznZahl - 1
                If haSum(i) < haSum(i + 1) Or (haSum(i) = haSum(i + 1) And SznList(i) > SznList(i + 1)) Then
                    TempS = SznList(i)
                    SznList(i) = SznList(i + 1)
                    SznList(i + 1) = TempS
                    Vergl = haSum(i)
                    haSum(i) = haSum(i + 1)
                    haSum(i + 1) = Vergl
                    Vergl = haIdx(i)
                    haIdx(i) = haIdx(i + 1)
                    haIdx(i + 1) = Vergl
                    Vergl = WT(i)               ' Beispiel 1.8.3 Design 1.8.3.
                    WT(i) = WT(i + 1)           ' Fehler, da WT nicht sortiert wurde ; Keine Fehler bei strat. Zufall
                    WT(i + 1) = Vergl           ' DieGewichtungen wurden nicht umsortiert.
                    TempG = gList(i)
                    gList(i) = gList(i + 1)
                    gList(i + 1) = TempG
                    Vergl = KO(i)
                    KO(i) = KO(i + 1)
                    KO(i + 1) = Vergl
                    Vergl = NIK(i)
                    NIK(i) = NIK(i + 1)
                    NIK(i + 1) = Vergl
                    For j = 1 To AssCount
                        Vergl = IdxS(j, i)
                        IdxS(j, i) = IdxS(j, i + 1)
                        IdxS(j, i + 1) = Vergl
                    Next j
                    TempS = SznTitel(i)
                    SznTitel(i) = SznTitel(i + 1)
                    SznTitel(i + 1) = TempS
                    VgSw = False
                End If
            Next i
        Loop Until VgSw
        ' Re-indexes the distance matrix into sorted order, so Dis(i, j) is the distance between
        ' the scenarios now at rows i and j.
        For i = 1 To SznZahl
            For j = 1 To SznZahl
                Dis(i, j) = DisH(haIdx(i), haIdx(j))
            Next j
        Next i
        If optSelManDiv Or optSelManNum Then
            ReDim SznListS(SznZahl)
            ReDim WTS(SznZahl)
            ReDim KOS(SznZahl)
            ReDim NIKS(SznZahl)
            ReDim IdxSS(AssCount, SznZahl)
            ReDim SznTitelS(SznZahl)
            ReDim gListS(SznZahl)
            ' *** 1. Bestimmung der MaxOpt - maximale Distanz - maximale Anzahl´ der MaxOpt-Paare ***
            ' Dann aus den möglichen Paaren eins auswählen
            RelDis = 0
            ' RelDis is the largest pairwise distance in the list.
            For i = 1 To SznZahl - 1
                For j = i + 1 To SznZahl
                    If Dis(i, j) > RelDis Then RelDis = Dis(i, j)
                Next j
            Next i
            MaxCumDis_Bin = 0
            For i = 1 To SznZahl - 1
                For j = i + 1 To SznZahl
                    ' Among all pairs at the maximal distance, the one whose CumDis over {i, j} is
                    ' largest becomes the seed. Strict > keeps the first such pair in scan order.
                    ' CumDis overwrites haIdx(2) as a side effect, which is why both seeds are
                    ' assigned afterwards.
                    If Dis(i, j) = RelDis Then
                        haIdx(1) = i
                        CurCumDis = CumDis(1, j, haIdx)
                        If CurCumDis > MaxCumDis_Bin Then
                            MaxCumDis_Bin = CurCumDis
                            MaxDisI = i
                            MaxDisJ = j
                        End If
                    End If
                Next j
            Next i
            haIdx(1) = MaxDisI
            haIdx(2) = MaxDisJ
        End If

        '   *** Construction of diverse set/subset ***
        If optSelManDiv Then
            ' A requested minimum diversity above the largest distance that exists cannot be met.
            ' It is lowered to RelDis and the form field is updated.
            If RelDis < SelManDiv Then
                SelManDiv = RelDis
                frmConSelMan.txtDiversity.Text = Str(SelManDiv)
                MsgBox(X_SelMan_Msg_2)
            End If
            PosResT = 2
            PosResMax = RelDis

            ' Greedy max-min step: for each candidate j, MinDis is its distance to the nearest
            ' already chosen row (0 for chosen rows themselves), and MaxDis is the largest such
            ' value. 1000 serves as the starting minimum.
            For i = 3 To SznZahl
                ' MaxDis is the largest of the possible dist. from current subset.
                MaxDis = 0
                For j = 1 To SznZahl '  currentC1 = 1 current.size
                    MinDis = 1000
                    ' MinDis is the smallest dist. from month j to current subset
                    For k = 1 To i - 1 '  current.size = k is dist from j to subset (last k dists)
                        If Dis(j, haIdx(k)) < MinDis Then MinDis = Dis(j, haIdx(k))
                    Next k
                    If MinDis > MaxDis Then MaxDis = MinDis
                Next j

                ' Then compute the cumulative distance for each maximally different object
                ' And select the one that maximizes the cumulative distance from subset
                MaxCumDis = -1
                For j = 1 To SznZahl '  currentC1 = 1 current.size
                    MinDis = 1000
                    For k = 1 To i - 1
                        If Dis(j, haIdx(k)) < MinDis Then MinDis = Dis(j, haIdx(k))
                    Next k
                    ' Only candidates that reach MaxDis compete. The one with the largest CumDis
                    ' to the current set wins, and the first one wins on ties.
                    If MinDis = MaxDis Then

                        ' CumDis writes j into haIdx(i). When the step is rejected, that slot lies
                        ' beyond PosResT and is ignored.
                        CurCumDis = CumDis(i - 1, j, haIdx)
                        If CurCumDis > MaxCumDis Then
                            MaxCumDis = CurCumDis
                            MaxDisS = j
                        End If
                    End If
                Next j
                ' Growth stops at the first step whose best nearest-neighbour distance falls below
                ' SelManDiv. PosResMax keeps the MaxDis of the last accepted step, and it is
                ' written back to SelManDiv.
                If MaxDis >= SelManDiv Then
                    haIdx(i) = MaxDisS
                    PosResT = i
                    PosResMax = MaxDis
                Else
                    Exit For
                End If
            Next i
            SelManDiv = PosResMax
            ' The copy goes through the S arrays because haIdx(i) may point at a row below i that
            ' a direct in-place copy would already have overwritten.
            For i = 1 To PosResT
                SznListS(i) = SznList(haIdx(i))
                KOS(i) = KO(haIdx(i))
                NIKS(i) = NIK(haIdx(i))
                WTS(i) = WT(haIdx(i))
                gListS(i) = gList(haIdx(i))
                For j = 1 To AssCount
                    IdxSS(j, i) = IdxS(j, haIdx(i))
                Next j
                SznTitelS(i) = SznTitel(haIdx(i))
            Next i
            For i = 1 To PosResT
                SznList(i) = SznListS(i)
                KO(i) = KOS(i)
                NIK(i) = NIKS(i)
                WT(i) = WTS(i)
                gList(i) = gListS(i)
                For j = 1 To AssCount
                    IdxS(j, i) = IdxSS(j, i)
                Next j
                SznTitel(i) = SznTitelS(i)
            Next i
            SznZahl = PosResT
        End If
        If optSelManNum Then
            ' The requested count is capped at the list size, and the form field is updated to
            ' match.
            If SznZahl < SelManNum Then
                MsgBox(X_SelMan_Msg_1)
                SelManNum = SznZahl
                frmConSelMan.txtNumber.Text = Str(SelManNum)
            End If
            If SelManNum > 2 Then
                ' Same max-min growth as the diversity mode, without a threshold: exactly
                ' SelManNum rows are chosen.
                For i = 3 To SelManNum
                    MaxDis = 0
                    For j = 1 To SznZahl '  currentC1 = 1 current.size
                        MinDis = 1000
                        ' MinDis is the smallest dist. from month j to current subset
                        For k = 1 To i - 1 '  current.size = k is dist from j to subset (last k dists)
                            If Dis(j, haIdx(k)) < MinDis Then MinDis = Dis(j, haIdx(k))
                        Next k
                        If MinDis > MaxDis Then MaxDis = MinDis
                    Next j

                    ' Then compute the cumulative distance for each maximally different object
                    ' And select the one that maximizes the cumulative distance from subset
                    MaxCumDis = -1
                    For j = 1 To SznZahl '  currentC1 = 1 current.size
                        MinDis = 1000
                        For k = 1 To i - 1
                            If Dis(j, haIdx(k)) < MinDis Then MinDis = Dis(j, haIdx(k))
                        Next k
                        If MinDis = MaxDis Then

                            CurCumDis = CumDis(i - 1, j, haIdx)
                            If CurCumDis > MaxCumDis Then
                                MaxCumDis = CurCumDis
                                MaxDisS = j
                            End If
                        End If
                    Next j
                    haIdx(i) = MaxDisS
                Next i
                ' SelManDiv reports the nearest-neighbour distance of the last added row, or the
                ' seed distance RelDis when only the seed pair is kept.
                SelManDiv = MaxDis
            Else
                SelManDiv = RelDis
            End If
            For i = 1 To SelManNum
                SznListS(i) = SznList(haIdx(i))
                KOS(i) = KO(haIdx(i))
                NIKS(i) = NIK(haIdx(i))
                WTS(i) = WT(haIdx(i))
                gListS(i) = gList(haIdx(i))
                For j = 1 To AssCount
                    IdxSS(j, i) = IdxS(j, haIdx(i))
                Next j
                SznTitelS(i) = SznTitel(haIdx(i))
            Next i
            For i = 1 To SelManNum
                SznList(i) = SznListS(i)
                KO(i) = KOS(i)
                NIK(i) = NIKS(i)
                WT(i) = WTS(i)
                gList(i) = gListS(i)
                For j = 1 To AssCount
                    IdxS(j, i) = IdxSS(j, i)
                Next j
                SznTitel(i) = SznTitelS(i)
            Next i
            SznZahl = SelManNum
        End If
        If optSelManRes Then
            ' tab(j, level) counts how many remaining scenarios have that level at design position
            ' j. tab2(i, j) holds the level of scenario i, read from the digit at position 2*j, so
            ' ZusZahlM must cover the highest digit.
            ReDim tab(DesZahl, ZusZahlM)
            ReDim tab2(SznZahl, DesZahl)
            ReDim SznListS(SznZahl)
            ReDim WTS(SznZahl)
            ReDim KOS(SznZahl)
            ReDim NIKS(SznZahl)
            ReDim IdxSS(AssCount, SznZahl)
            ReDim SznTitelS(SznZahl)
            ReDim gListS(SznZahl)
            ' *** Schreiben der Stufen aus SznList in tab2 und in tab ***
            For i = 1 To SznZahl
                For j = 1 To DesZahl
                    k = CInt(Val(Mid(SznList(i), 2 * j, 1)))
                    tab(j, k) = tab(j, k) + 1
                    tab2(i, j) = k
                Next j
                haIdx(i) = i
            Next i
            k = SznZahl
            m = 0
            ' Each pass finds the remaining scenario whose rarest level is most shared and, if
            ' even that level also occurs in another scenario, removes it. For example, with
            ' levels A(1,1), B(1,2) and C(2,2), B's counts are (2,2), so n=2 and B is dropped. A
            ' and C then both give (1,1), n=1, and the loop ends.
            Do
                ' *** Ermittlung der Sznauswahl mit maximalen Resonanzpotential in m ***
                n = 0
                For i = 0 To DesZahl
                    Temp(i) = 0
                Next i
                For j = 1 To k
                    For i = 1 To DesZahl
                        ' haKONik gets, for each position, how many remaining scenarios share this
                        ' scenario's level. Index 0 stays 0, so after the ascending sort the
                        ' counts occupy 1..DesZahl from rarest upward.
                        haKONik(i) = tab(i, tab2(j, i))
                    Next i
                    Array.Sort(haKONik)
                    i = 0
                    ' Compares the sorted counts with the best so far, in Temp, lexicographically.
                    ' The first differing index, or the last index, decides, and strictly greater
                    ' replaces the best, so earlier rows win ties.
                    Do
                        i = i + 1
                    Loop Until haKONik(i) <> Temp(i) Or i = DesZahl
                    If haKONik(i) > Temp(i) Then
                        m = j
                        Array.Copy(haKONik, Temp, DesZahl + 1)
                        n = haKONik(1)
                    End If
                Next j
                ' *** Ausschalten der beiden Antwortstufen im maximalen Potential ***
                If n > 1 Then
                    For i = 1 To DesZahl
                        tab(i, tab2(m, i)) = tab(i, tab2(m, i)) - 1
                    Next i
                    For j = m To k - 1
                        For i = 1 To DesZahl
                            tab2(j, i) = tab2(j + 1, i)
                        Next i
                        haIdx(j) = haIdx(j + 1)
                    Next j
                    k = k - 1
                End If
            Loop Until n = 1
            For i = 1 To k
                SznListS(i) = SznList(haIdx(i))
                KOS(i) = KO(haIdx(i))
                NIKS(i) = NIK(haIdx(i))
                WTS(i) = WT(haIdx(i))
                gListS(i) = gList(haIdx(i))
                For j = 1 To AssCount
                    IdxSS(j, i) = IdxS(j, haIdx(i))
                Next j
                SznTitelS(i) = SznTitel(haIdx(i))
            Next i
            For i = 1 To k
                SznList(i) = SznListS(i)
                KO(i) = KOS(i)
                NIK(i) = NIKS(i)
                WT(i) = WTS(i)
                gList(i) = gListS(i)
                For j = 1 To AssCount
                    IdxS(j, i) = IdxSS(j, i)
                Next j
                SznTitel(i) = SznTitelS(i)
            Next i
            SznZahl = k
        End If
        WriteProtokoll("")  ' Eintrag in Protokoll
    End Sub


    ''' <summary>
    ''' Returns the summed distance from every row outside the set S(1..N)+q to every member of that
    ''' set. For example, with SznZahl=4, S=(1,2) and q=3, the result is Dis(4,1)+Dis(4,2)+Dis(4,3).
    ''' </summary>
    Function CumDis(ByVal N As Integer, ByVal q As Integer, ByVal S() As Integer) As Integer
        'Rückgabe der kummulierten Distanzen
        ' *** Bilden der binären Arrays ***
        Dim i As Integer
        Dim j As Integer
        Dim b1(SznZahl) As Boolean
        ' N is a local copy, but S refers to the caller's array, so S(N+1)=q is visible to the
        ' caller.
        N = N + 1
        S(N) = q
        For i = 1 To N
            b1(S(i)) = True
        Next i
        ' *** Ermittlung des cummulierten Distanzwertes für die Teilmenge ***
        CumDis = 0
        ' Rows marked in b1 are members and contribute nothing. Only outside rows add their
        ' distance to each member.
        For i = 1 To SznZahl
            If Not (b1(i)) Then
                For j = 1 To N
                    CumDis = CumDis + Dis(i, S(j))
                Next j
            End If
        Next i
    End Function

End Module
