' Runs cross-impact evaluations on the shared Variable state and shows the results in frmEdit or
' frmAusgabe. ProfilAna_mG first does an unforced baseline pass (Ds = 0). It then does one pass
' per descriptor state, with that state set in ZWahl and ForceFlag raised. Each pass repeatedly
' calls Sukzession from many start states, tallies the fixed-point patterns in SznList/gList, and
' stores percentage shifts from the baseline in ErgDat. KorrAna_mG reads the SznList/gList left by
' an earlier pattern search and stores pairwise correlations in ErgDat. LeverageOut turns a
' probability table HR and a conditional table HTab into an HTML table of information values in
' bits.
Partial Module Auswertung
    Public Sub ProfilAna_mG() 'Effektdefinition, Zuordnung

        Dim Saytz(200) As String
        Dim sukarr(199) As Integer
        Dim SHit(199) As Integer
        Dim SAkz(199) As Boolean
        Dim prgnum As Integer
        Dim HF5 As Boolean
        Dim U, Z, SNr, D1, DsNr, ZsNr, Ds, Zus, NS, Schritt As Long
        Dim H4, PAkt, PPlus As Single

        ReDim Variable.gList(10000)
        ReDim Variable.SznList(10000)

        Dim HR(Variable.DesZahl, Variable.ZusZahlM) As Single 'R an Sawe i j
        Dim RBar(Variable.DesZahl, Variable.ZusZahlM) As Single 'R an Sawe i j

        ReDim Variable.ErgDat(Variable.DesZahl, Variable.ZusZahlM, Variable.DesZahl, Variable.ZusZahlM)

        prgnum = 10000

        H4 = 0
        For DsNr = 1 To Variable.DesZahl
            H4 = H4 + Math.Log(Variable.ZusZahl(DsNr))
        Next DsNr

        ' H4 is the natural log of the product of all state counts; 43.668 is about ln(2^63), so
        ' beyond it the full enumeration count U would overflow Long.
        If Variable.Solver And H4 > 43.668 Then
            frmProgress.Close()
            MsgBox(X_Overflow)
        Else
            If Variable.Solver Then
                U = 1
                For DsNr = 1 To Variable.DesZahl
                    U = U * Variable.ZusZahl(DsNr)
                Next DsNr
            Else
                U = Variable.N_MonteCarlo
            End If
            ' Scales the progress bar to 0..100 over U runs: with U = 500, PAkt = 0.2 and run 250
            ' shows 50.
            PAkt = CSng(100 / U)

            For DsNr = 1 To Variable.DesZahl 'ZSuk (B)
                SAkz(DsNr) = False
                For D1 = 1 To Variable.DesZahl 'HRSuk (A)
                    For ZsNr = 1 To Variable.ZusZahl(DsNr) 'ZSuk (c)
                        For Zus = 1 To Variable.ZusZahl(D1) 'HRSuk (c)
                            If Variable.CIM(D1, Zus, DsNr, ZsNr) Then SAkz(DsNr) = True
                        Next Zus
                    Next ZsNr
                Next D1
            Next DsNr

            ' Ds = 0 is the single baseline pass and must come first, because RBar is filled there
            ' and every forced pass subtracts it.
            For Ds = 0 To Variable.DesZahl
                If Ds = 0 Then
                    Z = 1
                Else
                    Z = Variable.ZusZahl(Ds)
                End If
                For Zus = 1 To Z

                    frmProgress.Show()
                    frmProgress.Text = X_frmProgress & " [" & Trim(Str(Ds)) & "/" & Trim(Str(Zus)) & "]"

                    ' Haeufigkeiten der gefundenen Muster
                    For SNr = 1 To 10000
                        Variable.gList(SNr) = 1
                    Next SNr
                    ' For a forced pass, ZWahl holds Zus for descriptor Ds and 0 for all others.
                    If Ds > 0 Then 'Festlegung Ziel-Zustand
                        Variable.ForceFlag = True
                        For ZsNr = 1 To Variable.DesZahl
                            If ZsNr = Ds Then
                                ZWahl(ZsNr) = CInt(Zus)
                            Else
                                ZWahl(ZsNr) = 0
                            End If
                        Next ZsNr
                    End If
                    Variable.SznZahl = 0

                    For ZsNr = 1 To Variable.DesZahl
                        SHit(ZsNr) = 1
                    Next ZsNr
                    ' Zeroing the first digit makes the first increment below yield the all-ones
                    ' start combination.
                    SHit(1) = 0
                    For SNr = 1 To U
                        frmProgress.pgbAuswertung.Value = CInt(Int(PAkt * SNr))
                        If SNr Mod prgnum = 0 Then System.Windows.Forms.Application.DoEvents() 'ProgressMeldung neu
                        If Variable.Solver Then 'Chance
                            ' Odometer over all combinations: with state counts (2,3) the runs
                            ' visit (1,1),(2,1),(1,2),(2,2),(1,3),(2,3). The last descriptor has
                            ' no carry because exactly U steps are taken.
                            SHit(1) = SHit(1) + 1
                            For ZsNr = 1 To Variable.DesZahl - 1
                                If SHit(ZsNr) > Variable.ZusZahl(ZsNr) Then
                                    SHit(ZsNr) = 1
                                    SHit(ZsNr + 1) = SHit(ZsNr + 1) + 1
                                End If
                            Next ZsNr
                        Else 'Monte Carlo
                            For ZsNr = 1 To Variable.DesZahl
                                ' Rnd lies in [0,1), so this yields 1..ZusZahl; the clamp bounds
                                ' the top.
                                SHit(ZsNr) = Int(Variable.ZusZahl(ZsNr) * Rnd() + 1)
                                If SHit(ZsNr) > Variable.ZusZahl(ZsNr) Then SHit(ZsNr) = Variable.ZusZahl(ZsNr)
                            Next ZsNr
                        End If

                        'Bildung der Sukzession
                        For ZsNr = 1 To Variable.DesZahl
                            sukarr(ZsNr) = SHit(ZsNr)
                        Next ZsNr
                        Schritt = 1
                        Saytz(1) = ""
                        ' Str puts a leading space before a non-negative number, so each state
                        ' takes two characters (e.g. " 2 1 3"). The parsing with Mid(..., 2*DsNr,
                        ' 1) further down relies on this and assumes single-digit states.
                        For ZsNr = 1 To Variable.DesZahl
                            Saytz(1) = Saytz(1) + Str(sukarr(ZsNr))
                        Next ZsNr
                        ' Each step feeds the current state through Variable.Suk into Sukzession
                        ' and records the result. The search then goes back from the previous step
                        ' to step 2 for an equal string; DsNr = 1 means no repeat was found. The
                        ' cap of 100 steps keeps Saytz in bounds.
                        Do
                            Schritt = Schritt + 1
                            For ZsNr = 1 To Variable.DesZahl
                                Variable.Suk(ZsNr) = sukarr(ZsNr)
                            Next ZsNr
                            Call Sukzession()
                            For ZsNr = 1 To Variable.DesZahl
                                sukarr(ZsNr) = Variable.Suk(ZsNr)
                            Next ZsNr
                            Saytz(Schritt) = ""
                            For ZsNr = 1 To Variable.DesZahl
                                Saytz(Schritt) = Saytz(Schritt) + Str(sukarr(ZsNr))
                            Next ZsNr
                            DsNr = Schritt - 1
                            Do While Saytz(DsNr) <> Saytz(Schritt) And DsNr > 1
                                DsNr = DsNr - 1
                            Loop
                        Loop Until DsNr <> 1 Or Schritt = 100

                        ' A gap of one step means the state reproduced itself, i.e. a fixed point.
                        ' Longer cycles and runs that hit the 100-step cap without repeating are
                        ' not tallied.
                        If Schritt - DsNr = 1 Then 'Das 1. Folgeszustand ist
                            HF5 = False
                            If Variable.SznZahl = 0 Then
                                Variable.SznZahl = 1 'Neues Muster
                                Variable.SznList(Variable.SznZahl) = Saytz(DsNr)
                            Else
                                ' HF5 stays True only if no stored pattern matches; it is then
                                ' appended, unless the 10000-slot list is full.
                                HF5 = True
                                'Wenn Muster schon vorhanden, Haeufigkeit erhoehen
                                For NS = 1 To Variable.SznZahl
                                    If Variable.SznList(NS) = Saytz(Schritt) Then
                                        HF5 = False
                                        Variable.gList(NS) = Variable.gList(NS) + 1
                                    End If
                                Next NS
                            End If
                            If Variable.SznZahl = 10000 Then HF5 = False
                            If HF5 Then 'Neues Muster
                                Variable.SznZahl = Variable.SznZahl + 1
                                Variable.SznList(Variable.SznZahl) = Saytz(DsNr)
                            End If
                        End If
                    Next SNr

                    ' If the baseline finds no fixed point at all, the whole analysis stops after
                    ' the message.
                    If Ds = 0 And Variable.SznZahl = 0 Then
                        frmProgress.Close()
                        MsgBox(X_frmSAusgabe_Proto13a & Str(Variable.Imax) & X_frmSAusgabe_Proto13b)
                        Exit Sub
                    End If

                    ' RBar(d, s) is the count-weighted share of baseline patterns in which
                    ' descriptor d is in state s. Example: counts 3 and 1, with only the first
                    ' having state 2 in descriptor 1, give RBar(1,2) = 3/4.000001 ≈ 0.75. The tiny
                    ' addend avoids dividing by zero.
                    If Ds = 0 Then 'Randnahme
                        For DsNr = 1 To Variable.DesZahl
                            For D1 = 1 To Variable.ZusZahl(DsNr)
                                RBar(DsNr, D1) = 0
                            Next D1
                        Next DsNr
                        PPlus = 0
                        For NS = 1 To Variable.SznZahl
                            PPlus = PPlus + Variable.gList(NS)
                            For DsNr = 1 To Variable.DesZahl
                                ZsNr = CInt(Val(Mid(Variable.SznList(NS), 2 * DsNr, 1)))
                                RBar(DsNr, ZsNr) = RBar(DsNr, ZsNr) + Variable.gList(NS)
                            Next DsNr
                        Next NS
                        For DsNr = 1 To Variable.DesZahl
                            For D1 = 1 To Variable.ZusZahl(DsNr)
                                RBar(DsNr, D1) = CSng(RBar(DsNr, D1) / (PPlus + 0.000001))
                            Next D1
                        Next DsNr
                    Else
                        For DsNr = 1 To Variable.DesZahl
                            For D1 = 1 To Variable.ZusZahl(DsNr)
                                HR(DsNr, D1) = 0
                            Next D1
                        Next DsNr
                        PPlus = 0
                        For NS = 1 To Variable.SznZahl
                            PPlus = PPlus + Variable.gList(NS)
                            For DsNr = 1 To Variable.DesZahl
                                ZsNr = CInt(Val(Mid(Variable.SznList(NS), 2 * DsNr, 1)))
                                HR(DsNr, ZsNr) = HR(DsNr, ZsNr) + Variable.gList(NS)
                            Next DsNr
                        Next NS
                        For DsNr = 1 To Variable.DesZahl
                            For D1 = 1 To Variable.ZusZahl(DsNr)
                                ' Shift in percentage points, rounded half up. A share of 0.9
                                ' against a baseline of 0.75 gives Int(15 + 0.5) = 15; a share of
                                ' 0.6 gives Int(-15 + 0.5) = -15.
                                Variable.ErgDat(Ds, Zus, DsNr, D1) = CInt(Int(100 * (HR(DsNr, D1) / (PPlus + 0.000001) - RBar(DsNr, D1)) + 0.5))
                                If Variable.ErgDat(Ds, Zus, DsNr, D1) > 100 Then Stop
                            Next D1
                        Next DsNr

                        ' AFlag records whether the forced pass found any pattern.
                        If Variable.SznZahl = 0 Then Variable.AFlag(Ds, Zus) = False Else Variable.AFlag(Ds, Zus) = True
                    End If
                Next Zus
            Next Ds

            ' Leaves the forcing switched off: ForceFlag False and every ZWahl entry 0.
            Variable.ForceFlag = False
            For DsNr = 1 To Variable.DesZahl
                ZWahl(DsNr) = 0
            Next DsNr

            frmProgress.Close()
            ' Ergebnisscreen
            Call GenCI(False)
            frmEdit.Show()
            If Variable.ProfilAnaType = 1 Then frmEdit.Text = X_ProfilQual
            If Variable.ProfilAnaType = 2 Then frmEdit.Text = X_ProfilQuan
            frmEdit.cmdAuf.Visible = False
            frmEdit.cmdAb.Visible = False
            frmEdit.cmdEnde.Visible = False
            frmEdit.cmdDruck.Visible = True
            Exit Sub
        End If
    End Sub

    Public Sub KorrAna_mG()

        Dim i, i1 As Integer
        Dim DsNr, D1, ZsNr, Z1, SNr As Long
        Dim R00, R01, R10, R11, R, R3 As Single

        ReDim Variable.ErgDat(Variable.DesZahl, Variable.ZusZahlM, Variable.DesZahl, Variable.ZusZahlM)

        ' Needs at least two patterns from a previous pattern search. Otherwise ErgDat stays
        ' freshly zeroed and nothing is shown.
        If Variable.SznZahl < 2 Then Exit Sub

        'g Plus-Plus ausrechnen (Sawe i j/iA jA)
        For DsNr = 1 To Variable.DesZahl - 1
            For D1 = DsNr + 1 To Variable.DesZahl
                For ZsNr = 1 To Variable.ZusZahl(DsNr)
                    For Z1 = 1 To Variable.ZusZahl(D1)
                        ' Builds a 2x2 table weighted by pattern counts: whether descriptor DsNr
                        ' is in state ZsNr, crossed with whether D1 is in Z1.
                        R00 = 0 : R01 = 0 : R10 = 0 : R11 = 0
                        For SNr = 1 To Variable.SznZahl
                            i = CInt(Val(Mid(Variable.SznList(SNr), 2 * DsNr, 1)))
                            i1 = CInt(Val(Mid(Variable.SznList(SNr), 2 * D1, 1)))
                            If i <> ZsNr And i1 <> Z1 Then R00 = R00 + Variable.gList(SNr)
                            If i = ZsNr And i1 <> Z1 Then R01 = R01 + Variable.gList(SNr)
                            If i <> ZsNr And i1 = Z1 Then R10 = R10 + Variable.gList(SNr)
                            If i = ZsNr And i1 = Z1 Then R11 = R11 + Variable.gList(SNr)
                        Next SNr
                        ' The phi coefficient (R00*R11 - R01*R10)/sqrt(product of the margins).
                        ' Example: R00 = R11 = 2 and R01 = R10 = 0 give 4/sqrt(16) = 1, stored as
                        ' 100. A margin of zero, meaning one indicator never varies, gives R = 0.
                        R3 = (R00 + R01) * (R10 + R11) * (R00 + R10) * (R01 + R11)
                        If R3 > 0 Then R = CSng((R00 * R11 - R01 * R10) / Math.Sqrt(R3)) Else R = 0
                        ' Fix truncates toward zero (0.456 becomes 45, -0.456 becomes -45). The
                        ' value is written to both halves so the matrix is symmetric.
                        Variable.ErgDat(DsNr, ZsNr, D1, Z1) = CInt(Fix(100 * R))
                        Variable.ErgDat(D1, Z1, DsNr, ZsNr) = CInt(Fix(100 * R))
                    Next Z1
                Next ZsNr
            Next D1
        Next DsNr

        'Diagonalelemente
        For DsNr = 1 To Variable.DesZahl
            For Z1 = 1 To Variable.ZusZahl(DsNr)
                For ZsNr = 1 To Variable.ZusZahl(DsNr)
                    Variable.ErgDat(DsNr, Z1, DsNr, ZsNr) = 0
                Next ZsNr
            Next Z1
        Next DsNr

        'Vorbereiten zur Ausgabe
        For DsNr = 1 To Variable.DesZahl
            For Z1 = 1 To Variable.ZusZahl(DsNr)
                Variable.AFlag(DsNr, Z1) = True
            Next Z1
        Next DsNr

        frmProgress.Close()
        Call GenCI(False)
        frmEdit.Show()
        frmEdit.Text = frmMain.mnuKorrelationen.Text & " [%]"
        frmEdit.cmdAuf.Visible = False
        frmEdit.cmdAb.Visible = False
        frmEdit.cmdEnde.Visible = False
        frmEdit.cmdDruck.Visible = True
        frmEdit.grdEdit.ReadOnly = True
    End Sub

    ''' <summary>
    ''' HR and HTab are passed as Object, so their indexing is late-bound. HR is read as
    ''' HR(descriptor, state) and HTab as HTab(forced descriptor, forced state, descriptor, state).
    ''' Entries of 0 or less are skipped in the entropy sums.
    ''' </summary>
    Public Sub LeverageOut(ByVal HR As Object, ByVal HTab As Object)
        Dim Den, DI As String
        Dim Ds, Zus, DsNr, ZsNr As Integer
        Dim HHR, HH, Hmax As Single
        Dim DI1(Variable.DesZahl, Variable.ZusZahlM) As Single

        frmAusgabe.Show()

        Den = "<html><font face='Arial'>"
        ' Dividing a natural log by ln 2 converts it to bits.
        HH = CSng(Math.Log(2))

        Hmax = 1
        For DsNr = 1 To Variable.DesZahl
            ' Hmax becomes log2 of the number of state combinations: three descriptors with 2, 3
            ' and 4 states give log2 24 ≈ 4.58 bits.
            Hmax = Hmax * Variable.ZusZahl(DsNr) 'Kanalkapazitaet
        Next DsNr
        Hmax = CSng(Math.Log(Hmax) / HH)

        HHR = 0
        For Ds = 1 To Variable.DesZahl
            For Zus = 1 To Variable.ZusZahl(Ds)
                ' HHR sums -p*log2(p) over every descriptor state in HR.
                If HR(Ds, Zus) > 0 Then HHR = HHR + (-HR(Ds, Zus) * Math.Log(HR(Ds, Zus))) / HH
            Next Zus
        Next Ds
        For Ds = 1 To Variable.DesZahl
            For Zus = 1 To Variable.ZusZahl(Ds)
                ' DI1 is HHR minus the same entropy sum taken over the HTab slice for that one
                ' forced state.
                DI1(Ds, Zus) = HHR
                For DsNr = 1 To Variable.DesZahl
                    For ZsNr = 1 To Variable.ZusZahl(DsNr)
                        If HTab(Ds, Zus, DsNr, ZsNr) > 0 Then DI1(Ds, Zus) = DI1(Ds, Zus) - (-HTab(Ds, Zus, DsNr, ZsNr) * Math.Log(HTab(Ds, Zus, DsNr, ZsNr))) / HH
                    Next ZsNr
                Next DsNr
            Next Zus
        Next Ds

        ' The headline value is Hmax minus HHR, printed with one decimal.
        Den = Den & "<br><center><p style='font-size:" & Str(Variable.SGrad) & "pt'>Baseline: I = " & Format(Hmax - HHR, "#0.0") & " (von " & Format(Hmax, "#0.0") & ") Bits</p></center><br>"

        Den = Den & "<table border='1' rules='all' style='font-size:" & Str(Variable.SGrad) & "pt' align='center'>"
        For Ds = 1 To Variable.DesZahl
            Den = Den & "<tr><td bgcolor='#9AACBB'><b>"
            Den = Den & Variable.DesName(Ds)
            Den = Den & "&nbsp;&nbsp;&nbsp;</b></td><td align='center' bgcolor='#9AACBB' nowrap>&nbsp;&Delta;I [Bits]&nbsp;</td></tr>"

            For Zus = 1 To Variable.ZusZahl(Ds)
                ' Every state row uses the same light grey background.
                DI = "EEEEEE"

                Den = Den & "<tr><td bgcolor='#" & DI & "'>&nbsp;&nbsp;&nbsp;"
                Den = Den & Variable.ZusName(Ds, Zus)
                Den = Den & "</td><td align='right' bgcolor='#" & DI & "' cellpadding=3 nowrap>" & Format(DI1(Ds, Zus), "#0.0") & "&nbsp;</td></tr>"
            Next Zus
        Next Ds
        Den = Den & "</font></html>"
        frmAusgabe.webAusgabe.DocumentText = Den

    End Sub

End Module
