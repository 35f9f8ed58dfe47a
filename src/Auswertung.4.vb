' Implements three evaluations over the cross-impact matrix Variable.CIM(source descriptor, source
' state, target descriptor, target state), where each descriptor has Variable.ZusZahl states and
' Variable.Wahl holds one chosen state per descriptor. GenSchrittTest settles the choice with
' Sukzession and writes it and the impact sums into the frmSchritt grid. It then runs Sukzession
' once more to colour the descriptors that would still change, and appends the choice to a
' protocol text. ConIdx scores a stored scenario by how far each descriptor's own state leads its
' best rival. Einflussanalyse_Des enumerates every state combination, once with the full matrix
' and once per descriptor with that descriptor's impacts left out. It compares the scenarios each
' run accepts and prints one score per descriptor.
Option Strict Off
Option Explicit On

Partial Module Auswertung

    ''' <summary>
    ''' Rewrites the grid from the current Wahl and flags. The layout it assumes: row 0 has one
    ''' header column per state, with one spacer column after each descriptor's block except the
    ''' last. Row 3 holds the summed impact per state. From row 4 on, each descriptor has one spacer
    ''' row followed by one row per state.
    ''' </summary>
    Public Sub GenSchrittTest()
        Dim i, j, z, v, e As Integer
        Dim ZFuss As Integer
        Dim ZKopf As Integer
        Dim BSpalte As Integer
        Dim CIMSum As Integer
        Dim CIMMax As Integer
        Dim ZText As String
        Dim SaveDiag As Boolean
        ' Dom(j, z) marks a target state that receives Code99 from any currently chosen state. It
        ' is filled in the row-3 pass and read again by the colouring pass after the second
        ' Sukzession, so that order must stay.
        Dim Dom(,) As Boolean
        ' Sized by DesZahl and ZusZahlM, so ZusZahlM must be at least every ZusZahl(j).
        ReDim Dom(Variable.DesZahl, Variable.ZusZahlM)
        ZText = ""
        frmSchritt.cmdTest.Text = Variable.X_frmSchritt_cmdTest1
        ' The grid stays hidden while its cells are rewritten and is shown again only near the
        ' end.
        frmSchritt.grdSchritt.Visible = False
        ' Sukzession works on Suk, so the current choice is copied in and the result copied back
        ' into Wahl; everything below uses this settled choice.
        For i = 1 To Variable.DesZahl
            Variable.Suk(i) = Variable.Wahl(i)
        Next i
        Call Sukzession()
        For i = 1 To Variable.DesZahl
            Variable.Wahl(i) = Variable.Suk(i)
        Next i
        ' ZKopf walks the header columns: the states of a descriptor take consecutive columns, and
        ' one spacer column is skipped between descriptors, not after the last. Example: ZusZahl
        ' 2,3 puts states at columns 1-2 and 4-6.
        ZKopf = 0
        For j = 1 To Variable.DesZahl
            v = Variable.ZusZahl(j)
            For z = 1 To v
                ZKopf = ZKopf + 1
                If z = Variable.Wahl(j) Then
                    frmSchritt.grdSchritt.Item(ZKopf, 0).Value = "▼"c
                Else
                    frmSchritt.grdSchritt.Item(ZKopf, 0).Value = " "
                End If
            Next z
            If j < Variable.DesZahl Then
                ZKopf = ZKopf + 1
            End If
        Next j
        ' ZFuss starts at 3 and gains one spacer row before each descriptor. With ZusZahl 2,3 the
        ' state rows are 5-6 and 8-10, the same rows the hidden-rows pass uses below.
        If Variable.CIMFlag Then
            ZFuss = 3
            For j = 1 To Variable.DesZahl
                ZFuss = ZFuss + 1
                v = Variable.ZusZahl(j)
                For z = 1 To v
                    ZFuss = ZFuss + 1

                    If z = Variable.Wahl(j) Then
                        For i = 0 To frmSchritt.grdSchritt.ColumnCount - 1
                            frmSchritt.grdSchritt.Item(i, ZFuss).Style.BackColor = Color.Tan
                            frmSchritt.grdSchritt.Item(i, ZFuss).Style.ForeColor = Color.Black
                        Next i
                    Else
                        For i = 0 To frmSchritt.grdSchritt.ColumnCount - 1
                            frmSchritt.grdSchritt.Item(i, ZFuss).Style.BackColor = Color.White
                            frmSchritt.grdSchritt.Item(i, ZFuss).Style.ForeColor = Color.Gray
                        Next i
                        ' For an unchosen state, BSpalte steps over each descriptor's block plus
                        ' its spacer column, matching the header layout. Blocks of other
                        ' descriptors are greyed; the row's own block stays white unless
                        ' Variable.Diag = 1.
                        frmSchritt.grdSchritt.Item(0, ZFuss).Style.BackColor = Color.Silver
                        BSpalte = 0

                        'Ausfärbung der Spalten der anderen Alternativen:
                        For i = 1 To Variable.DesZahl
                            If Not (j = i) Or Variable.Diag = 1 Then
                                ' v is reused as a counter here without disturbing the enclosing z
                                ' loop, because a VB For loop evaluates its upper bound once on
                                ' entry.
                                For v = 1 To Variable.ZusZahl(i)
                                    frmSchritt.grdSchritt.Item(BSpalte + v, ZFuss).Style.BackColor = Color.LightGray
                                    frmSchritt.grdSchritt.Item(BSpalte + v, ZFuss).Style.ForeColor = Color.Gray
                                Next v
                            End If
                            BSpalte = BSpalte + Variable.ZusZahl(i) + 1
                        Next i
                    End If
                Next z
            Next j
        End If

        ' Row-3 pass: ZFuss now indexes columns with the same spacing as the header row.
        ZFuss = 0
        For j = 1 To Variable.DesZahl
            ' CIMMax is the highest impact sum among descriptor j's states. It must be known
            ' before the display loop so NumberFlag = 1 can mark the top state. Example: sums 2,
            ' -1, 2 show "[+]", "[-]", "[+]"; a sum of 0 below the maximum shows "[0]".
            CIMMax = -100000000
            For v = 1 To Variable.ZusZahl(j)
                CIMSum = 0
                For i = 1 To Variable.DesZahl
                    CIMSum = CIMSum + Variable.CIM(i, Variable.Wahl(i), j, v)
                Next i
                If CIMSum > CIMMax Then CIMMax = CIMSum
            Next v

            For z = 1 To Variable.ZusZahl(j)
                ZFuss = ZFuss + 1
                CIMSum = 0
                Dom(j, z) = False
                For i = 1 To Variable.DesZahl
                    CIMSum = CIMSum + Variable.CIM(i, Variable.Wahl(i), j, z)
                    If Variable.CIM(i, Variable.Wahl(i), j, z) = Variable.Code99 Then Dom(j, z) = True
                Next i
                ' The cell is written only when descriptor j has no forced choice (ZWahl(j) = 0)
                ' or forcing is off; otherwise it keeps its earlier content.
                If Variable.ZWahl(j) = 0 Or Not Variable.ForceFlag Then
                    If Variable.NumberFlag = 0 Or Variable.NumberFlag = 2 Then ZText = Str(CIMSum)
                    If Variable.NumberFlag = 1 Then
                        If CIMSum < 0 Then ZText = "[-]" Else ZText = "[0]"
                        If CIMSum = CIMMax Then ZText = "[+]"
                    End If
                    ' A state hit by Code99 from any chosen state shows as an empty violet cell
                    ' instead of its sum.
                    If Dom(j, z) Then
                        frmSchritt.grdSchritt.Item(ZFuss, 3).Value = ""
                        frmSchritt.grdSchritt.Item(ZFuss, 3).Style.BackColor = Color.DarkViolet
                    Else
                        frmSchritt.grdSchritt.Item(ZFuss, 3).Value = ZText
                    End If
                End If

            Next z
            If j < Variable.DesZahl Then
                ZFuss = ZFuss + 1
            End If
        Next j

        ' OptSuk 5 is switched to 1 only for the following Sukzession call and restored after the
        ' colouring, so the caller sees its setting unchanged.
        SaveDiag = False
        If Variable.OptSuk = 5 Then
            SaveDiag = True
            Variable.OptSuk = 1
        End If

        ' Unlike the first run, this Sukzession result is not copied into Wahl; it only shows
        ' which descriptors would move away from the settled choice.
        For i = 1 To Variable.DesZahl
            Variable.Suk(i) = Variable.Wahl(i)
        Next i
        Call Sukzession()
        ZFuss = 0
        For j = 1 To Variable.DesZahl
            ' Descriptors whose choice Sukzession changes get dark red state cells in row 3, the
            ' others black; violet Code99 cells keep their colour. ZFuss skips each block plus its
            ' spacer column.
            If Variable.Wahl(j) <> Variable.Suk(j) Then
                For z = 1 To Variable.ZusZahl(j)
                    If Dom(j, z) = False Then
                        frmSchritt.grdSchritt.Item(ZFuss + z, 3).Style.BackColor = Color.DarkRed
                    End If
                Next z
            Else
                For z = 1 To Variable.ZusZahl(j)
                    If Dom(j, z) = False Then
                        frmSchritt.grdSchritt.Item(ZFuss + z, 3).Style.BackColor = Color.Black
                    End If
                Next z
            End If
            ZFuss = ZFuss + Variable.ZusZahl(j) + 1
        Next j
        If SaveDiag Then Variable.OptSuk = 5

        ' With hidden rows on, only the chosen state's row of each descriptor stays visible.
        ' BSpalte counts rows here, starting at 4 so the first state row is 5, and skips one
        ' spacer row after each descriptor, matching the CIMFlag pass.
        If frmSchritt.chkHiddenRows.Checked = True Then
            BSpalte = 4
            For j = 1 To Variable.DesZahl
                v = Variable.ZusZahl(j)
                For z = 1 To v
                    BSpalte = BSpalte + 1

                    If z = Variable.Wahl(j) Then
                        frmSchritt.grdSchritt.Rows.Item(BSpalte).Visible = True
                        frmSchritt.grdSchritt.Item(0, BSpalte).Style.BackColor = Color.Silver
                        ZFuss = 0
                        ' Within a visible row, the blocks of other descriptors are greyed and the
                        ' own block is white unless Diag = 1. The spacer column after each block
                        ' is white, except after the last descriptor.
                        For i = 1 To Variable.DesZahl
                            v = Variable.ZusZahl(i)
                            For e = 1 To v
                                ZFuss = ZFuss + 1
                                If Not (j = i) Or Variable.Diag = 1 Then
                                    frmSchritt.grdSchritt.Item(ZFuss, BSpalte).Style.BackColor = Color.LightGray
                                Else
                                    frmSchritt.grdSchritt.Item(ZFuss, BSpalte).Style.BackColor = Color.White
                                End If
                            Next e
                            ZFuss = ZFuss + 1
                            If i < Variable.DesZahl Then frmSchritt.grdSchritt.Item(ZFuss, BSpalte).Style.BackColor = Color.White
                        Next i
                    Else
                        frmSchritt.grdSchritt.Rows.Item(BSpalte).Visible = False
                    End If
                Next z
                BSpalte = BSpalte + 1
            Next j
        End If

        'Beende Grid-Aktualisierung:
        frmSchritt.grdSchritt.Visible = True

        ' Protocol line: a three-digit counter, two spaces, then each chosen state through Str,
        ' which puts a space before non-negative numbers. Example: step 7 with Wahl 2,1,3 appends
        ' "007   2 1 3" and a line break.
        Variable.SukProtNum = Variable.SukProtNum + 1
        Variable.SukProt = Variable.SukProt & Format(Variable.SukProtNum, "000") & "  "
        For i = 1 To Variable.DesZahl
            Variable.SukProt = Variable.SukProt & Str(Variable.Wahl(i))
        Next i
        Variable.SukProt = Variable.SukProt & vbCrLf
        ' Variable.SukProt grows on every call, but the whole text is copied into frmSukProt only
        ' when SukProtFlag is set.
        If Variable.SukProtFlag Then frmSukProt.txtSukProt.Text = Variable.SukProt
        If Variable.SukProtFlag Then frmSukProt.BringToFront()
    End Sub

    ''' <summary>
    ''' Takes every descriptor with more than one state and some nonzero incoming impact, and finds
    ''' its lead over its best rival. The result is the smallest lead found, Code99 if such a
    ''' descriptor's own state receives Code99, or 10000 when no descriptor qualifies. As a side
    ''' effect, Variable.IK_Anzahl counts the descriptors whose lead is below -Imax.
    ''' </summary>
    Public Function ConIdx(ByVal S As Integer) As Integer

        'Diese Funktion ermittelt einen Kontraktionsindex. Der Index eines Szenarios
        'ist gleich die Differenz zwischen der besten und der zweitbesten Konsistenz
        'Es werden immer alle Deskriptoren berücksichtigt

        Dim i, j, k, v As Integer
        ' Upper bound 199, so DesZahl must not exceed 199.
        Dim SzenarioWert(199) As Integer
        Dim IdxTemp As Integer
        Dim Idx As Integer = 0
        Dim IdxMin As Integer
        Dim SWertiTemp As Integer
        Dim SWerti As Integer = 0
        Dim AltideqZwei(199) As Boolean
        Dim Dominated99 As Boolean
        Dominated99 = False

        'Stelle fest, welche Deskriptoren > eine Alternative haben
        For i = 1 To Variable.DesZahl
            ' AltideqZwei(i) becomes true when any impact on any state of descriptor i is nonzero.
            ' Descriptors with only zero impacts are skipped below, where all their sums would tie
            ' at 0.
            AltideqZwei(i) = False
            For k = 1 To Variable.DesZahl
                For j = 1 To Variable.ZusZahl(i)
                    For v = 1 To Variable.ZusZahl(k)
                        If Variable.CIM(k, v, i, j) <> 0 Then AltideqZwei(i) = True
                    Next v
                Next j
            Next k
        Next i


        'Initialisiere aktuelles Szenario = Software:
        For i = 1 To Variable.DesZahl
            ' Reads one character per descriptor at positions 2, 4, 6, … of SznList(S), so each
            ' state must be a single digit. Example: for "a3b1", descriptor 1 gets 3 and
            ' descriptor 2 gets 1.
            SzenarioWert(i) = Val(Mid(Variable.SznList(S), 2 * i, 1))
        Next i
        ' IdxMin starts at 10000 and is returned unchanged when no descriptor passes the filter
        ' below.
        IdxMin = 10000
        Variable.IK_Anzahl = 0

        'Finde die beiden besten Impacts für Nicht-Software-Alternativen
        'Der Kontraktionsindex ergibt sich aus dem Unterschied zwischen Versions-Impacts und dem insgesamt besten nicht der jeweiligen Software-Version zugehörigen Impact.
        For i = 1 To Variable.DesZahl

            'Überprüfen, ob mehr als 1 Alternative vorhanden:
            If Variable.ZusZahl(i) > 1 And AltideqZwei(i) Then
                'Software-Knoten

                'Max aller IMPACT1 bestimmen
                SWertiTemp = -100000000

                ' For each state j of descriptor i, the impacts from the scenario states of all
                ' descriptors are summed. The own state's sum goes to IdxTemp and the best other
                ' sum to SWertiTemp. Example: sums 4, 1, 6 with scenario state 1 give Idx = 4 - 6
                ' = -2.
                For j = 1 To Variable.ZusZahl(i)
                    SWerti = 0 'Initialisierung
                    For k = 1 To Variable.DesZahl
                        SWerti = SWerti + Variable.CIM(k, SzenarioWert(k), i, j)

                        'Wenn es eine dominierte Kon-Matrix gibt, macht das Gesamtszenario unmöglich:
                        If (j = SzenarioWert(i)) And (Variable.CIM(k, SzenarioWert(k), i, j) = Variable.Code99) Then Dominated99 = True
                    Next k
                    If j = SzenarioWert(i) Then
                        IdxTemp = SWerti
                    End If

                    'Impact (SWerti) jeder Version mit dem bisherigen Maximalimpact einer Nicht-Software-Alternative vergleichen und Maximum ermitteln
                    If SWerti > SWertiTemp And (Not (j = SzenarioWert(i))) Then
                        SWertiTemp = SWerti
                    End If

                Next j

                ' A negative Idx means a rival state outscores the scenario's own; values below
                ' -Imax are counted, the same threshold Einflussanalyse_Des applies to its leads.
                Idx = IdxTemp - SWertiTemp
                If Idx < IdxMin Then IdxMin = Idx
                If Idx < -Variable.Imax Then Variable.IK_Anzahl = Variable.IK_Anzahl + 1

            End If
        Next i
        ' Code99 overrides the minimum, so callers can tell a scenario with a Code99-hit state
        ' from an ordinary index.
        If Dominated99 Then
            ConIdx = Variable.Code99
        Else
            ConIdx = IdxMin
        End If
    End Function

    ''' <summary>
    ''' Computes Srv(i) between 0 and DesZahl for each descriptor i. It compares the combinations
    ''' accepted with the full matrix (Worst) against those accepted with descriptor i's impacts
    ''' left out (Best). The score is DesZahl minus how closely the two sets match at best, so a
    ''' higher score means removing i changes the accepted set more. The results go as a text table
    ''' to frmAusgabe.
    ''' </summary>
    Public Sub Einflussanalyse_Des()
        Dim Imin As Integer
        Dim i, k As Integer
        Dim j As Long
        Dim Fall(199) As Integer
        Dim Fall2(199) As Integer
        Dim Zusunt() As Integer
        Dim CIMSum(,) As Integer
        Dim ZmaxKopf, ZmaxFuss As Integer
        Dim BSpalte As Integer
        Dim Nbez As Integer
        Dim SzenAlt As Boolean
        ' Worst and Best are filled from index 1 and hold up to 999 scenarios each, because the
        ' search aborts at the 1000th.
        Dim Worst(1000, 199), Best(1000, 199) As Integer
        Dim Srv(199) As Single
        Dim ZusProd As Long
        Dim FussMax, KopfMax As Long
        Dim Konsistent As Boolean
        Dim Zmin As Integer, ZminTemp As Long
        Dim ZminZ As Single, ZminS As Single
        Dim Lin As Single
        Dim Prozent As Single
        Dim MatSimXF(1000) As Integer
        Dim MatSimY(,) As Single
        Dim MatSimYF(1000) As Integer
        Dim ZweiterMin As Long
        Dim ZweiterMax As Single
        Dim Zmax As Integer
        Dim ZweiterIdx As Integer
        Dim WorstAlt As Integer

        ' Imin serves as the start value for minima, and its negative as the start value for
        ' maxima.
        Imin = Integer.MaxValue  'Dummy-Wert für Minumum

        frmProgress.Show()
        Lin = 0
        ' Lin is the natural log of the number of combinations. 43.668 is about 63·ln 2, so the
        ' check keeps ZusProd within Long range before the product is formed.
        For FussMax = 1 To Variable.DesZahl
            Lin = Lin + Math.Log(Variable.ZusZahl(FussMax))
        Next FussMax

        If Lin > 43.668 Then
            frmProgress.Close()
            MsgBox(X_Overflow)
            Exit Sub
        End If

        ' Example: ZusZahl 2,3,2 gives ZusProd 12 passes of each enumeration loop.
        ZusProd = 1
        For FussMax = 1 To Variable.DesZahl
            ZusProd = ZusProd * Variable.ZusZahl(FussMax)
        Next FussMax

        Prozent = 100 / Variable.DesZahl

        ReDim Fall(Variable.DesZahl)
        ReDim Zusunt(Variable.ZusZahlM)
        ReDim CIMSum(Variable.DesZahl, Variable.ZusZahlM)

        'Initialisierung des ersten Szenarios:
        For FussMax = 1 To Variable.DesZahl
            Fall(FussMax) = 1
        Next FussMax
        ' Fall works as an odometer over the states. Starting descriptor 1 at 0 makes the first
        ' increment yield all ones, the combination CIMSum is initialised for.
        Fall(1) = 0

        ZmaxKopf = 0
        SzenAlt = False

        'Berechne CIM's beim ersten Szenario Worst-Case:
        For FussMax = 1 To Variable.DesZahl
            ' CIMSum(f, k) holds the summed impact from every descriptor's current state onto
            ' state k of descriptor f. It starts from all states 1 and is updated incrementally
            ' below.
            For KopfMax = 1 To Variable.ZusZahl(FussMax)
                CIMSum(FussMax, KopfMax) = 0
                For i = 1 To Variable.DesZahl
                    CIMSum(FussMax, KopfMax) = CIMSum(FussMax, KopfMax) + Variable.CIM(i, 1, FussMax, KopfMax)
                Next i
            Next KopfMax
        Next FussMax

        For j = 1 To ZusProd
            If Variable.BreakFlag Then Exit Sub

            'Ermittle nächstes Szenario:
            Fall(1) = Fall(1) + 1
            ' Descriptor 1 counts up and carries into the next descriptor on overflow; the last
            ' descriptor is never wrapped, so ZusProd passes visit each combination once.
            For k = 1 To Variable.DesZahl - 1
                If Fall(k) > Variable.ZusZahl(k) Then
                    Fall(k) = 1
                    Fall(k + 1) = Fall(k + 1) + 1
                End If
            Next k

            '### CIMSum korrigieren: So viel wie geht, betrachten, um Zeit zu sparen: ######

            'Adjustiere CIMSum-Werte  (um zu sparen)
            If SzenAlt Then
                ' Only descriptors whose state differs from the previous pass (Fall2) have their
                ' old impacts subtracted and new ones added. SzenAlt skips this on the first pass,
                ' where Fall2 is unset and CIMSum already matches the all-ones combination.
                For FussMax = 1 To Variable.DesZahl
                    If Fall2(FussMax) <> Fall(FussMax) Then  'Das ist wo sich das Szenario geändert hat!
                        For KopfMax = 1 To Variable.DesZahl
                            For BSpalte = 1 To Variable.ZusZahl(KopfMax)
                                CIMSum(KopfMax, BSpalte) = CIMSum(KopfMax, BSpalte) - Variable.CIM(FussMax, Fall2(FussMax), KopfMax, BSpalte)
                                CIMSum(KopfMax, BSpalte) = CIMSum(KopfMax, BSpalte) + Variable.CIM(FussMax, Fall(FussMax), KopfMax, BSpalte)
                            Next BSpalte
                        Next KopfMax
                    End If
                Next FussMax
            End If
            For FussMax = 1 To Variable.DesZahl
                Fall2(FussMax) = Fall(FussMax)
            Next FussMax
            SzenAlt = True

            'Min-Max

            'Bestimme worst-case Szenario (aktuell minimum):
            Zmin = Imin

            'Definiere Szenario als konsistent:
            Konsistent = 1

            ' For each descriptor, ZweiterMin ends as the highest sum among its non-chosen states,
            ' and ZminTemp is the chosen state's lead over it. Zmin keeps the smallest lead, the
            ' quantity ConIdx computes. A one-state descriptor keeps ZweiterMin at
            ' -Integer.MaxValue and gets a lead near that size; ZminTemp is Long, so the
            ' subtraction cannot overflow.
            For FussMax = 1 To Variable.DesZahl
                'Berechne zweitschlechteste Alternative: Zweimin
                ZweiterMin = -Imin
                For KopfMax = 1 To Variable.ZusZahl(FussMax)
                    If (Not (KopfMax = Fall(FussMax))) And CIMSum(FussMax, KopfMax) > ZweiterMin Then
                        ZweiterMin = CIMSum(FussMax, KopfMax)
                    End If
                Next KopfMax

                'Berechne Anfangsindikator für zweitschlechststes Szenario, herunterstufen, wenn Konsistent 
                ZminTemp = CIMSum(FussMax, Fall(FussMax)) - ZweiterMin
                If Zmin > ZminTemp Then
                    Zmin = ZminTemp
                End If

                ' One negative chosen-state sum is enough to clear Konsistent.
                If CIMSum(FussMax, Fall(FussMax)) < 0 Then
                    Konsistent = 0
                End If
            Next FussMax

            ' Without KonFlag, a combination passes when no chosen state trails a rival by more
            ' than Imax. With KonFlag, it passes when every chosen state's sum is non-negative.
            If ((Not Variable.KonFlag) And (Zmin >= -Variable.Imax)) Or (Variable.KonFlag And Konsistent) Then
                ZmaxKopf = ZmaxKopf + 1

                'Begrenzung
                If ZmaxKopf = 1000 Then
                    ' The 1000th accepted combination stops the whole analysis with a message.
                    Call MsgBox(X_EinflAna_MaxSzen)
                    frmProgress.Close()
                    Exit Sub
                End If

                'Kopiere Szenario in die Matrix
                For FussMax = 1 To Variable.DesZahl
                    Worst(ZmaxKopf, FussMax) = Fall(FussMax)
                Next FussMax
            End If

        Next j
        '----------------------------------------
        'Now for the best case scenarios

        For i = 1 To Variable.DesZahl
            ' Progress advances once per descriptor i and reaches 100 at the last one; the Worst
            ' enumeration above shows no progress.
            frmProgress.pgbAuswertung.Value = Int(Prozent * i)

            'Initialisierung
            For FussMax = 1 To Variable.DesZahl
                Fall(FussMax) = 1
            Next FussMax
            Fall(1) = 0

            ZmaxFuss = 0
            SzenAlt = False

            'Berechne CIM's beim ersten Szenario Top-Case:
            For FussMax = 1 To Variable.DesZahl
                ' This is the same enumeration, but descriptor i's impacts are left out of every
                ' sum, so acceptance is judged as if i had no influence. Fall(i) still varies and
                ' is stored with each scenario.
                For KopfMax = 1 To Variable.ZusZahl(FussMax)
                    CIMSum(FussMax, KopfMax) = 0
                    For j = 1 To Variable.DesZahl
                        If Not (j = i) Then
                            CIMSum(FussMax, KopfMax) = CIMSum(FussMax, KopfMax) + Variable.CIM(j, 1, FussMax, KopfMax)
                        End If
                    Next j
                Next KopfMax
            Next FussMax


            For j = 1 To ZusProd
                If Variable.BreakFlag Then Exit Sub

                'Ermittle nächstes Szenario:
                Fall(1) = Fall(1) + 1
                For k = 1 To Variable.DesZahl - 1
                    If Fall(k) > Variable.ZusZahl(k) Then
                        Fall(k) = 1
                        Fall(k + 1) = Fall(k + 1) + 1
                    End If
                Next k

                '### CIMSum korrigieren ######

                'Adjustiere CIMSum-Werte
                If SzenAlt Then
                    For FussMax = 1 To Variable.DesZahl
                        ' The FussMax = i test keeps descriptor i's impacts out of CIMSum when its
                        ' state changes.
                        If Fall2(FussMax) <> Fall(FussMax) And Not (FussMax = i) Then  'Das ist wo sich das Szenario geändert hat!
                            For KopfMax = 1 To Variable.DesZahl
                                For BSpalte = 1 To Variable.ZusZahl(KopfMax)
                                    CIMSum(KopfMax, BSpalte) = CIMSum(KopfMax, BSpalte) - Variable.CIM(FussMax, Fall2(FussMax), KopfMax, BSpalte)
                                    CIMSum(KopfMax, BSpalte) = CIMSum(KopfMax, BSpalte) + Variable.CIM(FussMax, Fall(FussMax), KopfMax, BSpalte)
                                Next BSpalte
                            Next KopfMax
                        End If
                    Next FussMax
                End If
                For FussMax = 1 To Variable.DesZahl
                    Fall2(FussMax) = Fall(FussMax)
                Next FussMax
                SzenAlt = True


                'Min-Max

                'Bestimme worst-case Szenario (aktuell minimum):
                Zmin = Imin

                'Definiere Szenario als konsistent:
                Konsistent = 1

                For FussMax = 1 To Variable.DesZahl
                    'Berechne zweitschlechteste Alternative: Zweimin
                    ZweiterMin = -Imin
                    For KopfMax = 1 To Variable.ZusZahl(FussMax)
                        If Not (KopfMax = Fall(FussMax)) And CIMSum(FussMax, KopfMax) > ZweiterMin Then
                            ZweiterMin = CIMSum(FussMax, KopfMax)
                        End If
                    Next KopfMax

                    'Berechne Anfangsindikator für zweitschlechststes Szenario, herunterstufen, wenn Konsistent 
                    ZminTemp = CIMSum(FussMax, Fall(FussMax)) - ZweiterMin
                    If Zmin > ZminTemp Then
                        Zmin = ZminTemp
                    End If

                    If CIMSum(FussMax, Fall(FussMax)) < 0 Then
                        Konsistent = 0
                    End If
                Next FussMax

                ' Same acceptance rule as the Worst pass. Best is refilled from index 1 for every
                ' i, while Worst stays fixed.
                If ((Not Variable.KonFlag) And (Zmin >= -Variable.Imax)) Or (Variable.KonFlag And Konsistent) Then
                    ZmaxFuss = ZmaxFuss + 1

                    'Begrenzung
                    If ZmaxFuss = 1000 Then
                        Call MsgBox(X_EinflAna_MaxSzen)
                        frmProgress.Close()
                        Exit Sub
                    End If

                    'Kopiere Szenario in die Matrix
                    For FussMax = 1 To Variable.DesZahl
                        Best(ZmaxFuss, FussMax) = Fall(FussMax)
                    Next FussMax
                End If

            Next j

            '----------------Vergleiche Konsistente Szenarien-------------------

            ReDim MatSimY(ZmaxKopf, ZmaxFuss)
            ' When either set is empty, Srv(i) takes its maximum, DesZahl.
            If ZmaxKopf = 0 Or ZmaxFuss = 0 Then

                'Keine gemeinsamen Konsistenten Szenarien exisiteren. Die Top-Case anderer Deskriptoren
                'werden für alle Worst-Case Szenarien als inkonsistent erkannt. Es gibt somit maximalen SRV

                Srv(i) = Variable.DesZahl

            Else

                'Das Größte k finden, so dass if Szenario Worst(k) und Best(h) bereits vor Deskriptor 1...i definiert sind.

                For WorstAlt = 1 To ZmaxKopf        'Für jedes Worst Szenario
                    ' MatSimY(w, b) counts the descriptors on which Worst scenario w and Best
                    ' scenario b have the same state, from 0 to DesZahl.
                    For j = 1 To ZmaxFuss       'Für jedes Best Szenario
                        Zmax = 0
                        For k = 1 To Variable.DesZahl   'Bestimme k
                            If Worst(WorstAlt, k) = Best(j, k) Then Zmax = Zmax + 1
                            MatSimY(WorstAlt, j) = Zmax
                        Next k
                    Next j
                Next WorstAlt

                'Finde nun für jedes worst-case Szenario die höchste Ähnlichkeit:

                For WorstAlt = 1 To ZmaxKopf
                    ' MatSimYF(w) is the best match of Worst scenario w among all Best scenarios,
                    ' and ZweiterMax averages it over Worst. The pass below does the same from the
                    ' Best side into ZminZ.
                    ZweiterIdx = 0
                    For j = 1 To ZmaxFuss
                        If MatSimY(WorstAlt, j) > ZweiterIdx Then
                            ZweiterIdx = MatSimY(WorstAlt, j)
                        End If
                        MatSimYF(WorstAlt) = ZweiterIdx
                    Next j
                Next WorstAlt

                'Berechne jetzt die durchschnittliche Ähnlichkeit vom worst-case-Szenario für die Best-Szenarien
                ZweiterMax = 0
                For WorstAlt = 1 To ZmaxKopf
                    ZweiterMax = ZweiterMax + MatSimYF(WorstAlt)
                Next WorstAlt
                ZweiterMax = ZweiterMax / ZmaxKopf

                'Umgekehrt, um die durchschnittliche Ähnlichkeit vom best-case-scenario zum worst-case scenario zu bestimmen
                'Das Maximum STAT des best-case-Szenarios zum worst-case-szenario finden

                For WorstAlt = 1 To ZmaxFuss
                    ZweiterIdx = 0
                    For j = 1 To ZmaxKopf
                        If MatSimY(j, WorstAlt) > ZweiterIdx Then
                            ZweiterIdx = MatSimY(j, WorstAlt)
                        End If
                        MatSimXF(WorstAlt) = ZweiterIdx
                    Next j
                Next WorstAlt

                'Die durchschnittliche höchste Ähnlichkeit bestimmem:
                ZminZ = 0
                For WorstAlt = 1 To ZmaxFuss
                    ZminZ = ZminZ + MatSimXF(WorstAlt)
                Next WorstAlt
                ZminZ = ZminZ / ZmaxFuss

                ' The smaller average is kept, so Srv grows when either set matches the other more
                ' poorly. Example: DesZahl 4 with averages 3.5 and 3 gives Srv(i) = 1.0.
                ZminS = ZweiterMax
                If ZminZ < ZminS Then
                    ZminS = ZminZ
                End If

                Srv(i) = Variable.DesZahl - ZminS

            End If
        Next i

        frmProgress.Close()

        '------------------
        'Find out who's the longest:
        Nbez = 0
        ' Nbez is the length of the longest descriptor name; names are padded to it so the values
        ' line up.
        For i = 1 To Variable.DesZahl
            If Not (Len(Variable.DesName(i)) <= Nbez) Then Nbez = Len(Variable.DesName(i))
        Next i
        'Show Result Table:
        frmAusgabe.Show()
        With frmAusgabe.webAusgabe
            'Kopfzeile:
            .Text = CStr(frmMain.mnuEinflAna.Text & " " & CIMDateiName & ":<br><br>")

            'Tabelle:
            For i = 1 To Variable.DesZahl
                .Text &= CStr(Variable.DesName(i).PadRight(Nbez)) & ":"
                ' Each row shows the padded name, a colon and Srv formatted "000.0", e.g. 1.5
                ' becomes "001.5".
                .Text &= "   " & Format(Srv(i), "000.0")
                .Text = CStr(.Text & "<br>")
            Next i
        End With
    End Sub

End Module
