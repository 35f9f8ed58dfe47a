Public Class AnalyseTests

    Private ReadOnly Property Ergebnis As String
        Get
            Return Global.ScenarioWizard.My.MyProject.Forms.frmAusgabe.webAusgabe.DocumentText
        End Get
    End Property

    ''' <summary>
    ''' Monte Carlo from Options > Evaluation options: every run ends in one of the three
    ''' scenarios, so their weights add up to the number of runs.
    ''' </summary>
    <Fact>
    Public Sub MonteCarloVerteiltAlleLaeufe()
        LadeBeispiel()
        Try
            Haupt.mnuOptAus.PerformClick()
            Dim Optionen = Global.ScenarioWizard.My.MyProject.Forms.frmOptAus
            Optionen.opt5.Checked = True
            Optionen.txtMC.Text = "2000"
            Optionen.cmdOK.PerformClick()
            Assert.False(Solver)
            Haupt.mnuCiStatAtt.PerformClick()
            Assert.Equal(3, SznZahl)
            Assert.Equal(2000.0, gList.Skip(1).Take(SznZahl).Sum())
        Finally
            Solver = True
        End Try
    End Sub

    ''' <summary>
    ''' A1 pushes B2, B2 pushes A2, A2 pushes B1 and B1 pushes A1: no consistent scenario, one
    ''' cycle through all four states, which every start reaches.
    ''' </summary>
    <Fact>
    Public Sub ZyklusWirdGefunden()
        ResetScW()
        DesZahl = 2 : ZusZahlM = 2
        For D = 1 To 2
            DesName(D) = "AB".Substring(D - 1, 1) : DesNameK(D) = DesName(D) : ZusZahl(D) = 2
            For Z = 1 To 2
                ZusName(D, Z) = DesName(D) & Z : ZusNameK(D, Z) = ZusName(D, Z)
            Next
        Next
        ReDim CIM(2, 2, 2, 2)
        CIM(1, 1, 2, 2) = 1 : CIM(1, 1, 2, 1) = -1 : CIM(2, 2, 1, 2) = 1 : CIM(2, 2, 1, 1) = -1
        CIM(1, 2, 2, 1) = 1 : CIM(1, 2, 2, 2) = -1 : CIM(2, 1, 1, 1) = 1 : CIM(2, 1, 1, 2) = -1
        Dim Datei As String = Path.GetTempFileName()
        ScwSpeichern(Datei)
        Starte("lang en", "strt 0", "icmx 0", "wght 0", "scwl " & Datei)
        Try
            Haupt.mnuOptAus.PerformClick()
            Global.ScenarioWizard.My.MyProject.Forms.frmOptAus.chkZyklen.Checked = True
            Global.ScenarioWizard.My.MyProject.Forms.frmOptAus.cmdOK.PerformClick()
            Haupt.mnuCiStatAtt.PerformClick()
            Assert.Contains(X_AlleAttraktoren2 & "  1<", Ergebnis)
            Assert.Contains(X_AlleAttraktoren4 & " 4<br>" & X_AlleAttraktoren5 & " 4<", Ergebnis)
            Assert.Equal(4, Text.RegularExpressions.Regex.Matches(Ergebnis, "<td bgcolor='#EEECE1'>A\d</td>").Count)
        Finally
            CycleFlag = False
        End Try
    End Sub

    ''' <summary>
    ''' Options > Evaluation options, no negative balance: only A3 acts on B, so B is checked and
    ''' A3 with B2 (balance -2) is the one combination of the six left out.
    ''' </summary>
    <Fact>
    Public Sub OhneNegativeBilanzZaehltJederZustandDerQuelle()
        LadeProjekt({3, 2}, Sub()
                                CIM(1, 3, 2, 1) = 2 : CIM(1, 3, 2, 2) = -2
                            End Sub)
        Try
            Haupt.mnuOptAus.PerformClick()
            Global.ScenarioWizard.My.MyProject.Forms.frmOptAus.opt2.Checked = True
            Global.ScenarioWizard.My.MyProject.Forms.frmOptAus.cmdOK.PerformClick()
            Haupt.mnuCiStatAtt.PerformClick()
            Assert.Equal(5, SznZahl)
            Assert.DoesNotContain(" 3 2", SznList.Take(SznZahl + 1))
        Finally
            KonFlag = False
        End Try
    End Sub

    ''' <summary>
    ''' Statistics over all 24 combinations: 3 have inconsistency 0.
    ''' </summary>
    <Fact>
    Public Sub StatistikZaehltAlleKombinationen()
        LadeBeispiel()
        Haupt.mnuKonsStat.PerformClick()
        Dim Tabelle = Ergebnis.Substring(0, Ergebnis.IndexOf("</table>"))
        Dim Zeilen = Text.RegularExpressions.Regex.Matches(Tabelle, "<tr><td>\s*(\d+)</td><td>\s*(\d+)</td>").Cast(Of Text.RegularExpressions.Match).ToList()
        Assert.Equal({"0", "3"}, {Zeilen(0).Groups(1).Value, Zeilen(0).Groups(2).Value})
        Assert.Equal(24, Zeilen.Sum(Function(M) CInt(M.Groups(2).Value)))
    End Sub

    ''' <summary>
    ''' Over 1 1 1 1, 2 2 2 2 and 3 2 2 2: Growth goes with a high price always (100 %), Stagnation
    ''' against it (-50 %).
    ''' </summary>
    <Fact>
    Public Sub KorrelationenDerZustaende()
        RechneBeispiel()
        Haupt.mnuKorrelationen.PerformClick()
        Dim Tabelle = Global.ScenarioWizard.My.MyProject.Forms.frmEdit
        Assert.Equal(Haupt.mnuKorrelationen.Text & " [%]", Tabelle.Text)
        Assert.Equal({100, -50, 100}, {ErgDat(1, 1, 2, 1), ErgDat(1, 2, 2, 1), ErgDat(2, 1, 1, 1)})
        Assert.True(Tabelle.grdEdit.ReadOnly)
        Tabelle.Close()
    End Sub

    ''' <summary>
    ''' Forcing Growth leaves only 1 1 1 1, so a low price is lost (-1; -67 %, from 2 of 3);
    ''' suppressing a low price leaves it too, so Stagnation is lost.
    ''' </summary>
    <Fact>
    Public Sub DieDreiEinflussprofile()
        LadeBeispiel()
        Assert.True(Haupt.mnuProfilAnaP.Enabled)
        Haupt.mnuProfilAna_Qual1.PerformClick()
        Assert.Equal({0, -1}, {ErgDat(1, 1, 2, 1), ErgDat(1, 1, 2, 2)})
        LadeBeispiel()
        Haupt.mnuProfilAna_Qual2.PerformClick()
        Assert.Equal({0, -1}, {ErgDat(2, 2, 1, 1), ErgDat(2, 2, 1, 2)})
        LadeBeispiel()
        Haupt.mnuProfilAna_Quan.PerformClick()
        Assert.Equal({67, -67}, {ErgDat(1, 1, 2, 1), ErgDat(1, 1, 2, 2)})
        Assert.Equal(X_ProfilQuan, Global.ScenarioWizard.My.MyProject.Forms.frmEdit.Text)
        Global.ScenarioWizard.My.MyProject.Forms.frmEdit.Close()
    End Sub

    <Fact>
    Public Sub ArbeitsbuchNachSpaltenUndZeilen()
        LadeBeispiel()
        For Each Buch In {Haupt.mnuBooksWorkbookColumns, Haupt.mnuBooksWorkbookRows}
            Dim Datei As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".htm")
            Meldungen(Sub() Buch.PerformClick(), Datei)
            Dim Html = File.ReadAllText(Datei)
            Assert.Contains(If(Buch Is Haupt.mnuBooksWorkbookRows, X_WorkBook_04, X_WorkBook_05), Html)
            For D = 1 To DesZahl
                Assert.Contains(DesName(D), Html)
            Next
            Assert.Contains(Texte(1, 2), Html)
        Next
    End Sub

End Class
