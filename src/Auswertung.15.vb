' Builds an English HTML report that explains, descriptor by descriptor, why each selected variant
' of the current scenario is consistent or not, and shows it in the report form's browser control.
' Kommentar_en reads the shared scenario state: descriptor and variant counts, the selection in
' Wahl, the four-index impact table CIM, names, comment texts and the forcing flags. Besides the
' form, it writes only the diagram buffers that TabDiag(0) reads. It first scores every
' descriptor, then writes a summary table, one section per analysed descriptor, a firmness ranking
' and conclusions, in that order. Names and comment texts pass through HtmlText before entering
' the markup.
Partial Module Auswertung

    ''' <summary>
    ''' Needs DesZahl no larger than 199, because the local per-descriptor arrays run from 0 to 199.
    ''' It also needs every Wahl(j) to lie within 1..ZusZahl(j), since it is used as a CIM index for
    ''' every descriptor.
    ''' </summary>
    Public Sub Kommentar_en()
        Dim j, k, m, n, o, p, i1, i2, i3, i4, x, anz As Integer
        Dim str, Knz, klr As String
        ' ITR, ISTK and FKZ3 are indexed by descriptor until the ranking sort permutes ITR. IKL
        ' and FKZ2 are indexed by the running count of inconsistent descriptors (1..anz), and
        ' IRang by rank position.
        Dim IKL(199), FKZ2(199), ITR(199), IRang(199), ISTK(199) As Integer
        Dim FKZ3(199) As Boolean
        Dim Flag, Flag2, F4, FlagK, FlagF As Boolean
        frmKomment.Text = X_frmSchritt_Komm
        'Init
        FlagF = False
        FlagK = False
        ' The whole report is one string wrapped in a single-cell outer table, which is closed
        ' again just before the string is handed to the browser control.
        str = "<html><table><tr><td bgcolor='#408080'><font face='Arial' size='+1'><center><b>ScenarioWizard</b></center></font></td></tr><tr><td><br><br>"
        str = str + "<center><b><font size='+1'>Scenario Report</font></center></b><br><br>"
        ' Texte(0, 0) holds the project-level text, and Texte(j, 0) holds descriptor j's topic
        ' text. The project block is written only when that text is non-empty.
        If Texte(0, 0) <> "" Then
            str = str + "<b>" + X_PInfo & "</b><br>"
            str = str & HtmlText(Texte(0, 0)) & "<br><br>"
        End If
        Flag = False
        ' The topic section appears only if at least one descriptor has topic text. Once it
        ' appears, every descriptor is listed, and those without text show " - n.a. - ".
        For j = 1 To DesZahl
            If Texte(j, 0) <> "" Then Flag = True
        Next j
        If Flag Then
            str = str & "<b>Scenario topic</b><br>The topic of the scenario analysis includes the following descriptors:<br><br>"
            For j = 1 To DesZahl
                If Texte(j, 0) <> "" Then
                    Knz = HtmlText(Texte(j, 0))
                Else
                    Knz = " - n.a. - "
                End If
                str = str & "<i>Descriptor '" & HtmlText(DesName(j)) & "': </i>" & Knz & "<br><br>"
            Next j
            str = str & "<br><b>Scenario overview</b><br>"
        End If
        ' Scores each descriptor. k is the impact score of the selected variant: the sum of CIM
        ' from every descriptor's selected variant. For example, if the selection scores 5 and the
        ' alternatives score 3 and 7, then ISTK ends as the 7-scoring variant and ITR = 5 - 7 =
        ' -2, which marks the descriptor as inconsistent.
        For i1 = 1 To DesZahl
            k = 0
            For j = 1 To DesZahl
                k = k + CIM(j, Wahl(j), i1, Wahl(i1))
            Next j
            ' The start value is far below any normal sum, so the first alternative always
            ' replaces it. The strict ">" below lets the lowest-numbered variant win ties.
            x = -100000000
            For i2 = 1 To ZusZahl(i1)
                If i2 <> Wahl(i1) Then
                    n = 0
                    For j = 1 To DesZahl
                        n = n + CIM(j, Wahl(j), i1, i2)
                    Next j
                    If n > x Then
                        x = n
                        ISTK(i1) = i2
                        ITR(i1) = k - n
                    End If
                End If
            Next i2
            ' Very low differences collapse to exactly Code99 and very high ones to exactly
            ' -Code99, so later equality tests (the red shade in Tab. 1, "X" and "-" in Tab. 2)
            ' see a single value. A descriptor with one variant never enters the alternative loop,
            ' so its ITR stays 0 until these clamps run.
            If ITR(i1) < Code99 + 1000000 Then ITR(i1) = Code99
            If ITR(i1) > -Code99 - 1000000 Then ITR(i1) = -Code99
        Next i1
        ' Collects the inconsistent descriptors in ascending order: a negative value, at least two
        ' variants, and not forced (forcing counts only when ForceFlag is on). The section loop
        ' below uses the same condition and order.
        anz = 0
        For i1 = 1 To DesZahl
            If ITR(i1) < 0 And (ZWahl(i1) = 0 Or ForceFlag = False) And ZusZahl(i1) > 1 Then
                anz = anz + 1
                IKL(anz) = i1
                FKZ2(anz) = ISTK(i1)
            End If
        Next i1
        ' FKZ3 is True when no variant of any descriptor has a non-zero impact on any variant of
        ' i1, whatever is selected. Such descriptors are called free from influence and are left
        ' out of Tab. 2.
        For i1 = 1 To DesZahl
            F4 = True
            For j = 1 To DesZahl
                For k = 1 To ZusZahl(j)
                    For m = 1 To ZusZahl(i1)
                        If CIM(j, k, i1, m) <> 0 Then F4 = False
                    Next m
                Next k
            Next j
            FKZ3(i1) = F4
        Next i1
        Flag2 = False
        For i1 = 1 To DesZahl
            If FKZ3(i1) Then Flag2 = True
        Next i1
        str = str & "The scenario shown in Tab. 1 "
        If anz = 0 Then
            str = str & "is perfectly consistent, i.e. the elements of the scenario form a set of mutual supporting assumptions."
        Else
            If anz = 1 Then
                str = str & "includes the inconsistent descriptor '" & HtmlText(DesName(IKL(1))) & "' (in red). "
            End If
            ' Joins the names with commas and a final "and". For anz = 3 this gives 'A', 'B' and
            ' 'C'. For anz = 2, the first name is followed directly by " and ".
            If anz > 1 Then
                str = str & "includes the inconsistent descriptors "
                For i1 = 1 To anz
                    str = str & "'" & HtmlText(DesName(IKL(i1))) & "'"
                    If i1 < anz - 1 Then str = str & ", "
                    If i1 = anz - 1 Then str = str & " and "
                Next i1
                str = str & " (in red)."
            End If
        End If
        str = str & "<br><br><b>Tab. 1:</b> Elements of the scenario<br><br><table border=1 cellpadding=4> "
        ' The row colour is decided in a fixed order: single variant (yellow), then forced (only
        ' when ForceFlag is on), then negative versus non-negative consistency value. FlagK and
        ' FlagF record which special kinds occurred, so that the note after the table mentions
        ' only those.
        For i1 = 1 To DesZahl
            If ZusZahl(i1) = 1 Then
                FlagK = True
                str = str & "<tr><td bgcolor='#DDDDDD'>" & HtmlText(DesName(i1)) & ":</td><td bgcolor='#FFFFD0'>" & HtmlText(ZusName(i1, Wahl(i1))) & "</td></tr>"
            Else
                If ZWahl(i1) > 0 And ForceFlag Then
                    str = str & "<tr><td bgcolor='#DDDDDD'>" & HtmlText(DesName(i1)) & ":</td><td bgcolor='#B0E0E0'>" & HtmlText(ZusName(i1, Wahl(i1))) & "</td></tr>"
                    FlagF = True
                Else 'descriptors included in analysis
                    If ITR(i1) < 0 Then
                        ' A value clamped to Code99 gets its own shade, so blocked descriptors
                        ' stand out from merely inconsistent ones.
                        If ITR(i1) = Code99 Then
                            klr = "#FF80FF"
                        Else
                            klr = "#F0C0B0"
                        End If
                        str = str & "<tr><td bgcolor='#DDDDDD'>" & HtmlText(DesName(i1)) & ":</td><td bgcolor='" & klr & "'>" & HtmlText(ZusName(i1, Wahl(i1))) & "</td></tr>"
                    Else
                        str = str & "<tr><td bgcolor='#DDDDDD'>" & HtmlText(DesName(i1)) & ":</td><td bgcolor='#EEEEEE'>" & HtmlText(ZusName(i1, Wahl(i1))) & "</td></tr>"
                    End If
                End If
            End If
        Next i1
        str = str & "</table><br>"
        str = str & "In the following sections, the descriptors are discussed based on the cross-impact judgements"
        ' EssayFlag only changes the wording of this sentence.
        If EssayFlag Then str = str & " and comments"
        str = str & ". "
        If FlagF Then str = str & "Forced descriptors (highlighted in green) are skipped."
        If FlagK Then
            If FlagF Then
                str = str & " Descriptors with only a single variant (highlighted in yellow) are skipped, too."
            Else
                str = str & " Descriptors with only a single variant (highlighted in yellow) are skipped."
            End If
        End If
        str = str & "<br><br>"
        'Output descriptors and interpretation
        Dim Fignr, Flg3 As Integer
        ' Fignr numbers figures across both the consistent and the inconsistent sections, so
        ' figure numbers stay consecutive.
        Fignr = 0
        ' p walks IKL in step with this loop. Both loops test the same condition in the same
        ' ascending order, so IKL(p) is always the current i1 in the inconsistent branch.
        p = 0
        For i1 = 1 To DesZahl
            ' Consistent descriptors (value 0 or more) take the first branch. Single-variant and
            ' forced descriptors fall through without output, because of the inner test.
            If ITR(i1) >= 0 Then
                If ZusZahl(i1) > 1 And (ZWahl(i1) = 0 Or ForceFlag = False) Then
                    str = str & "<br><b>Descriptor '" & HtmlText(DesName(i1)) & "'</b><br>"
                    'Datenbestand für Kommentar schreiben
                    Flag = False
                    For i2 = 1 To DesZahl
                        If Texte(i2, i1) <> "" Then Flag = True
                    Next i2
                    If Flag Then
                        str = str & "Concering descriptor '" & HtmlText(DesName(i1)) & "' the following considerations are relevant:<br><br>"
                        ' Descriptor i2's comment on i1 is printed only if i2's selected variant
                        ' has a non-zero impact on at least one variant of i1. An influencing
                        ' descriptor with no text is shown as " - n.a. - ".
                        For i2 = 1 To DesZahl
                            F4 = False
                            For i3 = 1 To ZusZahl(i1)
                                If CIM(i2, Wahl(i2), i1, i3) <> 0 Then F4 = True
                            Next i3
                            If Texte(i2, i1) <> "" Then
                                Knz = HtmlText(Texte(i2, i1))
                            Else
                                Knz = " - n.a. - "
                            End If
                            If F4 Then str = str & "<i>Influence of descriptor '" & HtmlText(DesName(i2)) & "': </i>" & Knz & "<br><br>"
                        Next i2
                    End If
                    'Kommentarteil schreiben
                    If FKZ3(i1) Then
                        ' Here nothing affects any variant of i1, so there is nothing to weigh. No
                        ' diagram and no comparison of alternatives are produced.
                        str = str & "Descriptor '" & HtmlText(DesName(i1)) & "' isn't object to any influence excerted by other descriptors. All assumptions concerning this descriptor are equal plausibe, therefore, including the selected assumption '" & HtmlText(ZusName(i1, Wahl(i1))) & "'. <br>"
                    Else
                        str = str & "Concerning descriptor '" & HtmlText(DesName(i1))
                        str = str & "' the assumption '" & HtmlText(ZusName(i1, Wahl(i1)))
                        ' Supporting impacts fill diagram slots 1..k with sign 1 and their weight.
                        ' i4 keeps this count, so the contradicting impacts continue at slot i4 +
                        ' 1.
                        k = 0
                        For j = 1 To DesZahl
                            If CIM(j, Wahl(j), i1, Wahl(i1)) > 0 Then
                                k = k + 1
                                G_Diag(k) = j 'Diagramm wird vorbereitet
                                P_Diag(k) = 1
                                B_Diag(k) = CIM(j, Wahl(j), i1, Wahl(i1))
                            End If
                        Next j
                        i4 = k
                        If k = 0 Then
                            str = str & "' is selected. None of the scenario's other elements supports this assumption. "
                        Else
                            If k = 1 Then
                                str = str & "' is selected. This assumption is supported by:<br><ul>"
                            Else
                                str = str & "' is selected. This assumption is supported by the following scenario elements:<br><ul>"
                            End If
                            For j = 1 To DesZahl
                                ' Flg3 holds the integer weight being listed, despite its name.
                                Flg3 = CIM(j, Wahl(j), i1, Wahl(i1))
                                If Flg3 > 0 Then str = str & "<li>" & HtmlText(DesName(j)) & ": " & HtmlText(ZusName(j, Wahl(j))) & " (weight " & Conversion.Str(Flg3) & ") </li>"
                            Next j
                            str = str & "</ul>"
                        End If
                        ' Contradicting impacts follow the supporting ones. With 2 supports and 1
                        ' contradiction, slots 1 and 2 are positive, slot 3 is negative, and
                        ' Z_Diag = 3. Slot 0 of G_Diag names the descriptor being explained.
                        k = 0
                        For j = 1 To DesZahl
                            If CIM(j, Wahl(j), i1, Wahl(i1)) < 0 Then
                                k = k + 1
                                G_Diag(i4 + k) = j
                                P_Diag(i4 + k) = -1
                                B_Diag(i4 + k) = CIM(j, Wahl(j), i1, Wahl(i1))
                            End If
                        Next j
                        Z_Diag = i4 + k
                        G_Diag(0) = i1
                        If k = 0 Then
                            str = str & "None of the other scenario elements contradicts this assumption. "
                        Else
                            If k = 1 Then
                                str = str & "The following scenario element contradicts this assumption:<br><ul>"
                            Else
                                str = str & "The following scenario elements contradict this assumption:<br><ul>"
                            End If
                            For j = 1 To DesZahl
                                Flg3 = CIM(j, Wahl(j), i1, Wahl(i1))
                                If Flg3 < 0 Then str = str & "<li>" & HtmlText(DesName(j)) & ": " & HtmlText(ZusName(j, Wahl(j))) & " (weight " & Conversion.Str(Flg3) & ")</li>"
                            Next j
                            str = str & "</ul>"
                        End If
                        ' x recomputes the selected variant's impact score. Conversion.Str
                        ' reserves a leading blank for non-negative numbers, so a score of 4 reads
                        ' "+ 4".
                        x = 0
                        For j = 1 To DesZahl
                            x = x + CIM(j, Wahl(j), i1, Wahl(i1))
                        Next j
                        If x > 0 Then
                            Knz = "+"
                        Else
                            Knz = ""
                        End If
                        'tiefergehende Kommentierung
                        str = str & "In summary, the assumption shows the impact score of " & Knz & Conversion.Str(x) & ". "
                        If x > 0 Then
                            str = str & "Therefore, the arguments in favour of this assumption are predominant. "
                        End If
                        ' A figure is drawn only for 1 to 10 diagram entries. B_Diag(0) must
                        ' receive the total before TabDiag(0) runs, and T_Diag is read right after
                        ' that call.
                        If (Z_Diag > 0 And Z_Diag < 11) Then
                            Fignr = Fignr + 1
                            B_Diag(0) = x
                            TabDiag(0)
                            str = str & "<br><br><br>" & T_Diag
                            str = str & "<b>Fig." & Conversion.Str(Fignr) & ":</b> Influences on the scenario element '" & HtmlText(DesName(i1)) & ": " & HtmlText(ZusName(i1, Wahl(i1))) & "'.<br><br><br>"
                        End If
                        If ZusZahl(i1) = 2 Then
                            str = str & "The alternative assumption of the descriptor isn't able to produce a better balance of pros and cons, as revealed by the following consideration:<br>"
                        Else
                            str = str & "None of the other possible assumptions shows a better balance of pros and cons, as revealed by the following consideration:<br>"
                        End If
                        ' For each non-selected variant, k counts its supporting elements and x
                        ' sums all impacts on it. This reuses k and x, whose earlier values are no
                        ' longer needed.
                        For i2 = 1 To ZusZahl(i1)
                            If i2 <> Wahl(i1) Then
                                k = 0
                                x = 0
                                For j = 1 To DesZahl
                                    If CIM(j, Wahl(j), i1, i2) > 0 Then k = k + 1
                                    x = x + CIM(j, Wahl(j), i1, i2)
                                Next j
                                If k = 0 Then
                                    str = str & "<br>The alternative assumption '" & HtmlText(ZusName(i1, i2)) & "' is supported by none of the other scenario elements "
                                Else
                                    str = str & "<br>The alternative assumption '" & HtmlText(ZusName(i1, i2))
                                    If k = 1 Then
                                        str = str & "' is supported by the scenario element<br><ul>"
                                    Else
                                        str = str & "' is supported by the following scenario elements:<br><ul>"
                                    End If
                                End If
                                For j = 1 To DesZahl
                                    Flg3 = CIM(j, Wahl(j), i1, i2)
                                    If Flg3 > 0 Then str = str & "<li>" & HtmlText(DesName(j)) & ": " & HtmlText(ZusName(j, Wahl(j))) & " (weight " & Conversion.Str(Flg3) & ")</li>"
                                Next j
                                If k > 0 Then str = str & "</ul>"
                                k = 0
                                For j = 1 To DesZahl
                                    If CIM(j, Wahl(j), i1, i2) < 0 Then k = k + 1
                                Next j
                                If k = 0 Then
                                    str = str & "and contradicted by none of the other scenario elements. "
                                Else
                                    If k = 1 Then
                                        str = str & "and contradicted by the scenario element<br><ul>"
                                    Else
                                        str = str & "and contradicted by the following scenario elements:<br><ul>"
                                    End If
                                    For j = 1 To DesZahl
                                        Flg3 = CIM(j, Wahl(j), i1, i2)
                                        If Flg3 < 0 Then
                                            ' Impacts equal to Code99 are labelled as a block
                                            ' instead of showing their weight.
                                            If Flg3 = Code99 Then
                                                klr = " (block)"
                                            Else
                                                klr = " (weight " & Conversion.Str(Flg3) & ")"
                                            End If
                                            str = str & "<li>" & HtmlText(DesName(j)) & ": " & HtmlText(ZusName(j, Wahl(j))) & klr & "</li>"
                                        End If
                                    Next j
                                End If
                                If k > 0 Then str = str & "</ul>"
                                ' Sums below Code99 + 1000000 are reported as containing a block.
                                ' Otherwise the trimmed sum is shown, and Trim drops the leading
                                ' blank that Conversion.Str adds.
                                If x < Code99 + 1000000 Then
                                    klr = "contains a block"
                                Else
                                    klr = "amount to " & Trim(Conversion.Str(x))
                                End If
                                str = str & "<u>Conclusion:</u> The balance of pros and cons of this assumption " & klr & ". This result is not better than the balance of the selected assumption '" & HtmlText(ZusName(i1, Wahl(i1))) & "'. "
                                ' k becomes the index of the last alternative. For example, with 3
                                ' variants and variant 3 selected, k = 2. The trailing "<br>" is
                                ' then dropped only after the last alternative of the last
                                ' descriptor.
                                k = ZusZahl(i1)
                                If Wahl(i1) = ZusZahl(i1) Then k = k - 1
                                If i1 < DesZahl Or i2 < k Then str = str & "<br>" 'Sonderfall ausblenden
                            End If
                        Next i2
                        str = str & "<br><br>"
                        ' With exactly two variants, the wording refers to the single alternative.
                        If ZusZahl(i1) = 2 Then
                            str = str & "In summary, the alternative assumption is not more plausible than the selected assumption '"
                        Else
                            str = str & "In summary, none of the alternative assumptions is more plausible than the selected assumption '"
                        End If
                        str = str & HtmlText(ZusName(i1, Wahl(i1))) & "'. Thus, the selected assumption can be assessed as being consistent.<br>"
                    End If
                    str = str & "<br>"
                End If
            ElseIf ZusZahl(i1) > 1 And (ZWahl(i1) = 0 Or ForceFlag = False) Then
                'Generating report on inconsistent descriptors 
                p = p + 1
                ' IKL(p) equals i1 here, so this branch describes the same descriptor that the
                ' loop is visiting.
                str = str & "<br><b>Descriptor '" & HtmlText(DesName(IKL(p))) & "'</b><br>"
                'Datenbestand für Kommentar schreiben
                Flag = False
                For i2 = 1 To DesZahl
                    If Texte(i2, i1) <> "" Then Flag = True
                Next i2
                If Flag Then
                    str = str & "Concering descriptor '" & HtmlText(DesName(IKL(p))) & "' the following considerations are relevant:<br><br>"
                    For i2 = 1 To DesZahl
                        F4 = False
                        For i3 = 1 To ZusZahl(IKL(p))
                            If CIM(i2, Wahl(i2), IKL(p), i3) <> 0 Then F4 = True
                        Next i3
                        ' The test reads Texte(i2, i1) and the text comes from Texte(i2, IKL(p)).
                        ' These are the same cell, because IKL(p) = i1.
                        If Texte(i2, i1) <> "" Then
                            Knz = HtmlText(Texte(i2, IKL(p)))
                        Else
                            Knz = " - n.a. - "
                        End If
                        If F4 Then str = str & "<i>Influence of descriptor '" & HtmlText(DesName(i2)) & "': </i>" & Knz & "<br><br>"
                    Next i2
                End If
                'Kommentarteil schreiben
                str = str & "Concerning descriptor '" & HtmlText(DesName(IKL(p)))
                str = str & "' the assumption '" & HtmlText(ZusName(IKL(p), Wahl(IKL(p))))
                ' Fills the diagram buffers exactly as in the consistent branch: positives first,
                ' then negatives from slot i4 + 1.
                k = 0
                For i2 = 1 To DesZahl
                    If CIM(i2, Wahl(i2), IKL(p), Wahl(IKL(p))) > 0 Then
                        k = k + 1
                        G_Diag(k) = i2 'Diagramm wird vorbereitet
                        P_Diag(k) = 1
                        B_Diag(k) = CIM(i2, Wahl(i2), IKL(p), Wahl(IKL(p)))
                    End If
                Next i2
                i4 = k
                If k = 0 Then
                    str = str & "' is selected. None of the scenario's other elements supports this assumption. "
                Else
                    If k = 1 Then
                        str = str & "' is selected. This assumption is supported by:<br><ul>"
                    Else
                        str = str & "' is selected. This assumption is supported by the following scenario elements:<br><ul>"
                    End If
                    For i2 = 1 To DesZahl
                        Flg3 = CIM(i2, Wahl(i2), IKL(p), Wahl(IKL(p)))
                        If Flg3 > 0 Then str = str & "<li>" & HtmlText(DesName(i2)) & ": " & HtmlText(ZusName(i2, Wahl(i2))) & " (weight " & Conversion.Str(Flg3) & ")</li>"
                    Next i2
                    str = str & "</ul>"
                End If
                k = 0
                For i2 = 1 To DesZahl
                    If CIM(i2, Wahl(i2), IKL(p), Wahl(IKL(p))) < 0 Then
                        k = k + 1
                        G_Diag(i4 + k) = i2
                        P_Diag(i4 + k) = -1
                        B_Diag(i4 + k) = CIM(i2, Wahl(i2), IKL(p), Wahl(IKL(p)))
                    End If
                Next i2
                Z_Diag = i4 + k
                G_Diag(0) = IKL(p)
                If k = 0 Then
                    str = str & "None of the other scenario elements contradicts this assumption. "
                Else
                    If k = 1 Then
                        str = str & "However, the following scenario element contradicts this assumption:<br><ul>"
                    Else
                        str = str & "The following scenario elements contradict this assumption:<br><ul>"
                    End If
                    For i2 = 1 To DesZahl
                        Flg3 = CIM(i2, Wahl(i2), IKL(p), Wahl(IKL(p)))
                        If Flg3 < 0 Then
                            If Flg3 = Code99 Then
                                klr = " (block)"
                            Else
                                klr = " (weight " & Conversion.Str(Flg3) & ")"
                            End If
                            str = str & "<li>" & HtmlText(DesName(i2)) & ": " & HtmlText(ZusName(i2, Wahl(i2))) & klr & "</li>"
                        End If
                    Next i2
                    str = str & "</ul>"
                End If
                x = 0
                For i2 = 1 To DesZahl
                    x = x + CIM(i2, Wahl(i2), IKL(p), Wahl(IKL(p)))
                Next i2
                ' n is the score of the best alternative, FKZ2(p). The gap x - n is the
                ' consistency value computed in the first loop, before clamping.
                n = 0
                For i3 = 1 To DesZahl
                    n = n + CIM(i3, Wahl(i3), IKL(p), FKZ2(p))
                Next i3
                If x > 0 Then
                    Knz = "+"
                Else
                    Knz = ""
                End If
                ' A sum below the block threshold is reported as a block instead of a number.
                If x < Code99 + 1000000 Then
                    str = str & "In summary, the assumption is subject to a block. "
                Else
                    str = str & "In summary, the assumption shows the impact score " & Knz & Conversion.Str(x) & ". "
                End If
                If x < 0 Then str = str & "So, the arguments contradicting this assumption are predominant."
                str = str & "<br><br><br>"
                ' A figure is drawn under the same 1-to-10 entry rule as in the consistent branch.
                If (Z_Diag > 0 And Z_Diag < 11) Then
                    Fignr = Fignr + 1
                    B_Diag(0) = x
                    TabDiag(0)
                    str = str & T_Diag
                    str = str & "<b>Fig." & Conversion.Str(Fignr) & ":</b> Influences on the scenario element '" & HtmlText(DesName(IKL(p))) & ": " & HtmlText(ZusName(IKL(p), Wahl(IKL(p)))) & "'.<br><br><br>"
                End If
                str = str & "The balance of pro-s and con-s of the alternative assumption '" & HtmlText(ZusName(IKL(p), FKZ2(p)))
                If x > 0 Then
                    str = str & "' is more convincing. "
                Else
                    str = str & "' is more convincing. "
                End If
                ' k counts the supporting elements of the best alternative and i3 counts its
                ' contradicting ones. Together they choose singular, plural or "none" wording.
                k = 0
                For i2 = 1 To DesZahl
                    If CIM(i2, Wahl(i2), IKL(p), FKZ2(p)) > 0 Then k = k + 1
                Next i2
                If k = 0 Then
                    str = str & "In this case, there are no pro-s and "
                Else
                    If k = 1 Then
                        str = str & "In this case we see the pro:<br><ul>"
                    Else
                        str = str & "In this case we see the pro-s:<br><ul>"
                    End If
                    For i2 = 1 To DesZahl
                        Flg3 = CIM(i2, Wahl(i2), IKL(p), FKZ2(p))
                        If Flg3 > 0 Then str = str & "<li>" & HtmlText(DesName(i2)) & ": " & HtmlText(ZusName(i2, Wahl(i2))) & " (weight " & Conversion.Str(Flg3) & ")</li>"
                    Next i2
                    str = str & "</ul>"
                End If
                i3 = 0
                For i2 = 1 To DesZahl
                    If CIM(i2, Wahl(i2), IKL(p), FKZ2(p)) < 0 Then i3 = i3 + 1
                Next i2
                If i3 = 0 Then
                    str = str & "no con-s. "
                Else
                    If i3 = 1 Then
                        str = str & "and the con:<br><ul>"
                    Else
                        str = str & "and the con-s:<br><ul>"
                    End If
                    For i2 = 1 To DesZahl
                        Flg3 = CIM(i2, Wahl(i2), IKL(p), FKZ2(p))
                        If Flg3 < 0 Then str = str & "<li>" & HtmlText(DesName(i2)) & ": " & HtmlText(ZusName(i2, Wahl(i2))) & " (weight " & Conversion.Str(Flg3) & ")</li>"
                    Next i2
                    str = str & "</ul>"
                End If
                If k > 0 Or i3 > 0 Then str = str & ""
                If n > 0 Then
                    Knz = "+"
                Else
                    Knz = ""
                End If
                ' n is printed with the same "+" and leading-blank formatting as the selected
                ' score.
                str = str & "The impact score of the alternative assumption amounts to " & Knz & Conversion.Str(n) & ". This makes the alternative assumption more plausible than the scenario assumption '" & HtmlText(ZusName(IKL(p), Wahl(IKL(p)))) & "'. This scenario assumption is inconsistent, therefore.<br>"
                str = str & "<br>"
            End If
        Next i1
        'neu sortieren nach Rangfolge der Firmness
        For i1 = 1 To DesZahl
            ' IRang starts as the identity mapping, so it can record which descriptor ends up at
            ' each rank.
            IRang(i1) = i1
        Next i1
        ' Bubble sort into descending consistency value. ITR is permuted in place together with
        ' IRang, so afterwards ITR(r) belongs to descriptor IRang(r), not to descriptor r. Equal
        ' values are never swapped and keep descriptor order. For example, values 2, -1, 5 become
        ' 5, 2, -1 with IRang 3, 1, 2.
        Do
            F4 = False
            For i1 = 1 To DesZahl - 1
                If ITR(i1) < ITR(i1 + 1) Then
                    i2 = IRang(i1)
                    IRang(i1) = IRang(i1 + 1)
                    IRang(i1 + 1) = i2
                    i2 = ITR(i1)
                    ITR(i1) = ITR(i1 + 1)
                    ITR(i1 + 1) = i2
                    F4 = True
                End If
            Next i1
        Loop While F4
        str = str & "<br><b>Firmness of assumptions</b><br>In general the assumptions of a scenario are supported with unequal firmness. The degree of firmness can be expressed by the 'consistency value'. It measures the difference between the assumption's impact score and the impact score of the best alternative assumption. In the following list, the descriptors are ranked in order of descending firmness"
        ' Builds the note about skipped descriptors from Flag2 and FlagF, inserting "and" only
        ' when both apply.
        If Flag2 Or FlagF Then str = str & " ("
        If Flag2 Then str = str & "descriptors free from influence "
        If Flag2 And FlagF Then str = str & "and "
        If FlagF Then str = str & "forced descriptors "
        If Flag2 Or FlagF Then str = str & "are skipped)"
        str = str & ":<br><br><br><b>Tab. 2:</b> Firmness of descriptors<br><br>"
        str = str & "<table cellpadding=5><tr><td style='border-bottom:solid windowtext .5pt'>Descriptor</td><td style='border-bottom:solid windowtext .5pt'>Assumption</td><td style='border-bottom:solid windowtext .5pt'>Consistency value</td></tr>"
        ' k counts listed rows with value 0 (weak support). m tracks the lowest listed value; it
        ' starts at 0, so it never becomes positive.
        k = 0
        m = 0
        For i1 = 1 To DesZahl
            ' Tab. 2 lists only descriptors that have at least two variants, are not forced and
            ' are not free from influence. Each row is reached through the rank mapping.
            If ZusZahl(IRang(i1)) > 1 And (ZWahl(IRang(i1)) = 0 Or ForceFlag = False) And FKZ3(IRang(i1)) = False Then
                ' The clamped extremes are shown as "X" (Code99) and "-" (-Code99) instead of
                ' numbers.
                Knz = Conversion.Str(ITR(i1))
                If ITR(i1) = Code99 Then Knz = "X"
                If ITR(i1) = -Code99 Then Knz = "-"
                str = str & "<tr><td>" & HtmlText(DesName(IRang(i1))) & "</td><td>" & HtmlText(ZusName(IRang(i1), Wahl(IRang(i1)))) & "</td><td align='center'>" & Knz & "</td><tr>"
                If ITR(i1) = 0 Then k = k + 1
                If ITR(i1) < m Then m = ITR(i1)
            End If
        Next
        str = str & "<tr><td style='border-top:solid windowtext .5pt'></td><td style='border-top:solid windowtext .5pt'></td><td style='border-top:solid windowtext .5pt'></td><tr>"
        str = str & "</table><br>"
        If anz = 0 Then
            str = str & "<b>Conclusions:</b><br> The elements of the reported scenario constitute a perfect set of mutual supporting assumptions. The scenario can be assessed as beeing internal consistent, therefore. "
            If k = 1 Then
                str = str & "The support of the assumption of descriptor "
                For i1 = 1 To DesZahl
                    ' This uses the same filter as Tab. 2 plus a value of 0, so exactly the k weak
                    ' descriptors are named, in rank order.
                    If (ITR(i1) = 0 And (ZWahl(IRang(i1)) = 0 Or ForceFlag = False)) And ZusZahl(IRang(i1)) > 1 And FKZ3(IRang(i1)) = False Then
                        str = str & "'" & HtmlText(DesName(IRang(i1))) & "'"
                    End If
                Next i1
                str = str & " is pretty weak, however. Unexpected interferences in this descriptor might be able to destabilize the scenario."
            End If
            If k > 1 Then
                str = str & "The support of the assumptions of descriptors "
                i2 = 0
                For i1 = 1 To DesZahl
                    If (ITR(i1) = 0 And (ZWahl(IRang(i1)) = 0 Or ForceFlag = False)) And ZusZahl(IRang(i1)) > 1 And (FKZ3(IRang(i1)) = False) Then
                        i2 = i2 + 1
                        str = str & "'" & HtmlText(DesName(IRang(i1))) & "'"
                        ' Joins the k names the same way as the inconsistent list in the opening
                        ' text.
                        If i2 < k - 1 Then str = str & ", "
                        If i2 = k - 1 Then str = str & " and "
                    End If
                Next i1
                str = str & " is pretty weak, however. Unexpected interferences in these descriptors might be able to destabilize the scenario."
            End If
        Else
            str = str & "<b>Conclusions:</b><br> The scenario includes poorly backed assumptions. That is why the construction of the scenario must be described as internally inconsistent. "
            If anz = 1 Then
                str = str & "However, only one descriptor (" & HtmlText(DesName(IKL(1))) & ") is inconsistent"
                ' m = -1 means the lowest listed value is -1, so every inconsistency is by a
                ' margin of one. For example, values 3, 0, -1 give m = -1 and the report calls the
                ' inconsistency weak.
                If m = -1 Then str = str & " and moreover, the inconsistency is weak"
                str = str & ". On the condition that the inconsistent assumption (" & HtmlText(ZusName(IKL(1), Wahl(IKL(1)))) & ") is supported by an additional outside influence, the scenario might gain sufficient stability. "
            Else
                If m = -1 Then str = str & "However, the inconsistencies are weak. To make allowances for the inevitable uncertainty of the cross-impact judgments the scenario might come into consideration nevertheless."
            End If
        End If
        ' Closes the outer table opened at the start of the report.
        str = str & "</td></tr></table></html>"
        'the report is shown in the browser control of the form
        frmKomment.webKomment.DocumentText = str
    End Sub

    ''' <summary>
    ''' Escapes characters such as &lt;, &amp; and quotes with WebUtility.HtmlEncode, so names and
    ''' comment texts are shown as text and cannot alter the report's markup.
    ''' </summary>
    Private Function HtmlText(ByVal s As String) As String
        Return System.Net.WebUtility.HtmlEncode(s)
    End Function

End Module
