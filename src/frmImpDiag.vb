Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Public Class frmImpDiag

    ''' <summary>
    ''' Grid geometry in pixels. DX and DY are the width and height of one box; a box plus its lane
    ''' takes 2·DX by 2·DY. DR is the corner radius (0.1·DX). DXR and DYR are slightly less than DX
    ''' and DY, so that half of them puts an arrow end just inside a box edge.
    ''' </summary>
    Dim DX, DY, DR, DXR, DYR As Integer
    ''' <summary>
    ''' Loop counters are fields rather than locals because Horizontal and Vertical read i and j and
    ''' write k and l directly, and ImpactDiagramm keeps using them after those calls return.
    ''' </summary>
    Dim i, j, k, l As Integer
    ''' <summary>
    ''' N columns and M rows of the factor grid. Nx and Ny walk that grid row by row while factors
    ''' are placed.
    ''' </summary>
    Dim Nx, Ny, N, M As Integer
    ''' <summary>
    ''' u is reused as a count, a swap temporary, an edge rank and the focus sum. t1 and t2 index
    ''' lane columns and lane rows.
    ''' </summary>
    Dim t1, t2, u, vi, vj As Integer
    ''' <summary>
    ''' q is the cell count of the path being built, but DefArrow, the legend and the label code
    ''' also overwrite it, so it must not hold a value across those calls. t is the drawing pass (1
    ''' or 2), which DefArrow reads to choose colors.
    ''' </summary>
    Dim q, s, t As Integer
    Dim X, Y, Z As Integer
    ''' <summary>
    ''' CI holds each routed edge's impact value by edge number. CMax is the largest absolute impact
    ''' among the selected states, not counting Code99, and is forced to at least 1 so the width
    ''' formulas never divide by zero.
    ''' </summary>
    Dim CI(), CMax As Integer
    ''' <summary>
    ''' Largest stroke width for an arrow. DefArrow sets it and the legend reuses the last value.
    ''' </summary>
    Dim SMax As Integer
    ''' <summary>
    ''' Centre x and top y of the save strip drawn at the bottom of the form; ReadClick hit-tests
    ''' against these and Lcmd.
    ''' </summary>
    Dim Xcmd, Ycmd As Integer
    Dim Xm, Ym As Integer
    Dim X1, X2 As Integer
    Dim Y1, Y2 As Integer
    Dim X0, Y0 As Integer
    Dim X_0, X_1 As Integer
    Dim Y_0, Y_1 As Integer
    ''' <summary>
    ''' CPA(c, r) counts edges routed along vertical lane column c beside box row r. It is compared
    ''' to choose the emptier of the two lanes flanking a column.
    ''' </summary>
    Dim CPA(,) As Integer
    ''' <summary>
    ''' CPB(c, r) counts edges routed along horizontal lane row r beside box column c, used the same
    ''' way for the lanes above and below a row.
    ''' </summary>
    Dim CPB(,) As Integer
    Dim XCc, YCc As Integer
    Dim k1, k2 As Integer
    Dim l1, l2 As Integer
    Dim PathOpt As Integer
    Dim Traf1, Traf2 As Integer
    ''' <summary>
    ''' PW lists the edges found in one lane, in placement order. gPW holds their sort keys at
    ''' matching positions.
    ''' </summary>
    Dim PW() As Integer
    Dim gPW() As Integer
    ''' <summary>
    ''' Grid column and row (both 1-based) of each factor, filled row by row; e.g. with N = 3,
    ''' factor 4 sits at (1, 2).
    ''' </summary>
    Dim XC(), YC() As Integer
    ''' <summary>
    ''' PX(z, n) and PY(z, n) are the n-th lane cell of edge z, for n = 1..PCount(z). Lane column c
    ''' lies between box columns c and c+1, and lane row r between box rows r and r+1; index 0 is
    ''' the outer lane left of or above the grid.
    ''' </summary>
    Dim PX(,) As Integer
    Dim PY(,) As Integer
    Dim Tmax As Integer
    Dim Focus As Integer
    Dim Switch As Integer
    Dim Szn_local() As Integer
    Dim Lcmd As Integer
    Dim TL, TLT As Long
    Dim F As Single
    Dim XCP(,) As Single
    Dim YCP(,) As Single
    ''' <summary>
    ''' XP(z, c) is the pixel x at which edge z runs in vertical lane column c. YP(z, r) is the
    ''' pixel y of edge z in horizontal lane row r.
    ''' </summary>
    Dim XP(,) As Single
    Dim YP(,) As Single
    Dim dp, s1, s2, s3, s4, w As Single
    Dim Scal As Single
    Dim TP(,,,) As Byte
    ''' <summary>
    ''' Flag marks a finished bubble-sort pass. FocusFlag tells whether a focus factor is set.
    ''' SwitchFlag tells whether any locally cycled state differs from the scenario.
    ''' </summary>
    Dim Flag, FocusFlag, SwitchFlag As Boolean
    ''' <summary>
    ''' B receives the 28 outline points of a rounded box from Box. P receives the arrowhead polygon
    ''' from ArrowPoint.
    ''' </summary>
    Dim B(27), P(5) As System.Drawing.PointF
    ''' <summary>
    ''' C is the small rectangle ArrowPoint builds under each arrowhead; it is filled with the
    ''' background first so the line beneath the head is hidden.
    ''' </summary>
    Dim P0, P1, P2, P3, P4, C(5) As System.Drawing.PointF
    Dim C1, C2, C3, C4, Delta As System.Drawing.PointF
    ''' <summary>
    ''' Path holds the spline points of one routed edge. SI holds the four points of a self-impact
    ''' loop.
    ''' </summary>
    Dim Path(), SI(3) As System.Drawing.Point
    Dim lblBal As System.Windows.Forms.Label
    Dim DName(), ZName() As String
    ''' <summary>
    ''' Set by DefArrow whenever a Code99 edge is drawn in color. It adds an extra violet legend
    ''' entry.
    ''' </summary>
    Dim KOFlag As Boolean

    ''' <summary>
    ''' Graphics obtained from CreateGraphics. It is recreated on each on-screen draw and is used
    ''' both to draw on the form and to measure text in both modes.
    ''' </summary>
    Dim HGrafik As System.Drawing.Graphics
    Dim SFarbe As New System.Drawing.Pen(System.Drawing.Color.Black), BlackPen As New System.Drawing.Pen(System.Drawing.Color.Black)
    Dim TFont, BFont As System.Drawing.Font
    Dim FBrush, TBrush, RBrush, BgBrush, WBrush As System.Drawing.Brush
    Dim TSize As SizeF

    ''' <summary>
    ''' Makes the form an MDI child of the default frmMain instance and shows that main form.
    ''' </summary>
    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Code zum Initialisieren erfolgt nach dem Aufruf von InitializeComponent().
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    ''' <summary>
    ''' Sizes the window relative to the main form, derives the grid from the factor count, copies
    ''' each factor's selected state and names, and prepares the fonts before the first Paint.
    ''' </summary>
    Private Sub frmImpDiag_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Shown

        Me.Text = X_ImpDia1
        Me.Width = 0.7 * frmMain.Width
        Me.Height = 0.85 * frmMain.Height
        Me.Left = 0.15 * frmMain.Width
        Me.Top = 0.01 * frmMain.Height

        ' Near-square grid. For example, 10 factors give N = ceil(3.16) = 4 and M = ceil(10/4) =
        ' 3.
        N = Math.Ceiling(Math.Sqrt(DesZahl))
        M = Math.Ceiling(DesZahl / N)
        ' Each column takes two DX (box plus lane), plus three DX of margin that include the
        ' legend on the right; each row takes two DY, plus two DY of margin. With N = 4 the width
        ' is split into 11·DX.
        DX = Me.Width / (2 * N + 3)
        DY = Me.Height / (2 * M + 2)

        ReDim DName(DesZahl)
        ReDim ZName(DesZahl)
        ReDim Szn_local(DesZahl)

        Dim nDes As Integer
        Dim nSzn As Integer
        For nDes = 1 To DesZahl
            ' The state of factor nDes is the single character at position 2·nDes of the scenario
            ' string; e.g. factor 3 reads character 6. Val of one character means only one digit
            ' per factor is read.
            Szn_local(nDes) = Val(Mid(SznList(SelScnNo), (2 * nDes), 1))
        Next

        For nDes = 1 To DesZahl
            DName(nDes) = DesName(nDes)
            nSzn = Szn_local(nDes)
            ' ZName keeps the state name matching each factor's local state; ReadClick updates it
            ' when a state is cycled.
            ZName(nDes) = ZusName(nDes, nSzn)
        Next

        ' The Graphics must exist before CalcFont, because CalcFont measures the names with it.
        HGrafik = Me.CreateGraphics
        CalcFont() 'Schriftgrößen berechnen

        ' Hidden label using the bold font at size F. In this form it is only hidden again, by
        ' ReadClick.
        lblBal = New Label
        With lblBal
            .Parent = Me
            .BorderStyle = 1
            .AutoSize = True
            .AutoEllipsis = False
            .Font = New System.Drawing.Font("Arial", F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))
            .TextAlign = ContentAlignment.MiddleCenter
            .Visible = False
            .BackColor = System.Drawing.Color.Black
            .ForeColor = System.Drawing.Color.White
        End With

        ' Start with no focus, so the first draw shows every arrow in color.
        FocusFlag = False
        Focus = 0
    End Sub

    ''' <summary>
    ''' Every paint redraws the whole diagram through the on-screen mode.
    ''' </summary>
    Private Sub frmImpDiag_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Me.Text = X_ImpDia1

        ImpactDiagramm(1)
    End Sub

    ''' <summary>
    ''' Type 1 draws on the form and also paints the save strip. Type 2 draws the same picture into
    ''' a larger bitmap and saves it to the file chosen in frmMain.dlgFileSave. All layout arrays
    ''' are rebuilt on every call.
    ''' </summary>
    Sub ImpactDiagramm(ByVal Type As Integer)

        'Type=1 Diagramm im Werkzeugfenster
        'Type=2 Bild für Drucken/Speichern

        Dim F2 As Single
        Dim LaneX, LaneY As Integer
        Dim t3(), t4(), PCount() As Integer
        Dim TQ(,,), TR(,,), HV(,,), VV(,,) As Integer
        Dim LegN, LegDY As Integer
        Dim tmp, cntB, cntA As Single
        Dim TX, ZX As String
        Dim Flag1, Flag2 As Boolean

        ' Reset here; DefArrow sets it again if a Code99 edge is drawn, which adds a legend entry
        ' at the end of this call.
        KOFlag = False

        'size original: 0.7*frmMain.width
        Dim Xx As Integer = 800 * Math.Sqrt(DesZahl)
        Dim Yy As Integer = Me.Height / Me.Width * Xx
        Dim BMP As New System.Drawing.Bitmap(Xx, Yy)
        Dim g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(BMP)

        If (Type = 1) Then

            ' Recomputed from the current window size, so a resize changes box and lane sizes on
            ' the next draw.
            DX = Me.Width / (2 * N + 3)
            DY = Me.Height / (2 * M + 2)
            CalcFont()

            ' The previous Graphics is disposed before a new one is taken for the current window
            ' size.
            If HGrafik IsNot Nothing Then HGrafik.Dispose()
            HGrafik = Me.CreateGraphics
            HGrafik.Clear(Color.White)

            ' The save strip sits centred near the bottom edge, above the caption-height
            ' allowance. ReadClick uses the same Xcmd, Ycmd and Lcmd to detect a click on it.
            Xcmd = Me.Width \ 2
            Ycmd = Me.Height - 1.7 * SystemInformation.CaptionHeight - 25
            If TFont IsNot Nothing Then TFont.Dispose()
            TFont = New System.Drawing.Font("Arial", 8, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
            Lcmd = HGrafik.MeasureString(X_frmSAusgabe_Speichern, TFont).Width
            TBrush = System.Drawing.Brushes.LightSteelBlue
            HGrafik.FillRectangle(TBrush, Xcmd - Lcmd \ 2 - 10, Ycmd, Lcmd + 20, 20)
            SFarbe.Color = Color.WhiteSmoke
            SFarbe.Width = 1
            HGrafik.DrawRectangle(SFarbe, Xcmd - Lcmd \ 2 - 10, Ycmd, Lcmd + 20, 20)
            SFarbe.Color = Color.Gray
            HGrafik.DrawRectangle(SFarbe, Xcmd - Lcmd \ 2 - 11, Ycmd - 1, Lcmd + 22, 22)
            TBrush = System.Drawing.Brushes.Black
            HGrafik.DrawString(X_frmSAusgabe_Speichern, TFont, TBrush, Xcmd - Lcmd \ 2, Ycmd + 1)

            ' Scal caps the stroke width before division by the square root of the factor count in
            ' DefArrow. LegDY is the vertical spacing between legend rows.
            Scal = 12
            LegDY = 50

        Else

            g.Clear(System.Drawing.Color.White)
            ' In bitmap mode the grid is laid out on the bitmap size instead of the window size.
            DX = Xx / (2 * N + 3)
            DY = Yy / (2 * M + 2)
            ' The font size and the stroke cap are scaled by the bitmap-to-window ratio and F is
            ' restored from F2 at the end. For example, F = 8 with a 1000 px window and a 2400 px
            ' bitmap gives F = 19.2 and Scal = 28.8.
            F2 = F
            F = F * Xx / Me.Width
            Scal = 12 * F / F2
            LegDY = 100

        End If

        FBrush = System.Drawing.Brushes.Beige
        TBrush = System.Drawing.Brushes.Beige
        RBrush = System.Drawing.Brushes.Red
        BgBrush = System.Drawing.Brushes.White

        ' Find the largest absolute impact between the selected states of all factor pairs, self
        ' impacts included, skipping Code99 values.
        CMax = 0

        Flag1 = False
        For i = 1 To DesZahl
            For j = 1 To DesZahl
                vi = Szn_local(i)
                vj = Szn_local(j)
                If Math.Abs(CIM(i, vi, j, vj)) > CMax _
                    And CIM(i, vi, j, vj) <> Code99 Then CMax = Math.Abs(CIM(i, vi, j, vj))
            Next j
        Next i

        ' With no usable impact, CMax becomes 1 so divisions stay defined, and Flag1 stays False,
        ' which suppresses the legend.
        If CMax = 0 Then
            CMax = 1
        Else
            Flag1 = True
        End If

        ' For example, DX = 100 gives DR = 10 and DXR = 95.
        DR = 0.1 * DX
        DXR = DX - 0.5 * DR
        DYR = DY - 0.5 * DR

        ' Edge arrays are sized for up to DesZahl² edges, one per ordered factor pair.
        ReDim XC(DesZahl)
        ReDim YC(DesZahl)
        ReDim CPA(N, M)
        ReDim CPB(N, M)
        ReDim PW(DesZahl * DesZahl)
        ReDim gPW(DesZahl * DesZahl)
        ReDim t3(DesZahl * DesZahl)
        ReDim t4(DesZahl * DesZahl)
        ReDim PX(DesZahl * DesZahl, 5 * N)
        ReDim PY(DesZahl * DesZahl, 5 * N)
        ReDim PCount(DesZahl * DesZahl)
        ReDim TP(DesZahl, DesZahl, N + 1, M + 1)
        ReDim XCP(N, M)
        ReDim YCP(N, M)
        ReDim XP(DesZahl * DesZahl, N)
        ReDim YP(DesZahl * DesZahl, M)
        ReDim CI(DesZahl * DesZahl)

        'Koordinaten der Einflussfaktoren
        Nx = 0
        Ny = 1
        For i = 1 To DesZahl

            Nx = Nx + 1
            If Nx > N Then
                Nx = 1
                Ny = Ny + 1
            End If
            XC(i) = Nx
            YC(i) = Ny

        Next i

        ' Z counts edges found so far and becomes the edge number used by Horizontal and Vertical.
        Z = 0
        u = 0

        'Untersuchung Verbindungen
        For i = 1 To DesZahl
            For j = 1 To DesZahl

                vi = Szn_local(i)
                vj = Szn_local(j)
                If CIM(i, vi, j, vj) <> 0 And i <> j Then 'Eine Verbindung
                    Z = Z + 1 'Anzahl Verbindungen
                    t3(Z) = i 'Einflussfaktor A
                    t4(Z) = j 'Einflussfaktor B
                    q = 0
                    CI(Z) = CIM(i, vi, j, vj)

                    ' k1..k2 is the span of lane columns between the two factors, used to sample
                    ' lane occupancy.
                    If XC(i) < XC(j) Then
                        k1 = XC(i)
                        k2 = XC(j) - 1
                    Else
                        k2 = XC(i) - 1
                        k1 = XC(j)
                    End If

                    ' Traf1 is the busiest segment of the lane below the source row and Traf2 the
                    ' busiest of the lane above. LaneY is chosen here but used only when both
                    ' factors share a row.
                    Traf1 = 0
                    For k = k1 + 1 To k2 ' Horizontale Gassen durchsuchen

                        If CPB(k, YC(i)) > Traf1 Then Traf1 = CPB(k, YC(i)) 'Optimale Pfadberechnung in Abh. der horiz. Gassenbelegung
                    Next k

                    Traf2 = 0
                    For k = k1 + 1 To k2

                        If CPB(k, YC(i) - 1) > Traf2 Then Traf2 = CPB(k, YC(i) - 1)
                    Next k

                    ' The lane below (row YC(i)) is taken only when the lane above is strictly
                    ' busier; on a tie the path uses the lane above.
                    If Traf2 > Traf1 Then PathOpt = 1 Else PathOpt = 2

                    If PathOpt = 1 Then LaneY = YC(i) Else LaneY = YC(i) - 1

                    ' Same row: one cell per lane column crossed. For example, from column 1 to 3
                    ' the cells are (1, LaneY) and (2, LaneY), so PCount = 2; going leftwards they
                    ' are listed in reverse.
                    If YC(i) = YC(j) Then

                        If XC(i) < XC(j) Then
                            k1 = XC(i)
                            k2 = XC(j) - 1

                            For k = XC(i) To XC(j) - 1
                                q = q + 1
                                PX(Z, q) = k
                                PY(Z, q) = LaneY
                            Next k

                        Else
                            k2 = XC(i) - 1
                            k1 = XC(j)

                            For k = XC(i) - 1 To XC(j) Step -1
                                q = q + 1
                                PX(Z, q) = k
                                PY(Z, q) = LaneY
                            Next k

                        End If

                        PCount(Z) = q

                        ' Only the segments between the first and last cell add load. Later edges
                        ' see this count when picking their lane.
                        For k = k1 + 1 To k2

                            CPB(k, LaneY) = CPB(k, LaneY) + 1 'Multiplexer Auswertung. Addiere 1 an beiden Rändern der b-ten Zelle.

                        Next k

                        ' Neighbouring factors share a single crossing, which is counted in CPA
                        ' instead.
                        If k1 = k2 Then CPA(k1, LaneY) = CPA(k1, LaneY) + 1

                    End If

                    ' l1..l2 is the row span between the factors, used the same way for the
                    ' vertical lanes left and right of the source column.
                    If YC(i) < YC(j) Then l1 = YC(i) : l2 = YC(j) - 1 Else l2 = YC(i) - 1 : l1 = YC(j)

                    Traf1 = 0
                    For l = l1 + 1 To l2 'vertikale Sub und Überquerungen
                        If CPA(XC(i), l) > Traf1 Then Traf1 = CPA(XC(i), l)
                    Next l

                    Traf2 = 0
                    For l = l1 + 1 To l2
                        If CPA(XC(i) - 1, l) > Traf2 Then Traf2 = CPA(XC(i) - 1, l)
                    Next l

                    ' The lane right of the source column is taken only when the left lane is
                    ' strictly busier; ties go to the left lane (XC(i) − 1).
                    If Traf2 > Traf1 Then PathOpt = 1 Else PathOpt = 2

                    If PathOpt = 1 Then LaneX = XC(i) Else LaneX = XC(i) - 1

                    ' Same column: one cell per lane row crossed, top-down or bottom-up depending
                    ' on direction, with the load update mirrored from the same-row case.
                    If XC(i) = XC(j) Then

                        If YC(i) < YC(j) Then

                            l1 = YC(i)
                            l2 = YC(j) - 1

                            For l = l1 To l2

                                q = q + 1
                                PX(Z, q) = LaneX
                                PY(Z, q) = l

                            Next l

                        Else

                            l2 = YC(i) - 1
                            l1 = YC(j)

                            For l = l2 To l1 Step -1

                                q = q + 1
                                PX(Z, q) = LaneX
                                PY(Z, q) = l

                            Next l

                        End If

                        PCount(Z) = q

                        For l = l1 + 1 To l2

                            CPA(LaneX, l) = CPA(LaneX, l) + 1

                        Next l

                        If l1 = l2 Then CPB(LaneX, l1) = CPB(LaneX, l1) + 1

                    End If

                    ' Diagonal pair. Traf1 and Traf2 are the highest lane counts sampled for the
                    ' two corner choices, so the L-shape turns where the sampled lanes are
                    ' emptier.
                    If XC(i) <> XC(j) And YC(i) <> YC(j) Then

                        If XC(i) < XC(j) Then XCc = XC(j) - 1 Else XCc = XC(j)
                        If YC(i) < YC(j) Then YCc = YC(j) - 1 Else YCc = YC(j)

                        Traf1 = 0

                        If XC(i) < XC(j) Then k1 = XC(i) : k2 = XC(j) - 1 Else k2 = XC(i) - 1 : k1 = XC(j) ' vordere Spalte untersuchen

                        ' Adjacent columns have no lane segment between them, so nothing is
                        ' sampled.
                        If Math.Abs(XC(i) - XC(j)) > 1 Then ' nur wenn Einflussfaktoren nicht benachbart

                            For k = k1 + 1 To k2

                                If CPB(k, YCc) > Traf1 Then Traf1 = CPB(k, YCc)

                            Next k

                        End If

                        If YC(i) < YC(j) Then l1 = YC(i) : l2 = YC(j) - 1 Else l2 = YC(i) - 1 : l1 = YC(j) ' vordere Zeile (horizontal) untersuchen

                        If Math.Abs(YC(i) - YC(j)) > 1 Then

                            For l = l1 + 1 To l2

                                If CPA(XCc, l) > Traf1 Then Traf1 = CPA(XCc, l)

                            Next l

                        End If

                        If YC(i) < YC(j) Then YCc = YC(j) - 1 Else YCc = YC(j) 'hintere Spalte (vertikal) untersuchen
                        If XC(i) < XC(j) Then XCc = XC(i) Else XCc = XC(i) - 1

                        Traf2 = 0
                        If YC(i) < YC(j) Then k1 = YC(i) : k2 = YC(j) - 1 Else k2 = YC(i) - 1 : k1 = YC(j) 'hintere zeile (horizontal) untersuchen

                        If Math.Abs(YC(i) - YC(j)) > 1 Then

                            For k = k1 + 1 To k2

                                If CPB(XCc, k) > Traf2 Then Traf2 = CPB(XCc, k)

                            Next k

                        End If

                        If XC(i) < XC(j) Then l1 = XC(i) : l2 = XC(j) - 1 Else l2 = XC(i) - 1 : l1 = XC(j) 'hintere spalte (vertikal) untersuchen

                        If Math.Abs(XC(i) - XC(j)) > 1 Then

                            For l = l1 + 1 To l2

                                If CPA(l, YCc) > Traf2 Then Traf2 = CPA(l, YCc)

                            Next l

                        End If

                        ' PathOpt 1 (horizontal leg first) is chosen only when Traf2 is strictly
                        ' greater; on a tie the vertical leg comes first.
                        If Traf2 > Traf1 Then PathOpt = 1 Else PathOpt = 2

                        ' q is stepped back between the legs, so the second leg's first cell
                        ' overwrites the first leg's last cell and the corner appears once. For
                        ' example, (1,1) to (3,2) horizontal-first gives cells (1,1) and (2,1);
                        ' the vertical leg's cell (2,1) lands in the same slot, leaving PCount =
                        ' 2.
                        If PathOpt = 1 Then
                            Horizontal()
                            q = q - 1
                            Vertical()
                        Else
                            Vertical()
                            q = q - 1
                            Horizontal()
                        End If

                        PCount(Z) = q

                    End If

                End If

            Next j
        Next i

        ' Tmax is the highest load of any lane segment. It sizes the per-segment lists below, and
        ' DefArrow uses it to cap stroke width so a full lane still fits.
        Tmax = 0
        For t1 = 0 To N
            For t2 = 0 To M

                If CPA(t1, t2) > Tmax Then Tmax = CPA(t1, t2)
                If CPB(t1, t2) > Tmax Then Tmax = CPB(t1, t2)

            Next t2
        Next t1

        ' TQ(c, r, 0) counts the edges crossing vertical lane column c between lane rows r−1 and
        ' r, and TQ(c, r, 1..) lists their edge numbers. HV holds matching sort keys. TR and VV
        ' are the same for horizontal lane rows.
        ReDim TQ(N, M, Tmax)
        ReDim TR(N, M, Tmax)
        ReDim HV(N, M, Tmax)
        ReDim VV(N, M, Tmax)

        For t1 = 0 To N
            For t2 = 1 To M
                For i = 1 To Z

                    ' An edge crosses this segment when two consecutive cells sit in column t1 on
                    ' rows t2−1 and t2, in either order.
                    For j = 1 To PCount(i) - 1

                        If PX(i, j) = t1 _
                            And ((PY(i, j) = t2 - 1 And PY(i, j + 1) = t2) Or (PY(i, j) = t2 And PY(i, j + 1) = t2 - 1)) Then

                            TQ(t1, t2, 0) = TQ(t1, t2, 0) + 1
                            TQ(t1, t2, TQ(t1, t2, 0)) = i

                            ' The key drops by 100 for each place where the path enters or leaves
                            ' column t1 towards the left, so left-connected edges sort first and
                            ' are placed leftmost in the lane.
                            For k = 2 To PCount(i) '1. Val init
                                If PX(i, k) = t1 _
                                    And PX(i, k - 1) < t1 Then HV(t1, t2, TQ(t1, t2, 0)) = HV(t1, t2, TQ(t1, t2, 0)) - 100
                            Next k


                            For k = 1 To PCount(i) - 1   '2. Val init

                                If PX(i, k) = t1 _
                                    And PX(i, k + 1) < t1 Then HV(t1, t2, TQ(t1, t2, 0)) = HV(t1, t2, TQ(t1, t2, 0)) - 100

                            Next k

                            ' An edge with both factors in column t1 attaches to boxes on the
                            ' lane's left side, so it is weighted like a left connection.
                            If PX(i, 1) = t1 _
                                And XC(t3(i)) = t1 _
                                And XC(t4(i)) = t1 Then HV(t1, t2, TQ(t1, t2, 0)) = HV(t1, t2, TQ(t1, t2, 0)) - 100 'Initial und End für Kante in gleicher Spalte

                            ' The key rises by 100 for each connection towards the right, and for
                            ' same-column edges whose boxes lie right of the lane (column t1+1).
                            For k = 2 To PCount(i) '1.End

                                If PX(i, k) = t1 _
                                    And PX(i, k - 1) > t1 Then HV(t1, t2, TQ(t1, t2, 0)) = HV(t1, t2, TQ(t1, t2, 0)) + 100

                            Next k

                            For k = 1 To PCount(i) - 1  '2.End

                                If PX(i, k) = t1 _
                                    And PX(i, k + 1) > t1 Then HV(t1, t2, TQ(t1, t2, 0)) = HV(t1, t2, TQ(t1, t2, 0)) + 100

                            Next k

                            If PX(i, 1) = t1 _
                                And XC(t3(i)) = t1 + 1 _
                                And XC(t4(i)) = t1 + 1 Then HV(t1, t2, TQ(t1, t2, 0)) = HV(t1, t2, TQ(t1, t2, 0)) + 100 'Initial und End für Kante in gleicher Spalte

                            ' Tie-break inside a side. Left-connected edges gain 1 per cell in
                            ' this column and right-connected ones lose 1, so longer runs sit
                            ' nearer the lane's middle and short ones hug their side. The second
                            ' test sees the updated key.
                            If HV(t1, t2, TQ(t1, t2, 0)) <= -100 Or (XC(t3(i)) = t1 And XC(t4(i)) = t1) Then 'Initial links

                                For k = 1 To PCount(i)
                                    If PX(i, k) = t1 Then HV(t1, t2, TQ(t1, t2, 0)) = HV(t1, t2, TQ(t1, t2, 0)) + 1
                                Next k

                            End If
                            If HV(t1, t2, TQ(t1, t2, 0)) >= 100 Or (XC(t3(i)) = t1 + 1 And XC(t4(i)) = t1 + 1) Then ' End links

                                For k = 1 To PCount(i)
                                    If PX(i, k) = t1 Then HV(t1, t2, TQ(t1, t2, 0)) = HV(t1, t2, TQ(t1, t2, 0)) - 1
                                Next k

                            End If

                        End If

                    Next j
                Next i
            Next t2
        Next t1

        ' Same ordering for horizontal lanes: −100 per connection upwards (smaller PY) and +100
        ' per connection downwards, so upward-connected edges sit at the top of the lane.
        For t1 = 1 To N
            For t2 = 0 To M
                For i = 1 To Z

                    For j = 1 To PCount(i) - 1

                        If PY(i, j) = t2 _
                            And ((PX(i, j) = t1 - 1 And PX(i, j + 1) = t1) Or (PX(i, j) = t1 And PX(i, j + 1) = t1 - 1)) Then

                            TR(t1, t2, 0) = TR(t1, t2, 0) + 1
                            TR(t1, t2, TR(t1, t2, 0)) = i

                            For k = 2 To PCount(i) '1.Val init

                                If PY(i, k) = t2 _
                                    And PY(i, k - 1) < t2 Then VV(t1, t2, TR(t1, t2, 0)) = VV(t1, t2, TR(t1, t2, 0)) - 100

                            Next k
                            For k = 1 To PCount(i) - 1  '2.Val init

                                If PY(i, k) = t2 _
                                    And PY(i, k + 1) < t2 Then VV(t1, t2, TR(t1, t2, 0)) = VV(t1, t2, TR(t1, t2, 0)) - 100

                            Next k

                            If PY(i, 1) = t2 _
                                And YC(t3(i)) = t2 _
                                And YC(t4(i)) = t2 Then VV(t1, t2, TR(t1, t2, 0)) = VV(t1, t2, TR(t1, t2, 0)) - 100 'Initial und End für Kante in gleicher zeile

                            For k = 2 To PCount(i)  '1.End

                                If PY(i, k) = t2 _
                                    And PY(i, k - 1) > t2 Then VV(t1, t2, TR(t1, t2, 0)) = VV(t1, t2, TR(t1, t2, 0)) + 100

                            Next k

                            For k = 1 To PCount(i) - 1  '2.End

                                If PY(i, k) = t2 _
                                    And PY(i, k + 1) > t2 Then VV(t1, t2, TR(t1, t2, 0)) = VV(t1, t2, TR(t1, t2, 0)) + 100

                            Next k

                            If PY(i, 1) = t2 _
                                And YC(t3(i)) = t2 + 1 _
                                And YC(t4(i)) = t2 + 1 Then VV(t1, t2, TR(t1, t2, 0)) = VV(t1, t2, TR(t1, t2, 0)) + 100 'Initial und End für Kante in gleicher zeile

                            If VV(t1, t2, TR(t1, t2, 0)) <= -100 Or (YC(t3(i)) = t2 And YC(t4(i)) = t2) Then 'Initial oben

                                For k = 1 To PCount(i)
                                    If PY(i, k) = t2 Then VV(t1, t2, TR(t1, t2, 0)) = VV(t1, t2, TR(t1, t2, 0)) + 1
                                Next k


                            End If
                            If VV(t1, t2, TR(t1, t2, 0)) >= 100 Or (YC(t3(i)) = t2 + 1 And YC(t4(i)) = t2 + 1) Then 'End  oben

                                For k = 1 To PCount(i)
                                    If PY(i, k) = t2 Then VV(t1, t2, TR(t1, t2, 0)) = VV(t1, t2, TR(t1, t2, 0)) - 1
                                Next k

                            End If
                        End If

                    Next j
                Next i
            Next t2
        Next t1

        ' Bubble sort of each vertical segment's edge list by ascending key, swapping edge numbers
        ' and keys together; it repeats until a pass makes no swap.
        For t1 = 0 To N
            For t2 = 1 To M

                If TQ(t1, t2, 0) > 1 Then
                    Do
                        Flag = True
                        For k = 1 To TQ(t1, t2, 0) - 1
                            If HV(t1, t2, k) > HV(t1, t2, k + 1) Then

                                Flag = False
                                u = TQ(t1, t2, k)
                                TQ(t1, t2, k) = TQ(t1, t2, k + 1)
                                TQ(t1, t2, k + 1) = u

                                u = HV(t1, t2, k)
                                HV(t1, t2, k) = HV(t1, t2, k + 1)
                                HV(t1, t2, k + 1) = u

                            End If
                        Next k
                    Loop Until Flag = True
                End If

            Next t2
        Next t1

        For t1 = 1 To N
            For t2 = 0 To M

                If TR(t1, t2, 0) > 1 Then
                    Do
                        Flag = True

                        For k = 1 To TR(t1, t2, 0) - 1
                            If VV(t1, t2, k) > VV(t1, t2, k + 1) Then

                                Flag = False
                                u = TR(t1, t2, k)
                                TR(t1, t2, k) = TR(t1, t2, k + 1)
                                TR(t1, t2, k + 1) = u

                                u = VV(t1, t2, k)
                                VV(t1, t2, k) = VV(t1, t2, k + 1)
                                VV(t1, t2, k + 1) = u

                            End If
                        Next k
                    Loop Until Flag = True
                End If

            Next t2
        Next t1


        ' Default x of every edge in every vertical lane is the lane centre, 0.7·DX + 2·c·DX, i.e.
        ' DX right of column c's box centre.
        For t1 = 0 To N
            For i = 1 To Z
                XP(i, t1) = 0.7 * DX + 2 * t1 * DX
            Next i
        Next t1

        ' For each lane column, collect the edges that run vertically in it. Each edge takes its
        ' key from the segment of the last such run found, so every edge gets one position per
        ' lane.
        For t1 = 0 To N

            For i = 1 To DesZahl * DesZahl
                PW(i) = 0
            Next i

            u = 0

            For i = 1 To Z

                Flag = False

                For k = 1 To PCount(i) - 1
                    If PX(i, k) = t1 And PX(i, k + 1) = t1 Then Flag = True : t2 = System.Math.Max(PY(i, k), PY(i, k + 1))
                Next k

                If Flag = True Then

                    u = u + 1
                    PW(u) = i

                    For q = 1 To TQ(t1, t2, 0)

                        If TQ(t1, t2, q) = i Then gPW(u) = HV(t1, t2, q)

                    Next q
                End If


            Next i

            ' Sort the collected edges by key, keeping PW and gPW paired.
            If u > 1 Then
                Do
                    Flag = True

                    For k = 1 To u - 1
                        If gPW(k) > gPW(k + 1) Then Flag = False : q = PW(k) : PW(k) = PW(k + 1) : PW(k + 1) = q : q = gPW(k) : gPW(k) = gPW(k + 1) : gPW(k + 1) = q
                    Next k
                Loop Until Flag = True
            End If


            ' The u edges are spread evenly across the DX-wide gap between boxes. For example, u =
            ' 3 in lane column 1 with DX = 100 gives x = 245, 270 and 295.
            For k = 1 To u
                XP(PW(k), t1) = 0.2 * DX + 2 * t1 * DX + k / (u + 1) * DX
            Next k

        Next t1

        For t2 = 0 To M
            For i = 1 To Z

                ' Default y in each horizontal lane is its centre, DY below the box row's centre.
                YP(i, t2) = DY / 2 + 2 * t2 * DY

            Next i
        Next t2

        ' Same collection and spreading for horizontal lanes, keyed by VV of the last horizontal
        ' run found.
        For t2 = 0 To M

            For i = 1 To DesZahl * DesZahl
                PW(i) = 0
            Next i

            u = 0

            For i = 1 To Z

                Flag = False

                For k = 1 To PCount(i) - 1
                    If PY(i, k) = t2 And PY(i, k + 1) = t2 Then Flag = True : t1 = System.Math.Max(PX(i, k), PX(i, k + 1))
                Next k

                If Flag = True Then

                    u = u + 1
                    PW(u) = i

                    For q = 1 To TR(t1, t2, 0)

                        If TR(t1, t2, q) = i Then gPW(u) = VV(t1, t2, q)

                    Next q
                End If


            Next i

            If u > 1 Then


                Do
                    Flag = True

                    For k = 1 To u - 1
                        If gPW(k) > gPW(k + 1) Then Flag = False : q = PW(k) : PW(k) = PW(k + 1) : PW(k + 1) = q : q = gPW(k) : gPW(k) = gPW(k + 1) : gPW(k + 1) = q
                    Next k
                Loop Until Flag = True
            End If


            For k = 1 To u
                ' The gap starts at the bottom edge of box row t2. For example, u = 2 with DY = 80
                ' in lane row 1 gives y ≈ 186.7 and 213.3.
                YP(PW(k), t2) = 2 * t2 * DY + k / (u + 1) * DY
            Next k

        Next t2


        ' Per factor, arrows meeting the box are counted in four quadrants (1 right-up, 2
        ' right-down, 3 left-down, 4 left-up). A_N is the total, A_L the steep ones and A_H the
        ' shallow ones. h to h3 store edge numbers (negative for outgoing, positive for incoming)
        ' and A to A3 store slopes.
        Dim A_N1(DesZahl), A_N2(DesZahl), A_N3(DesZahl), A_N4(DesZahl) As Integer
        Dim A_H1(DesZahl), A_H2(DesZahl), A_H3(DesZahl), A_H4(DesZahl) As Integer
        Dim A_L1(DesZahl), A_L2(DesZahl), A_L3(DesZahl), A_L4(DesZahl) As Integer
        Dim h(DesZahl, 2 * Z), h1(DesZahl, 2 * Z), h2(DesZahl, 2 * Z), h3(DesZahl, 2 * Z) As Integer
        Dim A(DesZahl, 2 * Z), A1(DesZahl, 2 * Z), A2(DesZahl, 2 * Z), A3(DesZahl, 2 * Z) As Single

        'Count Start und End punkte in Relation zu Koordinaten von Einflussfaktoren
        For i = 1 To Z
            ' And binds tighter than Or, so routed edges and direct diagonal ones are counted,
            ' while direct same-row or same-column neighbours are skipped.
            If PCount(i) > 1 Or XC(t4(i)) <> XC(t3(i)) And YC(t4(i)) <> YC(t3(i)) Then
                X = 1.7 * DX + 2 * (XC(t3(i)) - 1) * DX
                Y = 1.5 * DY + 2 * (YC(t3(i)) - 1) * DY

                If PCount(i) > 1 Then
                    ' The direction leaving the source is measured from the box centre to the
                    ' point a quarter of the way along the first lane segment.
                    X1 = 0.75 * XP(i, PX(i, 1)) + 0.25 * XP(i, PX(i, 2))
                    Y1 = 0.75 * YP(i, PY(i, 1)) + 0.25 * YP(i, PY(i, 2))
                Else
                    X1 = 1.7 * DX + 2 * (XC(t4(i)) - 1) * DX
                    Y1 = 1.5 * DY + 2 * (YC(t4(i)) - 1) * DY
                End If

                ' The quadrant is where that point lies relative to the centre (screen y grows
                ' downwards). The slope is compared with the box diagonal DY/DX to split steep
                ' from shallow arrivals. A point level with or straight above the centre matches
                ' no test and gets no slot.
                If X1 > X And Y1 < Y Then
                    A_N1(t3(i)) = A_N1(t3(i)) + 1
                    h(t3(i), A_N1(t3(i))) = -i
                    A(t3(i), A_N1(t3(i))) = (Y - Y1) / (X - X1)
                    If A(t3(i), A_N1(t3(i))) < -DY / DX Then A_L1(t3(i)) = A_L1(t3(i)) + 1 Else A_H1(t3(i)) = A_H1(t3(i)) + 1
                End If
                If X1 > X And Y1 > Y Then
                    A_N2(t3(i)) = A_N2(t3(i)) + 1
                    h1(t3(i), A_N2(t3(i))) = -i
                    A1(t3(i), A_N2(t3(i))) = (Y - Y1) / (X - X1)
                    If A1(t3(i), A_N2(t3(i))) < DY / DX Then A_L2(t3(i)) = A_L2(t3(i)) + 1 Else A_H2(t3(i)) = A_H2(t3(i)) + 1
                End If
                If X1 < X And Y1 > Y Then
                    A_N3(t3(i)) = A_N3(t3(i)) + 1
                    h2(t3(i), A_N3(t3(i))) = -i
                    A2(t3(i), A_N3(t3(i))) = (Y - Y1) / (X - X1)
                    If A2(t3(i), A_N3(t3(i))) < -DY / DX Then A_L3(t3(i)) = A_L3(t3(i)) + 1 Else A_H3(t3(i)) = A_H3(t3(i)) + 1
                End If
                If X1 < X And Y1 < Y Then
                    A_N4(t3(i)) = A_N4(t3(i)) + 1
                    h3(t3(i), A_N4(t3(i))) = -i
                    A3(t3(i), A_N4(t3(i))) = (Y - Y1) / (X - X1)
                    If A3(t3(i), A_N4(t3(i))) < DY / DX Then A_L4(t3(i)) = A_L4(t3(i)) + 1 Else A_H4(t3(i)) = A_H4(t3(i)) + 1
                End If

                If PCount(i) > 1 Then

                    ' At the target end, direction is taken from the point three quarters along
                    ' the last lane segment towards the target centre.
                    X = 0.25 * XP(i, PX(i, PCount(i) - 1)) + 0.75 * XP(i, PX(i, PCount(i)))
                    Y = 0.25 * YP(i, PY(i, PCount(i) - 1)) + 0.75 * YP(i, PY(i, PCount(i)))

                Else
                    X = 1.7 * DX + 2 * (XC(t3(i)) - 1) * DX
                    Y = 1.5 * DY + 2 * (YC(t3(i)) - 1) * DY
                End If

                X1 = 1.7 * DX + 2 * (XC(t4(i)) - 1) * DX
                Y1 = 1.5 * DY + 2 * (YC(t4(i)) - 1) * DY

                ' The tests are mirrored so the quadrant again describes where the far end lies
                ' relative to this box.
                If X1 < X And Y1 > Y Then
                    A_N1(t4(i)) = A_N1(t4(i)) + 1
                    h(t4(i), A_N1(t4(i))) = i
                    A(t4(i), A_N1(t4(i))) = (Y - Y1) / (X - X1)
                    If A(t4(i), A_N1(t4(i))) < -DY / DX Then A_L1(t4(i)) = A_L1(t4(i)) + 1 Else A_H1(t4(i)) = A_H1(t4(i)) + 1
                End If
                If X1 < X And Y1 < Y Then
                    A_N2(t4(i)) = A_N2(t4(i)) + 1
                    h1(t4(i), A_N2(t4(i))) = i
                    A1(t4(i), A_N2(t4(i))) = (Y - Y1) / (X - X1)
                    If A1(t4(i), A_N2(t4(i))) < DY / DX Then A_L2(t4(i)) = A_L2(t4(i)) + 1 Else A_H2(t4(i)) = A_H2(t4(i)) + 1
                End If
                If X1 > X And Y1 < Y Then
                    A_N3(t4(i)) = A_N3(t4(i)) + 1
                    h2(t4(i), A_N3(t4(i))) = i
                    A2(t4(i), A_N3(t4(i))) = (Y - Y1) / (X - X1)
                    If A2(t4(i), A_N3(t4(i))) < -DY / DX Then A_L3(t4(i)) = A_L3(t4(i)) + 1 Else A_H3(t4(i)) = A_H3(t4(i)) + 1
                End If
                If X1 > X And Y1 > Y Then
                    A_N4(t4(i)) = A_N4(t4(i)) + 1
                    h3(t4(i), A_N4(t4(i))) = i
                    A3(t4(i), A_N4(t4(i))) = (Y - Y1) / (X - X1)
                    If A3(t4(i), A_N4(t4(i))) < DY / DX Then A_L4(t4(i)) = A_L4(t4(i)) + 1 Else A_H4(t4(i)) = A_H4(t4(i)) + 1
                End If

            End If
        Next i
        ' Each factor's quadrant lists are bubble-sorted by ascending slope, carrying edge numbers
        ' along. This rank becomes the arrow's slot on that box side.
        For i = 1 To DesZahl
            Do
                Flag = True
                For k = 1 To A_N1(i) - 1
                    If A(i, k) > A(i, k + 1) Then
                        Flag = False
                        q = h(i, k)
                        h(i, k) = h(i, k + 1)
                        h(i, k + 1) = q
                        tmp = A(i, k)
                        A(i, k) = A(i, k + 1)
                        A(i, k + 1) = tmp
                    End If
                Next k
            Loop Until Flag = True
        Next i
        For i = 1 To DesZahl
            Do
                Flag = True
                For k = 1 To A_N2(i) - 1
                    If A1(i, k) > A1(i, k + 1) Then
                        Flag = False
                        q = h1(i, k)
                        h1(i, k) = h1(i, k + 1)
                        h1(i, k + 1) = q
                        tmp = A1(i, k)
                        A1(i, k) = A1(i, k + 1)
                        A1(i, k + 1) = tmp
                    End If
                Next k
            Loop Until Flag = True
        Next
        For i = 1 To DesZahl
            Do
                Flag = True
                For k = 1 To A_N3(i) - 1
                    If A2(i, k) > A2(i, k + 1) Then
                        Flag = False
                        q = h2(i, k)
                        h2(i, k) = h2(i, k + 1)
                        h2(i, k + 1) = q
                        tmp = A2(i, k)
                        A2(i, k) = A2(i, k + 1)
                        A2(i, k + 1) = tmp
                    End If
                Next k
            Loop Until Flag = True
        Next
        For i = 1 To DesZahl
            Do
                Flag = True
                For k = 1 To A_N4(i) - 1
                    If A3(i, k) > A3(i, k + 1) Then
                        Flag = False
                        q = h3(i, k)
                        h3(i, k) = h3(i, k + 1)
                        h3(i, k + 1) = q
                        tmp = A3(i, k)
                        A3(i, k) = A3(i, k + 1)
                        A3(i, k + 1) = tmp
                    End If
                Next k
            Loop Until Flag = True
        Next

        'Pfading 
        t = 1
        'Index speicher und
        'bei mehrzeiligen Kanten Pfad f.d. Focus-Faktor berechnen
        Do
            'Pfadberechnung für Focus
            If t = 1 Or FocusFlag = True Then
                'Schalthebel
                For i = 1 To DesZahl
                    ' Self impact: drawn as a small loop on a box side, colored and sized by
                    ' DefArrow like any arrow.
                    If t = 1 Or i = Focus Then
                        vi = Szn_local(i)
                        If CIM(i, vi, i, vi) <> 0 Then
                            DefArrow(CIM(i, vi, i, vi))
                            X = 1.7 * DX + 2 * (XC(i) - 1) * DX
                            Y = 1.5 * DY + 2 * (YC(i) - 1) * DY

                            ' A side counts as free when no arrow runs to the neighbour there, or
                            ' when there is no neighbour. Each later test overwrites TX, so among
                            ' free sides north wins over west, then east, then south.
                            TX = "None"
                            If i + N <= DesZahl Then
                                vj = Szn_local(i + N)
                                If CIM(i, vi, i + N, vj) = 0 _
                                    And CIM(i + N, vj, i, vi) = 0 Then _
                                    TX = "S"
                            Else
                                TX = "S"
                            End If
                            If XC(i) < N And i < DesZahl Then
                                vj = Szn_local(i + 1)
                                If CIM(i, vi, i + 1, vj) = 0 _
                                    And CIM(i + 1, vj, i, vi) = 0 Then _
                                    TX = "E"
                            Else
                                TX = "E"
                            End If
                            If XC(i) > 1 Then
                                vj = Szn_local(i - 1)
                                If CIM(i, vi, i - 1, vj) = 0 _
                                    And CIM(i - 1, vj, i, vi) = 0 Then _
                                    TX = "W"
                            Else
                                TX = "W"
                            End If
                            If i - N >= 1 Then
                                vj = Szn_local(i - N)
                                If CIM(i, vi, i - N, vj) = 0 _
                                    And CIM(i - N, vj, i, vi) = 0 Then _
                                    TX = "N"
                            Else
                                TX = "N"
                            End If


                            ' If no side is fully free, a second round accepts a neighbour with an
                            ' arrow in only one direction. If that also fails, north is used.
                            If TX = "None" Then

                                If i + N <= DesZahl Then
                                    vj = Szn_local(i + N)
                                    If CIM(i, vi, i + N, vj) = 0 Or CIM(i + N, vj, i, vi) = 0 Then _
                                        TX = "S"
                                Else
                                    TX = "S"
                                End If
                                If XC(i) < N And i < DesZahl Then
                                    vj = Szn_local(i + 1)
                                    If CIM(i, vi, i + 1, vj) = 0 Or CIM(i + 1, vj, i, vi) = 0 Then _
                                        TX = "E"
                                Else
                                    TX = "E"
                                End If
                                If XC(i) > 1 Then
                                    vj = Szn_local(i - 1)
                                    If CIM(i, vi, i - 1, vj) = 0 Or CIM(i - 1, vj, i, vi) = 0 Then _
                                        TX = "W"
                                Else
                                    TX = "W"
                                End If
                                If i - N >= 1 Then
                                    vj = Szn_local(i - N)
                                    If CIM(i, vi, i - N, vj) = 0 Or CIM(i - N, vj, i, vi) = 0 Then _
                                        TX = "N"
                                Else
                                    TX = "N"
                                End If

                            End If

                            If TX = "None" Then TX = "N"

                            If TX = "E" Then
                                ' The loop leaves the box edge 0.1·DY either side of the middle
                                ' and bulges outward by s2, the arrowhead length, so bigger
                                ' impacts get bigger loops.
                                SI(0) = New System.Drawing.Point(X + DX \ 2, Y - 0.1 * DY)
                                SI(1) = New System.Drawing.Point(X + DX \ 2 + s2, Y - 0.05 * DY)
                                SI(2) = New System.Drawing.Point(X + DX \ 2 + s2, Y + 0.05 * DY)
                                SI(3) = New System.Drawing.Point(X + DX \ 2, Y + 0.1 * DY)
                            End If

                            If TX = "S" Then
                                SI(0) = New System.Drawing.Point(X - 0.1 * DX, Y + DY \ 2)
                                SI(1) = New System.Drawing.Point(X - 0.05 * DX, Y + DY \ 2 + s2)
                                SI(2) = New System.Drawing.Point(X + 0.05 * DX, Y + DY \ 2 + s2)
                                SI(3) = New System.Drawing.Point(X + 0.1 * DX, Y + DY \ 2)

                            End If

                            If TX = "W" Then
                                SI(0) = New System.Drawing.Point(X - DX \ 2, Y - 0.1 * DY)
                                SI(1) = New System.Drawing.Point(X - DX \ 2 - s2, Y - 0.05 * DY)
                                SI(2) = New System.Drawing.Point(X - DX \ 2 - s2, Y + 0.05 * DY)
                                SI(3) = New System.Drawing.Point(X - DX \ 2, Y + 0.1 * DY)

                            End If

                            If TX = "N" Then
                                SI(0) = New System.Drawing.Point(X - 0.1 * DX, Y - DY \ 2)
                                SI(1) = New System.Drawing.Point(X - 0.05 * DX, Y - DY \ 2 - s2)
                                SI(2) = New System.Drawing.Point(X + 0.05 * DX, Y - DY \ 2 - s2)
                                SI(3) = New System.Drawing.Point(X + 0.1 * DX, Y - DY \ 2)

                            End If

                            ' The arrowhead points from SI(2) to SI(3), back into the box edge.
                            ArrowPoint(SI(2).X, SI(2).Y, SI(3).X, SI(3).Y)

                            If Type = 1 Then
                                HGrafik.DrawCurve(SFarbe, SI)
                                HGrafik.FillPolygon(BgBrush, C)
                                HGrafik.FillPolygon(TBrush, P)
                            Else
                                g.DrawCurve(SFarbe, SI)
                                g.FillPolygon(BgBrush, C)
                                g.FillPolygon(TBrush, P)
                            End If

                        End If

                    End If
                Next i
                'Kanten
                For i = 1 To Z
                    ' Pass 1 takes every edge. Pass 2 takes only edges starting or ending at the
                    ' focus factor.
                    If t = 1 Or t3(i) = Focus Or t4(i) = Focus Then

                        DefArrow(CI(i))
                        ' Start at the source box centre (same value as 1.7·DX + 2·(XC−1)·DX).
                        X = -0.3 * DX + 2 * XC(t3(i)) * DX
                        Y = -0.5 * DY + 2 * YC(t3(i)) * DY
                        X_0 = X
                        Y_0 = Y

                        If PCount(i) > 1 Then
                            X_1 = XP(i, PX(i, 1))
                            Y_1 = YP(i, PY(i, 1))
                        Else
                            X_1 = XC(t4(i))
                            Y_1 = YC(t4(i))
                        End If

                        If PCount(i) > 1 Then
                            ' Slots are used only when the quadrant holds more than one arrow.
                            ' Steep arrows shift along the top or bottom side and shallow ones
                            ' along the left or right side. For example, with two steep arrows in
                            ' quadrant 1 (cntA = 3), ranks 1 and 2 shift x by about −0.31·DY and
                            ' −0.17·DY.
                            If X_1 > X_0 And Y_1 < Y_0 And A_N1(t3(i)) > 1 Then
                                For k = 1 To A_N1(t3(i))
                                    If h(t3(i), k) = -i Then u = k
                                Next k
                                cntA = A_L1(t3(i)) + 1
                                cntB = A_H1(t3(i)) + 1
                                If A(t3(i), u) < -DY / DX Then
                                    X = X + 0.4 * DY * ((u - 0.3) / cntA - 1)
                                Else
                                    Y = Y + 0.4 * DY * (u - cntA + 1) / cntB
                                End If
                            End If
                            If X_1 > X_0 And Y_1 > Y_0 And A_N2(t3(i)) > 1 Then
                                For k = 1 To A_N2(t3(i))
                                    If h1(t3(i), k) = -i Then u = k
                                Next k
                                cntA = A_L2(t3(i)) + 1
                                cntB = A_H2(t3(i)) + 1
                                If A1(t3(i), u) < DY / DX Then
                                    Y = Y + 0.4 * DY * ((u - 0.3) / cntA - 1)
                                Else
                                    X = X - 0.4 * DY * (u - cntA + 1) / cntB
                                End If
                            End If
                            If X_1 < X_0 And Y_1 > Y_0 And A_N3(t3(i)) > 1 Then
                                For k = 1 To A_N3(t3(i))
                                    If h2(t3(i), k) = -i Then u = k
                                Next k
                                cntA = A_L3(t3(i)) + 1
                                cntB = A_H3(t3(i)) + 1
                                If A2(t3(i), u) < -DY / DX Then
                                    X = X - 0.4 * DY * ((u - 0.3) / cntA - 1)
                                Else
                                    Y = Y - 0.4 * DY * (u - cntA + 1) / cntB
                                End If
                            End If
                            If X_1 < X_0 And Y_1 < Y_0 And A_N4(t3(i)) > 1 Then
                                For k = 1 To A_N4(t3(i))
                                    If h3(t3(i), k) = -i Then u = k
                                Next k
                                cntA = A_L4(t3(i)) + 1
                                cntB = A_H4(t3(i)) + 1
                                If A3(t3(i), u) < DY / DX Then
                                    Y = Y - 0.4 * DY * ((u - 0.3) / cntA - 1)
                                Else
                                    X = X + 0.4 * DY * (u - cntA + 1) / cntB
                                End If
                            End If
                        End If

                        ' The target end gets the same slot logic, plus a DR/4 nudge off the
                        ' corner so the arrowhead stays clear of the rounded edge.
                        X1 = -0.3 * DX + 2 * XC(t4(i)) * DX
                        Y1 = -0.5 * DY + 2 * YC(t4(i)) * DY
                        X_1 = X1
                        Y_1 = Y1

                        If PCount(i) > 1 Then
                            X_0 = XP(i, PX(i, PCount(i)))
                            Y_0 = YP(i, PY(i, PCount(i)))
                        Else
                            X_0 = XC(t3(i))
                            Y_0 = YC(t3(i))
                        End If

                        If PCount(i) > 1 Then
                            If X_0 > X_1 And Y_0 < Y_1 And A_N1(t4(i)) > 1 Then
                                For k = 1 To A_N1(t4(i))
                                    If h(t4(i), k) = i Then u = k
                                Next k
                                cntA = A_L1(t4(i)) + 1
                                cntB = A_H1(t4(i)) + 1
                                If A(t4(i), u) < -DY / DX Then
                                    X1 = X1 + 0.4 * DY * ((u - 0.3) / cntA - 1)
                                    Y1 = Y1 - DR / 4
                                Else
                                    Y1 = Y1 + 0.4 * DY * (u - cntA + 1) / cntB
                                    X1 = X1 + DR / 4
                                End If
                            End If
                            If X_0 > X_1 And Y_0 > Y_1 And A_N2(t4(i)) > 1 Then
                                For k = 1 To A_N2(t4(i))
                                    If h1(t4(i), k) = i Then u = k
                                Next k
                                cntA = A_L2(t4(i)) + 1
                                cntB = A_H2(t4(i)) + 1
                                If A1(t4(i), u) < DY / DX Then
                                    Y1 = Y1 + 0.4 * DY * ((u - 0.3) / cntA - 1)
                                    X1 = X1 + DR / 4
                                Else
                                    X1 = X1 - 0.4 * DY * (u - cntA + 1) / cntB
                                    Y1 = Y1 + DR / 4
                                End If
                            End If
                            If X_0 < X_1 And Y_0 > Y_1 And A_N3(t4(i)) > 1 Then
                                For k = 1 To A_N3(t4(i))
                                    If h2(t4(i), k) = i Then u = k
                                Next k
                                cntA = A_L3(t4(i)) + 1
                                cntB = A_H3(t4(i)) + 1
                                If A2(t4(i), u) < -DY / DX Then
                                    X1 = X1 - 0.4 * DY * ((u - 0.3) / cntA - 1)
                                    Y1 = Y1 + DR / 4
                                Else
                                    Y1 = Y1 - 0.4 * DY * (u - cntA + 1) / cntB
                                    X1 = X1 - DR / 4
                                End If
                            End If
                            If X_0 < X_1 And Y_0 < Y_1 And A_N4(t4(i)) > 1 Then
                                For k = 1 To A_N4(t4(i))
                                    If h3(t4(i), k) = i Then u = k
                                Next k
                                cntA = A_L4(t4(i)) + 1
                                cntB = A_H4(t4(i)) + 1
                                If A3(t4(i), u) < DY / DX Then
                                    Y1 = Y1 - 0.4 * DY * ((u - 0.3) / cntA - 1)
                                    X1 = X1 - DR / 4
                                Else
                                    X1 = X1 + 0.4 * DY * (u - cntA + 1) / cntB
                                    Y1 = Y1 - DR / 4
                                End If
                            End If

                        End If


                        If PCount(i) > 1 Then

                            ' Move both ends by half of DXR and DYR towards the first lane cell,
                            ' which puts each end at the box corner facing the path.
                            If Not PX(i, 1) < XC(t3(i)) Then X = X + DXR / 2
                            If PX(i, 1) < XC(t3(i)) Then X = X - DXR / 2
                            If Not PY(i, 1) < YC(t3(i)) Then Y = Y + DYR / 2
                            If PY(i, 1) < YC(t3(i)) Then Y = Y - DYR / 2
                            If Not PX(i, 1) < XC(t4(i)) Then X1 = X1 + DXR / 2
                            If PX(i, 1) < XC(t4(i)) Then X1 = X1 - DXR / 2
                            If Not PY(i, 1) < YC(t4(i)) Then Y1 = Y1 + DYR / 2
                            If PY(i, 1) < YC(t4(i)) Then Y1 = Y1 - DYR / 2

                            ' The spline has 2·PCount points: the start point, two points per pair
                            ' of consecutive lane cells, and an end point.
                            ReDim Path(2 * PCount(i) - 1)
                            Path(0) = New System.Drawing.Point(X, Y)
                            X_1 = X : Y_1 = Y

                            ' The quarter and three-quarter points between consecutive lane
                            ' positions let the curve bend smoothly at lane crossings. For
                            ' example, lane x 245 to 445 gives 295 and 395.
                            For j = 1 To PCount(i) - 1

                                Xm = 0.75 * XP(i, PX(i, j)) + 0.25 * XP(i, PX(i, j + 1))
                                Ym = 0.75 * YP(i, PY(i, j)) + 0.25 * YP(i, PY(i, j + 1))
                                Path(2 * j - 1) = New System.Drawing.Point(Xm, Ym)
                                Xm = 0.25 * XP(i, PX(i, j)) + 0.75 * XP(i, PX(i, j + 1))
                                Ym = 0.25 * YP(i, PY(i, j)) + 0.75 * YP(i, PY(i, j + 1))
                                Path(2 * j) = New System.Drawing.Point(Xm, Ym)

                            Next j
                            X = XP(i, PX(i, PCount(i)))
                            Y = YP(i, PY(i, PCount(i)))
                            ' The spline stops s1 short of the target, where the arrowhead's notch
                            ' begins. X and Y keep the last lane point so ArrowPoint aims from
                            ' there.
                            dp = Math.Sqrt((X - X1) * (X - X1) + (Y - Y1) * (Y - Y1))
                            Path(2 * PCount(i) - 1) = New System.Drawing.Point(X1 + s1 / dp * (X - X1), Y1 + s1 / dp * (Y - Y1))
                            If Type = 1 Then HGrafik.DrawCurve(SFarbe, Path) Else g.DrawCurve(SFarbe, Path)
                        Else
                            ' Direct neighbours in one column: the line runs between facing box
                            ' edges. A reverse arrow between the same pair is detected and both
                            ' lines shift 0.07·DX in opposite directions by edge order, so the
                            ' pair does not overlap.
                            If XC(t4(i)) = XC(t3(i)) Then

                                If YC(t4(i)) > YC(t3(i)) Then Y = Y + DY / 2 Else Y = Y - DY / 2
                                If YC(t4(i)) > YC(t3(i)) Then Y1 = Y1 - DY / 2 - 1 Else Y1 = Y1 + DY / 2 + 1

                                For k = i + 1 To Z
                                    If PCount(k) = 1 And t4(k) = t3(i) And t3(k) = t4(i) Then X = X - 0.07 * DX : X1 = X1 - 0.07 * DX
                                Next k

                                For k = 1 To i - 1
                                    If PCount(k) = 1 And t4(k) = t3(i) And t3(k) = t4(i) Then X = X + 0.07 * DX : X1 = X1 + 0.07 * DX
                                Next k

                            End If

                            ' Direct neighbours in one row: same idea, shifted vertically.
                            If YC(t4(i)) = YC(t3(i)) Then
                                If XC(t4(i)) > XC(t3(i)) Then X = X + DX / 2 Else X = X - DX / 2
                                If XC(t4(i)) > XC(t3(i)) Then X1 = X1 - DX / 2 - 1 Else X1 = X1 + DX / 2 + 1

                                For k = i + 1 To Z
                                    If PCount(k) = 1 And t4(k) = t3(i) And t3(k) = t4(i) Then Y = Y - 0.07 * DY : Y1 = Y1 - 0.07 * DY
                                Next k

                                For k = 1 To i - 1
                                    If PCount(k) = 1 And t4(k) = t3(i) And t3(k) = t4(i) Then Y = Y + 0.07 * DY : Y1 = Y1 + 0.07 * DY
                                Next k
                            End If

                            ' Direct diagonal neighbours run corner to corner. X0 and Y0 hold a
                            ' half-box offset that replaces the start point when a reverse arrow
                            ' exists.
                            If XC(t4(i)) <> XC(t3(i)) And YC(t4(i)) <> YC(t3(i)) Then

                                If XC(t4(i)) > XC(t3(i)) Then
                                    X0 = X + DX / 2
                                    X = X + DXR / 2
                                    X1 = X1 - DXR / 2
                                Else
                                    X0 = X - DX / 2
                                    X = X - DXR / 2
                                    X1 = X1 + DXR / 2
                                End If

                                If YC(t4(i)) > YC(t3(i)) Then
                                    Y0 = Y + DX / 2
                                    Y = Y + DYR / 2
                                    Y1 = Y1 - DYR / 2
                                Else
                                    Y0 = Y - DX / 2
                                    Y = Y - DYR / 2
                                    Y1 = Y1 + DYR / 2
                                End If

                                For k = i + 1 To Z
                                    If PCount(k) = 1 And t4(k) = t3(i) And t3(k) = t4(i) Then
                                        If XC(t4(i)) < XC(t3(i)) And YC(t4(i)) > YC(t3(i)) Then X = X0 + 0.07 * DX : Y1 = Y1 + 0.07 * DY
                                        If XC(t4(i)) > XC(t3(i)) And YC(t4(i)) > YC(t3(i)) Then X = X0 - 0.07 * DX : Y1 = Y1 + 0.07 * DY
                                    End If
                                Next k

                                For k = 1 To i - 1
                                    If PCount(k) = 1 And t4(k) = t3(i) And t3(k) = t4(i) Then
                                        If XC(t4(i)) > XC(t3(i)) And YC(t4(i)) < YC(t3(i)) Then X = X0 - 0.07 * DX : Y1 = Y1 - 0.07 * DY
                                        If XC(t4(i)) < XC(t3(i)) And YC(t4(i)) < YC(t3(i)) Then X = X0 + 0.07 * DX : Y1 = Y1 - 0.07 * DY
                                    End If
                                Next k

                            End If
                            If Type = 1 Then HGrafik.DrawLine(SFarbe, X, Y, X1, Y1) Else g.DrawLine(SFarbe, X, Y, X1, Y1)
                        End If

                        ' Arrowhead at (X1, Y1) aimed along the last segment. The background
                        ' rectangle C is filled first to hide the line under the head.
                        ArrowPoint(X, Y, X1, Y1)
                        If Type = 1 Then
                            HGrafik.FillPolygon(BgBrush, C)
                            HGrafik.FillPolygon(TBrush, P)
                        Else
                            g.FillPolygon(BgBrush, C)
                            g.FillPolygon(TBrush, P)
                        End If
                    End If
                Next i

            End If

            t = t + 1

        Loop While t <= 2

        'Einflussfaktoren
        Nx = 0
        Ny = 1
        If TFont IsNot Nothing Then TFont.Dispose()
        If BFont IsNot Nothing Then BFont.Dispose()
        TFont = New System.Drawing.Font("Arial", F, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        BFont = New System.Drawing.Font("Arial", F, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))

        For i = 1 To DesZahl

            TBrush = System.Drawing.Brushes.Black

            Nx = Nx + 1
            If Nx > N Then
                Nx = 1 : Ny = Ny + 1
            End If

            X = 1.7 * DX + 2 * (Nx - 1) * DX
            Y = 1.5 * DY + 2 * (Ny - 1) * DY

            ' Box fills the 28-point outline B around centre (X, Y).
            Call Box(X, Y, Type)

            ' The focus factor's box is highlighted.
            If FocusFlag = True And Focus = i Then
                FBrush = System.Drawing.Brushes.LightSteelBlue
            Else
                FBrush = System.Drawing.Brushes.Beige
            End If

            If Type = 1 Then
                HGrafik.FillPolygon(FBrush, B)
                HGrafik.DrawPolygon(BlackPen, B)
            Else
                g.FillPolygon(FBrush, B)
                g.DrawPolygon(BlackPen, B)
            End If

            ' Name is the form's own Name property, used here as scratch text and overwritten on
            ' every draw.
            Name = DesName(i)

            ' Two-line wrapping: k becomes the first prefix length wider than 0.8·DX, or the full
            ' length when the whole name fits.
            If Len(Name) > 1 Then
                k = 0
                Do
                    k = k + 1
                    w = HGrafik.MeasureString(Mid(Name, 1, k), BFont).Width
                Loop Until w > 0.8 * DX Or k = Len(Name)
                TX = Mid(Name, 1, k - 1)
                ' q is the 1-based position of the last space in the fitting prefix TX, or 0 when
                ' there is none.
                q = TX.LastIndexOf(" ") + 1
                Flag2 = False
                If q > Len(TX) - 1 Then
                    q = Len(TX) - 1
                End If

                ' Break at that space when the rest fits on the second line. For example, "Energy
                ' price level" with fitting prefix "Energy pri" prints "Energy" and then "price
                ' level".
                If k < Len(Name) And HGrafik.MeasureString(Name.Substring(q + 1), BFont).Width <= 0.8 * DX And q < Len(TX) - 1 And q > 1 Then
                    ZX = Trim(Mid(TX, 1, q - 1)) : If Flag2 = True Then ZX = ZX + "-"
                    If Type = 1 Then
                        w = HGrafik.MeasureString(ZX, BFont).Width
                        HGrafik.DrawString(ZX, BFont, TBrush, X - 0.5 * w, Y - 0.4 * DY)
                        w = HGrafik.MeasureString(Name.Substring(q), BFont).Width
                        HGrafik.DrawString(Name.Substring(q), BFont, TBrush, X - 0.5 * w, Y - 0.23 * DY)
                    Else
                        w = g.MeasureString(ZX, BFont).Width
                        g.DrawString(ZX, BFont, TBrush, X - 0.5 * w, Y - 0.4 * DY)
                        w = g.MeasureString(Name.Substring(q), BFont).Width
                        g.DrawString(Name.Substring(q), BFont, TBrush, X - 0.5 * w, Y - 0.25 * DY)
                    End If
                Else

                    ' The whole name fits, so it is drawn on one line centred with the width w
                    ' from the measuring loop.
                    If k = Len(Name) Then If Type = 1 Then HGrafik.DrawString(Name, BFont, TBrush, X - 0.5 * w, Y - 0.3 * DY) Else g.DrawString(Name, BFont, TBrush, X - 0.5 * w, Y - 0.3 * DY)

                    ' No usable space, so the break falls near k. A break right at or before a
                    ' space drops that space; otherwise k moves back to a nearby space if there is
                    ' one.
                    If k < Len(Name) Then

                        If Name.Chars(k - 1) = " " Or Name.Chars(k - 2) = " " Then
                            If Name.Chars(k - 1) = " " Then
                                ZX = Mid(Name, 1, k - 1)
                                w = HGrafik.MeasureString(ZX, BFont).Width
                                If Type = 1 Then
                                    HGrafik.DrawString(ZX, BFont, TBrush, X - 0.5 * w, Y - 0.4 * DY)
                                Else
                                    g.DrawString(ZX, BFont, TBrush, X - 0.5 * w, Y - 0.4 * DY)
                                End If
                                Name = Name.Substring(k)
                            Else
                                ZX = Mid(Name, 1, k - 2)
                                w = HGrafik.MeasureString(ZX, BFont).Width
                                If Type = 1 Then
                                    HGrafik.DrawString(ZX, BFont, TBrush, X - 0.5 * w, Y - 0.4 * DY)
                                Else
                                    g.DrawString(ZX, BFont, TBrush, X - 0.5 * w, Y - 0.4 * DY)
                                End If
                                Name = Name.Substring(k - 1)
                            End If

                        Else
                            If Name.Chars(k - 3) = " " Then
                                k = k - 2
                            Else
                                If Len(Name) > k + 1 Then
                                    If Name.Chars(k) = " " Then k = k - 1
                                    If Name.Chars(k - 3) = " " Then k = k - 1
                                End If
                            End If
                            ZX = Mid(Name, 1, k - 1)
                            ' A hyphen is appended when the break falls inside a word.
                            If Name.Chars(k - 1) <> " " And Name.Chars(k - 1) <> "-" And Name.Chars(k - 2) <> " " Then
                                ZX = ZX + "-"
                            End If
                            If Type = 1 Then
                                w = HGrafik.MeasureString(Trim(ZX), BFont).Width
                                HGrafik.DrawString(ZX, BFont, TBrush, X - 0.5 * w, Y - 0.4 * DY)
                            Else
                                w = g.MeasureString(Trim(ZX), BFont).Width
                                g.DrawString(ZX, BFont, TBrush, X - 0.5 * w, Y - 0.4 * DY)
                            End If
                            Name = Name.Substring(k - 1)

                        End If
                        ' The second line is cut at 0.75·DX and ends with "..." when the rest does
                        ' not fit.
                        k = 0
                        Do
                            k = k + 1
                            w = HGrafik.MeasureString(Mid(Name, 1, k), BFont).Width
                        Loop Until w > 0.75 * DX Or k = Len(Name)
                        If k < Len(Name) Then ZX = Mid(Name, 1, k) + "..." Else ZX = Name
                        If k > 2 Then
                            If Name.Chars(k - 2) = " " Then k = k - 2
                        End If
                        If Type = 1 Then HGrafik.DrawString(ZX, BFont, TBrush, X - 0.5 * w, Y - 0.23 * DY) Else g.DrawString(ZX, BFont, TBrush, X - 0.5 * w, Y - 0.23 * DY)

                    End If
                End If
            Else
                ' Names of one character or less are drawn centred in the regular font without
                ' wrapping.
                w = HGrafik.MeasureString(Name, TFont).Width
                If Type = 1 Then HGrafik.DrawString(Name, TFont, TBrush, X - 0.5 * w, Y - 0.3 * DY) Else g.DrawString(Name, TFont, TBrush, X - 0.5 * w, Y - 0.3 * DY)
            End If

            ' The state strip in the lower part of the box is what ReadClick treats as the state
            ' switch.
            If FocusFlag = True And Focus = i Then
                TBrush = System.Drawing.Brushes.Gainsboro
            Else
                TBrush = System.Drawing.Brushes.WhiteSmoke
            End If

            If Type = 1 Then
                HGrafik.FillRectangle(TBrush, CInt(X - 0.45 * DX), Y, CInt(0.9 * DX), CInt(0.4 * DY))
                HGrafik.DrawRectangle(BlackPen, CInt(X - 0.45 * DX), Y, CInt(0.9 * DX), CInt(0.4 * DY))
            Else
                g.FillRectangle(TBrush, CInt(X - 0.45 * DX), Y, CInt(0.9 * DX), CInt(0.4 * DY))
                g.DrawRectangle(BlackPen, CInt(X - 0.45 * DX), Y, CInt(0.9 * DX), CInt(0.4 * DY))
            End If

            TBrush = System.Drawing.Brushes.Black
            ' The state name uses the same wrapping with narrower limits (0.7·DX and 0.65·DX)
            ' inside the strip.
            Name = ZusName(i, Szn_local(i))

            If Len(Name) > 1 Then

                k = 0

                Do
                    k = k + 1
                    w = HGrafik.MeasureString(Mid(Name, 1, k), TFont).Width
                Loop Until w > 0.7 * DX Or k = Len(Name)

                TX = Mid(Name, 1, k - 1)
                q = TX.LastIndexOf(" ") + 1
                Flag2 = False
                If q > Len(TX) - 1 Then q = Len(TX) - 1

                If k < Len(Name) And HGrafik.MeasureString(Name.Substring(q + 1), TFont).Width <= 0.8 * DX And q < Len(TX) - 1 And q > 1 Then

                    ZX = Trim(Mid(TX, 1, q - 1)) : If Flag2 = True Then ZX = ZX + "-"

                    If Type = 1 Then
                        w = HGrafik.MeasureString(ZX, TFont).Width
                        HGrafik.DrawString(ZX, TFont, TBrush, X - 0.5 * w, Y + 0.05 * DY)
                        w = HGrafik.MeasureString(Name.Substring(q), TFont).Width
                        HGrafik.DrawString(Name.Substring(q), TFont, TBrush, X - 0.5 * w, Y + 0.2 * DY)
                    Else
                        w = HGrafik.MeasureString(ZX, TFont).Width
                        g.DrawString(ZX, TFont, TBrush, X - 0.5 * w, Y + 0.05 * DY)
                        w = HGrafik.MeasureString(Name.Substring(q), TFont).Width
                        g.DrawString(Name.Substring(q), TFont, TBrush, X - 0.5 * w, Y + 0.2 * DY)
                    End If
                Else
                    If k = Len(Name) Then If Type = 1 Then HGrafik.DrawString(Name, TFont, TBrush, X - 0.5 * w, Y + 0.14 * DY) Else g.DrawString(Name, TFont, TBrush, X - 0.5 * w, Y + 0.14 * DY)

                    If k < Len(Name) Then

                        If Name.Chars(k - 1) = " " Or Name.Chars(k - 2) = " " Then
                            If Name.Chars(k - 1) = " " Then
                                ZX = Mid(Name, 1, k - 1)
                                w = HGrafik.MeasureString(ZX, TFont).Width
                                If Type = 1 Then HGrafik.DrawString(ZX, TFont, TBrush, X - 0.5 * w, Y + 0.05 * DY) Else g.DrawString(ZX, TFont, TBrush, X - 0.5 * w, Y + 0.05 * DY)
                                Name = Name.Substring(k)
                            Else
                                ZX = Mid(Name, 1, k - 2)
                                w = HGrafik.MeasureString(ZX, TFont).Width
                                If Type = 1 Then HGrafik.DrawString(ZX, TFont, TBrush, X - 0.5 * w, Y + 0.05 * DY) Else g.DrawString(ZX, TFont, TBrush, X - 0.5 * w, Y + 0.05 * DY)
                                Name = Name.Substring(k - 1)
                            End If

                        Else
                            If Name.Chars(k - 3) = " " Then
                                k = k - 2
                            Else
                                If Len(Name) > k + 1 Then
                                    If Name.Chars(k) = " " Then k = k - 1
                                    If Name.Chars(k - 3) = " " Then k = k - 1
                                End If
                            End If
                            ZX = Mid(Name, 1, k - 1)
                            If Name.Chars(k - 1) <> " " And Name.Chars(k - 1) <> "-" And Name.Chars(k - 2) <> " " Then ZX = ZX + "-"
                            w = HGrafik.MeasureString(ZX, TFont).Width
                            If Type = 1 Then HGrafik.DrawString(ZX, TFont, TBrush, X - 0.5 * w, Y + 0.05 * DY) Else g.DrawString(ZX, TFont, TBrush, X - 0.5 * w, Y + 0.05 * DY)
                            Name = Name.Substring(k - 1)

                        End If
                        k = 0
                        Do
                            k = k + 1
                            w = HGrafik.MeasureString(Mid(Name, 1, k), TFont).Width
                        Loop Until w > 0.65 * DX Or k = Len(Name)
                        If k < Len(Name) Then ZX = Mid(Name, 1, k) + "..." Else ZX = Name
                        w = HGrafik.MeasureString(ZX, TFont).Width
                        If Type = 1 Then HGrafik.DrawString(ZX, TFont, TBrush, X - 0.5 * w, Y + 0.2 * DY) Else g.DrawString(ZX, TFont, TBrush, X - 0.5 * w, Y + 0.2 * DY)
                    End If
                End If
            Else
                w = HGrafik.MeasureString(Name, TFont).Width
                If Type = 1 Then HGrafik.DrawString(Name, TFont, TBrush, X - 0.5 * w, Y + 0.14 * DY) Else g.DrawString(Name, TFont, TBrush, X - 0.5 * w, Y + 0.14 * DY)
            End If

        Next i

        ' Compare local states with the scenario string, read the same way as in frmImpDiag_Shown.
        SwitchFlag = False

        For i = 1 To DesZahl
            If Szn_local(i) <> Val(Mid(SznList(SelScnNo), 2 * i, 1)) Then SwitchFlag = True
        Next i

        TBrush = System.Drawing.Brushes.Blue
        ' Without a switched state, a white rectangle covers the notice in case an earlier draw
        ' showed it.
        If Type = 1 Then
            If SwitchFlag = True Then
                HGrafik.DrawString(X_ImpDia3, TFont, TBrush, 5, 5)
            Else
                HGrafik.FillRectangle(BgBrush, 5, 5, 100, 20)
            End If
        Else
            If SwitchFlag = True Then
                g.DrawString(X_ImpDia3, TFont, TBrush, 5, 5)
            Else
                g.FillRectangle(BgBrush, 5, 5, 100, 20)
            End If
        End If

        'Summenbalken

        If FocusFlag = True Then

            ' The focus sum adds every factor's impact on the focus factor's selected state, the
            ' focus factor's self impact included.
            u = 0
            For i = 1 To DesZahl
                u = u + CIM(i, Szn_local(i), Focus, Szn_local(Focus))
            Next i
            TX = Str(u)
            If u > 0 Then TX = "+" + TX
            If u = 0 Then TX = "0"
            u = 1.1 * HGrafik.MeasureString(TX, BFont).Width
            q = 1.1 * HGrafik.MeasureString(TX, BFont).Height
            TBrush = System.Drawing.Brushes.Black
            ' The sum label is drawn as a black box just below the focus factor's box (Y + DY/2 is
            ' the box's bottom edge).
            X = 1.7 * DX + 2 * (XC(Focus) - 1) * DX
            Y = 1.5 * DY + 2 * (YC(Focus) - 1) * DY

            If Type = 1 Then
                HGrafik.FillRectangle(TBrush, X - u \ 2, Y + DY \ 2, u, q)
                TBrush = System.Drawing.Brushes.White
                HGrafik.DrawString(TX, BFont, TBrush, X - u \ 2 + 1, Y + DY \ 2 + 1)
            Else
                g.FillRectangle(TBrush, X - u \ 2, Y + DY \ 2, u, q)
                TBrush = System.Drawing.Brushes.White
                g.DrawString(TX, BFont, TBrush, X - u \ 2 + 1, Y + DY \ 2 + 1)
            End If

        End If

        'Legende Farbe
        If TFont IsNot Nothing Then TFont.Dispose()
        TFont = New System.Drawing.Font("Arial", F + 1, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))

        ' Up to six legend steps per sign when CMax ≤ 6; otherwise three representative values.
        If CMax <= 6 Then
            LegN = CMax
        Else
            LegN = 3
        End If

        ' q bounds the loop and gains one row for the Code99 entry.
        If KOFlag = True Then q = LegN + 1 Else q = LegN

        For i = -LegN To q
            If CMax > 6 Then
                ' For CMax > 6 the values are ±1, ±(CMax+1)\2 and ±CMax; CMax = 9 gives −9, −5,
                ' −1, 1, 5 and 9. The Code99 row uses CMax.
                If i = -3 Then u = -CMax
                If i = -2 Then u = -(CMax + 1) \ 2
                If i = -1 Then u = -1
                If i = 1 Then u = 1
                If i = 2 Then u = (CMax + 1) \ 2
                If i = 3 Then u = CMax
                If i = 4 Then u = CMax
            Else
                If i = LegN + 1 Then
                    u = i - 1
                Else
                    u = i
                End If
            End If
            ' Same width and head formulas as DefArrow, using SMax left by the last DefArrow call,
            ' so the legend matches the arrows.
            SFarbe.Width = SMax * Math.Abs(u) / CMax + 1

            s1 = 22 * Math.Sqrt(Math.Abs(u) / CMax) * Math.Sqrt(SMax / 5)
            s2 = 30 * Math.Sqrt(Math.Abs(u) / CMax) * Math.Sqrt(SMax / 5)
            s3 = 11 * Math.Sqrt(Math.Abs(u) / CMax) * Math.Sqrt(SMax / 5)

            If i > 0 Then
                SFarbe.Color = System.Drawing.Color.Green
                TBrush = System.Drawing.Brushes.Green
            End If
            If i < 0 Then
                SFarbe.Color = System.Drawing.Color.Crimson
                TBrush = System.Drawing.Brushes.Crimson
            End If
            If i = LegN + 1 Then
                SFarbe.Color = System.Drawing.Color.DarkViolet
                TBrush = System.Drawing.Brushes.DarkViolet
            End If

            ' The legend sits right of the grid. Rows run from LegDY, and i = 0 is skipped by
            ' sharing its row with −1. With CMax = 9 and LegDY = 50 the rows are 50..150 for
            ' negatives, 200..300 for positives and 350 for the Code99 entry.
            X1 = (2 * N + 1) * DX + DX \ 2
            If i < 0 Then
                Y1 = LegDY * (i + LegN + 1)
            Else
                Y1 = LegDY * (i + LegN)
            End If

            X2 = X1 + DX \ 4
            Y2 = Y1

            If i <> 0 And Flag1 = True Then

                If Type = 1 Then
                    HGrafik.DrawLine(SFarbe, X1, Y1, X2, Y2)
                Else
                    g.DrawLine(SFarbe, X1, Y1, X2, Y2)
                End If

            End If

            ' The tip is placed s1 beyond the line end, so the head's notch meets the line.
            X2 = X2 + s1
            Call ArrowPoint(X1, Y1, X2, Y2)

            If Flag1 = True Then
                If Type = 1 Then
                    HGrafik.FillPolygon(TBrush, P)
                Else
                    g.FillPolygon(TBrush, P)
                End If
            End If

        Next i

        TBrush = System.Drawing.Brushes.Black

        ' Second pass writes the value next to each legend arrow, using the same value selection;
        ' the Code99 row is labelled " X".
        For i = -LegN To q

            If i <> 0 Then

                If CMax > 6 Then
                    If i = -3 Then u = -CMax
                    If i = -2 Then u = -(CMax + 1) \ 2
                    If i = -1 Then u = -1
                    If i = 1 Then u = 1
                    If i = 2 Then u = (CMax + 1) \ 2
                    If i = 3 Then u = CMax
                Else
                    u = i
                End If

                TX = ""
                If i < 0 Then TX = " -" + Str(-u)
                If i > 0 Then TX = "+" + Str(u)
                If i = LegN + 1 Then TX = " X"

                If i < 0 Then
                    Y = LegDY * (i + LegN + 1)
                Else
                    Y = LegDY * (i + LegN)
                End If

                If Flag1 = True Then

                    If Type = 1 Then
                        HGrafik.DrawString(TX, TFont, TBrush, X2 + 10, Y - 10)
                    Else
                        g.DrawString(TX, TFont, TBrush, X2 + 10, Y - 10)
                    End If

                End If

            End If

        Next i

        ' F is restored before saving, so the next on-screen draw uses the window-sized font.
        If Type = 2 Then
            F = F2
            BMP.Save(frmMain.dlgFileSave.FileName, System.Drawing.Imaging.ImageFormat.Png)
        End If
        g.Dispose()
        BMP.Dispose()

    End Sub

    ''' <summary>
    ''' Picks font size F so the widest factor or state name (clipped to 50 characters) fits the
    ''' box. F is bounded by a fifth of the state strip height and by the name width scaled from a
    ''' 10-point measurement. For example, DX = 100, DY = 80 and widest name 200 px give min(6.4,
    ''' 16·90/200 = 7.2) = 6.4. F is then clamped to at most 11 and at least 5, or 4 with more than
    ''' 16 factors.
    ''' </summary>
    Private Sub CalcFont()

        If TFont IsNot Nothing Then TFont.Dispose()
        If BFont IsNot Nothing Then BFont.Dispose()
        TFont = New System.Drawing.Font("Arial", 10, FontStyle.Regular, GraphicsUnit.Point, CType(0, Byte))
        BFont = New System.Drawing.Font("Arial", 10, FontStyle.Bold, GraphicsUnit.Point, CType(0, Byte))

        Dim maxW, w As Integer
        Dim TX As String
        Dim TLx, TLY As Single

        TLx = 0.9 * DX
        TLY = 0.4 * DY

        maxW = 0

        For i = 1 To DesZahl
            TX = DesName(i)
            If Len(TX) > 50 Then TX = Mid(TX, 1, 50)
            w = HGrafik.MeasureString(TX, BFont).Width
            If w > maxW Then maxW = w
            TX = ZusName(i, Szn_local(i))
            If Len(TX) > 50 Then TX = Mid(TX, 1, 50)
            w = HGrafik.MeasureString(TX, TFont).Width
            If w > maxW Then maxW = w
        Next i

        F = Math.Min(TLY / 5, (TFont.Size * 1.6) * TLx / maxW)
        If F > 11 Then F = 11
        If DesZahl > 16 Then
            If F < 4 Then F = 4
        Else
            If F < 5 Then F = 5
        End If

    End Sub

    ''' <summary>
    ''' Builds a rounded rectangle of size DX by DY centred on (X, Y) into B. Each straight edge has
    ''' two points and each corner five more at 15° steps on a circle of radius DR, giving
    ''' B(0)..B(27) in clockwise order from the top edge.
    ''' </summary>
    Private Sub Box(ByVal X As Integer, ByVal Y As Integer, ByVal Type As Integer)

        Dim seg As Integer

        B(0) = New System.Drawing.PointF(CSng(X - DX / 2 + DR), CSng(Y - DY / 2))
        B(1) = New System.Drawing.PointF(CSng(X + DX / 2 - DR), CSng(Y - DY / 2))

        For seg = 1 To 5
            B(1 + seg) = New System.Drawing.PointF(CSng(X + DX / 2 - DR + DR * Math.Sin(Math.PI * seg / 12)), CSng(Y - DY / 2 + DR - DR * Math.Cos(Math.PI * seg / 12)))
        Next seg

        B(7) = New System.Drawing.PointF(CSng(X + DX / 2), CSng(Y - DY / 2 + DR))
        B(8) = New System.Drawing.PointF(CSng(X + DX / 2), CSng(Y + DY / 2 - DR))

        For seg = 1 To 5
            B(8 + seg) = New System.Drawing.PointF(CSng(X + DX / 2 - DR + DR * Math.Cos(Math.PI * seg / 12)), CSng(Y + DY / 2 - DR + DR * Math.Sin(Math.PI * seg / 12)))
        Next seg

        B(14) = New System.Drawing.PointF(CSng(X + DX / 2 - DR), CSng(Y + DY / 2))
        B(15) = New System.Drawing.PointF(CSng(X - DX / 2 + DR), CSng(Y + DY / 2))

        For seg = 1 To 5
            B(15 + seg) = New System.Drawing.PointF(CSng(X - DX / 2 + DR - DR * Math.Sin(Math.PI * seg / 12)), CSng(Y + DY / 2 - DR + DR * Math.Cos(Math.PI * seg / 12)))
        Next seg

        B(21) = New System.Drawing.PointF(CSng(X - DX / 2), CSng(Y + DY / 2 - DR))
        B(22) = New System.Drawing.PointF(CSng(X - DX / 2), CSng(Y - DY / 2 + DR))

        For seg = 1 To 5
            B(22 + seg) = New System.Drawing.PointF(CSng(X - DX / 2 + DR - DR * Math.Cos(Math.PI * seg / 12)), CSng(Y - DY / 2 + DR - DR * Math.Sin(Math.PI * seg / 12)))
        Next seg

    End Sub

    ''' <summary>
    ''' Appends the horizontal leg of an L-shaped path for edge Z between factors i and j,
    ''' continuing at cell q. As the first leg (q = 0) it runs in the lane next to the source row on
    ''' the target's side; as the second leg it runs next to the target row on the source's side.
    ''' Only segments between its ends add to CPB.
    ''' </summary>
    Private Sub Horizontal()

        If YC(i) < YC(j) Then YCc = YC(j) - 1 Else YCc = YC(j)
        If q = 0 And YC(j) > YC(i) Then YCc = YC(i)
        If q = 0 And YC(j) < YC(i) Then YCc = YC(i) - 1

        If XC(i) < XC(j) Then

            k1 = XC(i)
            k2 = XC(j) - 1

            For k = k1 To k2

                q = q + 1

                PX(Z, q) = k
                PY(Z, q) = YCc

            Next

        Else

            k2 = XC(i) - 1
            k1 = XC(j)

            For k = k2 To k1 Step -1

                q = q + 1

                PX(Z, q) = k
                PY(Z, q) = YCc

            Next

        End If

        If Math.Abs(XC(i) - XC(j)) > 1 Then

            For k = k1 + 1 To k2

                CPB(k, YCc) = CPB(k, YCc) + 1 'Multiplexer Auswertung. Addiere 1 an beiden Rändern der b-ten Zelle.

            Next

        End If

    End Sub

    ''' <summary>
    ''' Vertical counterpart of Horizontal. As the first leg it uses the lane column next to the
    ''' source on the target's side, otherwise the one next to the target on the source's side, and
    ''' it updates CPA.
    ''' </summary>
    Private Sub Vertical()

        If XC(i) < XC(j) Then XCc = XC(j) - 1 Else XCc = XC(j)
        If q = 0 And XC(j) > XC(i) Then XCc = XC(i)
        If q = 0 And XC(j) < XC(i) Then XCc = XC(i) - 1

        If YC(i) < YC(j) Then

            l1 = YC(i)
            l2 = YC(j) - 1

            For l = l1 To l2

                q = q + 1

                PX(Z, q) = XCc
                PY(Z, q) = l

            Next

        Else

            l2 = YC(i) - 1
            l1 = YC(j)

            For l = l2 To l1 Step -1

                q = q + 1

                PX(Z, q) = XCc
                PY(Z, q) = l

            Next

        End If

        If Math.Abs(YC(i) - YC(j)) > 1 Then

            For l = l1 + 1 To l2

                CPA(XCc, l) = CPA(XCc, l) + 1

            Next

        End If

    End Sub

    ''' <summary>
    ''' Sets pen and brush color, stroke width and arrowhead sizes s1, s2 and s3 for an impact
    ''' value. Colored (green positive, crimson negative, violet for Code99) in pass 1 without focus
    ''' and in pass 2; grey in pass 1 when a focus is set. The result is left in shared fields for
    ''' ArrowPoint and the draw calls.
    ''' </summary>
    Private Sub DefArrow(ByVal Cval As Integer)

        If (t = 1 And Not FocusFlag) Or t = 2 Then
            If Cval > 0 Then
                SFarbe.Color = System.Drawing.Color.Green
                TBrush = System.Drawing.Brushes.Green
            Else
                SFarbe.Color = System.Drawing.Color.Crimson
                TBrush = System.Drawing.Brushes.Crimson
            End If
            If Cval = Code99 Then
                SFarbe.Color = System.Drawing.Color.DarkViolet
                TBrush = System.Drawing.Brushes.DarkViolet
                KOFlag = True
            End If
        Else
            If Cval > 0 Then
                SFarbe.Color = System.Drawing.Color.Gainsboro
                TBrush = System.Drawing.Brushes.Gainsboro
            Else
                SFarbe.Color = System.Drawing.Color.Gainsboro
                TBrush = System.Drawing.Brushes.Gainsboro
            End If
        End If

        ' For example, Scal = 12, 9 factors, DX = 90 and Tmax = 5 give min(12/3 = 4, 63/6 = 10.5)
        ' = 4.
        SMax = Math.Min(Scal / Math.Sqrt(DesZahl), 0.7 * DX / (Tmax + 1))

        ' Code99 arrows are drawn at full strength.
        If Cval = Code99 Then
            q = CMax
        Else
            q = Math.Abs(Cval)
        End If

        ' Width grows linearly and head size with the square root of |impact|/CMax. With SMax = 4,
        ' |C| = 2 and CMax = 3: width ≈ 3.67, s1 ≈ 16.1, s2 ≈ 21.9, s3 ≈ 8.0.
        SFarbe.Width = SMax * q / CMax + 1

        s1 = 22 * Math.Sqrt(q / CMax) * Math.Sqrt(SMax / 5)
        s2 = 30 * Math.Sqrt(q / CMax) * Math.Sqrt(SMax / 5)
        s3 = 11 * Math.Sqrt(q / CMax) * Math.Sqrt(SMax / 5)

    End Sub

    ''' <summary>
    ''' Builds the arrowhead for a line from (X, Y) to tip (X1, Y1): a notched head with barbs s2
    ''' back from the tip, s3 either side, and the notch s1 back. It also builds C, a rectangle 2·s4
    ''' wide from the tip to the notch, used to blank the line under the head.
    ''' </summary>
    Private Sub ArrowPoint(ByVal X As Integer, ByVal Y As Integer, ByVal X1 As Integer, ByVal Y1 As Integer)

        dp = Math.Sqrt((X - X1) * (X - X1) + (Y - Y1) * (Y - Y1))
        P0 = New System.Drawing.PointF(X1, Y1)
        P1 = New System.Drawing.PointF(X1 + s1 / dp * (X - X1), Y1 + s1 / dp * (Y - Y1))
        P2 = New System.Drawing.PointF(X1 + s2 / dp * (X - X1), Y1 + s2 / dp * (Y - Y1))
        ' (Y − Y1, X1 − X) scaled by 1/dp is the unit perpendicular to the line, used for the
        ' barbs and the sides of C.
        Delta = New System.Drawing.PointF(s3 / dp * (Y - Y1), s3 / dp * (X1 - X))
        P3 = New System.Drawing.PointF(X1 + s2 / dp * (X - X1) + s3 / dp * (Y - Y1), Y1 + s2 / dp * (Y - Y1) + s3 / dp * (X1 - X))
        P4 = New System.Drawing.PointF(X1 + s2 / dp * (X - X1) - s3 / dp * (Y - Y1), Y1 + s2 / dp * (Y - Y1) - s3 / dp * (X1 - X))
        P(1) = P0
        P(2) = P4
        P(3) = P1
        P(4) = P3
        P(5) = P0

        ' s4 stays at least 2 px, so even zero-size heads blank a thin strip.
        s4 = 0.2 * s3 + 2
        C(1) = New System.Drawing.PointF(X1 + s4 / dp * (Y - Y1), Y1 + s4 / dp * (X1 - X))
        C(2) = New System.Drawing.PointF(X1 + s1 / dp * (X - X1) + s4 / dp * (Y - Y1), Y1 + s1 / dp * (Y - Y1) + s4 / dp * (X1 - X))
        C(3) = New System.Drawing.PointF(X1 + s1 / dp * (X - X1) - s4 / dp * (Y - Y1), Y1 + s1 / dp * (Y - Y1) - s4 / dp * (X1 - X))
        C(4) = New System.Drawing.PointF(X1 - s4 / dp * (Y - Y1), Y1 - s4 / dp * (X1 - X))
        C(5) = C(1)

    End Sub

    ''' <summary>
    ''' Maps a click to a box using XC, YC, DX and DY from the last ImpactDiagramm call. The upper
    ''' half toggles the focus, the lower half cycles the factor's state, and the save strip opens
    ''' the save dialog.
    ''' </summary>
    Private Sub ReadClick(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Click

        Dim idx, Focus1, boxX, boxY As Integer
        Dim mouseX, mouseY As Integer

        mouseX = Me.PointToClient(MousePosition).X
        mouseY = Me.PointToClient(MousePosition).Y

        Focus1 = 0

        For idx = 1 To DesZahl
            boxX = 1.7 * DX + 2 * (XC(idx) - 1) * DX
            boxY = 1.5 * DY + 2 * (YC(idx) - 1) * DY
            ' Upper half: between the box top (boxY − DY/2) and its centre.
            If mouseX > boxX - DX \ 2 And mouseX < boxX + DX / 2 And mouseY > boxY - DY \ 2 Then If mouseY < boxY Then Focus1 = idx
        Next

        If Focus1 > 0 Then

            ' Clicking the current focus again clears it; any other box becomes the new focus.
            If Focus1 = Focus Then
                FocusFlag = False
                Focus = 0
            Else
                Focus = Focus1
                FocusFlag = True
            End If

            lblBal.Visible = False
            Call ImpactDiagramm(1)

        End If

        Switch = 0

        For idx = 1 To DesZahl
            boxX = 1.7 * DX + 2 * (XC(idx) - 1) * DX
            boxY = 1.5 * DY + 2 * (YC(idx) - 1) * DY
            ' Lower half: from the box centre to its bottom edge, which covers the state strip.
            If mouseX > boxX - DX \ 2 And mouseX < boxX + DX / 2 And mouseY > boxY And mouseY < boxY + DY \ 2 Then Switch = idx
        Next

        If Switch > 0 Then

            ' States cycle 1..ZusZahl and wrap. For example, with 3 states, state 3 goes back to
            ' 1. Only the local copy changes, and SwitchFlag then shows the notice.
            Szn_local(Switch) = Szn_local(Switch) + 1

            If Szn_local(Switch) > ZusZahl(Switch) Then Szn_local(Switch) = 1

            ZName(Switch) = ZusName(Switch, Szn_local(Switch))
            Call ImpactDiagramm(1)

        End If

        ' The hit area matches the strip drawn in ImpactDiagramm: Lcmd + 20 wide and 20 high.
        If mouseX > Xcmd - Lcmd \ 2 - 10 And mouseX < Xcmd + Lcmd \ 2 + 10 And mouseY > Ycmd And mouseY < Ycmd + 20 Then
            Call SaveImage()
        End If

    End Sub

    ''' <summary>
    ''' Asks for a PNG file name and renders the diagram in bitmap mode, which saves to the chosen
    ''' name. Any error raised during dialog setup or rendering shows the Speicherfehler message.
    ''' </summary>
    Private Sub SaveImage()

        On Error GoTo ErrorHandler

        frmMain.dlgFileSave.FileName = ""
        frmMain.dlgFileSave.Filter = "(*.png)|*.png"
        frmMain.dlgFileSave.FilterIndex = 1
        frmMain.dlgFileSave.Title = "Save impact diagram"
        ' Cancelling the dialog leaves without rendering.
        If frmMain.dlgFileSave.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub

        Call ImpactDiagramm(2)

        Exit Sub

ErrorHandler:
        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)

    End Sub

    ''' <summary>
    ''' The layout depends on the window size, so the diagram is recomputed once resizing ends.
    ''' </summary>
    Private Sub frmImpDiag_ResizeEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ResizeEnd
        Call ImpactDiagramm(1)

    End Sub
End Class
