''' <summary>
''' Tests structure editing: inserting and naming descriptors and states, cutting them, colours of
''' appended states, the structure listing, indicator editing, forcing a state and listing comments.
''' Each test reloads the example with LadeBeispiel. In grdDzl, the row is the descriptor number,
''' column 0 its name and column j its state j. Tippe returns False where a cell is read-only.
''' Changes are read back from DesName, ZusName, ZusZahl and CIM after cmdEnde.
''' </summary>
Public Class StrukturTests

    Private ReadOnly Property Struktur As frmDzlEdit
        Get
            Return Global.ScenarioWizard.My.MyProject.Forms.frmDzlEdit
        End Get
    End Property

    <Fact>
    Public Sub EingefuegterDeskriptorKannBenanntWerden()
        LadeBeispiel()
        Haupt.mnuDzlBearbeiten.PerformClick()
        ' Row 5 follows the example's four descriptors. With column 0 current, cmdNeu adds a
        ' descriptor rather than a state.
        Struktur.grdDzl.CurrentCell = Struktur.grdDzl(0, 5)
        Struktur.cmdNeu.PerformClick()
        Assert.Equal(5, DesZahl)
        Assert.True(Tippe(Struktur.grdDzl, 5, 0, "Demand"))
        Assert.True(Tippe(Struktur.grdDzl, 5, 1, "Rising"))
        ' The new descriptor has only one state, so column 2 refuses input.
        Assert.False(Tippe(Struktur.grdDzl, 5, 2, "x"))
        Struktur.cmdEnde.PerformClick()
        Assert.Equal("Demand", DesName(5))
        Assert.Equal("Rising", ZusName(5, 1))
    End Sub

    <Fact>
    Public Sub IndikatorGitterIstBreiterAlsSeineErsteSpalte()
        LadeBeispiel()
        Haupt.mnuIndex.PerformClick()
        Dim Index = Global.ScenarioWizard.My.MyProject.Forms.frmIndex
        Assert.True(Index.grdZus.Width > Index.grdZus.Columns(0).Width)
        Index.cmdSave.PerformClick()
    End Sub

    <Fact>
    Public Sub ZustandEinfuegenUndDeskriptorAusschneiden()
        LadeBeispiel()
        Haupt.mnuDzlBearbeiten.PerformClick()
        ' With a state column current on descriptor 2's row, cmdNeu appends a third state, and
        ' column 3 takes its name.
        Struktur.grdDzl.CurrentCell = Struktur.grdDzl(1, 2)
        Struktur.cmdNeu.PerformClick()
        Assert.Equal(3, ZusZahl(2))
        Assert.True(Tippe(Struktur.grdDzl, 2, 3, "Medium"))
        Struktur.grdDzl.CurrentCell = Struktur.grdDzl(0, 3)
        ' Column 0 of row 3 cuts descriptor 3. Meldungen closes the confirmation box that the cut
        ' raises.
        Meldungen(Sub() Struktur.cmdCut.PerformClick())
        Struktur.cmdEnde.PerformClick()
        Assert.Equal(3, DesZahl)
        Assert.Equal("Medium", ZusName(2, 3))
        Assert.Equal("Climate policy", DesName(3))
        ' The former descriptor 4 moves up to 3 together with its matrix entries. The example's -2
        ' at CIM(1, 3, 4, 1) is now found at CIM(1, 3, 3, 1).
        Assert.Equal(-2, CIM(1, 3, 3, 1))
    End Sub

    ''' <summary>
    ''' A state appended after a deletion has no colour yet; deleting the state before it moves it
    ''' up, shown white.
    ''' </summary>
    <Fact>
    Public Sub AngehaengterZustandOhneFarbeRueckt()
        LadeBeispiel()
        Haupt.mnuDzlBearbeiten.PerformClick()
        Struktur.grdDzl.CurrentCell = Struktur.grdDzl(1, 2)
        ' Cutting column 1 removes state 1 of descriptor 2, and cmdNeu then appends a state after
        ' the one that remains.
        Meldungen(Sub() Struktur.cmdCut.PerformClick())
        Struktur.cmdNeu.PerformClick()
        Assert.Equal("", ZusColor(2, 2))
        Struktur.grdDzl.CurrentCell = Struktur.grdDzl(1, 2)
        Meldungen(Sub() Struktur.cmdCut.PerformClick())
        Assert.Equal(Color.White, Struktur.grdDzl(1, 2).Style.BackColor)
        Struktur.cmdEnde.PerformClick()
        ' Two cuts and one append leave descriptor 2 with a single state.
        Assert.Equal(1, ZusZahl(2))
    End Sub

    <Fact>
    Public Sub StrukturAnzeigenNenntAlleZustaende()
        LadeBeispiel()
        Haupt.mnuDzlList.PerformClick()
        Dim Liste As String = Global.ScenarioWizard.My.MyProject.Forms.frmAusgabe.webAusgabe.DocumentText
        For I = 1 To DesZahl
            ' Each name is matched together with its HTML surroundings, bold and &nbsp; for
            ' descriptors, &nbsp; and the cell end for states, so a name only counts where the
            ' listing places it.
            Assert.Contains("<b>" & DesName(I) & "&nbsp;", Liste)
            For J = 1 To ZusZahl(I)
                Assert.Contains("&nbsp;" & ZusName(I, J) & "</td>", Liste)
            Next
        Next
    End Sub

    <Fact>
    Public Sub IndikatorEinfuegenBenennenUndSpeichern()
        LadeBeispiel()
        Haupt.mnuIndex.PerformClick()
        Dim Index = Global.ScenarioWizard.My.MyProject.Forms.frmIndex
        Index.cmdInsert.PerformClick()
        Assert.Equal(2, AssCount)
        ' The combo box is zero-based, so index 1 selects the indicator just inserted.
        Index.cboName.SelectedIndex = 1
        Index.txtName.Text = "Cost"
        Index.txtNameS.Text = "Cst"
        Index.cmdName.PerformClick()
        Assert.True(Tippe(Index.grdZus, 2, 3, "4"))
        Index.cmdSave.PerformClick()
        Assert.Equal({"Cost", "Cst"}, {AssName(2), AssNameK(2)})
        ' The typed 4 lands in ZusAss(2, 1, 1), and the first indicator's value 2 stays as it was.
        Assert.Equal(4, ZusAss(2, 1, 1))
        Assert.Equal(2, ZusAss(1, 1, 1))
        ' Saving must set FlagIndex and CimMod and leave the File menu enabled.
        Assert.True(FlagIndex And CimMod And Haupt.mnuDatei.Enabled)
    End Sub

    ''' <summary>
    ''' Edit > Force variant on Economy: Growth (row 1); the analysis then keeps only its
    ''' scenario, and closing the window releases the state.
    ''' </summary>
    <Fact>
    Public Sub ErzwungenerZustandBleibtAllein()
        LadeBeispiel()
        FilterContext = 1
        Haupt.mnuZusBest.PerformClick()
        Dim Erzwingen = Global.ScenarioWizard.My.MyProject.Forms.frmZusbest
        ' KlickeZelle sets the current cell and raises CellClick, so row 1, column 1 forces state
        ' 1 of descriptor 1.
        KlickeZelle(Erzwingen.grdZus, 1, 1)
        Assert.Equal(1, ZWahl(1))
        Haupt.mnuCiStatAtt.PerformClick()
        Assert.Equal(1, SznZahl)
        ' SznList gives the state of each descriptor, each preceded by a space, so " 1 1 1 1" is
        ' state 1 everywhere.
        Assert.Equal(" 1 1 1 1", SznList(1))
        Erzwingen.Close()
        Assert.Equal(0, ZWahl(1))
        ' The analysis opened the result window, and it is closed so that the next test starts
        ' without it.
        Ausgabe.Close()
    End Sub

    <Fact>
    Public Sub KommentareZeigen()
        LadeBeispiel()
        Haupt.mnuKommentareZeigen.PerformClick()
        Dim Kommentare As String = Global.ScenarioWizard.My.MyProject.Forms.frmTxtAusgabe.txtAusgabe.Text
        Assert.Contains(Texte(0, 0), Kommentare)
        ' Comments are listed under headers of the form "name -> name:", here for the block from
        ' descriptor 1 to descriptor 2.
        Assert.Contains(DesName(1) & " -> " & DesName(2) & ":", Kommentare)
        Assert.Contains(Texte(1, 2), Kommentare)
    End Sub

End Class
