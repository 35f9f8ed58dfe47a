' Enumerates every combination of one state per descriptor and keeps those that pass the
' consistency test. It then repeats the enumeration once per descriptor state, with that state's
' impact balance shifted by T times a large constant, and scores how far the accepted set moves.
' Impact balances in ZahlDes0 are updated incrementally from CIM as the mixed-radix counter
' Zaehler advances, so each pass starts from the balances for all-first-states. The first pass
' must finish before the per-state passes, because each of them is compared with its list Sz; the
' scores in Z end up in an HTML table in frmAusgabe and in YWert for frmGrafik.
Option Strict Off
Option Explicit On

Imports MathNet.Numerics
Imports MathNet.Numerics.Distributions
Imports MathNet.Numerics.Integration

Partial Module Auswertung

    Public Sub Einflussanalyse_Zus(ByVal T As Integer)
        Dim Mini, IMin As Integer
        Dim Zaehler(199), Zaehler0(199), ZahlDes(), ZahlDes0(,) As Integer
        Dim SzenMax, Cycles As Integer
        Dim Sz(1000, 199), Sz0(1000, 199) As Integer
        Dim Z(199, 9) As Single
        Dim i, j, k, kk, MiniCIM, Prod, DesPara1, VergPara1, Anzahl, Schnitt As Long
        Dim DateiOffene, IstEin As Boolean
        Dim Progres, MaxLog As Single
        Dim ZWertMittel(,) As Single
        Dim AhnZi(1000), AhnZj(1000) As Integer
        Dim MWErgebnisse, MWLoesungsraum, ZahlLaufen As Single

        ' IMin serves as a sentinel larger than any balance margin and, multiplied by T, as the
        ' bias put on a single state.
        IMin = 2000000000
        frmProgress.Show()

        'Produkt der Element-Szenarien ermitteln
        MaxLog = 0
        ' Summing logarithms tests the size of the product before computing it; 43.668 is about
        ' the natural log of the largest Long, so Prod below cannot overflow.
        For i = 1 To DesZahl
            MaxLog = MaxLog + System.Math.Log(ZusZahl(i))
        Next
        If MaxLog > 43.668 Then
            frmProgress.Close()
            MsgBox(X_Overflow)
            Exit Sub
        End If

        Prod = 1
        For i = 1 To DesZahl
            Prod = Prod * ZusZahl(i)
        Next i

        'Summe der Element-Szenarien ermitteln
        Anzahl = 0
        For i = 1 To DesZahl
            Anzahl = Anzahl + ZusZahl(i)
        Next i
        ' Each descriptor state handled in the second phase advances the bar by 100/Anzahl
        ' percent; for example, descriptors with 2, 3 and 5 states give 10 steps of 10.
        Progres = 100 / Anzahl

        ReDim Zaehler(DesZahl)
        ReDim ZahlDes(ZusZahlM)
        ReDim ZahlDes0(DesZahl, ZusZahlM)

        For j = 1 To DesZahl
            Zaehler(j) = 1
        Next j

        ' Starting the first digit at 0 makes the first increment in the loop produce the
        ' combination with every descriptor in state 1, which matches the balances initialised
        ' below.
        Zaehler(1) = 0

        SzenMax = 0
        DateiOffene = False

        ' ZahlDes0(i, j) starts as the summed impact on state j of descriptor i from all
        ' descriptors, each in state 1.
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                ZahlDes0(i, j) = 0
                For k = 1 To DesZahl
                    ZahlDes0(i, j) = ZahlDes0(i, j) + CIM(k, 1, i, j)
                Next k
            Next j
        Next i

        Schnitt = 10000

        For i = 1 To Prod
            If i Mod Schnitt = 0 Then System.Windows.Forms.Application.DoEvents()
            Zaehler(1) = Zaehler(1) + 1
            ' Because j runs upward, a carry into j+1 is checked in the same pass, so several
            ' digits can roll over at once: with ZusZahl (2,2), counter (2,1) becomes (3,1) and
            ' then (1,2). The last digit needs no check because the loop runs exactly Prod times.
            For j = 1 To DesZahl - 1
                If Zaehler(j) > ZusZahl(j) Then
                    Zaehler(j) = 1
                    Zaehler(j + 1) = Zaehler(j + 1) + 1
                End If
            Next j
            ' Only descriptors whose state changed are touched: their old CIM row is subtracted
            ' and the new one added, so ZahlDes0 always equals the full sum. The first iteration
            ' skips this step because the balances already fit state 1 everywhere.
            If DateiOffene = True Then
                For j = 1 To DesZahl
                    If Zaehler0(j) <> Zaehler(j) Then
                        For k = 1 To DesZahl
                            For kk = 1 To ZusZahl(k)
                                ZahlDes0(k, kk) = ZahlDes0(k, kk) - CIM(j, Zaehler0(j), k, kk)
                                ZahlDes0(k, kk) = ZahlDes0(k, kk) + CIM(j, Zaehler(j), k, kk)
                            Next kk
                        Next k
                    End If
                Next j
            End If
            For j = 1 To DesZahl
                Zaehler0(j) = Zaehler(j)
            Next j
            DateiOffene = True

'**************************************************************************************************************************

            'Einflussanalyse
            Mini = IMin
            IstEin = True
            ' MiniCIM becomes the margin of the chosen state over the best competing state of
            ' descriptor k, and Mini keeps the smallest margin. A descriptor with a single state
            ' has no competitor, so its margin stays huge and never sets Mini.
            For k = 1 To DesZahl
                MiniCIM = -IMin
                For kk = 1 To ZusZahl(k)
                    If kk <> Zaehler(k) _
                        And ZahlDes0(k, kk) > MiniCIM Then
                        MiniCIM = ZahlDes0(k, kk)
                    End If
                Next kk
                MiniCIM = ZahlDes0(k, Zaehler(k)) - MiniCIM
                If Mini > MiniCIM Then Mini = MiniCIM
                ' IstEin turns False as soon as any chosen state has a negative balance.
                If ZahlDes0(k, Zaehler(k)) < 0 Then
                    IstEin = False
                End If
            Next k

            ' And binds tighter than Or. A combination is kept either when KonFlag is False and no
            ' margin falls below -Imax, or when KonFlag is True and every chosen balance is
            ' non-negative.
            If KonFlag = False And Mini >= -Imax Or KonFlag = True And IstEin = True Then
                SzenMax = SzenMax + 1
                ' At most 999 scenarios are stored; reaching 1000 aborts the whole analysis.
                If SzenMax = 1000 Then
                    MsgBox(X_EinflAna_MaxSzen)
                    frmProgress.Close()
                    Exit Sub
                End If
                For j = 1 To DesZahl
                    Sz(SzenMax, j) = Zaehler(j)
                Next j
            End If

'**************************************************************************************************************************

        Next i

        Anzahl = 0
        ' One full re-enumeration runs for every state of every descriptor.
        For DesPara1 = 1 To DesZahl
            For VergPara1 = 1 To ZusZahl(DesPara1)
                Anzahl = Anzahl + 1
                frmProgress.pgbAuswertung.Value = Int(Progres * Anzahl)

                For j = 1 To DesZahl
                    Zaehler(j) = 1
                Next j

                Zaehler(1) = 0

                Cycles = 0
                DateiOffene = False

                For i = 1 To DesZahl
                    For j = 1 To ZusZahl(i)
                        ZahlDes0(i, j) = 0
                        ' Only the state under test gets T*IMin added before the CIM sums. The
                        ' incremental updates never remove it, so the shift lasts for the whole
                        ' pass: a positive T raises that balance and a negative T lowers it.
                        If i = DesPara1 And j = VergPara1 Then
                            ZahlDes0(i, j) = T * IMin
                        End If
                        For k = 1 To DesZahl
                            ZahlDes0(i, j) = ZahlDes0(i, j) + CIM(k, 1, i, j)
                        Next k
                    Next j
                Next i

                For i = 1 To Prod
                    If i Mod Schnitt = 0 Then System.Windows.Forms.Application.DoEvents()
                    Zaehler(1) = Zaehler(1) + 1
                    For j = 1 To DesZahl - 1
                        If Zaehler(j) > ZusZahl(j) Then
                            Zaehler(j) = 1
                            Zaehler(j + 1) = Zaehler(j + 1) + 1
                        End If
                    Next j
                    If DateiOffene = True Then
                        For j = 1 To DesZahl
                            If Zaehler0(j) <> Zaehler(j) Then
                                For k = 1 To DesZahl
                                    For kk = 1 To ZusZahl(k)
                                        ZahlDes0(k, kk) = ZahlDes0(k, kk) - CIM(j, Zaehler0(j), k, kk)
                                        ZahlDes0(k, kk) = ZahlDes0(k, kk) + CIM(j, Zaehler(j), k, kk)
                                    Next kk
                                Next k
                            End If
                        Next j
                    End If
                    For j = 1 To DesZahl
                        Zaehler0(j) = Zaehler(j)
                    Next j
                    DateiOffene = True

                    Mini = IMin
                    IstEin = True
                    For k = 1 To DesZahl
                        MiniCIM = -IMin
                        For kk = 1 To ZusZahl(k)
                            If kk <> Zaehler(k) And ZahlDes0(k, kk) > MiniCIM Then
                                MiniCIM = ZahlDes0(k, kk)
                            End If
                        Next kk
                        MiniCIM = ZahlDes0(k, Zaehler(k)) - MiniCIM
                        If Mini > MiniCIM Then Mini = MiniCIM
                        If ZahlDes0(k, Zaehler(k)) < 0 Then IstEin = False
                    Next k

                    ' This is the same acceptance test as in the first pass, but hits are
                    ' collected in Sz0 and counted in Cycles.
                    If KonFlag = False And Mini >= -Imax Or KonFlag = True And IstEin = True Then
                        Cycles = Cycles + 1
                        If Cycles = 1000 Then
                            MsgBox(X_EinflAna_MaxSzen)
                            frmProgress.Close()
                            Exit Sub
                        End If
                        For j = 1 To DesZahl
                            Sz0(Cycles, j) = Zaehler(j)
                        Next j
                    End If
                Next i

                ReDim ZWertMittel(SzenMax, Cycles)

                ' If either pass accepted nothing, the state gets the largest possible value,
                ' DesZahl.
                If SzenMax = 0 Or Cycles = 0 Then
                    Z(DesPara1, VergPara1) = DesZahl
                Else
                    ' ZWertMittel(i, j) counts the descriptors on which first-pass scenario i and
                    ' this pass's scenario j choose the same state.
                    For i = 1 To SzenMax
                        For j = 1 To Cycles
                            Mini = 0
                            For k = 1 To DesZahl
                                If Sz(i, k) = Sz0(j, k) Then
                                    Mini = Mini + 1
                                End If
                                ZWertMittel(i, j) = Mini
                            Next k
                        Next j
                    Next i

                    ' AhnZi(i) is the best agreement of original scenario i with any new scenario;
                    ' AhnZj below does the reverse for each new scenario.
                    For i = 1 To SzenMax
                        k = 0
                        For j = 1 To Cycles
                            If ZWertMittel(i, j) > k Then k = ZWertMittel(i, j)
                            AhnZi(i) = k
                        Next j
                    Next i

                    MWErgebnisse = 0
                    For i = 1 To SzenMax
                        MWErgebnisse = MWErgebnisse + AhnZi(i)
                    Next i
                    MWErgebnisse = MWErgebnisse / SzenMax

                    For i = 1 To Cycles
                        k = 0
                        For j = 1 To SzenMax
                            If ZWertMittel(j, i) > k Then k = ZWertMittel(j, i)
                            AhnZj(i) = k
                        Next j
                    Next i

                    MWLoesungsraum = 0
                    For i = 1 To Cycles
                        MWLoesungsraum = MWLoesungsraum + AhnZj(i)
                    Next i
                    MWLoesungsraum = MWLoesungsraum / Cycles
                    ' The smaller of the two mean agreements is used, and Z is the number of
                    ' descriptors not matched. Example: DesZahl 4, original best matches 4 and 2
                    ' (mean 3), one new scenario with best match 4 (mean 4), so ZahlLaufen is 3
                    ' and Z is 1.
                    ZahlLaufen = MWErgebnisse
                    If MWLoesungsraum < ZahlLaufen Then ZahlLaufen = MWLoesungsraum

                    Z(DesPara1, VergPara1) = DesZahl - ZahlLaufen
                End If

            Next VergPara1
        Next DesPara1
        frmProgress.Close()

        'maximale Länge des Szenarionamens
        Anzahl = 0
        ' The longest state name sets the padding width so the values line up in the output.
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                If Len(ZusName(i, j)) > Anzahl Then Anzahl = Len(ZusName(i, j))
            Next
        Next

        frmAusgabe.Show()
        Dim Ausgabe As String
        With frmAusgabe.webAusgabe
        Ausgabe = frmMain.mnuEinflAna.Text & " " & CIMDateiName & ":<br>"
        If T = 1 Then
            Ausgabe = Ausgabe & frmMain.mnuEinflAnaZusP.Text & "<br><br>"
        Else
            Ausgabe = Ausgabe & frmMain.mnuEinflAnaZusM.Text & "<br><br>"
        End If

        For i = 1 To DesZahl
                Ausgabe = Ausgabe & DesName(i) & "<br>"
            ' Descriptors with a single state show a dash instead of a value.
            If ZusZahl(i) > 1 Then
                For j = 1 To ZusZahl(i)
                        Ausgabe = Ausgabe & "   " & ZusName(i, j).PadRight(Anzahl) & ": " & Format$(Z(i, j), "000.0") & "<br>"
                Next j
            Else
                    Ausgabe = Ausgabe & "   " & ZusName(i, 1).PadRight(Anzahl) & ": -<br>"
            End If
                Ausgabe = Ausgabe & "   <br>"
        Next i
        .DocumentText = Ausgabe
        End With

        ' YWert lists Z for all states in order, with a 0 inserted between descriptors as a gap,
        ' and YWert(0) holds the number of entries. Descriptors with 2 and 3 states give 6
        ' entries.
        k = 0
        For i = 1 To DesZahl
            For j = 1 To ZusZahl(i)
                k = k + 1
                YWert(k) = Z(i, j)
            Next j
            If i < DesZahl Then
                k = k + 1
                YWert(k) = 0
            End If
        Next i
        YWert(0) = k

        ' frm and Offset are set before Show so the chart form draws YWert from the start.
        frm = frmGrafik
        Offset = 0
        frm.Show()
    End Sub

End Module
