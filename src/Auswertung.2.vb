' Labels scenarios with named archetypes. It works from several inputs: per-scenario scores IdxS
' under assessments of types 0 to 5, impact balances built from CIM, how many descriptors separate
' scenarios, TIS and gList. Archetypes first strips earlier labels from SznTitel and rebuilds
' SzenTab, KontrastDC and KontrastD, then runs one test block per archetype family in a fixed
' order. A hit appends the label to the chosen scenario's title, or to every scenario tied with
' it, unless the title already contains it; it also stores a representative scenario in idx and
' the label in ArcheTyp under the running counter ArcheNr. Many failed tests add a red HTML line
' to ArcheIndex instead. Several blocks read values left by earlier ones (dIndexMax, dIndexMin,
' flagFirst, flagWorst, flagBestTrendy, dIndexMaxChange, dIndexMaxSurprise, flagGreatExpec,
' flagSafeHouse), so the blocks cannot be reordered freely.
Partial Module Auswertung


    '***************************************************
    '* inkludierte archetypes ***************
    '***************************************************
    Public Sub Archetypes()
        Dim a, b, c, d, e, j, IMax, BestScen, WorstScen As Integer
        Dim KontrastD(,) As Integer, KontrastDC(,,) As Integer, cp, vp As Single, EqualFlag() As Boolean, flagEqual As Boolean, titel As String
        ' Index 0 is empty so label indices start at 1 like the other arrays here; these names,
        ' plus the Performer-n and Failure-n names added below, are what the title cleanup strips
        ' before new labels are appended.
        Dim ArcheName() As String = {"", "Best case", "Paradise", "One-eyed king", "Worst case", "Nightmare", "Perfect storm", "Mediocrity", "Ambivalence", "Dark synergy",
        "Synergy", "Fortress", "Hope", "Jeopardy", "Outsider", "Exot", "Trend", "Free lunch", "Reckoning day", "Surprise", "Black swan", "Jackpot", "Deep change",
        "Change", "Continuity", "Partial continuity", "Bright prospects", "Prospects", "Desert", "Safe house", "Challenge", "Snake pit", "Pandemonium", "Performer",
        "Failure", "Champion", "Pareto star", "Great expectations", "High stakes", "Golden opportunity", "Vision", "Dark vision", "Utopia", "Dystopia", "Black hole", "High Risks"}
        ' e is the highest label index, 45 for this list; it grows by 2 per assessment when
        ' FlagIndex is set.
        e = ArcheName.Length - 1
        ' idx and ArcheTyp are indexed by ArcheNr; the extra SznZahl slots leave room for one
        ' Pareto star per scenario and the 2 * AssCount slots for the Performer-n and Failure-n
        ' records.
        Dim idx(e + SznZahl + 2 * AssCount) As Integer, ArcheTyp(e + SznZahl + 2 * AssCount) As String
        ReDim SzenTab(SznZahl, DesZahl)
        For c = 1 To SznZahl
            For a = 1 To DesZahl
                ' Variant number of descriptor a in scenario c, read as the single character at
                ' 1-based position 2a of SznList(c), so only even positions carry data: characters
                ' 1, 3, 2 at positions 2, 4, 6 give variants 1, 3, 2. Reading one character limits
                ' each entry to a single digit.
                SzenTab(c, a) = Val(Mid(SznList(c), 2 * a, 1))
            Next
        Next
        ' EqualFlag(a) stays True only when every CIM entry whose target is descriptor a is zero,
        ' so a receives no impact from any descriptor variant.
        ReDim EqualFlag(DesZahl)
        For a = 1 To DesZahl
            EqualFlag(a) = True
            For b = 1 To DesZahl
                For c = 1 To ZusZahl(a)
                    For d = 1 To ZusZahl(b)
                        If CIM(b, d, a, c) <> 0 Then EqualFlag(a) = False
                    Next
                Next
            Next
        Next
        ' KontrastDC(b, a, d) is the impact balance of variant d of descriptor a in scenario b:
        ' the sum of CIM impacts coming from the variant each descriptor c takes in that scenario,
        ' the c = a term included.
        ReDim KontrastDC(SznZahl, DesZahl, ZusZahlM)
        ReDim KontrastD(SznZahl, DesZahl)
        For b = 1 To SznZahl
            For a = 1 To DesZahl
                For d = 1 To ZusZahl(a)
                    KontrastDC(b, a, d) = 0
                    For c = 1 To DesZahl
                        KontrastDC(b, a, d) += CIM(c, SzenTab(b, c), a, d)
                    Next
                Next
            Next
            For a = 1 To DesZahl
                ' Descriptors without incoming impacts are skipped and keep the KontrastD value 0
                ' from ReDim, which Hope and Jeopardy treat as not decided by the impacts.
                If EqualFlag(a) = False Then
                    IMax = -10000
                    For d = 1 To ZusZahl(a)
                        If KontrastDC(b, a, d) > IMax And d <> SzenTab(b, a) Then IMax = KontrastDC(b, a, d)
                    Next
                    ' Margin of the chosen variant over its strongest rival: balances 3, 5, 1 with
                    ' variant 2 chosen give 5 - 3 = 2. Positive means the chosen variant strictly
                    ' wins, zero or less means a rival balances at least as high. With only one
                    ' variant IMax stays -10000 and the margin becomes balance + 10000.
                    KontrastD(b, a) = KontrastDC(b, a, SzenTab(b, a)) - IMax
                End If
            Next
        Next
        ' With FlagIndex set, Performer-1, Failure-1, Performer-2 and so on are appended so the
        ' cleanup below also strips them; e ends at 45 + 2 * AssCount.
        If FlagIndex Then
            ReDim Preserve ArcheName(e + 2 * AssCount)
            For a = 1 To AssCount
                e = e + 1
                ArcheName(e) = "Performer-" & a
                e = e + 1
                ArcheName(e) = "Failure-" & a
            Next
        End If
        ' The label followed by <br> is removed first, so a title holding that form does not keep
        ' a stray <br> once the bare name is taken out.
        Dim LF(e) As String
        For a = 1 To e
            LF(a) = ArcheName(a) & "<br>"
        Next
        ' Removes every archetype label from titles before the tests append new ones, so the
        ' Contains checks below only see labels added in this run.
        For a = 1 To SznZahl
            If SznTitel(a) <> "" Then
                For b = 1 To e
                    SznTitel(a) = SznTitel(a).Replace(LF(b), "")
                Next
                ' Backwards, so "Performer-1" is removed before "Performer" could leave its "-1".
                For b = e To 1 Step -1
                    SznTitel(a) = SznTitel(a).Replace(ArcheName(b), "")
                Next
            End If
        Next
        ' ArcheIndex gathers, as red HTML lines, the names of archetypes whose test found no
        ' qualifying scenario or could not run for lack of an assessment.
        Dim ArcheIndex As String = "<html><font face='Calibri' size='-1'>"
        Dim ArcheNr As Integer = 0
        Dim Empty() As Integer
        Dim changeAss, flagFirst, flagWorst, FirstAss, flagLowerAss, dIndexMax, dIndexMin As Integer
        Dim dIndexMaxSurprise, flagBestTrendy, dIndexMaxChange, dIndexMaxProspect, flagGreatExpec, dIndexMinSafe, flagSafeHouse, FirstSafe, dIndexMaxSnake As Integer
        ' Every match overwrites FirstAss, so the highest-numbered type 1 assessment is used, not
        ' the first; each later block picks its assessment the same way, and 0 means none exists.
        For a = 1 To AssCount
            If AssType(a) = 1 Then FirstAss = a 'es werden nur die ersten ranked assessments herangezogen
        Next
        ' FirstAss is reused for other assessment types below. flagLowerAss keeps the ranking
        ' assessment for the Synergy, Jackpot and Trend checks.
        ' With a single assessment of type 0, that assessment stands in as the ranking.
        If FirstAss = 0 AndAlso AssCount = 1 AndAlso AssType(1) = 0 Then FirstAss = 1
        If FirstAss <> 0 Then flagLowerAss = FirstAss
        If FirstAss > 0 Then 'es existiert ein Ranking-Assessment
            'das erste ranked assessment wird als first assessment für die Analyse herangezogen
            IMax = -1000000 'Ermittlung best case
            ' Strict > keeps the lowest-numbered scenario among ties in j; tied scenarios still
            ' all get the title through the loop below, which compares with flagFirst.
            For c = 1 To SznZahl
                If IdxS(FirstAss, c) > IMax Then
                    IMax = IdxS(FirstAss, c)
                    j = c
                End If
            Next
            flagFirst = IMax
            changeAss = j
            dIndexMax = 0
            ' dIndexMax is the best score any scenario could reach: per descriptor the highest
            ' variant score, floored at 0 because vp starts at 0, summed over descriptors.
            ' Synergy, Jackpot, Trend and Vision reuse it, and it stays 0 without a ranking
            ' assessment.
            For a = 1 To DesZahl
                vp = 0
                For b = 1 To ZusZahl(a)
                    If ZusAss(FirstAss, a, b) > vp Then vp = ZusAss(FirstAss, a, b)
                Next
                dIndexMax += vp
            Next
            'based on the absolute values of the IMax and dIndexMax the classification best case or one-eyed king is decided
            ArcheNr += 1
            idx(ArcheNr) = j
            BestScen = j
            ArcheTyp(ArcheNr) = "Best case"
            ' With dIndexMax 30, a best score of 9 is below 9.99 and becomes One-eyed king, 30
            ' reaches the ideal and becomes Paradise, anything between stays Best case.
            If flagFirst < 0.333 * dIndexMax Then ArcheTyp(ArcheNr) = "One-eyed king"
            If flagFirst = dIndexMax Then ArcheTyp(ArcheNr) = "Paradise"
            ' Every scenario scoring exactly flagFirst is titled, while idx records only j.
            For c = 1 To SznZahl
                If flagFirst = IdxS(FirstAss, c) Then
                    If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                        SznTitel(c) += " "
                        SznTitel(c) += ArcheTyp(ArcheNr)
                    End If
                End If
            Next
            ' Worst-case search mirrors the best-case one; flagWorst is reused by Vision and Dark
            ' vision.
            IMax = 1000000 'Ermittlung worst case
            j = 0
            For c = 1 To SznZahl
                If IdxS(FirstAss, c) < IMax Then
                    IMax = IdxS(FirstAss, c)
                    j = c
                End If
            Next
            flagWorst = IMax
            WorstScen = j
            dIndexMin = 0
            ' dIndexMin mirrors dIndexMax: per descriptor the lowest variant score, capped at 0,
            ' summed, so it is the worst reachable score and never positive.
            For a = 1 To DesZahl
                vp = 0
                For b = 1 To ZusZahl(a)
                    If ZusAss(FirstAss, a, b) < vp Then vp = ZusAss(FirstAss, a, b)
                Next
                dIndexMin += vp
            Next
            'based on the absolute values of the IMin and dIndexMin+ the classification worst case or nightmare is decided
            ArcheNr += 1
            idx(ArcheNr) = j
            ' The threshold sits 70 percent of the way from dIndexMax down to dIndexMin: with 20
            ' and -20 it is -8, so a worst score of -10 gives Nightmare, -20 gives Perfect storm
            ' and -5 stays Worst case. Perfect storm can only occur inside the Nightmare branch.
            If flagWorst < 0.3 * dIndexMax + 0.7 * dIndexMin Then
                ArcheTyp(ArcheNr) = "Nightmare"
                If flagWorst = dIndexMin Then
                    ArcheTyp(ArcheNr) = "Perfect storm"
                End If
            Else
                ArcheTyp(ArcheNr) = "Worst case"
            End If
            For c = 1 To SznZahl
                If flagWorst = IdxS(FirstAss, c) Then
                    If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                        SznTitel(c) += " "
                        SznTitel(c) += ArcheTyp(ArcheNr)
                    End If
                End If
            Next
        Else
            ArcheIndex += "<span style='color:red'>Best case</span><br>"
        End If
        Dim KriSenCo(DesZahl) As Single
        FirstAss = 0
        For a = 1 To AssCount ' search for first ranked assessment
            If AssType(a) = 1 Then FirstAss = a
        Next
        If FirstAss = 0 And AssCount = 1 And AssType(1) = 0 Then FirstAss = 1
        If FirstAss > 0 Then
            ' Reference spread: KriSenCo(a) becomes the mean of descriptor a's variant scores and
            ' vp adds their mean absolute deviation; scores 2, 0, -2 give mean 0 and deviation
            ' 4/3. vp equals the expected distance of a scenario picking variants at random.
            vp = 0 'Bestimmung Qualität FirstAss
            For a = 1 To DesZahl
                KriSenCo(a) = 0
                For b = 1 To ZusZahl(a)
                    KriSenCo(a) += ZusAss(FirstAss, a, b)
                Next
                KriSenCo(a) = KriSenCo(a) / ZusZahl(a)
                cp = 0
                For b = 1 To ZusZahl(a)
                    cp += Math.Abs(ZusAss(FirstAss, a, b) - KriSenCo(a))
                Next
                vp += cp / ZusZahl(a)
            Next
            ' cp measures how far scenario c's chosen variants sit from the descriptor means; the
            ' closest scenario wins, and on an equal distance the one with the smaller absolute
            ' total score replaces it.
            Dim minCM As Single = 10000
            For c = 1 To SznZahl
                cp = 0
                For a = 1 To DesZahl
                    cp += Math.Abs(ZusAss(FirstAss, a, SzenTab(c, a)) - KriSenCo(a))
                Next
                If cp < minCM Then
                    minCM = cp
                    j = c
                End If
                If cp = minCM And Math.Abs(IdxS(FirstAss, c)) < Math.Abs(IdxS(FirstAss, j)) Then
                    minCM = cp
                    j = c
                End If
            Next
            ' Mediocrity needs the closest scenario's summed distance to stay under 80 percent of
            ' vp.
            If minCM < 0.8 * vp Then
                ArcheNr += 1
                idx(ArcheNr) = j
                ArcheTyp(ArcheNr) = "Mediocrity"
                If SznTitel(j) = "" OrElse SznTitel(j).Contains(ArcheTyp(ArcheNr)) = False Then
                    SznTitel(j) += " "
                    SznTitel(j) += ArcheTyp(ArcheNr)
                End If
            Else
                ArcheIndex += "<span style='color:red'>Mediocrity</span><br>"
            End If
        End If
        FirstAss = 0
        For a = 1 To AssCount
            If AssType(a) = 1 Then FirstAss = a
        Next
        If FirstAss = 0 And AssCount = 1 And AssType(1) = 0 Then FirstAss = 1
        If FirstAss > 0 Then 'Ambivalence
            ' vp sums the population variance of each descriptor's variant scores, mean of squares
            ' minus square of mean; scores 2, 0, -2 contribute 8/3.
            vp = 0
            For a = 1 To DesZahl
                cp = 0
                Dim cp2 As Single = 0
                For b = 1 To ZusZahl(a)
                    cp += ZusAss(FirstAss, a, b)
                    cp2 += ZusAss(FirstAss, a, b) * ZusAss(FirstAss, a, b)
                Next
                vp = vp + cp2 / ZusZahl(a) - cp * cp / (ZusZahl(a) * ZusZahl(a))
            Next
            Dim AmbivalentScore As Single = 0
            For c = 1 To SznZahl
                Dim k As Single = 0
                Dim k2 As Single = 0
                For a = 1 To DesZahl
                    cp = ZusAss(FirstAss, a, SzenTab(c, a))
                    k = k + cp
                    k2 = k2 + cp * cp
                Next
                ' k2 becomes the sum of squared deviations of the scenario's chosen scores from
                ' their own mean: chosen scores 3, -3, 0 give 18 - 0 = 18, so a high value marks a
                ' mix of very good and very bad descriptor states.
                k2 = k2 - k * k / DesZahl
                If k2 > AmbivalentScore Then
                    AmbivalentScore = k2
                    j = c
                End If
            Next
            ' Because AmbivalentScore starts at 0, only a scenario with positive spread can be
            ' chosen; it qualifies when its spread exceeds 70 percent of vp.
            If AmbivalentScore > 0.7 * vp Then
                ArcheNr += 1
                idx(ArcheNr) = j
                ArcheTyp(ArcheNr) = "Ambivalence"
                If SznTitel(j) = "" OrElse SznTitel(j).Contains(ArcheTyp(ArcheNr)) = False Then
                    SznTitel(j) += " "
                    SznTitel(j) += ArcheTyp(ArcheNr)
                End If
            Else
                ArcheIndex += "<span style='color:red'>Ambivalence</span><br>"
            End If
        End If
        ' Unlike the blocks around it, Synergy's main test needs no assessment; j ends as the
        ' first scenario with the largest TIS.
        Dim MaxData As Integer = -1000000, MinData As Integer = 1000000
        For c = 1 To SznZahl
            If TIS(c) > MaxData Then
                MaxData = TIS(c)
                j = c
            End If
            If TIS(c) < MinData Then MinData = TIS(c)
        Next
        ' Passes when the extremes have opposite signs, or when the smaller magnitude is under 60
        ' percent of the larger: max 10 with min 4 passes (4 < 6), with min -2 passes by sign,
        ' with min 8 fails.
        If (MaxData * MinData < 0) Or (Math.Min(Math.Abs(MaxData), Math.Abs(MinData)) < 0.6 * Math.Max(Math.Abs(MaxData), Math.Abs(MinData))) Then ' Synergy-Bedingung
            ArcheNr += 1
            idx(ArcheNr) = j
            ' The label switches to Dark synergy when the chosen scenario's ranking score falls
            ' below 0.3 * dIndexMax + 0.7 * dIndexMin, the same threshold that marks Nightmare.
            ArcheTyp(ArcheNr) = "Synergy"
            'Ergänzung: Nicht-Synergie-Bedingung: without specific worst case data schedules, the class high synergy is substituted by the class dark synergy
            If flagLowerAss > 0 Or (AssCount = 1 And AssType(1) = 0) Then
                'the procedure is based on the decreased score for the priority case
                If IdxS(flagLowerAss, j) < 0.3 * dIndexMax + 0.7 * dIndexMin Then ArcheTyp(ArcheNr) = "Dark synergy"
            End If
            If SznTitel(j) = "" OrElse SznTitel(j).Contains(ArcheTyp(ArcheNr)) = False Then
                SznTitel(j) += " "
                SznTitel(j) += ArcheTyp(ArcheNr)
            End If
        Else
            ArcheIndex += "<span style='color:red'>Synergy</span><br>"
        End If
        FirstAss = 0
        For a = 1 To AssCount
            If AssType(a) = 1 Then FirstAss = a
        Next
        If FirstAss = 0 And AssCount = 1 And AssType(1) = 0 Then FirstAss = 1
        If FirstAss > 0 Then
            ArcheNr += 1
            ' ****** Hope (best case) ******
            IMax = -10000
            ' Hope score per scenario: over descriptors whose chosen variant does not strictly win
            ' its balance (KontrastD <= 0), add the gain of each rival variant that scores higher
            ' and balances at least as well. A chosen score of 1 with such a rival scoring 4 adds
            ' 3.
            For c = 1 To SznZahl
                Dim MinSum As Integer = 0
                For a = 1 To DesZahl
                    If KontrastD(c, a) <= 0 Then
                        For b = 1 To ZusZahl(a)
                            If ZusAss(FirstAss, a, b) > ZusAss(FirstAss, a, SzenTab(c, a)) And KontrastDC(c, a, b) >= KontrastDC(c, a, SzenTab(c, a)) Then MinSum += ZusAss(FirstAss, a, b) - ZusAss(FirstAss, a, SzenTab(c, a))
                        Next
                    End If
                Next
                ' MinSum is never negative and IMax starts at -10000, so a scenario is always
                ' chosen and Hope is always recorded when a ranking assessment exists; with all
                ' sums 0 it falls on scenario 1.
                If MinSum > IMax Then
                    IMax = MinSum
                    j = c
                End If
            Next
            idx(ArcheNr) = j
            ArcheTyp(ArcheNr) = "Hope"
            If SznTitel(j) = "" OrElse SznTitel(j).Contains(ArcheTyp(ArcheNr)) = False Then
                SznTitel(j) += " "
                SznTitel(j) += ArcheTyp(ArcheNr)
            End If
        Else
            ArcheIndex += "<span style='color:red'>Hope</span><br>"
        End If
        FirstAss = 0
        For a = 1 To AssCount
            If AssType(a) = 1 Then FirstAss = a
        Next
        If FirstAss = 0 And AssCount = 1 And AssType(1) = 0 Then FirstAss = 1
        If FirstAss > 0 Then
            ArcheNr += 1
            ' ****** Jeopardy (worst case) ******
            IMax = -10000
            ' Jeopardy mirrors Hope: the same rivals are considered, but only lower-scoring ones,
            ' and the score drops are summed.
            For c = 1 To SznZahl
                Dim MinSum As Integer = 0
                For a = 1 To DesZahl
                    If KontrastD(c, a) <= 0 Then
                        For b = 1 To ZusZahl(a)
                            If ZusAss(FirstAss, a, b) < ZusAss(FirstAss, a, SzenTab(c, a)) And KontrastDC(c, a, b) >= KontrastDC(c, a, SzenTab(c, a)) Then MinSum += -ZusAss(FirstAss, a, b) + ZusAss(FirstAss, a, SzenTab(c, a))
                        Next
                    End If
                Next
                If MinSum > IMax Then
                    IMax = MinSum
                    j = c
                End If
            Next
            idx(ArcheNr) = j
            ArcheTyp(ArcheNr) = "Jeopardy"
            If SznTitel(j) = "" OrElse SznTitel(j).Contains(ArcheTyp(ArcheNr)) = False Then
                SznTitel(j) += " "
                SznTitel(j) += ArcheTyp(ArcheNr)
            End If
        Else
            ArcheIndex += "<span style='color:red'>Jeopardy</span><br>"
        End If
        ReDim Empty(SznZahl)
        Dim MaxEmpty As Integer = 0, MittelEmpty As Single = 0
        ' Empty(c) counts the descriptors in which scenario c differs from its nearest other
        ' scenario. With a single scenario the comparison never runs and Empty(1) stays 1000000,
        ' which passes both thresholds below.
        For c = 1 To SznZahl
            Dim IMin As Integer = 1000000
            For d = 1 To SznZahl
                If c <> d Then
                    Dim cp2 As Integer = 0
                    For a = 1 To DesZahl
                        If SzenTab(c, a) <> SzenTab(d, a) Then cp2 += 1
                    Next
                    If cp2 < IMin Then IMin = cp2
                End If
            Next
            MittelEmpty += IMin
            Empty(c) = IMin
            If IMin > MaxEmpty Then
                MaxEmpty = IMin
                j = c
            End If
        Next
        MittelEmpty /= SznZahl
        ' With 10 descriptors a nearest-neighbour distance of 4 exceeds 3 and gives Outsider, 7
        ' exceeds 6 and gives Exot; every scenario sharing the largest distance gets the title.
        If MaxEmpty > 0.3 * DesZahl Then
            ArcheNr += 1
            idx(ArcheNr) = j
            ArcheTyp(ArcheNr) = "Outsider"
            'Ergänzung: Exot
            If MaxEmpty > 0.6 * DesZahl Then ArcheTyp(ArcheNr) = "Exot"
            For c = 1 To SznZahl
                If Empty(c) = MaxEmpty Then
                    If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                        SznTitel(c) += " "
                        SznTitel(c) += ArcheTyp(ArcheNr)
                    End If
                End If
            Next
        Else
            ArcheIndex += "<span style='color:red'>Outsider/Exot</span><br>"
        End If
        FirstAss = 0
        For a = 1 To AssCount
            If AssType(a) = 3 Then FirstAss = a
        Next
        ' dIndexMaxSurprise is the ideal type 3 score, built like dIndexMax; classification uses
        ' the best score flagBestTrendy, which the Trend block also reads.
        If FirstAss > 0 Then ' Surprise Trendy(best case)
            dIndexMaxSurprise = 0 ' Bewertung des Idealfalls
            For a = 1 To DesZahl
                vp = 0
                For c = 1 To ZusZahl(a)
                    vp = Math.Max(vp, CSng(ZusAss(FirstAss, a, c)))
                Next
                dIndexMaxSurprise += vp
            Next
            Dim ScoreMax As Integer = -1000000
            Dim Messwert As Single = 0
            For c = 1 To SznZahl
                Messwert += IdxS(FirstAss, c)
                If IdxS(FirstAss, c) > ScoreMax Then
                    ScoreMax = IdxS(FirstAss, c)
                    j = c
                End If
            Next
            Messwert /= SznZahl
            flagBestTrendy = IdxS(FirstAss, j)
            Dim FirstUp As Integer = j
            ' With an ideal of 20, a best score of 12 exceeds 10 and gives Surprise, 17 exceeds 16
            ' and gives Black swan; at 10 or less nothing is recorded.
            If flagBestTrendy > 0.5 * dIndexMaxSurprise Then
                ArcheNr += 1
                ArcheTyp(ArcheNr) = "Surprise"
                If flagBestTrendy > 0.8 * dIndexMaxSurprise Then ArcheTyp(ArcheNr) = "Black swan"
                idx(ArcheNr) = j
                For c = 1 To SznZahl
                    If flagBestTrendy = IdxS(FirstAss, c) Then
                        titel = ArcheTyp(ArcheNr)
                        ' Per tied scenario, Black swan becomes Jackpot when the ranking best
                        ' flagFirst is non-zero and that scenario's ranking score exceeds half of
                        ' dIndexMax; ArcheTyp keeps Black swan even when titles say Jackpot.
                        If titel = "Black swan" And flagFirst <> 0 And IdxS(flagLowerAss, c) > 0.5 * dIndexMax Then titel = "Jackpot"
                        If SznTitel(c) = "" OrElse SznTitel(c).Contains(titel) = False Then
                            SznTitel(c) += " "
                            SznTitel(c) += titel
                        End If
                    End If
                Next
            Else
                ArcheIndex += "<span style='color:red'>Surprise</span><br>"
            End If
        End If
        FirstAss = 0
        For a = 1 To AssCount
            If AssType(a) = 3 Then FirstAss = a
        Next
        If FirstAss > 0 Then
            Dim ScoreMin As Integer = 1000000 ' Bestimmung Trendy(worst case)
            For c = 1 To SznZahl
                If IdxS(FirstAss, c) < ScoreMin Then
                    ScoreMin = IdxS(FirstAss, c)
                    j = c
                End If
            Next
            ' Trend compares the lowest type 3 score with half of flagBestTrendy from the Surprise
            ' block: a best of 20 and a lowest of 8 give Trend because 8 <= 10.
            Dim Messwert As Integer = ScoreMin
            'Bestimmung Trendy (in jedem Fall) im Verhältnis zum Best-case-Trendy
            If Messwert <= 0.5 * flagBestTrendy Then
                ArcheNr += 1
                idx(ArcheNr) = j
                ArcheTyp(ArcheNr) = "Trend"
                For c = 1 To SznZahl
                    If Messwert = IdxS(FirstAss, c) Then
                        titel = ArcheTyp(ArcheNr)
                        ' Free lunch is tried first; Reckoning day only applies while the title is
                        ' still Trend and the ranking score is below the Nightmare threshold. Both
                        ' need a non-zero flagFirst.
                        If titel = "Trend" And flagFirst <> 0 And IdxS(flagLowerAss, c) > 0.5 * dIndexMax Then titel = "Free lunch"
                        If titel = "Trend" And flagFirst <> 0 And IdxS(flagLowerAss, c) < 0.7 * dIndexMin + 0.3 * dIndexMax Then titel = "Reckoning day"
                        If SznTitel(c) = "" OrElse SznTitel(c).Contains(titel) = False Then
                            SznTitel(c) += " "
                            SznTitel(c) += titel
                        End If
                    End If
                Next
            Else
                ArcheIndex += "<span style='color:red'>Trend</span><br>"
            End If
        End If
        FirstAss = 0
        For a = 1 To AssCount 'Change,Contine,Transition,Desaster
            If AssType(a) = 2 Then FirstAss = a
        Next
        ' dIndexMaxChange, the ideal type 2 score, also gates Vision and Dark vision, which need
        ' it positive.
        If FirstAss > 0 Then
            dIndexMaxChange = 0
            For a = 1 To DesZahl
                vp = 0
                For c = 1 To ZusZahl(a)
                    vp = Math.Max(vp, CSng(ZusAss(FirstAss, a, c)))
                Next
                dIndexMaxChange += vp
            Next
            Dim ScoreMax As Integer = -1000000
            For c = 1 To SznZahl
                If IdxS(FirstAss, c) > ScoreMax Then
                    ScoreMax = IdxS(FirstAss, c)
                    j = c
                End If
            Next
            ArcheNr += 1
            idx(ArcheNr) = j
            ArcheTyp(ArcheNr) = "Change"
            ' With an ideal of 20, a best of 15 exceeds 12 but not 18 and gives Deep change; above
            ' 18 the top tier applies, 12 or less stays Change.
            If ScoreMax > 0.6 * dIndexMaxChange Then ArcheTyp(ArcheNr) = "Deep change"
            If ScoreMax > 0.9 * dIndexMaxChange Then ArcheTyp(ArcheNr) = "Great transition"
            For c = 1 To SznZahl
                If ScoreMax = IdxS(FirstAss, c) Then
                    If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                        SznTitel(c) += " "
                        SznTitel(c) += ArcheTyp(ArcheNr)
                    End If
                End If
            Next
        End If
        FirstAss = 0
        For a = 1 To AssCount
            If AssType(a) = 2 Then FirstAss = a
        Next
        If FirstAss > 0 Then
            Dim ScoreMin As Integer = 1000000 ' Bestimmung des Messwert
            For c = 1 To SznZahl
                If IdxS(FirstAss, c) < ScoreMin Then
                    ScoreMin = IdxS(FirstAss, c)
                    j = c
                End If
            Next
            ' The lowest type 2 score always yields one record: Continuity below 30 percent of
            ' dIndexMaxChange, Partial continuity otherwise; all tied scenarios are titled while
            ' idx keeps j.
            Dim ValueSeq As Integer = ScoreMin
            ArcheNr += 1
            For c = 1 To SznZahl
                If ValueSeq = IdxS(FirstAss, c) Then
                    idx(ArcheNr) = j
                    ArcheTyp(ArcheNr) = "Partial continuity"
                    If ValueSeq < 0.3 * dIndexMaxChange Then ArcheTyp(ArcheNr) = "Continuity"
                    If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                        SznTitel(c) += " "
                        SznTitel(c) += ArcheTyp(ArcheNr)
                    End If
                End If
            Next
        End If
        FirstAss = 0
        For a = 1 To AssCount
            If AssType(a) = 4 Then FirstAss = a
        Next
        ' Ideal type 4 score, read again by High stakes; flagGreatExpec, the best type 4 score,
        ' feeds Golden opportunity.
        If FirstAss > 0 Then
            dIndexMaxProspect = 0 ' Bewertung des Idealfalls
            For a = 1 To DesZahl
                vp = 0
                For c = 1 To ZusZahl(a)
                    vp = Math.Max(vp, CSng(ZusAss(FirstAss, a, c)))
                Next
                dIndexMaxProspect += vp
            Next
            Dim ScoreMax As Integer = -1000000
            For c = 1 To SznZahl ' Bestimmung von Great Expectations
                If IdxS(FirstAss, c) > ScoreMax Then
                    ScoreMax = IdxS(FirstAss, c)
                    j = c
                End If
            Next
            flagGreatExpec = IdxS(FirstAss, j)
            Dim FirstBest As Integer = j
            'Bestimmung Prospects (Best-case)
            ArcheNr += 1
            For c = 1 To SznZahl
                If flagGreatExpec = IdxS(FirstAss, c) Then
                    idx(ArcheNr) = j
                    ArcheTyp(ArcheNr) = "Prospects"
                    ' Bright prospects needs more than 80 percent of the ideal, e.g. above 16 of
                    ' 20.
                    If flagGreatExpec > 0.8 * dIndexMaxProspect Then ArcheTyp(ArcheNr) = "Bright prospects"
                    If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                        SznTitel(c) += " "
                        SznTitel(c) += ArcheTyp(ArcheNr)
                    End If
                End If
            Next
        End If
        FirstAss = 0
        For a = 1 To AssCount
            If AssType(a) = 4 Then FirstAss = a
        Next
        If FirstAss > 0 Then ' Bestimmung Desert (Worst-case)
            Dim dIndexMinDesert As Integer = 0
            For a = 1 To DesZahl
                vp = 0
                For c = 1 To ZusZahl(a)
                    vp = Math.Min(vp, CSng(ZusAss(FirstAss, a, c)))
                Next
                dIndexMinDesert += vp
            Next
            Dim ScoreMin As Integer = 1000000
            For c = 1 To SznZahl
                If IdxS(FirstAss, c) < ScoreMin Then
                    ScoreMin = IdxS(FirstAss, c)
                    j = c
                End If
            Next
            Dim flagDesert As Integer = IdxS(FirstAss, j)
            Dim FirstWorst As Integer = j
            ' Desert needs the lowest score below the point 70 percent of the way down to the
            ' worst reachable type 4 score: with ideal 20 and floor -10 that point is -1, so -3
            ' qualifies.
            If flagDesert < 0.7 * dIndexMinDesert + 0.3 * dIndexMaxProspect Then
                ArcheNr += 1
                For c = 1 To SznZahl
                    If flagDesert = IdxS(FirstAss, c) Then
                        idx(ArcheNr) = j
                        ArcheTyp(ArcheNr) = "Desert"
                        If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                            SznTitel(c) += " "
                            SznTitel(c) += ArcheTyp(ArcheNr)
                        End If
                    End If
                Next
            End If
        End If
        FirstAss = 0
        For a = 1 To AssCount
            If AssType(a) = 5 Then FirstAss = a
        Next
        If FirstAss > 0 Then
            ' dIndexMinSafe, the worst reachable type 5 score, is kept for the Snake pit
            ' threshold; the lowest-scoring scenario always gets Safe house.
            dIndexMinSafe = 0
            For a = 1 To DesZahl
                vp = 0
                For c = 1 To ZusZahl(a)
                    vp = Math.Min(vp, CSng(ZusAss(FirstAss, a, c)))
                Next
                dIndexMinSafe += vp
            Next
            Dim ScoreMin As Integer = 1000000
            For c = 1 To SznZahl
                If IdxS(FirstAss, c) < ScoreMin Then
                    ScoreMin = IdxS(FirstAss, c)
                    j = c
                End If
            Next
            flagSafeHouse = IdxS(FirstAss, j)
            FirstSafe = j
            ArcheNr += 1
            For c = 1 To SznZahl
                If flagSafeHouse = IdxS(FirstAss, c) Then
                    idx(ArcheNr) = j
                    ArcheTyp(ArcheNr) = "Safe house"
                    If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                        SznTitel(c) += " "
                        SznTitel(c) += ArcheTyp(ArcheNr)
                    End If
                End If
            Next
        End If
        FirstAss = 0
        For a = 1 To AssCount
            If AssType(a) = 5 Then FirstAss = a
        Next
        If FirstAss > 0 Then 'Snake Pit (Worst case)
            ' dIndexMaxSnake is the ideal type 5 score, also the reference for High stakes.
            dIndexMaxSnake = 0
            For a = 1 To DesZahl
                vp = 0
                For c = 1 To ZusZahl(a)
                    vp = Math.Max(vp, CSng(ZusAss(FirstAss, a, c)))
                Next
                dIndexMaxSnake += vp
            Next
            Dim ScoreMax As Integer = -1000000
            For c = 1 To SznZahl
                If IdxS(FirstAss, c) > ScoreMax Then
                    ScoreMax = IdxS(FirstAss, c)
                    j = c
                End If
            Next
            ' flagSafeHouse and FirstSafe are overwritten with the highest type 5 score and its
            ' scenario; Golden opportunity reads this maximum, not the Safe house minimum.
            flagSafeHouse = IdxS(FirstAss, j)
            FirstSafe = j
            ArcheNr += 1
            For c = 1 To SznZahl
                If flagSafeHouse = IdxS(FirstAss, c) Then
                    idx(ArcheNr) = j
                    ArcheTyp(ArcheNr) = "High Risks"
                    ' With floor -5 and ideal 20 the threshold is 15, so 17 gives Snake pit,
                    ' exactly 20 gives Pandemonium, 15 or less stays High Risks.
                    If flagSafeHouse > 0.2 * dIndexMinSafe + 0.8 * dIndexMaxSnake Then ArcheTyp(ArcheNr) = "Snake pit"
                    If flagSafeHouse = dIndexMaxSnake Then ArcheTyp(ArcheNr) = "Pandemonium"
                    If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                        SznTitel(c) += " "
                        SznTitel(c) += ArcheTyp(ArcheNr)
                    End If
                End If
            Next
        End If
        Dim FirstBest_best As Integer = 0, FirstWorst_worst As Integer = 0 'High stakes
        For a = 1 To AssCount
            If AssType(a) = 4 Then FirstBest_best = a
            If AssType(a) = 5 Then FirstWorst_worst = a
        Next
        ' Needs both a type 4 and a type 5 assessment; among scenarios above half of each ideal,
        ' the largest product of the two scores wins, e.g. 12 and 8 give 96. dIndexMaxMax starts
        ' at 0, so only a positive product selects a scenario.
        If FirstBest_best > 0 And FirstWorst_worst > 0 Then
            Dim dIndexMaxMax As Integer = 0, k As Integer = 0
            j = 0
            For c = 1 To SznZahl
                If IdxS(FirstBest_best, c) > 0.5 * dIndexMaxProspect And IdxS(FirstWorst_worst, c) > 0.5 * dIndexMaxSnake Then
                    k = IdxS(FirstBest_best, c) * IdxS(FirstWorst_worst, c)
                    If k > dIndexMaxMax Then
                        dIndexMaxMax = k
                        j = c
                    End If
                End If
            Next
            If j > 0 Then
                ArcheNr += 1
                idx(ArcheNr) = j
                ArcheTyp(ArcheNr) = "High stakes"
                For c = 1 To SznZahl
                    If dIndexMaxMax = IdxS(FirstBest_best, c) * IdxS(FirstWorst_worst, c) Then
                        If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                            ' These later blocks add the separating space only to a non-empty
                            ' title, while earlier blocks always prepend it.
                            If SznTitel(c) <> "" Then SznTitel(c) += " "
                            SznTitel(c) += ArcheTyp(ArcheNr)
                        End If
                    End If
                Next
            Else
                ArcheIndex += "<span style='color:red'>High stakes</span><br>"
            End If
        End If
        FirstBest_best = 0 : FirstWorst_worst = 0 'Golden opportunity
        For a = 1 To AssCount
            If AssType(a) = 4 Then FirstBest_best = a
            If AssType(a) = 5 Then FirstWorst_worst = a
        Next
        If FirstBest_best > 0 And FirstWorst_worst > 0 Then
            Dim dIndexMaxMin As Integer = -10000, k As Integer = 0
            j = 0
            For c = 1 To SznZahl
                ' Wants a type 4 score above half of flagGreatExpec with a type 5 score below half
                ' of the maximum now in flagSafeHouse, maximising their difference: with
                ' references 20 and 10, scores 15 and 3 qualify and give 12.
                If IdxS(FirstBest_best, c) > 0.5 * flagGreatExpec And IdxS(FirstWorst_worst, c) < 0.5 * flagSafeHouse Then
                    k = IdxS(FirstBest_best, c) - IdxS(FirstWorst_worst, c)
                    If k > dIndexMaxMin Then
                        dIndexMaxMin = k
                        j = c
                    End If
                End If
            Next
            If j > 0 Then
                ArcheNr += 1
                idx(ArcheNr) = j
                ArcheTyp(ArcheNr) = "Golden opportunity"
                For c = 1 To SznZahl
                    If dIndexMaxMin = IdxS(FirstBest_best, c) - IdxS(FirstWorst_worst, c) Then
                        If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                            If SznTitel(c) <> "" Then SznTitel(c) += " "
                            SznTitel(c) += ArcheTyp(ArcheNr)
                        End If
                    End If
                Next
            Else
                ArcheIndex += "<span style='color:red'>Golden opportunity</span><br>"
            End If
        End If
        ' FirstAss takes only type 1 here, without the single type 0 fallback; FirstAss1_best is
        ' the type 2 assessment and dIndexMaxSpeed holds the index of the type 3 assessment, not a
        ' score.
        FirstAss = 0 : Dim FirstAss1_best As Integer = 0 : Dim dIndexMaxSpeed As Integer = 0  ' Bestimmung von Credible Vision(Best-case)
        For a = 1 To AssCount
            If AssType(a) = 1 Then FirstAss = a
            If AssType(a) = 2 Then FirstAss1_best = a
            If AssType(a) = 3 Then dIndexMaxSpeed = a
        Next
        If FirstAss > 0 And FirstAss1_best > 0 And dIndexMaxChange > 0 Then
            Dim dIndexMaxMax As Integer = 0, k As Integer = 0
            j = 0
            For c = 1 To SznZahl
                ' A Vision needs a ranking score above the point 60 percent of the way from
                ' flagWorst to dIndexMax and a type 2 score above half its ideal; the winner
                ' maximises ranking gain over flagWorst times the type 2 score.
                If IdxS(FirstAss, c) > 0.4 * flagWorst + 0.6 * dIndexMax And IdxS(FirstAss1_best, c) > 0.5 * dIndexMaxChange Then
                    k = (IdxS(FirstAss, c) - flagWorst) * IdxS(FirstAss1_best, c)
                    If k > dIndexMaxMax Then
                        dIndexMaxMax = k
                        j = c
                    End If
                End If
            Next
            If j > 0 Then
                ArcheNr += 1
                idx(ArcheNr) = j
                ArcheTyp(ArcheNr) = "Vision"
                ' Utopia replaces Vision when the chosen scenario also scores above half the type
                ' 3 ideal.
                If IdxS(dIndexMaxSpeed, j) > 0.5 * dIndexMaxSurprise Then ArcheTyp(ArcheNr) = "Utopia"
                For c = 1 To SznZahl
                    If dIndexMaxMax = (IdxS(FirstAss, c) - flagWorst) * IdxS(FirstAss1_best, c) Then
                        If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                            If SznTitel(c) <> "" Then SznTitel(c) += " "
                            SznTitel(c) += ArcheTyp(ArcheNr)
                        End If
                    End If
                Next
            Else
                ArcheIndex += "<span style='color:red'>Vision/Utopia</span><br>"
            End If
        End If
        FirstAss = 0 : FirstAss1_best = 0 : dIndexMaxSpeed = 0
        For a = 1 To AssCount
            If AssType(a) = 1 Then FirstAss = a
            If AssType(a) = 2 Then FirstAss1_best = a
            If AssType(a) = 3 Then dIndexMaxSpeed = a
        Next
        If FirstAss > 0 And FirstAss1_best > 0 And dIndexMaxChange > 0 Then
            Dim dIndexMaxMin As Integer = 0, k As Integer = 0
            j = 0
            For c = 1 To SznZahl
                ' Dark vision mirrors Vision: ranking score below the point 30 percent of the way
                ' from flagWorst to dIndexMax, type 2 score above half its ideal, and the winner
                ' maximises distance from dIndexMax times the type 2 score.
                If IdxS(FirstAss, c) < 0.7 * flagWorst + 0.3 * dIndexMax And IdxS(FirstAss1_best, c) > 0.5 * dIndexMaxChange Then
                    k = (dIndexMax - IdxS(FirstAss, c)) * IdxS(FirstAss1_best, c)
                    If k > dIndexMaxMin Then
                        dIndexMaxMin = k
                        j = c
                    End If
                End If
            Next
            If j > 0 Then
                ArcheNr += 1
                idx(ArcheNr) = j
                ArcheTyp(ArcheNr) = "Dark vision"
                If IdxS(dIndexMaxSpeed, j) > 0.5 * dIndexMaxSurprise Then ArcheTyp(ArcheNr) = "Dystopia"
                For c = 1 To SznZahl
                    If dIndexMaxMin = (dIndexMax - IdxS(FirstAss, c)) * IdxS(FirstAss1_best, c) Then
                        If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                            If SznTitel(c) <> "" Then SznTitel(c) += " "
                            SznTitel(c) += ArcheTyp(ArcheNr)
                        End If
                    End If
                Next
            Else
                ArcheIndex += "<span style='color:red'>Dark vision/Dystopia</span><br>"
            End If
        End If
        ' With more than one assessment, each type 0 assessment gets its own Performer-n record
        ' for its best scenario, n being its number; ties all receive the title.
        If AssCount > 1 Then
            ' ***************  paranoidly (best case) **********************
            For a = 1 To AssCount
                If AssType(a) = 0 Then
                    ArcheNr += 1
                    IMax = -1000000
                    j = 0
                    For c = 1 To SznZahl
                        If IdxS(a, c) > IMax Then
                            IMax = IdxS(a, c)
                            j = c
                        End If
                    Next
                    idx(ArcheNr) = j
                    ' Str puts a leading space before positive numbers; Trim removes it so the
                    ' label reads like Performer-2 and matches the names stripped at the start.
                    ArcheTyp(ArcheNr) = "Performer-" & Trim(Str(a))
                    For c = 1 To SznZahl
                        If IdxS(a, c) = IMax Then
                            If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                                If SznTitel(c) <> "" Then SznTitel(c) += " "
                                SznTitel(c) += ArcheTyp(ArcheNr)
                            End If
                        End If
                    Next
                End If
            Next
        End If
        ' Failure-n mirrors Performer-n using each type 0 assessment's lowest score.
        If AssCount > 1 Then
            ' **************  hopelessly (worst case) ********************
            For a = 1 To AssCount
                If AssType(a) = 0 Then
                    ArcheNr += 1
                    IMax = 1000000
                    j = 0
                    For c = 1 To SznZahl
                        If IdxS(a, c) < IMax Then
                            IMax = IdxS(a, c)
                            j = c
                        End If
                    Next
                    idx(ArcheNr) = j
                    ArcheTyp(ArcheNr) = "Failure-" & Trim(Str(a))
                    For c = 1 To SznZahl
                        If IdxS(a, c) = IMax Then
                            If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                                If SznTitel(c) <> "" Then SznTitel(c) += " "
                                SznTitel(c) += ArcheTyp(ArcheNr)
                            End If
                        End If
                    Next
                End If
            Next
        End If
        'paranoia count
        Dim paraCount As Integer = 0
        For a = 1 To AssCount
            If AssType(a) = 0 Then paraCount += 1
        Next
        If paraCount > 1 Then
            'Pareto Star
            For c = 1 To SznZahl
                ' Scenario c is a Pareto star when no scenario d scores at least as well on every
                ' type 0 assessment and better on one; with pairs (5,1), (3,3), (2,2) the first
                ' two qualify and (2,2) is dominated. Each qualifying scenario gets its own
                ' record.
                flagEqual = True
                For d = 1 To SznZahl
                    Dim better As Boolean = False : Dim worse As Boolean = False
                    For a = 1 To AssCount
                        If AssType(a) = 0 Then
                            If IdxS(a, d) > IdxS(a, c) Then better = True
                            If IdxS(a, d) < IdxS(a, c) Then worse = True
                        End If
                    Next
                    If better = True And worse = False Then flagEqual = False
                Next
                If flagEqual = True Then
                    ArcheNr += 1
                    idx(ArcheNr) = c
                    ArcheTyp(ArcheNr) = "Pareto star"
                    If SznTitel(c) = "" OrElse SznTitel(c).Contains(ArcheTyp(ArcheNr)) = False Then
                        SznTitel(c) += " "
                        SznTitel(c) += ArcheTyp(ArcheNr)
                    End If
                End If
            Next
        End If
        'The Champion
        If paraCount > 1 Then
            ' Champion is the scenario with the largest sum of type 0 scores, IMin serving as the
            ' running sum; all scenarios sharing that sum are titled.
            Dim ScoreSum(SznZahl) As Integer
            ArcheNr += 1
            IMax = -1000000 : j = 0
            For d = 1 To SznZahl
                Dim IMin As Integer = 0
                For a = 1 To AssCount
                    If AssType(a) = 0 Then IMin = IMin + IdxS(a, d)
                Next
                ScoreSum(d) = IMin
                If IMin > IMax Then
                    IMax = IMin
                    j = d
                End If
            Next
            idx(ArcheNr) = j
            ArcheTyp(ArcheNr) = "Champion"
            For d = 1 To SznZahl
                If ScoreSum(d) = IMax Then
                    If SznTitel(d) = "" OrElse SznTitel(d).Contains(ArcheTyp(ArcheNr)) = False Then
                        If SznTitel(d) <> "" Then SznTitel(d) += " "
                        SznTitel(d) += ArcheTyp(ArcheNr)
                    End If
                End If
            Next
        End If
        'Black hole
        If gList(0) > 1 Then
            ' Runs only when gList(0) exceeds 1; dIndexMaxm becomes the largest gList value with j
            ' its first scenario, and dIndexMInm the sum of all values, not a minimum.
            Dim dIndexMaxm As Single = 0 : Dim dIndexMInm As Single = 0
            For c = 1 To SznZahl
                dIndexMInm += gList(c)
                If gList(c) > dIndexMaxm Then
                    dIndexMaxm = gList(c)
                    j = c
                End If
            Next
            ' Largest value among the other scenarios, so a tie for first makes zweitGroesster
            ' equal the maximum and the threefold test fails.
            Dim zweitGroesster As Single = 0
            For c = 1 To SznZahl
                If gList(c) > zweitGroesster And c <> j Then
                    zweitGroesster = gList(c)
                End If
            Next
            'Bedingungen für "black hole"
            If dIndexMaxm > 3 * zweitGroesster And dIndexMaxm > 0.7 * dIndexMInm / Math.Sqrt(SznZahl) Then
                ' Black hole needs the top value over three times the runner-up and over 0.7 * sum
                ' / sqrt(SznZahl): 4 scenarios holding 10, 2, 1, 1 give sum 14 and bound 4.9, and
                ' 10 passes both.
                ArcheNr += 1
                ArcheTyp(ArcheNr) = "Black hole"
                idx(ArcheNr) = j
                titel = ArcheTyp(ArcheNr)
                If SznTitel(j) = "" OrElse SznTitel(j).Contains(titel) = False Then
                    SznTitel(j) += " "
                    SznTitel(j) += titel
                End If
            Else
                ArcheIndex += "<span style='color:red'>Black hole</span><br>"
            End If
        End If
        WriteProtokoll("")
    End Sub


End Module
