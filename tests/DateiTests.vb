Public Class DateiTests

    <Fact>
    Public Sub ProjektLadenUndSpeichernGibtDieselbeDatei()
        LadeBeispiel()
        Dim Ziel As String = Path.GetTempFileName()
        ScwSpeichern(Ziel)
        Assert.Equal(File.ReadAllBytes(Beispiel), File.ReadAllBytes(Ziel))
        Assert.Equal(4, DesZahl)
        Assert.Equal(1, AssCount)
        Assert.True(CIMFlag And DZLOpen And FlagIndex And EssayFlag)
    End Sub

    <Fact>
    Public Sub FalscheSignaturMeldetUndLaedtNichts()
        LadeBeispiel()
        Dim Falsch As String = Path.GetTempFileName()
        File.WriteAllLines(Falsch, {"$ ScenarioWizard 1.0", "x"})
        Dim Texte = Meldungen(Sub() ScwLaden(Falsch))
        Assert.Contains(Signaturfehler, Texte)
        Assert.False(CIMFlag)
        Assert.Equal(4, DesZahl)
    End Sub

    <Fact>
    Public Sub SkriptLaedtRechnetUndSpeichertDieLoesungsliste()
        Dim Liste As String = Path.GetTempFileName()
        Starte("lang en", "strt 0", "scwl " & Beispiel, "icmx 0", "run0", "slsv " & Liste)
        Dim Zeilen = File.ReadAllLines(Liste)
        Assert.Equal("3", Zeilen(2).Trim())
        Dim Szenarien = Zeilen.Skip(4).Select(Function(Z) Z.Split(","c)(0)).ToList()
        Assert.Equal({""" 1 1 1 1""", """ 2 2 2 2""", """ 3 2 2 2"""}.OrderBy(Function(X) X), Szenarien.OrderBy(Function(X) X))
    End Sub

    <Fact>
    Public Sub ProjektOhneIndexMitMehrzeiligemText()
        LadeBeispiel()
        FlagIndex = False
        Texte(2, 3) = "Erste Zeile" & vbCrLf & vbCrLf & "dritte Zeile"
        Dim Ziel As String = Path.GetTempFileName()
        ScwSpeichern(Ziel)
        LadeBeispiel()
        ScwLaden(Ziel)
        Assert.Equal(4, DesZahl)
        Assert.Equal(0, AssCount)
        Assert.False(FlagIndex)
        Assert.Equal("Erste Zeile" & vbCrLf & vbCrLf & "dritte Zeile", Texte(2, 3))
        Assert.Equal(-2, CIM(1, 3, 4, 1))
    End Sub

    <Fact>
    Public Sub DeskriptorlisteHinUndZurueck()
        LadeBeispiel()
        Dim Ziel As String = Path.GetTempFileName()
        DzlSpeichern(Ziel)
        DesZahl = 1
        DesName(4) = ""
        ZusName(1, 3) = ""
        DzlLaden(Ziel)
        Assert.Equal(4, DesZahl)
        Assert.Equal({3, 2, 2, 2}, ZusZahl.Skip(1).Take(4))
        Assert.Equal("Climate policy", DesName(4))
        Assert.Equal("Decline", ZusName(1, 3))
        Assert.Equal("Dec", ZusNameK(1, 3))
        Assert.True(DZLOpen And Not CIMFlag)
        Assert.Equal(0, CIM(1, 3, 4, 1))
    End Sub

    <Fact>
    Public Sub NeuesProjektHeisstWieSeineDatei()
        LadeBeispiel()
        CIMDateiName = ""
        Dim Ziel As String = Path.Combine(Path.GetTempPath(), "built.scw")
        ScwSpeichern(Ziel)
        Assert.Equal("built", File.ReadAllLines(Ziel)(1))
    End Sub

    <Fact>
    Public Sub ZuruecksetzenLoeschtDenProjekttext()
        LadeBeispiel()
        Assert.NotEqual("", Texte(0, 0))
        CimMod = False
        Haupt.mnuResetScW.PerformClick()
        Assert.Equal(0, DesZahl)
        Assert.Equal("", Texte(0, 0))
    End Sub

End Class
