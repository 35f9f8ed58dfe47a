Imports MathNet.Numerics.LinearAlgebra

''' <summary>
''' The scenario map of the result window: one point per scenario of SznList, placed by two
''' indexes (Indicator), by the positive and negative part of one index (Indicator
''' decomposition), or by a classical multidimensional scaling of the scenario distances.
''' </summary>
Friend Class frmMap

    ''' <summary>
    ''' Punkte(s) is the place of scenario s in the map's own units, before flipping.
    ''' </summary>
    Friend Punkte() As PointF

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmMap_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim A As Integer
        Text = X_frmSAusgabe_Map
        grpTyp.Text = X_Map_Type
        optTyp1.Text = X_Map_Type1
        optTyp2.Text = X_Map_Type2
        optTyp3.Text = X_Map_Type3
        grpLabel.Text = X_Map_Label
        optNR.Text = X_Map_Label_NR
        optNT.Text = X_Map_Label_NT
        optTI.Text = X_Map_Label_TI
        optNO.Text = X_Map_Label_NO
        grpFlip.Text = X_Map_Flip
        chkFlipV.Text = X_Map_FlipV
        chkFlipH.Text = X_Map_FlipH
        cmdSave.Text = X_Map_cmdSave
        cmdTable.Text = X_Map_cmdTable
        For A = 1 To AssCount
            cboX.Items.Add(AssName(A))
            cboY.Items.Add(AssName(A))
        Next A
        ' Without indexes only the scaling can be drawn.
        optTyp1.Enabled = FlagIndex And AssCount > 0
        optTyp2.Enabled = optTyp1.Enabled
        If optTyp1.Enabled Then
            cboX.SelectedIndex = 0
            cboY.SelectedIndex = If(AssCount > 1, 1, 0)
            optTyp1.Checked = True
        Else
            optTyp3.Checked = True
        End If
        optNR.Checked = True
        Left = 10
        Top = 10
        Size = New Size(frmMain.ClientSize.Width * 0.9, frmMain.ClientSize.Height * 0.8)
    End Sub

    Private Sub frmMap_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        picMap.Width = Math.Max(ClientSize.Width - picMap.Left - 10, 100)
        picMap.Height = Math.Max(ClientSize.Height - 20, 100)
        Zeichnen()
    End Sub

    ''' <summary>
    ''' The list may have changed by a run, a sort or a filter since the map was drawn.
    ''' </summary>
    Private Sub Optionen_Changed(sender As Object, e As EventArgs) Handles Me.Activated, optTyp1.CheckedChanged, optTyp2.CheckedChanged, optTyp3.CheckedChanged,
        cboX.SelectedIndexChanged, cboY.SelectedIndexChanged, optNR.CheckedChanged, optNT.CheckedChanged, optTI.CheckedChanged, optNO.CheckedChanged,
        chkFlipV.CheckedChanged, chkFlipH.CheckedChanged
        Zeichnen()
    End Sub

    ''' <summary>
    ''' Fills Punkte for the chosen map type; False with the reason in lblMeldung when no map can
    ''' be made.
    ''' </summary>
    Private Function Berechnen() As Boolean
        Dim S, D, A, Zustand As Integer
        ReDim Punkte(SznZahl)
        If optTyp1.Checked Then
            For S = 1 To SznZahl
                Punkte(S) = New PointF(IdxS(cboX.SelectedIndex + 1, S), IdxS(cboY.SelectedIndex + 1, S))
            Next S
        ElseIf optTyp2.Checked Then
            ' The sums of the positive and of the negative index values of the scenario's states;
            ' together they give IdxS.
            A = cboX.SelectedIndex + 1
            For S = 1 To SznZahl
                For D = 1 To DesZahl
                    Zustand = Val(Mid(SznList(S), 2 * D, 1))
                    If ZusAss(A, D, Zustand) > 0 Then Punkte(S).X += ZusAss(A, D, Zustand) Else Punkte(S).Y += ZusAss(A, D, Zustand)
                Next D
            Next S
        Else
            If SznZahl < 3 Then
                lblMeldung.Text = X_Map_Exit
                Return False
            End If
            Skalieren()
        End If
        Return True
    End Function

    ''' <summary>
    ''' Classical scaling: the squared distances (the number of descriptors in which two scenarios
    ''' differ), double centred, and the eigenvectors of the two largest eigenvalues scaled by
    ''' their roots.
    ''' </summary>
    Private Sub Skalieren()
        Dim I, J, D As Integer
        Dim N As Integer = SznZahl
        Dim Quadrate = Matrix(Of Double).Build.Dense(N, N)
        For I = 1 To N
            For J = 1 To N
                For D = 1 To DesZahl
                    If Mid(SznList(I), 2 * D, 1) <> Mid(SznList(J), 2 * D, 1) Then Quadrate(I - 1, J - 1) += 1
                Next D
                Quadrate(I - 1, J - 1) = Quadrate(I - 1, J - 1) ^ 2
            Next J
        Next I
        Dim Zentrierung = Matrix(Of Double).Build.DenseIdentity(N) - Matrix(Of Double).Build.Dense(N, N, 1.0 / N)
        Dim Zerlegung = (-0.5 * Zentrierung * Quadrate * Zentrierung).Evd(Symmetricity.Symmetric)
        Dim Reihe = Enumerable.Range(0, N).OrderByDescending(Function(K) Zerlegung.EigenValues(K).Real).ToArray()
        Dim Wurzel1 = Math.Sqrt(Math.Max(Zerlegung.EigenValues(Reihe(0)).Real, 0))
        Dim Wurzel2 = Math.Sqrt(Math.Max(Zerlegung.EigenValues(Reihe(1)).Real, 0))
        For I = 1 To N
            Punkte(I) = New PointF(Zerlegung.EigenVectors(I - 1, Reihe(0)) * Wurzel1, Zerlegung.EigenVectors(I - 1, Reihe(1)) * Wurzel2)
        Next I
    End Sub

    ''' <summary>
    ''' Draws the map into picMap: a frame with the axis names, one point per scenario with its
    ''' label, mirrored as the flip options say.
    ''' </summary>
    Private Sub Zeichnen()
        Dim S As Integer
        Dim Rand As Integer = 50
        If Not Visible Or picMap.Width < 2 * Rand + 10 Or picMap.Height < 2 * Rand + 10 Then Exit Sub
        cboX.Enabled = Not optTyp3.Checked
        cboY.Enabled = optTyp1.Checked
        lblX.Text = X_Map_TypeX
        lblY.Text = X_Map_TypeY
        Dim Bild As New Bitmap(picMap.Width, picMap.Height)
        Dim G = Graphics.FromImage(Bild)
        G.Clear(Color.White)
        lblMeldung.Visible = SznZahl < 1 OrElse Not Berechnen()
        If lblMeldung.Visible Then
            picMap.Image = Bild
            Exit Sub
        End If
        Dim XMin = Punkte.Skip(1).Min(Function(P) P.X), XMax = Punkte.Skip(1).Max(Function(P) P.X)
        Dim YMin = Punkte.Skip(1).Min(Function(P) P.Y), YMax = Punkte.Skip(1).Max(Function(P) P.Y)
        If XMax = XMin Then XMin -= 1 : XMax += 1
        If YMax = YMin Then YMin -= 1 : YMax += 1
        Dim Breite = picMap.Width - 2 * Rand, Hoehe = picMap.Height - 2 * Rand
        G.DrawRectangle(Pens.Gray, Rand, Rand, Breite, Hoehe)
        If optTyp1.Checked Then
            G.DrawString(AssName(cboX.SelectedIndex + 1), Font, Brushes.Black, Rand, picMap.Height - Rand + 20)
            G.DrawString(AssName(cboY.SelectedIndex + 1), Font, Brushes.Black, 5, 5)
        ElseIf optTyp2.Checked Then
            G.DrawString(X_Map_DecompX & " " & AssName(cboX.SelectedIndex + 1), Font, Brushes.Black, Rand, picMap.Height - Rand + 20)
            G.DrawString(X_Map_DecompY & " " & AssName(cboX.SelectedIndex + 1), Font, Brushes.Black, 5, 5)
        End If
        If Not optTyp3.Checked Then
            G.DrawString(XMin.ToString("0.##") & " .. " & XMax.ToString("0.##"), Font, Brushes.Gray, Rand, picMap.Height - Rand + 4)
            G.DrawString(YMin.ToString("0.##") & " .. " & YMax.ToString("0.##"), Font, Brushes.Gray, 5, 22)
        End If
        For S = 1 To SznZahl
            Dim X = (Punkte(S).X - XMin) / (XMax - XMin)
            Dim Y = (Punkte(S).Y - YMin) / (YMax - YMin)
            If chkFlipH.Checked Then X = 1 - X
            If Not chkFlipV.Checked Then Y = 1 - Y
            Dim Ort As New PointF(Rand + X * Breite, Rand + Y * Hoehe)
            G.FillEllipse(Brushes.DarkBlue, Ort.X - 4, Ort.Y - 4, 8, 8)
            Dim Titel As String = If(SznTitel(S), "")
            Dim Beschriftung As String = ""
            If optNR.Checked Then Beschriftung = CStr(S)
            If optNT.Checked Then Beschriftung = (S & " " & Titel).Trim()
            If optTI.Checked Then Beschriftung = Titel
            G.DrawString(Beschriftung, Font, Brushes.Black, Ort.X + 6, Ort.Y - 6)
        Next S
        picMap.Image = Bild
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        dlgFileSave.FileName = ""
        dlgFileSave.Filter = "(*.png)|*.png"
        dlgFileSave.Title = X_Map_cmdSave
        If dlgFileSave.ShowDialog() <> DialogResult.OK Or picMap.Image Is Nothing Then Exit Sub
        picMap.Image.Save(dlgFileSave.FileName, Imaging.ImageFormat.Png)
    End Sub

    ''' <summary>
    ''' One line per scenario: number, x, y, title.
    ''' </summary>
    Private Sub cmdTable_Click(sender As Object, e As EventArgs) Handles cmdTable.Click
        Dim S As Integer
        dlgFileSave.FileName = ""
        dlgFileSave.Filter = "(*.csv)|*.csv|(*.*)|*.*"
        dlgFileSave.Title = X_Map_cmdTable
        If dlgFileSave.ShowDialog() <> DialogResult.OK Or lblMeldung.Visible Then Exit Sub
        Dim Zeilen As New List(Of String)
        For S = 1 To SznZahl
            Zeilen.Add(S & ", " & Punkte(S).X.ToString(Globalization.CultureInfo.InvariantCulture) & ", " & Punkte(S).Y.ToString(Globalization.CultureInfo.InvariantCulture) & ", " & SznTitel(S))
        Next S
        IO.File.WriteAllLines(dlgFileSave.FileName, Zeilen)
    End Sub

End Class
