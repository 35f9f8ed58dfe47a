''' <summary>
''' Drives the cross-impact grid editor: a main-menu click opens it, cells of grdEdit are typed
''' into, and cmdEnde writes the grid back into CIM, while Close asks through the yes/no form and
''' then discards the edits. The grid has heading rows and columns, so a cell maps to CIM(I, J, K,
''' L) with an offset; in the example, row 4 is descriptor 1 state 2 and column 5 is descriptor 2
''' state 1. Other tests check the sign notation, the print page, polar two-state descriptors and a
''' matrix built from an empty project.
''' </summary>
Public Class EditTests

    ''' <summary>
    ''' Takes the row first, but the DataGridView indexer takes the column first, hence the swapped
    ''' arguments.
    ''' </summary>
    Private Function Zelle(Zeile As Integer, Spalte As Integer) As DataGridViewCell
        Return Global.ScenarioWizard.My.MyProject.Forms.frmEdit.grdEdit(Spalte, Zeile)
    End Function

    ''' <summary>
    ''' Grid of the example: row 4 is Economy/Stagnation, columns 5 and 6 are Price High and Low.
    ''' </summary>
    <Fact>
    Public Sub UebernehmenSchreibtDieZelleInCIM()
        LadeBeispiel()
        NumberFlag = 0
        Haupt.mnuCiBearbeiten.PerformClick()
        ' The File menu is disabled while the editor is open and is enabled again after cmdEnde.
        Assert.False(Haupt.mnuDatei.Enabled)
        Zelle(4, 5).Value = "2"
        Global.ScenarioWizard.My.MyProject.Forms.frmEdit.cmdEnde.PerformClick()
        Assert.Equal(2, CIM(1, 2, 2, 1))
        ' Two cells that were not typed into, read after the write-back.
        Assert.Equal(-1, CIM(1, 3, 2, 1))
        Assert.Equal(2, CIM(2, 1, 3, 1))
        Assert.True(CimMod And Haupt.mnuDatei.Enabled)
    End Sub

    <Fact>
    Public Sub ZeichenUndXWerdenGelesen()
        LadeBeispiel()
        ' NumberFlag 1 shows values as signs: cell (3, 6), that is CIM(1, 1, 2, 2) = -1, appears
        ' as "-".
        NumberFlag = 1
        Haupt.mnuCiBearbeiten.PerformClick()
        Assert.Equal("-", Zelle(3, 6).Value)
        ' "--" becomes -2, "X" becomes Code99 and "+++" becomes 3.
        Zelle(4, 5).Value = "--"
        Zelle(4, 6).Value = "X"
        Zelle(5, 5).Value = "+++"
        Global.ScenarioWizard.My.MyProject.Forms.frmEdit.cmdEnde.PerformClick()
        ' Set back to numbers for the tests that follow.
        NumberFlag = 0
        Assert.Equal(-2, CIM(1, 2, 2, 1))
        Assert.Equal(Code99, CIM(1, 2, 2, 2))
        Assert.Equal(3, CIM(1, 3, 2, 1))
        Assert.Equal(-1, CIM(1, 1, 2, 2))
    End Sub

    <Fact>
    Public Sub VerwerfenLaesstCIMUnveraendert()
        LadeBeispiel()
        NumberFlag = 0
        Haupt.mnuCiBearbeiten.PerformClick()
        Dim Editor = Global.ScenarioWizard.My.MyProject.Forms.frmEdit
        Zelle(4, 5).Value = "3"
        ' Close does not hide the editor right away; it waits for the answer in frmJaNein.
        Editor.Close()
        Assert.True(Editor.Visible)
        Global.ScenarioWizard.My.MyProject.Forms.frmJaNein.cmdJa.PerformClick()
        Assert.False(Editor.Visible)
        ' After Ja the typed 3 is gone, the cell is still 0 and CimMod stays off.
        Assert.Equal(0, CIM(1, 2, 2, 1))
        Assert.False(CimMod)
    End Sub

    <Fact>
    Public Sub DruckseiteZeichnetDieMatrix()
        LadeBeispiel()
        Haupt.mnuCiBearbeiten.PerformClick()
        Dim Editor = Global.ScenarioWizard.My.MyProject.Forms.frmEdit
        Using Bild As New Bitmap(850, 1100), G = Graphics.FromImage(Bild)
            G.Clear(Color.White)
            ' An 850 by 1100 page with a 750 by 1000 margin box; no printer settings are passed.
            Dim Seite As New Printing.PrintPageEventArgs(G, New Rectangle(50, 50, 750, 1000), New Rectangle(0, 0, 850, 1100), Nothing)
            ' The print handler is private, so it is called through reflection with the editor's
            ' own print document.
            Editor.GetType().GetMethod("DruckDokument_PrintPage", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(Editor, {Editor.DruckDokument, Seite})
            Dim Gezeichnet As Integer = 0
            ' Every second pixel in each direction is sampled; more than 100 dark samples means
            ' the matrix was drawn.
            For X = 0 To Bild.Width - 1 Step 2
                For Y = 0 To Bild.Height - 1 Step 2
                    If Bild.GetPixel(X, Y).GetBrightness() < 0.5 Then Gezeichnet += 1
                Next
            Next
            Assert.True(Gezeichnet > 100)
        End Using
        CimOpen = False
        Editor.Close()
    End Sub

    ''' <summary>
    ''' Polar-2 descriptors (Options > Descriptor type): one cell per pair, the others follow it.
    ''' </summary>
    <Fact>
    Public Sub BinaereZelleWirdAufDieZustaendeVerteilt()
        Try
            ResetScW()
            Haupt.mnuDesTyp.PerformClick()
            Global.ScenarioWizard.My.MyProject.Forms.frmMuster.optPol2.Checked = True
            Global.ScenarioWizard.My.MyProject.Forms.frmMuster.cmdOK.PerformClick()
            DesZahl = 2
            DesName(1) = "A" : DesName(2) = "B"
            ZusZahl(1) = 1 : ZusZahl(2) = 1
            ' Room for two descriptors with two states each, since the polar editor below raises
            ' each descriptor to two states.
            ReDim CIM(2, 2, 2, 2)
            Global.ScenarioWizard.My.MyProject.Forms.frmDzlEdit.Show()
            Global.ScenarioWizard.My.MyProject.Forms.frmDzlEdit.Close()
            CIMFlag = True
            NumberFlag = 0
            Haupt.mnuCiBearbeiten.PerformClick()
            ' One row per descriptor plus a heading row, because a polar descriptor takes a single
            ' cell per pair.
            Assert.Equal(DesZahl + 1, Global.ScenarioWizard.My.MyProject.Forms.frmEdit.grdEdit.RowCount)
            Zelle(1, 2).Value = "2"
            Global.ScenarioWizard.My.MyProject.Forms.frmEdit.cmdEnde.PerformClick()
            ' The entered 2 lands on CIM(1, 2, 2, 2); the mixed pairs get -2 and the other
            ' matching pair gets 2, so all four states follow the one cell.
            Assert.Equal({2, -2, -2, 2}, {CIM(1, 2, 2, 2), CIM(1, 2, 2, 1), CIM(1, 1, 2, 2), CIM(1, 1, 2, 1)})
            ' Only descriptor 1's impact on descriptor 2 is filled; the reverse block stays 0.
            Assert.Equal(0, CIM(2, 2, 1, 2))
        Finally
            OptDesTyp1 = True : OptDesTyp2 = False : OptDesTyp3 = False : OptDesTyp4 = False
        End Try
    End Sub

    ''' <summary>
    ''' A project from nothing: two descriptors with two states each, A1 and B1 (A2 and B2) pushing
    ''' each other. Grid rows 3 and 4 are A1 and A2, rows 6 and 7 B1 and B2; columns 1, 2, 4, 5.
    ''' </summary>
    <Fact>
    Public Sub NeueMatrixGibtDieAuswertungFrei()
        ResetScW()
        Haupt.mnuDzlBearbeiten.PerformClick()
        Dim Struktur = Global.ScenarioWizard.My.MyProject.Forms.frmDzlEdit
        For D = 1 To 2
            ' Selects row D before cmdNeu, so the new descriptor goes into that row; Tippe then
            ' writes its name in column 0 and its states in columns 1 and 2.
            Struktur.grdDzl.CurrentCell = Struktur.grdDzl(1, D)
            Struktur.cmdNeu.PerformClick()
            Assert.True(Tippe(Struktur.grdDzl, D, 0, "AB".Substring(D - 1, 1)))
            For Z = 1 To 2
                Assert.True(Tippe(Struktur.grdDzl, D, Z, "AB".Substring(D - 1, 1) & Z))
            Next
        Next
        Struktur.cmdEnde.PerformClick()
        ' Analysis stays disabled while the new matrix holds no values.
        Assert.False(Haupt.mnuCiStatAtt.Enabled)
        NumberFlag = 0
        Haupt.mnuCiBearbeiten.PerformClick()
        For Each Zeile In {3, 4, 6, 7}
            For Each Spalte In {1, 2, 4, 5}
                ' (Zeile < 5) <> (Spalte < 3) keeps only A rows with B columns and the reverse.
                ' Rows 3 and 6 and columns 1 and 4 are state 1: equal states get "2", others "-2",
                ' so row 7, column 1 (B2 on A1) gets -2.
                If (Zeile < 5) <> (Spalte < 3) Then Zelle(Zeile, Spalte).Value = If((Zeile Mod 3 = 0) = (Spalte Mod 3 = 1), "2", "-2")
            Next
        Next
        Global.ScenarioWizard.My.MyProject.Forms.frmEdit.cmdEnde.PerformClick()
        Assert.Equal(2, CIM(1, 1, 2, 1))
        Assert.Equal(-2, CIM(2, 2, 1, 1))
        Assert.True(Haupt.mnuCiStatAtt.Enabled And Haupt.mnuKonsStat.Enabled And Haupt.mnuCiEinzel.Enabled)
        Haupt.mnuCiStatAtt.PerformClick()
        Assert.Equal(2, SznZahl)
        ' Equal states support each other, so the two consistent scenarios are " 1 1" and " 2 2".
        Assert.Equal({" 1 1", " 2 2"}, SznList.Skip(1).Take(2).OrderBy(Function(X) X))
        Ausgabe.Close()
    End Sub

End Class
