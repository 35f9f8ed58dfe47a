Module Bearbeiten
    ''' <summary>
    ''' Fills frmEdit.grdEdit with the full matrix: rows 0 and 1 hold the short names of blocks and
    ''' states, then each block has a heading row followed by one row per state, and the columns
    ''' follow the same block order with a separator column between blocks. DatFlag True shows CIM
    ''' in the style chosen by NumberFlag, False shows ErgDat results. Cells of empty sectors (with
    ''' OptLeersektor) and of diagonal sectors (with Diag = 0) are not written. Example with blocks
    ''' of 2 and 3 states: 5 + 2 + 2 = 9 rows and 5 + 2 = 7 columns.
    ''' </summary>
    Public Sub GenCI(ByVal DatFlag As Boolean)
        Dim I As Integer, J As Integer, K As Integer, L As Integer, Größe As Integer
        Dim M As Integer = 1, N As Integer, O As Integer, P As Integer, Q As Integer, R As Integer
        Dim S As Boolean, T As String, U As Single, X(,) As Boolean

        'min-max-Wert bestimmen, größte Matrix
        For I = 1 To DesZahl
            ' M ends as the largest absolute value in CIM outside Code99 cells; it starts at 1 and
            ' only grows, so it is at least 1 when the NumberFlag 2 colour scale divides by it.
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    For L = 1 To ZusZahl(K)
                        Größe = Math.Abs(CIM(I, J, K, L))              'Absolutbetrag
                        If Größe > M And CIM(I, J, K, L) <> Code99 Then M = Größe
                    Next L
                Next K
            Next J
        Next I

        'Zeilen und Spalten der Matrix anlegen
        With frmEdit.grdEdit
            ' SGrad sets the point size; ResetScW puts it back to 9.
            .Font = New Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, 0)
            ' N first counts all states of all blocks; further down it is reused as a colour
            ' channel.
            N = 0
            For I = 1 To DesZahl
                N = N + ZusZahl(I)
            Next I
            ' Two header rows, then per block one heading row plus its state rows.
            .RowCount = N + DesZahl + 2                 '2 Grundzeilen
            ' Column 0 carries the row labels, then N state columns and DesZahl - 1 separators: 1
            ' + N + DesZahl - 1 = N + DesZahl.
            .ColumnCount = N + DesZahl
            ' The two header rows and the label column are read-only and silver; heading rows and
            ' separator columns are made read-only below as well, so only state cells can be
            ' edited.
            .Rows(0).ReadOnly = True
            .Rows(1).ReadOnly = True
            .Columns(0).ReadOnly = True
            .Rows(0).DefaultCellStyle.BackColor = Color.Silver
            .Rows(1).DefaultCellStyle.BackColor = Color.Silver
            .Columns(0).DefaultCellStyle.BackColor = Color.Silver
            'Leereinträge in den Überschriftszeilen für Haupt- und Zusatzdeskriptoren
            'Zustände der Haupt- und Zusatzdeskriptoren werden eingetragen
            J = 1
            ' J is the first column of the current block; its heading row is J + 1 and, after the
            ' step, the separator that follows it is column J - 1. With ZusZahl = 2 and 3: heading
            ' rows 2 and 5, separator column 3.
            For I = 1 To DesZahl
                .Rows(J + 1).ReadOnly = True                                            'Hauptdeskriptornamen sichtbar machen
                .Rows(J + 1).DefaultCellStyle.BackColor = Color.White
                ' The label cell of the heading row stays silver while the rest of the row is
                ' white.
                frmEdit.grdEdit(0, J + 1).Style.BackColor = Color.Silver                'und FarbInfo übertragen
                J = J + ZusZahl(I) + 1
                If I < DesZahl Then
                    .Columns(J - 1).ReadOnly = True                                     'Leerzeilen sichtbar machen
                    .Columns(J - 1).DefaultCellStyle.BackColor = Color.White
                End If
            Next I

            'Diagonale (Normalfall)
            If Diag = 0 Then
                ' With Diag = 0 each block's own sector is locked. For state k of a block starting
                ' at column L, the column is L + k - 1 and the row L + k + 1, so the row is the
                ' column plus 2: block 1's first state is column 1, row 3.
                L = 1
                For I = 1 To DesZahl
                    For J = 1 To ZusZahl(I)
                        For K = 1 To ZusZahl(I)                                         '29.10.02
                            frmEdit.grdEdit(L + J - 1, L + K + 1).ReadOnly = True
                            frmEdit.grdEdit(L + J - 1, L + K + 1).Style.BackColor = Color.White
                        Next K
                    Next J
                    L = L + ZusZahl(I) + 1
                Next I
            End If

            'alle Spalten, außer der ersten zentriert ausrichten   (28.5.2013)
            For I = 1 To .ColumnCount - 1
                ' Column 0 keeps its default alignment for the row labels; cell values are
                ' centred.
                .Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            Next I

            'Überschriften und Zeilennummern in die Felder eintragen
            J = 1
            ' Row labels in column 0: heading rows get DesName with a colon, state rows ZusName
            ' after three spaces; the title width at the end allows for those three characters.
            For I = 1 To DesZahl
                J = J + 1
                frmEdit.grdEdit(0, J).Value = DesName(I) + ":"
                For K = 1 To ZusZahl(I)
                    J = J + 1
                    frmEdit.grdEdit(0, J).Value = "   " + ZusName(I, K)
                Next K
            Next I
            ' Column headers: row 0 repeats DesNameK over every state column of the block and row
            ' 1 gives ZusNameK; J skips one extra column after every block but the last, the
            ' separator.
            J = 0
            For I = 1 To DesZahl
                For K = 1 To ZusZahl(I)
                    J = J + 1
                    frmEdit.grdEdit(J, 0).Value = DesNameK(I)
                    frmEdit.grdEdit(J, 1).Value = ZusNameK(I, K)
                Next K
                If I < DesZahl Then J = J + 1
            Next I

            'Zeileninhalte der Matrix eintragen
            ReDim X(DesZahl, DesZahl)
            For I = 1 To DesZahl
                For J = 1 To DesZahl
                    S = True
                    For K = 1 To ZusZahl(I)
                        For L = 1 To ZusZahl(J)
                            If CIM(I, K, J, L) <> 0 Then S = False
                        Next L
                    Next K
                    If OptLeersektor And S Then X(I, J) = False Else X(I, J) = True         '28.1.19
                Next J
            Next I

            If CIMFlag Then
                ' R walks the rows and Q the columns, each stepping once for a heading row or
                ' separator column and once per state, so (Q, R) is the cell of CIM(I, J, K, L). Q
                ' starts at -1 so the first block's step lands on the label column 0 and its first
                ' state on column 1.
                R = 1
                For I = 1 To DesZahl
                    R = R + 1
                    For J = 1 To ZusZahl(I)
                        R = R + 1
                        Q = -1
                        For K = 1 To DesZahl
                            Q = Q + 1
                            For L = 1 To ZusZahl(K)
                                Q = Q + 1
                                ' Diagonal sectors get values only when Diag = 1, in line with the
                                ' cells locked above for Diag = 0.
                                If ((I <> K Or Diag = 1) And X(I, K)) Then
                                    'DatFlag = true:Werte aus einer CI-Datei, DatFlag = false: Werte aus ErgDat-Matrix
                                    If DatFlag Then
                                        ' NumberFlag 0 writes the value with Str, which puts a
                                        ' space before non-negative numbers, and Code99 as " X";
                                        ' for NumberFlag 1 and 2 the text starts empty and is set
                                        ' below.
                                        If NumberFlag = 0 Then                          '16.02.16
                                            T = Str(CIM(I, J, K, L))
                                            If CIM(I, J, K, L) = Code99 Then T = " X"
                                        Else
                                            T = ""
                                        End If
                                        ' NumberFlag 1 shows the magnitude as repeated signs,
                                        ' green for positive and red for negative: 2 becomes "++",
                                        ' -3 becomes "---", 0 stays empty. Zellwert turns these
                                        ' strings back into numbers.
                                        If NumberFlag = 1 And CIM(I, J, K, L) > 0 Then
                                            frmEdit.grdEdit(Q, R).Style.ForeColor = Color.Green
                                            T = StrDup(Math.Abs(CIM(I, J, K, L)), "+")
                                        End If
                                        If NumberFlag = 1 And CIM(I, J, K, L) < 0 Then
                                            frmEdit.grdEdit(Q, R).Style.ForeColor = Color.Red
                                            If CIM(I, J, K, L) = Code99 Then T = "X" Else T = StrDup(Math.Abs(CIM(I, J, K, L)), "-")
                                        End If
                                        If NumberFlag = 2 And CIM(I, J, K, L) <> Code99 Then     '16.02.16
                                            ' NumberFlag 2 shades the cell instead of writing
                                            ' text. U = 1.9 * value / M lies between -1.9 and 1.9
                                            ' because |value| <= M, which keeps each channel
                                            ' within 0 to 255. Example with M = 3: value 3 gives U
                                            ' = 1.9 and colour (116, 163, 27), value -3 gives
                                            ' (251, 108, 0); a 0 is drawn light grey instead.
                                            U = 1.9 * CIM(I, J, K, L) / M
                                            If U > 0 Then
                                                P = Int(255 - 73 * U)                   'Rot
                                                O = Int(255 - 48 * U)                   'Grün
                                                N = Int(255 - 120 * U)                  'Blau
                                            Else
                                                P = Int(255 + 2 * U)                    'Rot
                                                O = Int(255 + 77 * U)                   'Grün
                                                N = Int(255 + 134 * U)                  'Blau
                                            End If
                                            T = ""
                                            If CIM(I, J, K, L) = 0 Then
                                                frmEdit.grdEdit(Q, R).Style.BackColor = Color.LightGray
                                            Else
                                                frmEdit.grdEdit(Q, R).Style.BackColor = Color.FromArgb(P, O, N)
                                            End If
                                        End If
                                        ' Code99 under NumberFlag 2 bypasses the scale (it is left
                                        ' out of M) and shows as a white X on black.
                                        If NumberFlag = 2 And CIM(I, J, K, L) = Code99 Then      '16.02.16
                                            T = "X"
                                            frmEdit.grdEdit(Q, R).Style.BackColor = Color.Black
                                            frmEdit.grdEdit(Q, R).Style.ForeColor = Color.White
                                        End If
                                        frmEdit.grdEdit(Q, R).Value = T
                                    Else
                                        ' Result view from ErgDat: rows whose AFlag is off show
                                        ' "-"; with ProfilAnaType 1 the values -1, 0 and 1 appear
                                        ' as "[-]", empty and "[+]", otherwise the number is
                                        ' written.
                                        If AFlag(I, J) Then
                                            If ProfilAnaType = 1 Then
                                                If ErgDat(I, J, K, L) = 0 Then frmEdit.grdEdit(Q, R).Value = ""               'Symbolanzeige statt Werte
                                                If ErgDat(I, J, K, L) = -1 Then frmEdit.grdEdit(Q, R).Value = "[-]"
                                                If ErgDat(I, J, K, L) = 1 Then frmEdit.grdEdit(Q, R).Value = "[+]"
                                            Else
                                                frmEdit.grdEdit(Q, R).Value = Str(ErgDat(I, J, K, L))
                                            End If
                                        Else
                                            frmEdit.grdEdit(Q, R).Value = "-"
                                        End If
                                    End If
                                End If '<- If ((I <> K ...
                            Next L
                        Next K
                    Next J
                Next I
            End If

            ' Freezing column 0 and rows 0 and 1 keeps the labels and headers in view while
            ' scrolling.
            .Columns(0).Frozen = True                              'Überschriftszeilen und -spalten einfrieren
            .Rows(0).Frozen = True
            .Rows(1).Frozen = True

            ' Moving the current cell to the title corner and deselecting it leaves no cell
            ' highlighted after the grid is built.
            frmEdit.grdEdit.CurrentCell = frmEdit.grdEdit(0, 0)
            .CurrentCell.Selected = False

            'Leereinträge verstecken     1406.93
            If OptLeerspalte And DatFlag Then
                ' Hides the columns of each block whose incoming cells, CIM(K, L, I, J) over all
                ' rows, are all 0, along with the separator after it; the last block has no
                ' separator. R steps through the columns the same way Q did above. Only done for
                ' CIM data.
                R = 0
                For I = 1 To DesZahl
                    S = True
                    For J = 1 To ZusZahl(I)
                        For K = 1 To DesZahl
                            For L = 1 To ZusZahl(K)
                                If CIM(K, L, I, J) <> 0 Then S = False
                            Next L
                        Next K
                    Next J
                    For J = 1 To ZusZahl(I)
                        R = R + 1
                        If S Then .Columns(R).Visible = False
                    Next J
                    R = R + 1
                    If S And I < DesZahl Then .Columns(R).Visible = False
                Next I
            End If

            'Projektname in Fensterbeschriftung übertragen
            T = CIMDateiName
            ' The title corner shows CIMDateiName cut to fit column 0: Größe is the longest row
            ' label, with 3 added for the indent of state names, and at least 6.
            Größe = 0
            For I = 1 To DesZahl
                If Len(DesName(I)) > Größe Then Größe = Len(DesName(I))
                For J = 1 To ZusZahl(I)
                    If Len(ZusName(I, J)) + 3 > Größe Then Größe = Len(ZusName(I, J)) + 3
                Next J
            Next I
            If Größe < 6 Then Größe = 6
            ' Names longer than Größe - 2 keep Größe - 5 characters plus "...": with Größe = 12, a
            ' 20-character name becomes 7 characters and "...", 10 in all.
            If Len(T) > Größe - 2 Then T = Mid(T, 1, Größe - 5) + "..."
            frmEdit.grdEdit(0, 0).Style.BackColor = Color.Navy
            frmEdit.grdEdit(0, 0).Style.ForeColor = Color.White
            frmEdit.grdEdit(0, 0).Value = T
        End With                   '<- With frmEdit.grdEdit
    End Sub

    ''' <summary>
    ''' Reads a matrix cell as GenCI writes it: a number, "X" for Code99, or a run of "+" or "-"
    ''' signs (NumberFlag 1). An empty cell is 0.
    ''' </summary>
    Public Function Zellwert(ByVal Wert As Object) As Integer
        ' If(Wert, "") turns an empty cell (Nothing) into an empty string, and Trim removes the
        ' space Str puts in front, so " X" and " 3" are read as "X" and "3"; a lower-case "x" is
        ' accepted as well.
        Dim T As String = Trim(CStr(If(Wert, "")))
        If UCase(T) = "X" Then Return Code99
        ' Text made only of "+" gives its length and text made only of "-" gives minus its length:
        ' "+++" is 3, "--" is -2. A lone "-" is handled here, before Val, which would read it as
        ' 0.
        If T <> "" And T.Trim("+"c) = "" Then Return Len(T)
        If T <> "" And T.Trim("-"c) = "" Then Return -Len(T)
        ' Val reads the leading number and ignores the rest; an empty text gives 0, matching the
        ' empty cell GenCI writes for 0 under NumberFlag 1.
        Return Val(T)
    End Function

    ''' <summary>
    ''' The print dialog for Dokument with the page settings Seite: OK prints, and an error shows
    ''' its message.
    ''' </summary>
    Public Sub Drucken(Dokument As Printing.PrintDocument, Seite As Printing.PageSettings)
        Try
            Dim Drucker As New PrintDialog
            ' Seite is applied before the dialog takes the document; the printer chosen in the
            ' dialog is copied to the document only after OK, and Cancel prints nothing.
            Dokument.DefaultPageSettings = Seite
            Drucker.Document = Dokument
            If Drucker.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                Dokument.PrinterSettings = Drucker.PrinterSettings
                Dokument.Print()
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, "Printer Error")
        End Try
    End Sub

    ''' <summary>
    ''' With an impact matrix the analysis menus are on and mnuZufall is off (the structure editor
    ''' closed with a matrix, the matrix editor's Accept).
    ''' </summary>
    Public Sub MatrixMenues()
        frmMain.mnuDzlSpeichern.Enabled = True
        frmMain.mnuProjectInfo.Enabled = True
        frmMain.mnuFaktor.Enabled = True
        frmMain.mnuTransponieren.Enabled = True
        frmMain.mnuCiStandard.Enabled = True
        ' mnuZufall is the only item switched off here; ResetScW disables each of these items
        ' again.
        frmMain.mnuZufall.Enabled = False
        frmMain.mnuZusBest.Enabled = True
        frmMain.mnuKonsStat.Enabled = True
        frmMain.mnuCiEinzel.Enabled = True
        frmMain.mnuCiStatAtt.Enabled = True
        frmMain.mnuSystemGrid.Enabled = True
        frmMain.mnuProfilAnaP.Enabled = True
        frmMain.mnuDesPower.Enabled = True
        frmMain.mnuEinflAna.Enabled = True
    End Sub

    ''' <summary>
    ''' X_Quota text of the sector from Quelle to Ziel: no data and no text, one of them, or both.
    ''' </summary>
    Public Function Quote(ByVal Quelle As Integer, ByVal Ziel As Integer) As String
        Dim a, b As Integer
        Dim Daten As Boolean = False
        ' Daten turns True for any non-zero cell of the sector, Code99 included.
        For a = 1 To ZusZahl(Quelle)
            For b = 1 To ZusZahl(Ziel)
                If CIM(Quelle, a, Ziel, b) <> 0 Then Daten = True
            Next b
        Next a
        ' Both data and text give X_Quota3, exactly one of them X_Quota2, neither X_Quota1; the
        ' test for both has to come first because the next test holds for it too.
        If Daten And Texte(Quelle, Ziel) <> "" Then Return X_Quota3
        If Daten Or Texte(Quelle, Ziel) <> "" Then Return X_Quota2
        Return X_Quota1
    End Function

    ''' <summary>
    ''' Draws the matrix in the page area x1..x2, y1..y2: a title, column headers, row labels, cell
    ''' texts, frames and grid lines, and with FlagIndex a table of ZusAss values on the right. It
    ''' works on local copies (Code1 and the arrays ending in 1), so hiding empty column blocks
    ''' leaves the shared data unchanged. The point size W is found by measuring at 10 pt and
    ''' scaling by the smaller of a height and a width ratio, at most 12, after which every measure
    ''' is taken again in bold at W.
    ''' </summary>
    Public Sub CIMDruck(ByVal g As Graphics, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Dim Stift As New Pen(Color.Black), Schrift As Font, S As Boolean, X As String
        Dim I As Integer, J As Integer, K As Integer, L As Integer, M As Integer, N As Integer
        Dim Q As Single, R As Single, S1 As Single, S2 As Single, T1 As Single, T2 As Single, U1 As Single, U2 As Single, W As Single, PosX As Single, PosY As Single
        ' The copies reserve state indices up to 9 per block.
        Dim ZusAnz1(DesZahl) As Integer, DesName1(DesZahl) As String, DesNameK1(DesZahl) As String, ZusName1(DesZahl, 9) As String, ZusNameK1(DesZahl, 9) As String
        Dim Code1(DesZahl, 9, DesZahl, 9) As Integer, DesSort(DesZahl) As Integer, EndIndex As Integer, Sektor(,) As Boolean

        'Variablen zuweisen
        EndIndex = DesZahl
        'Zusätzliche Variablen erzeugen, um Originalwerte zu sichern
        For I = 1 To DesZahl
            ZusAnz1(I) = ZusZahl(I)
        Next I
        For I = 1 To DesZahl
            DesName1(I) = DesName(I)                            '18.10.2015
            DesNameK1(I) = DesNameK(I)
            For J = 1 To ZusZahl(I)
                ZusName1(I, J) = ZusName(I, J)                    '18.10.2015
                ZusNameK1(I, J) = ZusNameK(I, J)
            Next J
        Next I
        For I = 1 To DesZahl
            DesSort(I) = I
        Next I
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    For L = 1 To ZusZahl(K)
                        ' Which data is printed depends on frmEdit.cmdAuf: visible means CIM,
                        ' hidden means the ErgDat results; Standard2 makes it visible.
                        If frmEdit.cmdAuf.Visible Then
                            Code1(I, J, K, L) = CIM(I, J, K, L)
                        Else
                            Code1(I, J, K, L) = ErgDat(I, J, K, L)
                        End If
                    Next L
                Next K
            Next J
        Next I

        'Nulldesktiptoren löschen
        If OptLeerspalte Then
            ' Removes column blocks whose cells are 0 in every row. J runs from DesZahl down, so
            ' when a block goes only higher, already checked blocks move left and J still names
            ' original data. Rows are not compacted: row loops keep using DesZahl and ZusZahl.
            For I = 1 To DesZahl
                J = DesZahl + 1 - I
                S = True
                For K = 1 To ZusZahl(J)
                    For L = 1 To DesZahl
                        For M = 1 To ZusZahl(L)
                            If Code1(L, M, J, K) <> 0 Then S = False
                        Next M
                    Next L
                Next K
                If S Then
                    If J < EndIndex Then        'Platz machen
                        For N = J To EndIndex - 1
                            For K = 1 To ZusAnz1(N + 1)
                                For L = 1 To DesZahl
                                    For M = 1 To ZusZahl(L)
                                        Code1(L, M, N, K) = Code1(L, M, N + 1, K)
                                    Next M
                                Next L
                            Next K
                            DesName1(N) = DesName1(N + 1)
                            DesNameK1(N) = DesNameK1(N + 1)
                            ZusAnz1(N) = ZusAnz1(N + 1)
                            For K = 1 To ZusAnz1(N)
                                ZusName1(N, K) = ZusName1(N + 1, K)
                                ZusNameK1(N, K) = ZusNameK1(N + 1, K)
                            Next K
                        Next N
                    End If                      'Sortierindex nachrücken
                    ' DesSort(K) keeps the original number of printed column block K, which the
                    ' diagonal tests below compare with I. Example: three blocks with block 2
                    ' empty: EndIndex becomes 2 and DesSort starts 1, 3.
                    For K = J To EndIndex - 1
                        DesSort(K) = DesSort(K + 1)
                    Next K
                    EndIndex = EndIndex - 1
                End If
            Next I
        End If

        'Schriftgrad so einstellen, dass Desktiptorenblöcke auf eine Seite passen
        Q = EndIndex
        ' Q becomes the number of kept blocks plus all their states.
        For I = 1 To EndIndex
            Q = Q + ZusAnz1(I)
        Next I
        Schrift = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point, 0)

        ' T1 is the tallest label and T2 the widest row label including the five-space indent,
        ' both at 10 pt.
        T1 = 0                                'ZeilenHöhe
        For I = 1 To DesZahl
            If T1 < g.MeasureString(DesName(I), Schrift).Height Then T1 = g.MeasureString(DesName(I), Schrift).Height
            For J = 1 To ZusZahl(I)
                If T1 < g.MeasureString(ZusName(I, J), Schrift).Height Then T1 = g.MeasureString(ZusName(I, J), Schrift).Height
            Next J
        Next I
        ' Height candidate: the point size at which Q + 2 lines of height T1 fill y2 - y1, as text
        ' height grows in step with point size. Example: y2 - y1 = 1000, T1 = 16 and Q = 23 give W
        ' = 25, later capped at 12.
        W = 10 * (y2 - y1) / T1 / (Q + 2)

        T2 = 0                                'Breite der Zeilenbeschriftung
        For I = 1 To DesZahl
            If T2 < g.MeasureString(DesName(I), Schrift).Width Then T2 = g.MeasureString(DesName(I), Schrift).Width
            For J = 1 To ZusZahl(I)
                If T2 < g.MeasureString("     " + ZusName(I, J), Schrift).Width Then T2 = g.MeasureString("     " + ZusName(I, J), Schrift).Width
            Next J
        Next I

        U1 = 0                                'SpaltenBreite
        For I = 1 To EndIndex
            ' A block's short name is centred over all its state columns, so each column needs
            ' only its share of that width; state short names need their full width, minus the 0.2
            ' added back below.
            If U1 < g.MeasureString(DesNameK1(I), Schrift).Width / ZusAnz1(I) Then U1 = g.MeasureString(DesNameK1(I), Schrift).Width / ZusAnz1(I)
            For J = 1 To ZusAnz1(I)
                If U1 < g.MeasureString(ZusNameK1(I, J), Schrift).Width - 2 / 10 Then U1 = g.MeasureString(ZusNameK1(I, J), Schrift).Width - 2 / 10
            Next J
        Next I

        ' Each column must also hold the widest cell text in the active NumberFlag style; Code99
        ' text is not measured under NumberFlag 0 and 2.
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To EndIndex
                    For L = 1 To ZusAnz1(K)
                        If (NumberFlag = 0 Or NumberFlag = 2) And Code1(I, J, K, L) <> Code99 Then            '16.02.16; 3.12.18
                            If U1 < g.MeasureString(Trim(Str(Code1(I, J, K, L))), Schrift).Width Then U1 = g.MeasureString(Trim(Str(Code1(I, J, K, L))), Schrift).Width
                        End If
                        If NumberFlag = 1 Then
                            If Code1(I, J, K, L) > 0 Then
                                If U1 < g.MeasureString(StrDup(Math.Abs(Code1(I, J, K, L)), "+"), Schrift).Width Then U1 = g.MeasureString(StrDup(Math.Abs(Code1(I, J, K, L)), "+"), Schrift).Width
                            Else
                                If U1 < g.MeasureString(StrDup(Math.Abs(Code1(I, J, K, L)), "-"), Schrift).Width And Code1(I, J, K, L) <> Code99 Then U1 = g.MeasureString(StrDup(Math.Abs(Code1(I, J, K, L)), "-"), Schrift).Width        '22.08.17
                            End If
                        End If
                    Next L
                Next K
            Next J
        Next I

        U2 = 0
        ' U2 is the width of the index columns, set only with FlagIndex.
        If FlagIndex Then
            For I = 1 To AssCount
                If U2 < g.MeasureString(AssNameK(I), Schrift).Width Then U2 = g.MeasureString(AssNameK(I), Schrift).Width      '3.1.2016
            Next I
        End If

        ' 0.2 of margin on both column widths.
        U1 = U1 + 2 / 10
        U2 = U2 + 2 / 10

        'DruckFaktor (Q) bestimmen   (Faktoren zur Umrechnung der Breite von Pixel in mm)
        If FlagIndex Then
            ' Width candidate: scale 10 pt so that row labels, every kept state column, a gap of
            ' T1 between blocks and the index columns fill x2 - x1; Q - EndIndex is the number of
            ' kept states. The smaller candidate wins.
            Q = 10 * (x2 - x1) / (T2 + (Q - EndIndex) * U1 + AssCount * U2 + (DesZahl - 1) * T1)
        Else
            Q = 10 * (x2 - x1) / (T2 + (Q - EndIndex) * U1 + (DesZahl - 1) * T1)
        End If
        If Q < W Then W = Q
        If W > 12 Then W = 12
        ' All sizes are measured again below with the bold font of size W, because the first pass
        ' was at 10 pt.
        Schrift = New Font("Arial", W, FontStyle.Bold, GraphicsUnit.Point, 0)

        'Zeilenhöhe (T1) und Spaltenbreite (U1) bestimmen
        T1 = 0
        For I = 1 To EndIndex
            If T1 < g.MeasureString(DesName(I), Schrift).Height Then T1 = g.MeasureString(DesName(I), Schrift).Height
            For J = 1 To ZusZahl(I)
                If T1 < g.MeasureString(ZusName(I, J), Schrift).Height Then T1 = g.MeasureString(ZusName(I, J), Schrift).Height
            Next J
        Next I
        T2 = 0
        For I = 1 To DesZahl
            If T2 < g.MeasureString(DesName(I), Schrift).Width Then T2 = g.MeasureString(DesName(I), Schrift).Width
            For J = 1 To ZusZahl(I)
                If T2 < g.MeasureString("     " + ZusName(I, J), Schrift).Width Then T2 = g.MeasureString("     " + ZusName(I, J), Schrift).Width
            Next J
        Next I
        U1 = 0
        For I = 1 To EndIndex
            If U1 < g.MeasureString(DesNameK1(I), Schrift).Width / ZusAnz1(I) Then U1 = g.MeasureString(DesNameK1(I), Schrift).Width / ZusAnz1(I)
            For J = 1 To ZusAnz1(I)
                If U1 < g.MeasureString(ZusNameK1(I, J), Schrift).Width - 2 / 10 Then U1 = g.MeasureString(ZusNameK1(I, J), Schrift).Width - 2 / 10
            Next J
        Next I
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To EndIndex
                    For L = 1 To ZusAnz1(K)
                        If Code1(I, J, K, L) <> Code99 Then               '22.08.17
                            If NumberFlag = 0 Or NumberFlag = 2 Then         '16.02.16
                                If U1 < g.MeasureString(Trim(Str(Code1(I, J, K, L))), Schrift).Width Then U1 = g.MeasureString(Trim(Str(Code1(I, J, K, L))), Schrift).Width
                            End If
                            If NumberFlag = 1 Then
                                If Code1(I, J, K, L) > 0 Then
                                    If U1 < g.MeasureString(StrDup(Math.Abs(Code1(I, J, K, L)), "+"), Schrift).Width Then U1 = g.MeasureString(StrDup(Math.Abs(Code1(I, J, K, L)), "+"), Schrift).Width
                                Else
                                    If U1 < g.MeasureString(StrDup(Math.Abs(Code1(I, J, K, L)), "-"), Schrift).Width Then U1 = g.MeasureString(StrDup(Math.Abs(Code1(I, J, K, L)), "-"), Schrift).Width
                                End If
                            End If
                        End If
                    Next L
                Next K
            Next J
        Next I
        U2 = 0
        If FlagIndex Then
            For I = 1 To AssCount
                If U2 < g.MeasureString(AssNameK(I), Schrift).Width Then U2 = g.MeasureString(AssNameK(I), Schrift).Width        '3.1.2016
            Next I
        End If
        U1 = U1 + 2 / 10
        U2 = U2 + 2 / 10

        'und damit die Position und Größe der Matrix festgelegt werden
        S1 = x2 - x1 - T2                                                   'MatrixBreite
        ' S1 and S2 start as the spare width and height and then become the left and top offsets
        ' of the drawing, a third of (x1 + spare width) and half of (y1 + spare height); below 5
        ' pt the left offset is fixed at 50.
        S2 = y2 - y1 - T1 - 52                                              'MatrixHöhe
        For I = 1 To DesZahl
            S2 = S2 - T1 - 1
            For J = 1 To ZusAnz1(I)
                S1 = S1 - T1
                S2 = S2 - T1 - 1
            Next J
            If I < EndIndex Then          '22.08.17
                S1 = S1 - T1
            End If
        Next I
        If FlagIndex Then
            For I = 1 To AssCount
                ' 3 * T1 \ 2 is integer division: 3 * T1 is rounded to a whole number first, so T1
                ' = 14.6 gives 44 \ 2 = 22.
                S1 = S1 - 3 * T1 \ 2
            Next I
        End If
        S1 = (x1 + S1) / 3
        S2 = (y1 + S2) / 2
        If W < 5 Then S1 = 50

        'Überschrift drucken
        g.DrawString("CI-Matrix " + CIMDateiName, Schrift, Brushes.Black, S1, S2)        'Überschrift

        'Spaltenbeschriftungen eintragen
        Schrift = New Font("Arial", W, FontStyle.Regular, GraphicsUnit.Point, 0)
        ' PosX starts one column to the left so the first += U1 lands on T2 + 13, the first state
        ' column; each block name is centred over its ZusAnz1 columns and its state names sit one
        ' line (T1 + 1) lower.
        PosX = T2 - U1 + 13                 'links oben
        PosY = 50
        For I = 1 To EndIndex
            g.DrawString(DesNameK1(I), Schrift, Brushes.Black, S1 + PosX + U1 + (ZusAnz1(I) * U1 - g.MeasureString(DesNameK1(I), Schrift).Width) / 2, S2 + PosY)     'Name
            For J = 1 To ZusAnz1(I)                                                                                 'und
                PosX = PosX + U1                                                                                    'Spalten
                g.DrawString(ZusNameK1(I, J), Schrift, Brushes.Black, S1 + PosX + (U1 - g.MeasureString(ZusNameK1(I, J), Schrift).Width) / 2, S2 + PosY + T1 + 1)
            Next J
            If I < EndIndex Then          '22.08.17
                ' Blocks are separated by a gap of T1, none after the last.
                PosX = PosX + T1
            End If
        Next I
        If FlagIndex Then
            For I = 1 To AssCount
                PosX = PosX + U2
                g.DrawString(AssNameK(I), Schrift, Brushes.Black, S1 + PosX + (U2 - g.MeasureString(AssNameK(I), Schrift).Width) / 2, S2 + PosY)
            Next I
        End If

        'Zeilenbeschriftungen und -texte eintragen
        PosX = 10
        ' Row labels begin two lines under the headers; each heading and state row is T1 + 1 high,
        ' and state names are indented by five spaces, which T2 already includes.
        PosY = 52 + T1
        For I = 1 To DesZahl
            PosY = PosY + T1 + 1                                         'Zwischenzeile
            g.DrawString(DesName(I), Schrift, Brushes.Black, S1 + PosX, S2 + PosY)
            For J = 1 To ZusZahl(I)                                      'und
                PosY = PosY + T1 + 1                                     'Zeilen
                g.DrawString("     " + ZusName(I, J), Schrift, Brushes.Black, S1 + PosX, S2 + PosY)
            Next J
        Next I

        'eigentlichen Zeileninhalt darstellen
        ReDim Sektor(DesZahl, DesZahl)
        For I = 1 To DesZahl
            For J = 1 To EndIndex
                S = True
                For K = 1 To ZusZahl(I)
                    For L = 1 To ZusAnz1(J)
                        If Code1(I, K, J, L) <> 0 Then S = False
                    Next L
                Next K
                If OptLeersektor And S Then Sektor(I, J) = False Else Sektor(I, J) = True         '28.1.19
            Next J
        Next I

        ' Q and R collect the right-most and lowest cell position visited, printed or not; the
        ' frames below are sized from them.
        Q = 0
        R = 0
        PosY = 52 + T1
        For I = 1 To DesZahl
            PosY = PosY + T1 + 1
            For J = 1 To ZusZahl(I)
                PosY = PosY + T1 + 1
                PosX = T2 - U1 + 13
                For K = 1 To EndIndex
                    For L = 1 To ZusAnz1(K)
                        PosX = PosX + U1
                        If PosX > Q Then Q = PosX   'maximale Ausdehnung links
                        If PosY > R Then R = PosY   'maximale Ausdehnung oben
                        ' DesSort turns the printed block K back into its original number, so the
                        ' diagonal is still recognised after columns were removed.
                        If CIMFlag And ((I <> DesSort(K)) Or (Diag = 1)) And Sektor(I, K) Then
                            If NumberFlag = 0 Or NumberFlag = 2 Then                                               '16.02.16
                                X = Str(Code1(I, J, K, L))
                            Else
                                X = ""
                            End If
                            ' Code99 prints as " X" in every NumberFlag style. For NumberFlag 0
                            ' and 2 with ProfilAnaType 1 and the results shown (cmdAuf hidden),
                            ' values print by sign as "[+]", "[-]" or empty, and "-" where AFlag
                            ' is off; NumberFlag 2 prints plain numbers here, without shading.
                            If Code1(I, J, K, L) = Code99 Then
                                X = " X"
                            Else
                                If NumberFlag = 1 And Code1(I, J, K, L) > 0 Then X = StrDup(Math.Abs(Code1(I, J, K, L)), "+")
                                If NumberFlag = 1 And Code1(I, J, K, L) < 0 Then X = StrDup(Math.Abs(Code1(I, J, K, L)), "-")
                                If NumberFlag = 0 Or NumberFlag = 2 Then
                                    If ProfilAnaType = 1 Then
                                        If frmEdit.cmdAuf.Visible = False And Code1(I, J, K, L) = 0 Then X = ""
                                        If frmEdit.cmdAuf.Visible = False And Code1(I, J, K, L) > 0 Then X = "[+]"
                                        If frmEdit.cmdAuf.Visible = False And Code1(I, J, K, L) < 0 Then X = "[-]"
                                        If frmEdit.cmdAuf.Visible = False And Not (AFlag(I, J)) Then X = "-"
                                    Else
                                        X = Str(Code1(I, J, K, L))
                                    End If
                                End If
                            End If

                            ' Cell text is centred in its column and shifted 0.4 to the left.
                            g.DrawString(X, Schrift, Brushes.Black, S1 + PosX + (U1 - g.MeasureString(X, Schrift).Width) / 2 - 4 / 10, S2 + PosY)
                        End If
                    Next L
                    ' Same T1 gap after every block but the last as in the headers.
                    If K < EndIndex Then PosX = PosX + T1   '22.08.17
                Next K
                ' With FlagIndex each row also gets its ZusAss value for every index, after a gap
                ' of 0.8 * T1, in columns U2 wide.
                If FlagIndex Then
                    PosX = PosX + 0.8 * T1
                    For K = 1 To AssCount
                        PosX = PosX + U2
                        X = Str(ZusAss(K, I, J))
                        g.DrawString(X, Schrift, Brushes.Black, S1 + PosX + (U2 - g.MeasureString(X, Schrift).Width) / 2 - 4 / 10, S2 + PosY)
                    Next K
                End If
            Next J
        Next I
        ' The outer frame starts at y = 45 around headers and cells, the inner one around the cell
        ' area right of the labels and below the header lines; both take their size from Q and R,
        ' the last cell positions.
        g.DrawRectangle(Stift, S1, S2 + 45, Q + U1, R + T1 - 45)             'Rahmen um die Matrix zeichnen
        g.DrawRectangle(Stift, S1 + T2 + 13, S2 + 52 + 2 * T1, Q + U1 - T2 - 13, R + T1 - 52 - 2 * T1)
        ' PosY starts just above the first state row; each block then moves it by its heading and
        ' state rows, (T1 + 1) * (ZusZahl(I) + 1).
        PosY = 53 + 3 * T1            '1. Zwischenzeile
        Stift.Width = 0.3
        For I = 1 To DesZahl
            ' A line above each heading row spans the label column.
            g.DrawLine(Stift, S1, S2 + PosY - T1 - 1, S1 + T2 + 13, S2 + PosY - T1 - 1)
            PosX = T2 + 13
            For J = 1 To EndIndex
                ' Vertical lines at both edges of each printed column block run through the header
                ' band, drawn again for every row block.
                g.DrawLine(Stift, S1 + PosX, S2 + 45, S1 + PosX, S2 + 52 + 2 * T1)             'Spaltentrennung der Matrix
                g.DrawLine(Stift, S1 + PosX + U1 * ZusAnz1(J), S2 + 45, S1 + PosX + U1 * ZusAnz1(J), S2 + 52 + 2 * T1)            '22.08.17
                ' Cell lines are drawn only for sectors that print values, with the same diagonal
                ' and empty-sector test as the cell texts.
                If ((I <> DesSort(J)) Or Diag = 1) And Sektor(I, J) Then
                    For K = 0 To ZusZahl(I)
                        g.DrawLine(Stift, S1 + PosX, S2 + PosY + K * (T1 + 1), S1 + PosX + U1 * ZusAnz1(J), S2 + PosY + K * (T1 + 1))    'Zeilen-
                    Next K
                    For L = 0 To ZusAnz1(J)                                                                                 'und Rahmenlinien
                        g.DrawLine(Stift, S1 + PosX + U1 * L, S2 + PosY, S1 + PosX + U1 * L, S2 + PosY + ZusZahl(I) * (T1 + 1))
                    Next L
                End If
                PosX = PosX + U1 * ZusAnz1(J) + T1
            Next J
            PosY = PosY + (T1 + 1) * (ZusZahl(I) + 1)
        Next I
        If FlagIndex Then                       'SummenTabelle:
            Q = 0
            For I = 1 To EndIndex                 '22.08.17
                Q = Q + ZusAnz1(I)
            Next I
            ' PosX is rebuilt to where the index values were drawn: label width, all kept state
            ' columns, T1 gaps between kept blocks and the 0.8 * T1 gap, one unit further right; Q
            ' now counts the kept states.
            PosX = T2 - U1 + 14 + Q * U1 + (EndIndex - 1) * T1 + 0.8 * T1      '22.08.17
            PosY = 47                           'oberer Rahmen
            For I = 1 To AssCount
                PosX = PosX + U2
                g.DrawRectangle(Stift, S1 + PosX, S2 + PosY, U2, T1 + 5)                                          '3.1.2016
            Next I
            PosY = 51 + 2 * T1
            PosX = T2 - U1 + 14 + Q * U1 + (EndIndex - 1) * T1 + 0.8 * T1 + U2           '22.08.17
            ' Per row block, a horizontal line under each heading and state row, then vertical
            ' lines between the index columns over its state rows.
            For I = 1 To DesZahl
                For J = 1 To ZusZahl(I) + 1
                    PosY = PosY + T1 + 1                                                                                '22.08.17
                    g.DrawLine(Stift, S1 + PosX, S2 + PosY, S1 + PosX + AssCount * U2, S2 + PosY)                       '3.1.2016
                Next J
                For K = 0 To AssCount                                                                                               '22.08.17
                    g.DrawLine(Stift, S1 + PosX + K * U2, S2 + PosY, S1 + PosX + K * U2, S2 + PosY - ZusZahl(I) * (T1 + 1))       '3.1.2016
                Next K
            Next I
        End If
    End Sub

    ''' <summary>
    ''' Combines the EnsZahl matrices in CIE into CIM: each cell becomes the sum of that cell over
    ''' all members, and each sector text becomes the members' texts in turn, each headed by its
    ''' EnsName and followed by blank lines. CIMDateiName and CIMFlag are set, then CIE is shrunk
    ''' and EnsZahl set to 0, so routines looping over EnsZahl find no members afterwards.
    ''' </summary>
    Public Sub CIEnsMit()
        'Berechnet das erste Moment des CI-Ensembles (= CI-Ensemble-Mittel)
        Dim I As Integer, J As Integer, K As Integer, L As Integer, M As Integer, N As Integer, Mit(,,,) As Integer, T As String

        'Berechnung
        ReDim Mit(DesZahl, ZusZahlM, DesZahl, ZusZahlM)
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    For L = 1 To ZusZahl(K)
                        Mit(I, J, K, L) = 0
                    Next L
                Next K
            Next J
        Next I
        For M = 1 To EnsZahl
            For I = 1 To DesZahl
                For J = 1 To ZusZahl(I)
                    For K = 1 To DesZahl
                        For L = 1 To ZusZahl(K)
                            Mit(I, J, K, L) = Mit(I, J, K, L) + CIE(M, I, J, K, L)
                        Next L
                    Next K
                Next J
            Next I
        Next M

        'Mit-Matrix in CIM-Matrix übertragen
        T = Chr(13) + Chr(10) + Chr(13) + Chr(10)         'CrLf + CrLf
        ' Texts are joined from all members before CIE is released below; a member with an empty
        ' text adds nothing.
        For I = 1 To DesZahl
            For J = 1 To DesZahl
                Texte(I, J) = ""
                For N = 1 To EnsZahl
                    If EnsText(N, I, J) <> "" Then Texte(I, J) = Texte(I, J) + EnsName(N) + ":" + T + EnsText(N, I, J) + T
                Next N
            Next J
        Next I
        ' Column 0 of Texte, rows 0 to DesZahl, is taken from the last member alone.
        For I = 0 To DesZahl                                         'Überschriften übertragen  (nur die letzte Zeile  14.11.2014)
            Texte(I, 0) = EnsText(EnsZahl, I, 0)
        Next I
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    For L = 1 To ZusZahl(K)
                        CIM(I, J, K, L) = Mit(I, J, K, L)
                    Next L
                Next K
            Next J
        Next I

        'Weitere Festlegungen
        CIMDateiName = X_Ensemble_Mittel
        CIMFlag = True
        ' ReDim without Preserve drops every member; it runs only after texts and sums were taken.
        If EnsZahl > 0 Then ReDim CIE(1, 1, 1, 1, 1)      '11.05.2014
        EnsZahl = 0
    End Sub

    ''' <summary>
    ''' Resets ZWahl and builds frmZusbest.grdZus as a two-column list: per block a silver heading
    ''' row, then one row per state with its name in column 0 on light grey. Column 1 is left for
    ''' marks; ExecFilter reads "X" there, finding a block's state Z at the rows of earlier blocks
    ''' (ZusZahl + 1 each) plus Z.
    ''' </summary>
    Public Sub ZustandsWahl()
        Dim I As Integer, J As Integer, K As Integer

        'ZustandsWahl für alle Deskriptoren erstmal auf 0 setzen
        For I = 1 To DesZahl
            ZWahl(I) = 0
        Next I

        'grdZus
        With frmZusbest.grdZus
            'Größe der Tabelle einstellen
            K = 0
            For I = 1 To DesZahl
                K = K + ZusZahl(I)
            Next I
            ' One heading row per block plus all state rows.
            .RowCount = K + DesZahl
            .ColumnCount = 2
            'Ausrichtung der Spalten   (28.5.2013)
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.NotSet
            .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter

            'Formatierung der Tabelle und Anzeige der Inhalte
            K = -1
            For I = 1 To DesZahl
                ' K is the row index and starts at -1, so block 1's heading lands on row 0.
                K = K + 1                                              'Hauptdeskriptoren-Überschrift und -Felder
                frmZusbest.grdZus(0, K).Value = DesName(I) + ":"
                frmZusbest.grdZus(0, K).Style.BackColor = Color.Silver 'Hintergrundfarbe
                frmZusbest.grdZus(1, K).Style.BackColor = Color.Silver
                For J = 1 To ZusZahl(I)
                    K = K + 1
                    frmZusbest.grdZus(0, K).Value = "   " + ZusName(I, J)                              'Zusatzdeskriptoren-Überschriften und -Felder
                    frmZusbest.grdZus(0, K).Style.BackColor = Color.LightGray
                Next J
            Next I

            ' As in GenCI, no cell is left highlighted.
            .CurrentCell = frmZusbest.grdZus(0, 0)
            .CurrentCell.Selected = False
        End With                       '<- With frmZusbest.grdZus
    End Sub

    ''' <summary>
    ''' Prepares frmDzlEdit for editing names: the window takes 80% of frmMain's height with the
    ''' buttons along its bottom, and grdDzl gets 200 rows by 10 columns, so rows 1 to 199 hold
    ''' blocks and columns 1 to 9 their states. Cells past a block's state count and rows past
    ''' DesZahl are dark grey and read-only. The window width then follows the first six column
    ''' widths and the buttons are lined up from the centre.
    ''' </summary>
    Public Sub GenDzlEdit()
        Dim I As Integer, J As Integer, K As Integer, R As Integer, G As Integer, B As Integer, Faktor As Integer
        With frmDzlEdit
            .Height = 0.8 * frmMain.Height
            .Top = 20
            .cmdNeu.Top = .Height - 100
            .cmdUp.Top = .Height - 100
            .cmdDown.Top = .Height - 100
            .cmdCut.Top = .Height - 100
            .cmdLeft.Top = .Height - 100
            .cmdRight.Top = .Height - 100
            .cmdEnde.Top = .Height - 100
            .cmdNamen.Top = .Height - 100
            .grpColor.Top = .Height - 115
        End With

        'dzlGrid für maximale Breite/Länge vorbereiten
        With frmDzlEdit.grdDzl
            .Font = New Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, 0)
            .RowCount = 200
            .ColumnCount = 10
            ' An empty project is given two blocks of one state each, which changes DesZahl,
            ' ZusZahl and ZusZahlM for the rest of the program.
            If DesZahl = 0 Then
                DesZahl = 2
                ZusZahl(1) = 1
                ZusZahl(2) = 1
                ZusZahlM = 1
            End If
            For I = 1 To DesZahl                               'Spalten grau färben, die nicht zum Haupt- bzw. Zusatzdeskriptor gehören
                For J = 0 To 9
                    If J > ZusZahl(I) Then
                        frmDzlEdit.grdDzl(J, I).Style.BackColor = Color.DarkGray
                        frmDzlEdit.grdDzl(J, I).ReadOnly = True
                    End If
                Next J
            Next I
            If DesZahl < 199 Then                              'Zeilen der Oberfläche grau markieren, die nicht zu Deskriptoren gehören
                For I = DesZahl + 1 To 199
                    .Rows(I).ReadOnly = True
                    .Rows(I).DefaultCellStyle.BackColor = Color.DarkGray
                Next I
            End If
            .Rows(0).DefaultCellStyle.BackColor = Color.Silver
            .Columns(0).DefaultCellStyle.BackColor = Color.LightGray
            .Rows(0).ReadOnly = True
            .Rows(0).Frozen = True
            .Columns(0).Frozen = True

            'Koordinaten des dzlGrid einstellen
            .Top = 30
            .Left = 20
            .Height = frmDzlEdit.Height - 145
            ' Row 0 carries the column headers, built from X_DzlEdit_msg3, the column number and "
            ' ]".
            frmDzlEdit.grdDzl(0, 0).Value = X_DzlEdit_DesFeld         'Überschriften eintragen   21.11.2012
            For I = 1 To .ColumnCount - 1
                frmDzlEdit.grdDzl(I, 0).Value = X_DzlEdit_msg3 + Str(I) + " ]"
            Next I
            'und die Zeilenbeschriftung - die  Hauptdeskriptoren-Namen eintragen
            If DesZahl > 0 Then
                For I = 1 To DesZahl
                    frmDzlEdit.grdDzl(0, I).Value = DesName(I)        '02.08.18
                    For J = 1 To ZusZahl(I)
                        frmDzlEdit.grdDzl(J, I).Value = ZusName(I, J)
                        ' ZusColor holds six hex digits, two per channel: "FFFFFF" gives 255, 255,
                        ' 255, the white that ResetScW restores.
                        R = Convert.ToInt16(Mid(ZusColor(I, J), 1, 2), 16)              'RotFaktor   21.11.2012
                        G = Convert.ToInt16(Mid(ZusColor(I, J), 3, 2), 16)              'GrünFaktor
                        B = Convert.ToInt16(Mid(ZusColor(I, J), 5, 2), 16)              'BlauFaktor
                        frmDzlEdit.grdDzl(J, I).Style.BackColor = Color.FromArgb(R, G, B)
                    Next J
                Next I
            End If

            .CurrentCell = frmDzlEdit.grdDzl(0, 0)
            .CurrentCell.Selected = False
        End With                       '<- With frmDzlEdit.grdDzl

        'Breite des Fensters zur Bearbeitung der Datenliste in Abhängigkeit der Bildschirmauflösung festlegen   (12.11.2014)
        With frmDzlEdit
            ' Width is 40 plus columns 0 to 5, at least 850 and at most 80% of frmMain, centred on
            ' it; the buttons follow from Width / 2 - 390, each 10 pixels after the one before.
            Faktor = 40
            For I = 0 To 5
                Faktor = Faktor + .grdDzl.Columns(I).Width
            Next I
            Faktor = Math.Max(Faktor, 850)
            .Width = Math.Min(Faktor, 0.8 * frmMain.Width)
            .Left = (frmMain.Width - .Width) / 2
            .grdDzl.Width = .Width - 55
            .cmdCut.Left = .Width / 2 - 390
            .cmdNeu.Left = .cmdCut.Left + .cmdCut.Width + 10
            .cmdDown.Left = .cmdNeu.Left + .cmdNeu.Width + 10
            .cmdUp.Left = .cmdDown.Left + .cmdDown.Width + 10
            .cmdLeft.Left = .cmdUp.Left + .cmdUp.Width + 10
            .cmdRight.Left = .cmdLeft.Left + .cmdLeft.Width + 10
            .cmdNamen.Left = .cmdRight.Left + .cmdRight.Width + 10
            .cmdEnde.Left = .cmdNamen.Left + .cmdNamen.Width + 10
            .grpColor.Left = .cmdEnde.Left + .cmdEnde.Width + 10
        End With
        GrdFlag = False
    End Sub

    ''' <summary>
    ''' Fills CIM with random values from -3 to 3 and keeps each sector only with probability F.
    ''' Under OptDesTyp1 each row state gets, against every block, one vector of ZusZahl(K) values
    ''' drawn uniformly from all vectors in -3..3 that sum to 0 (a block of one state gets any
    ''' single value); OptDesTyp2 to 4 write fixed 2x2 or 3x3 patterns from one random L per sector.
    ''' Diagonal sectors are cleared when Diag = 0, and with FlagIndex the ZusAss entries are drawn
    ''' as well.
    ''' </summary>
    Public Sub Zufallsmatrix(F As Single)
        Dim I As Integer, J As Integer, K As Integer, L As Integer, M As Integer, N As Integer, O As Integer, P As Integer, S As Integer, V As Integer, Z As Integer
        ' F is clamped to 0..1; it is the chance that a sector keeps its values.
        If F > 1 Then F = 1
        If F < 0 Then F = 0

        'Warnung, wenn Anzahl der Zusatzdeskriptoren > 5
        If ZusZahlM > 5 Then MsgBox(X_Zufall) : Exit Sub
        ' Only runs with ZusZahlM at most 5 get here; the enumeration below has cases for 1 to 5
        ' states. Randomize seeds Rnd from the system timer.
        Randomize()

        'Leere CI-Matrix füllen mit [-3, 3]
        If OptDesTyp1 Then
            For I = 1 To DesZahl
                For J = 1 To ZusZahl(I)
                    For K = 1 To DesZahl
                        ' Each case counts the valid vectors in a fixed order and keeps the N-th,
                        ' with N uniform in 1..S. S is the number of zero-sum vectors in -3..3: 7
                        ' for two states, 37 pairs with |L + M| <= 3 for three, 231 and 1451 for
                        ' four and five. Example, two states and N = 3: Z reaches 3 at L = -1,
                        ' giving (-1, 1).
                        Select Case ZusZahl(K)

                            Case 1
                                S = 7
                                ' Rnd returns values in [0, 1), so Int(S * Rnd() + 1) lies in
                                ' 1..S.
                                N = Int(S * Rnd() + 1)
                                Z = 0
                                For L = -3 To 3
                                    Z = Z + 1
                                    If Z = N Then CIM(I, J, K, 1) = L
                                Next L
                            Case 2
                                S = 7
                                N = Int(S * Rnd() + 1)
                                Z = 0
                                For L = -3 To 3
                                    M = -L
                                    If M > -4 And M < 4 Then
                                        Z = Z + 1
                                        If Z = N Then CIM(I, J, K, 1) = L : CIM(I, J, K, 2) = M
                                    End If
                                Next L
                            Case 3
                                S = 37
                                N = Int(S * Rnd() + 1)
                                Z = 0
                                For L = -3 To 3
                                    For M = -3 To 3
                                        O = (-L - M)
                                        If O > -4 And O < 4 Then
                                            Z = Z + 1
                                            If Z = N Then CIM(I, J, K, 1) = L : CIM(I, J, K, 2) = M : CIM(I, J, K, 3) = O
                                        End If
                                    Next M
                                Next L
                            Case 4
                                S = 231
                                N = Int(S * Rnd() + 1)
                                Z = 0
                                For L = -3 To 3
                                    For M = -3 To 3
                                        For O = -3 To 3
                                            P = (-L - M - O)
                                            If P > -4 And P < 4 Then
                                                Z = Z + 1
                                                If Z = N Then CIM(I, J, K, 1) = L : CIM(I, J, K, 2) = M : CIM(I, J, K, 3) = O : CIM(I, J, K, 4) = P
                                            End If
                                        Next O
                                    Next M
                                Next L
                            Case 5
                                S = 1451
                                N = Int(S * Rnd() + 1)
                                Z = 0
                                For L = -3 To 3
                                    For M = -3 To 3
                                        For O = -3 To 3
                                            For P = -3 To 3
                                                V = (-L - M - O - P)
                                                If V > -4 And V < 4 Then
                                                    Z = Z + 1
                                                    If Z = N Then
                                                        CIM(I, J, K, 1) = L
                                                        CIM(I, J, K, 2) = M
                                                        CIM(I, J, K, 3) = O
                                                        CIM(I, J, K, 4) = P
                                                        CIM(I, J, K, 5) = V
                                                    End If
                                                End If
                                            Next P
                                        Next O
                                    Next M
                                Next L
                        End Select
                    Next K
                Next J
            Next I
        End If
        '2x2
        If OptDesTyp2 Then
            ' OptDesTyp2: row state 1 stays 0 and row state 2 is (L, -L) for one random L per
            ' sector.
            For I = 1 To DesZahl
                For K = 1 To DesZahl
                    S = 7
                    N = Int(S * Rnd() + 1)
                    Z = 0
                    For L = -3 To 3
                        M = -L
                        If M > -4 And M < 4 Then
                            Z = Z + 1
                            If Z = N Then
                                CIM(I, 1, K, 1) = 0
                                CIM(I, 1, K, 2) = 0
                                CIM(I, 2, K, 1) = L
                                CIM(I, 2, K, 2) = M
                            End If
                        End If
                    Next L
                Next K
            Next I
        End If
        '2x2
        If OptDesTyp3 Then
            ' OptDesTyp3: row state 1 is (L, -L) and row state 2 its negation (-L, L).
            For I = 1 To DesZahl
                For K = 1 To DesZahl
                    S = 7
                    N = Int(S * Rnd() + 1)
                    Z = 0
                    For L = -3 To 3
                        M = -L
                        If M > -4 And M < 4 Then
                            Z = Z + 1
                            If Z = N Then
                                CIM(I, 1, K, 1) = L
                                CIM(I, 1, K, 2) = M
                                CIM(I, 2, K, 1) = -L
                                CIM(I, 2, K, 2) = -M
                            End If
                        End If
                    Next L
                Next K
            Next I
        End If
        '3x3
        If OptDesTyp4 Then
            ' OptDesTyp4: only the corners are set, (L, 0, -L) on top, zeros in the middle row,
            ' (-L, 0, L) at the bottom.
            For I = 1 To DesZahl
                For K = 1 To DesZahl
                    S = 7
                    N = Int(S * Rnd() + 1)
                    Z = 0
                    For L = -3 To 3
                        M = -L
                        If M > -4 And M < 4 Then
                            Z = Z + 1
                            If Z = N Then
                                CIM(I, 1, K, 1) = L
                                CIM(I, 1, K, 2) = 0
                                CIM(I, 1, K, 3) = M
                                CIM(I, 2, K, 1) = 0
                                CIM(I, 2, K, 2) = 0
                                CIM(I, 2, K, 3) = 0
                                CIM(I, 3, K, 1) = -L
                                CIM(I, 3, K, 2) = 0
                                CIM(I, 3, K, 3) = -M
                            End If
                        End If
                    Next L
                Next K
            Next I
        End If
        'CI-Matrixdiagonale löschen
        If Diag = 0 Then
            ' Every generator above also fills sectors with I = K, so with Diag = 0 they are
            ' cleared here.
            For I = 1 To DesZahl
                For J = 1 To ZusZahl(I)
                    For K = 1 To ZusZahl(I)
                        CIM(I, J, I, K) = 0
                    Next K
                Next J
            Next I
        End If

        'Indexmatrizen füllen
        If FlagIndex Then
            Dim Counter As Integer, A1 As Integer, B1 As Integer, C1 As Integer
            ' Each ZusAss entry gets one of the seven values -3..3 with equal chance.
            For Counter = 1 To AssCount           '3.1.2016
                For A1 = 1 To DesZahl
                    For B1 = 1 To ZusZahl(A1)
                        S = 7
                        N = Int(S * Rnd() + 1)
                        Z = 0
                        For C1 = -3 To 3
                            Z = Z + 1
                            If Z = N Then ZusAss(Counter, A1, B1) = C1
                        Next C1
                    Next B1
                Next A1
            Next Counter
        End If

        'Zeilen mit Wahrscheinlichkeit F[0,1] leeren
        For I = 1 To DesZahl
            ' Rnd() > F clears the whole sector: F = 1 keeps everything, F = 0.3 clears about 70%
            ' of sectors.
            For J = 1 To DesZahl
                If Rnd() > F Then
                    For K = 1 To ZusZahl(I)
                        For L = 1 To ZusZahl(J)
                            CIM(I, K, J, L) = 0
                        Next L
                    Next K
                End If
            Next J
        Next I
        'Weitere Festlegungen
        CIMFlag = True
        CimMod = True
    End Sub

    ''' <summary>
    ''' Sets each CIM cell to the sample standard deviation of that cell across the EnsZahl members
    ''' of CIE, rounded to a whole number; with one member or none every cell becomes 0. CIE is read
    ''' but not changed.
    ''' </summary>
    Public Sub CIEnsDis_StdDev()
        'Berechnet die Standardabweichung des CI-Ensemble - die zweiten Potenz
        Dim I As Integer, J As Integer, K As Integer, L As Integer, M As Integer, Q As Single, R As Single

        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    For L = 1 To ZusZahl(K)
                        Q = 0
                        R = 0
                        For M = 1 To EnsZahl
                            Q = Q + CIE(M, I, J, K, L)
                            R = R + CIE(M, I, J, K, L) * CIE(M, I, J, K, L)
                        Next M
                        Q = Q / EnsZahl
                        If EnsZahl > 1 Then
                            ' Computes n / (n - 1) * (mean of squares - square of mean); Math.Abs
                            ' keeps a small negative rounding result away from Sqrt. Example:
                            ' values 1 and 3 give mean 2, mean of squares 5, 2 * (5 - 4) = 2, root
                            ' 1.41, stored as 1.
                            R = Math.Sqrt(EnsZahl / (EnsZahl - 1) * Math.Abs(R / EnsZahl - Q * Q))        'Varianz --> StdAbw + Absolutbetrag   (7.7.2019)
                            ' R is never negative, so Int(R + 0.5) rounds to the nearest whole
                            ' number, halves upward.
                            CIM(I, J, K, L) = Int(R + 0.5)
                        Else
                            CIM(I, J, K, L) = 0
                        End If
                    Next L
                Next K
            Next J
        Next I

        'Weitere Festlegungen
        CIMDateiName = X_Ensemble_Dissens + " - " + frmMain.mnuEnsDisStdDev.Text
        CIMFlag = True
    End Sub

    ''' <summary>
    ''' For each cell counts the members with a positive and with a negative value and stores the
    ''' smaller count, or 0 when the non-zero values all share one sign. Example: 4 positive and 2
    ''' negative give 2; zeros count for neither side. The title takes its wording from the menu
    ''' item's text.
    ''' </summary>
    Public Sub CIEnsDis_Signs()
        'Dissensbestimmung: Anzahl der sich aufhebenden CI-Einträge
        Dim I As Integer, J As Integer, K As Integer, L As Integer, N As Integer, Z As Integer, Minus As Integer, Plus As Integer

        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    For L = 1 To ZusZahl(K)
                        Plus = 0
                        Minus = 0
                        For N = 1 To EnsZahl
                            If CIE(N, I, J, K, L) > 0 Then Plus = Plus + 1
                            If CIE(N, I, J, K, L) < 0 Then Minus = Minus + 1
                        Next N
                        Z = 0
                        ' When both counts are equal both lines give the same value.
                        If Plus > 0 And Minus > 0 And Plus <= Minus Then Z = Plus
                        If Plus > 0 And Minus > 0 And Minus <= Plus Then Z = Minus
                        CIM(I, J, K, L) = Z
                    Next L
                Next K
            Next J
        Next I

        'Weitere Festlegungen
        CIMDateiName = X_Ensemble_Dissens + " - " + frmMain.mnuEnsDisSigns.Text
        CIMFlag = True
    End Sub

    ''' <summary>
    ''' Tests whether each row of each sector, CIM(I, J, K, L) summed over the states L of block K,
    ''' is 0, leaving Code99 cells out. If all are, it only shows X_Standard_msg1; otherwise it sets
    ''' JaNein to 2 and opens frmJaNein.
    ''' </summary>
    Public Sub Standard1()
        Dim I As Integer, J As Integer, K As Integer, L As Integer, M As Integer
        Dim X As Boolean
        X = True        'Angenommen, alle Zeilensummen seien 0
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    M = 0
                    For L = 1 To ZusZahl(K)
                        If CIM(I, J, K, L) <> Code99 Then M = M + CIM(I, J, K, L)
                    Next L
                    If M <> 0 Then X = False            'Zeilensumme ungleich 0 !!
                Next K
            Next J
        Next I
        If X Then
            MsgBox(X_Standard_msg1)
        Else
            JaNein = 2
            frmJaNein.Show()
        End If
    End Sub

    ''' <summary>
    ''' Makes every sector row sum to 0 and rebuilds the editor. First all non-Code99 values are
    ''' multiplied by M, chosen so each row sum becomes divisible by its block's state count
    ''' ZusZahl(K); then each row's mean over its non-Code99 cells is subtracted with integer
    ''' division. When a row has no Code99 cell its sum ends at exactly 0. Example, a 2-state block
    ''' with row (1, 0) and only 2 flagged: M = 2 gives (2, 0), mean 1, result (1, -1).
    ''' </summary>
    Public Sub Standard2()
        Dim I As Integer, J As Integer, K As Integer, L As Integer, M As Integer, O As Integer, Q As Boolean
        Dim ZSum(9) As Boolean

        'ZSum(I) wird true, wenn ZusZahl(K) = I > 1 ist, von K = 1 bis zu DesZahl
        For I = 2 To 9
            ZSum(I) = False
        Next I

        'Für alle Deskriptoren K sind die Zeilensummen durch ZusZahl(K) teilbar ?
        For K = 1 To DesZahl
            ' Q turns True when some row sum against block K is not divisible by ZusZahl(K); a
            ' one-state block never flags, as any sum is divisible by 1.
            Q = False
            For I = 1 To DesZahl
                For J = 1 To ZusZahl(I)
                    M = 0
                    For L = 1 To ZusZahl(K)
                        If CIM(I, J, K, L) <> Code99 Then M = M + CIM(I, J, K, L)
                    Next L
                    If M Mod ZusZahl(K) <> 0 Then Q = True
                Next J
            Next I
            ' ZSum is indexed by state count, so blocks with the same count share one flag.
            If Q Then ZSum(ZusZahl(K)) = True           'ja
        Next K

        'nur noch Standardwerte, die die größere Zahl enthalten (1. Priorität)
        If ZSum(9) Then ZSum(3) = False             '3
        ' A count is dropped when a larger flagged count is a multiple of it (3 under 9 or 6, 2
        ' under 8, 6 or 4, 4 under 8), so the product below still covers it. Example: flags 2 and
        ' 4 give M = 4, flags 2 and 3 give M = 6.
        If ZSum(8) Then ZSum(4) = False             '2, 4
        If ZSum(8) Then ZSum(2) = False
        If ZSum(6) Then ZSum(3) = False             '2, 3
        If ZSum(6) Then ZSum(2) = False
        If ZSum(4) Then ZSum(2) = False             '2

        'welcher Standardwert soll verwendet werden ?
        M = 1
        ' M is the product of the remaining flagged counts, 1 when none is flagged, which leaves
        ' the values unchanged.
        For I = 2 To 9
            If ZSum(I) Then M = I * M
        Next I

        'CIM-Werte mit M multiplizieren, ausser X-Blockzelle = Code99
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    For L = 1 To ZusZahl(K)
                        If CIM(I, J, K, L) <> Code99 Then CIM(I, J, K, L) = M * CIM(I, J, K, L)
                    Next L
                Next K
            Next J
        Next I

        'Zeilen manipulieren, um Zeilensumme = 0 zu erreichen
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    M = 0
                    O = 0
                    For L = 1 To ZusZahl(K)
                        If CIM(I, J, K, L) <> Code99 Then O = O + 1 : M = M + CIM(I, J, K, L)
                    Next L
                    ' Integer division: M becomes the row mean over the O non-Code99 cells; e.g.
                    ' (4, -2) has sum 2, O = 2, mean 1, giving (3, -3).
                    M = M \ O
                    For L = 1 To ZusZahl(K)
                        If CIM(I, J, K, L) <> Code99 Then CIM(I, J, K, L) = CIM(I, J, K, L) - M
                    Next L
                Next K
            Next J
        Next I

        'Standardwerte
        CimMod = True
        ModSave = True
        ' The grid is rebuilt from the changed CIM in the layout of the project type; making
        ' cmdAuf visible is also what makes CIMDruck print CIM rather than ErgDat.
        If OptDesTyp1 Then GenCI(True) Else GenCI_Bin()                                    '8.11.2017
        frmEdit.Show()
        frmEdit.cmdAuf.Visible = True
        frmEdit.cmdAb.Visible = True
        frmEdit.cmdEnde.Visible = True
        frmEdit.cmdDruck.Visible = True
        CimOpen = True
    End Sub

    ''' <summary>
    ''' Selects in frmEdit.grdEdit the cells of every sector row whose values do not sum to 0.
    ''' Values are read from the cell text with Val, so text it cannot read as a number, such as "
    ''' X", counts as 0. Rows and columns are walked with the same counters as GenCI, and the grid
    ''' is hidden while the selection changes and shown again at the end.
    ''' </summary>
    Public Sub Standard3()
        Dim I As Integer, J As Integer, K As Integer, L As Integer, M As Integer, N As Integer, O As Integer
        With frmEdit.grdEdit
            .Visible = False
            ' All earlier selections are cleared first, so only the rows found below stay
            ' selected.
            For I = 0 To .RowCount - 1
                For J = 0 To .ColumnCount - 1
                    frmEdit.grdEdit(J, I).Selected = False
                Next J
            Next I

            N = 1
            For I = 1 To DesZahl
                N = N + 1
                For J = 1 To ZusZahl(I)
                    N = N + 1
                    M = -1
                    For K = 1 To DesZahl
                        M = M + 1
                        O = 0
                        For L = 1 To ZusZahl(K)
                            M = M + 1
                            O = O + Val(frmEdit.grdEdit(M, N).Value)          'Summen
                        Next L
                        If O <> 0 Then
                            For L = 1 To ZusZahl(K)
                                ' After the inner loop M is the block's last column, so M + L -
                                ' ZusZahl(K) runs over its columns: 3 states ending at column 7
                                ' give 5, 6 and 7.
                                frmEdit.grdEdit(M + L - ZusZahl(K), N).Selected = True
                            Next L
                        End If
                    Next K
                Next J
            Next I
            .Visible = True
        End With                     '<- With frmEdit.grdEdit
    End Sub

    Public Sub Transponieren()
        Dim I As Integer, J As Integer, K As Integer, L As Integer, M As Integer
        Dim Ar1(9, 9) As Integer, Ar2(9, 9) As Integer, S As String
        If EnsZahl = 0 Then
            For I = 1 To DesZahl
                ' J starts at I, so each pair of sectors is handled once and a diagonal sector is
                ' transposed in place. Both sectors go into Ar1 and Ar2 before anything is written
                ' back, since writing directly would overwrite cells still to be read; the 9 by 9
                ' buffers allow up to 9 states.
                For J = I To DesZahl
                    For K = 1 To ZusZahl(I)
                        For L = 1 To ZusZahl(J)
                            Ar1(K, L) = CIM(I, K, J, L)
                            Ar2(L, K) = CIM(J, L, I, K)
                        Next L
                    Next K
                    For K = 1 To ZusZahl(I)
                        For L = 1 To ZusZahl(J)
                            CIM(I, K, J, L) = Ar2(L, K)
                            CIM(J, L, I, K) = Ar1(K, L)
                        Next L
                    Next K
                Next J
            Next I
            If EssayFlag Then
                For I = 1 To DesZahl - 1
                    For J = I + 1 To DesZahl
                        S = Texte(I, J)
                        Texte(I, J) = Texte(J, I)
                        Texte(J, I) = S
                    Next J
                Next I
            End If
        End If

        If EnsZahl > 0 Then
            For M = 1 To EnsZahl
                For I = 1 To DesZahl
                    For J = I To DesZahl
                        For K = 1 To ZusZahl(I)
                            For L = 1 To ZusZahl(J)
                                Ar1(K, L) = CIE(M, I, K, J, L)
                                Ar2(L, K) = CIE(M, J, L, I, K)
                            Next L
                        Next K
                        For K = 1 To ZusZahl(I)
                            For L = 1 To ZusZahl(J)
                                CIE(M, I, K, J, L) = Ar2(L, K)
                                CIE(M, J, L, I, K) = Ar1(K, L)
                            Next L
                        Next K
                    Next J
                Next I
            Next M
            For I = 1 To DesZahl - 1
                For J = I + 1 To DesZahl
                    For M = 1 To EnsZahl
                        S = EnsText(M, I, J)
                        EnsText(M, I, J) = EnsText(M, J, I)
                        EnsText(M, J, I) = S
                    Next M
                Next J
            Next I
        End If
    End Sub

    ''' <summary>
    ''' Compact grid for the 2x2 and 3x3 project types: one row and one column per block, each cell
    ''' showing one representative value of its sector, CIM(I, 2, J, 2) for OptDesTyp2 and 3 or
    ''' CIM(I, 3, J, 3) for OptDesTyp4. Locking of the diagonal, the empty-sector test, column
    ''' hiding and the title corner work as in GenCI; there are no heading rows or separators,
    ''' NumberFlag 2 shows the plain number and Code99 gets no special text.
    ''' </summary>
    Public Sub GenCI_Bin()
        Dim I As Integer, J As Integer, K As Integer, L As Integer, M As Integer, S As Boolean
        Dim T As String, CI_Bin(,) As Boolean

        'die Maske zur Bearbeitung der binären CI-Matrix vorbereiten
        With frmEdit.grdEdit
            .Font = New Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, 0)
            .GridColor = Color.LightGray
            .RowCount = DesZahl + 1                '1 Grundzeilen
            .ColumnCount = DesZahl + 1
            .Rows(0).ReadOnly = True
            .Columns(0).ReadOnly = True
            .Rows(0).DefaultCellStyle.BackColor = Color.Silver
            .Columns(0).DefaultCellStyle.BackColor = Color.Silver
            For I = 1 To DesZahl
                .Rows(I).DefaultCellStyle.BackColor = Color.White
                frmEdit.grdEdit(0, I).Style.BackColor = Color.Silver
            Next I
            If Diag = 0 Then
                For I = 1 To DesZahl
                    frmEdit.grdEdit(I, I).ReadOnly = True                         'Diagonale
                Next I
            End If

            'alle Spalten, außer der ersten zentriert ausrichten   (28.5.2013)
            For I = 1 To .ColumnCount - 1
                .Columns(I).DefaultCellStyle.Alignment = DataGridViewContentAlignment.TopCenter
            Next I

            'Überschriften und Zeilennummern in die Felder eintragen
            For I = 1 To DesZahl
                frmEdit.grdEdit(0, I).Value = DesName(I)
            Next I
            For I = 1 To DesZahl
                frmEdit.grdEdit(I, 0).Value = DesNameK(I)
            Next I

            'Zeileninhalte der Matrix eintragen
            ReDim CI_Bin(DesZahl, DesZahl)
            ' The whole sector is tested here, though only one cell of it is shown.
            For I = 1 To DesZahl
                For J = 1 To DesZahl
                    S = True
                    For K = 1 To ZusZahl(I)
                        For L = 1 To ZusZahl(J)
                            If CIM(I, K, J, L) <> 0 Then S = False
                        Next L
                    Next K
                    If OptLeersektor And S Then CI_Bin(I, J) = False Else CI_Bin(I, J) = True         '28.1.19
                Next J
            Next I

            'OptDesTyp4 = true: 3x3-Matrix, OptDesTyp2/OptDesTyp3 = true: 2x2-Matrix
            If CIMFlag Then
                For I = 1 To DesZahl
                    For J = 1 To DesZahl
                        If ((I <> J Or Diag = 1) And CI_Bin(I, J)) Then
                            If OptDesTyp2 Or OptDesTyp3 Then M = CIM(I, 2, J, 2)             '2x2
                            If OptDesTyp4 Then M = CIM(I, 3, J, 3)                           '3x3
                            ' NumberFlag 1 uses the same sign strings and colours as GenCI; 0
                            ' stays empty.
                            If NumberFlag = 0 Or NumberFlag = 2 Then                                   '16.02.16
                                T = Str(M)
                            Else
                                T = ""
                            End If
                            If NumberFlag = 1 And M > 0 Then
                                frmEdit.grdEdit(J, I).Style.ForeColor = Color.Green
                                T = StrDup(Math.Abs(M), "+")
                            End If
                            If NumberFlag = 1 And M < 0 Then
                                frmEdit.grdEdit(J, I).Style.ForeColor = Color.Red
                                T = StrDup(Math.Abs(M), "-")
                            End If
                            frmEdit.grdEdit(J, I).Value = T
                        End If
                    Next J
                Next I
            End If

            .Columns(0).Frozen = True                              'Überschriftszeilen und -spalten einfrieren
            .Rows(0).Frozen = True

            frmEdit.grdEdit.CurrentCell = frmEdit.grdEdit(0, 0)
            .CurrentCell.Selected = False

            'leere Spalten verstecken
            If OptLeerspalte Then
                For I = 1 To DesZahl
                    S = True
                    For J = 1 To DesZahl
                        If OptDesTyp2 Or OptDesTyp3 Then K = CIM(J, 2, I, 2)             '2x2
                        If OptDesTyp4 Then K = CIM(J, 3, I, 3)                           '3x3
                        If K <> 0 Then S = False
                    Next J
                    If S Then .Columns(I).Visible = False
                Next I
            End If

            'Projektname in Fensterbeschriftung übertragen
            T = CIMDateiName
            ' The title width uses DesName lengths only, as there are no indented state rows.
            L = 0
            For I = 1 To DesZahl
                If Len(DesName(I)) > L Then L = Len(DesName(I))        'Schriftlänge für Überschrift von A9   28.1.19
            Next I
            If L < 6 Then L = 6
            If Len(T) > L - 2 Then T = Mid(T, 1, L - 5) + "..."
            frmEdit.grdEdit(0, 0).Style.BackColor = Color.Navy
            frmEdit.grdEdit(0, 0).Style.ForeColor = Color.White
            frmEdit.grdEdit(0, 0).Value = T
        End With                       '<- With frmEdit.grdEdit
    End Sub

    ''' <summary>
    ''' Prints the compact grid of GenCI_Bin on a page: one line per block, one column per kept
    ''' block, each cell the representative value. It copies CIM, never ErgDat, removes all-zero
    ''' column blocks as CIMDruck does with DesSort keeping original numbers, and picks the point
    ''' size from a height and a width candidate, at most 12, before measuring again in bold. An
    ''' empty sector is judged here by its representative cell alone.
    ''' </summary>
    Public Sub CIMDruck_bin(ByVal g As Graphics, ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer)
        Dim Stift As New Pen(Color.Black), Schrift As Font, S As Boolean
        Dim X As String = ""
        Dim I As Integer, J As Integer, K As Integer, L As Integer, M As Integer, N As Integer, Y As Integer
        Dim Q As Single, R As Single, S1 As Single, S2 As Single, T1 As Single, T2 As Single, U1 As Single, U2 As Single, W As Single, PosX As Single, PosY As Single
        Dim ZusAnz1(DesZahl) As Integer, DesName1(DesZahl) As String, DesNameK1(DesZahl) As String, ZusName1(DesZahl, 9) As String, ZusNameK1(DesZahl, 9) As String
        Dim Code1(DesZahl, 9, DesZahl, 9) As Integer, DesSort(DesZahl) As Integer, EndIndex As Integer

        'Variablen zuweisen
        EndIndex = DesZahl
        'Zusätzliche Variablen erzeugen, um Originalwerte zu sichern
        For I = 1 To DesZahl
            ZusAnz1(I) = ZusZahl(I)
        Next I
        For I = 1 To DesZahl
            DesName1(I) = DesName(I)                            '18.10.2015
            DesNameK1(I) = DesNameK(I)
            For J = 1 To ZusZahl(I)
                ZusName1(I, J) = ZusName(I, J)                    '18.10.2015
                ZusNameK1(I, J) = ZusNameK(I, J)
            Next J
        Next I
        For I = 1 To DesZahl
            DesSort(I) = I
        Next I
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    For L = 1 To ZusZahl(K)
                        Code1(I, J, K, L) = CIM(I, J, K, L)
                    Next L
                Next K
            Next J
        Next I

        'Nulldesktiptoren löschen
        If OptLeerspalte Then
            ' Same reverse scan and left shift as in CIMDruck.
            For I = 1 To DesZahl
                J = DesZahl + 1 - I
                S = True
                For K = 1 To ZusZahl(J)
                    For L = 1 To DesZahl
                        For M = 1 To ZusZahl(L)
                            If Code1(L, M, J, K) <> 0 Then S = False
                        Next M
                    Next L
                Next K
                If S Then
                    If J < EndIndex Then        'Platz machen
                        For N = J To EndIndex - 1
                            For K = 1 To ZusAnz1(N + 1)
                                For L = 1 To DesZahl
                                    For M = 1 To ZusZahl(L)
                                        Code1(L, M, N, K) = Code1(L, M, N + 1, K)
                                    Next M
                                Next L
                            Next K
                            DesName1(N) = DesName1(N + 1)
                            DesNameK1(N) = DesNameK1(N + 1)
                            ZusAnz1(N) = ZusAnz1(N + 1)
                            For K = 1 To ZusAnz1(N)
                                ZusName1(N, K) = ZusName1(N + 1, K)
                                ZusNameK1(N, K) = ZusNameK1(N + 1, K)
                            Next K
                        Next N
                    End If                      'Sortierindex nachrücken
                    For K = J To EndIndex - 1
                        DesSort(K) = DesSort(K + 1)
                    Next K
                    EndIndex = EndIndex - 1
                End If
            Next I
        End If

        'Schriftgrad so einstellen, dass Desktiptorenblöcke auf eine Seite passen
        Schrift = New Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point, 0)

        T1 = 0                                'ZeilenHöhe
        For I = 1 To DesZahl
            If T1 < g.MeasureString(DesName(I), Schrift).Height Then T1 = g.MeasureString(DesName(I), Schrift).Height
        Next I
        ' Height candidate: DesZahl + 1 lines of height T1 fill y2 - y1.
        W = 10 * (y2 - y1) / T1 / (DesZahl + 1)

        T2 = 0                                'Breite der Zeilenbeschriftung
        For I = 1 To DesZahl
            If T2 < g.MeasureString(DesName(I), Schrift).Width Then T2 = g.MeasureString(DesName(I), Schrift).Width
        Next I
        ' Half a unit of margin is added to the label width and, below, to the column width S1.
        T2 = T2 + 0.5
        S1 = 0                                'Spaltenbreite
        For I = 1 To EndIndex
            If S1 < g.MeasureString(DesNameK1(I), Schrift).Width Then S1 = g.MeasureString(DesNameK1(I), Schrift).Width
        Next I
        ' S1 must hold the widest representative text; under NumberFlag 1 a 0 gives an empty
        ' string.
        For I = 1 To DesZahl
            For J = 1 To EndIndex
                If NumberFlag = 0 Or NumberFlag = 2 Then                                         '16.02.16
                    If OptDesTyp2 Or OptDesTyp3 Then X = Trim(Str(Code1(I, 2, J, 2)))             '2x2
                    If OptDesTyp4 Then X = Trim(Str(Code1(I, 3, J, 3)))                           '3x3
                End If
                If NumberFlag = 1 Then                                                                '16.02.16
                    If OptDesTyp2 Or OptDesTyp3 Then                                                  '2x2
                        If Code1(I, 2, J, 2) > 0 Then X = StrDup(Math.Abs(Code1(I, 2, J, 2)), "+") Else X = StrDup(Math.Abs(Code1(I, 2, J, 2)), "-")
                    End If
                    If OptDesTyp4 Then                                                                '3x3
                        If Code1(I, 3, J, 3) > 0 Then X = StrDup(Math.Abs(Code1(I, 3, J, 3)), "+") Else X = StrDup(Math.Abs(Code1(I, 3, J, 3)), "-")
                    End If
                End If
                If S1 < g.MeasureString(X, Schrift).Width Then S1 = g.MeasureString(X, Schrift).Width    'nur noch horizontal (9.9.2017)
            Next J
        Next I
        S1 = S1 + 0.5
        ' Width candidate: the label column plus EndIndex columns of width S1 fill x2 - x1; the
        ' smaller of W and U1 becomes the size, at most 12.
        U1 = 10 * (x2 - x1) / (T2 + EndIndex * S1)

        If U1 < W Then W = U1               'Faktoren zur Umrechnung der Breite von Pixel in mm bestimmen
        If W > 12 Then W = 12

        'Maße mit dem endgültigen Schriftgrad neu bestimmen
        Schrift = New Font("Arial", W, FontStyle.Bold, GraphicsUnit.Point, 0)

        T1 = 0
        For I = 1 To DesZahl
            If T1 < g.MeasureString(DesName(I), Schrift).Height Then T1 = g.MeasureString(DesName(I), Schrift).Height
        Next I
        T2 = 0
        For I = 1 To DesZahl
            If T2 < g.MeasureString(DesName(I), Schrift).Width Then T2 = g.MeasureString(DesName(I), Schrift).Width
        Next I
        T2 = T2 + 0.5
        S1 = 0
        For I = 1 To EndIndex
            If S1 < g.MeasureString(DesNameK1(I), Schrift).Width Then S1 = g.MeasureString(DesNameK1(I), Schrift).Width
        Next I
        For I = 1 To DesZahl
            For J = 1 To EndIndex
                If NumberFlag = 0 Or NumberFlag = 2 Then                                         '16.02.16
                    If OptDesTyp2 Or OptDesTyp3 Then X = Trim(Str(Code1(I, 2, J, 2)))             '2x2
                    If OptDesTyp4 Then X = Trim(Str(Code1(I, 3, J, 3)))                           '3x3
                End If
                If NumberFlag = 1 Then                                                              '16.02.16
                    If OptDesTyp2 Or OptDesTyp3 Then                                                '2x2
                        If Code1(I, 2, J, 2) > 0 Then X = StrDup(Math.Abs(Code1(I, 2, J, 2)), "+") Else X = StrDup(Math.Abs(Code1(I, 2, J, 2)), "-")
                    End If
                    If OptDesTyp4 Then                                                              '3x3
                        If Code1(I, 3, J, 3) > 0 Then X = StrDup(Math.Abs(Code1(I, 3, J, 3)), "+") Else X = StrDup(Math.Abs(Code1(I, 3, J, 3)), "-")
                    End If
                End If
                If S1 < g.MeasureString(X, Schrift).Width Then S1 = g.MeasureString(X, Schrift).Width
            Next J
        Next I
        S1 = S1 + 0.5
        ' S2 and U2 start as spare width and height and become the left and top offsets, a third
        ' and a half as in CIMDruck.
        S2 = x2 - x1 - T2 - EndIndex * S1                        'MatrixBreite
        U2 = y2 - y1 - T1 - 52 - DesZahl * (T1 + 1)              'MatrixHöhe
        S2 = (x1 + S2) / 3
        U2 = (y1 + U2) / 2

        'Überschrift drucken
        g.DrawString("CI-Matrix " + CIMDateiName, Schrift, Brushes.Black, S2, U2)            'Überschrift

        'Spaltenbeschriftungen eintragen
        Schrift = New Font("Arial", W, FontStyle.Regular, GraphicsUnit.Point, 0)
        ' Column names are centred in columns S1 wide, starting at T2 + 13.
        PosX = T2 + 13
        PosY = 50
        For I = 1 To EndIndex
            g.DrawString(DesNameK1(I), Schrift, Brushes.Black, S2 + PosX + (S1 - g.MeasureString(DesNameK1(I), Schrift).Width) / 2, U2 + PosY)    'Name
            If I < EndIndex Then PosX = PosX + S1
        Next I

        'Zeilenbeschriftungen eintragen
        PosX = 10
        PosY = 52
        For I = 1 To DesZahl
            PosY = PosY + T1 + 1
            g.DrawString(DesName(I), Schrift, Brushes.Black, S2 + PosX, U2 + PosY)
        Next I

        'eigentlichen Zeileninhalt darstellen
        Q = 0
        R = 0
        PosY = 52
        ' Y picks the representative state: 3 for the 3x3 type, 2 otherwise.
        If OptDesTyp4 Then Y = 3 Else Y = 2
        For I = 1 To DesZahl
            PosY = PosY + T1 + 1
            PosX = T2 + 13
            For J = 1 To EndIndex
                ' With OptLeersektor a sector is skipped when its representative cell is 0; the
                ' diagonal test uses DesSort as in CIMDruck.
                If CIMFlag And ((I <> DesSort(J)) Or (Diag = 1)) And (Not (OptLeersektor) Or (Code1(I, Y, J, Y) <> 0)) Then
                    If OptDesTyp2 Or OptDesTyp3 Then                                     '2x2
                        If NumberFlag = 0 Or NumberFlag = 2 Then X = Str(Code1(I, 2, J, 2)) Else X = ""      '16.02.16
                        If NumberFlag = 1 And Code1(I, 2, J, 2) > 0 Then X = StrDup(Math.Abs(Code1(I, 2, J, 2)), "+")
                        If NumberFlag = 1 And Code1(I, 2, J, 2) < 0 Then X = StrDup(Math.Abs(Code1(I, 2, J, 2)), "-")
                        g.DrawString(X, Schrift, Brushes.Black, S2 + PosX + (S1 - g.MeasureString(X, Schrift).Width) / 2 - 4 / 10, U2 + PosY)
                    End If
                    If OptDesTyp4 Then                                                   '3x3
                        If NumberFlag = 0 Or NumberFlag = 2 Then X = Str(Code1(I, 3, J, 3)) Else X = ""
                        If NumberFlag = 1 And Code1(I, 3, J, 3) > 0 Then X = StrDup(Math.Abs(Code1(I, 3, J, 3)), "+")
                        If NumberFlag = 1 And Code1(I, 3, J, 3) < 0 Then X = StrDup(Math.Abs(Code1(I, 3, J, 3)), "-")
                        g.DrawString(X, Schrift, Brushes.Black, S2 + PosX + (S1 - g.MeasureString(X, Schrift).Width) / 2 - 4 / 10, U2 + PosY)
                    End If
                    ' Q and R grow only for printed cells, so the frames end at the last printed
                    ' cell.
                    If PosX > Q Then Q = PosX   'maximale Ausdehnung links
                    If PosY > R Then R = PosY   'maximale Ausdehnung oben
                End If
                PosX = PosX + S1
            Next J
        Next I
        g.DrawRectangle(Stift, S2, U2 + 45, Q + S1, R + T1 - 45)            'Rahmen um die Matrix zeichnen
        g.DrawRectangle(Stift, S2 + T2 + 13, U2 + 52 + T1, Q + S1 - T2 - 13, R - 52)      'und das Feld für die Spaltenüberschrift
    End Sub

    ''' <summary>
    ''' Runs GenDzlEdit and then shows only column 0 of grdDzl, so only block names can be edited;
    ''' the window shrinks to 600 pixels and the buttons are placed again around its centre, 38
    ''' pixels apart, with cmdNeu and cmdCut 90 pixels further left each.
    ''' </summary>
    Public Sub GenDzlEdit_bin()
        Dim I As Integer
        GenDzlEdit()            'wie bei Bearbeiten GenDzlEdit()

        'grdDzl einschränken
        With frmDzlEdit
            For I = 1 To 9                     'alle Spalten, ausser der ersten ausblenden
                .grdDzl.Columns(I).Visible = False
            Next I
            frmDzlEdit.Width = 600
            frmDzlEdit.grdDzl.Width = 550

            .cmdDown.Left = .Width / 2 - 85
            .cmdUp.Left = .cmdDown.Left + 38
            .cmdLeft.Left = .cmdUp.Left + 38
            .cmdRight.Left = .cmdLeft.Left + 38
            .cmdNamen.Left = .cmdRight.Left + 38
            .cmdEnde.Left = .cmdNamen.Left + 100
            .cmdNeu.Left = .cmdDown.Left - 90
            .cmdCut.Left = .cmdNeu.Left - 90
        End With
    End Sub

    ''' <summary>
    ''' Returns the program to an empty project: disables the file, matrix and analysis menu items,
    ''' restores option defaults, clears names, texts and CIM, sets all block counts to 0, resets
    ''' state colours and index data, and closes frmSAusgabe if it is shown.
    ''' </summary>
    Public Sub ResetScW()
        Dim I As Integer, J As Integer, K As Integer, L As Integer
        'MenuEinträge löschen
        With frmMain
            .mnuSlmLaden.Enabled = False                           'Datei-Menüeinträge
            .mnuDzlSpeichern.Enabled = False
            .mnuProjectInfo.Enabled = False
            .mnuExport.Enabled = False
            .mnuImport.Enabled = False
            .mnuCiBearbeiten.Enabled = False                       'CI-Matrix-Menüeinträge
            .mnuDzlList.Enabled = False
            .mnuCISector.Enabled = False
            .mnuIndex.Enabled = False
            .mnuBooksWorkbookColumns.Enabled = False                 '2019
            .mnuBooksWorkbookRows.Enabled = False
            .mnuCiStandard.Enabled = False
            .mnuFaktor.Enabled = False
            .mnuTransponieren.Enabled = False
            .mnuCiEnsMit.Enabled = False
            .mnuCIEnsDis.Enabled = False
            .mnuZufall.Enabled = False
            .mnuZusBest.Enabled = False
            .mnuCiStatAtt.Enabled = False
            .mnuSystemGrid.Enabled = False                         'Analyse-Menüeinträge
            .mnuProfilAnaP.Enabled = False
            .mnuDesPower.Enabled = False
            .mnuCiEinzel.Enabled = False
            .mnuKonsStat.Enabled = False
            .mnuEinflAna.Enabled = False
            .mnuKommentareZeigen.Enabled = False
            .mnuPresentation.Enabled = False
        End With

        'Optionswerte rücksetzen (4.08.17)
        SGrad = 9
        ' Option defaults; EnsZahl and SznZahl are cleared along with them.
        LimitZusZahl = 9
        OptAus1 = False
        OptAus3 = True
        CycleFlag = False           '21.04.18
        EssayFlag = False           '21.04.18
        OptSort1 = True
        OptSort2 = False
        OptSort3 = False
        OptSort4 = False
        OptSort5 = False
        OptSort6 = False
        OptLeerspalte = False       '9.5.2013
        OptDesTyp1 = True
        OptDesTyp2 = False
        OptDesTyp3 = False
        OptDesTyp4 = False
        SznZahl = 0                 'macht sonst Schwierigkeiten
        EnsZahl = 0                 'macht Schwierigkeiten, wenn CI's nicht gleichzeitig gewählt werden
        Imax = 0                    'Anzahl Iterationsschritte
        KonFlag = False
        ForceFlag = True
        OptSuk = 1
        CIMFlag = False
        ProtFlag = False
        CimMod = False
        DzlMod = False
        CimOpen = False
        Solver = True
        WahlFlag = False           '16.9.2015
        FilterFlag = False         '21.4.2018
        FlagIndex = False          '2.1.2016
        N_MonteCarlo = 10000       '23.11.2015
        frmOptAus.opt4.Checked = True    '2.1.16
        frmOptAus.opt5.Enabled = False   '19.1.19
        frmOptAus.txtMC.Enabled = False  '  "
        EnsFilePath = "\"          '8.09.18

        'DateiPfad und Dateinamen löschen
        CIMDateiName = ""
        ' Names, texts and CIM are cleared using the current DesZahl and ZusZahl, so this must run
        ' before both are set to 0. Row 0 of Texte holds the project text.
        For J = 0 To DesZahl : Texte(0, J) = "" : Next J
        For I = 1 To DesZahl
            DesName(I) = ""                        'alles Löschen
            DesNameK(I) = ""
            For J = 0 To DesZahl
                Texte(I, J) = ""
            Next J
            For J = 1 To ZusZahl(I)
                ZusName(I, J) = ""
                ZusNameK(I, J) = ""
            Next J
        Next I
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    For L = 1 To ZusZahl(K)
                        CIM(I, J, K, L) = 0
                    Next L
                Next K
            Next J
        Next I
        For I = 1 To DesZahl
            ZusZahl(I) = 0
        Next I
        DesZahl = 0

        ' Colours use fixed ranges, 199 blocks and 9 states, as DesZahl is already 0 here;
        ' "FFFFFF" is what DzlList treats as no colour and GenDzlEdit shows as white.
        For I = 1 To 199                       'Zusatzdeskriptoren - Farben   (26.11.2012)
            For J = 1 To 9
                ZusColor(I, J) = "FFFFFF"
            Next J
        Next I

        'Index-Variablen auf den Kenntnisstand von 02.01.2016 rücksetzen
        AssCount = 0
        ' Index data is cleared over fixed ranges: 9 indices, blocks 0 to 199 and 9 states.
        For I = 1 To 9
            For J = 0 To 199
                For K = 1 To 9
                    ZusAss(I, J, K) = 0
                Next K
                AssTexte(J, I) = ""
            Next J
            AssType(I) = 0
        Next I

        'falls frmSAusgabe geöffnet ist, wird sie geschlossen, 6.09.17
        If frmSAusgabe.Visible Then frmSAusgabe.Close()
    End Sub

    ''' <summary>
    ''' Rebuilds the working scenario lists SznList, gList, KO, NIK, WT, IdxS and SznTitel from the
    ''' master lists SznList0, gList0, KO0, NIK0, W0, IdxS0 and SznTitel0, keeping only scenarios
    ''' that match the marks in frmZusbest.grdZus. For a block with at least one "X" mark the
    ''' scenario's state of that block must be marked; a block without marks accepts any state. Kept
    ''' scenarios stay in master order and SznZahl becomes their count.
    ''' </summary>
    Public Sub ExecFilter()
        Dim I As Integer = 0, J As Integer, K As Integer, L As Integer, M As Integer, N As Boolean, Y As Boolean, Z As Integer
        'alle Szenarien durchsuchen, ob Teilmenge erfüllt
        For J = 1 To SznZahl0
            N = True
            L = 0
            For K = 1 To DesZahl
                ' The scenario's state for block K is the single digit at character 2 * K of its
                ' master entry, so states 1 to 9 fit; L is the row of block K's heading, laid out
                ' as in ZustandsWahl. Example: for the first block with digit 2, row 2 must hold
                ' "X" whenever any of that block's rows does.
                M = Val(Mid(SznList0(J), 2 * K, 1))   '2 K - 1 wg Deskriptornamen)
                Y = False
                For Z = 1 To ZusZahl(K)
                    If frmZusbest.grdZus(1, L + Z).Value = "X" Then Y = True
                Next Z
                If Y And frmZusbest.grdZus(1, L + M).Value <> "X" Then N = False        'wenn "ja", dann True, und sonst False
                L = L + ZusZahl(K) + 1
            Next K

            'Szenario ist Teilmenge, "Ja"-Szenario gefunden, Index übernehmen
            If N Then
                I = I + 1
                SznList(I) = SznList0(J)
                gList(I) = gList0(J)
                KO(I) = KO0(J)
                NIK(I) = NIK0(J)
                WT(I) = W0(J)
                For Z = 1 To AssCount
                    IdxS(Z, I) = IdxS0(Z, J)
                Next Z
                SznTitel(I) = SznTitel0(J)
            End If
        Next J
        ' With no scenario kept SznZahl becomes 0.
        SznZahl = I
    End Sub

    ''' <summary>
    ''' Writes the blocks and their state names as an HTML table into frmAusgabe.webAusgabe, in font
    ''' size SGrad. If any state colour differs from "FFFFFF", the table has no border, headings are
    ''' white on black, each state row takes its ZusColor and an empty row of height SGrad separates
    ''' blocks; otherwise the table is bordered with fixed heading and state colours.
    ''' </summary>
    Public Sub DzlList()
        'Datenliste als Webdokument anzeigen
        Dim S As String, FarbInfo As String, B As Boolean = False
        Dim I As Integer, J As Integer
        For I = 1 To DesZahl                 'ZusColorGrid vorbereiten     26.11.2012
            For J = 1 To ZusZahl(I)
                If ZusColor(I, J) <> "FFFFFF" Then B = True             'wenn Hintergr.-Farbinfo vorhanden
            Next J
        Next I
        S = "<html><center><font face='Arial'>"
        If B Then
            S = S + "<table border='0' rules='all' cellpadding='5' style='font-size:" + Str(SGrad) + "pt' align='center'>"
        Else
            S = S + "<table border='1' rules='all' cellpadding='5' style='font-size:" + Str(SGrad) + "pt' align='center'>"
        End If

        For I = 1 To DesZahl                 'Hauptdeskriptor- und -zustandsnamen
            If B Then S = S + "<tr><td bgcolor='#000000' style='color:#FFFFFF'><b>" Else S = S + "<tr><td bgcolor='#9AACBB'><b>"
            S = S + DesName(I)
            S = S + "&nbsp;&nbsp;&nbsp;</b></td></tr>"
            For J = 1 To ZusZahl(I)
                If B Then FarbInfo = ZusColor(I, J) Else FarbInfo = "EEEEEE"
                S = S + "<tr><td bgcolor='#" + FarbInfo + "'>&nbsp;&nbsp;&nbsp;"
                S = S + ZusName(I, J)
                S = S + "</td></tr>"
            Next J
            If I < DesZahl And B Then S = S + "<tr><td height=" + Str(SGrad) + "></td></tr>"
        Next I
        frmAusgabe.webAusgabe.DocumentText = S + "</table></center></html>"
    End Sub

    ''' <summary>
    ''' Bubble-sorts the working scenario lists in place: neighbours are swapped and passes repeat
    ''' until one makes no swap. Each enabled OptSort option adds a reason to swap: ascending
    ''' SznList, descending gList, KO and WT, ascending NIK, ascending IdxS of index AssSort; with
    ''' only OptSort1 on nothing moves. The parallel lists, each scenario's IdxS entries and
    ''' SznTitel are swapped together so each scenario's data stays in line.
    ''' </summary>
    Public Sub Sort()
        'Szenarioliste anhand der gewählten Kriterien sortieren
        Dim I As Integer, J As Integer, K As Integer
        Dim G As Double
        Dim Sortflag1 As Boolean, Sortflag2 As Boolean, A1 As String

        Do
            Sortflag1 = True
            For I = 1 To SznZahl - 1
                Sortflag2 = False
                ' Options combine with Or: with two on, a pair is swapped when either test holds.
                If OptSort2 And SznList(I) > SznList(I + 1) Then Sortflag2 = True     'Szenarioname
                If OptSort3 And gList(I) < gList(I + 1) Then Sortflag2 = True        'Stabilitätsgrad
                If OptSort4 And KO(I) < KO(I + 1) Then Sortflag2 = True              'Konsonanzgrad
                If OptSort5 And WT(I) < WT(I + 1) Then Sortflag2 = True
                If OptSort6 And NIK(I) > NIK(I + 1) Then Sortflag2 = True            '31.5.12
                If OptSort7 = True Then If IdxS(AssSort, I) > IdxS(AssSort, I + 1) Then Sortflag2 = True        'IndexWert   1.1.16
                If Sortflag2 = True Then                                                        'tauschen
                    A1 = SznList(I)
                    SznList(I) = SznList(I + 1)
                    SznList(I + 1) = A1
                    G = gList(I)
                    gList(I) = gList(I + 1)
                    gList(I + 1) = G
                    K = WT(I)
                    WT(I) = WT(I + 1)
                    WT(I + 1) = K
                    K = KO(I)
                    KO(I) = KO(I + 1)
                    KO(I + 1) = K
                    K = NIK(I)
                    NIK(I) = NIK(I + 1)
                    NIK(I + 1) = K
                    For J = 1 To AssCount                               'IndexMatrix tauschen
                        K = IdxS(J, I)
                        IdxS(J, I) = IdxS(J, I + 1)
                        IdxS(J, I + 1) = K
                    Next J
                    A1 = SznTitel(I)
                    SznTitel(I) = SznTitel(I + 1)
                    SznTitel(I + 1) = A1
                    Sortflag1 = False
                End If
            Next I
        Loop Until Sortflag1

        'ursprüngliche SzList und gList mit resultierendem Sortierergebnis überschreiben (19.11.2014)
        If SelectManag = False And MacroFlag = False Then
            ' Unless SelectManag or MacroFlag is set, the sorted lists overwrite the masters, so
            ' later ExecFilter runs start from this order; as SznZahl0 takes SznZahl, sorting
            ' after a filter makes the filtered subset the new master list.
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
        End If

    End Sub
End Module
