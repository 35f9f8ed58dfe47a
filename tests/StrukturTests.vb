Imports System.Reflection

Public Class StrukturTests

    Private ReadOnly Property Struktur As frmDzlEdit
        Get
            Return Global.ScenarioWizard.My.MyProject.Forms.frmDzlEdit
        End Get
    End Property

    ''' <summary>
    ''' Types Wert into a cell as a user does: the edit opens only where the cell is not read-only.
    ''' </summary>
    Friend Shared Function Tippe(Gitter As DataGridView, Zeile As Integer, Spalte As Integer, Wert As String) As Boolean
        Gitter.CurrentCell = Gitter(Spalte, Zeile)
        If Not Gitter.BeginEdit(True) Then Return False
        Gitter.EditingControl.Text = Wert
        Gitter.EndEdit()
        Return True
    End Function

    <Fact>
    Public Sub EingefuegterDeskriptorKannBenanntWerden()
        LadeBeispiel()
        Haupt.mnuDzlBearbeiten.PerformClick()
        Struktur.grdDzl.CurrentCell = Struktur.grdDzl(0, 5)
        Struktur.cmdNeu.PerformClick()
        Assert.Equal(5, DesZahl)
        Assert.True(Tippe(Struktur.grdDzl, 5, 0, "Demand"))
        Assert.True(Tippe(Struktur.grdDzl, 5, 1, "Rising"))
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

End Class
