' Reduces the current scenario set to a smaller, more varied subset, working in place on the
' module's parallel scenario arrays. SelectionManager first restores those arrays from their
' stored originals (the arrays ending in 0), may reapply a filter, and refuses to work on fewer
' than three scenarios. Each enabled mode sorts the scenarios by KO. It then picks rows either by
' a pairwise difference count between scenario strings or by how many scenarios share each
' descriptor state, and packs the picked rows to the front of the arrays. SznZahl is lowered to
' the number kept, and SelManDiv and SelManNum may be rewritten to reflect what was achievable.
Partial Module Auswertung


    ''' <summary>
    ''' The three option blocks are separate If statements, so any that are enabled run one after
    ''' another, each working on the rows left by the previous block.
    ''' </summary>
    Public Sub SelectionManager()
        ' These arrays are local scratch space; only module-level arrays such as SznList, KO, NIK,
        ' WT, gList, IdxS and SznTitel carry the result out of this method.
        Dim SelDesMat(,), SelDiv, SelEntry, SchritZaehl, n, h, ho, k, KOTemp As Integer, SelMan1(), SelMan4() As String, SelMan5(,) As Integer, SelText As String, SelZeiger As Integer, BubbleBreak As Boolean, DesMat(,) As Integer, Selection() As Integer
        Dim SelOrd() As Integer, SelList3() As Integer, SelGrad() As Integer, SelDesOrd(,) As Integer
        Dim SelGew() As Double, GewTemp As Double

        ' Starting from the stored original set on each call means repeated calls do not shrink an
        ' already reduced list further.
        SznZahl = SznZahl0
        For k = 1 To SznZahl
            ' Each array is copied at the same index so that row k describes one scenario across
            ' all of them; WT is filled from W0. The later swaps and compaction keep this row
            ' alignment.
            SznList(k) = SznList0(k)
            gList(k) = gList0(k)
            KO(k) = KO0(k)
            NIK(k) = NIK0(k)
            WT(k) = W0(k)
            For n = 1 To AssCount
                IdxS(n, k) = IdxS0(n, k)
            Next n
            SznTitel(k) = SznTitel0(k)
        Next k

        ' The filter runs only when frmZusbest is open and FilterContext is 2; it acts on the
        ' freshly restored arrays, and its effect on SznZahl is in place before the size check
        ' below.
        If frmZusbest.Visible = True And FilterContext = 2 Then Call ExecFilter()

        'Abbruch falls weniger als drei Szenarien vorliegen
        If SznZahl < 3 Then
            ' Setting SznZahl to 0 leaves an empty result, so callers see no scenarios rather than
            ' the unreduced set.
            SznZahl = 0
            WriteProtokoll("")
            MsgBox(X_SelMan_Msg_3)   '  Zu wenig Szenarien für die Anwendung der Diversitätsfunktion.
            Exit Sub
        End If

        ' Diversity mode: keep adding scenarios while each new one differs from every chosen one
        ' in at least SelManDiv descriptors.
        If optSelManDiv = True Then
            '       Initialisierung -> Szenariensortierung
            Do
                ' Bubble sort into descending KO order; only a strict < swaps, so scenarios with
                ' equal KO keep their relative order. All parallel arrays, including each IdxS
                ' column, are swapped together to keep rows aligned.
                BubbleBreak = True
                For k = 1 To SznZahl - 1
                    If KO(k) < KO(k + 1) Then
                        SelText = SznList(k)
                        SznList(k) = SznList(k + 1)
                        SznList(k + 1) = SelText
                        SelZeiger = WT(k)
                        WT(k) = WT(k + 1)
                        WT(k + 1) = SelZeiger
                        GewTemp = gList(k)
                        gList(k) = gList(k + 1)
                        gList(k + 1) = GewTemp
                        SelZeiger = KO(k)
                        KO(k) = KO(k + 1)
                        KO(k + 1) = SelZeiger
                        SelZeiger = NIK(k)
                        NIK(k) = NIK(k + 1)
                        NIK(k + 1) = SelZeiger
                        For n = 1 To AssCount
                            SelZeiger = IdxS(n, k)
                            IdxS(n, k) = IdxS(n, k + 1)
                            IdxS(n, k + 1) = SelZeiger
                        Next n
                        SelText = SznTitel(k)
                        SznTitel(k) = SznTitel(k + 1)
                        SznTitel(k + 1) = SelText
                        BubbleBreak = False
                    End If
                Next k
            Loop Until BubbleBreak

            '    Initialisierung -> Diversitätsmatrix
            ReDim DesMat(SznZahl, SznZahl)
            ' The Sel arrays gather the chosen rows before they are written back; they are sized
            ' to SznZahl and used from index 1.
            ReDim SelMan1(SznZahl)    '  Vector SznList
            ReDim SelOrd(SznZahl)
            ReDim SelList3(SznZahl)    '  Vector Score
            ReDim SelGrad(SznZahl)    '  Vector NIK
            ReDim SelMan5(AssCount, SznZahl)    '  Matrix Idx
            ReDim SelMan4(SznZahl)    '  Vector SznTitel
            ReDim SelGew(SznZahl)
            ReDim Selection(SznZahl)

            ' DesMat counts the descriptor positions in which two scenarios differ, comparing only
            ' the character at position 2*h of each string. For example, with DesZahl = 3, strings
            ' that differ only at character 4 get a distance of 1. The matrix is symmetric and its
            ' diagonal stays 0.
            For k = 1 To SznZahl - 1
                For n = k + 1 To SznZahl
                    SelDiv = 0
                    For h = 1 To DesZahl
                        If Not Mid(SznList(k), 2 * h, 1) = Mid(SznList(n), 2 * h, 1) Then SelDiv = SelDiv + 1
                    Next h
                    DesMat(k, n) = SelDiv
                    DesMat(n, k) = SelDiv
                Next n
            Next k

            '    Iterationssuche
            SelDiv = 0
            ' The pair with the largest distance seeds the selection; because only a strict >
            ' replaces it, the first such pair in sort order wins ties, which favours higher KO.
            For k = 1 To SznZahl - 1
                For n = k + 1 To SznZahl
                    If DesMat(k, n) > SelDiv Then
                        SelDiv = DesMat(k, n)
                        Selection(1) = k
                        Selection(2) = n
                    End If
                Next n
            Next k
            ' If even the best pair falls short of the requested minimum, the minimum is lowered
            ' to that pair's distance and shown in frmConSelMan, so the seed pair meets the
            ' criterion.
            If SelDiv < SelManDiv Then
                SelManDiv = SelDiv
                frmConSelMan.txtDiversity.Text = Str(SelManDiv)
                MsgBox(X_SelMan_Msg_2) '   Eine Auswahl unterschiedlicher Szenarien mit der angegebenen Mindest-Diversität ist nicht möglich. Das Diversitäts-Kriterium wird automatisch angepasst.
            End If
            SchritZaehl = 2
            ' Greedy max-min step: for each candidate, the distance to its nearest already chosen
            ' scenario is found, and the candidate whose nearest distance is largest is taken.
            ' Chosen scenarios have distance 0 to themselves and so never win the strict >
            ' comparison. Example: nearest distances 2, 4, 3 pick the second candidate with h = 4.
            For k = 3 To SznZahl
                h = 0
                For n = 1 To SznZahl
                    ' 1000 serves as a starting minimum above any distance, since a distance
                    ' cannot exceed DesZahl here.
                    SelDiv = 1000
                    For ho = 1 To k - 1
                        If DesMat(n, Selection(ho)) < SelDiv Then SelDiv = DesMat(n, Selection(ho))
                    Next ho
                    If SelDiv > h Then
                        h = SelDiv
                        SelEntry = n
                    End If
                Next n
                ' As soon as the best candidate is closer than SelManDiv to some chosen scenario,
                ' selection stops; SchritZaehl keeps the count of scenarios accepted so far.
                If h >= SelManDiv Then
                    Selection(k) = SelEntry
                    SchritZaehl = k
                Else
                    '           Die angeforderte Mindest-Diversität kann nicht mehr aufrecht erhalten werden -> Reihung wird abgebrochen
                    Exit For
                End If
            Next k
            ' Copying into scratch arrays first is needed because Selection holds old row numbers;
            ' writing straight into rows 1 onward would overwrite rows that are still to be read.
            ' Rows end up in selection order, not KO order.
            For k = 1 To SchritZaehl
                SelMan1(k) = SznList(Selection(k))
                SelList3(k) = KO(Selection(k))
                SelGrad(k) = NIK(Selection(k))
                SelOrd(k) = WT(Selection(k))
                SelGew(k) = gList(Selection(k))
                For n = 1 To AssCount
                    SelMan5(n, k) = IdxS(n, Selection(k))
                Next n
                SelMan4(k) = SznTitel(Selection(k))
            Next k
            For k = 1 To SchritZaehl
                SznList(k) = SelMan1(k)
                KO(k) = SelList3(k)
                NIK(k) = SelGrad(k)
                WT(k) = SelOrd(k)
                gList(k) = SelGew(k)
                For n = 1 To AssCount
                    IdxS(n, k) = SelMan5(n, k)
                Next n
                SznTitel(k) = SelMan4(k)
            Next k
            ' Rows beyond the new SznZahl keep their old contents but fall outside the active
            ' range.
            SznZahl = SchritZaehl
        End If

        ' Count mode: choose exactly SelManNum scenarios by the same max-min rule, with no
        ' distance threshold.
        If optSelManNum = True Then
            ' A request larger than the available set is clamped, and the form field is updated to
            ' match.
            If SznZahl < SelManNum Then
                MsgBox(X_SelMan_Msg_1)  '  Die Anzahl an ausgewählten Szenarien überschreitet die Anzahl an verfügbaren Szenarien.
                SelManNum = SznZahl
                frmConSelMan.txtNumber.Text = Str(SelManNum)
            End If
            '       Initialisierung -> Szenariensortierung
            Do
                BubbleBreak = True
                For k = 1 To SznZahl - 1
                    If KO(k) < KO(k + 1) Then
                        SelText = SznList(k)
                        SznList(k) = SznList(k + 1)
                        SznList(k + 1) = SelText
                        SelZeiger = WT(k)
                        WT(k) = WT(k + 1)
                        WT(k + 1) = SelZeiger
                        GewTemp = gList(k)
                        gList(k) = gList(k + 1)
                        gList(k + 1) = GewTemp
                        SelZeiger = KO(k)
                        KO(k) = KO(k + 1)
                        KO(k + 1) = SelZeiger
                        SelZeiger = NIK(k)
                        NIK(k) = NIK(k + 1)
                        NIK(k + 1) = SelZeiger
                        For n = 1 To AssCount
                            SelZeiger = IdxS(n, k)
                            IdxS(n, k) = IdxS(n, k + 1)
                            IdxS(n, k + 1) = SelZeiger
                        Next n
                        SelText = SznTitel(k)
                        SznTitel(k) = SznTitel(k + 1)
                        SznTitel(k + 1) = SelText
                        BubbleBreak = False
                    End If
                Next k
            Loop Until BubbleBreak

            '   Initialisierung -> Diversitätsmatrix
            ReDim DesMat(SznZahl, SznZahl)
            ReDim SelMan1(SznZahl)     '  Vector SznList
            ReDim SelOrd(SznZahl)
            ReDim SelList3(SznZahl)    '  Vector Score
            ReDim SelGrad(SznZahl)  '  Vector NIK
            ReDim SelMan5(AssCount, SznZahl)     '  Matrix Idx
            ReDim SelMan4(SznZahl)    '  Vector SznTitel
            ReDim SelGew(SznZahl)
            ReDim Selection(SznZahl)

            For k = 1 To SznZahl - 1
                For n = k + 1 To SznZahl
                    SelDiv = 0
                    For h = 1 To DesZahl
                        If Not Mid(SznList(k), 2 * h, 1) = Mid(SznList(n), 2 * h, 1) Then SelDiv = SelDiv + 1
                    Next h
                    DesMat(k, n) = SelDiv
                    DesMat(n, k) = SelDiv
                Next n
            Next k

            '   Iterationssuche
            SelDiv = 0
            For k = 1 To SznZahl - 1
                For n = k + 1 To SznZahl
                    If DesMat(k, n) > SelDiv Then
                        SelDiv = DesMat(k, n)
                        Selection(1) = k
                        Selection(2) = n
                    End If
                Next n
            Next k
            ' SelManDiv becomes the seed pair's distance; when more than two scenarios are
            ' requested, it is then replaced by the h of the last added scenario, its distance to
            ' the nearest earlier pick.
            SelManDiv = SelDiv

            If SelManNum > 2 Then
                ' Unlike diversity mode, every step adds a scenario however small h becomes.
                For k = 3 To SelManNum
                    h = 0
                    For n = 1 To SznZahl
                        SelDiv = 1000
                        For ho = 1 To k - 1
                            If DesMat(n, Selection(ho)) < SelDiv Then SelDiv = DesMat(n, Selection(ho))
                        Next ho
                        If SelDiv > h Then
                            h = SelDiv
                            SelEntry = n
                        End If
                    Next n
                    Selection(k) = SelEntry
                Next k
                SelManDiv = h
            End If
            For k = 1 To SelManNum
                SelMan1(k) = SznList(Selection(k))
                SelList3(k) = KO(Selection(k))
                SelGrad(k) = NIK(Selection(k))
                SelOrd(k) = WT(Selection(k))
                SelGew(k) = gList(Selection(k))
                For n = 1 To AssCount
                    SelMan5(n, k) = IdxS(n, Selection(k))
                Next n
                SelMan4(k) = SznTitel(Selection(k))
            Next k
            For k = 1 To SelManNum
                SznList(k) = SelMan1(k)
                KO(k) = SelList3(k)
                NIK(k) = SelGrad(k)
                WT(k) = SelOrd(k)
                gList(k) = SelGew(k)
                For n = 1 To AssCount
                    IdxS(n, k) = SelMan5(n, k)
                Next n
                SznTitel(k) = SelMan4(k)
            Next k
            SznZahl = SelManNum
        End If

        ' Redundancy mode: drop scenarios one at a time as long as each dropped one shares all of
        ' its descriptor states with other remaining scenarios.
        If optSelManRes = True Then
            '   Initialisierung -> Szenariensortierung
            Do
                BubbleBreak = True
                For k = 1 To SznZahl - 1
                    If KO(k) < KO(k + 1) Then
                        SelText = SznList(k)
                        SznList(k) = SznList(k + 1)
                        SznList(k + 1) = SelText
                        SelZeiger = WT(k)
                        WT(k) = WT(k + 1)
                        WT(k + 1) = SelZeiger
                        GewTemp = gList(k)
                        gList(k) = gList(k + 1)
                        gList(k + 1) = GewTemp
                        SelZeiger = KO(k)
                        KO(k) = KO(k + 1)
                        KO(k + 1) = SelZeiger
                        SelZeiger = NIK(k)
                        NIK(k) = NIK(k + 1)
                        NIK(k + 1) = SelZeiger
                        For n = 1 To AssCount
                            SelZeiger = IdxS(n, k)
                            IdxS(n, k) = IdxS(n, k + 1)
                            IdxS(n, k + 1) = SelZeiger
                        Next n
                        SelText = SznTitel(k)
                        SznTitel(k) = SznTitel(k + 1)
                        SznTitel(k + 1) = SelText
                        BubbleBreak = False
                    End If
                Next k
            Loop Until BubbleBreak

            '   Initialisierung -> Selektionsverhalten
            ReDim SelDesMat(DesZahl, ZusZahlM)
            ' SelDesMat(k, s) counts how many remaining scenarios have state s at descriptor k, so
            ' each state must lie between 0 and ZusZahlM. SelDesOrd caches each scenario's states
            ' by its current position.
            ReDim SelDesOrd(SznZahl, DesZahl)
            ReDim SelMan1(SznZahl)     '  Vector SznList
            ReDim SelOrd(SznZahl)
            ReDim SelList3(SznZahl)    '  Vector Score
            ReDim SelGrad(SznZahl)  '  Vector NIK
            ReDim SelMan5(AssCount, SznZahl)     '  Matrix Idx
            ReDim SelMan4(SznZahl)    '  Vector SznTitel
            ReDim SelGew(SznZahl)
            ReDim Selection(SznZahl)

            '   Initialisierung -> Zählerbereinigung
            For k = 1 To DesZahl
                For n = 1 To ZusZahlM
                    SelDesMat(k, n) = 0
                Next n
            Next k
            For n = 1 To SznZahl
                For k = 1 To DesZahl
                    ' The state is the number at character 2*k; Val turns "3" into state 3, whose
                    ' count then rises by one.
                    SelEntry = CInt(Val(Mid(SznList(n), 2 * k, 1)))
                    SelDesMat(k, SelEntry) = SelDesMat(k, SelEntry) + 1
                    SelDesOrd(n, k) = SelEntry
                Next k
                ' Selection starts as the identity map and is compacted alongside SelDesOrd, so it
                ' maps each current position back to its row in the sorted arrays; shifting keeps
                ' the remaining rows in KO order.
                Selection(n) = n
            Next n
            SchritZaehl = SznZahl
            ' The loop ends when the best score is 1, meaning every remaining scenario holds at
            ' least one state found in no other remaining scenario. Example: if A's rarest state
            ' is shared by 2 scenarios and B's by 1, A scores 2 and is removed; once all scores
            ' are 1, the loop stops.
            Do
                ' Each pass scores every remaining scenario by the count of its rarest state.
                KOTemp = 0
                For n = 1 To SchritZaehl
                    SelDiv = 10000
                    For k = 1 To DesZahl
                        If SelDesMat(k, SelDesOrd(n, k)) < SelDiv Then SelDiv = SelDesMat(k, SelDesOrd(n, k))
                    Next k
                    ' The scenario picked is the one whose rarest state is the most widely shared.
                    ' On ties the higher index wins, which means the lower KO.
                    If SelDiv >= KOTemp Then
                        KOTemp = SelDiv
                        SelEntry = n
                    End If
                Next n
                ' A best score above 1 means every state of the chosen scenario also occurs in
                ' another remaining scenario, so removing it leaves all currently covered states
                ' covered. Its counts are decremented, and the rows after it shift up one place.
                If KOTemp > 1 Then
                    For k = 1 To DesZahl
                        SelDesMat(k, SelDesOrd(SelEntry, k)) = SelDesMat(k, SelDesOrd(SelEntry, k)) - 1
                    Next k
                    For n = SelEntry To SchritZaehl - 1
                        For k = 1 To DesZahl
                            SelDesOrd(n, k) = SelDesOrd(n + 1, k)
                        Next k
                        Selection(n) = Selection(n + 1)
                    Next n
                    SchritZaehl = SchritZaehl - 1
                End If
            Loop Until KOTemp = 1
            ' The same two-phase copy as in the other modes writes the kept rows back in their
            ' remaining order.
            For k = 1 To SchritZaehl
                SelMan1(k) = SznList(Selection(k))
                SelList3(k) = KO(Selection(k))
                SelGrad(k) = NIK(Selection(k))
                SelOrd(k) = WT(Selection(k))
                SelGew(k) = gList(Selection(k))
                For n = 1 To AssCount
                    SelMan5(n, k) = IdxS(n, Selection(k))
                Next n
                SelMan4(k) = SznTitel(Selection(k))
            Next k
            For k = 1 To SchritZaehl
                SznList(k) = SelMan1(k)
                KO(k) = SelList3(k)
                NIK(k) = SelGrad(k)
                WT(k) = SelOrd(k)
                gList(k) = SelGew(k)
                For n = 1 To AssCount
                    IdxS(n, k) = SelMan5(n, k)
                Next n
                SznTitel(k) = SelMan4(k)
            Next k
            SznZahl = SchritZaehl
        End If

        ' The log entry is written on every path that reaches the end, whichever modes ran.
        WriteProtokoll("")

    End Sub

End Module
