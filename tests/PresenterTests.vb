Imports System.Reflection

Public Class PresenterTests

    Private ReadOnly Property Presenter As frmPresenter
        Get
            ' The default instance is shared, so every test and helper reads the same window.
            Return Global.ScenarioWizard.My.MyProject.Forms.frmPresenter
        End Get
    End Property

    Private Sub Klicke(Element As Control)
        ' Control.OnClick is protected, so reflection calls it to raise Click on labels, which
        ' have no PerformClick.
        GetType(Control).GetMethod("OnClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Element, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' My Scenario on scenario 1 of the list (Growth, High, Fast, Active), consistency check on.
    ''' </summary>
    Private Sub MeinSzenario()
        RechneBeispiel()
        Haupt.mnuPresentation.PerformClick()
        Presenter.mnuInside.PerformClick()
        Presenter.cmdScen(1).PerformClick()
        Presenter.mnuMy.PerformClick()
        Klicke(Presenter.lblCheck)
    End Sub

    <Fact>
    Public Sub KonsistenzpruefungUndWirkungssumme()
        MeinSzenario()
        ' With the check switched on for a consistent scenario, lblCheck shows X_PresConsCheck2
        ' and no descriptor gets a warning mark.
        Assert.Equal(X_PresConsCheck2, Presenter.lblCheck.Text)
        For D = 1 To DesZahl
            Assert.Equal("", Presenter.lblControl(D).Text)
        Next
        ' Str puts a leading space before a non-negative number, and the expected text keeps it.
        Assert.Equal(X_Fig_Bilanz & Str(WT(1)), Presenter.lblBalance.Text)
        ' Clicking descriptor 1's variant label moves it from Growth to Stagnation, and its
        ' control label now marks the inconsistency with '!'.
        Klicke(Presenter.lblVar(1))
        Assert.Equal("Stagnation", Presenter.lblVar(1).Text)
        Assert.Equal("!", Presenter.lblControl(1).Text)
        For D = 1 To DesZahl
            Suk(D) = Wahl(D)
        Next
        Sukzession()
        For D = 1 To DesZahl
            ' Running Sukzession from the current choice gives the reference: a '!' must appear
            ' exactly where the succession changes a descriptor.
            Assert.Equal(Suk(D) <> Wahl(D), Presenter.lblControl(D).Text = "!")
        Next
        Presenter.Close()
    End Sub

    <Fact>
    Public Sub TransferOeffnetDieBilanzenAufDerWahl()
        MeinSzenario()
        Klicke(Presenter.lblVar(2))
        ' lblSave opens the impact balances on the modified choice. In row 0, ▼ marks chosen
        ' states, so column 6, not column 5, now carries descriptor 2's mark.
        Klicke(Presenter.lblSave)
        Dim Schritt = Global.ScenarioWizard.My.MyProject.Forms.frmSchritt
        Assert.True(Schritt.Visible)
        Assert.Equal("▼", CStr(Schritt.grdSchritt(1, 0).Value))
        Assert.Equal("▼", CStr(Schritt.grdSchritt(6, 0).Value))
        Assert.NotEqual("▼", CStr(Schritt.grdSchritt(5, 0).Value))
        Schritt.Close()
        Presenter.Close()
    End Sub

    <Fact>
    Public Sub SchriftartTrifftNeueSzenarienknoepfe()
        LadeBeispiel()
        Ausgabe.Close()
        Haupt.mnuPresentation.PerformClick()
        ' The result window is closed before presentation opens, so there are no scenarios and no
        ' scenario buttons yet.
        Assert.Equal(0, SznZahl)
        RechneBeispiel()
        Haupt.mnuSchrift.PerformClick()
        Dim Schrift = Global.ScenarioWizard.My.MyProject.Forms.frmFont
        ' The font is changed only after RechneBeispiel has created the buttons. The entry at
        ' index 6 must give them size 11 and bold descriptor labels.
        Schrift.cboFont.SelectedIndex = 6
        Schrift.cmdOK.PerformClick()
        Assert.Equal(11.0!, Presenter.cmdScen(3).Font.Size)
        Assert.True(Presenter.lblDes(4).Font.Bold)
        ' After the relayout, lblCheck sits 25 pixels above the bottom of the client area.
        Assert.Equal(Presenter.ClientRectangle.Height - Presenter.lblCheck.Height - 25, Presenter.lblCheck.Top)
        ' SGrad is reset to 9 so that this setting does not reach later tests, which share the
        ' forms.
        SGrad = 9
        Presenter.Close()
    End Sub

End Class
