''' <summary>
''' The presentation of a project in six views: About, Descriptors, Database, Scenario Tableau,
''' Inside the Scenarios and My Scenario. frmFont re-fonts the controls while the form is visible,
''' so the label and button arrays always cover the current DesZahl and SznZahl.
''' </summary>
Friend Class frmPresenter

    Private Des(0), Var(0), Kontrolle(0) As Label
    Private Scen(0) As Button
    ''' <summary>
    ''' 1 About, 2 Descriptors, 3 Database, 5 Inside the Scenarios, 6 My Scenario.
    ''' </summary>
    Private Ansicht As Integer = 1
    ''' <summary>
    ''' The descriptor last clicked.
    ''' </summary>
    Private DesAktiv As Integer
    ''' <summary>
    ''' Database: True shows the impacts of DesAktiv (DesAktiv -> j), False those on it.
    ''' </summary>
    Private Wirkungen As Boolean
    Private Pruefung As Boolean

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Friend ReadOnly Property lblDes(ByVal i As Integer) As Label
        Get
            Anlegen()
            Return Des(i)
        End Get
    End Property

    Friend ReadOnly Property lblVar(ByVal i As Integer) As Label
        Get
            Anlegen()
            Return Var(i)
        End Get
    End Property

    Friend ReadOnly Property lblControl(ByVal i As Integer) As Label
        Get
            Anlegen()
            Return Kontrolle(i)
        End Get
    End Property

    Friend ReadOnly Property cmdScen(ByVal i As Integer) As Button
        Get
            Anlegen()
            Return Scen(i)
        End Get
    End Property

    ''' <summary>
    ''' Creates the labels and buttons that the project and the scenario list need and that do not
    ''' exist yet: one lblDes and lblControl per descriptor, at least nine lblVar, one cmdScen per
    ''' scenario.
    ''' </summary>
    Private Sub Anlegen()
        Dim i As Integer
        If UBound(Des) < DesZahl Then
            ReDim Preserve Des(DesZahl)
            ReDim Preserve Kontrolle(DesZahl)
        End If
        If UBound(Var) < Math.Max(DesZahl, 9) Then ReDim Preserve Var(Math.Max(DesZahl, 9))
        If UBound(Scen) < SznZahl Then ReDim Preserve Scen(SznZahl)
        For i = 1 To UBound(Des)
            If Des(i) Is Nothing Then Des(i) = Neu(New Label, i, AddressOf lblDes_Click)
            If Kontrolle(i) Is Nothing Then Kontrolle(i) = Neu(New Label, i, AddressOf lblControl_Click)
        Next i
        For i = 1 To UBound(Var)
            If Var(i) Is Nothing Then Var(i) = Neu(New Label, i, AddressOf lblVar_Click)
        Next i
        For i = 1 To UBound(Scen)
            If Scen(i) Is Nothing Then Scen(i) = Neu(New Button, i, AddressOf cmdScen_Click)
        Next i
    End Sub

    Private Function Neu(Of T As Control)(ByVal Element As T, ByVal Nummer As Integer, ByVal Klick As EventHandler) As T
        Element.Tag = Nummer
        Element.Visible = False
        Element.Cursor = Cursors.Hand
        Element.AutoSize = True
        AddHandler Element.Click, Klick
        Controls.Add(Element)
        Return Element
    End Function

    Private Sub frmPresenter_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = X_Pres_Titel
        mnuAbout.Text = X_PresMenuAbout
        mnuDes.Text = X_PresMenuDes
        mnuData.Text = X_PresMenuData
        mnuTab.Text = X_PresMenuTab
        mnuInside.Text = X_PresMenuInside
        mnuMy.Text = X_PresMenuMy
        optText.Text = X_PresData1
        optData.Text = X_PresData2
        optBeide.Text = X_PresData3
        optBeide.Checked = True
        lblSave.Text = X_PresSave
        lblStory.Text = X_ScenJust
        lblScalePlus.Text = "A+"
        lblScaleMinus.Text = "A-"
        Left = 10
        Top = 10
        Size = New Size(frmMain.ClientSize.Width * 0.9, frmMain.ClientSize.Height * 0.85)
    End Sub

    ''' <summary>
    ''' The project or the scenario list may have changed meanwhile.
    ''' </summary>
    Private Sub frmPresenter_Activated(sender As Object, e As EventArgs) Handles Me.Activated, Me.Resize
        If Visible Then Zeige()
    End Sub

    Private Sub mnuAbout_Click(sender As Object, e As EventArgs) Handles mnuAbout.Click, mnuDes.Click, mnuData.Click, mnuInside.Click, mnuMy.Click
        Ansicht = Array.IndexOf({mnuAbout, mnuDes, mnuData, mnuTab, mnuInside, mnuMy}, sender) + 1
        DesAktiv = 0
        txtExplan.Text = ""
        Zeige()
    End Sub

    Private Sub mnuTab_Click(sender As Object, e As EventArgs) Handles mnuTab.Click
        frmTableau.Show()
    End Sub

    ''' <summary>
    ''' Shows the controls and contents of the current view.
    ''' </summary>
    Private Sub Zeige()
        Dim i As Integer
        Anlegen()
        For Each Element As Control In Controls
            If Element IsNot mnuPresenter Then Element.Visible = False
        Next
        lblTitel.Visible = True
        lblScalePlus.Visible = True
        lblScaleMinus.Visible = True
        txtExplan.Visible = Ansicht <> 1 And Ansicht <> 6
        For i = 1 To DesZahl
            Des(i).Text = DesName(i)
            Des(i).Visible = Ansicht <> 1
            If Wahl(i) < 1 Or Wahl(i) > ZusZahl(i) Then Wahl(i) = 1
        Next i
        Select Case Ansicht
            Case 1
                lblTitel.Text = CIMDateiName
                txtAbout.Text = Texte(0, 0)
                txtAbout.Visible = True
            Case 2
                lblTitel.Text = X_PresMenuDes
                If DesAktiv > 0 Then
                    For i = 1 To ZusZahl(DesAktiv)
                        Var(i).Text = ZusName(DesAktiv, i)
                        Var(i).Visible = True
                    Next i
                End If
            Case 3
                lblTitel.Text = X_PresMenuData
                grpPresenter.Visible = True
                lblOutIn.Visible = DesAktiv > 0
                If DesAktiv > 0 Then
                    lblOutIn.Text = If(Wirkungen, DesName(DesAktiv) & " ->", "-> " & DesName(DesAktiv))
                    For i = 1 To DesZahl
                        Kontrolle(i).Text = Quote(If(Wirkungen, DesAktiv, i), If(Wirkungen, i, DesAktiv))
                        Kontrolle(i).ForeColor = Color.Blue
                        Kontrolle(i).Visible = True
                    Next i
                End If
            Case 5
                lblTitel.Text = X_PresMenuInside
                lblStory.Visible = SznZahl > 0
                lblDrivers.Visible = DesAktiv > 0
                If DesAktiv > 0 Then lblDrivers.Text = "+ -> " & DesName(DesAktiv)
                For i = 1 To SznZahl
                    Scen(i).Text = (i & " " & SznTitel(i)).Trim()
                    Scen(i).Visible = True
                Next i
                Zustaende()
            Case 6
                lblTitel.Text = X_PresMenuMy
                lblCheck.Text = If(Pruefung, X_PresConsCheck2, X_PresConsCheck1)
                lblCheck.Visible = True
                lblSave.Visible = True
                lblBalance.Visible = True
                Zustaende()
                Pruefen()
        End Select
        Schrift()
        Anordnen()
    End Sub

    ''' <summary>
    ''' Each descriptor's state in Wahl.
    ''' </summary>
    Private Sub Zustaende()
        For i As Integer = 1 To DesZahl
            Var(i).Text = ZusName(i, Wahl(i))
            Var(i).Visible = True
        Next i
    End Sub

    ''' <summary>
    ''' My Scenario with the check on: marks each descriptor whose chosen state has a balance more
    ''' than Imax below the best state's, as Sukzession judges it; the impact score of the choice.
    ''' </summary>
    Private Sub Pruefen()
        Dim d, z, i, Bilanz, Beste, Summe As Integer
        Dim Verbot As Boolean = False
        For d = 1 To DesZahl
            Beste = Integer.MinValue
            For z = 1 To ZusZahl(d)
                Bilanz = 0
                For i = 1 To DesZahl
                    Bilanz = Bilanz + CIM(i, Wahl(i), d, z)
                Next i
                If Bilanz > Beste Then Beste = Bilanz
                If z = Wahl(d) Then Summe = Bilanz
            Next z
            Kontrolle(d).Text = If(Beste > Summe + Imax, "!", "")
            Kontrolle(d).ForeColor = Color.Red
            Kontrolle(d).Visible = Pruefung
        Next d
        Summe = 0
        For d = 1 To DesZahl
            For i = 1 To DesZahl
                Summe = Summe + CIM(d, Wahl(d), i, Wahl(i))
                If CIM(d, Wahl(d), i, Wahl(i)) = Code99 Then Verbot = True
            Next i
        Next d
        lblBalance.Text = X_Fig_Bilanz & Str(If(Verbot, Code99, Summe))
    End Sub

    Private Sub lblDes_Click(sender As Object, e As EventArgs)
        DesAktiv = sender.Tag
        If Ansicht = 2 Then txtExplan.Text = Texte(DesAktiv, 0)
        Zeige()
    End Sub

    ''' <summary>
    ''' Database: the text, the data or both of the sector between the clicked descriptor and the
    ''' chosen one.
    ''' </summary>
    Private Sub lblControl_Click(sender As Object, e As EventArgs)
        Dim a, b As Integer
        If Ansicht <> 3 Then Exit Sub
        Dim Quelle As Integer = If(Wirkungen, DesAktiv, sender.Tag)
        Dim Ziel As Integer = If(Wirkungen, sender.Tag, DesAktiv)
        Dim T As String = DesName(Quelle) & " -> " & DesName(Ziel) & vbCrLf & vbCrLf
        If Not optData.Checked Then T = T & Texte(Quelle, Ziel) & vbCrLf & vbCrLf
        If Not optText.Checked Then
            For a = 1 To ZusZahl(Quelle)
                T = T & ZusName(Quelle, a) & ":"
                For b = 1 To ZusZahl(Ziel)
                    T = T & "  " & ZusNameK(Ziel, b) & " " & If(CIM(Quelle, a, Ziel, b) = Code99, "X", CStr(CIM(Quelle, a, Ziel, b)))
                Next b
                T = T & vbCrLf
            Next a
        End If
        txtExplan.Text = T
    End Sub

    ''' <summary>
    ''' My Scenario: the next state of the descriptor.
    ''' </summary>
    Private Sub lblVar_Click(sender As Object, e As EventArgs)
        If Ansicht <> 6 Or sender.Tag > DesZahl Then Exit Sub
        Wahl(sender.Tag) = Wahl(sender.Tag) Mod ZusZahl(sender.Tag) + 1
        Zeige()
    End Sub

    ''' <summary>
    ''' Inside the Scenarios: the states of scenario n.
    ''' </summary>
    Private Sub cmdScen_Click(sender As Object, e As EventArgs)
        For d As Integer = 1 To DesZahl
            Wahl(d) = Val(Mid(SznList(sender.Tag), 2 * d, 1))
        Next d
        Zeige()
    End Sub

    Private Sub lblOutIn_Click(sender As Object, e As EventArgs) Handles lblOutIn.Click
        Wirkungen = Not Wirkungen
        Zeige()
    End Sub

    ''' <summary>
    ''' The descriptors whose chosen states push the last clicked one to its state.
    ''' </summary>
    Private Sub lblDrivers_Click(sender As Object, e As EventArgs) Handles lblDrivers.Click
        Dim T As String = DesName(DesAktiv) & ": " & ZusName(DesAktiv, Wahl(DesAktiv)) & vbCrLf & vbCrLf
        For j As Integer = 1 To DesZahl
            If CIM(j, Wahl(j), DesAktiv, Wahl(DesAktiv)) > 0 Then T = T & "+" & CIM(j, Wahl(j), DesAktiv, Wahl(DesAktiv)) & "  " & DesName(j) & ": " & ZusName(j, Wahl(j)) & vbCrLf
        Next j
        txtExplan.Text = T
    End Sub

    ''' <summary>
    ''' The scenario justification: the report on the chosen states.
    ''' </summary>
    Private Sub lblStory_Click(sender As Object, e As EventArgs) Handles lblStory.Click
        frmKomment.Bericht()
        frmKomment.Text = X_ScenJust
    End Sub

    Private Sub lblCheck_Click(sender As Object, e As EventArgs) Handles lblCheck.Click
        Pruefung = Not Pruefung
        Zeige()
    End Sub

    ''' <summary>
    ''' Hands the chosen states to Impact balances, as the result window's IB does.
    ''' </summary>
    Private Sub lblSave_Click(sender As Object, e As EventArgs) Handles lblSave.Click
        WahlFlag = True
        frmSchritt.Visible = False
        GenSchritt()
        frmSchritt.Show()
        frmSchritt.Visible = True
        WahlFlag = False
    End Sub

    ''' <summary>
    ''' One point larger or smaller, within the sizes of the output options (5 to 15).
    ''' </summary>
    Private Sub lblScalePlus_Click(sender As Object, e As EventArgs) Handles lblScalePlus.Click, lblScaleMinus.Click
        If sender Is lblScalePlus And SGrad < 15 Then SGrad = SGrad + 1
        If sender Is lblScaleMinus And SGrad > 5 Then SGrad = SGrad - 1
        Zeige()
    End Sub

    ''' <summary>
    ''' The fonts as frmFont sets them: bold for the descriptors, their marks, the scenario
    ''' buttons and the title.
    ''' </summary>
    Private Sub Schrift()
        Dim i As Integer
        Dim Normal As New Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, 0)
        Dim Fett As New Font("Arial", SGrad, FontStyle.Bold, GraphicsUnit.Point, 0)
        For Each Element As Control In Controls
            If Element IsNot mnuPresenter Then Element.Font = Normal
        Next
        For i = 1 To UBound(Des)
            Des(i).Font = Fett
            Kontrolle(i).Font = Fett
        Next i
        For i = 1 To UBound(Scen)
            Scen(i).Font = Fett
        Next i
        lblTitel.Font = Fett
    End Sub

    ''' <summary>
    ''' Title, scenario buttons, then one row per descriptor (name, mark, state) with the
    ''' explanation beside them; the bottom row 25 px above the lower edge as frmFont lays it out.
    ''' </summary>
    Private Sub Anordnen()
        Dim i, X, Y, Zeile, Oben, Unten, Spalte2, Spalte3, Spalte4 As Integer
        Zeile = CInt(lblTitel.Font.GetHeight() * 1.6)
        lblTitel.Location = New Point(10, mnuPresenter.Bottom + 8)
        Oben = lblTitel.Top + Zeile + 5
        X = 10
        Y = Oben
        For i = 1 To SznZahl
            If X + Scen(i).Width > ClientSize.Width - 10 And X > 10 Then
                X = 10
                Y = Y + Scen(i).Height + 4
            End If
            Scen(i).Location = New Point(X, Y)
            X = X + Scen(i).Width + 4
        Next i
        If Ansicht = 5 And SznZahl > 0 Then Oben = Y + Scen(SznZahl).Height + 10
        Spalte2 = 10
        For i = 1 To DesZahl
            Spalte2 = Math.Max(Spalte2, Des(i).Width + 20)
        Next i
        Spalte3 = Spalte2
        For i = 1 To DesZahl
            If Kontrolle(i).Visible Then Spalte3 = Math.Max(Spalte3, Spalte2 + Kontrolle(i).Width + 10)
        Next i
        Spalte4 = Spalte3
        For i = 1 To UBound(Var)
            If Var(i).Visible Then Spalte4 = Math.Max(Spalte4, Spalte3 + Var(i).Width + 20)
        Next i
        For i = 1 To UBound(Des)
            Des(i).Location = New Point(10, Oben + (i - 1) * Zeile)
            Kontrolle(i).Location = New Point(Spalte2, Oben + (i - 1) * Zeile)
        Next i
        For i = 1 To UBound(Var)
            Var(i).Location = New Point(Spalte3, Oben + (i - 1) * Zeile)
        Next i
        lblSave.Size = lblCheck.Size
        lblCheck.Left = 10
        lblSave.Left = lblCheck.Left + lblCheck.Width + 10
        lblOutIn.Left = lblSave.Left + lblSave.Width + 10
        lblDrivers.Left = lblOutIn.Left + lblOutIn.Width + 10
        lblStory.Left = lblDrivers.Left + lblDrivers.Width + 10
        lblScaleMinus.Size = lblScalePlus.Size
        lblScaleMinus.Left = ClientSize.Width - lblScaleMinus.Width - 10
        lblScalePlus.Left = lblScaleMinus.Left - lblScalePlus.Width - 10
        For Each Element As Label In {lblCheck, lblSave, lblStory, lblOutIn, lblDrivers, lblScalePlus, lblScaleMinus}
            Element.Top = ClientRectangle.Height - Element.Height - 25
        Next
        lblBalance.Location = New Point(10, lblCheck.Top - Zeile - 5)
        Unten = If(lblBalance.Visible, lblBalance.Top, lblCheck.Top) - 10
        txtAbout.SetBounds(10, Oben, ClientSize.Width - 20, Math.Max(Unten - Oben, 20))
        grpPresenter.Location = New Point(Spalte4, Oben)
        Y = If(grpPresenter.Visible, grpPresenter.Bottom + 10, Oben)
        txtExplan.SetBounds(Spalte4, Y, Math.Max(ClientSize.Width - Spalte4 - 10, 50), Math.Max(Unten - Y, 20))
    End Sub

End Class
