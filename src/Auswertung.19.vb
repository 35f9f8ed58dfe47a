' Enumerates the consistent scenarios of a cross-impact matrix and scores them. Warp walks through
' every combination of descriptor states like an odometer over a descriptor order sorted by
' influence. It uses precomputed bounds to skip whole runs of combinations once a partial sum
' already rules them out. Each accepted scenario is stored as a state string in SznList with its
' scores in KO, WT, NIK and IdxS. The lists are then optionally sorted and copied into the
' parallel arrays ending in 0. TIS re-reads such a stored string and sums the matrix entries of
' that scenario.
Option Strict Off
Option Explicit On

Imports System.Math
Imports VB = Microsoft.VisualBasic
Imports System.Drawing

Partial Module Auswertung

#Region "Auswertung"
    ''' <summary>
    ''' Returns the sum of CIM entries over every ordered descriptor pair (d, g) in the states of
    ''' scenario S, or Code99 if any of those entries is Code99.
    ''' </summary>
    Function TIS(ByVal S As Integer) As Integer

        Dim d, g, i As Integer
        Dim scn(199) As Integer
        Dim TIScode As Integer
        Dim Code99Found As Boolean = False

        'set scenario numbers of descriptors

        For i = 1 To DesZahl
            ' Scenario strings are built from Str values, so each descriptor takes two characters,
            ' a space and then the state digit; for " 2 1 3" and i = 2, Mid reads position 4,
            ' giving 1.
            scn(i) = Val(Mid(SznList(S), 2 * i, 1))
        Next i

        'sum up indicator values for scenario

        TIScode = 0

        For d = 1 To DesZahl

            For g = 1 To DesZahl

                TIScode = TIScode + CIM(d, scn(d), g, scn(g))

                If CIM(d, scn(d), g, scn(g)) = Code99 Then Code99Found = True

            Next g
        Next d

        ' A single Code99 entry marks the whole scenario, no matter what the other entries add up
        ' to.
        If Code99Found Then Return Code99 Else Return TIScode

    End Function


    ''' <summary>
    ''' Fills SznList and the score arrays with every consistent scenario; a scenario is consistent
    ''' when, for each descriptor, no other state receives more total impact than the chosen state
    ''' plus imax.
    ''' </summary>
    Sub Warp(ByVal Context As Integer)
        'Context=1: show progress and write protocol

        'LOCAL VARIABLES:

        Dim DescSortIndex(), ZusPosInDes() As Integer 'sort index of descriptors; current state of each sorted descriptor
        Dim NeueCIM(,,,) As Integer                   'copy of Cross Impact Matrix (4-dim)
        Dim MCI(,,,) As Integer                       'time savings of sorted descriptors (4-dim)
        Dim CoincMax() As Integer                     'largest coinc values for each descriptor
        Dim DescPos() As Integer                      'position of each descriptor in sorted table
        Dim ZusJump() As Integer                      'number of states of each sorted descriptor
        Dim I, J, K As Integer
        Dim desi, descode, zusi, x1, z1, g, RichTab(,) As Integer
        Dim Rest As Integer
        Dim LastCount As Integer             'number of descriptors in their last state
        Dim DesLevel As Integer              'descriptor reached in brief calc
        Dim TeilKompFlag As Boolean
        Dim ZZ, z2 As Long
        Const Code10 As Integer = 100000000  'can only add up 2.147E9/Value numbers at max
        Dim tni, tni2 As Long                'counts cycles; tni2 next progress update
        Dim GenCycles As Long = 10000        'controls maximum number of scns
        Dim EndeFlag As Boolean
        Dim SortTest As Boolean
        Dim SortFlag1, SortFlag2 As Boolean
        Dim StringDummy As String
        Dim SortAsc As Integer
        Dim Redundant() As Boolean           'true, if descriptor has unique values and is redundant for warping
        Dim MaxJump As Integer
        Dim MaxJumpDummy As Integer

        ' These scenario arrays start with room for GenCycles entries and are doubled later
        ' whenever they fill up.
        ReDim gList(GenCycles)
        ReDim SznList(GenCycles)
        ReDim SznTitel(GenCycles)
        ReDim WT(GenCycles)
        ReDim KO(GenCycles)
        ReDim NIK(GenCycles)
        ReDim IdxS(AssCount, GenCycles)
        ReDim DescSortIndex(DesZahl)
        ReDim CoincMax(DesZahl)
        ReDim DescPos(DesZahl)
        ReDim ZusJump(DesZahl)
        ReDim ZusPosInDes(DesZahl)
        ReDim Redundant(DesZahl)
        ReDim NeueCIM(DesZahl, ZusZahlM, DesZahl, ZusZahlM)
        ReDim MCI(DesZahl + 2, ZusZahlM, DesZahl + 2, ZusZahlM)
        ReDim RichTab(DesZahl, ZusZahlM)
        'set up intial values

        If frmZusbest.Visible And FilterContext = 2 Then frmZusbest.Close()
        If frmAusgabe.Visible Then frmAusgabe.Close()
        If frmTableau.Visible Then frmTableau.Close()
        If frmKomment.Visible Then frmKomment.Close()
        If frmImpDiag.Visible Then frmImpDiag.Close()

        Dim CodeFound As Boolean = False
        For I = 1 To DesZahl
            CoincMax(I) = 0
            For K = 1 To DesZahl
                MaxJump = 0
                For J = 1 To ZusZahl(I)
                    For ZZ = 1 To ZusZahl(K)
                        ' Code99 entries are left out of the maximum and only recorded, so that
                        ' impossible combinations can be dropped after the consistency test.
                        If Abs(CIM(I, J, K, ZZ)) > MaxJump And CIM(I, J, K, ZZ) <> Code99 Then MaxJump = Abs(CIM(I, J, K, ZZ))
                        If CIM(I, J, K, ZZ) = Code99 Then CodeFound = True
                    Next ZZ
                Next J
                CoincMax(I) = CoincMax(I) + MaxJump
            Next K
        Next I

        'sort descriptors DescSortIndex by sorting CoincMax

        'init DSI, sort table and ZusZahl

        For I = 1 To DesZahl
            DescSortIndex(I) = I
            ZusJump(I) = ZusZahl(I)
        Next I

        ' Bubble sort by descending CoincMax that swaps DescSortIndex and ZusJump in step, so that
        ' position K in all three arrays keeps referring to the same descriptor.
        Do
            SortTest = True
            For K = 1 To DesZahl - 1
                If CoincMax(K) < CoincMax(K + 1) Then
                    SortTest = False
                    X1 = DescSortIndex(K)
                    DescSortIndex(K) = DescSortIndex(K + 1)
                    DescSortIndex(K + 1) = X1
                    x1 = CoincMax(K)
                    CoincMax(K) = CoincMax(K + 1)
                    CoincMax(K + 1) = x1
                    x1 = ZusJump(K)
                    ZusJump(K) = ZusJump(K + 1)
                    ZusJump(K + 1) = x1
                End If
            Next K
        Loop Until SortTest

        'set position of each descriptor in sorted table

        For I = 1 To DesZahl
            ' DescPos is the inverse permutation; for DescSortIndex = (3, 1, 2) it gives
            ' DescPos(3) = 1, DescPos(1) = 2 and DescPos(2) = 3.
            For K = 1 To DesZahl
                If I = DescSortIndex(K) Then DescPos(I) = K
            Next K
        Next I

        'Set NeueCim and MCI

        'sort cim, according index

        For I = 1 To DesZahl
            For J = 1 To DesZahl
                For K = 1 To ZusZahlM
                    For ZZ = 1 To ZusZahlM
                        ' NeueCIM holds the same matrix with rows and columns both in sorted
                        ' order, so the search below can index descriptors by their position
                        ' alone.
                        NeueCIM(I, K, J, ZZ) = CIM(DescSortIndex(I), K, DescSortIndex(J), ZZ)
                    Next ZZ
                Next K
            Next J
        Next I

        For I = 1 To DesZahl
            ' For a preselected descriptor, every one of its own states pushes the preselected
            ' state by Code10, so any other state loses by far more than imax and only the
            ' preselected state can be consistent.
            If ZWahl(DescSortIndex(I)) > 0 Then
                For K = 1 To ZusJump(I)
                    'Value incompatible (saves time)
                    NeueCIM(I, K, I, ZWahl(DescSortIndex(I))) = Code10
                Next K
            End If
        Next I

        'check for existence of definitive descriptors

        For I = 1 To DesZahl
            ' A descriptor is redundant when no descriptor, itself included, has a nonzero impact
            ' on any of its states, so its state never affects consistency.
            Redundant(I) = True
            For J = 1 To DesZahl
                For K = 1 To ZusJump(I)
                    For ZZ = 1 To ZusJump(J)
                        If NeueCIM(J, ZZ, I, K) <> 0 Then Redundant(I) = False
                    Next ZZ
                Next K
            Next J
        Next I

        If KonFlag = False Then

            'start calculations by setting up new cim and mci, containing time savings explicitly

            For I = 1 To DesZahl - 1
                For J = 1 To DesZahl
                    For K = 1 To ZusJump(J)
                        For ZZ = 1 To ZusJump(J)
                            If K <> ZZ Then
                                Rest = 0
                                For desi = I + 1 To DesZahl
                                    MaxJumpDummy = 0
                                    For zusi = 1 To ZusJump(desi)
                                        ' For each later descriptor, only its most favourable
                                        ' state for K over ZZ counts, and these best cases are
                                        ' then summed.
                                        If NeueCIM(desi, zusi, J, K) - NeueCIM(desi, zusi, J, ZZ) > _
                                   MaxJumpDummy Then MaxJumpDummy = NeueCIM(desi, zusi, J, K) - NeueCIM(desi, zusi, J, ZZ)
                                    Next zusi
                                    Rest = Rest + MaxJumpDummy
                                Next desi
                                MCI(I, K, J, ZZ) = Rest
                            End If
                        Next ZZ
                    Next K
                Next J
            Next I
        End If

        '-------------------------------------------------------------------

        If Context = 1 Then
            frmProgress.Show()
            frmProgress.pgbAuswertung.Value = 0
        End If

        'enumerate coincidence combinations

        SznZahl = 0
        ' Starting tni 1000 below tni2 makes the first progress update come after 1000 rejected
        ' combinations, and later updates every 30000.
        tni = 29000
        tni2 = 30000

        'equivalent to first line

        For J = 1 To DesZahl
            ZusPosInDes(J) = 1
        Next J
        ' The last descriptor starts at 0 so that the first increment inside the loop produces the
        ' combination in which every descriptor is in state 1.
        ZusPosInDes(DesZahl) = 0

        LastCount = 0
        EndeFlag = False

        ' Each pass advances the last sorted descriptor, carries overflows towards position 1, and
        ' then tests the resulting combination; LastCount tracks how many descriptors sit in their
        ' final state, for the end test.
        Do

            ZusPosInDes(DesZahl) = ZusPosInDes(DesZahl) + 1
            If ZusPosInDes(DesZahl) = ZusJump(DesZahl) Then LastCount = LastCount + 1

            For J = DesZahl To 2 Step -1

                'tick mark next descriptor

                If ZusPosInDes(J) > ZusJump(J) Then
                    ZusPosInDes(J) = 1
                    If ZusJump(J) > 1 Then LastCount = LastCount - 1
                    ZusPosInDes(J - 1) = ZusPosInDes(J - 1) + 1
                    If ZusPosInDes(J - 1) = ZusJump(J - 1) Then LastCount = LastCount + 1
                End If
            Next J

            'Calc leaves

CalcLeaves: For J = 1 To DesZahl
                For K = 1 To ZusJump(J)
                    RichTab(J, K) = 0
                Next K
            Next J

            ' RichTab(J, K) is the total impact that all descriptors, in their current states,
            ' exert on state K of descriptor J.
            For J = 1 To DesZahl
                For K = 1 To ZusJump(J)
                    For I = 1 To DesZahl
                        RichTab(J, K) = RichTab(J, K) + NeueCIM(I, ZusPosInDes(I), J, K)
                    Next I
                Next K
            Next J

            SortTest = True
            For J = 1 To DesZahl
                For K = 1 To ZusJump(J)
                    ' The combination is rejected if any state of any descriptor beats the chosen
                    ' state of that descriptor by more than imax.
                    If RichTab(J, K) > RichTab(J, ZusPosInDes(J)) + imax Then SortTest = False
                Next K
            Next J

            If Not SortTest And LastCount < DesZahl Then

                tni = tni + 1

                If tni = tni2 Then
                    tni2 = tni2 + 30000
                    Dim prc As Single = 0
                    Dim imp As Single = 1
                    ' The progress fraction reads the state tuple as a mixed-radix number; with
                    ' two descriptors of three states each in states (2, 3), prc = (2 + 3·1)/9,
                    ' which gives 55 percent.
                    For i = DesZahl To 1 Step -1
                        prc = prc + imp * (ZusPosInDes(i) - 1)
                        imp = imp * ZusJump(i)
                    Next i
                    prc = 100 * prc / imp
                    Application.DoEvents()
                    If Context = 1 Then
                        frmProgress.pgbAuswertung.Value = Int(prc)
                        If BreakFlag Then Exit Sub
                    End If
                End If

                'brief calc up to the first descriptor that fails
                DesLevel = 0
                For J = 1 To DesZahl
                    For K = 1 To ZusJump(J)
                        RichTab(J, K) = 0
                    Next K
                Next J

                ' Rows are added one sorted descriptor at a time; at DesZahl every MCI entry is
                ' zero, so the test becomes the full test that has already failed, and the loop
                ' stops there at the latest.
                Do
                    DesLevel = DesLevel + 1
                    For J = 1 To DesZahl
                        For K = 1 To ZusJump(J)
                            RichTab(J, K) = RichTab(J, K) + NeueCIM(DesLevel, ZusPosInDes(DesLevel), J, K)
                        Next K
                    Next J

                    SortFlag1 = False
                    For J = 1 To DesLevel
                        For K = 1 To ZusJump(J)
                            ' Fails when the current shortfall of a chosen state is larger than
                            ' anything the descriptors not yet added could make up, so no
                            ' completion of this prefix can be consistent.
                            If RichTab(J, K) - RichTab(J, ZusPosInDes(J)) > _
                            MCI(DesLevel, ZusPosInDes(J), J, K) + imax Then SortFlag1 = True
                        Next K
                    Next J
                Loop Until SortFlag1

                ' Advancing the failing descriptor and carrying into earlier positions skips the
                ' remaining combinations that share the failed prefix.
                ZusPosInDes(DesLevel) = ZusPosInDes(DesLevel) + 1
                If ZusPosInDes(DesLevel) = ZusJump(DesLevel) Then LastCount = LastCount + 1

                If DesLevel > 1 Then
                    For J = DesLevel To 2 Step -1
                        If ZusPosInDes(J) > ZusJump(J) Then
                            ZusPosInDes(J) = 1
                            If ZusJump(J) > 1 Then LastCount = LastCount - 1
                            ZusPosInDes(J - 1) = ZusPosInDes(J - 1) + 1
                            If ZusPosInDes(J - 1) = ZusJump(J - 1) Then LastCount = LastCount + 1
                        End If
                    Next J
                End If

                ' When the first sorted descriptor moves past its last state, the enumeration is
                ' complete.
                If ZusPosInDes(1) = ZusJump(1) + 1 Then EndeFlag = True

                ' Jumps back to test the new combination directly, without the odometer step at
                ' the top of the outer loop, so that it is not skipped.
                If LastCount <= DesZahl And Not EndeFlag Then GoTo CalcLeaves

            End If

            'Cancel "impossible" configurations, if applicable
            If SortTest And CodeFound Then
                ' A consistent combination is still discarded if any pair of chosen states meets a
                ' Code99 entry.
                For I = 1 To DesZahl
                    For J = 1 To DesZahl
                        If NeueCIM(I, ZusPosInDes(I), J, ZusPosInDes(J)) = Code99 Then SortTest = False
                    Next J
                Next I
            End If

            If SortTest Then
                SznZahl = SznZahl + 1

                'Build up ScnList(szn)
                SznList(SznZahl) = ""
                ' Through DescPos the string is written in original descriptor order, one Str
                ' value per descriptor, which is the layout TIS reads.
                For J = 1 To DesZahl
                    SznList(SznZahl) = SznList(SznZahl) & Str(ZusPosInDes(DescPos(J)))
                Next J

                'Initialization
                gList(SznZahl) = 0
                ' KO starts high so that the first margin found replaces it.
                KO(SznZahl) = 999999

                'build up ko(szn)
                'ko=sum of low limits of dependencies
                'builds up column sums of CIM and finds lowest value
                'ko(szn): largest deviation of current scn#
                For K = 1 To DesZahl
                    ' KO is the smallest margin between the chosen state's impact sum and the best
                    ' alternative's sum, taken over non-redundant descriptors; for sums of 5
                    ' against a best alternative of 2, the margin is 3.
                    If Not Redundant(K) And (ZWahl(DescSortIndex(K)) = 0 Or Not ForceFlag) Then
                        ZZ = -Code10
                        For J = 1 To ZusJump(K)
                            Z2 = 0
                            For I = 1 To DesZahl
                                Z2 = Z2 + NeueCIM(I, ZusPosInDes(I), K, J)
                            Next I
                            ' The chosen state is left out of the maximum; a descriptor with a
                            ' single state keeps -Code10, which makes its margin very large.
                            If J <> ZusPosInDes(K) And Z2 > ZZ Then ZZ = Z2
                        Next J

                        'now add the contributions of the chosen alternative
                        ZZ = -ZZ
                        For I = 1 To DesZahl
                            ZZ = ZZ + NeueCIM(I, ZusPosInDes(I), K, ZusPosInDes(K))
                        Next I
                        ' Only descriptors that pass the filter above contribute to the minimum.
                        If KO(SznZahl) > ZZ Then KO(SznZahl) = CInt(ZZ)
                    End If
                Next K

                'calculate state (W0)
                'interm: sum of elements of CIM

                WT(SznZahl) = 0
                ' WT is the total of all matrix entries between the chosen states; when ForceFlag
                ' is set, columns of preselected descriptors are skipped.
                For K = 1 To DesZahl
                    For J = 1 To DesZahl
                        If ZWahl(DescSortIndex(J)) = 0 Or Not ForceFlag Then WT(SznZahl) = WT(SznZahl) + NeueCIM(K, ZusPosInDes(K), J, ZusPosInDes(J))
                    Next J
                Next K


                'build up nik(szn)
                'nik=number of inconsistent relations
                'builds up column sums of CIM and finds all columns with a value > highest value

                NIK(SznZahl) = 0
                ' NIK counts descriptors for which some state gets strictly more impact than the
                ' chosen one, which imax allows in a consistent scenario.
                For K = 1 To DesZahl
                    'find highest value
                    ZZ = 0
                    For I = 1 To DesZahl
                        ZZ = ZZ + NeueCIM(I, ZusPosInDes(I), K, ZusPosInDes(K))
                    Next I
                    TeilKompFlag = False
                    For J = 1 To ZusJump(K)
                        Z2 = 0
                        For I = 1 To DesZahl
                            Z2 = Z2 + NeueCIM(I, ZusPosInDes(I), K, J)
                        Next I
                        ' Strictly greater, so states that tie with the chosen state do not count.
                        If Z2 > ZZ Then TeilKompFlag = True
                    Next J
                    If TeilKompFlag And (ZWahl(DescSortIndex(K)) = 0 Or Not ForceFlag) Then
                        NIK(SznZahl) = NIK(SznZahl) + 1
                    End If
                Next K

                ' IdxS(J, szn) sums the ZusAss values of each original descriptor's chosen state
                ' for assessment J.
                If FlagIndex Then
                    For J = 1 To AssCount
                        K = 0
                        For z1 = 1 To DesZahl
                            K = K + ZusAss(J, DescSortIndex(z1), ZusPosInDes(z1))
                        Next z1
                        IdxS(J, SznZahl) = K
                    Next J
                End If

                ' Capacity is doubled from 10000 upwards; the first size above one million is
                ' 1280000, and reaching that size aborts the evaluation.
                If SznZahl = GenCycles Then
                    If SznZahl > 1000000 Then
                        MsgBox("Number of scenarios exceeds limit. Evaluation aborted.")
                        Exit Sub
                    Else
                        GenCycles = 2 * GenCycles
                        ReDim Preserve gList(GenCycles)
                        ReDim Preserve SznList(GenCycles)
                        ReDim Preserve SznTitel(GenCycles)
                        ReDim Preserve WT(GenCycles)
                        ReDim Preserve KO(GenCycles)
                        ReDim Preserve NIK(GenCycles)
                        ReDim Preserve IdxS(AssCount, GenCycles)
                    End If
                End If
            End If

        Loop Until LastCount = DesZahl Or EndeFlag
        '-----------------------------------------------------------------

        If OptWeight = 2 And SznZahl > 0 And Context = 1 Then Raumgewichte()

        If Context = 1 Then frmProgress.Close()

        'Sort SznList

        If SznZahl > 1 And SznZahl < 10000 Then
            ' Bubble sort on whichever OptSort keys are set: a swap happens if any active key puts
            ' the pair out of order, and all score arrays move with SznList.
            Do
                SortTest = True
                For I = 1 To SznZahl - 1
                    SortFlag2 = False
                    ' Comparing the reversed strings makes the last descriptor the most
                    ' significant character of the ordering.
                    If OptSort1 Then
                        If StrReverse(SznList(I)) > StrReverse(SznList(I + 1)) Then SortFlag2 = True
                    End If
                    If OptSort2 Then
                        If SznList(I) > SznList(I + 1) Then SortFlag2 = True
                    End If
                    If OptSort3 Then If gList(I) < gList(I + 1) Then SortFlag2 = True
                    If OptSort4 Then If KO(I) < KO(I + 1) Then SortFlag2 = True
                    If OptSort5 Then If WT(I) < WT(I + 1) Then SortFlag2 = True
                    If OptSort6 Then If NIK(I) > NIK(I + 1) Then SortFlag2 = True
                    If OptSort7 Then
                        If FlagIndex Then
                            If IdxS(AssSort, I) > IdxS(AssSort, I + 1) Then SortFlag2 = True
                        End If
                    End If
                    ' gList, WT, KO, NIK and every IdxS row must be swapped together with SznList
                    ' to keep each index pointing at one scenario.
                    If SortFlag2 Then
                        StringDummy = SznList(I)
                        SznList(I) = SznList(I + 1)
                        SznList(I + 1) = StringDummy

                        descode = gList(I)
                        gList(I) = gList(I + 1)
                        gList(I + 1) = descode

                        SortAsc = WT(I)
                        WT(I) = WT(I + 1)
                        WT(I + 1) = SortAsc

                        SortAsc = KO(I)
                        KO(I) = KO(I + 1)
                        KO(I + 1) = SortAsc

                        SortAsc = NIK(I)
                        NIK(I) = NIK(I + 1)
                        NIK(I + 1) = SortAsc

                        For g = 1 To AssCount
                            SortAsc = IdxS(g, I)
                            IdxS(g, I) = IdxS(g, I + 1)
                            IdxS(g, I + 1) = SortAsc
                        Next g

                        SortTest = False
                    End If
                Next I
            Loop Until SortTest
        End If


        'Copy SznList to SznList0
        ReDim SznList0(SznZahl)
        ' The 0 arrays are sized exactly to SznZahl and keep a copy of the result lists.
        ReDim gList0(SznZahl)
        ReDim KO0(SznZahl)
        ReDim NIK0(SznZahl)
        ReDim W0(SznZahl)
        ReDim IdxS0(AssCount, SznZahl)
        ReDim SznTitel0(SznZahl)
        SznZahl0 = SznZahl
        For I = 1 To SznZahl
            SznList0(I) = SznList(I)
            gList0(I) = gList(I)
            KO0(I) = KO(I)
            NIK0(I) = NIK(I)
            W0(I) = WT(I)
            For J = 1 To AssCount
                IdxS0(J, I) = IdxS(J, I)
            Next J
            SznTitel0(I) = SznTitel(I)
        Next I

        ' The protocol is written only for the interactive context, after the copies exist.
        If Context = 1 Then WriteProtokoll("")

        If SznZahl = 0 And Context = 1 Then
            If Not ProtFlag Then frmSAusgabe.Close()
            MsgBox(X_frmSAusgabe_Proto13a & Str(Imax) & X_frmSAusgabe_Proto13b)
        Else
            ' The manual selection menu is enabled only for fewer than 10000 scenarios, the same
            ' bound that limits the sort above.
            If SznZahl < 10000 Then frmMain.mnuConSelMan.Enabled = True Else frmMain.mnuConSelMan.Enabled = False
        End If

    End Sub
#End Region

End Module
