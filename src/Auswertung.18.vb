' Evaluates a cross-impact model held in shared module state: descriptor count DesZahl, state
' counts ZusZahl, the impact array CIM, the scenario strings SznList and the chosen states Wahl.
' SystemGrid plots each descriptor's summed active influence against its passive influence on
' frmGrafik. Raumgewichte and Raumgewichte_Test fill gList with one weight per scenario.
' BookOfReasons writes four linked HTML pages into SystemPfad and shows them as a frameset in
' frmKomment, and BookOfReasons_Link prepares anchor tags into the explanations page. Scenario
' strings are read everywhere by taking the character at position 2*d as the state number of
' descriptor d.
Partial Module Auswertung

#Region " Objects "

#End Region

#Region " Subs "

    '##########################################################################################
    '                                                                            SystemGrid
    '##########################################################################################

    Sub SystemGrid()
        ' Computes an active sum ACT (row, influence exerted) and a passive sum PAS (column,
        ' influence received) per descriptor, then draws the scatter plot, its axes and a legend
        ' directly on frmGrafik. The fixed arrays hold indices up to 199, so DesZahl must stay
        ' below 200.
        Dim i, j, n, k As Integer
        Dim ACT(199), PAS(199) As Single
        Dim h, v, v_max, delta As Single
        Dim txt As String
        Dim stopflag As Boolean
        ' Marks descriptors whose rows contain a Code99 entry; those labels are drawn in violet.
        Dim KrumFlag() As Boolean
        Dim ActiveExists As Boolean
        Dim penBlack As New System.Drawing.Pen(System.Drawing.Color.Black)
        Dim drawString As System.Drawing.Graphics
        Dim drawFont As System.Drawing.Font
        Dim brushBlack As System.Drawing.Brush
        Dim brushViolet As System.Drawing.Brush
        Dim p1, p2 As Integer
        Dim Xtop, Ytop As Integer
        Dim form_w, form_h As Integer
        Dim Width, Height As Integer
        Dim SizeBox As System.Drawing.SizeF

        ' Drawing goes through a Graphics object created from the form, not through a Paint
        ' handler; it is disposed at the end of the method.
        drawString = frmGrafik.CreateGraphics
        drawFont = frmGrafik.Font
        frmGrafik.Height = 0.8 * frmMain.Height
        frmGrafik.Width = 0.9 * frmMain.Width
        frmGrafik.Text = frmMain.mnuSystemGrid.Text & " " & CIMDateiName
        drawString.Clear(Color.White)
        brushBlack = System.Drawing.Brushes.Black
        brushViolet = System.Drawing.Brushes.DarkViolet
        ReDim KrumFlag(DesZahl)
        v_max = 0

        ' With the step window open and hidden rows selected, only the currently chosen states
        ' Wahl count, and only positive impacts are added. Otherwise every state pair is averaged
        ' over absolute values.
        If frmSchritt.Visible And frmSchritt.chkHiddenRows.Checked Then
            For p1 = 1 To DesZahl
                v = 0
                For p2 = 1 To DesZahl
                    ' Row direction: impact of descriptor p1 in its chosen state on p2 in its
                    ' chosen state, summed into the active value of p1.
                    h = CIM(p1, Wahl(p1), p2, Wahl(p2))
                    If h > 0 Then
                        v += h
                    End If
                Next p2
                ACT(p1) = v
                If v > v_max Then
                    v_max = v
                End If
                v = 0
                For p2 = 1 To DesZahl
                    ' Column direction: impacts from every p2 onto p1, summed into the passive
                    ' value of p1.
                    h = CIM(p2, Wahl(p2), p1, Wahl(p1))
                    If h > 0 Then
                        v += h
                    End If
                Next p2
                PAS(p1) = v
                If v > v_max Then
                    v_max = v
                End If
            Next p1
        Else
            stopflag = False
            For p1 = 1 To DesZahl
                v = 0
                KrumFlag(p1) = False
                For p2 = 1 To DesZahl
                    h = 0
                    ' Sums all ZusZahl(p1)*ZusZahl(p2) cells of the sub-matrix. Example: 2 and 3
                    ' states give 6 cells, so absolute values 1,0,2,0,1,2 add to 6 and contribute
                    ' 6/6 = 1 to v.
                    For i = 1 To ZusZahl(p1)
                        For j = 1 To ZusZahl(p2)
                            ' A Code99 cell is counted as CIMax instead of its own value. It flags
                            ' p1 for violet drawing and sets stopflag so the X_SysGrid1 note is
                            ' printed under the legend.
                            If CIM(p1, i, p2, j) = Code99 Then
                                h += CIMax
                                KrumFlag(p1) = True
                                stopflag = True
                            Else
                                h += Math.Abs(CIM(p1, i, p2, j))
                            End If
                        Next j
                    Next i
                    v += h / (ZusZahl(p1) * ZusZahl(p2))
                Next p2
                ACT(p1) = v
                If v > v_max Then
                    v_max = v
                End If
                v = 0
                For p2 = 1 To DesZahl
                    h = 0
                    For i = 1 To ZusZahl(p1)
                        For j = 1 To ZusZahl(p2)
                            ' Passive direction reads the sub-matrix transposed. Code99 counts as
                            ' CIMax here too, but KrumFlag is set only from the active direction.
                            If CIM(p2, j, p1, i) = Code99 Then
                                h += CIMax
                            Else
                                h += Math.Abs(CIM(p2, j, p1, i))
                            End If
                        Next j
                    Next i
                    v += h / (ZusZahl(p1) * ZusZahl(p2))
                Next p2
                PAS(p1) = v
                If v > v_max Then
                    v_max = v
                End If
            Next p1
        End If

        ' Pads the axis by 5% so the largest point is not drawn on the frame. The zero fallback
        ' keeps the later divisions by v_max defined when every sum is 0.
        v_max = 1.05 * v_max
        If v_max = 0 Then v_max = 1
        Height = frmGrafik.Height
        Width = frmGrafik.Height
        ' The plot frame starts at 10% horizontally and 5% vertically, with size 80% by 75%. All
        ' later point and tick positions use the same fractions so that they land inside it.
        Xtop = 0.1 * Height
        Ytop = 0.05 * Width
        form_w = 0.8 * Height
        form_h = 0.75 * Width
        drawString.DrawRectangle(penBlack, Xtop, Ytop, form_w, form_h)

        ' Chooses a tick step from the axis maximum. Example: v_max 20 gives delta 5 and n =
        ' Int(20/5) = 4 ticks labelled 5, 10, 15 and 20.
        delta = 1
        If v_max >= 7 Then delta = 2
        If v_max >= 14 Then delta = 5
        If v_max >= 35 Then delta = 10
        If v_max >= 70 Then delta = 25
        If v_max >= 175 Then delta = 50
        n = Int(v_max / delta)
        For p1 = 1 To n
            txt = Format(delta * p1, "##0")
            SizeBox = drawString.MeasureString(txt, drawFont)
            ' Maps a value to a pixel on the passive (horizontal) axis: 0 lands on the left frame
            ' edge and v_max on the right edge at 90%.
            Xtop = 0.1 * Height + 0.8 * Height * delta * p1 / v_max
            Ytop = 0.05 * Width
            drawString.DrawLine(penBlack, Xtop, Ytop, Xtop, Ytop + 10)
            Ytop = 0.8 * Width
            drawString.DrawLine(penBlack, Xtop, Ytop, Xtop, Ytop - 10)
            drawString.DrawString(txt, drawFont, brushBlack, Xtop - SizeBox.Width / 2, Ytop + 5)
            Xtop = 0.1 * Height
            ' Vertical axis runs upward from the bottom edge at 80% of the frame. Example: a value
            ' equal to v_max/2 lands 37.5% above that edge.
            Ytop = 0.8 * Width - 0.75 * Width * delta * p1 / v_max
            drawString.DrawLine(penBlack, Xtop, Ytop, Xtop + 10, Ytop)
            ' Left labels are right-aligned against the axis, using the width measured for the
            ' same text.
            drawString.DrawString(txt, drawFont, brushBlack, Xtop - SizeBox.Width - 5, Ytop - SizeBox.Height / 2)
            Xtop = 0.9 * Height
            drawString.DrawLine(penBlack, Xtop, Ytop, Xtop - 10, Ytop)
        Next p1

        txt = X_SystemGrid_Passive
        SizeBox = drawString.MeasureString(txt, drawFont)
        Xtop = 0.1 * Height + form_w / 2 - SizeBox.Width / 2
        Ytop = 0.85 * Width
        drawString.DrawString(txt, drawFont, brushBlack, Xtop, Ytop)
        txt = X_SystemGrid_Active
        Xtop = 0.1 * Height
        Ytop = 0.01 * Width
        drawString.DrawString(txt, drawFont, brushBlack, Xtop, Ytop)

        ' Each descriptor is drawn as its short name DesNameK, centred on its passive and active
        ' coordinates.
        For p1 = 1 To DesZahl
            Xtop = 0.1 * Height + 0.8 * Height * PAS(p1) / v_max
            Ytop = 0.8 * Width - 0.75 * Width * ACT(p1) / v_max
            txt = DesNameK(p1)
            SizeBox = drawString.MeasureString(txt, drawFont)
            If KrumFlag(p1) Then
                drawString.DrawString(txt, drawFont, brushViolet, Xtop - SizeBox.Width / 2, Ytop - SizeBox.Height / 2)
            Else
                drawString.DrawString(txt, drawFont, brushBlack, Xtop - SizeBox.Width / 2, Ytop - SizeBox.Height / 2)
            End If
        Next p1

        ' The legend column starts at 95% to the right of the plot, at the plot's top edge.
        Xtop = 0.95 * Height
        Ytop = 0.05 * Width
        ' Line spacing k comes from the measured height of "Ay", which covers both ascenders and
        ' descenders.
        SizeBox = drawString.MeasureString("Ay", drawFont)
        k = 1.2 * SizeBox.Height
        ' Up to four times the font is reduced by one point below SGrad and the spacing factor
        ' lowered, whenever the legend (DesZahl lines of k pixels) would be taller than Width.
        If DesZahl * k > Width Then
            frmGrafik.Font = New System.Drawing.Font("Arial", SGrad - 1, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0)
            drawFont = frmGrafik.Font
            k = 1.2 * SizeBox.Height
        End If
        If DesZahl * k > Width Then
            frmGrafik.Font = New System.Drawing.Font("Arial", SGrad - 2, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0)
            drawFont = frmGrafik.Font
            k = 1.1 * SizeBox.Height
        End If
        If DesZahl * k > Width Then
            frmGrafik.Font = New System.Drawing.Font("Arial", SGrad - 3, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0)
            drawFont = frmGrafik.Font
            k = 1.0 * SizeBox.Height
        End If
        If DesZahl * k > Width Then
            frmGrafik.Font = New System.Drawing.Font("Arial", SGrad - 4, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, 0)
            drawFont = frmGrafik.Font
            k = 1.0 * SizeBox.Height
        End If

        h = 0
        ' ActiveExists stays true only if every short name is a prefix of its long name. In that
        ' case just the long names are listed. Otherwise a column of short names is followed by ":
        ' " and the long name.
        ActiveExists = True
        For p1 = 1 To DesZahl
            If Left(DesName(p1), Len(DesNameK(p1))) <> DesNameK(p1) Then ActiveExists = False
        Next p1
        If Not ActiveExists Then
            For p1 = 1 To DesZahl
                txt = DesNameK(p1)
                SizeBox = drawString.MeasureString(txt, drawFont)
                v = SizeBox.Width
                ' h collects the widest short name so the long-name column starts just right of
                ' it.
                If v > h Then h = v
                drawString.DrawString(txt, drawFont, brushBlack, Xtop, Ytop)
                Ytop = Ytop + k
            Next p1
        End If
        v = 0
        Ytop = 0.05 * Width
        For p1 = 1 To DesZahl
            If ActiveExists Then
                txt = ""
            Else
                txt = ":  "
            End If
            txt &= DesName(p1)
            SizeBox = drawString.MeasureString(txt, drawFont)
            If SizeBox.Width > v Then v = SizeBox.Width
            drawString.DrawString(txt, drawFont, brushBlack, Xtop + h, Ytop)
            Ytop = Ytop + k
        Next p1
        If stopflag Then
            Ytop = Ytop + k
            txt = X_SysGrid1
            SizeBox = drawString.MeasureString(txt, drawFont)
            SizeBox = drawString.MeasureString(txt, drawFont)
            If SizeBox.Width > v Then v = SizeBox.Width
            drawString.DrawString(txt, drawFont, brushViolet, Xtop, Ytop)
        End If
        ' Shrinks the form to the legend's right edge plus a 25 pixel margin, but never widens it.
        h = Xtop + h + v + 25
        If frmGrafik.Width > h Then frmGrafik.Width = h
        drawString.Dispose()
        penBlack.Dispose()

    End Sub

    '##########################################################################################
    '                                                                         Raumgewichte_Test
    '##########################################################################################

    Sub Raumgewichte_Test()
        ' Schätzung der Raumgewichte gList(s), als Anteil an Konfigurationen, in denen Szenario s in einer feinsten Zerlegung des Morphologischen Raumes
        ' (allgemeinstmögliche Konfiguration) beteiligt sein kann.
        ' Verfahren: Szenarien s und t werden mit einer regulären Ähnlichsteitsmatrix rcList(s,t) verglichen:
        '            Die Anzahl der Komponenten in denen die Szenarien s und t identisch sind: rcList(s,t) = rcList(t,s).

        Dim rcList(,) As Integer
        ' Estimates scenario weights from a similarity matrix: rcList(s,t) counts the descriptors
        ' in which scenarios s and t share the same state. The diagonal is kept at zero.
        Dim s, t, d As Integer
        Dim gi, gs As Single
        Dim bossi As Boolean
        Dim rcsum As Integer
        Dim nz As Integer

        ' Both arrays are reallocated, so earlier weights in gList are discarded.
        ReDim rcList(SznZahl, SznZahl)

        ReDim gList(SznZahl)


        For s = 1 To SznZahl - 1
            rcList(s, s) = 0
            For t = s + 1 To SznZahl
                rcsum = 0
                For d = 1 To DesZahl
                    ' Compares the state character of descriptor d in both scenario strings.
                    ' Example: strings whose positions 2 and 4 hold "1","3" and "1","2" give rcsum
                    ' 1 when DesZahl is 2.
                    bossi = (Mid(SznList(s), 2 * d, 1) = Mid(SznList(t), 2 * d, 1))
                    If bossi Then
                        rcsum = rcsum + 1
                    End If
                Next d
                rcList(s, t) = rcsum
                rcList(t, s) = rcsum
            Next t
        Next s

        gs = 0 ' gListe(s) = Summe aller Ähnlichkeiten zu s.
        For s = 1 To SznZahl
            gi = 0
            For t = 1 To SznZahl
                gi = gi + rcList(s, t)
            Next t

            ' Damit kleine aber feine Pinzipien nicht unterdrückt werden (oppression), kann man als Schätzer der Raumgewichte 1/gListe(s) benutzen.
            gList(s) = 1 / gi
            ' gi is an integer sum but the division is floating point, so a scenario with no
            ' similarity to any other gives Infinity rather than an error. nz counts these
            ' scenarios.
            gs = gs + gList(s)
            If gi = 0 Then nz = nz + 1
        Next s

        ' Anschließend sollte eine Normierung folgen, zum Beispiel
        For s = 1 To SznZahl
            ' If isolated scenarios exist, they share 1000 equally (rounded) and every other
            ' scenario gets 0. Otherwise the reciprocals are scaled to sum to about 1000. Example:
            ' gi of 2 and 4 give 0.5 and 0.25, gs = 0.75, so the weights are 667 and 333.
            If nz > 0 Then
                gList(s) = If(Double.IsInfinity(gList(s)), Int(1000 / nz + 0.5), 0)
            Else
                gList(s) = Int(1000 * gList(s) / gs + 0.5)
            End If
        Next s


    End Sub

    '##########################################################################################
    '                                                                         Raumgewichte
    '##########################################################################################

    Sub Raumgewichte()
        ' Weights each scenario by how often it is the closest match to a configuration of the
        ' full morphological space. A tie splits one unit of weight equally. Results are
        ' accumulated in gList(1..SznZahl).
        Dim Scen(199) As Integer
        Dim H(10000) As Integer
        ReDim gList(10000)
        frmProgress.Show()
        frmProgress.Text = "Weight calculation"
        Dim FeinsteZerlegung, i, j, k, HammingDist, SetCount, Komponente, HammDist As Long
        Dim Quotient As Single
        ' The number of all configurations is the product of the state counts. Example: state
        ' counts 3, 4 and 5 give 60.
        FeinsteZerlegung = 1
        For i = 1 To DesZahl
            FeinsteZerlegung = FeinsteZerlegung * ZusZahl(i)
        Next i
        ' Exhaustive enumeration is used only while configurations times scenarios stay under
        ' 25,000,000. Beyond that, 25,000,000/SznZahl random configurations are drawn instead.
        ' Example: 500 scenarios give 50,000 samples.
        If FeinsteZerlegung * SznZahl < 25000000 Then
            FullFlag = True
        Else
            FullFlag = False
        End If
        If Not FullFlag Then
            FeinsteZerlegung = CLng(25000000 / SznZahl)
            Randomize()
        End If
        ' Scales the progress bar so that the last iteration j = FeinsteZerlegung reaches 100.
        Quotient = CSng(100 / FeinsteZerlegung)
        'Auswertung mit Zufallskomponenten
        For i = 1 To SznZahl
            gList(i) = 0
        Next i
        ReDim Scen(DesZahl)
        For j = 1 To DesZahl ' Konfiguration Scen(1)...Scen(DesZahl) als feinste Zerlegung im Morph. Raum.
            Scen(j) = 1
        Next j
        ' Starting descriptor 1 at 0 makes the first increment produce the configuration
        ' (1,1,...,1).
        Scen(1) = 0
        For j = 1 To FeinsteZerlegung ' eine Etappe
            frmProgress.pgbAuswertung.Value = Int(Quotient * j)
            ' BreakFlag is read on every iteration. Leaving here keeps the partial sums in gList,
            ' and element 0 is then not set.
            If BreakFlag Then
                Exit Sub
            End If
            If FullFlag Then
                ' Counts like an odometer: descriptor 1 is the fastest digit, and an overflow
                ' resets it to 1 and carries into the next. Because the loop goes upward, a carry
                ' can ripple through several descriptors in one step. Example with 2 and 3 states:
                ' (1,1), (2,1), (1,2), (2,2), (1,3).
                Scen(1) = Scen(1) + 1 ' vom ersten Deskriptor ausgehend 'hochzählen'
                For i = 1 To DesZahl - 1 ' Was im ersten Deskr. übergelaufen ist soll zum nächsten addiert werden.
                    If Scen(i) > ZusZahl(i) Then
                        Scen(i) = 1
                        Scen(i + 1) = Scen(i + 1) + 1
                    End If
                Next i
            Else
                For i = 1 To DesZahl ' Zufällig eine feinste Zerlegung ziehen.
                    ' Rnd returns values in [0,1), so this yields 1..ZusZahl(i). The clamp keeps
                    ' the value inside that range at the upper edge.
                    Scen(i) = Int(ZusZahl(i) * Rnd() + 1)
                    If Scen(i) > ZusZahl(i) Then Scen(i) = ZusZahl(i)
                Next i
            End If
            'Suche nach minimalem 'HamDistanz' des bisher konstruierten Szenario zu den im Morph. Kasten gegeben
            'Komponenten einer konstruierten Konfiguration. Können aber mehrere Komponenten gleich nah sein geht die Summe
            'durch die Anzahl "HamDist" (MinCount) der gleichnahen Komponenten beim Summenaufbau weiter.
            HammDist = -1
            ' Despite the names, Komponente counts matching descriptors, so the largest count
            ' marks the nearest scenario. The first pass finds that maximum and how many scenarios
            ' share it. The second pass credits each of them with 1/SetCount.
            SetCount = 0
            For i = 1 To SznZahl
                Komponente = 0
                For k = 1 To DesZahl
                    If Val(Mid(SznList(i), 2 * k, 1)) = Scen(k) Then ' gleich gewählte bestimmt->
                        Komponente = Komponente + 1 ' Hamming-Distanz zu den Szenarien abzählen.
                    End If
                Next k
                If Komponente = HammDist Then SetCount = SetCount + 1
                If Komponente > HammDist Then
                    SetCount = 1
                    HammDist = Komponente
                End If
            Next i
            For i = 1 To SznZahl
                Komponente = 0
                For k = 1 To DesZahl
                    If Val(Mid(SznList(i), 2 * k, 1)) = Scen(k) Then
                        Komponente = Komponente + 1
                    End If
                Next k
                ' Example: if two scenarios both match 3 descriptors and that is the maximum, each
                ' gains 0.5 for this configuration.
                If Komponente = HammDist Then gList(i) = gList(i) + 1 / SetCount
            Next i
        Next j
        ' Reached only when the whole loop ran without a break.
        gList(0) = 1.0#
    End Sub

    '##########################################################################################
    '                                                                             BookOfReasons
    '##########################################################################################

    Sub BookOfReasons()
        ' Builds the book of reasons as four HTML files in SystemPfad: a scenario index,
        ' descriptor tables per scenario, impact diagrams and explanation texts. It then combines
        ' them in a frameset shown in frmKomment's browser control.
        Dim sz, des, j, des2, n, zeigj, endpts, BezugsDesNr, BezugsZusNr, f, k, z, Sign As Integer
        Dim h_Link1 As String
        Dim kopfText, ColBgFont As String
        Dim v As String
        Dim NewLine, Preis, PreisText, ColName, ColAnfangZiel As String
        Dim chV As Char
        Dim Quot, Dezi, Zaeh, Nenn As Decimal
        Dim Ko, X1, Y1 As Integer
        Dim schonDraus, DeskFlag As Boolean

        NewLine = vbCrLf

        j = FreeFile()
        ' Output mode recreates the file on every call. Each page is written and closed before the
        ' next file number is requested.
        FileOpen(j, SystemPfad & "/tmp_scenarios.htm", OpenMode.Output)
        PrintLine(j, "<html><body style='background-color:#F9FBF0'>" &
                  "<font face='Arial'><table width='100%' cellpadding=5><tr><td bgcolor='#408080'><font face='Arial'><center><b>Scenarios</b></center></font></td></tr></table>")
        PrintLine(j, "<br><center><table border=1 cellpadding=5>")
        For sz = 1 To SznZahl
            ' Str puts a leading space before positive numbers. The href here and the anchor name
            ' written on the descriptors page are both built with Str, so they match.
            PrintLine(j, "<tr><td bgcolor='#DDDDDD'><font size=-1>" &
                      "<a href='" & SystemPfad & "/tmp_descriptors.htm#s" & Str(sz) &
                      "' target='Descriptors'>Scenario no." & Str(sz) & "</a></font></td></tr>")
        Next sz
        PrintLine(j, "</center></table></font></body></html>")
        FileClose(j)

        j = FreeFile()
        FileOpen(j, SystemPfad & "/tmp_descriptors.htm", OpenMode.Output)
        PrintLine(j, "<html><font face='Arial'><table width='100%' cellpadding=5><tr><td bgcolor='#408080'><center><b>Descriptors</b></center></td></tr></table>")
        PrintLine(j, "<center>")
        For sz = 1 To SznZahl
            For des = 1 To DesZahl
                ' Overwrites the shared Wahl with each scenario's states in turn. After the method
                ' returns, Wahl holds the last scenario.
                Wahl(des) = CInt(Val(Mid(SznList(sz), 2 * des, 1)))
            Next des
            PrintLine(j, "<a name='s" & Str(sz) & "'>&nbsp;</a><br>")
            PrintLine(j, "<table border=1 cellpadding=5>")

            PrintLine(j, "<tr><td bgcolor='#000000' colspan=2><font color='#FFFFFF' size=-1>Scenario no." & Str(sz) & "</font></td></tr>")

            For des = 1 To DesZahl
                ' Links each descriptor row to the diagram anchor d<scenario>_<descriptor>. It
                ' uses Trim(Str()) exactly like the anchor names built on the impact page.
                PrintLine(j, "<tr><td bgcolor='#DDDDDD'><font size=-1>" &
                          "<a href='" & SystemPfad & "/tmp_main.htm#d" & Trim(Str(sz)) & "_" & Trim(Str(des)) &
                          "' target='Diagrams'>" & System.Net.WebUtility.HtmlEncode(DesName(des)) & "</a></font></td><td bgcolor='#FFFFD0'><font size=-1>" & System.Net.WebUtility.HtmlEncode(ZusName(des, Wahl(des))) & "</font></td></tr>")
            Next des
            PrintLine(j, "</table><br>")
        Next sz
        PrintLine(j, "</center></font></html>")
        FileClose(j)

        j = FreeFile()
        FileOpen(j, SystemPfad & "/tmp_main.htm", OpenMode.Output)
        PrintLine(j, "<html><font face='Arial'><table width='100%' cellpadding=5><tr><td bgcolor='#408080'><center><b>Impact Diagrams</b></center></td></tr></table>")

        kopfText = ""
        For sz = 1 To SznZahl
            For des = 1 To DesZahl
                Wahl(des) = CInt(Val(Mid(SznList(sz), 2 * des, 1)))
            Next des
            kopfText = kopfText & "<table><tr><td><br><br>"
            kopfText = kopfText & "<br><b>" & "Scenario no." & Str(sz) & "</b><br><br>"


            For des2 = 1 To DesZahl
                ' Diagrams are made only for descriptors with more than one state, and for ones
                ' with a forced choice ZWahl only when ForceFlag is off.
                If ZusZahl(des2) > 1 And (ZWahl(des2) = 0 Or ForceFlag = False) Then
                    ColName = "d" & Trim(Str(sz)) & "_" & Trim(Str(des2))
                    kopfText = kopfText & "<br><b><a name='" & ColName & "'>" & "Descriptor" & "</a> '" & System.Net.WebUtility.HtmlEncode(DesName(des2)) & "'</b><br>"
                    schonDraus = True
                    ' Scans every state pair onto des2. If all of them are zero, the descriptor
                    ' gets a sentence saying it receives no influence.
                    For des = 1 To DesZahl
                        For zeigj = 1 To ZusZahl(des)
                            For endpts = 1 To ZusZahl(des2)
                                If CIM(des, zeigj, des2, endpts) <> 0 Then
                                    schonDraus = False
                                End If
                            Next
                        Next
                    Next
                    If schonDraus Then
                        kopfText = kopfText & "Descriptor '" & System.Net.WebUtility.HtmlEncode(DesName(des2)) & "' isn't object to any influence excerted by other descriptors." & "' <br>"
                    Else
                        n = 0
                        ' Fills the diagram arrays from index 1 with positive contributions first,
                        ' then negative ones after offset f. Z_Diag is the total count, and P_Diag
                        ' records the sign of each entry.
                        For des = 1 To DesZahl
                            If CIM(des, Wahl(des), des2, Wahl(des2)) > 0 Then
                                n = n + 1
                                G_Diag(n) = des
                                P_Diag(n) = 1
                                B_Diag(n) = CIM(des, Wahl(des), des2, Wahl(des2))
                            End If
                        Next
                        f = n
                        n = 0
                        For des = 1 To DesZahl
                            If CIM(des, Wahl(des), des2, Wahl(des2)) < 0 Then
                                n = n + 1
                                G_Diag(f + n) = des
                                P_Diag(f + n) = -1
                                B_Diag(f + n) = CIM(des, Wahl(des), des2, Wahl(des2))
                            End If
                        Next
                        Z_Diag = f + n

                        G_Diag(0) = des2
                        Sign = 0
                        ' Sign is the net impact balance on des2 in its chosen state. It is placed
                        ' in B_Diag(0) together with des2 in G_Diag(0) before the table is built.
                        For des = 1 To DesZahl
                            Sign = Sign + CIM(des, Wahl(des), des2, Wahl(des2))
                        Next des
                        If Sign > 0 Then v = "+" Else v = ""
                        If Z_Diag = 0 Then
                            kopfText = kopfText & "<br>" & " - " & "No influences" & " - " & "<br><br>"
                        End If
                        ' Only 1 to 10 contributors are rendered, via TabDiag(1), which leaves its
                        ' HTML in T_Diag. Zero or more than 10 produce a short text instead.
                        If Z_Diag > 10 Then
                            kopfText = kopfText & "<br>" & " - " & "Too much influences" & " - " & "<br>"
                        End If
                        If Z_Diag > 0 And Z_Diag < 11 Then
                            B_Diag(0) = Sign
                            TabDiag(1)
                            kopfText = kopfText & T_Diag
                        End If
                    End If

                End If
            Next des2 ' ndes

            kopfText = kopfText & "</td></tr></table>" & NewLine & NewLine
        Next sz
        ' All scenario sections are accumulated in kopfText and written with one Print at the end.
        Print(j, kopfText)
        PrintLine(j, "</html>")
        FileClose(j)

        j = FreeFile()
        FileOpen(j, SystemPfad & "/tmp_explanations.htm", OpenMode.Output)

        PrintLine(j, "<html><font face='Arial'><table width='100%' cellpadding=5><tr><td bgcolor='#408080'><center><b>Explanations</b></center></td></tr></table>")
        PrintLine(j, "<font size='-1'>")
        ' Anchors e<descriptor> carry each descriptor's own text Texte(des,0). The pairs
        ' e<des>_<des2> that follow carry the texts of the impacts.
        For des = 1 To DesZahl

            PrintLine(j, "<a name='e" & Trim(Str(des)) & "'>&nbsp;</a><br>")
            PrintLine(j, "<b>" & System.Net.WebUtility.HtmlEncode(DesName(des)) & "</b><br>")
            PrintLine(j, System.Net.WebUtility.HtmlEncode(Texte(des, 0)) & "<br>" & NewLine)

        Next des
        For des = 1 To DesZahl
            For des2 = 1 To DesZahl
                ' Self-impact texts on the diagonal are included only when Diag is 1.
                If des <> des2 Or Diag = 1 Then

                    PrintLine(j, "<a name='e" & Trim(Str(des)) & "_" & Trim(Str(des2)) & "'>&nbsp;</a><br>")
                    PrintLine(j, "<b>" & System.Net.WebUtility.HtmlEncode(DesName(des)) & "<br>")
                    PrintLine(j, "impacts on <br>")
                    PrintLine(j, System.Net.WebUtility.HtmlEncode(DesName(des2)) & "</b><br>")

                    PrintLine(j, System.Net.WebUtility.HtmlEncode(Texte(des, des2)) & "<br>" & NewLine)

                End If
            Next des2
        Next des
        PrintLine(j, "</font></font></html>")
        FileClose(j)

        ' The frameset puts the scenario index on the left, descriptors over diagrams in the
        ' middle and explanations on the right. The name attributes are the targets used by the
        ' links in the pages.
        h_Link1 = "<!DOCTYPE HTML PUBLIC '-//W3C//DTD HTML 4.01 Frameset//EN'" & NewLine

        h_Link1 = h_Link1 & "'http://www.w3.org/TR/html4/frameset.dtd'>" & NewLine
        h_Link1 = h_Link1 & "<html>" & NewLine
        h_Link1 = h_Link1 & "<frameset cols='25%,*,25%'>" & NewLine

        h_Link1 = h_Link1 & "<frame src='" & SystemPfad & "/tmp_scenarios.htm'>" & NewLine

        h_Link1 = h_Link1 & "  <frameset rows='40%,60%'>" & NewLine
        h_Link1 = h_Link1 & "    <frame src='" & SystemPfad & "/tmp_descriptors.htm' name='Descriptors'>" & NewLine
        h_Link1 = h_Link1 & "    <frame src='" & SystemPfad & "/tmp_main.htm' name='Diagrams'>" & NewLine
        h_Link1 = h_Link1 & "  </frameset>" & NewLine

        h_Link1 = h_Link1 & "  <frame src='" & SystemPfad & "/tmp_explanations.htm' name='Explanations'>" & NewLine

        h_Link1 = h_Link1 & "</frameset>" & NewLine
        h_Link1 = h_Link1 & "</html>" & NewLine

        frmKomment.Show()
        frmKomment.Width = 0.9 * frmMain.Width
        frmKomment.Left = 0.05 * frmMain.Width
        frmKomment.Height = 0.85 * frmMain.Height
        frmKomment.Top = 0.02 * frmMain.Height
        frmKomment.Text = X_BookOfReasons_02
        ' The frameset is passed as in-memory text, while its frames load the files written above
        ' from SystemPfad.
        frmKomment.webKomment.DocumentText = h_Link1

    End Sub

    Sub BookOfReasons_Link(ByVal Q As Integer, ByVal S As Integer) 'Q -> Aktuelle Kolumne, S-> BezugsZeile
        ' With Q = 1, Link1 and Link2 wrap text in a link to explanation anchor e<S> in the
        ' Explanations frame. For any other Q both are empty, so the wrapped text appears without
        ' a link.
        If Q = 1 Then
            Link1 = "<a href='" & SystemPfad & "/tmp_explanations.htm#e" & Trim(Str(S)) & "' target='Explanations'>"
            Link2 = "</a>"
        Else
            Link1 = ""
            Link2 = ""
        End If
    End Sub

#End Region

End Module
