' Searches combinations of designator variants ("scenarios") for ones that enough ensembles
' accept, then derives statistics and correlations from the accepted list. EnsembleLoesung must
' run first: it either enumerates every combination or draws random ones, scores each one against
' every ensemble with summed CIE impacts, and stores the accepted scenarios, sorted, in SznList,
' KO, E and gList before writing an HTML table to frmSAusgabe. Statistik then reads SznList and
' gList to compute variant shares and coverage, and appends them to that same page or hands them
' to the graph form. KorrAna reads SznList to fill ErgDat with pairwise correlations. All state is
' shared through Variable. Each scenario string keeps the variant number of designator v at
' character 2*v.
Partial Module Auswertung

    ''' <summary>
    ''' Runs the scenario search, keeps each scenario accepted by at least Nmin ensembles, sorts the
    ''' kept ones by KO in descending order, and renders the result table.
    ''' </summary>
    Public Sub EnsembleLoesung()
        Dim SznText() As String
        Dim SznGroup() As String
        Dim KorrFlag(,) As Boolean
        ' Holds the per-variant impact sums for one designator at a time, so w, and with it any
        ' variant count used here, must stay at or below 10.
        Dim kv(10) As Integer
        Dim szn(199) As Integer
        Dim ke(199) As Integer
        Dim ens(199) As Integer
        Dim FreigabeFlag(199) As Boolean
        Dim XFixStr As String
        Dim k, i, j, v, w As Long
        Dim art As Long
        Dim flag, done, FixFlag As Boolean
        Dim art_max, emax, MCmax As Long
        Dim ProMC, wert As Single
        Dim mem As Long
        ' Serves both as the forcing weight written into CIE and as the cap on the number of cases
        ' sized and scenarios stored.
        Const Kmax = 10000

        ' Intialisierung und Cost-Impact-Matrix nullsetzen
        For i = 1 To Variable.DesZahl
            For j = 1 To Variable.ZusZahl(i)
                For v = 1 To Variable.DesZahl
                    For w = 1 To Variable.ZusZahl(v)
                        Variable.CIM(i, j, v, w) = 0
                    Next w
                Next v
            Next j
        Next i

        ' Aufruf immer mit neuer Namensgebung:
        Variable.CIMDateiName = "Neu"

        ' Check, ob beim Suchmodell ein Designator gesetzt ist
        FixFlag = False
        For i = 1 To Variable.DesZahl
            ' Any designator with a preset variant (ZWahl > 0) marks the model as fixed.
            If Variable.ZWahl(i) > 0 Then FixFlag = True
        Next i

        ' wenn Designator gesetzt ist, dann setze CIE\Gesetzt = Kmax bzw. -Kmax
        If FixFlag = True And Variable.ForceFlag = True Then
            For i = 1 To Variable.DesZahl
                If Variable.ZWahl(i) > 0 Then
                    For j = 1 To Variable.ZusZahl(i)
                        For v = 1 To Variable.DesZahl
                            For w = 1 To Variable.ZusZahl(v)
                                For k = 1 To Variable.EnsZahl
                                    If j = Variable.ZWahl(i) Then
                                        ' With forcing on, every source (v,w) in every ensemble
                                        ' pushes the preset variant j up by Kmax and the others
                                        ' down by Kmax. The later kv sum over DesZahl sources then
                                        ' gives the preset variant DesZahl*Kmax, so choosing any
                                        ' other variant produces a large negative sum and fails
                                        ' acceptance.
                                        Variable.CIE(k, v, w, i, j) = Kmax
                                    Else
                                        Variable.CIE(k, v, w, i, j) = -Kmax
                                    End If
                                Next k
                            Next w
                        Next v
                    Next j
                End If
            Next i
        End If

        frmProgress.Show()

        ' core end - prüfen, ob core end > 43.668, dann Meldung erscheinen lassen
        wert = 0
        For i = 1 To Variable.DesZahl
            ' The sum of logarithms equals the logarithm of the product of all variant counts,
            ' which is the number of combinations a full enumeration would produce.
            wert = wert + Math.Log(Variable.ZusZahl(i))
        Next i

        ' Only the exhaustive solver is stopped here; Monte Carlo runs ignore the size of the
        ' combination space.
        If Variable.Solver = True And wert > 43.668 Then
            frmProgress.Close()
            MsgBox(Variable.X_Overflow)
            Exit Sub
        End If

        ' Anzahl der Cases bestimmen (CaseOdds nicht beachtet!)

        If Variable.Solver = True Then
            MCmax = 1
            For v = 1 To Variable.DesZahl
                ' Example: three designators with 2, 3 and 4 variants give MCmax = 24
                ' combinations.
                MCmax = MCmax * Variable.ZusZahl(v)
            Next v
        Else
            MCmax = Variable.N_MonteCarlo
        End If

        ' Progress percentage per case, so Int(ProMC*art) reaches 100 on the last iteration.
        ProMC = 100 / MCmax

        ' emax ist die Anzahl zu betrachtender Cases
        If MCmax > Kmax Then
            ' Arrays are sized for at most Kmax scenarios, whatever the number of cases tried.
            emax = Kmax
        Else
            emax = MCmax
        End If

        ReDim SznText(emax)
        ReDim Variable.KO(emax)
        ReDim Variable.E(emax)
        ReDim SznGroup(emax)
        ' KorrFlag(s,k) records whether ensemble k accepted stored scenario s; rows follow
        ' SznZahl, not art.
        ReDim KorrFlag(emax, Variable.EnsZahl)

        ' Szenarien löschen
        For j = 1 To emax
            For i = 1 To Variable.EnsZahl
                KorrFlag(j, i) = False
            Next i
        Next j

        ' Anzahl der Szenarien ist 0
        Variable.SznZahl = 0

        ' Designation Variante 0, d. h. aus 00...0 startend
        For v = 1 To Variable.DesZahl
            szn(v) = 1
        Next v
        ' Starting one step below 1,1,...,1 lets the first increment in the loop produce the first
        ' real combination.
        szn(1) = 0

        art_max = 10000
        For art = 1 To MCmax
            ' Setzen des Laufbars
            frmProgress.pgbAuswertung.Value = Int(ProMC * art)
            ' Lets the UI process messages only every art_max iterations, which keeps the loop
            ' fast while the window stays responsive.
            If (art Mod art_max = 0) Then Application.DoEvents()

            ' Bestimmen der nächsten Designation-Mischung

            ' Cores
            If Variable.Solver = True Then
                ' Hochzählen, wenn keine Laufvariable überlastet
                szn(1) += 1
                For v = 1 To Variable.DesZahl - 1
                    ' Odometer carry. With variant counts 2 and 3 the sequence is
                    ' (1,1),(2,1),(1,2),(2,2),(1,3),(2,3). The last designator has no carry check
                    ' because the loop runs exactly MCmax times.
                    If (szn(v) > Variable.ZusZahl(v)) Then
                        szn(v) = 1
                        szn(v + 1) += 1
                    End If
                Next v
            Else  ' MonteCarlo - Simulation
                ' würfeln
                For v = 1 To Variable.DesZahl
                    ' Rnd returns a value in [0,1), so the draw is a uniform integer from 1 to
                    ' ZusZahl(v).
                    szn(v) = Int(Variable.ZusZahl(v) * Rnd() + 1)
                Next
            End If

            ' In Designation-Mischung wird nur dann gesucht, wenn Szn(v) <> erlaubte Var
            ' Prüfung, ob Konstruktion gültig ist
            For k = 1 To Variable.EnsZahl
                ' 1000 is the starting margin; it remains unchanged only when no designator has a
                ' second variant to compare against.
                ens(k) = 1000
                FreigabeFlag(k) = True
                For v = 1 To Variable.DesZahl
                    For w = 1 To Variable.ZusZahl(v)
                        kv(w) = 0
                        For i = 1 To Variable.DesZahl
                            ' kv(w) sums the impact on variant w of designator v from the variant
                            ' currently chosen for every designator i, under ensemble k.
                            kv(w) += Variable.CIE(k, i, szn(i), v, w)
                        Next i
                    Next w

                    ' passt Kosten = < 0 gibt es Verstoß -> dann ist Konstruktion unzulässig
                    If kv(szn(v)) < 0 Then FreigabeFlag(k) = False

                    ' COI-Impact muss in allen anderen Kosten übertroffen werden
                    For w = 1 To Variable.ZusZahl(v)
                        ' ens(k) becomes the smallest margin of a chosen variant over its
                        ' alternatives. Example: kv = (3,5,1) with variant 1 chosen gives margins
                        ' -2 and 2, so ens = -2.
                        If Not w = szn(v) And kv(szn(v)) - kv(w) < ens(k) Then ens(k) = kv(szn(v)) - kv(w)
                    Next w
                Next v
            Next k

            ' ens = Szenario COI-Index (negativ)

            ' hier wird geprüft, ob das Szenario akzeptiert wird
            i = 0
            For k = 1 To Variable.EnsZahl
                ' i counts accepting ensembles: those with no negative chosen sum when KonFlag is
                ' set, otherwise those whose margin is not below -Imax.
                If Variable.KonFlag = True And FreigabeFlag(k) = True Then
                    i += 1
                End If
                If Variable.KonFlag = False And ens(k) >= -Variable.Imax Then
                    i += 1
                End If
            Next k

            ' Wird gesetzter Designator richtig angewandt?
            If FixFlag = True And Variable.ForceFlag = False Then
                For v = 1 To Variable.DesZahl
                    ' Without forcing, a preset designator acts as a filter: a scenario that
                    ' deviates from it gets i = 0 and is discarded.
                    If Variable.ZWahl(v) > 0 And Not Variable.ZWahl(v) = szn(v) Then i = 0
                Next v
            End If

            ' hier muss geprüft werden, ob das Szenario schon in der Liste gespeichert ist!
            If i >= Variable.Nmin And Variable.Solver = False Then
                XFixStr = ""
                For v = 1 To Variable.DesZahl
                    XFixStr = XFixStr & Str(szn(v))
                Next v
                For v = 1 To Variable.SznZahl
                    ' Only random sampling can repeat a combination, so the linear scan over
                    ' stored strings runs only in Monte Carlo mode.
                    If XFixStr = SznText(v) Then i = 0
                Next v
            End If

            ' Szenarium reinschreiben, wenn Ensemble-Anwahl erfolgreich war
            If i >= Variable.Nmin Then
                ' Zaehler hochsetzen
                If Variable.SznZahl < Kmax Then
                    ' Once Kmax scenarios are stored the counter stops, and every later accepted
                    ' scenario overwrites slot Kmax.
                    Variable.SznZahl += 1
                End If

                ' Setzen des Korr-Flags
                For k = 1 To Variable.EnsZahl
                    KorrFlag(Variable.SznZahl, k) = False
                    If Variable.KonFlag = True And FreigabeFlag(k) = True Then KorrFlag(Variable.SznZahl, k) = True
                    If Variable.KonFlag = False And ens(k) >= -Variable.Imax Then KorrFlag(Variable.SznZahl, k) = True
                Next k

                ' Suchen der Ensembles mit größtem COI-Index = kleinste Zahl
                mem = Kmax
                v = 1
                For k = 1 To Variable.EnsZahl
                    ' Picks the lowest margin that is still within -Imax; if no ensemble
                    ' qualifies, v stays 1 and ensemble 1 is reported.
                    If ens(k) < mem And ens(k) >= -Variable.Imax Then
                        v = k
                        mem = ens(k)
                    End If
                Next k

                Variable.KO(Variable.SznZahl) = ens(v)
                Variable.E(Variable.SznZahl) = v

                ' bestimmen der anderen Ensembles mit Kosten [ens(v)]
                SznGroup(Variable.SznZahl) = ""
                For k = 1 To Variable.EnsZahl
                    ' Lists every ensemble whose margin ties with the selected one, including the
                    ' selected one itself.
                    If ens(k) = ens(v) Then SznGroup(Variable.SznZahl) = SznGroup(Variable.SznZahl) & Str(k)
                Next k

                ' und in Szenarium reinschreiben
                SznText(Variable.SznZahl) = ""
                For v = 1 To Variable.DesZahl
                    ' Str puts a leading space before non-negative numbers, so each variant takes
                    ' two characters, e.g. " 2 1 3". This is why readers take the digit at
                    ' position 2*v, which works only for variant numbers 1 to 9.
                    SznText(Variable.SznZahl) = SznText(Variable.SznZahl) & Str(szn(v))
                Next v
            End If
        Next art

        ' No scenario reached Nmin, so nothing is sorted or displayed.
        If Variable.SznZahl = 0 Then
            MsgBox(Variable.X_EnsLoes1)
            frmProgress.Close()
            Exit Sub

        End If

        ' Liste sortieren, m.a.W. nach COI-Index ordnen
        If Variable.SznZahl > 1 Then
            flag = True
            Do While flag = True
                flag = False
                For i = 1 To Variable.SznZahl - 1
                    ' Bubble sort on KO in descending order, so the largest margins come first. E,
                    ' SznText, SznGroup and the KorrFlag row are swapped together to stay aligned,
                    ' and equal KO values keep their order.
                    If Variable.KO(i) < Variable.KO(i + 1) Then
                        flag = True
                        mem = Variable.KO(i) : Variable.KO(i) = Variable.KO(i + 1) : Variable.KO(i + 1) = mem
                        mem = Variable.E(i) : Variable.E(i) = Variable.E(i + 1) : Variable.E(i + 1) = mem
                        XFixStr = SznText(i) : SznText(i) = SznText(i + 1) : SznText(i + 1) = XFixStr
                        XFixStr = SznGroup(i) : SznGroup(i) = SznGroup(i + 1) : SznGroup(i + 1) = XFixStr
                        For k = 1 To Variable.EnsZahl
                            done = KorrFlag(i, k) : KorrFlag(i, k) = KorrFlag(i + 1, k) : KorrFlag(i + 1, k) = done
                        Next k
                    End If
                Next i
            Loop
        End If

        ' Szenarien in Variable.SznList speichern
        ReDim Variable.SznList(Variable.SznZahl)
        ' Only SznList is filled here; SznTitel is sized with one spare slot and left for other
        ' code.
        ReDim Variable.SznTitel(Variable.SznZahl + 1)
        For i = 1 To Variable.SznZahl
            Variable.SznList(i) = SznText(i)
        Next i

        ' g-Statistik durchführen
        ReDim Variable.gList(Variable.SznZahl)
        For i = 1 To Variable.SznZahl
            Variable.gList(i) = 0
        Next i

        For i = 1 To Variable.SznZahl
            ProMC = 0
            For k = 1 To Variable.EnsZahl
                ' g is the number of ensembles that accepted the scenario; Statistik uses it as a
                ' weight.
                If KorrFlag(i, k) = True Then ProMC = ProMC + 1
            Next k
            Variable.gList(i) = ProMC
        Next i

        frmProgress.Close()

        ' Fenster öffnen
        frmSAusgabe.Show()
        frmSAusgabe.Text = Variable.X_frmWAusgabe

        Dim Text As String

        ' Font size in pixels is derived from SGrad, e.g. SGrad 6 gives 13px.
        Text = "<html><center><font face='Calibri'><p style='font-size:" & Str(2 * Variable.SGrad + 1) & "px'>"
        Text = Text & Variable.X_EnsLoes2 & "<br><br>"

        ' Proto-Part 1
        Text = Text & "<table rules=none border=0 style='font-size:" & Str(2 * Variable.SGrad + 1) & "px;text-align:left'>"
        For v = 1 To Variable.EnsZahl
            ' Legend mapping the ensemble numbers used in the table (M1, M2, ...) to their names.
            Text = Text & "<tr><td>M" & Trim(Str(v)) + ": " & Variable.EnsName(v) & "</td></tr>"
        Next v
        Text = Text & "</table><br>"

        ' Wenn Designindex gesetzt in Protokolldatei als Text reinschreiben
        If FixFlag = True Then
            If Variable.ForceFlag = True Then
                Text = Text & Variable.X_frmSAusgabe_Proto6
            Else
                Text = Text & Variable.X_frmSAusgabe_Proto6a & "<br>"
            End If

            ' Writes the preset variant of each designator, with 0 meaning not preset.
            For v = 1 To Variable.DesZahl
                Text = Text & Str(Variable.ZWahl(v))
            Next v

            Text = Text & "<br>"
            Text = Text + "<br>"

        End If

        ' Reaching exactly Kmax signals that the list may have been truncated.
        If Variable.SznZahl = Kmax Then
            Text = Text & Variable.X_EnsLoes3 & "<br>"
            Text = Text + "<br>"
        End If

        Text = Text & Variable.X_EnsLoes4 & Str(Variable.Nmin) & Variable.X_EnsLoes5 & "<br>"
        ' States which acceptance criterion was used; the three KonFlag/Imax branches are mutually
        ' exclusive.
        If Variable.KonFlag = False And Variable.Imax = 0 Then Text = Text & Variable.X_frmSAusgabe_Proto2 & "<br>"

        If Variable.KonFlag = True Then Text = Text & Variable.X_frmSAusgabe_Proto3 & "<br>"

        If Variable.KonFlag = False And Variable.Imax > 0 Then Text = Text & Variable.X_frmSAusgabe_Proto4 & Str(Variable.Imax) & "<br>"

        If Variable.Solver = False Then
            Text = Text & Variable.X_frmSAusgabe_Proto15 & " " & Format$(Variable.N_MonteCarlo) & "<br>"
        End If

        Text = Text + "<br>"
        Text = Text + "<br>"

        Text = Text & "<table cellpadding=2 border=1 rules=none style='font-size:" & Str(2 * Variable.SGrad + 1) & "px;text-align:center'>"

        Text = Text & "<tr align=left bgcolor=#CCCCCC>"

        ' Variantenbezeichnung
        Text = Text & "<td>" & Variable.X_frmSAusgabe_Proto8 & "</td><td bgcolor=#FFFFFF>&nbsp;</td>"

        ' Variantenbezeichnung
        For v = 1 To Variable.DesZahl
            Text = Text & "<td align=center>&nbsp;" & Variable.DesNameK(v) & "&nbsp;</td>"
        Next v

        Text = Text & "<td bgcolor=#FFFFFF>&nbsp;</td>"

        Text = Text & "<td>&nbsp;" & Variable.X_EnsLoes7 & "&nbsp;</td>"
        Text = Text & "<td>&nbsp;&sum;&nbsp;</td>"
        Text = Text & "<td>&nbsp;" & Variable.X_frmSAusgabe_Proto11a & "&nbsp;</td>"
        Text = Text & "<td>&nbsp;" & Variable.X_EnsLoes6 & " M&nbsp;</td>"
        Text = Text & "</tr>"

        ' ab jetzt die Ausgabe der Szenarien zeilenweise
        For i = 1 To Variable.SznZahl
            ' Beginn der Szenarienthematik
            Text = Text & "<tr><td>" & Str(i) & "</td><td></td>"
            For v = 1 To Variable.DesZahl
                ' Extracts the single digit for designator v from the space-padded scenario
                ' string.
                Text = Text & "<td>" & Mid(SznText(i), 2 * v, 1) & "</td>"
            Next v
            Text = Text & "<td></td><td>"
            For v = 1 To Variable.EnsZahl
                ' Lists the numbers of the ensembles that accepted this scenario.
                If KorrFlag(i, v) = True Then Text = Text & Str(v)
            Next v

            Text = Text & "</td><td>" & Str(Variable.gList(i)) & "</td>"

            Text = Text + "</td><td>" & Str(Variable.KO(i)) & "</td><td>" & SznGroup(i) & "</td></tr>"
        Next i

        Text = Text & "</table><font size=-2>"
        Text = Text & "&nbsp;&sum;: " & Variable.X_frmSAusgabe_Proto23 & "<br>"
        Text = Text & "&nbsp;" & Variable.X_frmSAusgabe_Proto11a & ": " & Variable.X_frmSAusgabe_Proto11 & " (min)<br>"
        Text = Text & "</font><br><br>"

        ' Statistik later reads this DocumentText back and appends to it.
        frmSAusgabe.webAusgabe.DocumentText = Text

        frmSAusgabe.Text = Variable.X_frmSAusgabe

    End Sub

    ''' <summary>
    ''' Computes, for each designator variant, its percentage share over the stored scenarios
    ''' (optionally weighted by g), then either appends a table to the result page or opens the
    ''' graph form.
    ''' </summary>
    Public Sub Statistik()

        ' P(v,w) accumulates the count or weight of scenarios that use variant w of designator v.
        Dim P(Variable.DesZahl, Variable.ZusZahlM) As Single
        Dim i, v, w As Integer
        Dim step_, varsum As Single
        Dim count, albegr, yabs, col As Integer
        Dim Var, Zus As Integer
        Dim flag As Boolean
        Dim Text As String
        Dim czzz As String
        Dim Group(199, 9) As Boolean


        ' Anteile der Designs berechnen

        ' Initialisieren
        For v = 1 To Variable.DesZahl
            For w = 1 To Variable.ZusZahl(v)
                P(v, w) = 0
            Next w
        Next v

        ' addieren
        For v = 1 To Variable.DesZahl
            For i = 1 To Variable.SznZahl
                ' Reads the variant digit at position 2*v, matching the layout EnsembleLoesung
                ' writes.
                w = Val(Mid$(Variable.SznList(i), 2 * v, 1))

                ' den Korrelationsfaktor bestimmen
                If Variable.GewFlag = True Then
                    ' g ist eine Teilmenge
                    step_ = Variable.gList(i)
                Else
                    ' keine Teilmenge
                    step_ = 1
                End If

                ' Unweighted, each scenario adds 1; weighted, it adds its g value, so scenarios
                ' accepted by more ensembles count more.
                P(v, w) = P(v, w) + step_
            Next i
        Next v

        ' auswerten
        varsum = Variable.SznZahl
        ' korrigieren, falls Gewichtet
        If Variable.GewFlag = True Then
            ' anzahl der Cases korrigieren
            varsum = 0
            For i = 1 To Variable.SznZahl
                ' The denominator must match the weighting, so that the shares of one designator
                ' add up to 100.
                varsum = varsum + Variable.gList(i)
            Next i
        End If

        ' beseitigen der Todesabstände
        If Variable.AbsFlag = True Then
            ' Clears the baseline so that this run yields absolute percentages; otherwise YWert is
            ' the difference from the ZWert left by an earlier run.
            count = 0
            For v = 1 To Variable.DesZahl
                For w = 1 To Variable.ZusZahl(v)
                    count = count + 1
                    Variable.ZWert(count) = 0
                Next w
                If Not v = Variable.DesZahl Then
                    count = count + 1
                    Variable.ZWert(count) = 0
                End If
            Next v
        End If
        'Ausgabe der Anteile
        count = 0
        For v = 1 To Variable.DesZahl
            For w = 1 To Variable.ZusZahl(v)
                count = count + 1
                ' Slots run through all variants, with one blank slot between designators.
                ' Example: counts 3 and 2 use slots 1–3, blank slot 4, and slots 5–6, and 4 of 10
                ' scenarios gives 40.
                Variable.YWert(count) = 100 * P(v, w) / varsum - Variable.ZWert(count)
            Next w
            If Not v = Variable.DesZahl Then
                count = count + 1
                Variable.YWert(count) = 0
            End If
        Next v
        ' Slot 0 stores the number of used slots, including the blank separators.
        Variable.YWert(0) = count

        If Variable.GrafFlag = False Then
            ' leerZeichen vorne dranhängen, um es tabellarisch auszugeben!!!!
            albegr = 0
            For v = 1 To Variable.DesZahl
                ' hier max ermitteln, um Tabelle sauber auszurichten
                If Variable.OptAus1 = True Then
                    If Len(Variable.DesNameK(v)) > albegr Then albegr = Len(Variable.DesNameK(v))
                Else
                    If Len(Variable.DesName(v)) > albegr Then albegr = Len(Variable.DesName(v))
                End If
            Next v

            ' Builds on the page written by EnsembleLoesung, so that method must have run first.
            Text = frmSAusgabe.webAusgabe.DocumentText & "<br><br><br>"

            Text = Text + "<b>" & Variable.X_Zusstat3
            If Variable.GewFlag = True Then
                Text = Text & Variable.X_Zusstat1
            Else
                Text = Text & Variable.X_Zusstat2
            End If
            Text = Text & "</b><br>"

            Text = Text + "<br>"
            ' Widest variant count, used so that the designator name row spans the full table.
            Dim MaxSpalten As Integer = 0
            For v = 1 To Variable.DesZahl
                If MaxSpalten < Variable.ZusZahl(v) Then MaxSpalten = Variable.ZusZahl(v)
            Next v

            Text = Text & "<table cellpadding=2 style='font-size:" & Str(2 * Variable.SGrad) & "px'>"

            count = 0
            For v = 1 To Variable.DesZahl
                czzz = Variable.DesName(v)
                Text = Text & "<tr height=10></tr><tr><td colspan=" & Str(MaxSpalten) & ">" & czzz & "</td></tr><tr align=center>"

                ' Ausgabe der Variantenbezeichnung
                For w = 1 To Variable.ZusZahl(v)
                    Text = Text & "<td bgcolor='#000000' style='border:solid windowtext 1pt;color:white;'>" & Variable.ZusNameK(v, w) & "</td>"
                Next w

                Text = Text & "</tr><tr align=center>"

                For w = 1 To Variable.ZusZahl(v)
                    count += 1
                    Text = Text & "<td style='border:solid windowtext 1pt'>" & Format(Variable.YWert(count), "0.0") & " %</td>"
                Next w
                Text = Text & "</tr>"

                ' Skips the blank separator slot so that count stays aligned with the YWert
                ' layout.
                If Not v = Variable.DesZahl Then count += 1
            Next v

            Text = Text & "</table><br>"

            ' Statistik
            yabs = 0
            For Var = 1 To Variable.DesZahl
                yabs = yabs + Variable.ZusZahl(Var)
            Next Var

            ' Ensembleanzahl erstmal initialisieren
            For Var = 1 To Variable.DesZahl
                For Zus = 1 To Variable.ZusZahl(Var)
                    Group(Var, Zus) = False
                Next Zus
            Next Var

            ' und jetzt das ausgelesen
            For i = 1 To Variable.SznZahl
                For Var = 1 To Variable.DesZahl
                    Zus = Val(Mid$(Variable.SznList(i), 2 * Var, 1))
                    ' Marks every variant that appears in at least one stored scenario; the array
                    ' allows up to 199 designators and 9 variants.
                    Group(Var, Zus) = True
                Next Var
            Next i

            ' Ende
            col = 0
            For Var = 1 To Variable.DesZahl
                For Zus = 1 To Variable.ZusZahl(Var)
                    If Group(Var, Zus) = True Then col = col + 1
                Next Zus
            Next Var

            Text = Text & "<br>" & Variable.X_VarStat1 & "<br><br>"
            Text = Text & Variable.X_VarStat2 & Str(yabs) & "<br>"
            Text = Text & Variable.X_VarStat3 & Str(col) & "<br>"

            ' Coverage is used variants over all variants; e.g. 5 of 6 gives 83.3 %.
            Text = Text & Variable.X_VarStat4 & Format((100 * col) / yabs, "###.#").PadLeft(5) & " %<br>"

            ' ab hier Bezeichner, welche Kombis nicht gezogen wurden
            Text = Text & "<br>" & Variable.X_VarStat5 & "<br><br>"


            flag = True
            For Var = 1 To Variable.DesZahl
                For Zus = 1 To Variable.ZusZahl(Var)
                    ' flag remains True only if every variant occurred at least once; otherwise
                    ' the unused ones are listed.
                    If Group(Var, Zus) = False Then flag = False
                Next Zus
            Next Var
            If flag = True Then
                Text = Text & Variable.X_VarStat6 & "<br>"
            Else
                Text = Text & "<table cellpadding=2 border=1 rules=none style='font-size:" & Str(2 * Variable.SGrad + 1) & "px'>"
                For Var = 1 To Variable.DesZahl
                    For Zus = 1 To Variable.ZusZahl(Var)
                        If Group(Var, Zus) = False Then Text = Text & "<tr><td>" & Variable.DesName(Var) + ":</td><td>" & Variable.ZusName(Var, Zus) & "</td></tr>"
                    Next Zus
                Next Var
                Text = Text & "</table>"
            End If

            frmSAusgabe.webAusgabe.DocumentText = Text
        End If

        ' bis hier also die statistische Aufbereitung, nur die Daten werden erzeugt,
        ' die GraphStart2 braucht, nachdem die Grafik fertig gemacht wurde (kann sich auch um
        ' einige Ensembles handeln, analog dann die Variable.XWert: Variable.SznList neue Zeigerliste.


        If Variable.GrafFlag = True Then
            ' Only the display settings are set here; the graph reads YWert.
            Variable.frm = frmGrafik
            Variable.Offset = 0
            Variable.GraphType = 1
            Variable.frm.Show()
        End If

        If Variable.AbsFlag = True Then
            count = 0
            For v = 1 To Variable.DesZahl
                For w = 1 To Variable.ZusZahl(v)
                    count = count + 1
                    ' With AbsFlag set, this run's shares become the baseline, so the next run
                    ' shows differences against them.
                    Variable.ZWert(count) = Variable.YWert(count)
                Next w
                If Not v = Variable.DesZahl Then
                    count = count + 1
                    Variable.ZWert(count) = 0
                End If
            Next v
        End If

        ' Text is built only in table mode, so the protocol is written only then.
        If Variable.ProtFlag = True And Variable.GrafFlag = False Then Call WriteProtocol(Text)

    End Sub

    ''' <summary>
    ''' Fills ErgDat with the phi coefficient (in whole percent) between every pair of variants from
    ''' different designators across the stored scenarios, then shows it in the read-only edit grid.
    ''' </summary>
    Public Sub KorrAna()
        Dim sw1, sw2 As Integer
        Dim D1, V1, D2, V2, sznkount As Long
        Dim n_, a, b, c, d, Nenner As Single
        ReDim ErgDat(Variable.DesZahl, Variable.ZusZahlM, Variable.DesZahl, Variable.ZusZahlM)

        ' Nur falls SznZahl > 1 ist, ist Faehigkeit berechnet, s.o.
        If Variable.SznZahl < 2 Then
            ' With fewer than two scenarios no correlation is computed and no window is opened.
            Exit Sub
        End If

        For D1 = 1 To Variable.DesZahl - 1
            For D2 = D1 + 1 To Variable.DesZahl

                ' D1, D2 Design-Nr. (m,n)
                For V1 = 1 To Variable.ZusZahl(D1)
                    For V2 = 1 To Variable.ZusZahl(D2)

                        a = 0 : b = 0 : c = 0 : d = 0

                        For sznkount = 1 To Variable.SznZahl

                            ' sw1, sw2 Zusatz-Nr (i,j)
                            sw1 = Val(Mid$(Variable.SznList(sznkount), 2 * D1, 1))
                            sw2 = Val(Mid$(Variable.SznList(sznkount), 2 * D2, 1))

                            ' 2x2 table over the scenarios: d counts both variants present, b and
                            ' c count only one of them, and a counts neither.
                            If sw1 <> V1 And sw2 <> V2 Then
                                a = a + 1
                            End If

                            If sw1 = V1 And sw2 <> V2 Then
                                b = b + 1
                            End If

                            If sw1 <> V1 And sw2 = V2 Then
                                c = c + 1
                            End If

                            If sw1 = V1 And sw2 = V2 Then
                                d = d + 1
                            End If

                        Next sznkount



                        ' Phi coefficient denominator; it is zero when either variant occurs in
                        ' every scenario or in none, and n_ is then set to 0.
                        Nenner = (a + b) * (c + d) * (a + c) * (b + d)

                        If Nenner > 0 Then

                            n_ = (a * d - b * c) / Math.Sqrt(Nenner)

                        Else
                            n_ = 0

                        End If

                        ' Example: a=4, b=1, c=1, d=4 gives (16-1)/sqrt(5*5*5*5) = 15/25 = 0.6,
                        ' stored as 60. Fix truncates toward zero, and the value is mirrored so
                        ' that ErgDat is symmetric.
                        ErgDat(D1, V1, D2, V2) = Fix(100 * n_)
                        ErgDat(D2, V2, D1, V1) = Fix(100 * n_)

                    Next V2
                Next V1
            Next D2
        Next D1

        For D1 = 1 To Variable.DesZahl
            For V1 = 1 To Variable.ZusZahl(D1)
                For V2 = 1 To Variable.ZusZahl(D1)
                    ' Variants of the same designator never occur together, so their block is
                    ' zeroed instead of computed.
                    ErgDat(D1, V1, D1, V2) = 0
                Next V2
            Next V1
        Next D1

        For D1 = 1 To Variable.DesZahl
            For V1 = 1 To Variable.ZusZahl(D1)
                ' Every variant is flagged in AFlag before the grid is generated.
                AFlag(D1, V1) = True
            Next V1
        Next D1

        frmProgress.Close()
        GenCI(False)
        frmEdit.Show()
        ' The title gets a percent suffix because the stored values are 100 times the coefficient.
        frmEdit.Text = frmMain.mnuKorrelationen.Text & " [%]"

        ' Button - Handling
        frmEdit.cmdAuf.Visible = False
        frmEdit.cmdAb.Visible = False
        frmEdit.cmdEnde.Visible = False
        frmEdit.cmdDruck.Visible = True

        ' grid only read only
        frmEdit.grdEdit.ReadOnly = True

    End Sub

End Module
