' An MDI child window that shows scenario output in a web browser control, with a row of buttons
' below it that act on one scenario whose number the user types into txtSznNr. Loading the form
' enables frmMain's menu items for scenario analyses and disables the ones for earlier steps.
' Closing it turns most of that back and closes dependent windows. Each scenario button checks the
' number against 1..SznZahl, then reads each descriptor's variant from the matching SznList entry.
' It either fills the shared Wahl array for another form or builds an HTML trace itself. Shared
' state such as SznZahl, EnsZahl, FilterContext and WahlFlag links it to the other forms.
#Region "MDI-Child-Fenster"
Imports System.Drawing
Imports System.Drawing.Printing
Friend Class frmSAusgabe
    Inherits System.Windows.Forms.Form

    Private DruckseitenSettings As New PageSettings
    Private DruckString As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        ' Attaching to frmMain as MDI parent and showing frmMain ensures the child has a visible
        ' container when it appears.
        MdiParent = frmMain
        frmMain.Show()
    End Sub

    ''' <summary>
    ''' Setting SznZahl to 0 makes the range checks in the scenario buttons reject any number
    ''' afterwards. The menu toggles largely undo Me_Load, and KonsStat returns only when there is
    ''' no ensemble (EnsZahl = 0).
    ''' </summary>
    Private Sub frmSAusgabe_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' kann mehrmals ausgeführt werden

        SznZahl = 0
        frmMain.mnuKorrelationen.Enabled = False
        frmMain.mnuArchetypes.Enabled = False
        frmMain.mnuBookOfReasons.Enabled = False
        frmMain.mnuConSelMan.Enabled = False
        frmMain.mnuDesPower.Enabled = True
        If EnsZahl = 0 Then
            frmMain.mnuKonsStat.Enabled = True
        End If
        frmMain.mnuProfilAnaP.Enabled = True
        frmMain.mnuDesPower.Enabled = True

        If frmConSelMan.Visible Then
            frmConSelMan.Close()
        End If
        ' The filter window is closed only if it was opened as an in-report filter:
        ' cmdFilter_Click sets FilterContext to 2, while a context 1 filter stays open.
        If frmZusbest.Visible And FilterContext = 2 Then
            frmZusbest.Close()
        End If
        If frmMap.Visible Then
            frmMap.Close()
        End If
    End Sub

    Private Sub Me_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Width is fixed at 1100 px and height is 80% of frmMain. Left centres the form within 90%
        ' of frmMain's width, e.g. a 1500 px frmMain gives (1350 - 1100) \ 2 = 125.
        Me.Size = New Size(1100, 0.8 * frmMain.Height)
        Me.Left = (0.9 * frmMain.Size.Width - Me.Width) \ 2
        Me.Top = 0.05 * frmMain.Height

        With Me.webAusgabe
            .Parent = Me
            .Visible = True
            .Width = Me.Width - 50
            .Left = 20
            ' The browser keeps a 20 px left and 30 px top margin and leaves room for the button
            ' row, e.g. form height 800 and button height 30 give 800 - 110 - 30 = 660.
            .Height = Me.Height - 110 - cmdStatistik.Height
            .Top = 30
        End With
        '

        Dim HoeheHeraus As Integer
        ' This is the common top edge of the button row, e.g. 30 + 660 + 9 = 699. The group box
        ' sits 9 px higher so its contents line up with the buttons.
        HoeheHeraus = Me.webAusgabe.Top + webAusgabe.Height + 9

        cmdStatistik.Top = HoeheHeraus
        cmdFilter.Top = HoeheHeraus
        cmdDrucken.Top = HoeheHeraus
        cmdSpeichern.Top = HoeheHeraus
        cmdTableau.Top = HoeheHeraus
        grpAnalyse.Top = HoeheHeraus - 9
        cmdMap.Top = HoeheHeraus

        ' The buttons are chained left to right with 10 px gaps from x = 50, and cmdMap and
        ' grpAnalyse continue the chain. Reordering buttons means rewiring these Left formulas.
        cmdStatistik.Left = 50
        cmdFilter.Left = cmdStatistik.Left + cmdStatistik.Width + 10
        cmdDrucken.Left = cmdFilter.Left + cmdFilter.Width + 10
        cmdSpeichern.Left = cmdDrucken.Left + cmdDrucken.Width + 10
        cmdTableau.Left = cmdSpeichern.Left + cmdSpeichern.Width + 10

        cmdMap.Left = cmdTableau.Left + cmdTableau.Width + 10
        grpAnalyse.Left = cmdMap.Left + cmdMap.Width + 10

        Me.Text = X_frmSAusgabe
        cmdDrucken.Text = X_frmSAusgabe_Drucken
        cmdMap.Text = X_frmSAusgabe_Map
        cmdSA.Text = X_frmSAusgabe_SA
        cmdLT.Text = X_frmSAusgabe_LT
        cmdKom.Text = X_frmSAusgabe_Ko
        cmdSpeichern.Text = X_frmSAusgabe_Speichern
        cmdFilter.Text = Trim(X_Filter_frm)
        cmdStatistik.Text = X_frmSAusgabe_Statistik
        cmdTableau.Text = X_frmSAusgabe_Tableau
        cmdID.Text = X_ImpDia2
        ' For an ensemble (EnsZahl > 0) the next block enables cmdLT again whatever OptAus3 says,
        ' and it disables every other scenario-specific button.
        If OptAus3 = True Then
            cmdLT.Enabled = False
        Else
            cmdLT.Enabled = True
        End If

        If EnsZahl > 0 Then
            cmdSA.Enabled = False
            cmdLT.Enabled = True
            cmdKom.Enabled = False
            cmdFilter.Enabled = False
            cmdMap.Enabled = False
            cmdID.Enabled = False
        End If

        frmMain.mnuKorrelationen.Enabled = True
        ' Archetypes are offered only when there are more than two scenarios, and ConSelMan only
        ' when there is no ensemble.
        If SznZahl > 2 Then
            frmMain.mnuArchetypes.Enabled = True
        End If
        frmMain.mnuBookOfReasons.Enabled = True
        frmMain.mnuKonsStat.Enabled = False
        frmMain.mnuProfilAnaP.Enabled = False
        frmMain.mnuDesPower.Enabled = False
        If EnsZahl = 0 Then
            frmMain.mnuConSelMan.Enabled = True
        End If

    End Sub

    Private Sub cmdSpeichern_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSpeichern.Click

        ' Any runtime error from the dialog or from SLMSpeichern ends in the Speicherfehler
        ' message box.
        On Error GoTo ErrorHandler

        frmMain.dlgFileSave.FileName = "" ' Standard-Dateinamen einstellen
        frmMain.dlgFileSave.Filter = SLMFilter ' Dateityp-Filter einstellen
        frmMain.dlgFileSave.FilterIndex = 1 ' Standard-Filterindex einstellen
        frmMain.dlgFileSave.Title = X_SaveSLM ' Dialogtitel einstellen

        frmMain.dlgFileSave.ShowDialog() ' Dialog anzeigen

        ' The dialog result is not inspected; SLMSpeichern receives FileName as the dialog leaves
        ' it.
        SLMSpeichern(frmMain.dlgFileSave.FileName)

        Exit Sub

ErrorHandler:

        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)

    End Sub

    Private Sub cmdFilter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdFilter.Click
        ' Filter.

        If frmZusbest.Visible Then
            frmZusbest.Close()
        End If
        FilterContext = 2 ' 2-Filter im laufenden Bericht, 1-Filter vor Report für Export bspw.
        frmZusbest.Show()
        frmZusbest.Text = Trim(X_Filter_frm)
        ForceFlag = False

    End Sub

    Private Sub cmdSA_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdSA.Click
        ' Aufruf der Szenarioanalyse für das eingegebene Szenario

        Dim SznNo As Int32
        Dim i As Int32

        ' Val turns non-numeric text into 0, which the range check rejects. A fractional entry is
        ' rounded when it is assigned to Int32.
        SznNo = Val(txtSznNr.Text)
        If SznNo < 1 Or SznNo > SznZahl Then Exit Sub

        ' WahlFlag is raised only around GenSchritt and the display of frmSchritt, and it is
        ' cleared again at the end of the handler.
        WahlFlag = True
        ' Each SznList entry stores descriptor i's chosen variant as one digit at character 2*i,
        ' e.g. descriptor 3 is read from character 6. A digit allows variants 0 to 9 only.
        For i = 1 To DesZahl
            Wahl(i) = Val(Mid(SznList(SznNo), 2 * i, 1))
        Next i
        frmSchritt.Visible = False
        GenSchritt()

        frmSchritt.Show()
        frmSchritt.Visible = True
        WahlFlag = False

    End Sub

    Private Sub cmdStatistik_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdStatistik.Click

        ' zusammenfassende Statistikauswertung
        frmOptEnsStat.Show()

    End Sub

    ''' <summary>
    ''' Printing goes through the browser's own print preview, so the output is exactly the
    ''' displayed HTML.
    ''' </summary>
    Private Sub cmdDrucken_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdDrucken.Click
        ' Drucken

        Me.webAusgabe.ShowPrintPreviewDialog()

    End Sub

    Private Sub cmdLT_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdLT.Click
        ' Logischer Trace zu dem eingegebenen Szenario      

        Dim SznNo As Int32
        Dim i As Int32
        Dim LTString As String

        SznNo = Val(txtSznNr.Text)
        If SznNo < 1 Or SznNo > SznZahl Then Exit Sub

        ' Konstruktion des Strings


        LTString = "<html><center><font face='Calibri'>"


        ' The font size grows with SGrad, e.g. SGrad 7 gives 2*7+1 = 15 px. Str adds a leading
        ' space, which CSS tolerates.
        LTString = LTString & "<table cellpadding=2 border=0 rules=none style='font-size:" & Str(2 * SGrad + 1) & "px;text-align:left'>"

        LTString = LTString & "<tr><td bgcolor='#000000' colspan=2 align=center>" ' <tr> = table row, <td> = table data

        LTString = LTString & "<font color='#FFFFFF'>"
        ' über der Tabelle
        ' ID-Nummer

        LTString = LTString & X_frmSAusgabe_Proto9 & " "
        LTString = LTString & Str(SznNo) & "</td></tr>"

        ' Szenariotitel
        If EnsZahl = 0 Then

            If SznTitel(SznNo) <> "" Then
                LTString = LTString & "<tr><td style='color:#FFFFFF' bgcolor='#1F497D' colspan=2 align=center>" & SznTitel(SznNo) & "</td></tr>"
            End If

            ' untere Zeile über der Tabelle
            ' Konsistenzstatus und Konsistenzgrad
            LTString = LTString & "<tr><td bgcolor='#AAAAAA' colspan=2>"

            If NumberFlag = 0 Or NumberFlag = 2 Then ' nicht If NumberFlag <> 1, vgl. mnuSY_Click-Experte
                ' gList(0) selects the format: 2 prints the raw value, 1 prints a percentage
                ' rounded to two decimals, and any other value omits the line.
                If gList(0) = 2 Then
                    LTString = LTString & X_frmSAusgabe_Proto10
                    LTString = LTString & Str(gList(SznNo)) & "<br>"
                End If
                If gList(0) = 1 Then
                    LTString = LTString & X_frmSAusgabe_Proto10
                    LTString = LTString & Str(Math.Round(gList(SznNo), 2)) & "%<br>"
                End If
                ' und die Konsistenzordnung
                LTString = LTString & X_frmSAusgabe_Proto11 & ": "
                LTString = LTString & Str(KO(SznNo)) & "<br>"
                ' ein eventuelles Impact-Ergebnis
                If Imax > 0 Then
                    LTString = LTString & X_frmSAusgabe_Proto16 & Str(NIK(SznNo)) & "<br>"
                End If

                ' die Widerspruchspotential-Angaben
                LTString = LTString & X_frmSAusgabe_Proto12 & ": "

                LTString = LTString & Str(WT(SznNo))

                ' und eventuell Frequencies
                If FlagIndex Then ' Frequencies
                    For i = 1 To AssCount
                        LTString = LTString & "<br>" & AssNameK(i) & ": "
                        LTString = LTString & Str(IdxS(i, SznNo))
                    Next i
                End If
            End If

            LTString = LTString & "</td></tr>" ' </tr> = table row, </td> = table data

            ' Postulate und Deskriptoren
            ' auch das BlueGreenzeugs ist "ganz normal", keine eigene Option mehr
        End If
        ' Every descriptor gets a row. The variant name comes from ZusName, indexed by the same
        ' digit at position 2*i that cmdSA_Click uses.
        For i = 1 To DesZahl
            LTString = LTString & "<tr><td bgcolor='#EEECE1'>"

            ' der Postulatnamen
            LTString = LTString & DesName(i)

            LTString = LTString & "</td><td bgcolor='#EEECE1'>"

            ' die Deskriptoren
            LTString = LTString & ZusName(i, Val(Mid(SznList(SznNo), 2 * i, 1)))


            LTString = LTString & "</td></tr>"
        Next i


        LTString = LTString & "</table></font></center></html>"
        '

        ' LTString komplett rübergeben

        frmAusgabe.Show()

        ' The trace goes to frmAusgabe's browser, not this form's. frmAusgabe is shown first and
        ' then gets this form's caption.
        frmAusgabe.webAusgabe.DocumentText = LTString

        ' jetzt der Titel
        frmAusgabe.Text = X_frmSAusgabe
        '


    End Sub

    Private Sub cmdKom_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdKom.Click
        ' Associations generieren für das eingegebene Szenario

        Dim SznNo As Int32
        Dim i As Int32

        SznNo = Val(txtSznNr.Text)
        If SznNo < 1 Or SznNo > SznZahl Then Exit Sub

        ' Unlike cmdSA_Click, this handler leaves WahlFlag set to True after frmKomment.Bericht
        ' returns.
        WahlFlag = True
        For i = 1 To DesZahl
            Wahl(i) = Val(Mid(SznList(SznNo), 2 * i, 1))
            '
        Next i

        frmKomment.Bericht()

    End Sub

    Private Sub cmdTableau_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdTableau.Click
        ' Tableau

        frmTableau.Show()

    End Sub

    ''' <summary>
    ''' Resize recomputes only the vertical layout, with offsets 103 and +10 against 110 and +9 in
    ''' Me_Load. The browser ends up 7 px taller and the row 8 px lower than after loading. Left
    ''' positions and cmdMap's chain are not recalculated.
    ''' </summary>
    Private Sub frmSAusgabe_Resize(eventSender As System.Object, eventArgs As System.EventArgs) Handles MyBase.Resize

        Dim HoeheHeraus As Integer

        With Me.webAusgabe
            .Width = Me.Width - 50
            .Left = 20
            .Height = Me.Height - 103 - cmdStatistik.Height
            .Top = 30
        End With
        '

        HoeheHeraus = Me.webAusgabe.Top + webAusgabe.Height + 10

        cmdStatistik.Top = HoeheHeraus
        cmdFilter.Top = HoeheHeraus
        cmdDrucken.Top = HoeheHeraus
        cmdSpeichern.Top = HoeheHeraus
        cmdTableau.Top = HoeheHeraus
        cmdMap.Top = HoeheHeraus

        grpAnalyse.Top = HoeheHeraus - 9

    End Sub

    Private Sub cmdID_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdID.Click
        ' Impact Dialog 
        ' Aufruf aus dem Out-FOrmular
        SelScnNo = Val(txtSznNr.Text)
        If SelScnNo < 1 Or SelScnNo > SznZahl Then Exit Sub

        frmImpDiag.Show()

    End Sub

    ''' <summary>
    ''' Unlike the other scenario buttons, the map opens without checking the scenario number.
    ''' </summary>
    Private Sub cmdMap_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmdMap.Click

        frmMap.Show()


    End Sub
End Class
#End Region
