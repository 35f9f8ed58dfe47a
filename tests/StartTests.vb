Public Class StartTests

    <Fact>
    Public Sub StartSkriptSetztEnglisch()
        Sprache = 0
        X_Ende = Nothing
        Starte("lang en", "strt 0")
        Assert.Equal(2, Sprache)
        Assert.Equal("Close ScenarioWizard?", X_Ende)
        Assert.Equal("&File", Haupt.mnuDatei.Text)
    End Sub

End Class
