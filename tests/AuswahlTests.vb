''' <summary>
''' Drives the scenario selection manager and the descriptor-type dialog through their buttons and
''' checks what they leave in the shared globals: the scenario list SznList with its count SznZahl,
''' the weights in gList, the selection flag SelectManag and the output HTML. Each test first
''' computes the example or resets the project, opens a form through a main-menu click, sets its
''' controls and presses OK. The options live in shared fields and outlast a test, so tests that
''' change them set the defaults back in a Finally block.
''' </summary>
Public Class AuswahlTests

    ''' <summary>
    ''' Looked up through My.Forms on every access, so after a default form instance has been closed
    ''' and disposed the next access yields a new one.
    ''' </summary>
    Private ReadOnly Property Manager As frmConSelMan
        Get
            Return Global.ScenarioWizard.My.MyProject.Forms.frmConSelMan
        End Get
    End Property

    <Fact>
    Public Sub AuswahlNachAnzahlKorrekturUndAbschalten()
        ' With this option the example yields five scenarios, the baseline that every later count
        ' is compared against.
        RechneBeispiel("icmx 1")
        Assert.Equal(5, SznZahl)
        Haupt.mnuConSelMan.PerformClick()
        Manager.optNum.Checked = True
        Manager.txtNumber.Text = "2"
        Manager.cmdOK.PerformClick()
        Assert.Equal(2, SznZahl)
        Assert.Contains(X_SelMan_1, Ausgabe.webAusgabe.DocumentText)
        ' Nine is more than the five scenarios on hand, so the request is refused with
        ' X_SelMan_Msg_1, the box is set back to 5 and the list stays whole.
        Manager.txtNumber.Text = "9"
        Assert.Contains(X_SelMan_Msg_1, Meldungen(Sub() Manager.cmdOK.PerformClick()))
        Assert.Equal(5, CInt(Val(Manager.txtNumber.Text)))
        Assert.Equal(5, SznZahl)
        ' Arrays are 1-based, hence Skip(1); five distinct strings show that no scenario was
        ' duplicated or dropped.
        Assert.Equal(5, SznList.Skip(1).Take(5).Distinct().Count())
        ' optAus switches the selection off: the full five come back, SelectManag is cleared and
        ' the selection marker leaves the output.
        Manager.optAus.Checked = True
        Manager.cmdOK.PerformClick()
        Assert.Equal(5, SznZahl)
        Assert.False(SelectManag)
        Assert.DoesNotContain(X_SelMan_1, Ausgabe.webAusgabe.DocumentText)
        Manager.Close()
    End Sub

    <Fact>
    Public Sub AbstaendeZaehlenJedesPaarEinmal()
        RechneBeispiel("icmx 1")
        Haupt.mnuConSelMan.PerformClick()
        Manager.cmdDist.PerformClick()
        Dim Bericht As String = Global.ScenarioWizard.My.MyProject.Forms.frmKomment.webKomment.DocumentText
        ' Captures the second cell of each row of the distance report, the number of scenario
        ' pairs at that distance.
        Dim Haeufigkeiten = Text.RegularExpressions.Regex.Matches(Bericht, "<tr align='center'><td> \d+</td><td> (\d+)</td></tr>")
        Assert.Equal(DesZahl, Haeufigkeiten.Count)
        ' Five scenarios make 5 * 4 \ 2 = 10 unordered pairs, so a sum of 10 shows that each pair
        ' is counted once, not once in each direction.
        Assert.Equal(5 * 4 \ 2, Haeufigkeiten.Cast(Of Text.RegularExpressions.Match).Sum(Function(M) CInt(M.Groups(1).Value)))
        Manager.Close()
        ' Recomputed with forc 1 1, the distance button answers with X_Dist_1 instead of a report.
        RechneBeispiel("forc 1 1")
        Haupt.mnuConSelMan.PerformClick()
        Assert.Contains(X_Dist_1, Meldungen(Sub() Manager.cmdDist.PerformClick()))
        Manager.Close()
    End Sub

    <Fact>
    Public Sub DeskriptortypSetztGenauEinenTypUndDieFestenZustaende()
        Try
            ResetScW()
            Haupt.mnuDesTyp.PerformClick()
            Dim Muster = Global.ScenarioWizard.My.MyProject.Forms.frmMuster
            Muster.optPol2.Checked = True
            Muster.cmdOK.PerformClick()
            ' optPol2 sets the third of the four type flags and clears the other three.
            Assert.Equal({False, False, True, False}, {OptDesTyp1, OptDesTyp2, OptDesTyp3, OptDesTyp4})
            DesZahl = 2
            DesName(1) = "A" : DesName(2) = "B"
            ZusZahl(1) = 1 : ZusZahl(2) = 1
            Dim Struktur = Global.ScenarioWizard.My.MyProject.Forms.frmDzlEdit
            Struktur.Show()
            Struktur.Close()
            ' Opening and closing the structure editor under this type gives descriptor 1 the two
            ' states "-" and "+" and raises descriptor 2 from one state to two.
            Assert.Equal({"-", "+"}, {ZusName(1, 1), ZusName(1, 2)})
            Assert.Equal(2, ZusZahl(2))
            Haupt.mnuDesTyp.PerformClick()
            Muster = Global.ScenarioWizard.My.MyProject.Forms.frmMuster
            ' Once the structure exists, optPol3 is disabled and choosing optMulti brings
            ' X_TypChange while the type stays at the third flag.
            Assert.False(Muster.optPol3.Enabled)
            Muster.optMulti.Checked = True
            Assert.Contains(X_TypChange, Meldungen(Sub() Muster.cmdOK.PerformClick()))
            Assert.True(OptDesTyp3)
        Finally
            ' The type flags are shared, so type 1 is put back for the tests that follow.
            OptDesTyp1 = True : OptDesTyp2 = False : OptDesTyp3 = False : OptDesTyp4 = False
        End Try
    End Sub

    <Fact>
    Public Sub SortierenNachGewichtBehaeltDieGewichte()
        Starte("lang en", "strt 0", "icmx 1", "wght 1", "scwl " & Beispiel, "run0", "sort 2")
        ' Weights after sort 2, in falling order: 6, 5.5, 13/3 ≈ 4.33, 25/6 ≈ 4.17 and 4; the
        ' heaviest scenario " 3 2 2 2" is now in first place.
        Assert.Equal({6, 5.5, 13 / 3, 25 / 6, 4}, gList.Skip(1).Take(5).ToArray())
        Assert.Equal(" 3 2 2 2", SznList(1))
        OptSort1 = True : OptSort3 = False
    End Sub

    <Fact>
    Public Sub JedeAuswahlBehaeltDieGewichteIhrerSzenarien()
        RechneBeispiel("icmx 1", "wght 1")
        ' Maps each scenario string to its weight before any selection, so weights can be checked
        ' after the list has been reordered or cut.
        Dim Gewicht = Enumerable.Range(1, SznZahl).ToDictionary(Function(S) SznList(S), Function(S) gList(S))
        Haupt.mnuConSelMan.PerformClick()
        Manager.txtNumber.Text = "3"
        Manager.txtDiversity.Text = "1"
        Try
            ' Every selection mode runs with smart selection on and off; after each one, the
            ' weight at every position must still be the one of the scenario now standing there.
            For Each Schlau In {True, False}
                optSmartSelection = Schlau
                For Each Option_ In {Manager.optAus, Manager.optNum, Manager.optRes, Manager.optDiv}
                    Option_.Checked = True
                    Manager.cmdOK.PerformClick()
                    For S = 1 To SznZahl
                        Assert.Equal(Gewicht(SznList(S)), gList(S))
                    Next
                Next
            Next
        Finally
            ' Restores smart selection and switches the selection off, so the full list is back
            ' for later tests.
            optSmartSelection = True
            Manager.optAus.Checked = True
            Manager.cmdOK.PerformClick()
            Manager.Close()
        End Try
    End Sub

End Class
