''' <summary>
''' Tests the impact balance window opened from a fixed choice of states: a succession step, the
''' HTML export, and the report. OeffneBilanzen loads the example and writes Wahl. It raises
''' WahlFlag only around the menu click, so the window opens on that choice. The tests then read the
''' shared Wahl, Suk and SukProt arrays or the window's grid.
''' </summary>
Public Class SchrittTests

    Private ReadOnly Property Schritt As frmSchritt
        Get
            Return Global.ScenarioWizard.My.MyProject.Forms.frmSchritt
        End Get
    End Property

    ''' <summary>
    ''' Impact balances from Stagnation, High, Fast, Active, as the result window's "IB" opens them.
    ''' </summary>
    Private Sub OeffneBilanzen()
        LadeBeispiel()
        WahlFlag = True
        Wahl(1) = 2 : Wahl(2) = 1 : Wahl(3) = 1 : Wahl(4) = 1
        Haupt.mnuCiEinzel.PerformClick()
        WahlFlag = False
    End Sub

    <Fact>
    Public Sub SukzessionsschrittErreichtDasSzenarioDerSukzession()
        OeffneBilanzen()
        For i = 1 To DesZahl
            Suk(i) = Wahl(i)
        Next
        Sukzession()
        ' Take(DesZahl + 1) keeps index 0 plus one entry per descriptor, so the comparison of
        ' whole arrays covers every descriptor.
        Dim Erwartet = Suk.Take(DesZahl + 1).ToArray()
        ' Descriptor 1 must change under the succession, otherwise reaching Erwartet would not
        ' show that cmdTest did anything.
        Assert.NotEqual(Erwartet(1), Wahl(1))
        Schritt.chkHiddenRows.Checked = True
        Schritt.cmdTest.PerformClick()
        Assert.Equal(Erwartet, Wahl.Take(DesZahl + 1).ToArray())
        ' Row 0 marks the state reached with ▼ in column Erwartet(1). Column 2, Stagnation, the
        ' starting state, is left blank.
        Assert.Equal("▼", CStr(Schritt.grdSchritt(Erwartet(1), 0).Value))
        Assert.Equal(" ", CStr(Schritt.grdSchritt(2, 0).Value))
        ' Splitting on both CRLF and LF, with empty entries dropped, must give exactly two lines.
        Assert.Equal(2, SukProt.Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries).Length)
        ' Grid row 6 is hidden while chkHiddenRows is checked and shown again once it is cleared.
        Assert.False(Schritt.grdSchritt.Rows(4 + 2).Visible)
        Schritt.chkHiddenRows.Checked = False
        Assert.True(Schritt.grdSchritt.Rows(4 + 2).Visible)
        Schritt.Close()
    End Sub

    <Fact>
    Public Sub ExportEnthaeltDieBilanzzeile()
        OeffneBilanzen()
        Dim Datei As String = Path.GetTempFileName()
        ExportBilanz(Datei)
        Schritt.Close()
        Dim Zeilen = File.ReadAllLines(Datei)
        Dim Bilanz = Array.FindIndex(Zeilen, Function(Z) Z.Contains(X_frmSchritt_Bilanz))
        Assert.True(Bilanz > 0)
        ' The three rows after the balance header must end with the cells 1, 0 and -1. Only the 0
        ' cell is styled with a black background.
        Assert.Matches(">\s+1\s+</td>$", Zeilen(Bilanz + 1))
        Assert.Matches("background-color:black.*>\s+0\s+</td>$", Zeilen(Bilanz + 2))
        Assert.Matches(">\s+-1\s+</td>$", Zeilen(Bilanz + 3))
    End Sub

    <Fact>
    Public Sub BerichtNenntDieGewichteDerWidersprueche()
        OeffneBilanzen()
        Schritt.cmdKommentar.PerformClick()
        Schritt.Close()
        Dim Bericht As String = Global.ScenarioWizard.My.MyProject.Forms.frmKomment.webKomment.DocumentText
        ' Weight 1 has two spaces before it because a positive number keeps a blank where -1 has
        ' its sign.
        Assert.Contains("Technology: Fast (weight -1)", Bericht)
        Assert.Contains("Energy price: High (weight  1)", Bericht)
    End Sub

End Class
