''' <summary>
''' Checks the round trips of the project file (.scw), the descriptor list, the solution list, the
''' CSV import and the HTML export, plus the menus that reset comments, cross-impacts or the whole
''' project. Most tests start from the example that LadeBeispiel loads: four descriptors with 3, 2,
''' 2 and 2 states, one entry in AssCount and a filled matrix. Files are written to temporary paths
''' and then read back, either by the loader under test or by plain file reads that are compared
''' with the globals DesZahl, ZusZahl, DesName, ZusName, Texte and CIM.
''' </summary>
Public Class DateiTests

    <Fact>
    Public Sub ProjektLadenUndSpeichernGibtDieselbeDatei()
        LadeBeispiel()
        Dim Ziel As String = Path.GetTempFileName()
        ScwSpeichern(Ziel)
        ' Saving the project just loaded must reproduce the example file byte for byte.
        Assert.Equal(File.ReadAllBytes(Beispiel), File.ReadAllBytes(Ziel))
        Assert.Equal(4, DesZahl)
        Assert.Equal(1, AssCount)
        ' All four load flags must be set by a full project load.
        Assert.True(CIMFlag And DZLOpen And FlagIndex And EssayFlag)
    End Sub

    <Fact>
    Public Sub FalscheSignaturMeldetUndLaedtNichts()
        LadeBeispiel()
        Dim Falsch As String = Path.GetTempFileName()
        ' Two lines whose first line is not the signature ScwLaden expects.
        File.WriteAllLines(Falsch, {"$ ScenarioWizard 1.0", "x"})
        Dim Texte = Meldungen(Sub() ScwLaden(Falsch))
        Assert.Contains(Signaturfehler, Texte)
        ' The bad file brings Signaturfehler and clears CIMFlag, while DesZahl keeps the four
        ' descriptors already loaded.
        Assert.False(CIMFlag)
        Assert.Equal(4, DesZahl)
    End Sub

    <Fact>
    Public Sub SkriptLaedtRechnetUndSpeichertDieLoesungsliste()
        Dim Liste As String = Path.GetTempFileName()
        Starte("lang en", "strt 0", "scwl " & Beispiel, "icmx 0", "run0", "slsv " & Liste)
        Dim Zeilen = File.ReadAllLines(Liste)
        ' Line index 2 of the saved list holds the scenario count, 3 for the example under icmx 0.
        Assert.Equal("3", Zeilen(2).Trim())
        ' Scenario lines start at index 4, and their first comma field is the scenario string in
        ' quotes; both sides are sorted, so the order in the file does not matter.
        Dim Szenarien = Zeilen.Skip(4).Select(Function(Z) Z.Split(","c)(0)).ToList()
        Assert.Equal({""" 1 1 1 1""", """ 2 2 2 2""", """ 3 2 2 2"""}.OrderBy(Function(X) X), Szenarien.OrderBy(Function(X) X))
    End Sub

    <Fact>
    Public Sub ProjektOhneIndexMitMehrzeiligemText()
        LadeBeispiel()
        FlagIndex = False
        ' A blank line inside the text checks that empty lines survive the save and reload.
        Texte(2, 3) = "Erste Zeile" & vbCrLf & vbCrLf & "dritte Zeile"
        Dim Ziel As String = Path.GetTempFileName()
        ScwSpeichern(Ziel)
        LadeBeispiel()
        ScwLaden(Ziel)
        Assert.Equal(4, DesZahl)
        ' Without the index flag, the reload yields no AssCount entries and FlagIndex stays off.
        Assert.Equal(0, AssCount)
        Assert.False(FlagIndex)
        Assert.Equal("Erste Zeile" & vbCrLf & vbCrLf & "dritte Zeile", Texte(2, 3))
        ' -2 is the example's value in this cell, so the matrix came through the save unchanged.
        Assert.Equal(-2, CIM(1, 3, 4, 1))
    End Sub

    <Fact>
    Public Sub DeskriptorlisteHinUndZurueck()
        LadeBeispiel()
        Dim Ziel As String = Path.GetTempFileName()
        DzlSpeichern(Ziel)
        ' Descriptor data is cleared on purpose, so the asserts can only pass if DzlLaden restores
        ' it from the file.
        DesZahl = 1
        DesName(4) = ""
        ZusName(1, 3) = ""
        DzlLaden(Ziel)
        Assert.Equal(4, DesZahl)
        Assert.Equal({3, 2, 2, 2}, ZusZahl.Skip(1).Take(4))
        Assert.Equal("Climate policy", DesName(4))
        Assert.Equal("Decline", ZusName(1, 3))
        Assert.Equal("Dec", ZusNameK(1, 3))
        ' A descriptor list carries no cross-impacts: after loading it CIMFlag is off, and the
        ' cell that holds -2 in the project is 0.
        Assert.True(DZLOpen And Not CIMFlag)
        Assert.Equal(0, CIM(1, 3, 4, 1))
    End Sub

    <Fact>
    Public Sub NeuesProjektHeisstWieSeineDatei()
        LadeBeispiel()
        ' With no project name set, the name written on line index 1 is taken from the file name
        ' without its extension, here "built".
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
        ' Starting from CimMod False, the reset must empty the descriptors and the project text.
        Haupt.mnuResetScW.PerformClick()
        Assert.Equal(0, DesZahl)
        Assert.Equal("", Texte(0, 0))
    End Sub

    ''' <summary>
    ''' The result window's Save writes the list, File > Load > solution set reads it back.
    ''' </summary>
    <Fact>
    Public Sub LoesungslisteSpeichernUndLaden()
        RechneBeispiel("icmx 1", "wght 1")
        Dim Liste = SznList.Skip(1).Take(SznZahl).ToArray()
        Dim Gewichte = gList.Skip(1).Take(SznZahl).ToArray()
        Dim Datei As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".sl")
        ' Save and the later Load both use Datei, so the list written here is the one read back.
        Meldungen(Sub() Ausgabe.cmdSpeichern.PerformClick(), Datei)
        Ausgabe.Close()
        ' Closing the result window clears the scenario list, so whatever is there afterwards came
        ' from the file.
        Assert.Equal(0, SznZahl)
        Meldungen(Sub() Haupt.mnuSlmLaden.PerformClick(), Datei)
        Assert.Equal(Liste, SznList.Skip(1).Take(SznZahl))
        ' Weights are compared after rounding to 12 decimal places, so an exact binary match
        ' through the text file is not required.
        Assert.Equal(Gewichte.Select(Function(G) Math.Round(G, 12)), gList.Skip(1).Take(SznZahl).Select(Function(G) Math.Round(G, 12)))
        Assert.True(Ausgabe.Visible)
    End Sub

    ''' <summary>
    ''' The CSV as Import reads it: two heading lines, a line per descriptor, then per state its
    ''' name and the values, descriptor blocks separated by an empty field.
    ''' </summary>
    <Fact>
    Public Sub ImportLiestDieMatrix()
        LadeBeispiel()
        Dim Zeilen As New List(Of String) From {"CIM", ""}
        For I = 1 To DesZahl
            Zeilen.Add(DesName(I))
            For J = 1 To ZusZahl(I)
                ' Each state line is its name and then, for each descriptor K, a comma and its
                ' values, for example Name,1,0,-1,,2,0 for a block of three values and one of two;
                ' the extra comma leaves an empty field between blocks. For descriptor 1, state 1
                ' on descriptor 2, the values are replaced by "3" and " x".
                Zeilen.Add(ZusName(I, J) & String.Join(",", Enumerable.Range(1, DesZahl).Select(Function(K) "," & String.Join(",", Enumerable.Range(1, ZusZahl(K)).Select(Function(L) If(I = 1 And J = 1 And K = 2, {"3", " x"}(L - 1), CStr(CIM(I, J, K, L))))))))
            Next
        Next
        Dim Datei As String = Path.GetTempFileName()
        File.WriteAllLines(Datei, Zeilen)
        ' A copy of the matrix before the import, for comparing every cell.
        Dim Vorher = CIM.Clone()
        CIMFlag = False
        Meldungen(Sub() Haupt.mnuImport.PerformClick(), Datei)
        Assert.True(CIMFlag And CimMod)
        ' " x" is read as Code99, and "3" as 3.
        Assert.Equal({3, Code99}, {CIM(1, 1, 2, 1), CIM(1, 1, 2, 2)})
        ' With the two altered cells set back, the full match shows that the import changed
        ' nothing else.
        CIM(1, 1, 2, 1) = Vorher(1, 1, 2, 1)
        CIM(1, 1, 2, 2) = Vorher(1, 1, 2, 2)
        Assert.Equal(Vorher, CIM)
    End Sub

    <Fact>
    Public Sub ExportZeigtDieMatrix()
        LadeBeispiel()
        NumberFlag = 0
        Dim Datei As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".html")
        Meldungen(Sub() Haupt.mnuExport.PerformClick(), Datei)
        ' Picks the number from each bordered, centered data cell of the exported table, in
        ' document order.
        Dim Werte = Text.RegularExpressions.Regex.Matches(File.ReadAllText(Datei), "<td style='border-right:solid windowtext \.5pt;border-bottom:solid windowtext \.5pt' nowrap align='center'>\s*(-?\d+)\s*</td>").Cast(Of Text.RegularExpressions.Match).Select(Function(M) CInt(M.Groups(1).Value))
        Dim Erwartet As New List(Of Integer)
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    For L = 1 To ZusZahl(K)
                        ' Blocks where K equals I, a descriptor on itself, are skipped, so the
                        ' export lists only the cross cells, row by row.
                        If K <> I Then Erwartet.Add(CIM(I, J, K, L))
                    Next
                Next
            Next
        Next
        Assert.Equal(Erwartet, Werte)
    End Sub

    <Fact>
    Public Sub ZuruecksetzenVonKommentarenUndKreuzwirkungen()
        LadeBeispiel()
        CimMod = False
        ' Resetting comments clears the texts but leaves the matrix; 1 is still in CIM(1, 1, 2,
        ' 1).
        Haupt.mnuResetComment.PerformClick()
        Assert.Equal({"", ""}, {Texte(0, 0), Texte(1, 2)})
        Assert.Equal(1, CIM(1, 1, 2, 1))
        ' Resetting the cross-impacts zeroes CIM and ZusAss and clears CIMFlag, while the four
        ' descriptors stay.
        Haupt.mnuResetCI.PerformClick()
        Assert.False(CIMFlag)
        Assert.All(CIM.Cast(Of Integer), Sub(Wert) Assert.Equal(0, Wert))
        Assert.All(ZusAss.Cast(Of Integer), Sub(Wert) Assert.Equal(0, Wert))
        Assert.Equal(4, DesZahl)
    End Sub

End Class
