' Renders two HTML fragments from module-level data. TabDiag lays out up to ten numbered entries
' around a central entry as a fixed nine-column diagram and stores it in T_Diag. Tableau lays out
' a scenario-by-descriptor comparison table and stores it in T_Tableau. Both build their markup by
' string concatenation and only read shared arrays and flags such as NumberFlag, OptTabMerge,
' SGrad, SznZahl and DesZahl, so those must be filled before either routine runs. Names come from
' DesName and ZusName; Wahl chooses the option in the diagram and SzenTab chooses it per scenario
' in the table.
Partial Module Auswertung

    ''' <summary>
    ''' Builds the diagram in nine rows. Entries 7 and 9 sit in the top row and 3, 1 and 5 in the
    ''' third. Entry 0 spans the middle, 6, 2 and 4 sit below it, and 10 and 8 fill the bottom row,
    ''' with arrows pointing from each outer entry toward entry 0. A slot whose index is above
    ''' Z_Diag is replaced by blank cells of the same width, so every row keeps nine columns.
    ''' Entries 0 and 1 are drawn whatever Z_Diag is. The parameter Q is used solely as the first
    ''' argument of BookOfReasons_Link.
    ''' </summary>
    Public Sub TabDiag(Q As Integer)
        Dim Y, S As Integer
        Dim X, FZ As String
        Dim SZ(10) As String
        Dim NB As Boolean = False
        ' The first pass turns each B_Diag value 1..S into display text in SZ and sets NB if any
        ' of them equals Code99; NB later replaces the centre figure with "(Blocked)".
        S = Z_Diag
        FZ = ""
        For Y = 1 To S
            ' Trim strips the blank that Str puts before non-negative numbers, so 4 becomes "4"
            ' rather than " 4".
            SZ(Y) = Trim(Str(B_Diag(Y)))
            If B_Diag(Y) = Code99 Then ' iF no number is defined
                NB = True
                SZ(Y) = "X"
            End If
        Next
        Dim V1 As String
        S = Z_Diag
        ' Eight columns are 60 wide and the fifth is 120, the slot where entries 1 and 2 sit;
        ' every row below must add up to these nine columns through its colspans.
        X = "<font face='Arial'><table cellspacing='0' cellpadding='0' style='font-size: 8pt;'>"
        X = X & "<colgroup> <col width= 60 span=1> <col width= 60 span=1> <col width= 60 span=1> <col width= 60 span=1> <col width= 120 span=1> <col width= 60 span=1> <col width= 60 span=1> <col width= 60 span=1> <col width= 60 span=1> </colgroup>"


        ' Row 1: two blank columns, entry 7 across columns 3–4, a gap, entry 9 across columns 6–7,
        ' then two blanks.
        X = X & "<tr align=center><td>&nbsp;</td><td>&nbsp;</td>"
        If S < 7 Then
            X = X & "<td colspan=2></td>"
        Else
            ' With NumberFlag 0 or 2 the figure is written signed, so 3 gives "+3" and -2 gives
            ' "-2". With NumberFlag 1 it becomes a run of signs: 3 gives "+++", -2 gives "--" and
            ' 0 gives an empty string. Any other NumberFlag leaves FZ as set for the previously
            ' drawn entry. The same block repeats for each entry below.
            If B_Diag(7) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = "+" & SZ(7)
                If NumberFlag = 1 Then FZ = StrDup(B_Diag(7), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = SZ(7)
                If NumberFlag = 1 Then FZ = StrDup(-B_Diag(7), "-")
            End If
            X = X & "<td style='border:solid windowtext .5pt'"
            ' Fill colour priority: a positive P_Diag wins with '#B0E0E0', otherwise a Code99
            ' entry gets '#FF80FF', otherwise '#F0C0B0'. The colspan and the closing bracket of
            ' the opening tag are part of the same appended text.
            If P_Diag(7) > 0 Then
                X = X & " bgcolor='#B0E0E0' colspan=2>"
            Else
                If B_Diag(7) = Code99 Then
                    X = X & " bgcolor='#FF80FF' colspan=2>"
                Else
                    X = X & " bgcolor='#F0C0B0' colspan=2>"
                End If
            End If
            ' BookOfReasons_Link is called for entry 7 just before Link1 and Link2 wrap its text;
            ' of the outer entries only entry 7 is wrapped this way. Left(…, 99) caps each name at
            ' 99 characters.
            BookOfReasons_Link(Q, G_Diag(7))
            X = X & Link1 & Left(DesName(G_Diag(7)), 99) & ":<br><i>" & Left(ZusName(G_Diag(7), Wahl(G_Diag(7))), 99) & "</i><br>(" & FZ & ")" & Link2 & "</td>"
        End If
        X = X & "<td>&nbsp;</td>"
        If S < 9 Then
            X = X & "<td colspan=2></td>"
        Else
            If B_Diag(9) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = "+" & SZ(9)
                If NumberFlag = 1 Then FZ = StrDup(B_Diag(9), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = SZ(9)
                If NumberFlag = 1 Then FZ = StrDup(-B_Diag(9), "-")
            End If
            X = X & "<td style='border:solid windowtext .5pt'"
            If P_Diag(9) > 0 Then
                X = X & " bgcolor='#B0E0E0' colspan=2>"
            Else
                If B_Diag(9) = Code99 Then
                    X = X & " bgcolor='#FF80FF' colspan=2>"
                Else
                    X = X & " bgcolor='#F0C0B0' colspan=2>"
                End If
            End If
            X = X & Left(DesName(G_Diag(9)), 99) & ":<br><i>" & Left(ZusName(G_Diag(9), Wahl(G_Diag(9))), 99) & "</i><br>(" & FZ & ")</td>"
        End If
        X = X & "<td>&nbsp;</td><td>&nbsp;</td></tr>"
        ' Row 2 draws the connector lines. A 1.25pt right border on column 3 runs down the middle
        ' of entry 7's two-column cell, and one on column 6 runs down the middle of entry 9's.
        X = X & "<tr align=center><td>&nbsp;</td><td>&nbsp;</td>"
        If S < 7 Then
            X = X & "<td>&nbsp;</td>"
        Else
            X = X & "<td style='border-right:solid windowtext 1.25pt'>&nbsp;</td>"
        End If
        X = X & "<td>&nbsp;</td><td>&nbsp;</td>"
        If S < 9 Then
            X = X & "<td>&nbsp;</td>"
        Else
            X = X & "<td style='border-right:solid windowtext 1.25pt'>&nbsp;</td>"
        End If
        X = X & "<td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td></tr>"
        ' Row 3: entry 3 across columns 1–2, the connector under entry 7 in column 3, entry 1
        ' alone in the wide column 5, the connector under entry 9 in column 6, and entry 5 across
        ' columns 8–9. An absent two-column entry is replaced by two single blank cells.
        X = X & "<tr align=center>"
        If S < 3 Then
            X = X & "<td>&nbsp;</td><td>&nbsp;</td>"
        Else
            If B_Diag(3) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = "+" & SZ(3)
                If NumberFlag = 1 Then FZ = StrDup(B_Diag(3), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = SZ(3)
                If NumberFlag = 1 Then FZ = StrDup(-B_Diag(3), "-")
            End If
            X = X & "<td style='border:solid windowtext .5pt'"
            If P_Diag(3) > 0 Then
                X = X & " bgcolor='#B0E0E0' colspan=2>"
            Else
                If B_Diag(3) = Code99 Then
                    X = X & " bgcolor='#FF80FF' colspan=2>"
                Else
                    X = X & " bgcolor='#F0C0B0' colspan=2>"
                End If
            End If
            X = X & Left(DesName(G_Diag(3)), 99) & ":<br><i>" & Left(ZusName(G_Diag(3), Wahl(G_Diag(3))), 99) & "</i><br>(" & FZ & ")</td>"
        End If
        If S < 7 Then
            X = X & "<td>&nbsp;</td><td>&nbsp;</td>"
        Else
            X = X & "<td style='border-right:solid windowtext 1.25pt'>&nbsp;</td><td>&nbsp;</td>"
        End If
        ' Entry 1 has no Z_Diag check, so it is drawn even when S is 0. Its cell has no colspan
        ' because column 5 is its only column.
        X = X & "<td style='border:solid windowtext .5pt'"
        If P_Diag(1) > 0 Then
            X = X & " bgcolor='#B0E0E0'>"
        Else
            If B_Diag(1) = Code99 Then
                X = X & " bgcolor='#FF80FF'>"
            Else
                X = X & " bgcolor='#F0C0B0'>"
            End If
        End If
        If B_Diag(1) > 0 Then
            If NumberFlag = 0 Or NumberFlag = 2 Then FZ = "+" & SZ(1)
            If NumberFlag = 1 Then FZ = StrDup(B_Diag(1), "+")
        Else
            If NumberFlag = 0 Or NumberFlag = 2 Then FZ = SZ(1)
            If NumberFlag = 1 Then FZ = StrDup(-B_Diag(1), "-")
        End If
        X = X & Left(DesName(G_Diag(1)), 99) & ":<br><i>" & Left(ZusName(G_Diag(1), Wahl(G_Diag(1))), 99) & "</i><br>(" & FZ & ")</td>"
        If S < 9 Then
            X = X & "<td>&nbsp;</td><td>&nbsp;</td>"
        Else
            X = X & "<td style='border-right:solid windowtext 1.25pt'>&nbsp;</td><td>&nbsp;</td>"
        End If
        If S < 5 Then
            X = X & "<td>&nbsp;</td><td>&nbsp;</td>"
        Else
            If B_Diag(5) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = "+" & SZ(5)
                If NumberFlag = 1 Then FZ = StrDup(B_Diag(5), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = SZ(5)
                If NumberFlag = 1 Then FZ = StrDup(-B_Diag(5), "-")
            End If
            X = X & "<td style='border:solid windowtext .5pt'"
            If P_Diag(5) > 0 Then
                X = X & " bgcolor='#B0E0E0' colspan=2>"
            Else
                If B_Diag(5) = Code99 Then
                    X = X & " bgcolor='#FF80FF' colspan=2>"
                Else
                    X = X & " bgcolor='#F0C0B0' colspan=2>"
                End If
            End If
            X = X & Left(DesName(G_Diag(5)), 99) & ":<br><i>" & Left(ZusName(G_Diag(5), Wahl(G_Diag(5))), 99) & "</i><br>(" & FZ & ")</td>"
        End If
        X = X & "</tr>"


        ' Row 4 holds the downward arrows from the five upper entries; entry 1's arrow is always
        ' drawn and is top-aligned in column 5.
        X = X & "<tr align=center><td>&nbsp;</td>"
        If S < 3 Then
            X = X & "<td>&nbsp;</td>"
        Else
            X = X & "<td><img SRC='" & SystemPfad & "\arr_d.png'></td>"
        End If

        If S < 7 Then
            X = X & "<td colspan=2>&nbsp;</td>"
        Else
            X = X & "<td colspan=2><img SRC='" & SystemPfad & "\arr_d.png'></td>"
        End If
        X = X & "<td valign=top><img SRC='" & SystemPfad & "\arr_d.png'></td>"
        If S < 9 Then
            X = X & "<td colspan=2>&nbsp;</td>"
        Else
            X = X & "<td colspan=2><img SRC='" & SystemPfad & "\arr_d.png'></td>"
        End If
        If S < 5 Then
            X = X & "<td>&nbsp;</td>"
        Else
            X = X & "<td><img SRC='" & SystemPfad & "\arr_d.png'></td>"
        End If
        X = X & "<td>&nbsp;</td></tr>"

        ' Centre entry 0 spans columns 2–8 on a pale yellow fill. Its prefix is "+" only for
        ' positive values, since Str already carries the minus for negative ones: 5 gives "+5", -5
        ' gives "-5" and 0 gives "0".
        X = X & "<tr align=center><td>&nbsp;</td>"
        If B_Diag(0) > 0 Then
            FZ = "+"
        Else
            FZ = ""
        End If
        BookOfReasons_Link(Q, G_Diag(0))
        X = X & "<td style='border:solid windowtext .5pt' bgcolor='#FFFFD0' colspan=7>" & Link1 & Left(DesName(G_Diag(0)), 99) & ":<br><i>" & Left(ZusName(G_Diag(0), Wahl(G_Diag(0))), 99) & "</i>"
        ' V1 is built for every NumberFlag but appended only for 0 or 2, so with NumberFlag 1 the
        ' centre cell shows names only.
        If NB = True Then
            V1 = "(Blocked)" ' If no number is avalaible
        Else
            V1 = "(" & X_Report(41) & FZ & Trim(Str(B_Diag(0))) & ")"
        End If
        If NumberFlag = 0 Or NumberFlag = 2 Then X = X & "<br>" & V1
        X = X & Link2 & "</td><td>&nbsp;</td></tr>"
        ' Row 6 mirrors row 4, with upward arrows from entries 6, 10, 2, 8 and 4 below the centre.
        X = X & "<tr align=center><td>&nbsp;</td>"
        If S < 6 Then
            X = X & "<td>&nbsp;</td>"
        Else
            X = X & "<td><img SRC='" & SystemPfad & "\arr_u.png'></td>"
        End If
        If S < 10 Then
            X = X & "<td colspan=2>&nbsp;</td>"
        Else
            X = X & "<td colspan=2><img SRC='" & SystemPfad & "\arr_u.png'></td>"
        End If
        If S < 2 Then
            X = X & "<td>&nbsp;</td>"
        Else
            X = X & "<td><img SRC='" & SystemPfad & "\arr_u.png'></td>"
        End If
        If S < 8 Then
            X = X & "<td colspan=2>&nbsp;</td>"
        Else
            X = X & "<td colspan=2><img SRC='" & SystemPfad & "\arr_u.png'></td>"
        End If
        If S < 4 Then
            X = X & "<td>&nbsp;</td>"
        Else
            X = X & "<td><img SRC='" & SystemPfad & "\arr_u.png'></td>"
        End If
        X = X & "<td>&nbsp;</td></tr>"

        ' Row 7: entry 6 across columns 1–2, the connector above entry 10, entry 2 in column 5,
        ' the connector above entry 8, and entry 4 across columns 8–9. Entry 2's blank placeholder
        ' is a single cell because its slot is the single column 5.
        X = X & "<tr align=center>"
        If S < 6 Then
            X = X & "<td>&nbsp;</td><td>&nbsp;</td>"
        Else
            If B_Diag(6) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = "+" & SZ(6)
                If NumberFlag = 1 Then FZ = StrDup(B_Diag(6), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = SZ(6)
                If NumberFlag = 1 Then FZ = StrDup(-B_Diag(6), "-")
            End If
            X = X & "<td style='border:solid windowtext .5pt'"
            If P_Diag(6) > 0 Then
                X = X & " bgcolor='#B0E0E0' colspan=2>"
            Else
                If B_Diag(6) = Code99 Then
                    X = X & " bgcolor='#FF80FF' colspan=2>"
                Else
                    X = X & " bgcolor='#F0C0B0' colspan=2>"
                End If
            End If
            X = X & Left(DesName(G_Diag(6)), 99) & ":<br><i>" & Left(ZusName(G_Diag(6), Wahl(G_Diag(6))), 99) & "</i><br>(" & FZ & ")</td>"
        End If
        If S < 10 Then
            X = X & "<td>&nbsp;</td><td>&nbsp;</td>"
        Else
            X = X & "<td style='border-right:solid windowtext 1.25pt'>&nbsp;</td><td>&nbsp;</td>"
        End If
        If S < 2 Then
            X = X & "<td>&nbsp;</td>"
        Else
            If B_Diag(2) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = "+" & SZ(2)
                If NumberFlag = 1 Then FZ = StrDup(B_Diag(2), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = SZ(2)
                If NumberFlag = 1 Then FZ = StrDup(-B_Diag(2), "-")
            End If
            X = X & "<td style='border:solid windowtext .5pt'"
            If P_Diag(2) > 0 Then
                X = X & " bgcolor='#B0E0E0'>"
            Else
                If B_Diag(2) = Code99 Then
                    X = X & " bgcolor='#FF80FF'>"
                Else
                    X = X & " bgcolor='#F0C0B0'>"
                End If
            End If
            X = X & Left(DesName(G_Diag(2)), 99) & ":<br><i>" & Left(ZusName(G_Diag(2), Wahl(G_Diag(2))), 99) & "</i><br>(" & FZ & ")</td>"
        End If
        If S < 8 Then
            X = X & "<td>&nbsp;</td><td>&nbsp;</td>"
        Else
            X = X & "<td style='border-right:solid windowtext 1.25pt'>&nbsp;</td><td>&nbsp;</td>"
        End If
        If S < 4 Then
            X = X & "<td>&nbsp;</td><td>&nbsp;</td>"
        Else
            If B_Diag(4) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = "+" & SZ(4)
                If NumberFlag = 1 Then FZ = StrDup(B_Diag(4), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = SZ(4)
                If NumberFlag = 1 Then FZ = StrDup(-B_Diag(4), "-")
            End If
            X = X & "<td style='border:solid windowtext .5pt'"
            If P_Diag(4) > 0 Then
                X = X & " bgcolor='#B0E0E0' colspan=2>"
            Else
                If B_Diag(4) = Code99 Then
                    X = X & " bgcolor='#FF80FF' colspan=2>"
                Else
                    X = X & " bgcolor='#F0C0B0' colspan=2>"
                End If
            End If
            X = X & Left(DesName(G_Diag(4)), 99) & ":<br><i>" & Left(ZusName(G_Diag(4), Wahl(G_Diag(4))), 99) & "</i><br>(" & FZ & ")</td>"
        End If
        X = X & "</tr>"
        ' Row 8 carries the connector lines from entries 10 and 8 in the bottom row up toward
        ' their arrows.
        X = X & "<tr align=center><td>&nbsp;</td><td>&nbsp;</td>"
        If S < 10 Then
            X = X & "<td>&nbsp;</td>"
        Else
            X = X & "<td style='border-right:solid windowtext 1.25pt'>&nbsp;</td>"
        End If
        X = X & "<td>&nbsp;</td><td>&nbsp;</td>"
        If S < 8 Then
            X = X & "<td>&nbsp;</td>"
        Else
            X = X & "<td style='border-right:solid windowtext 1.25pt'>&nbsp;</td>"
        End If
        X = X & "<td>&nbsp;</td><td>&nbsp;</td><td>&nbsp;</td></tr>"
        ' Bottom row: entry 10 across columns 3–4 and entry 8 across columns 6–7, mirroring row 1.
        X = X & "<tr align=center><td>&nbsp;</td><td>&nbsp;</td>"
        If S < 10 Then
            X = X & "<td colspan=2></td>"
        Else
            If B_Diag(10) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = "+" & SZ(10)
                If NumberFlag = 1 Then FZ = StrDup(B_Diag(10), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = SZ(10)
                If NumberFlag = 1 Then FZ = StrDup(-B_Diag(10), "-")
            End If
            X = X & "<td style='border:solid windowtext .5pt'"
            If P_Diag(10) > 0 Then
                X = X & " bgcolor='#B0E0E0' colspan=2>"
            Else
                If B_Diag(10) = Code99 Then
                    X = X & " bgcolor='#FF80FF' colspan=2>"
                Else
                    X = X & " bgcolor='#F0C0B0' colspan=2>"
                End If
            End If
            X = X & Left(DesName(G_Diag(10)), 99) & ":<br><i>" & Left(ZusName(G_Diag(10), Wahl(G_Diag(10))), 99) & "</i><br>(" & FZ & ")</td>"
        End If
        X = X & "<td>&nbsp;</td>"
        If S < 8 Then
            X = X & "<td colspan=2></td>"
        Else
            If B_Diag(8) > 0 Then
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = "+" & SZ(8)
                If NumberFlag = 1 Then FZ = StrDup(B_Diag(8), "+")
            Else
                If NumberFlag = 0 Or NumberFlag = 2 Then FZ = SZ(8)
                If NumberFlag = 1 Then FZ = StrDup(-B_Diag(8), "-")
            End If
            X = X & "<td style='border:solid windowtext .5pt'"
            If P_Diag(8) > 0 Then
                X = X & " bgcolor='#B0E0E0' colspan=2>"
            Else
                If B_Diag(8) = Code99 Then
                    X = X & " bgcolor='#FF80FF' colspan=2>"
                Else
                    X = X & " bgcolor='#F0C0B0' colspan=2>"
                End If
            End If
            X = X & Left(DesName(G_Diag(8)), 99) & ":<br><i>" & Left(ZusName(G_Diag(8), Wahl(G_Diag(8))), 99) & "</i><br>(" & FZ & ")</td>"
        End If
        X = X & "<td>&nbsp;</td><td>&nbsp;</td></tr>"
        ' T_Diag receives the finished fragment, which has no html tags around it; the routine
        ' returns nothing itself.
        T_Diag = X & "</table></font>"
    End Sub

    ''' <summary>
    ''' Builds a comparison table with one column group per scenario: a title row, an index row,
    ''' then one row per descriptor showing the option SzenTab picks for that scenario. OptTabMerge
    ''' chooses between two layouts. One is bordered and merges neighbouring equal cells with
    ''' colspan; the other puts spacer cells between scenario columns. Column 0 of SzenTab serves as
    ''' the scenario's key into SznTitel and IdxS, while columns 1..DesZahl hold option numbers for
    ''' descriptor Index(Y).
    ''' </summary>
    Public Sub Tableau()
        Dim Y, Q, R As Integer
        Dim W, M, T As String
        Dim P As String
        T = Str(SGrad)
        ' OptTabMerge sets only the table's border attribute here; the other layout differences
        ' follow in each row.
        If OptTabMerge = True Then W = "1" Else W = "0"
        ' SGrad becomes the font size, with Str giving it a leading blank, e.g. " 8".
        M = "<html><font face='Arial'><table border=" & W & " cellpadding=3 style='font-size: " & T & "pt;'>"
        M = M & "<tr align='center' bgcolor='#C0C0C0'>"
        Q = 0
        If OptTabMerge = True Then
            ' Title run example with titles A, A, B: Q becomes 1 and R counts 2 matching entries
            ' before B, so one cell with colspan=2 is written. Q then moves to 2, and the next
            ' pass handles B with colspan=1, where the Q + R <= SznZahl test ends the run at the
            ' last scenario.
            While Q < SznZahl
                Q = Q + 1 ' Z?hlt alle Szenarien under 1
                R = 0 ' setzt Folgenummer r auf 0
                While SznTitel(SzenTab(Q, 0)) = SznTitel(SzenTab((Q + R), 0)) And Q + R <= SznZahl 'wenn Szenarioname gleich bleibt, r hochz?hlen
                    R = R + 1
                End While
                M = M & "<td bgcolor='#1F497D' colspan=" & Trim(Str(R)) & "><font color='#FFFFFF'>" & SznTitel(SzenTab(Q, 0)) & "</font></td>" ' Titel in Tabelle schreiben
                ' Q is set to the run's last scenario so that the increment at the top of the loop
                ' starts the next run.
                Q = Q + R - 1
            End While
        End If
        If OptTabMerge = False Then
            ' Without merging, each title gets its own cell and a white spacer follows every
            ' scenario but the last, giving 2*SznZahl-1 columns. The rows below add the same
            ' spacers so the columns line up.
            For Q = 1 To SznZahl
                M = M & "<td bgcolor='#1F497D'><font color='#FFFFFF'>" & SznTitel(SzenTab(Q, 0)) & "</font></td>"
                If Q < SznZahl Then M = M & "<td bgcolor='#FFFFFF'></td>"
            Next
        End If
        M = M & "</tr>"
        M = M & "<tr align='center' bgcolor='#C0C0C0'>"
        ' The index row is never merged, so in merge mode a title spanning several scenarios sits
        ' above one index cell per scenario.
        For Y = 1 To SznZahl
            M = M & "<td bgcolor='#000000'><font color='#FFFFFF'>" & X_TableauHeadrow & Str(SzenTab(Y, 0)) ' Index-Nr. schreiben
            If FlagIndex = True Then '  Wenn Index-Name soll dargestellt werden, write this here!
                For Q = 1 To AssCount
                    P = AssNameK(Q)
                    ' The position number is appended to the name only for entries with AssType 0,
                    ' and only when AssCount is above 1. For example, Q = 2 yields AssNameK(2)
                    ' followed by " 2".
                    If AssType(Q) = 0 And AssCount > 1 Then P = P & Str(Q)
                    M = M & "<br>" & P & ": " & Str(IdxS(Q, SzenTab(Y, 0))) & ""
                Next
            End If ' Index
            M = M & "</font></td>"
            If OptTabMerge = False And Y < SznZahl Then M = M & "<td bgcolor='#FFFFFF'>&nbsp;</td>"
        Next
        M = M & "</tr>"
        ' Merge mode: within descriptor row Y, consecutive scenarios with equal SzenTab(…, Y)
        ' option numbers share one cell whose colspan is the run length. For example, options 2,
        ' 2, 5 start with a cell covering two scenarios, and Q resumes at the third as in the
        ' title row.
        If OptTabMerge = True Then
            For Y = 1 To DesZahl
                M = M & "<tr align='center'>"
                Q = 0
                While Q < SznZahl
                    Q = Q + 1 ' Z?hlt alle Szenarien under 1
                    R = 0 ' setzt Folgenummer r auf 0
                    While SzenTab(Q, Y) = SzenTab((Q + R), Y)
                        R = R + 1
                    End While
                    M = M & "<td bgcolor='#" & ZusColor(Index(Y), SzenTab(Q, Y)) & "' colspan=" & Trim(Str(R)) & ">" & DesName(Index(Y)) & ":<br>" & ZusName(Index(Y), SzenTab(Q, Y)) & "</td>" ' Titel in Tabelle schreiben, lange Versionen ggf. mit Linebreak 
                    Q = Q + R - 1
                End While
                M = M & "</tr>"
            Next
        End If
        If OptTabMerge = False Then
            ' Separated mode: every scenario gets its own bordered cell coloured by ZusColor for
            ' the descriptor and chosen option, and a blank spacer follows each scenario except
            ' the last, matching the header rows.
            For Y = 1 To DesZahl
                M = M & "<tr align='center'>"
                For Q = 1 To SznZahl
                    M = M & "<td style='border:solid windowtext .5pt' bgcolor='#" & ZusColor(Index(Y), SzenTab(Q, Y)) & "'>" & DesName(Index(Y)) & ":<br>" & ZusName(Index(Y), SzenTab(Q, Y)) & "</td>"
                    If Q < SznZahl Then M = M & "<td>&nbsp;</td>"
                Next
                M = M & "</tr>"
            Next
        End If
        M = M & "</table></font></html>"
        ' T_Tableau receives the complete document, including the html tags that TabDiag's
        ' fragment lacks.
        T_Tableau = M
    End Sub
End Module
