' For each descriptor in turn, DescriptorWeights removes that descriptor's impacts from
' Variable.CIM and enumerates every combination of descriptor states. It keeps the combinations
' that still pass the consistency test and compares the kept set with the stored scenario list
' Variable.SznList. Two scores result per left-out descriptor: the share of scenarios found in
' only one of the two sets, and the mean smallest state-by-state distance between the sets.
' Progress shows in frmProgress during the run, and a padded table of both scores is appended to
' the output page of frmSAusgabe at the end.
Partial Module Auswertung

    ' descriptor weights
    Public Sub DescriptorWeights()
        Dim SCM(200) As String
        Dim ZusSt As Integer
        Dim Nenner(), ZWert(,) As Integer
        Dim NennerM(,), ZWertM() As Integer
        Dim MGew(199) As Boolean
        Dim Lauf, Lauf2, Lauf3, Lauf4, Anzahl As Long
        Dim InzidenzOK, MGewOK, KonOK As Boolean
        Dim fak1, fak2 As Single
        Dim i, j, ii, kk, SCSz, Fehlt, Zuviel As Integer
        Dim ZeileS As String
        Dim SznErm(10000) As String
        Dim MGewab(199), MGewun(199) As Single

        ' Speicherplatz ?
        ReDim Nenner(Variable.DesZahl)
        ReDim NennerM(Variable.DesZahl, Variable.DesZahl)
        ReDim ZWertM(Variable.ZusZahlM)
        ReDim ZWert(Variable.DesZahl, Variable.ZusZahlM)
        ii = Integer.MaxValue
        frmProgress.Show()

        ' Überlauf
        fak1 = 0
        For Lauf = 1 To Variable.DesZahl
            fak1 = fak1 + Math.Log(Variable.ZusZahl(Lauf))
        Next
        ' 43.668 is ln(2^63), so this stops the run when the product of all state counts, computed
        ' next into the Long Anzahl, would overflow.
        If fak1 > 43.668 Then
            frmProgress.Close()
            MsgBox(Variable.X_Overflow)
            Exit Sub
        End If
        ' Kombinatorik-Fakultät aus-rechnen!
        Anzahl = 1
        For Lauf = 1 To Variable.DesZahl
            Anzahl = Anzahl * Variable.ZusZahl(Lauf)
        Next
        ' Für Fortschrittsbalken
        fak2 = 100 / (Variable.DesZahl * Anzahl)
        For ZusSt = 1 To Variable.DesZahl
            'MGO (multigewichtig)
            For Lauf = 1 To Variable.DesZahl
                MGew(Lauf) = True
                For Lauf2 = 1 To Variable.DesZahl
                    If Lauf2 <> ZusSt Then
                        For Lauf3 = 1 To Variable.ZusZahl(Lauf)
                            For Lauf4 = 1 To Variable.ZusZahl(Lauf2)
                                If Variable.CIM(Lauf2, Lauf4, Lauf, Lauf3) <> 0 Then
                                    MGew(Lauf) = False
                                End If
                            Next
                        Next
                    End If
                Next
            Next
            ' Rechentempel
            For Lauf2 = 1 To Variable.DesZahl
                Nenner(Lauf2) = 1
            Next
            ' Starting the first digit at 0 makes the first increment in the main loop give the
            ' all-ones combination.
            Nenner(1) = 0
            SCSz = 0
            ' Scores start as the sums for state 1 of every other descriptor. This matches NennerM
            ' filled with ones just below, so the main loop can update the scores by differences.
            For Lauf = 1 To Variable.DesZahl
                For Lauf2 = 1 To Variable.ZusZahl(Lauf)
                    ZWert(Lauf, Lauf2) = 0
                    ' DesigWert
                    For Lauf3 = 1 To Variable.DesZahl
                        If Lauf3 <> ZusSt Then
                            ZWert(Lauf, Lauf2) = ZWert(Lauf, Lauf2) + Variable.CIM(Lauf3, 1, Lauf, Lauf2)
                        End If
                    Next
                Next
            Next
            For Lauf = 1 To Variable.DesZahl
                For Lauf2 = 1 To Variable.DesZahl
                    NennerM(Lauf, Lauf2) = 1
                Next
            Next
            ' Szenario-Hauptschleife
            j = 10000
            For Lauf = 1 To Anzahl
                ' Kurz mal den Rechner an OS abgeben - Flackern fast ganz aus
                If (Lauf Mod j = 0) Then
                    System.Windows.Forms.Application.DoEvents()
                End If
                frmProgress.pgbAuswertung.Value = Int(fak2 * (Anzahl * (ZusSt - 1) + Lauf))
                'Abbruch?
                If Variable.BreakFlag = True Then
                    Exit Sub
                End If
                ' Odometer step with carry: with state counts (2,3), Nenner goes (1,1), (2,1),
                ' then (3,1) carries to (1,2). The last descriptor needs no carry, because the
                ' loop runs exactly Anzahl times.
                Nenner(1) = Nenner(1) + 1
                For Lauf2 = 1 To Variable.DesZahl - 1
                    If Nenner(Lauf2) > Variable.ZusZahl(Lauf2) Then
                        Nenner(Lauf2) = 1
                        Nenner(Lauf2 + 1) = Nenner(Lauf2 + 1) + 1
                    End If
                Next
                InzidenzOK = True
                For Lauf2 = 1 To Variable.DesZahl
                    If MGew(Lauf2) = False Or Variable.ZWahl(Lauf2) <> 0 Then
                        ' Änderungen durchfueren
                        For Lauf3 = 1 To Variable.DesZahl
                            If Lauf3 <> ZusSt Then
                                If NennerM(Lauf3, Lauf2) <> Nenner(Lauf3) Then
                                    For Lauf4 = 1 To Variable.ZusZahl(Lauf2)
                                        ZWert(Lauf2, Lauf4) = ZWert(Lauf2, Lauf4) - Variable.CIM(Lauf3, NennerM(Lauf3, Lauf2), Lauf2, Lauf4) + Variable.CIM(Lauf3, Nenner(Lauf3), Lauf2, Lauf4)
                                    Next
                                    NennerM(Lauf3, Lauf2) = Nenner(Lauf3)
                                End If
                            End If
                        Next
                        ' Inzidenz-Prüfung
                        KonOK = False
                        If Variable.KonFlag = True Then
                            ' .. konjunktiv
                            If ZWert(Lauf2, Nenner(Lauf2)) < 0 Then
                                KonOK = True
                            End If
                        Else
                            ' .. transitiv
                            For Lauf3 = 1 To Variable.ZusZahl(Lauf2)
                                If ZWert(Lauf2, Lauf3) > ZWert(Lauf2, Nenner(Lauf2)) + Variable.Imax Then
                                    KonOK = True
                                End If
                            Next
                        End If
                        ' Zwangswerte
                        If Variable.ZWahl(Lauf2) > 0 Then
                            ' Konsequentes zwangsweises Forcing
                            If Variable.ForceFlag Then
                                If Nenner(Lauf2) = Variable.ZWahl(Lauf2) Then
                                    KonOK = False
                                Else
                                    KonOK = True
                                End If
                            Else
                                If Nenner(Lauf2) <> Variable.ZWahl(Lauf2) Then
                                    KonOK = True
                                End If
                            End If
                        End If
                        'Zusammenfassung von Inzidenz UND Zwang
                        If KonOK = True Then
                            InzidenzOK = False
                            Exit For
                        End If
                    End If
                Next
                ' At most 10000 scenarios are stored, the size of SznErm, and later consistent
                ' combinations are dropped. Str puts a space before each nonnegative number, so
                ' states (1,3,2) give the key " 1 3 2", which is compared with SznList as a whole
                ' string.
                If InzidenzOK = True And SCSz < 10000 Then
                    ' Szenario ermittelt!
                    SCSz = SCSz + 1
                    SznErm(SCSz) = ""
                    For Lauf2 = 1 To Variable.DesZahl
                        SznErm(SCSz) = SznErm(SCSz) & Str(Nenner(Lauf2))
                    Next
                End If
                'Bis hier war die Szenario-Hauptschleife
            Next

            ' Anzahl fehlender/überflüssiger Original-Szenarien, maximal 10'000
            ' Original-Szenarien, die unter den errechneten fehlen
            Fehlt = 0
            For Lauf = 1 To Variable.SznZahl
                ' MGewOK is reused here as a not-found flag and is cleared when any key matches.
                MGewOK = True
                For Lauf2 = 1 To SCSz
                    If Variable.SznList(Lauf) = SznErm(Lauf2) Then MGewOK = False
                Next
                If MGewOK = True Then Fehlt = Fehlt + 1
            Next

            ' errechnete Szenarien, die in der Original-Liste fehlen
            Zuviel = 0
            For Lauf = 1 To SCSz
                MGewOK = True
                For Lauf2 = 1 To Variable.SznZahl
                    If SznErm(Lauf) = Variable.SznList(Lauf2) Then MGewOK = False
                Next
                If MGewOK = True Then Zuviel = Zuviel + 1
            Next
            ' Punkt-Punktetreffer
            i = Variable.SznZahl - Fehlt
            ' Punkt-Prozentetreffer
            MGewab(ZusSt) = (100 * (Fehlt + Zuviel)) / (Variable.SznZahl + SCSz - i)
            ' Prozentetreffer
            MGewun(ZusSt) = 0
            For Lauf = 1 To Variable.SznZahl
                ' Minimaler Abstand ermitteln
                kk = Variable.DesZahl
                For Lauf2 = 1 To SCSz
                    Lauf4 = 0
                    For Lauf3 = 1 To Variable.DesZahl
                        ' Character 2*k is the digit of descriptor k in the spaced key, which
                        ' holds for state numbers below 10.
                        If Mid(Variable.SznList(Lauf), 2 * Lauf3, 1) <> Mid(SznErm(Lauf2), 2 * Lauf3, 1) Then Lauf4 = Lauf4 + 1
                    Next
                    If Lauf4 < kk Then kk = Lauf4
                Next
                ' Prozent-Vergleichwert übertragen ...
                MGewun(ZusSt) = MGewun(ZusSt) + kk
            Next
            For Lauf = 1 To SCSz
                ' Minimaler Abstand ermitteln
                kk = Variable.DesZahl
                For Lauf2 = 1 To Variable.SznZahl
                    Lauf4 = 0
                    For Lauf3 = 1 To Variable.DesZahl
                        If Mid(SznErm(Lauf), 2 * Lauf3, 1) <> Mid(Variable.SznList(Lauf2), 2 * Lauf3, 1) Then Lauf4 = Lauf4 + 1
                    Next
                    If Lauf4 < kk Then kk = Lauf4
                Next
                MGewun(ZusSt) = MGewun(ZusSt) + kk
            Next
            ' Averages the nearest distances over all scenarios of both sets and scales by
            ' DesZahl. With 4 descriptors and 4 scenarios whose distances sum to 2, this is 100 *
            ' 2 / 4 / 4 = 12.5 %.
            MGewun(ZusSt) = 100 * MGewun(ZusSt) / (Variable.SznZahl + SCSz) / Variable.DesZahl
        Next
        frmProgress.Close()

        ' Lauf2 is reused here as the length of the longest descriptor name, which pads the name
        ' column.
        Lauf2 = 0
        For Lauf = 1 To Variable.DesZahl
            If Len(Variable.DesName(Lauf)) > Lauf2 Then
                Lauf2 = Len(Variable.DesName(Lauf))
            End If
        Next
        ' The underline is one character longer than the menu caption.
        ZeileS = vbNewLine & frmMain.mnuDesPower.Text & ":" & vbNewLine & StrDup(Len(frmMain.mnuDesPower.Text) + 1, "-") & vbNewLine
        For Lauf = 1 To Variable.DesZahl
            ZeileS = ZeileS & Variable.DesName(Lauf).PadRight(Lauf2) & ": " & Format(MGewab(Lauf), "000.0") & " %  " & Format(MGewun(Lauf), "000.0") & " %" & vbNewLine
        Next
        frmSAusgabe.webAusgabe.DocumentText = frmSAusgabe.webAusgabe.DocumentText & ZeileS

    End Sub

End Module
