''' <summary>
''' Builds a temporary folder holding the example and a changed copy, loads both through the
''' ensemble dialog and checks the member matrices in CIE, the names and texts, the summed matrix
''' put into CIM, and the ensemble solutions filtered by how many members must agree. Ordner writes
''' the files, Lade opens the dialog on the folder and selects all members, and the caller presses
''' OK.
''' </summary>
Public Class EnsembleTests

    ''' <summary>
    ''' A folder with the example and a copy in which Stagnation pushes a high price (+2).
    ''' </summary>
    Private Function Ordner(Optional Aendern As Action = Nothing) As String
        ' A GUID in the name gives each call an empty folder of its own.
        Dim Pfad As String = Path.Combine(Path.GetTempPath(), "ens" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Pfad)
        File.Copy(Beispiel, Path.Combine(Pfad, "a.scw"))
        LadeBeispiel()
        CIM(1, 2, 2, 1) = 2
        ' Optional extra change to the copy before it is saved as b.scw.
        If Aendern IsNot Nothing Then Aendern()
        ScwSpeichern(Path.Combine(Pfad, "b.scw"))
        ' A file that is not a project; the count of two listed files shows it is not offered.
        File.WriteAllText(Path.Combine(Pfad, "c.txt"), "")
        Return Pfad
    End Function

    Private Function Lade(Pfad As String) As frmEnsLad
        Haupt.mnuEnsembleLaden.PerformClick()
        Dim Laden = Global.ScenarioWizard.My.MyProject.Forms.frmEnsLad
        Laden.txtDir.Text = Pfad
        Assert.Equal(2, Laden.lstDateien.Items.Count)
        Laden.cmdAlle.PerformClick()
        Return Laden
    End Function

    <Fact>
    Public Sub EnsembleLadenUndSumme()
        Lade(Ordner()).cmdOK.PerformClick()
        Assert.Equal(2, EnsZahl)
        ' The first index of CIE is the member: a.scw keeps 0 in this cell, while b.scw has the 2
        ' set in Ordner.
        Assert.Equal(0, CIE(1, 1, 2, 2, 1))
        Assert.Equal(2, CIE(2, 1, 2, 2, 1))
        Assert.Equal({"a", "b"}, EnsName.Skip(1).Take(2))
        Assert.Equal(1, CIE(2, 1, 1, 2, 1))
        Assert.Equal("Growth raises the demand for energy and so its price; a decline lowers both.", EnsText(2, 1, 2))
        Assert.True(Haupt.mnuCiEnsMit.Enabled And Not Haupt.mnuCiBearbeiten.Enabled)
        Haupt.mnuCiEnsMit.PerformClick()
        ' The menu puts the sum of the members into CIM: 0 + 2 = 2, 1 + 1 = 2 and -2 + -2 = -4.
        Assert.Equal(2, CIM(1, 2, 2, 1))
        Assert.Equal(2, CIM(1, 1, 2, 1))
        Assert.Equal(-4, CIM(1, 3, 4, 1))
    End Sub

    <Fact>
    Public Sub MitgliedMitAnderenZustaendenWirdAbgewiesen()
        ' One state fewer for descriptor 4 in b.scw makes the members' states differ, so the load
        ' is refused and no member is kept.
        Dim Laden = Lade(Ordner(Sub() ZusZahl(4) = 1))
        Assert.Contains(ZusFehler, Meldungen(Sub() Laden.cmdOK.PerformClick()))
        Assert.Equal(0, EnsZahl)
        Laden.Close()
    End Sub

    Private Function Loesungen(Mindestens As Integer) As Integer
        Haupt.mnuCiStatAtt.PerformClick()
        Dim Optionen = Global.ScenarioWizard.My.MyProject.Forms.frmOptEnsLoe
        ' The least number of members in which a scenario must be a solution.
        Optionen.nudNmin.Value = Mindestens
        Optionen.cmdOK.PerformClick()
        Assert.Contains(X_EnsLoes7, Ausgabe.webAusgabe.DocumentText)
        Return SznZahl
    End Function

    <Fact>
    Public Sub EnsembleLoesungenFuerEinUndZweiMitglieder()
        Lade(Ordner()).cmdOK.PerformClick()
        Dim Eins = Loesungen(1)
        ' " 2 2 2 2" passes with one member but not with two, while " 1 1 1 1" passes both, so the
        ' count falls.
        Assert.Contains(" 2 2 2 2", SznList)
        Dim Zwei = Loesungen(2)
        Assert.DoesNotContain(" 2 2 2 2", SznList)
        Assert.Contains(" 1 1 1 1", SznList)
        Assert.True(Zwei < Eins)
        Ausgabe.Close()
    End Sub

End Class
