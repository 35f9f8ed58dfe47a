' Enumerates every combination of one state per descriptor, keeps those that pass the consistency
' test built on the CIM impact values, and scores each kept scenario. StatAttraktoren_oS fills the
' shared, 1-based parallel lists SznList, gList, WT, KO, NIK and IdxS, optionally sorts them, and
' snapshots them into the arrays ending in 0. ProfilAna reads the scenario list left by an earlier
' run as its baseline. It then patches CIM one target state at a time, reruns Warp(0) and compares
' the resulting state shares with the baseline. Both routines drive frmProgress and leave results
' in module-level arrays for the forms to show.
Option Strict Off
Option Explicit On
Partial Module Auswertung

    Public Sub StatAttraktoren_oS()
        'Gibt einen Überblick über alle möglichen Szenarien

        Dim Ss(200) As String
        Dim IM, K3, L, M As Integer, C() As Integer, E(,) As Integer, J() As Integer
        Dim F(,) As Integer, G As Integer, H(199) As Boolean
        Dim Fe, Fehler, Fp, Fi As Boolean, A As Long
        Dim B, D, K1, K2, N, N1, N2, N3, NF, PR, R, S As Long, kk As String
        Dim A0, Akt, Q As Single, KA As Long, KF As Single
        Dim KM As Boolean

        IM = Integer.MaxValue

        A = 10000
        ' The per-scenario lists start with room for 10000 entries and grow by doubling further
        ' down; index 0 is never filled.
        ReDim gList(A), SznList(A), SznTitel(A), WT(A), KO(A), NIK(A)
        ReDim IdxS(AssCount, A)

        'Formulare zum Anzeigen und Überschreiben bereitstellen
        If frmZusbest.Visible And FilterContext = 2 Then frmZusbest.Close()
        If frmAusgabe.Visible = True Then frmAusgabe.Close()
        If frmTableau.Visible = True Then frmTableau.Close()
        If frmKomment.Visible = True Then frmKomment.Close()
        If frmImpDiag.Visible = True Then frmImpDiag.Close()

        frmProgress.Show()

        ' H(D) stays True only when no state of any descriptor has a nonzero CIM entry onto any
        ' state of D; such descriptors are skipped in the consistency test unless ZWahl pins them.
        For D = 1 To DesZahl
            H(D) = True
            For K1 = 1 To DesZahl
                For K2 = 1 To ZusZahl(K1)
                    For N2 = 1 To ZusZahl(D)
                        If CIM(K1, K2, D, N2) <> 0 Then H(D) = False
                    Next N2
                Next K2
            Next K1
        Next D

        'Überlauf in der Rechtsvariable abfangen...
        KF = 0
        ' The sum of logarithms equals the log of the product KA formed below, so an oversized
        ' combination count is caught before that Long multiplication runs.
        For D = 1 To DesZahl
            KF = KF + Math.Log(ZusZahl(D))
        Next D

        If Solver = True And KF > 43.668 Then
            frmProgress.Close()
            MsgBox(X_Overflow)
            Exit Sub
        End If

        'Skalierung für den Progressbar
        KA = 1
        For D = 1 To DesZahl
            KA = KA * ZusZahl(D)
        Next D
        ' With KA combinations the bar moves Akt percent per combination; it is only refreshed
        ' every R = 10000 iterations.
        Akt = CSng(100 / KA)

        'Dynamische Array-Dimensionierung
        ReDim C(DesZahl)
        ReDim E(DesZahl, DesZahl)
        ReDim J(ZusZahlM)
        ReDim F(DesZahl, ZusZahlM)

        For D = 1 To DesZahl
            C(D) = 1
        Next D
        ' C works as an odometer whose first digit starts at 0, so the first increment in the loop
        ' yields (1,1,...,1).
        C(1) = 0

        SznZahl = 0

        ' F(K1,K2) is the impact balance of state K2 of descriptor K1: the sum over all source
        ' descriptors of CIM from their currently counted state. It starts with every source in
        ' state 1, matching E filled with 1 below.
        For K1 = 1 To DesZahl
            For K2 = 1 To ZusZahl(K1)
                F(K1, K2) = 0
                For N2 = 1 To DesZahl
                    F(K1, K2) = F(K1, K2) + CIM(N2, 1, K1, K2)
                Next N2
            Next K2
        Next K1
        'Haupteinzweigmatrix reinitialisieren
        For K1 = 1 To DesZahl
            For K2 = 1 To DesZahl
                E(K1, K2) = 1
            Next K2
        Next K1

        R = 10000
        For B = 1 To KA
            If (B Mod R = 0) Then
                Application.DoEvents()
                frmProgress.pgbAuswertung.Value = Int(Akt * B)
                If BreakFlag Then Exit Sub
            End If

            ' Carry step, e.g. ZusZahl = (2,3): B=1 gives C=(1,1), B=2 gives (2,1), B=3 overflows
            ' C(1) to 3 and carries to (1,2). After KA steps every combination has occurred once,
            ' so the last digit never needs a carry.
            C(1) = C(1) + 1
            For D = 1 To DesZahl - 1
                If C(D) > ZusZahl(D) Then
                    C(D) = 1
                    C(D + 1) = C(D + 1) + 1
                End If
            Next D

            Fe = True


            For K1 = 1 To DesZahl

                ' Descriptors without incoming impacts and without a pinned state cannot fail the
                ' test and are not updated.
                If H(K1) = False Or ZWahl(K1) <> 0 Then
                    For D = 1 To DesZahl
                        ' E(D,K1) records which state of D is currently summed into column K1 of
                        ' F, so only changed sources are swapped out and in. Because E stays
                        ' exact, a column skipped by the early Exit For is brought up to date
                        ' correctly on a later combination.
                        If E(D, K1) <> C(D) Then
                            For K2 = 1 To ZusZahl(K1)
                                F(K1, K2) = F(K1, K2) - CIM(D, E(D, K1), K1, K2) + CIM(D, C(D), K1, K2)
                            Next K2
                            E(D, K1) = C(D)
                        End If
                    Next D
                    Fp = False
                    ' With KonFlag the chosen state only needs a non-negative balance; otherwise
                    ' no other state may exceed its balance by more than Imax.
                    If KonFlag Then
                        If F(K1, C(K1)) < 0 Then Fp = True
                    Else
                        For K2 = 1 To ZusZahl(K1)
                            If F(K1, K2) > F(K1, C(K1)) + Imax Then Fp = True
                        Next K2
                    End If

                    ' A positive ZWahl pins the descriptor: with ForceFlag the pinned state is
                    ' accepted whatever its balance and any other state is rejected; without
                    ' ForceFlag the pin is an extra condition on top of the balance test.
                    If ZWahl(K1) > 0 Then
                        If ForceFlag Then
                            If C(K1) = ZWahl(K1) Then Fp = False Else Fp = True
                        Else
                            If C(K1) <> ZWahl(K1) Then Fp = True
                        End If
                    End If

                    If Fp Then
                        Fe = False
                        Exit For
                    End If
                End If
            Next K1

            If Fe Then
                'In Szenarioliste eintragen
                SznZahl = SznZahl + 1
                ' Str adds a leading space to each non-negative number, so states 2,1,3 give " 2 1
                ' 3" and the state of descriptor K sits at character 2K, which ProfilAna relies
                ' on.
                SznList(SznZahl) = ""
                For D = 1 To DesZahl
                    SznList(SznZahl) = SznList(SznZahl) & Str(C(D))
                Next D
                gList(SznZahl) = 0

                'KO- und NIK-Zahl bestimmen
                KO(SznZahl) = IM
                ' KO is the smallest margin, over the counted descriptors, between the chosen
                ' state's balance and the best other state's balance. For example, balances 5 for
                ' the chosen state and 3 and 1 for the others give 2.
                For K1 = 1 To DesZahl
                    If H(K1) = False And (ZWahl(K1) = 0 Or ForceFlag = False) Then
                        N3 = -IM
                        For K2 = 1 To ZusZahl(K1)
                            N = 0
                            For D = 1 To DesZahl
                                N = N + CIM(D, C(D), K1, K2)
                            Next D
                            If K2 <> C(K1) And N > N3 Then N3 = N
                        Next K2
                        N3 = -N3
                        For D = 1 To DesZahl
                            N3 = N3 + CIM(D, C(D), K1, C(K1))
                        Next D
                        If KO(SznZahl) > N3 Then KO(SznZahl) = CInt(N3)
                    End If
                Next K1
                ' WT totals the impacts between the chosen states of all descriptor pairs, leaving
                ' out target descriptors that are force-pinned.
                WT(SznZahl) = 0
                For K1 = 1 To DesZahl
                    For D = 1 To DesZahl
                        If ZWahl(D) = 0 Or ForceFlag = False Then WT(SznZahl) = WT(SznZahl) + CIM(K1, C(K1), D, C(D))
                    Next D
                Next K1

                NIK(SznZahl) = 0
                ' NIK counts descriptors where some state has a strictly higher balance than the
                ' chosen one; force-pinned descriptors are not counted.
                For K1 = 1 To DesZahl
                    N3 = 0
                    For D = 1 To DesZahl
                        N3 = N3 + CIM(D, C(D), K1, C(K1))
                    Next D
                    KM = False
                    For K2 = 1 To ZusZahl(K1)
                        N = 0
                        For D = 1 To DesZahl
                            N = N + CIM(D, C(D), K1, K2)
                        Next D
                        If N > N3 Then KM = True
                    Next K2
                    If KM And (ZWahl(K1) = 0 Or ForceFlag = False) Then NIK(SznZahl) = NIK(SznZahl) + 1
                Next K1

                'Assessmentwerte bestimmen
                If AssCount > 0 Then
                    ' Each assessment value is the sum of ZusAss over the chosen states, stored
                    ' per assessment and scenario.
                    For K1 = 1 To AssCount
                        NF = 0
                        For D = 1 To DesZahl
                            NF = NF + ZusAss(K1, D, C(D))
                        Next D
                        IdxS(K1, SznZahl) = NF
                    Next K1
                End If

                'Listengröße prüfen und begrenzen
                If SznZahl = A Then
                    If SznZahl > 1000000 Then
                        MsgBox("Number of scenarios exceeds limit. Evaluation aborted.")
                        Exit Sub
                    Else
                        A = 2 * A
                    End If

                    ReDim Preserve gList(A), SznList(A), SznTitel(A), WT(A), KO(A), NIK(A)
                    ReDim Preserve IdxS(AssCount, A)
                End If
            End If
        Next B

        'Test, ob Strukturbeziehungen erzeugt wurden...
        PunktSumme = 0
        ' PunktSumme becomes the sum of absolute values of all CIM entries over the valid state
        ' ranges.
        For K1 = 1 To DesZahl
            For K2 = 1 To ZusZahl(K1)
                For N1 = 1 To DesZahl
                    For N2 = 1 To ZusZahl(N1)
                        PunktSumme = PunktSumme + Math.Abs(CIM(K1, K2, N1, N2))
                    Next N2
                Next N1
            Next K2
        Next K1

        If OptWeight = 2 And SznZahl > 0 Then Raumgewichte()

        'Szenarioliste sortieren
        If OptSort1 = False And SznZahl > 1 Then
            ' Bubble sort, repeated until a full pass makes no swap. Each swap moves all parallel
            ' lists together so one index keeps describing one scenario. SznList and NIK sort
            ' ascending, gList, KO and WT descending, and IdxS ascending on assessment AssSort.
            Do
                Fi = True
                For D = 1 To SznZahl - 1
                    Fe = False
                    If OptSort2 And SznList(D) > SznList(D + 1) Then Fe = True
                    If OptSort3 And gList(D) < gList(D + 1) Then Fe = True
                    If OptSort4 And KO(D) < KO(D + 1) Then Fe = True
                    If OptSort5 And WT(D) < WT(D + 1) Then Fe = True
                    If OptSort6 And NIK(D) > NIK(D + 1) Then Fe = True
                    If OptSort7 Then
                        If IdxS(AssSort, D) > IdxS(AssSort, D + 1) Then Fe = True
                    End If

                    If Fe Then
                        kk = SznList(D)
                        SznList(D) = SznList(D + 1)
                        SznList(D + 1) = kk
                        S = gList(D)
                        gList(D) = gList(D + 1)
                        gList(D + 1) = S
                        S = WT(D)
                        WT(D) = WT(D + 1)
                        WT(D + 1) = S
                        S = KO(D)
                        KO(D) = KO(D + 1)
                        KO(D + 1) = S
                        S = NIK(D)
                        NIK(D) = NIK(D + 1)
                        NIK(D + 1) = S
                        For G = 1 To AssCount
                            S = IdxS(G, D)
                            IdxS(G, D) = IdxS(G, D + 1)
                            IdxS(G, D + 1) = S
                        Next G
                        Fi = False
                    End If
                Next D
            Loop Until Fi
        End If

        ' The sorted results are copied into the arrays ending in 0, which keep this result set
        ' unchanged when later runs overwrite the working lists.
        ReDim SznList0(SznZahl), gList0(SznZahl), KO0(SznZahl), NIK0(SznZahl), W0(SznZahl)
        ReDim IdxS0(AssCount, SznZahl), SznTitel0(SznZahl)
        SznZahl0 = SznZahl
        For D = 1 To SznZahl
            SznList0(D) = SznList(D)
            gList0(D) = gList(D)
            KO0(D) = KO(D)
            NIK0(D) = NIK(D)
            W0(D) = WT(D)
            For G = 1 To AssCount
                IdxS0(G, D) = IdxS(G, D)
            Next G
            SznTitel0(D) = SznTitel(D)
        Next D

        'letzte Anweisungen im Anschluß an Berechnung (gilt für alle Szenarioberechnungen)
        frmProgress.Close()
        WriteProtokoll("")

        'Fehlermeldung, falls 0 zulässige Szenarien
        If SznZahl = 0 Then
            If ProtFlag = False Then frmSAusgabe.Close()
            MsgBox(X_frmSAusgabe_Proto13a + Str(Imax) + X_frmSAusgabe_Proto13b)
            Exit Sub
        End If

    End Sub

    Public Sub ProfilAna()
        Dim E(,) As Integer, Rb(,) As Integer, Mb() As Integer
        ' H and HN hold at most 10000 scenarios of up to 199 descriptors. F can buffer the CIM
        ' values of at most nine states of descriptor 1.
        Dim Gf() As Integer, NKum, N2, F(9), H(10000, 199), HN(10000, 199), Vr As Integer
        Dim AltM(199, 9), NeuM(199, 9) As Single
        'F(9) = zwischengespeicherte CIM-Werte, H = Originalszenarien, HN = Szenarien der Neumenge
        'AltM = Altmenge, NeuM = Neumenge

        'Konstanten anlegen
        Vr = 32000
        'Variablen
        Dim O As Single
        Dim K, G, D, K1, K2, N1, N3, NAkt As Long
        Dim Aw As Single
        'Arrays dimensionieren und neu anlegen...
        Dim Cp(DesZahl, ZusZahlM, DesZahl, ZusZahlM) As Single

        frmProgress.Show() 'Formular zum Anzeigen des Fortschritts öffnen

        'Abschätzen der Anzahl der notwendigen Durchgänge
        '(Wird im Progressbar benötigt, um den entsprechenden Prozentsatz darzustellen)...
        NAkt = 0
        For K = 1 To DesZahl
            NAkt = NAkt + ZusZahl(K)
        Next K
        Aw = CSng(100 / NAkt)
        ReDim Gf(DesZahl), Rb(DesZahl, DesZahl), Mb(ZusZahlM), E(DesZahl, ZusZahlM)
        ReDim ErgDat(DesZahl, ZusZahlM, DesZahl, ZusZahlM)
        ' Code below reads SznZahl and SznList as the result of this call and uses them as the
        ' unmodified baseline.
        Warp(0)
        NKum = SznZahl 'Anzahl der Originalszenarien retten (sie wird weiter unten überschrieben)
        'Szenariodaten der Originalliste in eine Indexliste übertragen
        For N1 = 1 To SznZahl
            For K = 1 To DesZahl
                ' Reads the single character at position 2K of the scenario string, so this
                ' decoding assumes every state number has one digit.
                H(N1, K) = CInt(Val(Mid(SznList(N1), (2 * K), 1)))
            Next K
        Next N1
        'Falls in der Originalliste keine Szenarien vorhanden sind: abbrechen
        If NKum = 0 Then
            frmProgress.Close()
            MsgBox(X_frmSAusgabe_Proto13a + Str(Imax) + X_frmSAusgabe_Proto13b) : Exit Sub
        End If

        ReDim SznList(NKum)
        If OptWeight = 1 Then
            'Wenn Szenarios ungewichtet berechnet wurden, Szenariogewichte auf 1 setzen...
            ReDim gList(NKum)
            For N1 = 1 To NKum : gList(N1) = 1 : Next N1
        Else : Raumgewichte()
        End If

        '"Altmenge" initialisieren...
        For K1 = 1 To DesZahl
            For K2 = 1 To ZusZahl(K1)
                AltM(K1, K2) = 0
            Next K2
        Next K1
        O = 0
        For N1 = 1 To NKum
            For K = 1 To DesZahl
                AltM(K, H(N1, K)) = CSng(AltM(K, H(N1, K)) + gList(N1))
            Next K
            O = O + gList(N1)
        Next N1

        'Altmenge anpassen, falls kumulierte Szenariomenge > 0
        If NKum > 0 Then
            For K = 1 To DesZahl
                For G = 1 To ZusZahl(K)
                    AltM(K, G) = AltM(K, G) / O
                Next G
            Next K
        End If

        NAkt = 0
        For D = 1 To DesZahl
            For K1 = 1 To ZusZahl(D)
                NAkt = NAkt + 1
                frmProgress.pgbAuswertung.Value = CInt(Int(Aw * NAkt)) : Application.DoEvents() 'Prozentbalken updaten
                ' Every state of descriptor 1 gets the same impact ProfilType*32000 on state K1 of
                ' descriptor D. That shifts that state's balance by the same amount in every
                ' scenario, with the sign set by ProfilType.
                For K2 = 1 To ZusZahl(1) 'CIM-Werte zwischenspeichern und Kriterium einsetzen
                    F(K2) = CIM(1, K2, D, K1)
                    CIM(1, K2, D, K1) = ProfilType * Vr
                Next K2

                'Berechnung jetzt ausführen
                Warp(0)

                'CIM-Array wiederherstellen
                For K2 = 1 To ZusZahl(1)
                    CIM(1, K2, D, K1) = F(K2)
                Next K2

                'Szenarien holen und in Indexliste übertragen
                N2 = SznZahl
                For N3 = 1 To SznZahl
                    For K = 1 To DesZahl
                        HN(N3, K) = CInt(Val(Mid(SznList(N3), (2 * K), 1)))
                    Next K
                Next N3
                '"Neumenge" initialisieren...
                ReDim SznList(N2)
                If OptWeight = 1 Then
                    'Wenn Szenarios ungewichtet berechnet wurden, Szenariogewichte auf 1 setzen...
                    ReDim gList(N2)
                    For N3 = 1 To N2 : gList(N3) = 1 : Next N3
                Else : Raumgewichte()
                End If
                For K = 1 To DesZahl
                    For G = 1 To ZusZahl(K)
                        NeuM(K, G) = 0
                    Next G
                Next K
                O = 0
                For N3 = 1 To N2
                    For K = 1 To DesZahl
                        NeuM(K, HN(N3, K)) = CSng(NeuM(K, HN(N3, K)) + gList(N3))
                    Next K
                    O = O + gList(N3)
                Next N3
                'Neumenge anpassen, falls kumulierte Szenariomenge > 0
                If N2 > 0 Then
                    For K = 1 To DesZahl
                        For G = 1 To ZusZahl(K)
                            NeuM(K, G) = NeuM(K, G) / O
                        Next G
                    Next K
                    ' AFlag records whether the perturbed run produced any scenario at all; when
                    ' it did not, NeuM stays all zero.
                    AFlag(D, K1) = True
                Else : AFlag(D, K1) = False
                End If


                'Neumenge im 4-dimensionalen Raum eintragen und mit Altmenge vergleichen
                For K = 1 To DesZahl
                    For G = 1 To ZusZahl(K)
                        ' Cp keeps the full share profile for each perturbed state, for use by
                        ' LeverageOut.
                        Cp(D, K1, K, G) = NeuM(K, G)
                        If ProfilAnaType = 2 Then
                            ' Quantity analysis stores the change in percentage points rounded
                            ' half up: shares 0.75 and 0.5 give Int(25 + 0.5) = 25.
                            ErgDat(D, K1, K, G) = Int(100 * (NeuM(K, G) - AltM(K, G)) + 0.5)
                        Else
                            'Vergleichstest: a) positiv -> Attribut gewonnen b) negativ -> Attribut verloren
                            ErgDat(D, K1, K, G) = 0
                            ' Quality analysis only records states that appear (1) or disappear
                            ' (-1) relative to the baseline; a change in share gives 0.
                            If NeuM(K, G) > 0 And AltM(K, G) = 0 Then ErgDat(D, K1, K, G) = 1
                            If NeuM(K, G) = 0 And AltM(K, G) > 0 Then ErgDat(D, K1, K, G) = -1
                        End If
                    Next G
                Next K
            Next K1
        Next D

        'Anzeige der Ergebnisse
        frmProgress.Close()
        ' Clears the count left by the last perturbed run.
        SznZahl = 0
        frmProgress.Close()
        If ProfilAnaType = 3 Then
            LeverageOut(AltM, Cp)
        Else
            GenCI(False)

            'Form Editor mit dem richtigen Text (hängt von Typ ab...) bereitstellen
            frmEdit.Show()
            ' A quality analysis gets the quality title plus the profile-type suffix, while a
            ' quantity analysis replaces the whole title after the suffix was added.
            If ProfilAnaType = 1 Then frmEdit.Text = X_ProfilQual 'Qualitätsanalyse
            If ProfilType = 1 Then
                frmEdit.Text = frmEdit.Text + X_ProfilTyp1
            Else
                frmEdit.Text = frmEdit.Text + X_ProfilTyp2
            End If
            If ProfilAnaType = 2 Then frmEdit.Text = X_ProfilQuan 'Quantitätsanalyse
            ' The result grid is shown read-only with only the print button available.
            frmEdit.cmdAuf.Visible = False
            frmEdit.cmdAb.Visible = False
            frmEdit.cmdEnde.Visible = False
            frmEdit.cmdDruck.Visible = True
            frmEdit.grdEdit.CurrentCell = frmEdit.grdEdit(0, 0)
            frmEdit.grdEdit.CurrentCell.Selected = False
            frmEdit.grdEdit.ReadOnly = True
        End If

    End Sub

End Module
