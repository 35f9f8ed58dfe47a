' Evaluates a cross-impact matrix CIM over scenarios, which pick one state per descriptor, and
' draws bar charts of per-state values. KonsStat either lists every scenario or draws them at
' random. It scores each scenario for inconsistency, total impact, optional association sums and
' which states win within their descriptor, then writes the histograms as HTML tables into
' frmAusgabe. GrafikTool reads YWert and paints bars onto frm, and a nonzero Offset shrinks and
' shifts the chart so that several fit on the form. Both read module-level state such as DesZahl,
' ZusZahl, ZusZahlM and the name arrays, which must be filled before either runs.
Imports System
Imports System.Convert
Imports System.Math
Imports MathNet.Numerics
Imports MathNet.Numerics.Distributions
Imports System.Drawing.Drawing2D.Matrix
Imports System.Windows.Forms

Partial Module Auswertung

    ''' <summary>
    ''' Each scenario is the vector Zufall, which holds one state index per descriptor. CIM(m, a, q,
    ''' r) is used as the impact of state a of descriptor m on state r of descriptor q. A scenario
    ''' whose chosen state receives a Code99 entry is counted in HaeufigCode and left out of every
    ''' histogram. All other scenarios feed Sum, Sum2, Sum_ass and CorrWertZusFeld, and the
    ''' percentages are taken relative to those accepted scenarios.
    ''' </summary>
    Sub KonsStat()

        Dim Epsilon As Single
        Dim FehlerZahl As Boolean
        Dim CorrWert As Boolean
        ' Marks the states that receive at least one Code99 entry anywhere in CIM; the mean table
        ' shows them as X.
        Dim Fehler99(,) As Boolean
        ' Histogram of the inconsistency value, indexed directly from 0 to offset because that
        ' value is never negative.
        Dim Sum() As Long
        ' Histogram of the total impact score, shifted by offset so that scores from -offset to
        ' +offset land on indices 0 to 2*offset.
        Dim Sum2() As Long
        ' Sum_ass(n, k) is the histogram of association n summed over the chosen states, shifted
        ' by AssMax in the same way.
        Dim Sum_ass(,) As Long
        Dim Zufall() As Integer
        Dim Code_summe() As Integer
        Dim Code_mittel(,) As Integer
        Dim GesamtZahl As Long
        Dim HaeufigCode As Integer
        Dim p As Long
        Dim q As Long
        Dim r As Long
        Dim s As Long
        Dim t As Long
        Dim m As Long
        Dim n As Long
        Dim AssMax As Long
        Dim offset As Long
        Dim v72s1 As Long
        Dim V72s2 As Long
        Dim HelpStr As String
        Dim HelpStr2 As String
        Dim Prozent As Single
        ' CorrWertZusFeld(p, q) counts the accepted scenarios in which state q has the highest
        ' received impact sum within descriptor p.
        Dim CorrWertZusFeld(,) As Double

        ReDim Fehler99(DesZahl, ZusZahlM)
        frmProgress.Show()

        'Maximaler Inzidenzwert
        offset = 0
        ' offset ends as the sum of the absolute values of every CIM entry. That bounds both the
        ' inconsistency value and the size of the total score, so it sizes both histograms.
        ' Example: with only the entries 3 and -2 nonzero, offset is 5, giving Sum(0..5) and
        ' Sum2(0..10).
        For p = 1 To DesZahl
            For q = 1 To ZusZahl(p)
                For r = 1 To DesZahl
                    For m = 1 To ZusZahl(r)
                        offset = offset + Abs(CIM(p, q, r, m))
                    Next m
                Next r
            Next q
        Next p

        'Array Dimensionieren
        ReDim Sum(offset)
        ReDim Sum2(2 * offset)

        'Maximaler Assoziationswert
        If FlagIndex = True Then
            ' The largest absolute association value times the number of descriptors bounds any
            ' per-scenario association sum, because each descriptor adds exactly one value.
            AssMax = 0
            For n = 1 To AssCount
                For p = 1 To DesZahl
                    For q = 1 To ZusZahl(p)
                        If Abs(ZusAss(n, p, q)) > AssMax Then
                            AssMax = Abs(ZusAss(n, p, q))
                        End If
                    Next q
                Next p
            Next n
            AssMax = AssMax * DesZahl
            ReDim Sum_ass(AssCount, 2 * AssMax)
        End If

        'Statistikfeld Nullen
        For p = 0 To offset
            Sum(p) = 0
        Next p
        For p = 0 To 2 * offset
            Sum2(p) = 0
        Next p

        If FlagIndex = True Then
            For n = 1 To AssCount
                For p = 0 To 2 * AssMax
                    Sum_ass(n, p) = 0
                Next p
            Next n
        End If

        'Speicher wird angefordert
        ReDim CorrWertZusFeld(DesZahl, ZusZahlM)
        For p = 1 To DesZahl
            For q = 1 To ZusZahl(p)
                CorrWertZusFeld(p, q) = 0
            Next q
        Next p
        'Logarithmus
        Epsilon = 0
        ' Epsilon ends as the natural logarithm of the number of possible scenarios, which is the
        ' product of all state counts. This lets the limits below test large counts before any
        ' product is formed. Example: three descriptors with 4 states each give 3·ln 4 ≈ 4.16.
        For p = 1 To DesZahl
            Epsilon = Epsilon + Log(ZusZahl(p))
        Next p
        'Abfrage ob vollständige Konsistenz-Statistik möglich ist
        If Solver = True And Epsilon > 43.668 Then
            ' With the solver on, too many scenarios aborts here with a message. Few enough
            ' scenarios, as in the 4.16 example, selects full enumeration through CorrWert; any
            ' other case, or a solver that is off, selects random sampling.
            frmProgress.Close()
            MsgBox(X_Overflow)
            Exit Sub
            'Abfrage ob Verlosung möglich ist
        ElseIf Solver = True And Epsilon < 14.91 Then
            CorrWert = True
        Else
            CorrWert = False
        End If

        'Anzahl Versuche wird festgelegt
        If CorrWert = True Then
            ' Enumeration visits each scenario exactly once, so the trial count is the product of
            ' the state counts, which is 64 in the example.
            GesamtZahl = 1
            For p = 1 To DesZahl
                GesamtZahl = GesamtZahl * ZusZahl(p)
            Next p
        Else
            If Solver = True Then
                ' Sampling uses a fixed million draws when the solver is on and N_MonteCarlo
                ' otherwise. Randomize seeds Rnd from the system timer.
                GesamtZahl = 1000000
            Else
                GesamtZahl = N_MonteCarlo
            End If
            Randomize()
        End If

        ' Progress step per trial, so the bar reaches 100 on the last trial.
        Prozent = 100 / GesamtZahl
        ReDim Zufall(DesZahl)
        ReDim Code_summe(ZusZahlM)

        'Zufallsarray wird aus Monte Carlo Stichprobe oder Volluntersuchung gefüllt
        For q = 1 To DesZahl
            Zufall(q) = 1
        Next q
        ' Used for now as the interval, in trials, between DoEvents calls.
        V72s2 = 10000
        ' Every index starts at 1 and the first is lowered to 0, so the first increment in the
        ' loop yields the all-ones scenario.
        Zufall(1) = 0
        HaeufigCode = 0
        For p = 1 To GesamtZahl
            If p Mod V72s2 = 0 Then
                ' Yielding to the message loop keeps the form responsive and lets BreakFlag change
                ' while the loop runs.
                System.Windows.Forms.Application.DoEvents()
            End If
            frmProgress.pgbAuswertung.Value = Int(Prozent * p)
            If BreakFlag = True Then
                Exit Sub
            End If
            'Array erstellung
            If CorrWert = True Then
                ' Counts like an odometer: the first index is incremented, and any index past its
                ' state count wraps to 1 and carries into the next. Example with 2 and 3 states:
                ' (1,1), (2,1), (1,2), (2,2), (1,3), (2,3). The last index never needs wrapping,
                ' because the loop ends after exactly the product of the counts.
                Zufall(1) = Zufall(1) + 1
                For q = 1 To DesZahl - 1
                    If Zufall(q) > ZusZahl(q) Then
                        Zufall(q) = 1
                        Zufall(q + 1) = Zufall(q + 1) + 1
                    End If
                Next q
            Else
                For q = 1 To DesZahl
                    ' Int(ZusZahl·Rnd + 1) picks a state from 1 to ZusZahl, and the following
                    ' check keeps the index within the state count.
                    Zufall(q) = Int(ZusZahl(q) * Rnd() + 1)
                    If Zufall(q) > ZusZahl(q) Then
                        Zufall(q) = ZusZahl(q)
                    End If
                Next
            End If
            'Konsistenz überprüfung
            s = 0
            ' s collects the inconsistency value. For every descriptor q and each of its states r,
            ' it measures how much more impact r receives from the chosen states than the chosen
            ' state of q does, and keeps the maximum. It cannot fall below zero, because r =
            ' Zufall(q) contributes 0.
            FehlerZahl = False
            'Konsistenz Fall
            For q = 1 To DesZahl
                For r = 1 To ZusZahl(q)
                    Code_summe(r) = 0
                    For m = 1 To DesZahl
                        ' Code_summe(r) sums the impact of every descriptor's chosen state on
                        ' state r of descriptor q, including the impact from q's own chosen state.
                        Code_summe(r) = Code_summe(r) + CIM(m, Zufall(m), q, r)
                        ' A Code99 entry aimed at the chosen state marks the whole scenario as
                        ' rejected.
                        If r = Zufall(q) And CIM(m, Zufall(m), q, r) = Code99 Then
                            FehlerZahl = True
                        End If
                    Next m
                Next r
                For r = 1 To ZusZahl(q)
                    ' Example: impact sums 2, 5 and 1 with state 1 chosen give differences 0, 3
                    ' and -1, so s becomes at least 3.
                    If Code_summe(r) - Code_summe(Zufall(q)) > s Then
                        s = Code_summe(r) - Code_summe(Zufall(q))
                    End If
                Next r
            Next q
            'Konsistent
            If FehlerZahl = False Then
                ' Only accepted scenarios enter this histogram, and s ≤ offset keeps the index in
                ' range.
                Sum(s) = Sum(s) + 1
            End If
            'Inkonsistent
            If FehlerZahl = True Then
                ' Rejected scenarios are only counted here; they add nothing to any other
                ' statistic.
                HaeufigCode = HaeufigCode + 1
            Else
                s = 0
                'Fall der Korrelation
                For q = 1 To DesZahl
                    For r = 1 To DesZahl
                        ' The total score adds every entry between two chosen states, including
                        ' the diagonal blocks. It is then shifted by offset to index Sum2.
                        s = s + CIM(q, Zufall(q), r, Zufall(r))
                    Next r
                Next q
                Sum2(s + offset) = Sum2(s + offset) + 1
                If FlagIndex = True Then
                    For n = 1 To AssCount
                        s = 0
                        For q = 1 To DesZahl
                            ' Adds one value per descriptor for its chosen state, so the result
                            ' stays within ±AssMax.
                            s = s + ZusAss(n, q, Zufall(q))
                        Next q
                        Sum_ass(n, s + AssMax) = Sum_ass(n, s + AssMax) + 1
                    Next n
                End If
                'Absolutierer Mittelwert ermittlung
                For q = 1 To DesZahl
                    ' The first pass finds the highest impact sum among the states of q, starting
                    ' from -10000. The second pass credits every state that reaches it, so tied
                    ' states each count and a descriptor's percentages can add up to more than
                    ' 100.
                    s = -10000
                    For r = 1 To ZusZahl(q)
                        t = 0
                        For m = 1 To DesZahl
                            t = t + CIM(m, Zufall(m), q, r)
                        Next m
                        If t > s Then
                            s = t
                        End If
                    Next r
                    For r = 1 To ZusZahl(q)
                        t = 0
                        For m = 1 To DesZahl
                            t = t + CIM(m, Zufall(m), q, r)
                        Next m
                        If t = s Then
                            CorrWertZusFeld(q, r) = CorrWertZusFeld(q, r) + 1
                        End If
                    Next r
                Next q
            End If
        Next p
        'Ende Hauptschleife
        GesamtZahl = GesamtZahl - HaeufigCode
        'Statistikfeld zurücksetzen
        ReDim Code_mittel(DesZahl, ZusZahlM)
        'Ergebnisse berrechnen
        For p = 1 To DesZahl
            For q = 1 To ZusZahl(p)
                r = 0
                Fehler99(p, q) = False
                For m = 1 To DesZahl
                    For n = 1 To ZusZahl(m)
                        ' Code_mittel(p, q) is the column sum of CIM over all source states of all
                        ' descriptors, which is the total impact state q of descriptor p can
                        ' receive. Any Code99 entry in that column replaces the sum with Code99.
                        r = r + CIM(m, n, p, q)
                        If CIM(m, n, p, q) = Code99 Then
                            Fehler99(p, q) = True
                        End If
                    Next n
                Next m
                If Fehler99(p, q) = True Then
                    Code_mittel(p, q) = Code99
                Else
                    Code_mittel(p, q) = r
                End If
            Next q
        Next p

        frmProgress.Close()

        If frmAusgabe.Visible = True Then
            ' An open output window is closed before Show opens it again.
            frmAusgabe.Close()
        End If
        frmAusgabe.Show()
        frmAusgabe.Text = X_frmWAusgabe

        'Überschrift
        HelpStr = "<html><center><font face='Calibri'><p style='font-size:" & Str(2 * SGrad + 1) & "px'>"
        If CorrWert = False Then
            ' GesamtZahl was reduced by HaeufigCode after the loop, so adding it back prints the
            ' number of scenarios drawn. The percentages below still use the accepted scenarios
            ' only.
            HelpStr = HelpStr & X_frmSAusgabe_Proto15 & " " & Format(GesamtZahl + HaeufigCode, "") & "<br>"
        End If
        If HaeufigCode > 0 Then
            If CorrWert = True Then
                HelpStr = HelpStr & X_KonsStat9a & Str(HaeufigCode) & X_KonsStat9b & "<br><br>"
            Else
                ' Under sampling this prints the rejected share as a percentage of all draws;
                ' under enumeration it prints the raw count.
                HelpStr = HelpStr & X_KonsStat9a & " " & Format(100 * HaeufigCode / (GesamtZahl + HaeufigCode), "###.#") & "%" & X_KonsStat9b & "<br><br>"
            End If
        End If
        HelpStr = HelpStr & "<br>"
        'Kopfdaten
        HelpStr = HelpStr & "<b>" & X_KonsStat1 & "</b><br>"
        HelpStr = HelpStr & "<br>"
        V72s2 = 0
        v72s1 = GesamtZahl
        'Größten/Kleinsten Wert festlegen
        For q = 0 To offset
            If Sum(q) > 0 Then
                ' t ends as the largest and s as the smallest inconsistency value with a nonzero
                ' count, so the table spans only occupied values.
                t = q
            End If
        Next q
        For q = offset To 0 Step -1
            If Sum(q) > 0 Then
                s = q
            End If
        Next q
        'Tabelle Konsistenz Fall
        HelpStr = HelpStr & "<table cellpadding=2 border=1 style='font-size:" & Str(2 * SGrad + 1) & "px;text-align=right'>"
        HelpStr = HelpStr & "<tr bgcolor=#DDDDDD><td>" & X_KonsStat2 & "</td><td>" & X_KonsStat2a & "</td><td>" & X_KonsStat2b & "</td><td>" & X_KonsStat2c & "</td></tr>"
        'Tabellen Werte
        For q = s To t
            ' Each row shows the frequency of value q and, in V72s2, how many accepted scenarios
            ' scored lower. v72s1 is decremented first and holds how many scored higher. Example:
            ' 5 scenarios at 0 and 3 at 1 give rows (0: 5, 0, 3) and (1: 3, 5, 0). Enumeration
            ' prints counts and sampling prints percentages.
            v72s1 = v72s1 - Sum(q)
            HelpStr = HelpStr & "<tr><td>" & Str(q) & "</td><td>"
            If CorrWert = True Then
                HelpStr2 = Str(Sum(q))
            Else
                HelpStr2 = Format(100 * Sum(q) / GesamtZahl, "##0.0") & " %"
            End If
            HelpStr = HelpStr & HelpStr2 & "</td><td>"
            If CorrWert = True Then
                HelpStr2 = Str(V72s2)
            Else
                HelpStr2 = Format(100 * V72s2 / GesamtZahl, "##0.0") & " %"
            End If
            HelpStr = HelpStr & HelpStr2 & "</td><td>"
            If CorrWert = True Then
                HelpStr2 = Str(v72s1)
            Else
                HelpStr2 = Format(100 * v72s1 / GesamtZahl, "##0.0") & " %"
            End If
            HelpStr = HelpStr & HelpStr2 & "</td><td>"
            V72s2 = V72s2 + Sum(q)
        Next q
        HelpStr = HelpStr & "</table><br><br>"
        'Überschrift Relative Häufigkeit
        HelpStr = HelpStr & "<b>" & X_KonsStat3 & "</b><br>"
        HelpStr = HelpStr & "<br>"
        V72s2 = 0
        v72s1 = GesamtZahl
        'Größten/Kleinsten Wert festlegen
        For q = -offset To offset
            ' Same bounds search, over the shifted total-score histogram from -offset to offset.
            If Sum2(q + offset) > 0 Then
                t = q
            End If
        Next q
        For q = offset To -offset Step -1
            If Sum2(q + offset) > 0 Then
                s = q
            End If
        Next q
        'Tabelle Relative Häufigkeit
        HelpStr = HelpStr & "<table cellpadding=2 border=1 style='font-size:" & Str(2 * SGrad + 1) & "px;text-align=right'>"
        HelpStr = HelpStr & "<tr bgcolor=#DDDDDD><td>" & X_KonsStat4 & "</td><td>" & X_KonsStat2a & "</td><td>" & X_KonsStat2b & "</td><td>" & X_KonsStat2c & "</td></tr>"
        'Tabellen Werte
        For q = s To t
            ' Same cumulative columns as in the inconsistency table, read through the offset
            ' shift.
            v72s1 = v72s1 - Sum2(q + offset)
            HelpStr = HelpStr & "<tr><td>" & Str(q) & "</td><td>"
            If CorrWert = True Then
                HelpStr2 = Str(Sum2(q + offset))
            Else
                HelpStr2 = Format(100 * Sum2(q + offset) / GesamtZahl, "##0.0") & " %"
            End If
            HelpStr = HelpStr & HelpStr2 & "</td><td>"
            If CorrWert = True Then
                HelpStr2 = Str(V72s2)
            Else
                HelpStr2 = Format(100 * V72s2 / GesamtZahl, "##0.0") & " %"
            End If
            HelpStr = HelpStr & HelpStr2 & "</td><td>"
            If CorrWert = True Then
                HelpStr2 = Str(v72s1)
            Else
                HelpStr2 = Format(100 * v72s1 / GesamtZahl, "##0.0") & " %"
            End If
            HelpStr = HelpStr & HelpStr2 & "</td><td>"
            V72s2 = V72s2 + Sum2(q + offset)
        Next q
        HelpStr = HelpStr & "</table><br><br>"
        'Erstellen der Tabelle Relative Assoziationen
        If FlagIndex Then
            For r = 1 To AssCount
                'Überschrift Relative Assoziationen
                HelpStr = HelpStr & "<b>" & X_KonsStat7 & " " & AssName(r) & "</b><br>"
                HelpStr = HelpStr & "<br>"
                V72s2 = 0
                v72s1 = GesamtZahl
                'Größten/Kleinsten Wert festlegen
                For q = -AssMax To AssMax
                    ' The bounds and the cumulative columns are rebuilt separately for each
                    ' association.
                    If Sum_ass(r, q + AssMax) > 0 Then
                        t = q
                    End If
                Next q
                For q = AssMax To -AssMax Step -1
                    If Sum_ass(r, q + AssMax) > 0 Then
                        s = q
                    End If
                Next q
                'Tabelle Relative Assoziationen
                HelpStr = HelpStr & "<table cellpadding=2 border=1 style='font-size:" & Str(2 * SGrad + 1) & "px;text-align=right'>"
                'Tabellen Überschrift
                HelpStr = HelpStr & "<tr bgcolor=#DDDDDD><td>" & X_KonsStat8 & "</td><td>" & X_KonsStat2a & "</td><td>" & X_KonsStat2b & "</td><td>" & X_KonsStat2c & "</td></tr>"
                'Tabellen Werte
                For q = s To t
                    v72s1 = v72s1 - Sum_ass(r, q + AssMax)
                    HelpStr = HelpStr & "<tr><td>" & Str(q) & "</td><td>"
                    If CorrWert = True Then
                        HelpStr2 = Str(Sum_ass(r, q + AssMax))
                    Else
                        HelpStr2 = Format(100 * Sum_ass(r, q + AssMax) / GesamtZahl, "##0.0") & " %"
                    End If
                    HelpStr = HelpStr & HelpStr2 & "</td><td>"
                    If CorrWert = True Then
                        HelpStr2 = Str(V72s2)
                    Else
                        HelpStr2 = Format(100 * V72s2 / GesamtZahl, "##0.0") & " %"
                    End If
                    HelpStr = HelpStr & HelpStr2 & "</td><td>"
                    If CorrWert = True Then
                        HelpStr2 = Str(v72s1)
                    Else
                        HelpStr2 = Format(100 * v72s1 / GesamtZahl, "##0.0") & " %"
                    End If
                    HelpStr = HelpStr & HelpStr2 & "</td><td>"
                    V72s2 = V72s2 + Sum_ass(r, q + AssMax)
                Next q
                HelpStr = HelpStr & "</table><br><br>"
            Next r
        End If
        'Überschrift Relative Mittelwerte
        HelpStr = HelpStr & "<b>" & X_KonsStat6 & "</b><br>"
        HelpStr = HelpStr & "<br>"

        'Größte Anzahl Zustände ist bestimmen
        t = 0
        ' t becomes the largest state count and serves as the colspan of the descriptor name rows
        ' in both state tables.
        For p = 1 To DesZahl
            If ZusZahl(p) > t Then
                t = ZusZahl(p)
            End If
        Next p
        'Tabelle Relative Mittelwerte
        HelpStr = HelpStr & "<table cellpadding=2 style='font-size:" & Str(2 * SGrad) & "px'>"
        'Tabellen Überschrift
        For p = 1 To DesZahl
            HelpStr2 = DesName(p)
            HelpStr = HelpStr & "<tr height=10></tr><tr><td colspan=" & Str(t) & ">" & HelpStr2 & "</td></tr><tr align=center>"
            For q = 1 To ZusZahl(p)
                HelpStr = HelpStr & "<td bgcolor='#DDDDDD' style='border:solid windowtext 1pt;'>" & CStr(ZusNameK(p, q)) & "</td>"
            Next q
            HelpStr = HelpStr & "</tr><tr align=center>"
            For q = 1 To ZusZahl(p)
                ' States flagged in Fehler99 show X instead of their column sum.
                If Fehler99(p, q) = True Then
                    HelpStr2 = "X"
                Else
                    HelpStr2 = Str(Code_mittel(p, q))
                End If
                HelpStr = HelpStr & "<td style='border:solid windowtext 1pt'>" & HelpStr2 & "</td>"
            Next q
            HelpStr = HelpStr & "</tr>"
        Next p
        HelpStr = HelpStr & "</table><br>"
        'Überschrift Absolut Kleinste
        HelpStr = HelpStr & "<br><b>" & X_KonsStat5 & "</b><br>"
        HelpStr = HelpStr & "<br>"
        'Tabelle Absolut Kleinste
        HelpStr = HelpStr & "<table cellpadding=2 style='font-size:" & Str(2 * SGrad) & "px'>"
        'Tabellen Überschrift
        For p = 1 To DesZahl
            HelpStr2 = DesName(p)
            HelpStr = HelpStr & "<tr height=10></tr><tr><td colspan=" & Str(t) & ">" & HelpStr2 & "</td></tr><tr align=center>"
            For q = 1 To ZusZahl(p)
                HelpStr = HelpStr & "<td bgcolor='#DDDDDD' style='border:solid windowtext 1pt;'>" & CStr(ZusNameK(p, q)) & "</td>"
            Next q
            HelpStr = HelpStr & "</tr><tr align=center>"
            For q = 1 To ZusZahl(p)
                ' Percentage of accepted scenarios in which this state had the maximal impact sum
                ' within its descriptor.
                HelpStr = HelpStr & "<td style='border:solid windowtext 1pt'>" & Format(100 * CorrWertZusFeld(p, q) / (GesamtZahl), "0.0") & " %</td>"
            Next q
            HelpStr = HelpStr & "</tr>"
        Next p
        HelpStr = HelpStr & "</table><br>"
        'Webbrowser ausgabe
        frmAusgabe.webAusgabe.DocumentText = HelpStr
        frmAusgabe.Text = X_frmSAusgabe
        'Protokoll
        If ProtFlag = True Then
            WriteProtocol(HelpStr)
        End If

    End Sub
    ''' <summary>
    ''' Each state of each descriptor gets one bar, with one empty slot after every descriptor, plus
    ''' a percent-labelled value axis and names below. YWert(0) gives the slot count used for the
    ''' bar width and for the search for the largest and smallest value. YWert(k) is the value of
    ''' slot k, counted including the gaps.
    ''' </summary>
    Sub GrafikTool()

        Dim GrafikText As String
        Dim busstift As New Pen(Color.Silver)
        Dim busraum As Graphics
        Dim busfont As Font
        Dim buspinsel As Brush
        Dim buszahlp As Integer
        Dim zahlq As Integer
        Dim mittelwert As Single
        Dim mw1 As Single
        Dim busstrwidth As SizeF
        Dim x1, x2 As Integer
        Dim x3 As Integer
        Dim y1, y2 As Integer
        Dim y3 As Integer
        Dim break_p As Integer
        Dim BreiteBalken As Integer
        Dim Versatz As Integer
        Dim counter_m As Integer
        Dim y_werte As Integer
        Dim b_skal As Integer
        Dim pos_null As Single
        Dim skalierung As Integer

        busraum = frm.CreateGraphics
        busfont = frm.Font
        ' Only the full-size chart clears the form, so a chart drawn with a nonzero Offset keeps
        ' whatever is already painted.
        If Offset = 0 Then
            busraum.Clear(Color.Black)
        End If

        'Breite/Höhe bei mehrfachdarstellung einstellen
        y_werte = frm.Width
        b_skal = frm.Height
        versatz = 0
        ' With a nonzero Offset the chart uses half the width and a third of the height. It is
        ' shifted 1000 pixels right and Offset pixels down.
        If Offset > 0 Then
            y_werte = y_werte / 2
            b_skal = b_skal / 3
            versatz = 1000
        End If

        'Balkenbreite errechnen
        BreiteBalken = 0.86 * y_werte / (1.2 * YWert(0))
        'Rechteck und Graphik darstellen
        x1 = 0.1 * y_werte + versatz
        ' The frame spans 5 to 75 percent of the height, and values are mapped linearly into that
        ' band below.
        y1 = 0.05 * b_skal + Offset
        x2 = 0.87 * y_werte
        y2 = 0.7 * b_skal
        busraum.DrawRectangle(busstift, x1, y1, x2, y2)

        'Größtem Mittelwert suchen
        mittelwert = 0
        ' Both extremes start at 0, so the axis always includes zero. If both are still equal
        ' afterwards, every value is zero and only the frame is drawn.
        For buszahlp = 1 To YWert(0)
            If YWert(buszahlp) > mittelwert Then
                mittelwert = YWert(buszahlp)
            End If
        Next buszahlp

        'Kleinen Mittelwert suchen
        mw1 = 0
        For buszahlp = 1 To YWert(0)
            If YWert(buszahlp) < mw1 Then
                mw1 = YWert(buszahlp)
            End If
        Next buszahlp
        If mw1 = mittelwert Then
            busstift.Dispose()
            busraum.Dispose()
            Exit Sub
        End If

        'Mittelwert/Minuswert korigieren
        mittelwert = 1.03 * mittelwert
        mw1 = 1.05 * mw1

        If mw1 > -1 And mw1 < 0 Then
            mw1 = -1
        End If
        If mittelwert < 1 And mittelwert > 0 Then
            mittelwert = 1
        End If

        'Schrittweite bestimmen
        skalierung = 1
        ' The tick step grows with the value range: 1 below 7, then 2, 5, 10 and 25, and 50 from
        ' 175 up. Example: a range of 40 gives step 10.
        If (mittelwert - mw1) >= 7 Then
            skalierung = 2
        End If
        If (mittelwert - mw1) >= 14 Then
            skalierung = 5
        End If
        If (mittelwert - mw1) >= 35 Then
            skalierung = 10
        End If
        If (mittelwert - mw1) >= 70 Then
            skalierung = 25
        End If
        If (mittelwert - mw1) >= 175 Then
            skalierung = 50
        End If

        'Skalierung Prozent darstellen
        buspinsel = Brushes.Silver
        For counter_m = -10 To 10
            ' Ticks sit at multiples of the step from -10 to +10 steps, and only those inside the
            ' range are drawn. The y formula maps mw1 to 75 percent and mittelwert to 5 percent of
            ' the height.
            If (skalierung * counter_m >= mw1) And (skalierung * counter_m <= mittelwert) Then
                y3 = 0.75 * b_skal - (0.7 * b_skal * (skalierung * counter_m - mw1) / (mittelwert - mw1)) + Offset

                For buszahlp = 1 To 43
                    x3 = 0.1 * y_werte + (0.02 * y_werte * buszahlp) + versatz
                    ' Full-size charts get grid lines of single dots every 2 percent of the width;
                    ' reduced charts get 20-pixel dashes.
                    If versatz = 0 Then
                        busraum.DrawLine(busstift, x3, y3, x3, y3)
                    Else
                        busraum.DrawLine(busstift, x3 - 20, y3, x3, y3)
                    End If
                Next buszahlp
                GrafikText = Format(skalierung * counter_m, "####0") & " %"
                busstrwidth = busraum.MeasureString(GrafikText, busfont)
                ' The label is right-aligned just left of the frame and centered vertically on its
                ' tick.
                busraum.DrawString(GrafikText, busfont, buspinsel, 0.09 * y_werte - busstrwidth.Width + versatz, y3 - busstrwidth.Height / 2)
            End If
        Next counter_m

        'Nulldurchgang berrechnen
        pos_null = 0
        ' Zero, clamped into the range [mw1, mittelwert], gives the baseline y3 that every bar
        ' grows from.
        If mw1 > pos_null Then
            pos_null = mw1
        End If
        If mittelwert < pos_null Then
            pos_null = mittelwert
        End If
        y3 = 0.75 * b_skal - (0.7 * b_skal * (pos_null - mw1) / (mittelwert - mw1)) + Offset

        'Balken zeichnen
        break_p = 0
        For buszahlp = 1 To DesZahl
            zahlq = ZusZahl(buszahlp)
            For counter_m = 1 To zahlq
                break_p = break_p + 1
                ' break_p numbers the slots and skips one after each descriptor, which separates
                ' the groups. Each bar starts 0.1 bar widths into its slot. Example: slot 1 with
                ' width 36 starts about 4 pixels right of the frame edge.
                x1 = 0.1 * y_werte + (1.2 * break_p - 1.1) * BreiteBalken + versatz
                y1 = 0.75 * b_skal - (0.7 * b_skal * (YWert(break_p) - mw1) / (mittelwert - mw1)) + Offset
                ' Positive values fill green upward from the baseline, while zero and negative
                ' values fill red downward. Either way the rectangle height is never negative.
                If YWert(break_p) > 0 Then
                    buspinsel = Brushes.DarkSeaGreen
                    busraum.FillRectangle(buspinsel, x1, y1, BreiteBalken, y3 - y1)
                Else
                    buspinsel = Brushes.IndianRed
                    busraum.FillRectangle(buspinsel, x1, y3, BreiteBalken, y1 - y3)
                End If
            Next counter_m
            break_p = break_p + 1
        Next buszahlp

        'Nullinie darstellen
        x1 = 0.1 * y_werte + versatz
        x2 = 0.97 * y_werte + versatz
        busraum.DrawLine(busstift, x1, y3, x2, y3)

        'Überschrift der Serien beschriftung eintragen
        buspinsel = Brushes.Silver
        break_p = 0
        For buszahlp = 1 To DesZahl
            zahlq = ZusZahl(buszahlp)
            For counter_m = 1 To zahlq
                break_p = break_p + 1
            Next counter_m
            busstrwidth = busraum.MeasureString(DesNameK(buszahlp), busfont)
            ' Once a descriptor's states are counted, break_p is its last slot. Stepping back
            ' 0.6·ZusZahl bar widths reaches the center of the group, where the name is centered.
            x1 = 0.1 * y_werte + (1.2 * break_p - 0.6 * ZusZahl(buszahlp)) * BreiteBalken - (busstrwidth.Width / 2)
            y1 = 0.85 * b_skal + Offset
            busraum.DrawString(DesNameK(buszahlp), busfont, buspinsel, x1 + Versatz, y1)
            break_p = break_p + 1
        Next buszahlp

        'Zusatzname beschriftung eintragen
        break_p = 0
        For buszahlp = 1 To DesZahl
            zahlq = ZusZahl(buszahlp)
            For counter_m = 1 To zahlq
                break_p = break_p + 1
                busstrwidth = busraum.MeasureString(ZusNameK(buszahlp, counter_m), busfont)
                ' Each state name is centered on its own slot, 1.2·(break_p - 0.5) bar widths
                ' right of the frame edge.
                x1 = 0.1 * y_werte + 1.2 * (break_p - 0.5) * BreiteBalken - busstrwidth.Width / 2
                y1 = 0.79 * b_skal + Offset
                busraum.DrawString(ZusNameK(buszahlp, counter_m), busfont, buspinsel, x1 + versatz, y1)
            Next counter_m
            break_p = break_p + 1
        Next buszahlp

        busstift.Dispose()
        busraum.Dispose()

    End Sub

End Module
