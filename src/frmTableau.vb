''' <summary>
''' The scenario tableau of the result window: Tableau() builds it as HTML from SzenTab and
''' Index, which this form fills in its current column and row order.
''' </summary>
Friend Class frmTableau

    ''' <summary>
    ''' Spalte(Q) is the number of the scenario shown in column Q.
    ''' </summary>
    Private Spalte() As Integer

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmTableau_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim Y As Integer
        Text = X_frmSAusgabe_Tableau
        lblSznWahl.Text = X_frmTableau_lblSznWahl
        lblDesWahl.Text = X_frmTableau_lblDesWahl
        cmdSort.Text = X_frmTableau_Sort
        Left = 10
        Top = 10
        Size = New Size(frmMain.ClientSize.Width * 0.9, frmMain.ClientSize.Height * 0.8)
        For Y = 1 To DesZahl
            Index(Y) = Y
        Next Y
        cmdSort_Click(sender, e)
    End Sub

    Private Sub frmTableau_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        webTableau.Width = ClientSize.Width - 20
        webTableau.Height = ClientSize.Height - cmdSort.Height - 30
        For Each Element As Control In Controls
            If Element IsNot webTableau Then Element.Top = webTableau.Bottom + 10 + (cmdSort.Height - Element.Height) \ 2
        Next
    End Sub

    ''' <summary>
    ''' SzenTab(Q, 0) is the scenario of column Q and SzenTab(Q, Y) its state of descriptor
    ''' Index(Y). Tableau reads one column beyond SznZahl, which stays 0 and so differs.
    ''' </summary>
    Private Sub Zeige()
        Dim Q, Y As Integer
        ReDim SzenTab(SznZahl + 1, DesZahl)
        For Q = 1 To SznZahl
            SzenTab(Q, 0) = Spalte(Q)
            For Y = 1 To DesZahl
                SzenTab(Q, Y) = Val(Mid(SznList(Spalte(Q)), 2 * Index(Y), 1))
            Next Y
        Next Q
        Tableau()
        webTableau.DocumentText = T_Tableau
    End Sub

    ''' <summary>
    ''' Columns in the order of the scenario list, and the descriptor list in the row order.
    ''' </summary>
    Private Sub cmdSort_Click(sender As Object, e As EventArgs) Handles cmdSort.Click
        Dim Q, Y As Integer
        ReDim Spalte(SznZahl)
        For Q = 1 To SznZahl
            Spalte(Q) = Q
        Next Q
        cboDes.Items.Clear()
        For Y = 1 To DesZahl
            cboDes.Items.Add(DesName(Index(Y)))
        Next Y
        cboDes.SelectedIndex = 0
        Zeige()
    End Sub

    ''' <summary>
    ''' Moves the column of the scenario number in txtSznNr one place left or right.
    ''' </summary>
    Private Sub cmdLinks_Click(sender As Object, e As EventArgs) Handles cmdLinks.Click, cmdRechts.Click
        Dim Q As Integer = Array.IndexOf(Spalte, CInt(Val(txtSznNr.Text)), 1)
        Dim Nach As Integer = If(sender Is cmdLinks, Q - 1, Q + 1)
        If Q < 1 Or Nach < 1 Or Nach > SznZahl Then Exit Sub
        Spalte(Q) = Spalte(Nach)
        Spalte(Nach) = CInt(Val(txtSznNr.Text))
        Zeige()
    End Sub

    ''' <summary>
    ''' Moves the row of the chosen descriptor one place up or down.
    ''' </summary>
    Private Sub cmdHoch_Click(sender As Object, e As EventArgs) Handles cmdHoch.Click, cmdRunter.Click
        Dim Y As Integer = cboDes.SelectedIndex + 1
        Dim Nach As Integer = If(sender Is cmdHoch, Y - 1, Y + 1)
        Dim Des As Integer = Index(Y)
        If Nach < 1 Or Nach > DesZahl Then Exit Sub
        Index(Y) = Index(Nach)
        Index(Nach) = Des
        cboDes.Items(Y - 1) = DesName(Index(Y))
        cboDes.Items(Nach - 1) = DesName(Des)
        cboDes.SelectedIndex = Nach - 1
        Zeige()
    End Sub

End Class
