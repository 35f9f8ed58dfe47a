' Enumerates or samples start states of all descriptors, runs each through Sukzession until a
' state repeats, and collects the point attractors reached, counting how often each is hit. Each
' new attractor gets an impact total (WT), a consistency margin (KO), a count of descriptors that
' would prefer another state (NIK) and one summed index per assessment (IdxS). These values live
' in parallel arrays indexed by attractor number, are optionally bubble-sorted together, and are
' then copied into the *0 arrays with SznZahl0. Display forms are closed first, and a message
' reports when no attractor qualified.
Partial Module Auswertung
    Public Sub StatAttraktoren()
        '*************************************************************************************
        '  Statistische Untersuchung von Rückkopplungszyklen
        '  Attraktoren werden gespeichert, bei Wiederholung wird der Häufigkeitszähler
        '  hochgesetzt
        '*************************************************************************************
        Dim Zyklus(200) As String
        ' ZSchritt holds the current start state, one position per descriptor starting at 1, while
        ' ZFertig holds the state as Sukzession transforms it; descriptor indices above 199 do not
        ' fit.
        Dim ZSchritt(199) As Integer
        Dim ZFertig(199) As Integer
        Dim IstImSys(199) As Boolean

        ' The result arrays share the index range 1 to 10000, the attractor capacity enforced
        ' later by the SznZahl = 10000 check.
        ReDim gList(10000)
        ReDim SznList(10000)
        ReDim SznTitel(10000)

        ReDim WT(10000)
        ReDim KO(10000)
        ReDim NIK(10000)
        ' IdxS holds one row per assessment (1 to AssCount) and one column per attractor.
        ReDim IdxS(AssCount, 10000)
        '----------------------------------------------------------------------------------------------------
        'Falls wenn eben nicht abgewählte Informationen noch angezeigt werden 
        If frmZusbest.Visible And (FilterContext = 2) Then frmZusbest.Close()
        If frmAusgabe.Visible Then frmAusgabe.Close()
        If frmTableau.Visible Then frmTableau.Close()
        If frmKomment.Visible Then frmKomment.Close()
        If frmImpDiag.Visible Then frmImpDiag.Close()
        '----------------------------------------------------------------------------------------------------
        frmProgress.Show()

        '  Laufindex  -----------------------------------------------------------------------------------
        '  Die Abfolge des Zyklus wird wie in einem Garnspinngerät aufgefasst. Jede Einzelbewegung der
        '  Variablen entspricht dem Umspinnen der Spule. Die Umlaufzähler wandern von der Position von 
        '  ZSchritt von der ersten bis zur letzten Position der Variablen. Beim nächsten Umlauf der ersten
        '  Variable erfolgt der Vorlauf um eins der zweiten Position. Nach Ausschöpfung dieser Möglichkeit
        '  geht diese wieder auf den Wert 1 und der Schritt der dritten Ebene wird um eins erhöht.
        '  Die Zyklusdurchläufe sind abgeschlossen, wenn die letztmögliche Kombination erreicht wird.
        '----------------------------------------------------------------------------------------------------

        Dim NewFlag, SwapFlag, Ausblend, NikFlag As Boolean
        Dim I, J, K, L, M, IL1, S, T, P, IP As Long
        Dim ZListG As String
        Dim PTotal As Single
        Dim LogProduct As Single
        ' The sum of natural logarithms equals the log of the number of start combinations a full
        ' enumeration would visit, so testing it stops the Long multiplication into P from running
        ' when that product exceeds e^43.668.
        LogProduct = 0
        For I = 1 To DesZahl
            LogProduct = LogProduct + Math.Log(ZusZahl(I))
        Next
        If (Solver = True) And (LogProduct > 43.668) Then
            '---------------------------------------------------------------------------
            frmProgress.Close()
            MsgBox(X_Overflow, MsgBoxStyle.OkOnly)
            Exit Sub
        End If

        '---------------------------------------------------------------------------
        If Solver = True Then
            ' P is the number of start states to process: the product of all state counts when
            ' enumerating (ZusZahl 3 and 2 gives 6), otherwise the Monte Carlo sample size.
            P = 1
            For I = 1 To DesZahl
                P = P * ZusZahl(I)
            Next
        Else
            P = N_MonteCarlo
        End If
        PTotal = 100 / P


        '
        '-----------------------------------------------------------------------------------------------------------------------
        '*   Es wird festgestellt, ob ein Deskriptor Einflüsse erhält
        '-----------------------------------------------------------------------------------------------------------------------
        For I = 1 To DesZahl
            ' A descriptor counts as influenced if any state of any descriptor, itself included,
            ' has a nonzero CIM entry towards any of its states.
            IstImSys(I) = False
            For J = 1 To DesZahl
                For K = 1 To ZusZahl(I)
                    For L = 1 To ZusZahl(J)
                        If CIM(J, L, I, K) <> 0 Then IstImSys(I) = True
                    Next
                Next
            Next
        Next
        '
        '-----------------------------------------------------------------------------------------------------------------------
        '*   Zähler für Attraktoren
        '-----------------------------------------------------------------------------------------------------------------------
        '
        If OptWeight = 3 Then gList(0) = 2
        ' Each frequency counter starts at 1 so the hit that registers an attractor is already
        ' counted; later repeat hits add 1.
        For I = 1 To 10000
            gList(I) = 1 'für jeden aufgefundenen Attraktor wird der Wert nachfolgend hochgesetzt
        Next

        SznZahl = 0

        '*   Zunächst Zyklusdurchlauf präparieren, alle Variablen auf Position 1
        '
        For J = 1 To DesZahl
            ZSchritt(J) = 1
        Next
        IP = 10000
        ' Position 1 starts at 0 because the loop increments before use, so the first start state
        ' processed is 1,1,...,1.
        ZSchritt(1) = 0

        For I = 1 To P
            ' Every 10000 start states the UI is refreshed, the progress bar updated and a
            ' requested break honoured by leaving the routine at once.
            If I Mod IP = 0 Then
                Application.DoEvents()
                frmProgress.pgbAuswertung.Value = Int(PTotal * I)
                If BreakFlag = True Then Exit Sub
            End If

            '**************************************************
            If Solver = True Then
                '
                '* Position 1 um eins weiterrücken
                '* und bei Überschreitung der Maximalposition die nächste Position um 1 anheben
                '* Inkrementierung für die Folgepositionen änlich wie beim Zählen
                '
                ZSchritt(1) = ZSchritt(1) + 1
                '
                For J = 1 To DesZahl - 1
                    ' Odometer carry: with ZusZahl (2, 3) the starts run (1,1), (2,1), (1,2),
                    ' (2,2), (1,3), (2,3). The last position is never carried, because exactly P
                    ' steps end on the last combination.
                    If ZSchritt(J) > ZusZahl(J) Then
                        ZSchritt(J) = 1
                        ZSchritt(J + 1) = ZSchritt(J + 1) + 1
                    End If
                Next J
            Else
                '
                '* Zufällige Auswahl der Teilschritte unter Gleichverteilung
                '
                For J = 1 To DesZahl
                    ' Rnd returns values in [0,1), so this yields 1 to ZusZahl(J) with equal
                    ' chance; the clamp keeps the index in range regardless.
                    ZSchritt(J) = Int(ZusZahl(J) * Rnd() + 1)
                    If ZSchritt(J) > ZusZahl(J) Then ZSchritt(J) = ZusZahl(J)
                Next
            End If
            '
            '*   Ein Durchlauf des Zyklus von Zufallswert oder Startstufe
            '
            For J = 1 To DesZahl
                ' The start state is copied so that ZSchritt keeps the odometer position while
                ' ZFertig is transformed.
                ZFertig(J) = ZSchritt(J)
            Next

            ' Zyklus(1) holds the start state as a string; Str puts a leading space before each
            ' non-negative number, which separates the values, e.g. states 1 and 3 give " 1 3".
            IL1 = 1
            Zyklus(1) = ""
            For J = 1 To DesZahl
                Zyklus(1) = Zyklus(1) + Str(ZFertig(J))
            Next

            ' The loop runs until a state repeats one stored after the start state, or until 99
            ' states are stored; a start that is itself a fixed point is caught one step later, at
            ' J = 2.
            Do
                IL1 = IL1 + 1
                For J = 1 To DesZahl
                    ' Sukzession reads and writes the shared Suk array, so the state is passed in
                    ' through it and read back after the call.
                    Suk(J) = ZFertig(J)
                Next J
                Sukzession()
                For J = 1 To DesZahl
                    ZFertig(J) = Suk(J)
                Next J
                Zyklus(IL1) = ""
                For J = 1 To DesZahl
                    Zyklus(IL1) = Zyklus(IL1) + Str(ZFertig(J))
                Next J

                'Prüfen, ob der Zustand bereits vorher aufgetreten ist
                J = IL1 - 1
                ' The new state is compared backwards with earlier entries down to index 2; J
                ' stops at the match or at 1.
                Do While (Zyklus(J) <> Zyklus(IL1)) And (J > 1)
                    J = J - 1
                Loop
            Loop While J = 1 And IL1 < 100

            ' Ausblend stays True only if each descriptor with a preset state ZWahl(K) > 0 ends in
            ' exactly that state.
            Ausblend = True
            '*   Kontrolle, ob in vorgegebenem Zwang 
            For K = 1 To DesZahl
                If (ZWahl(K) > 0) And (ZWahl(K) <> ZFertig(K)) Then Ausblend = False
            Next
            '----------------------------------------------------------------------------
            If (IL1 - J = 1) And Ausblend Then 'sicherstellen, daß Zyklusbedingungen erfüllt sind
                ' Only a fixed point, where the last state equals the one just before it (IL1 - J
                ' = 1), is recorded; longer cycles and runs that reach the cap without a repeat
                ' are skipped.
                NewFlag = False
                ' The first attractor is stored without a duplicate search; its metrics are
                ' computed exactly as in the NewFlag branch below.
                If SznZahl = 0 Then
                    SznZahl = 1
                    SznList(SznZahl) = Zyklus(J)
                    ' WT sums the impact of each descriptor's final state on each descriptor's
                    ' final state, leaving out targets fixed by ZWahl when ForceFlag is set.
                    WT(SznZahl) = 0
                    For K = 1 To DesZahl
                        For L = 1 To DesZahl
                            If (ZWahl(L) = 0) Or (ForceFlag = False) Then WT(SznZahl) = WT(SznZahl) + CIM(K, ZFertig(K), L, ZFertig(L))
                        Next
                    Next

                    ' KO is the smallest margin, over influenced non-fixed descriptors, between
                    ' the impact sum on the current state and the best sum on any other state.
                    ' Example: current 5, best alternative 3 gives 2. A negative KO means some
                    ' descriptor would prefer another state, and a descriptor with one state
                    ' yields 10000 plus its current sum.
                    KO(SznZahl) = 10000
                    For K = 1 To DesZahl
                        If (IstImSys(K) = True) And ((ZWahl(K) = 0) Or (ForceFlag = False)) Then
                            S = -10000
                            For L = 1 To ZusZahl(K)
                                T = 0
                                For M = 1 To DesZahl
                                    T = T + CIM(M, ZFertig(M), K, L)
                                Next
                                If (L <> ZFertig(K)) And (T > S) Then S = T
                            Next
                            S = -S
                            For M = 1 To DesZahl
                                S = S + CIM(M, ZFertig(M), K, ZFertig(K))
                            Next
                            If (KO(SznZahl) > S) Then KO(SznZahl) = S
                        End If
                    Next

                    ' NIK counts non-fixed descriptors for which some state draws a higher impact
                    ' sum than the current one; zero means no descriptor would prefer a change.
                    NIK(SznZahl) = 0
                    For K = 1 To DesZahl
                        S = 0
                        For M = 1 To DesZahl
                            S = S + CIM(M, ZFertig(M), K, ZFertig(K))
                        Next
                        NikFlag = False
                        For L = 1 To ZusZahl(K)
                            T = 0
                            For M = 1 To DesZahl
                                T = T + CIM(M, ZFertig(M), K, L)
                            Next
                            If T > S Then NikFlag = True
                        Next
                        If (NikFlag = True) And ((ZWahl(K) = 0) Or (ForceFlag = False)) Then NIK(SznZahl) = NIK(SznZahl) + 1
                    Next

                    ' Each assessment index is the sum of ZusAss over the final state of every
                    ' descriptor, converted to Integer.
                    If AssCount > 0 Then
                        For L = 1 To AssCount
                            K = 0
                            For M = 1 To DesZahl
                                K = K + ZusAss(L, M, ZFertig(M))
                            Next
                            IdxS(L, SznZahl) = CInt(K)
                        Next
                    End If

                Else
                    'Check, ob die Kombination schon registriert wurde und hochzählen
                    NewFlag = True
                    For K = 1 To SznZahl
                        If SznList(K) = Zyklus(IL1) Then
                            NewFlag = False
                            gList(K) = gList(K) + 1
                        End If
                    Next

                End If
                ' At capacity new attractors are dropped, while known ones are still counted.
                If (SznZahl = 10000) Then NewFlag = False 'Kapazität erreicht
                If (NewFlag) Then
                    SznZahl = SznZahl + 1
                    SznList(SznZahl) = Zyklus(J)
                    WT(SznZahl) = 0
                    For K = 1 To DesZahl
                        For L = 1 To DesZahl
                            If (ZWahl(L) = 0) Or (ForceFlag = False) Then WT(SznZahl) = WT(SznZahl) + CIM(K, ZFertig(K), L, ZFertig(L))
                        Next
                    Next

                    KO(SznZahl) = 10000
                    For K = 1 To DesZahl
                        If (IstImSys(K) = True) And ((ZWahl(K) = 0) Or (ForceFlag = False)) Then
                            S = -10000
                            For L = 1 To ZusZahl(K)
                                T = 0
                                For M = 1 To DesZahl
                                    T = T + CIM(M, ZFertig(M), K, L)
                                Next
                                If (L <> ZFertig(K)) And (T > S) Then S = T
                            Next
                            S = -S
                            For M = 1 To DesZahl
                                S = S + CIM(M, ZFertig(M), K, ZFertig(K))
                            Next
                            If (KO(SznZahl) > S) Then KO(SznZahl) = S
                        End If

                    Next

                    NIK(SznZahl) = 0
                    For K = 1 To DesZahl
                        S = 0
                        For M = 1 To DesZahl
                            S = S + CIM(M, ZFertig(M), K, ZFertig(K))
                        Next
                        NikFlag = False
                        For L = 1 To ZusZahl(K)
                            T = 0
                            For M = 1 To DesZahl
                                T = T + CIM(M, ZFertig(M), K, L)
                            Next
                            If T > S Then NikFlag = True
                        Next
                        If (NikFlag = True) And ((ZWahl(K) = 0) Or (ForceFlag = False)) Then NIK(SznZahl) = NIK(SznZahl) + 1
                    Next

                    If AssCount > 0 Then
                        For L = 1 To AssCount
                            K = 0
                            For M = 1 To DesZahl
                                K = K + ZusAss(L, M, ZFertig(M))
                            Next
                            IdxS(L, SznZahl) = CInt(K)
                        Next
                    End If

                End If

            End If
        Next I

        If OptWeight = 2 Then Raumgewichte()

        ' PunktSumme is the sum of absolute values of all CIM entries over every pair of
        ' descriptor states.
        PunktSumme = 0
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    For L = 1 To ZusZahl(K)
                        PunktSumme = PunktSumme + Math.Abs(CIM(I, J, K, L))
                    Next
                Next
            Next
        Next

        '-----------------------------------------------------------------------------------------
        'Korrekte Sortierung vorsehen
        '------------------------------------------------------------------------------------------
        If (OptSort1 = False) And (SznZahl > 1) Then
            ' Bubble sort: NewFlag is reused to mean no swap in a pass, so passes repeat until one
            ' makes none. A pair swaps when any enabled option finds it out of order: state
            ' string, NIK and the chosen assessment sort ascending, frequency, KO and WT
            ' descending.
            Do
                'Bubble sort
                NewFlag = True
                For I = 1 To SznZahl - 1
                    SwapFlag = False

                    If (OptSort2 = True) And (SznList(I) > SznList(I + 1)) Then SwapFlag = True 'Sortierung alphabetisch
                    If (OptSort3 = True) And (gList(I) < gList(I + 1)) Then SwapFlag = True 'Häufigkeit
                    If (OptSort4 = True) And (KO(I) < KO(I + 1)) Then SwapFlag = True 'Konsistenz-Optimum
                    If (OptSort5 = True) And (WT(I) < WT(I + 1)) Then SwapFlag = True 'WirkungsTotale
                    If (OptSort6 = True) And (NIK(I) > NIK(I + 1)) Then SwapFlag = True 'Nicht-Idempotenz
                    If (OptSort7 = True) Then If (IdxS(AssSort, I) > IdxS(AssSort, I + 1)) Then SwapFlag = True 'Beliebiger Idexwert

                    If (SwapFlag = True) Then
                        ' The per-attractor arrays are swapped together so that an index keeps
                        ' describing one attractor.
                        ZListG = SznList(I)
                        SznList(I) = SznList(I + 1)
                        SznList(I + 1) = ZListG
                        K = gList(I)
                        gList(I) = gList(I + 1)
                        gList(I + 1) = K
                        K = WT(I)
                        WT(I) = WT(I + 1)
                        WT(I + 1) = K
                        K = KO(I)
                        KO(I) = KO(I + 1)
                        KO(I + 1) = K
                        K = NIK(I)
                        NIK(I) = NIK(I + 1)
                        NIK(I + 1) = K
                        For L = 1 To AssCount
                            K = IdxS(L, I)
                            IdxS(L, I) = IdxS(L, I + 1)
                            IdxS(L, I + 1) = K
                        Next
                        NewFlag = False
                    End If
                Next I
            Loop While (NewFlag = False)
        End If
        '
        '-----------------------------------------------------------------------------------------
        ReDim SznList0(SznZahl)
        ' The *0 arrays receive a copy sized exactly SznZahl, with SznZahl0 holding the count,
        ' apart from the working arrays that the next run redimensions.
        ReDim gList0(SznZahl)
        ReDim KO0(SznZahl)
        ReDim NIK0(SznZahl)
        ReDim W0(SznZahl)
        ReDim IdxS0(AssCount, SznZahl)
        ReDim SznTitel0(SznZahl)

        SznZahl0 = SznZahl
        For I = 1 To SznZahl
            SznList0(I) = SznList(I)
            gList0(I) = gList(I)
            KO0(I) = KO(I)
            NIK0(I) = NIK(I)
            W0(I) = WT(I)
            For IL1 = 1 To AssCount
                IdxS0(IL1, I) = IdxS(IL1, I)
            Next
            SznTitel0(I) = SznTitel(I)

        Next


        frmProgress.Close()
        WriteProtokoll("")
        '----------------------------------------------------------
        If SznZahl = 0 Then
            ' When no attractor qualified, the output form is closed unless a protocol is
            ' requested, and the message includes Imax.
            If ProtFlag = False Then frmSAusgabe.Close()

            MsgBox(X_frmSAusgabe_Proto13a + Str(Imax) +
                   X_frmSAusgabe_Proto13b, MsgBoxStyle.OkOnly)
        Else
            Exit Sub
        End If
    End Sub
End Module
