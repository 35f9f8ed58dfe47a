Imports System.Reflection

Public Class ErgebnisTests

    ''' <summary>
    ''' Looked up through My.Forms on each access, like the other form properties.
    ''' </summary>
    Private ReadOnly Property Tableau As frmTableau
        Get
            Return Global.ScenarioWizard.My.MyProject.Forms.frmTableau
        End Get
    End Property

    Private Function Spalten() As String()
        ' Reads the digit after each column heading in T_Tableau, giving the scenario order from
        ' left to right; one digit covers the three scenarios of the example.
        Return Text.RegularExpressions.Regex.Matches(T_Tableau, X_TableauHeadrow & " (\d)").Cast(Of Text.RegularExpressions.Match).Select(Function(M) M.Groups(1).Value).ToArray()
    End Function

    <Fact>
    Public Sub TableauZeigtSpaltenJeSzenarioUndVerschiebt()
        RechneBeispiel()
        OptTabMerge = True
        Ausgabe.cmdTableau.PerformClick()
        Assert.Equal({"1", "2", "3"}, Spalten())
        ' One table row per descriptor.
        Assert.Equal(DesZahl, Text.RegularExpressions.Regex.Matches(T_Tableau, "<tr align='center'>").Count)
        ' With OptTabMerge, equal neighbouring cells are merged: two scenarios share Low for
        ' Energy price.
        Assert.Contains("colspan=2>Energy price:<br>Low", T_Tableau)
        ' The form shows exactly the HTML kept in T_Tableau, so the later checks of T_Tableau hold
        ' for the display too.
        Assert.Equal(T_Tableau, Tableau.webTableau.DocumentText)
        Tableau.txtSznNr.Text = "2"
        ' Moving scenario 2 to the right swaps it with scenario 3: 1, 3, 2.
        Tableau.cmdRechts.PerformClick()
        Assert.Equal({"1", "3", "2"}, Spalten())
        Tableau.cboDes.SelectedIndex = 2
        ' With the descriptor at index 2 selected, moving it up puts Technology before Energy
        ' price.
        Tableau.cmdHoch.PerformClick()
        Assert.True(T_Tableau.IndexOf("Technology:") < T_Tableau.IndexOf("Energy price:"))
        ' Sorting puts the columns back in the order 1, 2, 3.
        Tableau.cmdSort.PerformClick()
        Assert.Equal({"1", "2", "3"}, Spalten())
        Tableau.Close()
    End Sub

    Private Sub Haeufigkeiten(Grafik As Boolean, Gewichtet As Boolean, Absolut As Boolean)
        Ausgabe.cmdStatistik.PerformClick()
        Dim Optionen = Global.ScenarioWizard.My.MyProject.Forms.frmOptEnsStat
        ' Each pair of option buttons is set to opposite values, so exactly one of each pair is
        ' checked.
        Optionen.optGraf.Checked = Grafik
        Optionen.optText.Checked = Not Grafik
        Optionen.optGew.Checked = Gewichtet
        Optionen.optUng.Checked = Not Gewichtet
        Optionen.optAbs.Checked = Absolut
        Optionen.optRel.Checked = Not Absolut
        Optionen.cmdOK.PerformClick()
    End Sub

    <Fact>
    Public Sub HaeufigkeitenNachDenDreiSchaltern()
        RechneBeispiel("wght 1")
        Haeufigkeiten(False, False, True)
        Assert.Contains(X_Zusstat3 & X_Zusstat2, Ausgabe.webAusgabe.DocumentText)
        ' One scenario out of three gives 33.3 %.
        Assert.Contains(">33.3 %<", Ausgabe.webAusgabe.DocumentText)
        Haeufigkeiten(False, False, False)
        Assert.Contains(">0.0 %<", Ausgabe.webAusgabe.DocumentText)
        Assert.Equal(0.0!, YWert(1))
        Haeufigkeiten(False, True, True)
        Assert.Contains(X_Zusstat3 & X_Zusstat1, Ausgabe.webAusgabe.DocumentText)
        ' Weighted values add up to 100 to three places and differ from one another, so they are
        ' not equal shares.
        Assert.Equal(100.0!, YWert(1) + YWert(2) + YWert(3), 3)
        Assert.NotEqual(YWert(1), YWert(2))
        Haeufigkeiten(True, False, True)
        ' Lets the chart form paint before its pixels are read.
        Application.DoEvents()
        Dim Grafik = Global.ScenarioWizard.My.MyProject.Forms.frmGrafik
        Assert.True(Grafik.Visible)
        Assert.Equal(1, GraphType)
        Assert.Equal(X_frmGrafik, Grafik.Text)
        ' A DarkSeaGreen pixel along the line at 70 % of the height shows that bars were drawn.
        Assert.Contains(Color.DarkSeaGreen.ToArgb(), Enumerable.Range(0, Grafik.Width).Select(Function(X) Grafik.GetPixel(X, CInt(0.7 * Grafik.Height)).ToArgb()))
        Grafik.Close()
    End Sub

    <Fact>
    Public Sub AktivPassivDiagrammWirdAlsBitmapGespeichert()
        LadeBeispiel()
        Haupt.mnuSystemGrid.PerformClick()
        Application.DoEvents()
        Dim Grafik = Global.ScenarioWizard.My.MyProject.Forms.frmGrafik
        Assert.Equal(Haupt.mnuSystemGrid.Text & " " & CIMDateiName, Grafik.Text)
        ' SaveGrafics saves the form held in frm, so frm has to be set first; it writes
        ' Grafics.bmp to the working directory.
        frm = Grafik
        SaveGrafics()
        Using Bild As New Bitmap("Grafics.bmp")
            Assert.Equal(Grafik.Width, Bild.Width)
            Assert.Equal(Grafik.Height, Bild.Height)
            ' Same size and the same center pixel show that the bitmap is the form's image; the
            ' file is deleted afterwards.
            Assert.Equal(Grafik.GetPixel(Grafik.Width \ 2, Grafik.Height \ 2), Bild.GetPixel(Grafik.Width \ 2, Grafik.Height \ 2))
            Assert.Contains(Color.Black.ToArgb(), Enumerable.Range(0, Bild.Width).Select(Function(X) Bild.GetPixel(X, Bild.Height \ 2).ToArgb()))
        End Using
        File.Delete("Grafics.bmp")
        Grafik.Close()
    End Sub

    <Fact>
    Public Sub FilterUndSchliessenGibtDieVolleListe()
        RechneBeispiel("icmx 1")
        Assert.Equal(5, SznZahl)
        Ausgabe.cmdFilter.PerformClick()
        Dim Filter = Global.ScenarioWizard.My.MyProject.Forms.frmZusbest
        Assert.True(Filter.grdZus.Width > Filter.grdZus.Columns(0).Width)
        ' Row 1 is Economy: Growth.
        KlickeZelle(Filter.grdZus, 1, 1)
        ' Clicking the cell for state 1 of descriptor 1 keeps only scenarios whose code starts
        ' with " 1".
        Assert.True(SznZahl < 5)
        For S = 1 To SznZahl
            Assert.StartsWith(" 1", SznList(S))
        Next
        Filter.Close()
        ' Closing the filter brings back all five scenarios.
        Assert.Equal(5, SznZahl)
        Assert.Equal(1, FilterContext)
    End Sub

    <Fact>
    Public Sub GewichtetNurMitGewichten()
        RechneBeispiel("wght 0")
        GewFlag = True
        Ausgabe.cmdStatistik.PerformClick()
        Dim Optionen = Global.ScenarioWizard.My.MyProject.Forms.frmOptEnsStat
        ' The example was computed without weights, so the weighted option stays disabled even
        ' with GewFlag set, and the text output has no NaN.
        Assert.False(Optionen.optGew.Enabled)
        Optionen.optText.Checked = True
        Optionen.cmdOK.PerformClick()
        Assert.DoesNotContain("NaN", Ausgabe.webAusgabe.DocumentText)
    End Sub

    ''' <summary>
    ''' Options > Output options: sort by total impact score and codes; the codes enable Txt, which
    ''' shows the chosen scenario with its states.
    ''' </summary>
    <Fact>
    Public Sub AusgabeoptionenUndTxt()
        RechneBeispiel("icmx 1")
        Try
            Haupt.mnuSchrift.PerformClick()
            Dim Optionen = Global.ScenarioWizard.My.MyProject.Forms.frmFont
            Optionen.optWT.Checked = True
            Optionen.opt1.Checked = True
            Optionen.cmdOK.PerformClick()
            ' optWT sorts by the total impact score in WT in falling order.
            Assert.Equal(WT.Skip(1).Take(SznZahl).OrderByDescending(Function(W) W), WT.Skip(1).Take(SznZahl))
            For S = 1 To SznZahl
                ' opt1 adds a code table: the number, an empty cell and one centered cell per
                ' state digit of the scenario.
                Assert.Contains("<tr><td>" & Str(S) & "</td><td></td>" & String.Concat(SznList(S).Split({" "c}, StringSplitOptions.RemoveEmptyEntries).Select(Function(Z) "<td align=center>" & Z & "</td>")), Ausgabe.webAusgabe.DocumentText)
            Next
            Assert.True(Ausgabe.cmdLT.Enabled)
            Ausgabe.txtSznNr.Text = "2"
            Ausgabe.cmdLT.PerformClick()
            Dim Text As String = Global.ScenarioWizard.My.MyProject.Forms.frmAusgabe.webAusgabe.DocumentText
            For D = 1 To DesZahl
                ' The digit at position 2 * D of the scenario string is descriptor D's state,
                ' since each state is a space and one digit.
                Assert.Contains("<td bgcolor='#EEECE1'>" & DesName(D) & "</td><td bgcolor='#EEECE1'>" & ZusName(D, Val(Mid(SznList(2), 2 * D, 1))) & "</td>", Text)
            Next
            Assert.Contains(X_frmSAusgabe_Proto12 & ": " & Str(WT(2)), Text)
        Finally
            ' Puts the output and sort options back to the values the other tests expect.
            OptAus1 = False : OptAus3 = True : OptSort5 = False : OptSort1 = True
        End Try
    End Sub

    <Fact>
    Public Sub WirkungsdiagrammZeigtDieZustaendeDesSzenarios()
        RechneBeispiel()
        Ausgabe.txtSznNr.Text = "3"
        Ausgabe.cmdID.PerformClick()
        Application.DoEvents()
        Dim Diagramm = Global.ScenarioWizard.My.MyProject.Forms.frmImpDiag
        Assert.True(Diagramm.Visible)
        ' ZName is private, so it is read through reflection; index 0 is skipped because the names
        ' start at 1.
        Dim Zustaende = CType(GetType(frmImpDiag).GetField("ZName", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(Diagramm), String())
        Assert.Equal(Enumerable.Range(1, DesZahl).Select(Function(D) ZusName(D, Val(Mid(SznList(3), 2 * D, 1)))), Zustaende.Skip(1))
        Diagramm.Close()
    End Sub

End Class
