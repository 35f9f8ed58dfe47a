''' <summary>
''' Edits the block between descriptors 3 and 4 in the sector window. A value, the X entry and an
''' explanation must reach CIM, the change flags, the quota label and the saved file.
''' </summary>
Public Class SektorTests

    <Fact>
    Public Sub SektorWertUndTextWerdenGespeichert()
        LadeBeispiel()
        Haupt.mnuCISector.PerformClick()
        Dim Sektor = Global.ScenarioWizard.My.MyProject.Forms.frmCIM
        Sektor.lstRow.SelectedIndex = 0
        Sektor.lstCol.SelectedIndex = 0
        ' List index 0 in both lists pairs a descriptor with itself, and that block's grid is
        ' read-only.
        Assert.True(Sektor.grdSektor.ReadOnly)
        Sektor.lstRow.SelectedIndex = 2
        Sektor.lstCol.SelectedIndex = 3
        ' The lists are zero-based, so indices 2 and 3 give RedRow 3 and RedCol 4.
        Assert.Equal(3, RedRow)
        Assert.Equal(4, RedCol)
        Assert.EndsWith(X_Quota1, Sektor.lblQuota.Text)
        Sektor.grdSektor(0, 0).Value = "3"
        Sektor.grdSektor(1, 1).Value = "X"
        Sektor.txtExp.Text = "Fast technology makes an ""active"" policy easier."
        Sektor.cmdSave.PerformClick()
        Sektor.Close()
        Assert.Equal(3, CIM(3, 1, 4, 1))
        ' X stores Code99, and the cell left untouched stays 0.
        Assert.Equal(Code99, CIM(3, 2, 4, 2))
        Assert.Equal(0, CIM(3, 1, 4, 2))
        Assert.EndsWith(X_Quota3, Sektor.lblQuota.Text)
        Assert.True(CimMod And EssayFlag)
        Dim Datei As String = Path.GetTempFileName()
        ScwSpeichern(Datei)
        Dim Zeilen = File.ReadAllLines(Datei)
        ' The block header is followed by the explanation in double quotes, with its inner double
        ' quotes written as single quotes.
        Assert.Equal("""Fast technology makes an 'active' policy easier.""", Zeilen(Array.IndexOf(Zeilen, "# Tec -> Pol") + 1))
        Assert.Contains(" 2 ,-1 ,-1 , 0 , 0 , 0 , 0 , 3 , 0 ,-2 ", Zeilen)
        Assert.Contains("-1 , 0 , 1 , 0 , 0 , 0 , 0 , 0 ,-9862401 , 1 ", Zeilen)
    End Sub

End Class
