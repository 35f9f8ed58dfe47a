''' <summary>
''' Lets the user mark rows of grdZus, grouped in DesZahl blocks of ZusZahl rows, and filters
''' SznList and its parallel arrays to match. In FilterContext 1 each block holds at most one choice
''' in ZWahl, while in FilterContext 2 any rows can be toggled in ScnFilter. While frmSAusgabe is
''' visible and ForceFlag is False, each click rebuilds the arrays from their ...0 copies, and
''' closing restores the full list.
''' </summary>
Friend Class frmZusbest
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()

    End Sub

    ''' <summary>
    ''' Clears every ZWahl choice and every row mark. The stride ZusZahl(i)+1 skips the single row
    ''' between blocks, matching the row layout used in grdZus_CellClick.
    ''' </summary>
    Private Sub frmZusbest_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim i As Integer, js As Integer, j As Integer, iAlt As Integer

        For i = 1 To DesZahl : ZWahl(i) = 0 : Next i

        iAlt = 0
        For i = 1 To DesZahl
            For js = 1 To ZusZahl(i)
                grdZus.Item(1, iAlt + js).Value = " "
            Next js
            iAlt = iAlt + ZusZahl(i) + 1
        Next i

        If Not ForceFlag And frmSAusgabe.Visible Then

            ' Bearbeiten der Sukzessionsliste nach Änderung der Zustandswahl

            SznZahl = SznZahl0
            For j = 1 To SznZahl
                SznList(j) = SznList0(j)
                gList(j) = gList0(j)
                KO(j) = KO0(j)
                NIK(j) = NIK0(j)
                WT(j) = W0(j)
                For i = 1 To AssCount
                    IdxS(i, j) = IdxS0(i, j)
                Next i
                SznTitel(j) = SznTitel0(j)
            Next j

            If SelectManag And FilterContext = 2 Then
                If optSmartSelection Then
                    SelectionManager_smart()
                Else
                    SelectionManager()
                End If
            End If
            FilterContext = 1
            WriteProtokoll("")
        End If

        ForceFlag = False
    End Sub

    Private Sub frmZusbest_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim i As Integer, Breite As Integer

        Text = X_Zusbest
        Font = New System.Drawing.Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, 0)

        Call ZustandsWahl()
        If FilterContext = 2 Then
            ' ReDim without Preserve resets every ScnFilter flag to False, so context 2 starts
            ' with no filters each time the form loads.
            ReDim ScnFilter(DesZahl, ZusZahlM)
        End If

        grdZus.AutoResizeColumns()
        Breite = grdZus.Columns(0).Width + grdZus.Columns(1).Width + 35

        Dim dpiX As Integer
        Using g As System.Drawing.Graphics = Me.CreateGraphics()
            dpiX = CInt(g.DpiX)
        End Using
        ' The width is the first two columns plus 35, with 10 taken off below 144 dpi and another
        ' 10 below 120 dpi; at 96 dpi that removes 20. The result is capped at 80% of frmMain's
        ' width.
        If dpiX < 144 Then Breite = Breite - 10
        If dpiX < 120 Then Breite = Breite - 10

        If Breite + 100 < (0.8 * frmMain.Width) Then
            grdZus.Width = Breite
        Else
            grdZus.Width = 0.8 * frmMain.Width
        End If

        ' Sums the row heights on a base of 100, which is taken off again when the total fits
        ' under 70% of frmMain's height; otherwise the grid height is capped.
        Breite = 100
        For i = 0 To grdZus.RowCount - 1
            Breite = Breite + grdZus.Rows(i).Height
        Next i
        If Breite < (0.7 * frmMain.Height) Then
            grdZus.Height = Breite - 100
        Else
            grdZus.Height = (0.7 * frmMain.Height - 110)
        End If
        Height = grdZus.Height + 120
        Width = grdZus.Width + 100

        grdZus.Top = 20
        grdZus.Left = 50
        Top = 50
        Left = frmMain.Width / 2 - Width / 2 - 20
        ForceFlag = True

    End Sub


    Private Sub grdZus_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles grdZus.CellClick
        Dim js As Integer, j As Integer, iAlt As Integer, iAlt1 As Integer, iAlt2 As Integer
        Dim Idx As Integer, iNew As Integer, i As Integer
        Dim FilterFlag As Boolean, OneFlag As Boolean

        Dim iZeile As Integer = grdZus.CurrentCellAddress.Y
        With grdZus

            iAlt = 0 : FilterFlag = True

            ' Maps the clicked row to block j and row js. With ZusZahl = (3, 2), rows 1-3 belong
            ' to block 1, row 4 is skipped and rows 5-6 belong to block 2. A click on row 0 or row
            ' 4 leaves FilterFlag True and is ignored.
            For j = 1 To DesZahl
                For js = 1 To ZusZahl(j)
                    iAlt = iAlt + 1
                    If iAlt = iZeile Then
                        Idx = j : iNew = js : FilterFlag = False
                    End If
                Next js
                If j < DesZahl Then
                    iAlt = iAlt + 1
                End If
            Next j

            If FilterFlag Then Exit Sub

            If FilterContext = 1 Then
                ' Clicking the chosen row again clears it to 0, and any other row replaces it.
                If ZWahl(Idx) = iNew Then
                    ZWahl(Idx) = 0
                Else
                    ZWahl(Idx) = iNew
                End If
            End If

            If FilterContext = 2 Then
                ' In context 2 each row is toggled on its own, and the block's marks are redrawn
                ' from ScnFilter below.
                ScnFilter(Idx, iNew) = Not ScnFilter(Idx, iNew)
            End If

            If FilterContext = 1 Then
                ' The clicked row is marked first. The loop then blanks every row of the block
                ' except ZWahl's, which also blanks the clicked row when the click has just
                ' cleared the choice.
                grdZus.Item(1, iZeile).Value = "X"

                iAlt = 0
                For j = 1 To DesZahl
                    For js = 1 To ZusZahl(j)
                        iAlt = iAlt + 1
                        If j = Idx And js <> ZWahl(j) Then grdZus.Item(1, iAlt).Value = " "
                    Next js
                    If j < DesZahl Then
                        iAlt = iAlt + 1
                    End If
                Next j
            End If

            If FilterContext = 2 Then
                iAlt = 0
                For j = 1 To DesZahl
                    For js = 1 To ZusZahl(j)
                        iAlt = iAlt + 1
                        If j = Idx Then
                            If ScnFilter(Idx, js) Then
                                grdZus.Item(1, iAlt).Value = "X"
                            Else
                                grdZus.Item(1, iAlt).Value = " "
                            End If
                        End If
                    Next js
                    If j < DesZahl Then
                        iAlt = iAlt + 1
                    End If
                Next j
            End If
            .CurrentCell = grdZus.Item(1, iZeile)

            ' Bearbeiten der Sukzessionsliste nach Änderung der Zustandswahl

            If frmSAusgabe.Visible And Not ForceFlag Then
                iAlt2 = 0
                For j = 1 To SznZahl0
                    OneFlag = True : iAlt = 0
                    For i = 1 To DesZahl
                        ' Val of the single character at position 2*i of SznList0(j) gives this
                        ' item's row within block i; for example, block 2 reads position 4.
                        iAlt1 = Val(Mid(SznList0(j), 2 * i, 1))
                        If FilterContext = 1 Then
                            For Idx = 1 To ZusZahl(i)
                                ' In context 1 the item is dropped if any other row of the block
                                ' is marked, and a block with no mark sets no limit.
                                If (grdZus.Item(1, iAlt + Idx).Value = "X") And Idx <> iAlt1 Then OneFlag = False
                            Next Idx
                        End If
                        If FilterContext = 2 Then
                            FilterFlag = False
                            For Idx = 1 To ZusZahl(i)
                                If (grdZus.Item(1, iAlt + Idx).Value = "X") Then FilterFlag = True
                            Next Idx
                            ' In context 2, a block with at least one mark keeps only the items
                            ' whose row in that block is marked.
                            If FilterFlag And grdZus.Item(1, iAlt + iAlt1).Value <> "X" Then
                                OneFlag = False
                            End If
                        End If
                        iAlt = iAlt + ZusZahl(i) + 1
                    Next i
                    If OneFlag Then
                        ' Kept items are packed to the front in their original order, and SznZahl
                        ' then holds their count.
                        iAlt2 = iAlt2 + 1
                        SznList(iAlt2) = SznList0(j)
                        gList(iAlt2) = gList0(j)
                        KO(iAlt2) = KO0(j)
                        NIK(iAlt2) = NIK0(j)
                        WT(iAlt2) = W0(j)

                        For js = 1 To AssCount
                            IdxS(js, iAlt2) = IdxS0(js, j)
                        Next js
                        SznTitel(iAlt2) = SznTitel0(j)

                    End If
                Next j
                SznZahl = iAlt2
                If SelectManag And FilterContext = 2 Then
                    If optSmartSelection Then
                        SelectionManager_smart()
                    Else
                        SelectionManager()
                    End If
                End If
                WriteProtokoll("")
            End If
        End With

    End Sub
End Class
