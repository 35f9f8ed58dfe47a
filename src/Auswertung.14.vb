' Builds a German HTML commentary on the current scenario and shows it in the browser control of
' frmKomment. Kommentar_dt first works out a consistency value for each descriptor: the impact
' balance of its chosen variant Wahl(d) minus the balance of its strongest alternative, with every
' balance summed from CIM over each descriptor's chosen variant. The text then follows a fixed
' order: project and descriptor notes, a colour-coded table of the scenario, a pro and contra
' discussion for each descriptor, a ranking by consistency value, and a conclusion. The diagrams
' are built by filling the shared G_Diag, P_Diag, B_Diag and Z_Diag arrays, then calling TabDiag
' and reading back T_Diag. All user text passes through AlsHtmlText before it goes into the
' markup.
Option Strict Off
Option Explicit On

Partial Module Auswertung
    Public Sub Kommentar_dt()
        ' Counters and accumulators are reused with different meanings in the successive blocks.
        ' zz, ii, gg, w and t10 are reset where each block starts using them. Only JJ deliberately
        ' carries a count from the positive to the negative diagram entries.
        Dim i, j, d, h, zz, gg, w, dd, hh, JJ, ii, ncross, cc As Integer
        Dim t, Farbe, t10 As String
        ' Arrays take indices up to 199 and are used from 1, so DesZahl must stay below 200. Cross
        ' holds each descriptor's consistency value and Cross2 its strongest alternative variant.
        ' Index and Dia are packed from 1 to ncross with the inconsistent descriptors and their
        ' strongest alternatives. Rang holds the ranking order.
        Dim Cross(199), Cross2(199), Dia(199), Rang(199), Index(199) As Integer
        Dim AbbNr As Integer
        Dim CrossFlag(199) As Boolean
        ' Diaverb is a scratch flag reused for several any-of tests. DiaverbFlag and Erzwungen
        ' record whether Tab. 1 showed single-variant or forced descriptors, which the sentence
        ' after the table refers to.
        Dim Diaverb, DiaverbFlag, fff, Erzwungen, Einfluss As Boolean
        ' CrossDa(d) is true when descriptor d receives no impact at all from any variant of any
        ' descriptor.
        Dim CrossDa(199) As Boolean


        '-----------------------------------------------------------------------------
        ' Textkommentierung der Ergebnisse
        '-----------------------------------------------------------------------------

        frmKomment.Text = X_frmSchritt_Komm
        ' Both flags are set only while Tab. 1 is being written, so the sentence that mentions the
        ' green and yellow cells must be built after that loop.
        Erzwungen = False
        DiaverbFlag = False

        ' The outer one-cell table opened here stays open for the whole commentary and is closed
        ' only when the text is handed to the browser control at the end.
        t = "<html><table><tr><td bgcolor='#408080'><font face='Arial' size='+1'><center><b>ScenarioWizard</b></center></font></td></tr><tr><td><br><br>"
        t = t + "<center><b><font size='+1'>Szenario-Kommentierung</font></center></b><br><br>"

        ' Texte(0, 0) holds the project information; the whole block is omitted when it is empty.
        If Texte(0, 0) <> "" Then
            t = t + "<b>" + X_PInfo + "</b><br>"
            t = t + AlsHtmlText(Texte(0, 0)) + "<br><br>"
        End If

        ' The topic section appears only if at least one descriptor has a note in Texte(d, 0).
        ' Once it is shown, every descriptor is listed, with a placeholder for those without a
        ' note.
        Diaverb = False
        For h = 1 To DesZahl
            If Texte(h, 0) <> "" Then Diaverb = True
        Next h

        If Diaverb Then
            t = t + "<b>Themenfeld</b><br><br>Das Themenfeld der Szenario-Analyse wird durch folgende Deskriptoren beschrieben:<br><br>"
            For d = 1 To DesZahl
                If Texte(d, 0) = "" Then
                    t10 = " - keine Erläuterung vorhanden - "
                Else
                    t10 = AlsHtmlText(Texte(d, 0))
                End If
                t = t + "<i>Deskriptor '" + AlsHtmlText(DesName(d)) + "': </i>" + t10 + "<br><br>"
            Next d
            ' The overview heading is written only together with the topic section; otherwise the
            ' scenario sentence follows the project information directly.
            t = t + "<br><b>Szenario-Übersicht</b><br><br>"
        End If

        ' suche nach Varianten, die keine Konsistenz besitzen

        For d = 1 To DesZahl
            ' zz becomes the balance of the chosen variant of d: the sum of the impacts each
            ' descriptor's chosen variant exerts on Wahl(d). The loop does not skip j = d.
            zz = 0
            For j = 1 To DesZahl
                zz = zz + CIM(j, Wahl(j), d, Wahl(d))
            Next j
            ' gg starts at -100000000 so that the first alternative with a higher sum replaces it.
            ' Because the comparison is strict, ties keep the earlier alternative. Cross(d) ends
            ' as the chosen balance minus the best alternative balance. For example, a chosen
            ' balance of 5 against alternatives scoring 3 and 7 gives Cross(d) = -2, with
            ' Cross2(d) naming the alternative that scored 7. With only one variant, neither value
            ' is assigned and both stay 0.
            gg = -100000000
            For i = 1 To ZusZahl(d)
                If i <> Wahl(d) Then
                    ii = 0
                    For j = 1 To DesZahl
                        ii = ii + CIM(j, Wahl(j), d, i)
                    Next j
                    If ii > gg Then gg = ii : Cross2(d) = i : Cross(d) = zz - ii
                End If
            Next i
            ' Values driven by a block are collapsed to two fixed markers. Anything below Code99 +
            ' 1000000 becomes Code99, and anything above -Code99 - 1000000 becomes -Code99. Tab. 1
            ' and Tab. 2 test for exactly these two values to choose the block colour and the X
            ' and - symbols.
            If Cross(d) < Code99 + 1000000 Then Cross(d) = Code99
            If Cross(d) > -Code99 - 1000000 Then Cross(d) = -Code99
        Next d

        ' Collects the inconsistent descriptors: a negative consistency value, more than one
        ' variant, and no forced choice while ForceFlag is on. Index and Dia are filled in
        ' ascending d, which the per-descriptor discussion relies on when it steps through them
        ' with hh.
        ncross = 0
        For d = 1 To DesZahl
            If Cross(d) < 0 And (ZWahl(d) = 0 Or Not ForceFlag) And (ZusZahl(d) > 1) Then
                ncross = ncross + 1
                Index(ncross) = d
                Dia(ncross) = Cross2(d)
            End If
        Next d


        ' suche nach einflussfreien Deskriptoren

        For d = 1 To DesZahl
            ' A descriptor counts as influence-free only when every CIM entry from any variant of
            ' any descriptor into any of its variants is zero, not just the entries for the chosen
            ' variants. Its balances are then all 0, so its consistency value is 0, and it is left
            ' out of Tab. 2.
            Diaverb = True
            For h = 1 To DesZahl
                For i = 1 To ZusZahl(h)
                    For j = 1 To ZusZahl(d)
                        If CIM(h, i, d, j) <> 0 Then
                            Diaverb = False
                        End If
                    Next j
                Next i
            Next h
            CrossDa(d) = Diaverb
        Next d


        ' fff records whether any influence-free descriptor exists; it only controls the note
        ' placed before Tab. 2.
        fff = False
        For d = 1 To DesZahl
            If CrossDa(d) Then
                fff = True
            End If
        Next d

        t = t + "Das in Tab. 1 beschriebene Szenario "

        If ncross = 0 Then
            t = t + "ist perfekt konsistent, d.h. die Bestandteile des Szenarios bilden ein Geflecht sich gegenseitig stützender Annahmen."

        Else
            ' The wording differs for one inconsistent descriptor and for several; ncross = 0 is
            ' handled by the If branch above.
            If ncross = 1 Then
                t = t + "ist in Deskriptor '" + AlsHtmlText(DesName(Index(1))) + "' inkonsistent (rot markiert). "
            End If
            If ncross > 1 Then
                t = t + "ist in den Deskriptoren "
                For d = 1 To ncross
                    t = t + "'" + AlsHtmlText(DesName(Index(d))) + "'"
                    ' The separators produce a German list. With three names, the first is
                    ' followed by ', ', the second by ' und ' and the last by nothing, giving 'A',
                    ' 'B' und 'C'.
                    If d < ncross - 1 Then t = t + ", "
                    If d = ncross - 1 Then t = t + " und "
                Next d
                t = t + " inkonsistent (rot markiert)."
            End If
        End If

        ' page-break-inside:avoid keeps the table together on one printed page; the same wrapper
        ' is used for the later tables and diagrams.
        t = t & "<p style='page-break-inside:avoid'>"

        t = t + "<br><br><b>Tab. 1:</b> Die Elemente des Szenarios<br><br><table border=1 cellpadding=4> "

        ' The cell colour is chosen in this order. A single variant is yellow and sets
        ' DiaverbFlag. A forced variant while ForceFlag is on is green and sets Erzwungen. A
        ' negative value is pink when it equals Code99 and red otherwise. Anything else is grey. A
        ' forced descriptor is shown green even when its value is negative.
        For d = 1 To DesZahl
            If ZusZahl(d) = 1 Then
                DiaverbFlag = True
                t = t + "<tr><td bgcolor='#DDDDDD'>" + AlsHtmlText(DesName(d)) + ":</td><td bgcolor='#FFFFD0'>" + AlsHtmlText(ZusName(d, Wahl(d))) + "</td></tr>"
            Else
                If ZWahl(d) > 0 And ForceFlag Then
                    t = t + "<tr><td bgcolor='#DDDDDD'>" + AlsHtmlText(DesName(d)) + ":</td><td bgcolor='#B0E0E0'>" + AlsHtmlText(ZusName(d, Wahl(d))) + "</td></tr>"
                    Erzwungen = True
                Else
                    If Cross(d) < 0 Then
                        If Cross(d) = Code99 Then
                            Farbe = "#FF80FF"
                        Else
                            Farbe = "#F0C0B0"
                        End If
                        t = t + "<tr><td bgcolor='#DDDDDD'>" + AlsHtmlText(DesName(d)) + ":</td><td bgcolor='" + Farbe + "'>" + AlsHtmlText(ZusName(d, Wahl(d))) + "</td></tr>"
                    Else
                        t = t + "<tr><td bgcolor='#DDDDDD'>" + AlsHtmlText(DesName(d)) + ":</td><td bgcolor='#EEEEEE'>" + AlsHtmlText(ZusName(d, Wahl(d))) + "</td></tr>"
                    End If
                End If
            End If
        Next d

        t = t + "</table></p><br>"


        ' The explanations are mentioned only when EssayFlag is set. The green and yellow cases
        ' are named only if Tab. 1 contained them, and the yellow sentence is worded differently
        ' when the green one precedes it.
        t = t + "Es folgt eine Einzelerörterung der Deskriptoren auf Basis der Cross-Impact Urteile"
        If EssayFlag Then
            t = t + " und ihrer Erläuterungen"
        End If
        t = t + ". "
        If Erzwungen Then
            t = t + "Szenario-Elemente, die durch Vorgaben erzwungen sind (grün markiert), bleiben dabei unberücksichtigt."
        End If
        If DiaverbFlag Then

            If Erzwungen Then
                t = t + " Auch Deskriptoren, für die keine Varianten formuliert sind (gelb markiert), werden nicht erörtert."
            Else
                t = t + " Deskriptoren, für die keine Varianten formuliert sind (gelb markiert), bleiben dabei unberücksichtigt."
            End If

        End If
        t = t + "<br><br>"
        ' AbbNr numbers the diagrams across both branches below. hh is the position in Index and
        ' Dia of the next inconsistent descriptor to be discussed.
        AbbNr = 0
        hh = 0
        For d = 1 To DesZahl
            ' Descriptors with a value of 0 or more get the full pro and contra discussion,
            ' provided they have several variants and no forced choice. Negative values fall to
            ' the ElseIf branch. Single-variant and forced descriptors get no section at all.
            If (Cross(d) >= 0) Then
                If ZusZahl(d) > 1 And (ZWahl(d) = 0 Or Not ForceFlag) Then
                    t = t + "<br><b>Deskriptor '" + AlsHtmlText(DesName(d)) + "'</b><br><br>"
                    Diaverb = False
                    For dd = 1 To DesZahl
                        If Texte(dd, d) <> "" Then Diaverb = True
                    Next dd
                    ' Impact notes are printed only when some descriptor has a note on d. Then
                    ' each descriptor whose chosen variant affects any variant of d is listed,
                    ' with a placeholder when its note is empty.
                    If Diaverb Then
                        t = t + "Für den Deskriptor '" + AlsHtmlText(DesName(d)) + "' sind unter den Bedingungen des Szenarios folgende Überlegungen relevant:<br><br>"
                        For h = 1 To DesZahl
                            Einfluss = False
                            For i = 1 To ZusZahl(d)
                                If CIM(h, Wahl(h), d, i) <> 0 Then
                                    Einfluss = True
                                End If
                            Next i
                            If Texte(h, d) = "" Then
                                t10 = " - keine Erläuterung vorhanden - "
                            Else
                                t10 = AlsHtmlText(Texte(h, d))
                            End If
                            If Einfluss Then t = t + "<i>Einfluss des Deskriptors '" + AlsHtmlText(DesName(h)) + "': </i>" + t10 + "<br><br>"
                        Next h
                    End If
                    ' An influence-free descriptor is declared consistent without showing any
                    ' balance, since every one of its variants scores 0.
                    If CrossDa(d) Then
                        t = t + "Der Deskriptor '" + AlsHtmlText(DesName(d)) + "' unterliegt keinen Einflüssen durch die anderen Deskriptoren. Für ihn sind daher alle Varianten denkbar und auch die gewählte Variante '" + AlsHtmlText(ZusName(d, Wahl(d))) + "' kann als konsistent gelten. <br>"
                    Else
                        t = t + "Für den Deskriptor '" + AlsHtmlText(DesName(d))
                        t = t + "' ist '" + AlsHtmlText(ZusName(d, Wahl(d)))

                        ' positive Diags

                        zz = 0
                        ' Positive impacts on the chosen variant go into the diagram arrays from
                        ' index 1, with P_Diag = 1 marking them as pro. JJ keeps their count so
                        ' that the negative impacts can be appended after them.
                        For h = 1 To DesZahl
                            If CIM(h, Wahl(h), d, Wahl(d)) > 0 Then
                                zz = zz + 1
                                G_Diag(zz) = h
                                P_Diag(zz) = 1
                                B_Diag(zz) = CIM(h, Wahl(h), d, Wahl(d))
                            End If
                        Next h

                        JJ = zz

                        If zz = 0 Then
                            t = t + "' angenommen. Für diese Variante spricht keines der anderen Szenario-Elemente. "
                        Else
                            If zz = 1 Then
                                t = t + "' angenommen. Für diese Variante spricht das folgende Szenario-Element:<br><ul>"
                            Else
                                t = t + "' angenommen. Für diese Variante sprechen folgende Szenario-Elemente:<br><ul>"
                            End If
                            For h = 1 To DesZahl
                                w = CIM(h, Wahl(h), d, Wahl(d))
                                If w > 0 Then
                                    t = t + "<li>" + AlsHtmlText(DesName(h)) + ": " + AlsHtmlText(ZusName(h, Wahl(h))) + " (Gewicht " + Str(w) + ") </li>"
                                End If
                            Next h
                            t = t + "</ul>"
                        End If

                        ' negative Diags

                        zz = 0
                        For h = 1 To DesZahl
                            If CIM(h, Wahl(h), d, Wahl(d)) < 0 Then
                                zz = zz + 1
                                G_Diag(JJ + zz) = h
                                P_Diag(JJ + zz) = -1
                                B_Diag(JJ + zz) = CIM(h, Wahl(h), d, Wahl(d))
                            End If
                        Next h

                        ' Z_Diag is the total number of diagram entries and G_Diag(0) the target
                        ' descriptor. Entries JJ + 1 to Z_Diag are the contra impacts, marked with
                        ' P_Diag = -1.
                        Z_Diag = JJ + zz
                        G_Diag(0) = d

                        If zz = 0 Then
                            t = t + "Gegen diese Variante spricht keines der anderen Szenario-Elemente. "
                        Else
                            If zz = 1 Then
                                t = t + "Gegen diese Variante spricht das folgende Szenario-Element:<br><ul>"
                            Else
                                t = t + "Gegen diese Variante sprechen folgende Szenario-Elemente:<br><ul>"
                            End If
                            For h = 1 To DesZahl
                                w = CIM(h, Wahl(h), d, Wahl(d))
                                If w < 0 Then
                                    t = t + "<li>" + AlsHtmlText(DesName(h)) + ": " + AlsHtmlText(ZusName(h, Wahl(h))) + " (Gewicht " + Str(w) + ")</li>"
                                End If
                            Next h
                            t = t + "</ul>"
                        End If

                        ' w is the full balance of the chosen variant, the same sum as the
                        ' unclamped zz at the top. Str puts a leading space before non-negative
                        ' numbers, so a balance of 5 prints as '+ 5'.
                        w = 0
                        For h = 1 To DesZahl
                            w = w + CIM(h, Wahl(h), d, Wahl(d))
                        Next h

                        If w > 0 Then t10 = "+" Else t10 = ""
                        t = t + "Damit ergibt sich für diese Variante eine Impact-Bilanz von " + t10 + Str(w) + ". "


                        ' Only a positive balance gets the sentence saying the pro arguments
                        ' prevail; a balance of 0 gets none.
                        If w > 0 Then
                            t = t + "Es überwiegen also die Argumente für diese Variante. "

                        End If

                        ' A diagram is drawn only when 1 to 10 descriptors contribute. B_Diag(0)
                        ' must hold the balance before TabDiag(0) runs, and T_Diag is read only
                        ' after that call, because TabDiag builds it from the shared arrays.
                        If Z_Diag > 0 And Z_Diag < 11 Then
                            AbbNr = AbbNr + 1
                            B_Diag(0) = w

                            t = t + "<p style='page-break-inside:avoid'>"

                            TabDiag(0)
                            t = t + "<br><br><br>" + T_Diag
                            t = t + "<b>Abb." + Str(AbbNr) + ":</b> Einflüsse auf das Szenario-Element '" + AlsHtmlText(DesName(d)) + ": " + AlsHtmlText(ZusName(d, Wahl(d))) + "'.</p><br><br><br>"

                        End If

                        ' The singular wording is used for exactly two variants, where only one
                        ' alternative exists.
                        If ZusZahl(d) = 2 Then
                            t = t + "Für die alternative Variante fällt die Bilanz der Pro- und Kontraargumente nicht günstiger aus, wie folgende Aufstellung zeigt:<br>"
                        Else
                            t = t + "Für keine der alternativen Varianten fällt die Bilanz der Pro- und Kontraargumente günstiger aus, wie folgende Aufstellung zeigt:<br>"
                        End If

                        ' For each alternative i, one pass counts its pro impacts in zz and sums
                        ' its balance in ii. A second pass counts the contra impacts, because zz
                        ' is reused for that count.
                        For i = 1 To ZusZahl(d)
                            If i <> Wahl(d) Then
                                zz = 0
                                ii = 0
                                For h = 1 To DesZahl
                                    If CIM(h, Wahl(h), d, i) > 0 Then
                                        zz = zz + 1
                                    End If
                                    ii = ii + CIM(h, Wahl(h), d, i)
                                Next h
                                If zz = 0 Then
                                    t = t + "<br>Für die Alternative '" + AlsHtmlText(ZusName(d, i)) + "' existieren keine Pro-Argumente "
                                Else
                                    t = t + "<br>Für die Alternative '" + AlsHtmlText(ZusName(d, i))
                                    If zz = 1 Then
                                        t = t + "' gilt folgendes Pro-Argument:<br><ul>"
                                    Else
                                        t = t + "' gelten folgende Pro-Argumente:<br><ul>"
                                    End If
                                End If
                                For h = 1 To DesZahl
                                    w = CIM(h, Wahl(h), d, i)
                                    If w > 0 Then
                                        t = t + "<li>" + AlsHtmlText(DesName(h)) + ": " + AlsHtmlText(ZusName(h, Wahl(h))) + " (Gewicht " + Str(w) + ")</li>"
                                    End If
                                Next h
                                If zz > 0 Then
                                    t = t + "</ul>"
                                End If
                                zz = 0
                                For h = 1 To DesZahl
                                    If CIM(h, Wahl(h), d, i) < 0 Then
                                        zz = zz + 1
                                    End If
                                Next h
                                If zz = 0 Then
                                    t = t + "und keine Kontra-Argumente. "
                                Else
                                    If zz = 1 Then
                                        t = t + "und folgendes Kontra-Argument:<br><ul>"
                                    Else
                                        t = t + "und folgende Kontra-Argumente:<br><ul>"
                                    End If
                                    For h = 1 To DesZahl
                                        w = CIM(h, Wahl(h), d, i)
                                        If w < 0 Then
                                            If w = Code99 Then
                                                t10 = " (Block)"
                                            Else
                                                t10 = " (Gewicht " + Str(w) + ")"
                                            End If
                                            t = t + "<li>" + AlsHtmlText(DesName(h)) + ": " + AlsHtmlText(ZusName(h, Wahl(h))) + t10 + "</li>"

                                        End If
                                    Next h
                                End If
                                If zz > 0 Then
                                    t = t + "</ul>"
                                End If

                                ' A balance below Code99 + 1000000 means a block dominates the
                                ' sum, so the text cites the block instead of a number. Trim
                                ' removes the leading space that Str adds.
                                If ii < Code99 + 1000000 Then
                                    t10 = "aufgrund des Blocks"
                                Else
                                    t10 = "mit " + Trim(Str(ii))
                                End If
                                t = t + "Die Bilanz der Pro- und Kontraargumente ist für diese Alternative " + t10 + " nicht besser als die Bilanz der gewählten Variante. "

                                ' Decides whether another alternative follows. zz is the highest
                                ' alternative index, one less when the chosen variant is the last;
                                ' for example, three variants with Wahl(d) = 3 give zz = 2. A
                                ' break is also added whenever d is not the last descriptor.
                                zz = ZusZahl(d)
                                If (Wahl(d) = ZusZahl(d)) Then
                                    zz = zz - 1
                                End If
                                If d < DesZahl Or i < zz Then
                                    t = t + "<br>"
                                End If
                            End If
                        Next i
                        t = t + "<br>"
                        If ZusZahl(d) = 2 Then
                            t = t + "Die Alternative ist also nicht glaubwürdiger als die gewählte Variante '"
                        Else
                            t = t + "Keine der Alternativen ist also glaubwürdiger als die gewählte Variante '"
                        End If
                        t = t + AlsHtmlText(ZusName(d, Wahl(d))) + "'. Die gewählte Variante ist daher als konsistent zu werten.<br>"
                    End If
                    t = t + "<br>"
                End If
            ElseIf ZWahl(d) = 0 Or Not ForceFlag Then
                hh = hh + 1

                t = t + "<br><b>Deskriptor '" + AlsHtmlText(DesName(Index(hh))) + "'</b><br><br>"
                Diaverb = False

                For dd = 1 To DesZahl
                    If Texte(dd, d) <> "" Then Diaverb = True
                Next dd
                If Diaverb Then
                    t = t + "Für den Deskriptor '" + AlsHtmlText(DesName(Index(hh))) + "' sind unter den Bedingungen des Szenarios folgende Überlegungen relevant:<br><br>"
                    For h = 1 To DesZahl
                        Einfluss = False
                        For i = 1 To ZusZahl(Index(hh))
                            If CIM(h, Wahl(h), Index(hh), i) <> 0 Then
                                Einfluss = True
                            End If
                        Next i
                        If Texte(h, d) = "" Then
                            t10 = " - keine Erläuterung vorhanden - "
                        Else
                            t10 = AlsHtmlText(Texte(h, Index(hh)))
                        End If
                        If Einfluss Then t = t + "<i>Einfluss des Deskriptors '" + AlsHtmlText(DesName(h)) + "': </i>" + t10 + "<br><br>"
                    Next h
                End If


                t = t + "Für den Deskriptor '" + AlsHtmlText(DesName(Index(hh)))
                t = t + "' ist '" + AlsHtmlText(ZusName(Index(hh), Wahl(Index(hh))))

                'positive Diags

                zz = 0
                ' Same collection of pro impacts as in the consistent branch, so that TabDiag
                ' draws the chosen variant of Index(hh).
                For h = 1 To DesZahl
                    If CIM(h, Wahl(h), Index(hh), Wahl(Index(hh))) > 0 Then
                        zz = zz + 1
                        G_Diag(zz) = h
                        P_Diag(zz) = 1
                        B_Diag(zz) = CIM(h, Wahl(h), Index(hh), Wahl(Index(hh)))
                    End If
                Next h

                JJ = zz

                If zz = 0 Then
                    t = t + "' angenommen. Für diese Variante spricht jedoch keines der anderen Szenario-Elemente. "
                Else
                    If zz = 1 Then
                        t = t + "' angenommen. Für diese Variante spricht folgendes Szenario-Element:<br><ul>"
                    Else
                        t = t + "' angenommen. Für diese Variante sprechen folgende Szenario-Elemente:<br><ul>"
                    End If
                    For h = 1 To DesZahl
                        w = CIM(h, Wahl(h), Index(hh), Wahl(Index(hh)))
                        If w > 0 Then
                            t = t + "<li>" + AlsHtmlText(DesName(h)) + ": " + AlsHtmlText(ZusName(h, Wahl(h))) + " (Gewicht " + Str(w) + ")</li>"
                        End If
                    Next h
                    t = t + "</ul>"
                End If

                'negative Diags

                zz = 0
                For h = 1 To DesZahl
                    If CIM(h, Wahl(h), Index(hh), Wahl(Index(hh))) < 0 Then
                        zz = zz + 1
                        G_Diag(JJ + zz) = h
                        P_Diag(JJ + zz) = -1
                        B_Diag(JJ + zz) = CIM(h, Wahl(h), Index(hh), Wahl(Index(hh)))
                    End If
                Next h

                ' The diagram target is Index(hh), and the entry count covers both the pro and the
                ' contra impacts.
                Z_Diag = JJ + zz
                G_Diag(0) = Index(hh)

                If zz = 0 Then
                    t = t + "Gegen diese Variante spricht keines der anderen Szenario-Elemente. "
                Else
                    If zz = 1 Then
                        t = t + "Gegen diese Variante spricht folgendes Szenario-Element:<br><ul>"
                    Else
                        t = t + "Gegen diese Variante sprechen folgende Szenario-Elemente:<br><ul>"
                    End If
                    For h = 1 To DesZahl
                        w = CIM(h, Wahl(h), Index(hh), Wahl(Index(hh)))
                        If w < 0 Then
                            ' Here a contra weight equal to Code99 is shown as a block instead of
                            ' a number.
                            If w = Code99 Then
                                t10 = " (Block)"
                            Else
                                t10 = " (Gewicht " + Str(w) + ")"
                            End If
                            t = t + "<li>" + AlsHtmlText(DesName(h)) + ": " + AlsHtmlText(ZusName(h, Wahl(h))) + t10 + "</li>"
                        End If
                    Next h
                    t = t + "</ul>"
                End If

                ' w is the balance of the chosen variant and ii the balance of the strongest
                ' alternative Dia(hh). Before clamping, ii - w equals the magnitude of the
                ' descriptor's negative consistency value.
                w = 0
                For h = 1 To DesZahl
                    w = w + CIM(h, Wahl(h), Index(hh), Wahl(Index(hh)))
                Next h

                ii = 0
                For h = 1 To DesZahl
                    ii = ii + CIM(h, Wahl(h), Index(hh), Dia(hh))
                Next h

                If w > 0 Then t10 = "+" Else t10 = ""
                ' When a block dominates the balance of the chosen variant, the number is replaced
                ' by a sentence about the block.
                If w < Code99 + 1000000 Then
                    t = t + "Damit unterliegt diese Variante einem Block. "
                Else
                    t = t + "Damit ergibt sich für diese Variante eine Impact-Bilanz von " + t10 + Str(w) + ". "
                End If

                If w < 0 Then
                    t = t + "Es überwiegen also die Argumente gegen diese Variante."
                End If

                t = t + "<br><br><br>"

                ' Same diagram rules as in the consistent branch: 1 to 10 entries, with B_Diag(0)
                ' set before TabDiag(0) and T_Diag read after it.
                If Z_Diag > 0 And Z_Diag < 11 Then
                    AbbNr = AbbNr + 1
                    B_Diag(0) = w
                    t = t + "<p style='page-break-inside:avoid'>"
                    TabDiag(0)
                    t = t + T_Diag
                    t = t + "<b>Abb." + Str(AbbNr) + ":</b> Einflüsse auf das Szenario-Element '" + AlsHtmlText(DesName(Index(hh))) + ": " + AlsHtmlText(ZusName(Index(hh), Wahl(Index(hh)))) + "'.</p><br><br><br>"
                End If

                t = t + "Die Bilanz der Pro- und Kontraargumente für die alternative Variante '" + AlsHtmlText(ZusName(Index(hh), Dia(hh)))
                ' The connective depends on the sign of w: 'jedoch' after a positive balance,
                ' 'demgegenüber' otherwise. w is read here before the lists below reuse it for
                ' single weights.
                If w > 0 Then
                    t = t + "' ist jedoch überzeugender. "
                Else
                    t = t + "' ist demgegenüber überzeugender. "
                End If

                ' zz and cc count the pro and contra impacts on the alternative. Together they
                ' decide whether the sentence built around 'Hier stehen ... gegenüber' needs its
                ' closing verb.
                zz = 0
                For h = 1 To DesZahl
                    If CIM(h, Wahl(h), Index(hh), Dia(hh)) > 0 Then
                        zz = zz + 1
                    End If
                Next h

                If zz = 0 Then
                    t = t + "Hier existieren keine Pro-Argumente und "
                Else
                    If zz = 1 Then
                        t = t + "Hier stehen dem Pro-Argument:<br><ul>"
                    Else
                        t = t + "Hier stehen den Pro-Argumenten:<br><ul>"
                    End If
                    For h = 1 To DesZahl
                        w = CIM(h, Wahl(h), Index(hh), Dia(hh))
                        If w > 0 Then
                            t = t + "<li>" + AlsHtmlText(DesName(h)) + ": " + AlsHtmlText(ZusName(h, Wahl(h))) + " (Gewicht " + Str(w) + ")</li>"
                        End If
                    Next h
                    t = t + "</ul>"
                End If

                cc = 0
                For h = 1 To DesZahl
                    If CIM(h, Wahl(h), Index(hh), Dia(hh)) < 0 Then
                        cc = cc + 1
                    End If
                Next h

                If cc = 0 Then
                    t = t + "keine Kontraargumente "
                Else
                    If cc = 1 Then
                        t = t + "das Kontraargument:<br><ul>"
                    Else
                        t = t + "die Kontraargumente:<br><ul>"
                    End If
                    For h = 1 To DesZahl
                        w = CIM(h, Wahl(h), Index(hh), Dia(hh))
                        If w < 0 Then
                            t = t + "<li>" + AlsHtmlText(DesName(h)) + ": " + AlsHtmlText(ZusName(h, Wahl(h))) + " (Gewicht " + Str(w) + ")</li>"
                        End If
                    Next h
                    t = t + "</ul>"
                End If

                If zz > 0 Or cc > 0 Then

                    t = t + "gegenüber"

                End If

                ' ii still holds the alternative's balance from above, because only w was reused
                ' in the lists.
                If ii > 0 Then t10 = "+" Else t10 = ""
                t = t + ". Die alternative Variante erreicht also eine Impact-Bilanz von " + t10 + Str(ii) + " und wäre damit glaubwürdiger. Die in Tab. 1 gewählte Variante '" + AlsHtmlText(ZusName(Index(hh), Wahl(Index(hh)))) + "' ist folglich als inkonsistent zu werten.<br>"


                t = t + "<br>"

            End If
        Next d


        '------------------------------------------------------------------
        ' Liste nach der Festigkeit ordnen
        '------------------------------------------------------------------

        For d = 1 To DesZahl
            ' Rang starts as the identity order. The bubble sort below orders Cross descending and
            ' swaps Rang along with it, repeating passes until one makes no swap. Afterwards Cross
            ' is indexed by rank, so Cross(h) belongs to descriptor Rang(h), not to descriptor h.
            ' Equal values are never swapped, so they keep their descriptor order.
            Rang(d) = d
        Next d

        Do
            Diaverb = False
            For h = 1 To DesZahl - 1
                If Cross(h) < Cross(h + 1) Then
                    i = Rang(h)
                    Rang(h) = Rang(h + 1)
                    Rang(h + 1) = i
                    i = Cross(h)
                    Cross(h) = Cross(h + 1)
                    Cross(h + 1) = i
                    Diaverb = True
                End If
            Next h
        Loop Until Diaverb = False

        t = t + "<br><b>Festigkeit der Szenario-Annahmen</b><br><br>Die einzelnen Annahmen des Szenarios werden mit unterschiedlicher Festigkeit durch die jeweils anderen Annahmen gestützt. Der Grad der Festigkeit der getroffenen Annahme für einen Deskriptor lässt sich durch den Konsistenzwert ausdrücken, der angibt, um wieviel die Impact-Bilanz der angenommenen Variante die Impact-Bilanz der besten alternativen Variante überschreitet (bzw. hinter ihr zurückbleibt). Als Rangfolge der Deskriptoren nach absteigender Festigkeit geordnet ergibt sich"

        ' The parenthetical note names only the groups that actually occur and joins them with
        ' 'und' when both do.
        If (fff Or Erzwungen) Then
            t = t & " ("
        End If

        If (fff) Then
            t = t & "einflussfreie Deskriptoren "
        End If

        If (fff And Erzwungen) Then
            t = t & "und "
        End If

        If (Erzwungen) Then
            t = t + "Deskriptoren mit erzwungenen Varianten "
        End If

        If (fff Or Erzwungen) Then
            t = t + "bleiben unberücksichtigt)"
        End If

        t = t + ":<br><br><p style='page-break-inside:avoid'>"

        t = t + "<b>Tab. 2:</b> Konsistenz-Rangfolge der Deskriptoren<br><br>"
        t = t + "<table cellpadding=5><tr><td style='border-bottom:solid windowtext .5pt'>Deskriptor</td><td style='border-bottom:solid windowtext .5pt'>Variante</td><td style='border-bottom:solid windowtext .5pt'>Konsistenz</td></tr>"

        ' zz counts listed descriptors whose value is exactly 0. gg tracks the lowest listed value
        ' and starts at 0, so it changes only for negative values. Forced, single-variant and
        ' influence-free descriptors are skipped, matching the note above the table.
        zz = 0
        gg = 0
        For h = 1 To DesZahl
            If ZusZahl(Rang(h)) > 1 And (ZWahl(Rang(h)) = 0 Or Not ForceFlag) And Not CrossDa(Rang(h)) Then
                ' X marks the block marker Code99 and '-' the opposite marker -Code99; all other
                ' values print as numbers.
                t10 = Str(Cross(h))
                If Cross(h) = Code99 Then
                    t10 = "X"
                End If
                If Cross(h) = -Code99 Then
                    t10 = "-"
                End If
                t = t + "<tr><td>" + AlsHtmlText(DesName(Rang(h))) + "</td><td>" + AlsHtmlText(ZusName(Rang(h), Wahl(Rang(h)))) + "</td><td align='center'>" + t10 + "</td><tr>"
                If Cross(h) = 0 Then
                    zz = zz + 1
                End If
                If Cross(h) < gg Then
                    gg = Cross(h)
                End If
            End If
        Next h
        t = t + "<tr><td style='border-top:solid windowtext .5pt'></td><td style='border-top:solid windowtext .5pt'></td><td style='border-top:solid windowtext .5pt'></td><tr>"

        t = t + "</table></p><br>"

        ' The conclusion depends on whether any inconsistent descriptor was found. In the
        ' consistent case, descriptors with value 0 are named as the weakest points.
        If ncross = 0 Then

            t = t + "<b>Fazit:</b><br><br> Für alle Deskriptoren sind in diesem Szenario also gegenseitig verträgliche Varianten ausgewählt worden. Das Szenario kann daher als in seinem inneren Aufbau konsistent bewertet werden. "

            If zz = 1 Then

                t = t + "Für den Deskriptor "

                For h = 1 To DesZahl
                    ' Uses the same filter as Tab. 2, so exactly the zz descriptors counted there
                    ' are named.
                    If Cross(h) = 0 And (ZWahl(Rang(h)) = 0 Or Not ForceFlag) And ZusZahl(Rang(h)) > 1 And Not CrossDa(Rang(h)) Then t = t + "'" + AlsHtmlText(DesName(Rang(h))) + "'"
                Next h

                t = t + " wird die angenommene Variante allerdings nur verhältnismäßig schwach durch die anderen Szenario-Elemente gestützt. Störeinflüsse auf diesen Deskriptor könnten am leichtesten zu einer Destabilisierung des Szenarios führen."
            End If

            If zz > 1 Then
                t = t + "Für die Deskriptoren "
                w = 0
                For h = 1 To DesZahl
                    If Cross(h) = 0 And (ZWahl(Rang(h)) = 0 Or Not ForceFlag) And ZusZahl(Rang(h)) > 1 And Not CrossDa(Rang(h)) Then
                        w = w + 1
                        t = t + "'" + AlsHtmlText(DesName(Rang(h))) + "'"
                        ' Same list joining as in the opening sentence. For example, with zz = 2
                        ' the first name is followed by ' und ' and the second by nothing.
                        If w < zz - 1 Then
                            t = t + ", "
                        End If
                        If w = zz - 1 Then
                            t = t + " und "
                        End If
                    End If
                Next h
                t = t + " werden die angenommenen Varianten allerdings nur verhältnismäßig schwach durch die anderen Szenarioannahmen gestützt. Störeinflüsse auf diese Deskriptoren könnten am leichtesten zu einer Destabilisierung des Szenarios führen."
            End If

        Else

            t = t + "<b>Fazit:</b><br><br> Das Szenario enthält also Elemente, die in einem logischen Spannungsverhältnis zueinander stehen. Der inneren Aufbau dieses Szenarios muss daher insgesamt als inkonsistent bewertet werden. "

            If ncross = 1 Then
                t = t + "Allerdings ist nur ein Deskriptor (" + AlsHtmlText(DesName(Index(1))) + ") inkonsistent"
                ' gg = -1 means the lowest listed value is -1, the smallest possible shortfall for
                ' integer balances, so the inconsistency is described as very weak.
                If gg = -1 Then t = t + " und dies überdies auch nur sehr schwach"
                t = t + ". Unter der Voraussetzung, dass die hier gewählte Variante (" + AlsHtmlText(ZusName(Index(1), Wahl(Index(1)))) + ") durch einen hinreichend starken externen Zusatzeinfluss unterstützt wird, könnte das Szenario stabilisiert werden. "
            Else
                ' With several inconsistent descriptors, the mitigating sentence appears only when
                ' none of the listed values falls below -1.
                If gg = -1 Then
                    t = t + "Allerdings sind die Inkonsistenzen nur schwach ausgeprägt. Vor dem Hintergrund der unvermeidlichen Unsicherheiten der Cross-Impact Urteile kann das Szenario daher mit Einschränkungen dennoch in Betracht gezogen werden."
                End If
            End If

        End If

        ' Closes the outer table opened at the start and hands the finished document to the
        ' browser control for display.
        frmKomment.webKomment.DocumentText = t & "</td></tr></table></html>"

    End Sub

    ''' <summary>
    ''' Escapes characters such as &lt;, &gt; and &amp; so that names and notes entered by the user
    ''' appear literally instead of being read as markup.
    ''' </summary>
    Private Function AlsHtmlText(ByVal s As String) As String
        Return System.Net.WebUtility.HtmlEncode(s)
    End Function

End Module
