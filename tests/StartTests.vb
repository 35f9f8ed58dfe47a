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

    <Fact>
    Public Sub MakroWirdAuchOhneOrdnerGeschrieben()
        Starte("lang en", "strt 0")
        Dim Alt = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
        Dim Ordner As String = Path.Combine(Path.GetTempPath(), "xdg" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Ordner)
        Try
            Haupt.mnuMacro.PerformClick()
            Dim Texte = Global.ScenarioWizard.My.MyProject.Forms.frmTexte
            Assert.Equal("", Texte.txtTexte.Text)
            Texte.txtTexte.Text = "strt 0"
            Texte.Close()
            Assert.Equal("lang en" & vbCrLf & "strt 0", File.ReadAllText(Path.Combine(Ordner, "ScW", "ScenarioWizard.ini")))
        Finally
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", Alt)
        End Try
    End Sub

End Class
