Public Class StartTests

    <Fact>
    Public Sub StartScriptSetsEnglish()
        Dim Script As String = Path.GetTempFileName()
        File.WriteAllLines(Script, {"lang en", "strt 0"})
        MacroPath = Script
        ExitCom = False
        Sprache = 0
        X_Ende = Nothing
        Dim Main As frmMain = Global.ScenarioWizard.My.MyProject.Forms.frmMain
        Main.Show()
        Application.DoEvents()
        Assert.Equal(2, Sprache)
        Assert.Equal("Close ScenarioWizard?", X_Ende)
        Assert.Equal("&File", Main.mnuDatei.Text)
    End Sub

End Class
