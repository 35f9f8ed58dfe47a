' Builds an HTML commentary on the current scenario selection and shows it in the browser control
' of frmKomment; its fixed phrases are in Spanish. Kommentar_es first derives a margin Akt_Prio(N)
' for each descriptor by comparing the CIM total of its chosen state with its strongest rival. The
' sign of that margin decides table colours, the headline and whether a descriptor gets the normal
' or the forced analysis section. Before each TabDiag(0) call, G_Diag, P_Diag, B_Diag and Z_Diag
' are filled, and T_Diag is appended after the call. The margins are then sorted in descending
' order for a summary table and closing verdict, and from that sort on Akt_Prio is indexed by rank
' rather than by descriptor.
Option Strict Off
Option Explicit On

Imports ScenarioWizard.MainModule
Imports ScenarioWizard.Variable
Imports System.Globalization.CultureInfo


Partial Module Auswertung

    ''' <summary>
    ''' Reads DesZahl, ZusZahl, Wahl, ZWahl, ForceFlag, EssayFlag, CIM, Texte and the name tables,
    ''' and itself writes only the diagram globals and frmKomment. The whole page is accumulated in
    ''' Text and handed to the browser once at the end, so nothing appears until every section is
    ''' built.
    ''' </summary>
    Public Sub Kommentar_es()
        ' The local arrays have indices 0 to 199 and are used from 1, so the code assumes DesZahl
        ' is at most 199. They are allocated fresh on each call and start at zero, which decides
        ' Akt_Prio and h_Wahl for descriptors that have no rival state.
        Dim i, j, N, K, k1, k2, h, ii, Name_Prio(199), Akt_Prio(199), Diff_Prio(199), h_Wahl(199), Sort_Prio(199) As Integer
        Dim Summe, Wert, k_Forc, NumberDiag As Integer
        Dim Text As String
        Dim Name_tmp, Name_NA, EE_tmp As String
        Dim doForceFlag, EE, TxtFlag As Boolean
        Dim Opt1(199) As Boolean
        Dim loop1 As Boolean

        Dim KO_Trans(199) As Boolean

        ' Sets the window caption before the page is built.
        frmKomment.Text = X_frmSchritt_Komm

        ' Initialisieren

        doForceFlag = False
        ' EE turns True once a single-state descriptor is written to the table, and doForceFlag
        ' once a descriptor fixed through ZWahl under ForceFlag is written. Both flags select the
        ' explanatory sentences after the table and in the summary heading.
        EE = False

        ' Text starten

        Text = "<html><table><tr><td bgcolor='#408080'><font face='Arial' size='+1'><center><b>ScenarioWizard</b></center></font></td></tr><tr><td><br><br>"
        ' Everything from here on goes into one cell of the outer table, which is closed only by
        ' the final append.
        Text = Text & "<center><b><font size='+1'>" & X_Report(1) & "</font></center></b><br><br>"

        ' Projektinformationen

        If Texte(0, 0) <> "" Then
            ' Texte(0, 0) is printed as project information only when it is non-empty.
            Text = Text & "<b>" & X_PInfo & "</b><br>"
            Text = Text & HtmlText_es(Texte(0, 0)) & "<br><br>"
        End If

        ' Schritt-Informationen

        TxtFlag = False
        ' This first pass only checks whether any step text exists, so the heading and intro
        ' appear once or not at all.
        For K = 1 To DesZahl
            If Texte(K, 0) <> "" Then TxtFlag = True
        Next K

        If TxtFlag Then
            Text = Text & "<b>" & X_Report(2) & "</b><br>"
            Text = Text & X_Report(3) & "<br><br>"
            For N = 1 To DesZahl
                ' An empty text is replaced by the placeholder X_Report(4), so every descriptor
                ' still gets a line once any text exists.
                If Texte(N, 0) = "" Then
                    Name_NA = X_Report(4)
                Else
                    Name_NA = HtmlText_es(Texte(N, 0))
                End If
                Text = Text & "<i>" & X_Report(5) & " '" & HtmlText_es(DesName(N)) & "': </i>" & Name_NA & "<br><br>"
            Next N
            Text = Text & "<br><b>" & X_Report(6) & "</b><br>"
        End If

        ' CIM und prio-Werte

        For N = 1 To DesZahl

            ' j is the sum over every source K of CIM(K, Wahl(K), N, Wahl(N)), the support the
            ' whole current selection gives to the chosen state of N.
            j = 0
            For K = 1 To DesZahl
                j = j + CIM(K, Wahl(K), N, Wahl(N))
            Next K

            ' The sentinel lies below any expected sum, so the first rival always sets h. Because
            ' the test is strict, ties keep the lowest-numbered rival. Example: j = 3 and rival
            ' sums 1 and 5 give h_Wahl(N) = the state with 5 and Akt_Prio(N) = 3 - 5 = -2.
            h = -100000000
            ' When ZusZahl(N) is 1 and that state is the chosen one, no rival exists. Akt_Prio(N)
            ' then stays 0 and h_Wahl(N) stays 0.
            For i = 1 To ZusZahl(N)
                If i <> Wahl(N) Then
                    Summe = 0
                    For K = 1 To DesZahl
                        Summe = Summe + CIM(K, Wahl(K), N, i)
                    Next K
                    If Summe > h Then
                        h = Summe
                        h_Wahl(N) = i
                        ' The margin is updated only together with a new best rival, so it ends as
                        ' j minus the largest rival sum.
                        Akt_Prio(N) = j - Summe
                    End If
                End If
            Next i

            ' Margins below Code99 + 1000000 are collapsed to Code99, and those above -Code99 -
            ' 1000000 to -Code99. Later code can then test for exactly these two values and show
            ' them as X or - in the summary table.
            If Akt_Prio(N) < Code99 + 1000000 Then Akt_Prio(N) = Code99
            If Akt_Prio(N) > -Code99 - 1000000 Then Akt_Prio(N) = -Code99

        Next N

        ' forcierte Schritte

        k_Forc = 0
        ' A descriptor is collected as forced when it has a negative margin, is not fixed through
        ' ZWahl under ForceFlag, and has more than one state. Name_Prio keeps its index and
        ' Diff_Prio its best rival. The ElseIf of the analysis loop uses the same test in the same
        ' ascending order, so its k1-th section always concerns Name_Prio(k1) = N.
        For K = 1 To DesZahl
            If Akt_Prio(K) < 0 And (ZWahl(K) = 0 Or Not ForceFlag) And ZusZahl(K) > 1 Then
                k_Forc = k_Forc + 1
                Name_Prio(k_Forc) = K
                Diff_Prio(k_Forc) = h_Wahl(K)
            End If
        Next K

        ' Auf K.O.-Transitivität testen

        For N = 1 To DesZahl

            ' KO_Trans(N) stays True only if every CIM entry targeting any state of N is zero,
            ' over all sources and their states. Opt1 keeps the per-descriptor result because slot
            ' 0 of KO_Trans is reused below.
            KO_Trans(N) = True

            For K = 1 To DesZahl
                For i = 1 To ZusZahl(K)
                    For ii = 1 To ZusZahl(N)
                        If CIM(K, i, N, ii) <> 0 Then KO_Trans(N) = False
                    Next ii
                Next i
            Next K
            Opt1(N) = KO_Trans(N)

        Next N

        'Für forcierte Schritte

        KO_Trans(0) = False
        ' KO_Trans(0) becomes True when at least one descriptor receives no influence at all. It
        ' only switches a parenthetical in the summary heading.
        For N = 1 To DesZahl
            If Opt1(N) Then KO_Trans(0) = True
        Next N

        ' Überschrift

        Text = Text & X_Report(7)

        ' The headline wording depends on the forced count: none, exactly one (named inline) or
        ' several (listed).
        If (k_Forc = 0) Then
            Text = Text & X_Report(8)
        Else
            If (k_Forc = 1) Then
                Text = Text & X_Report(9) & HtmlText_es(DesName(Name_Prio(1))) & X_Report(10)
            End If
            If (k_Forc > 1) Then
                Text = Text & X_Report(11)
                ' Names are joined with commas after all but the last two, and X_Report(12) goes
                ' between the last two. Example with A, B and C: 'A', 'B' X_Report(12) 'C'.
                For N = 1 To k_Forc
                    Text = Text & "'" & HtmlText_es(DesName(Name_Prio(N))) & "'"
                    If N < k_Forc - 1 Then Text = Text & ", "
                    If N = k_Forc - 1 Then Text = Text & X_Report(12)
                Next N
                Text = Text & X_Report(13)
            End If
        End If

        Text = Text & "<br><br><b>" & X_Report(14) & "</b> " & X_Report(15) & "<br><br>"

        ' Tabelle aufstellen

        Text = Text & ("<table border=1 cellpadding=4> ")
        ' Row colours are checked in this order: single-state descriptor, fixed through ZWahl
        ' under ForceFlag, negative margin (with Code99 in its own colour), otherwise neutral. A
        ' fixed descriptor with a negative margin therefore still gets the fixed colour.
        For N = 1 To DesZahl
            If ZusZahl(N) = 1 Then
                EE = True
                Text = Text & ("<tr><td bgcolor='#DDDDDD'>" & HtmlText_es(DesName(N)) & ":</td><td bgcolor='#FFFFD0'>" & HtmlText_es(ZusName(N, Wahl(N))) & "</td></tr>")
            Else
                If ZWahl(N) > 0 And ForceFlag Then
                    Text = Text & ("<tr><td bgcolor='#DDDDDD'>" & HtmlText_es(DesName(N)) & ":</td><td bgcolor='#B0E0E0'>" & HtmlText_es(ZusName(N, Wahl(N))) & "</td></tr>")
                    doForceFlag = True
                Else
                    If Akt_Prio(N) < 0 Then
                        If Akt_Prio(N) = Code99 Then
                            EE_tmp = "#FF80FF"
                        Else
                            EE_tmp = "#F0C0B0"
                        End If
                        Text = Text & ("<tr><td bgcolor='#DDDDDD'>" & HtmlText_es(DesName(N)) & ":</td><td bgcolor='" & EE_tmp & "'>" & HtmlText_es(ZusName(N, Wahl(N))) & "</td></tr>")
                    Else
                        Text = Text & ("<tr><td bgcolor='#DDDDDD'>" & HtmlText_es(DesName(N)) & ":</td><td bgcolor='#EEEEEE'>" & HtmlText_es(ZusName(N, Wahl(N))) & "</td></tr>")
                    End If
                End If
            End If
        Next N
        Text = Text & ("</table><br>")


        'Analyse zu flagged

        Text = Text & X_Report(16)
        ' EssayFlag only inserts one extra clause before the sentence is closed.
        If EssayFlag Then
            Text = Text & X_Report(17)
        End If
        Text = Text & ". "

        If doForceFlag Then
            Text = Text & X_Report(18)
        End If
        ' The single-state note has two wordings, chosen by doForceFlag, so that it reads on
        ' correctly when the force note came first.
        If EE Then
            If doForceFlag Then
                Text = Text & X_Report(19)
            Else
                Text = Text & X_Report(20)
            End If
        End If

        Text = Text & "<br><br>"

        ' Analyse zu Prioritätswerten und graphische Darstellungen

        NumberDiag = 0
        ' k1 counts forced sections so that Name_Prio(k1) lines up with N. It is reused later as
        ' the smallest listed margin.
        k1 = 0


        For N = 1 To DesZahl

            ' A descriptor with a single state, or one fixed through ZWahl under ForceFlag, gets
            ' no section in either branch. A negative margin leads to the forced branch only under
            ' the same test that filled Name_Prio.
            If Akt_Prio(N) >= 0 Then
                ' nicht forcierte
                If ZusZahl(N) > 1 And (ZWahl(N) = 0 Or Not ForceFlag) Then
                    ' normal
                    Text = Text & "<br><b>" & X_Report(5) & " '" & HtmlText_es(DesName(N)) & "'</b><br>"

                    ' Vorab Begründungstexte ausgeben, falls vorhanden
                    TxtFlag = False
                    ' The justification texts for target N are in column N of Texte, one row per
                    ' source K.
                    For K = 1 To DesZahl
                        If Texte(K, N) <> "" Then TxtFlag = True
                    Next K
                    If TxtFlag Then
                        Text = Text & X_Report(21) & HtmlText_es(DesName(N)) & X_Report(22) & "<br><br>"
                        For K = 1 To DesZahl
                            loop1 = False
                            For ii = 1 To ZusZahl(N)
                                ' A source's text is printed only when its current state has a
                                ' nonzero CIM entry on some state of N. Sources without influence
                                ' are skipped even if they have text.
                                If CIM(K, Wahl(K), N, ii) <> 0 Then loop1 = True
                            Next ii
                            If Texte(K, N) = "" Then
                                Name_NA = X_Report(4)
                            Else
                                Name_NA = HtmlText_es(Texte(K, N))
                            End If
                            If loop1 Then
                                Text = Text & "<i>" & X_Report(23) & HtmlText_es(DesName(K)) & "': </i>" & Name_NA & "<br><br>"
                            End If
                        Next K
                    End If

                    ' Überschrift und Wahl drucken
                    If Opt1(N) Then
                        ' For an uninfluenced descriptor only a short sentence is written, with no
                        ' lists, chart or rival comparison, because every CIM entry into N is
                        ' zero.
                        Text = Text & X_Report(24) & HtmlText_es(DesName(N)) & X_Report(25) & HtmlText_es(ZusName(N, Wahl(N))) & X_Report(26) & " <br>"
                    Else
                        Text = Text & X_Report(21) & HtmlText_es(DesName(N))

                        Text = Text & X_Report(28) & HtmlText_es(ZusName(N, Wahl(N)))


                        'Graphik +

                        h = 0
                        ' Positive contributions fill diagram slots 1 to h with P_Diag = 1, and k2
                        ' keeps their count so that the negative ones can follow directly.
                        For K = 1 To DesZahl
                            If CIM(K, Wahl(K), N, Wahl(N)) > 0 Then
                                h = h + 1
                                G_Diag(h) = K
                                P_Diag(h) = 1
                                B_Diag(h) = CIM(K, Wahl(K), N, Wahl(N))
                            End If
                        Next K

                        k2 = h
                        ' h selects the "none" sentence or the singular or plural heading of the
                        ' list.
                        If h = 0 Then
                            ' kein Fall
                            Text = Text & X_Report(29)
                        Else
                            If h = 1 Then
                                Text = Text & X_Report(30) & "<br><ul>"
                            Else
                                Text = Text & X_Report(31) & "<br><ul>"
                            End If
                            For K = 1 To DesZahl
                                Wert = CIM(K, Wahl(K), N, Wahl(N))
                                If Wert > 0 Then
                                    Text = Text & "<li>" & HtmlText_es(DesName(K)) & ": " & HtmlText_es(ZusName(K, Wahl(K))) & X_Report(32) & Str(Wert) & ") </li>"
                                End If
                            Next K
                            Text = Text & ("</ul>")
                        End If

                        'Graphik -
                        h = 0
                        For K = 1 To DesZahl
                            If CIM(K, Wahl(K), N, Wahl(N)) < 0 Then
                                h = h + 1
                                ' Negative contributions continue after the positive ones with
                                ' P_Diag = -1. Example: 2 positive and 3 negative sources give
                                ' slots 1–2 and 3–5 and Z_Diag = 5. G_Diag(0) holds the descriptor
                                ' being discussed.
                                G_Diag(k2 + h) = K
                                P_Diag(k2 + h) = -1
                                B_Diag(k2 + h) = CIM(K, Wahl(K), N, Wahl(N))
                            End If
                        Next K
                        Z_Diag = k2 + h
                        G_Diag(0) = N

                        If h = 0 Then
                            ' kein Fall
                            Text = Text & X_Report(33)
                        Else
                            If h = 1 Then
                                Text = Text & X_Report(34) & "<br><ul>"
                            Else
                                Text = Text & X_Report(35) & "<br><ul>"
                            End If
                            For K = 1 To DesZahl
                                Wert = CIM(K, Wahl(K), N, Wahl(N))
                                If Wert < 0 Then
                                    Text = Text & "<li>" & HtmlText_es(DesName(K)) & ": " & HtmlText_es(ZusName(K, Wahl(K))) & X_Report(32) & Str(Wert) & ")</li>"
                                End If
                            Next K
                            Text = Text & ("</ul>")
                        End If

                        ' Prio

                        Wert = 0
                        ' This recomputes the total for the chosen state, because j from the first
                        ' pass was overwritten by later descriptors.
                        For K = 1 To DesZahl
                            Wert = Wert + CIM(K, Wahl(K), N, Wahl(N))
                        Next K
                        ' Str puts a leading space before non-negative numbers and a minus sign
                        ' before negative ones, so only positive totals get an explicit "+".
                        If Wert > 0 Then
                            Name_tmp = "+"
                        Else
                            Name_tmp = ""
                        End If

                        Text = Text & X_Report(36) & Name_tmp & Str(Wert) & ". "
                        If Wert > 0 Then
                            Text = Text & X_Report(37)
                        End If

                        ' Graphik darstellen

                        If Z_Diag > 0 And Z_Diag < 11 Then
                            NumberDiag = NumberDiag + 1
                            B_Diag(0) = Wert
                            TabDiag(0)
                            Text = Text & "<br><br><br>" & T_Diag
                            Text = Text & "<b>" & X_Report(38) & Str(NumberDiag) & ":</b> " & X_Report(39) & HtmlText_es(DesName(N)) & ": " & HtmlText_es(ZusName(N, Wahl(N))) & "'" & X_Report(40) & ".<br><br><br>"
                        End If

                        ' Text zu Verbindung mit Gegenwahl
                        If ZusZahl(N) = 2 Then
                            Text = Text & X_Report(42) & "<br>"
                        Else
                            Text = Text & X_Report(43) & "<br>"
                        End If

                        ' For each rival state i, h counts the supporting sources and Summe totals
                        ' all contributions, including negative ones.
                        For i = 1 To ZusZahl(N)
                            If i <> Wahl(N) Then
                                h = 0
                                Summe = 0
                                For K = 1 To DesZahl
                                    If CIM(K, Wahl(K), N, i) > 0 Then h = h + 1
                                    Summe = Summe + CIM(K, Wahl(K), N, i)
                                Next K

                                ' h = 0 appends X_Report(45) and opens no list, so the positive
                                ' loop below adds nothing and no </ul> is written.
                                If h = 0 Then
                                    Text = Text & "<br>" & X_Report(44) & HtmlText_es(ZusName(N, i)) & X_Report(45)
                                Else
                                    Text = Text & "<br>" & X_Report(44) & HtmlText_es(ZusName(N, i))
                                    If (h = 1) Then
                                        Text = Text & X_Report(46) & "<br><ul>"
                                    Else
                                        Text = Text & X_Report(47) & "<br><ul>"
                                    End If
                                End If

                                For K = 1 To DesZahl
                                    Wert = CIM(K, Wahl(K), N, i)
                                    If (Wert > 0) Then Text = Text & "<li>" & HtmlText_es(DesName(K)) & ": " & HtmlText_es(ZusName(K, Wahl(K))) & X_Report(32) & Str(Wert) & ")</li>"
                                Next K
                                If h > 0 Then Text = Text & ("</ul>")

                                ' h is recounted for the negative sources, which decide the second
                                ' list and its closing tag.
                                h = 0
                                For K = 1 To DesZahl
                                    If CIM(K, Wahl(K), N, i) < 0 Then h = h + 1
                                Next K

                                If h = 0 Then
                                    Text = Text & X_Report(48)
                                Else
                                    If (h = 1) Then
                                        Text = Text & X_Report(49) & "<br><ul>"
                                    Else
                                        Text = Text & X_Report(50) & "<br><ul>"
                                    End If

                                    For K = 1 To DesZahl
                                        Wert = CIM(K, Wahl(K), N, i)
                                        ' An entry equal to Code99 is labelled as a block instead
                                        ' of showing its number.
                                        If Wert = Code99 Then
                                            EE_tmp = " (bloqueo)"
                                        Else
                                            EE_tmp = X_Report(32) & Str(Wert) & ")"
                                        End If
                                        If (Wert < 0) Then Text = Text & "<li>" & HtmlText_es(DesName(K)) & ": " & HtmlText_es(ZusName(K, Wahl(K))) & EE_tmp & "</li>"
                                    Next K
                                End If

                                If h > 0 Then Text = Text & ("</ul>")

                                ' A rival total below Code99 + 1000000 is described as including
                                ' the block. Otherwise Trim removes the leading space that Str
                                ' adds.
                                If (Summe < Code99 + 1000000) Then
                                    EE_tmp = "el bloqueo incluido"
                                Else
                                    EE_tmp = "el valor de " & Trim(Str(Summe))
                                End If

                                Text = Text & X_Report(51) & EE_tmp & X_Report(52)

                                ' h now holds the index of the last rival visited: ZusZahl(N), or
                                ' one less when the chosen state is the last one. Example: ZusZahl
                                ' 3 and Wahl 3 give 2. The line break is omitted only after the
                                ' last rival of the last descriptor.
                                h = ZusZahl(N)
                                If Wahl(N) = ZusZahl(N) Then h = h - 1
                                If N < DesZahl Or i < h Then Text = Text & "<br>"
                            End If
                        Next i

                        ' Prio Auswertung
                        Text = Text & "<br>"
                        ' The closing sentence again uses singular or plural rival wording,
                        ' depending on the number of states.
                        If ZusZahl(N) = 2 Then
                            Text = Text & X_Report(53)
                        Else
                            Text = Text & X_Report(54)
                        End If
                        Text = Text & HtmlText_es(ZusName(N, Wahl(N))) & X_Report(55) & "<br>"

                        'nach Graphik
                    End If
                    ' Every normal section, including the short uninfluenced one, ends with a
                    ' blank line.
                    Text = Text & ("<br>")
                End If
            ElseIf ZusZahl(N) > 1 And (ZWahl(N) = 0 Or Not ForceFlag) Then
                ' forcierte
                k1 = k1 + 1
                ' Here Name_Prio(k1) equals N, so Texte(K, N) and Texte(K, Name_Prio(k1)) address
                ' the same entry.
                Text = Text & "<br><b>" & X_Report(5) & " '" & HtmlText_es(DesName(Name_Prio(k1))) & "'</b><br>"

                ' Vorab Begründungstexte ausgeben, falls vorhanden
                TxtFlag = False
                For K = 1 To DesZahl
                    If Texte(K, N) <> "" Then TxtFlag = True
                Next K
                If TxtFlag Then
                    Text = Text & X_Report(21) & HtmlText_es(DesName(Name_Prio(k1))) & X_Report(22) & "<br><br>"
                    For K = 1 To DesZahl
                        loop1 = False
                        For ii = 1 To ZusZahl(Name_Prio(k1))
                            If CIM(K, Wahl(K), Name_Prio(k1), ii) <> 0 Then loop1 = True
                        Next ii
                        If Texte(K, N) = "" Then
                            Name_NA = X_Report(4)
                        Else
                            Name_NA = HtmlText_es(Texte(K, Name_Prio(k1)))
                        End If
                        If loop1 Then
                            Text = Text & "<i>" & X_Report(23) & HtmlText_es(DesName(K)) & "': </i>" & Name_NA & "<br><br>"
                        End If
                    Next K
                End If

                ' Überschrift und Wahl drucken
                Text = Text & X_Report(21) & HtmlText_es(DesName(Name_Prio(k1)))
                Text = Text & X_Report(28) & HtmlText_es(ZusName(Name_Prio(k1), Wahl(Name_Prio(k1))))

                'Graphik +
                h = 0
                ' Diagram slots follow the same layout as in the normal branch: positive sources
                ' first, negative sources after k2.
                For K = 1 To DesZahl
                    If CIM(K, Wahl(K), Name_Prio(k1), Wahl(Name_Prio(k1))) > 0 Then
                        h = h + 1
                        G_Diag(h) = K
                        P_Diag(h) = 1
                        B_Diag(h) = CIM(K, Wahl(K), Name_Prio(k1), Wahl(Name_Prio(k1)))
                    End If
                Next K

                k2 = h
                If h = 0 Then
                    Text = Text & X_Report(29)
                Else
                    If h = 1 Then
                        Text = Text & X_Report(30) & "<br><ul>"
                    Else
                        Text = Text & X_Report(31) & "<br><ul>"
                    End If
                    For K = 1 To DesZahl
                        Wert = CIM(K, Wahl(K), Name_Prio(k1), Wahl(Name_Prio(k1)))
                        If Wert > 0 Then
                            Text = Text & "<li>" & HtmlText_es(DesName(K)) & ": " & HtmlText_es(ZusName(K, Wahl(K))) & X_Report(32) & Str(Wert) & ")</li>"
                        End If
                    Next K
                    Text = Text & ("</ul>")
                End If

                'Graphik -
                h = 0
                For K = 1 To DesZahl
                    If CIM(K, Wahl(K), Name_Prio(k1), Wahl(Name_Prio(k1))) < 0 Then
                        h = h + 1
                        G_Diag(k2 + h) = K
                        P_Diag(k2 + h) = -1
                        B_Diag(k2 + h) = CIM(K, Wahl(K), Name_Prio(k1), Wahl(Name_Prio(k1)))
                    End If
                Next K
                Z_Diag = k2 + h
                G_Diag(0) = Name_Prio(k1)

                If h = 0 Then
                    Text = Text & X_Report(33)
                Else
                    If h = 1 Then
                        Text = Text & X_Report(34) & "<br><ul>"
                    Else
                        Text = Text & X_Report(35) & "<br><ul>"
                    End If
                    For K = 1 To DesZahl
                        Wert = CIM(K, Wahl(K), Name_Prio(k1), Wahl(Name_Prio(k1)))
                        If Wert < 0 Then
                            ' In this branch the chosen state's own negative list also marks
                            ' Code99 entries as a block.
                            If Wert = Code99 Then
                                EE_tmp = " (bloqueo)"
                            Else
                                EE_tmp = X_Report(32) & Str(Wert) & ")"
                            End If
                            Text = Text & "<li>" & HtmlText_es(DesName(K)) & ": " & HtmlText_es(ZusName(K, Wahl(K))) & EE_tmp & "</li>"
                        End If
                    Next K
                    Text = Text & ("</ul>")
                End If

                ' Prio
                Wert = 0
                For K = 1 To DesZahl
                    Wert = Wert + CIM(K, Wahl(K), Name_Prio(k1), Wahl(Name_Prio(k1)))
                Next K
                ' Summe totals the support for Diff_Prio(k1), the rival that produced the negative
                ' margin, and is printed in the closing comparison.
                Summe = 0
                For K = 1 To DesZahl
                    Summe = Summe + CIM(K, Wahl(K), Name_Prio(k1), Diff_Prio(k1))
                Next K
                If Wert > 0 Then
                    Name_tmp = "+"
                Else
                    Name_tmp = ""
                End If

                ' A chosen-state total below Code99 + 1000000 is reported as blocked instead of as
                ' a number. X_Report(63) follows for any negative total.
                If Wert < Code99 + 1000000 Then
                    Text = Text & "Esta variante está sujeta a bloqueo. "
                Else
                    Text = Text & X_Report(36) & Name_tmp & Str(Wert) & ". "
                End If
                If Wert < 0 Then Text = Text & X_Report(63)
                Text = Text & "<br><br><br>"

                ' Graphik darstellen
                If Z_Diag > 0 And Z_Diag < 11 Then
                    ' The chart is drawn under the same 1-to-10 rule and with the same numbering
                    ' as in the normal branch.
                    NumberDiag = NumberDiag + 1
                    B_Diag(0) = Wert
                    TabDiag(0)
                    Text = Text & T_Diag
                    Text = Text & "<b>" & X_Report(38) & Str(NumberDiag) & ":</b>" & X_Report(39) & HtmlText_es(DesName(Name_Prio(k1))) & ": " & HtmlText_es(ZusName(Name_Prio(k1), Wahl(Name_Prio(k1)))) & "'" & X_Report(40) & ".<br><br><br>"
                End If

                ' Gegenwahl
                Text = Text & X_Report(64) & HtmlText_es(ZusName(Name_Prio(k1), Diff_Prio(k1)))
                If Wert > 0 Then
                    Text = Text & X_Report(65)
                Else
                    Text = Text & X_Report(66)
                End If

                ' h counts the rival's positive sources and j its negative ones. j is free because
                ' the first-pass value is no longer needed, and together they decide whether
                ' X_Report(27) joins the lists.
                h = 0
                For K = 1 To DesZahl
                    If CIM(K, Wahl(K), Name_Prio(k1), Diff_Prio(k1)) > 0 Then h = h + 1
                Next K
                If h = 0 Then
                    Text = Text & X_Report(67)
                Else
                    If h = 1 Then
                        Text = Text & X_Report(68) & "<br><ul>"
                    Else
                        Text = Text & X_Report(69) & "<br><ul>"
                    End If
                    For K = 1 To DesZahl
                        Wert = CIM(K, Wahl(K), Name_Prio(k1), Diff_Prio(k1))
                        If Wert > 0 Then Text = Text & "<li>" & HtmlText_es(DesName(K)) & ": " & HtmlText_es(ZusName(K, Wahl(K))) & X_Report(32) & Str(Wert) & ")</li>"
                    Next K
                    Text = Text & ("</ul>")
                End If

                j = 0
                For K = 1 To DesZahl
                    If CIM(K, Wahl(K), Name_Prio(k1), Diff_Prio(k1)) < 0 Then j = j + 1
                Next K
                If j = 0 Then
                    Text = Text & X_Report(70)
                Else
                    If j = 1 Then
                        Text = Text & X_Report(71) & "<br><ul>"
                    Else
                        Text = Text & X_Report(72) & "<br><ul>"
                    End If
                    For K = 1 To DesZahl
                        Wert = CIM(K, Wahl(K), Name_Prio(k1), Diff_Prio(k1))
                        If Wert < 0 Then Text = Text & "<li>" & HtmlText_es(DesName(K)) & ": " & HtmlText_es(ZusName(K, Wahl(K))) & X_Report(32) & Str(Wert) & ")</li>"
                    Next K
                    Text = Text & ("</ul>")
                End If

                If h > 0 Or j > 0 Then Text = Text & X_Report(27)
                If Summe > 0 Then
                    Name_tmp = "+"
                Else
                    Name_tmp = ""
                End If
                Text = Text & X_Report(73) & Name_tmp & Str(Summe) & X_Report(74) & HtmlText_es(ZusName(Name_Prio(k1), Wahl(Name_Prio(k1)))) & X_Report(75) & "<br>"
                Text = Text & ("<br>")
            End If
        Next N


        ' Prio vom großten zum kleinsten ordnen


        For N = 1 To DesZahl
            ' Sort_Prio starts as the identity, so each rank initially points to its own
            ' descriptor.
            Sort_Prio(N) = N
        Next N

        ' This is a bubble sort in descending order that swaps Akt_Prio together with Sort_Prio.
        ' Afterwards Akt_Prio(N) is the N-th largest margin and Sort_Prio(N) is its descriptor.
        ' The strict test keeps equal margins in descriptor order. Example: margins 2, -1, 5 give
        ' Sort_Prio 3, 1, 2 and Akt_Prio 5, 2, -1.
        Do
            loop1 = False
            For N = 1 To DesZahl - 1
                If Akt_Prio(N) < Akt_Prio(N + 1) Then
                    i = Sort_Prio(N)
                    Sort_Prio(N) = Sort_Prio(N + 1)
                    Sort_Prio(N + 1) = i
                    i = Akt_Prio(N)
                    Akt_Prio(N) = Akt_Prio(N + 1)
                    Akt_Prio(N + 1) = i
                    loop1 = True
                End If
            Next N
        Loop While loop1

        ' ZusammHäng. darstellen


        Text = Text & "<br><b>" & X_Report(76) & "</b><br>" & X_Report(77)
        ' The parenthetical opens only when at least one flag is set, and X_Report(12) joins the
        ' two clauses when both are.
        If KO_Trans(0) Or doForceFlag Then Text = Text & (" (")
        If KO_Trans(0) Then Text = Text & X_Report(78)
        If KO_Trans(0) And doForceFlag Then Text = Text & X_Report(12)
        If doForceFlag Then Text = Text & X_Report(79)
        If KO_Trans(0) Or doForceFlag Then Text = Text & X_Report(80)
        Text = Text & ":<br><br><b>" & X_Report(81) & "</b>" & X_Report(82) & "<br><br>"


        Text = Text & "<table cellpadding=5><tr><td style='border-bottom:solid windowtext .5pt'>" & X_Report(5) & "</td><td style='border-bottom:solid windowtext .5pt'>" & X_Report(83) & "</td><td style='border-bottom:solid windowtext .5pt'>" & X_Report(84) & "</td></tr>"


        ' h counts the zero margins among the listed rows, and k1 tracks the smallest one. Because
        ' k1 starts at 0, it never ends above zero.
        h = 0 : k1 = 0


        For N = 1 To DesZahl
            ' Rows are written only for multi-state, unfixed, influenced descriptors. The margin
            ' is read by rank and the descriptor through Sort_Prio(N).
            If ZusZahl(Sort_Prio(N)) > 1 And (ZWahl(Sort_Prio(N)) = 0 Or Not ForceFlag) And Not Opt1(Sort_Prio(N)) Then
                EE_tmp = Str(Akt_Prio(N))
                If Akt_Prio(N) = Code99 Then EE_tmp = "X"
                If Akt_Prio(N) = -Code99 Then EE_tmp = "-"
                Text = Text & "<tr><td>" & HtmlText_es(DesName(Sort_Prio(N))) & "</td><td>" & HtmlText_es(ZusName(Sort_Prio(N), Wahl(Sort_Prio(N)))) & "</td><td align='center'>" & EE_tmp & "</td><tr>"
                If Akt_Prio(N) = 0 Then h = h + 1
                If Akt_Prio(N) < k1 Then k1 = Akt_Prio(N)
            End If
        Next N


        Text = Text & "<tr><td style='border-top:solid windowtext .5pt'></td><td style='border-top:solid windowtext .5pt'></td><td style='border-top:solid windowtext .5pt'></td><tr>"
        Text = Text & "</table><br>"


        ' Without forced descriptors, the verdict names the zero-margin descriptors that pass the
        ' same filter as the table, in rank order. h chooses the singular or the plural wording.
        If k_Forc = 0 Then
            Text = Text & "<b>" & X_Report(85) & "</b><br>" & X_Report(86)
            If h = 1 Then
                Text = Text & X_Report(21)
                For N = 1 To DesZahl
                    If Akt_Prio(N) = 0 And (ZWahl(Sort_Prio(N)) = 0 Or Not ForceFlag) And ZusZahl(Sort_Prio(N)) > 1 And Not Opt1(Sort_Prio(N)) Then
                        Text = Text & "'" & HtmlText_es(DesName(Sort_Prio(N))) & "'"
                    End If
                Next N
                Text = Text & X_Report(87)
            End If
            If h > 1 Then
                Text = Text & X_Report(88)
                i = 0
                For N = 1 To DesZahl
                    If Akt_Prio(N) = 0 And (ZWahl(Sort_Prio(N)) = 0 Or Not ForceFlag) And ZusZahl(Sort_Prio(N)) > 1 And Not Opt1(Sort_Prio(N)) Then
                        i = i + 1
                        Text = Text & "'" & HtmlText_es(DesName(Sort_Prio(N))) & "'"
                        ' Same joining rule for h tied factors: commas, and X_Report(12) before
                        ' the last.
                        If i < h - 1 Then Text = Text & ", "
                        If i = h - 1 Then Text = Text & X_Report(12)
                    End If
                Next N
                Text = Text & X_Report(89)
            End If
        Else
            ' With forced descriptors, a single one is named together with its chosen state.
            ' X_Report(92) or X_Report(95) is added only when the smallest listed margin is
            ' exactly -1.
            Text = Text & "<b>" & X_Report(85) & "</b><br>" & X_Report(90)
            If k_Forc = 1 Then
                Text = Text & X_Report(91) & HtmlText_es(DesName(Name_Prio(1))) & ")"
                If k1 = -1 Then Text = Text & X_Report(92)
                Text = Text & X_Report(93) & HtmlText_es(ZusName(Name_Prio(1), Wahl(Name_Prio(1)))) & X_Report(94)
            Else
                If k1 = -1 Then Text = Text & X_Report(95)
            End If
        End If


        ' Closes the cell and outer table opened at the start of the page.
        Text = Text & "</td></tr></table></html>"


        ' The finished page is assigned once, replacing whatever the browser control showed
        ' before.
        frmKomment.webKomment.DocumentText = Text

    End Sub

    ''' <summary>
    ''' HtmlEncode escapes characters such as &lt;, &gt; and &amp;, so descriptor names, state names
    ''' and texts cannot alter the markup. The X_Report phrases and literal fragments are inserted
    ''' without it.
    ''' </summary>
    Private Function HtmlText_es(ByVal s As String) As String
        Return System.Net.WebUtility.HtmlEncode(s)
    End Function


End Module
