''' <summary>
''' Tests start-up through the script: the language choice, the macro editor writing its ini file,
''' the language written back on exit, the language menu items, and the project information and
''' about windows. The tests that touch the ini point XDG_DATA_HOME at a fresh temporary folder, so
''' the file under ScW is read and written there. The exit test reruns itself in a child process,
''' because exiting ends the process.
''' </summary>
Public Class StartTests

    <Fact>
    Public Sub StartSkriptSetztEnglisch()
        Sprache = 0
        ' Both values are cleared first, so the assertions show that the script set them rather
        ' than an earlier test.
        X_Ende = Nothing
        Starte("lang en", "strt 0")
        ' lang en gives Sprache 2. The German and Spanish menu items give 1 and 3.
        Assert.Equal(2, Sprache)
        Assert.Equal("Close ScenarioWizard?", X_Ende)
        Assert.Equal("&File", Haupt.mnuDatei.Text)
    End Sub

    <Fact>
    Public Sub MakroWirdAuchOhneOrdnerGeschrieben()
        Starte("lang en", "strt 0")
        ' The old value is kept and put back in Finally, so later tests see the original data
        ' folder.
        Dim Alt = Environment.GetEnvironmentVariable("XDG_DATA_HOME")
        Dim Ordner As String = Path.Combine(Path.GetTempPath(), "xdg" & Guid.NewGuid().ToString("N"))
        Environment.SetEnvironmentVariable("XDG_DATA_HOME", Ordner)
        Try
            Haupt.mnuMacro.PerformClick()
            Dim Texte = Global.ScenarioWizard.My.MyProject.Forms.frmTexte
            ' The folder does not exist yet, so the macro editor starts empty.
            Assert.Equal("", Texte.txtTexte.Text)
            Texte.txtTexte.Text = "strt 0"
            Texte.Close()
            ' Closing the editor writes the ini and creates Ordner and ScW on the way. The current
            ' language line comes first, then the edited text, joined with CRLF.
            Assert.Equal("lang en" & vbCrLf & "strt 0", File.ReadAllText(Path.Combine(Ordner, "ScW", "ScenarioWizard.ini")))
        Finally
            Environment.SetEnvironmentVariable("XDG_DATA_HOME", Alt)
        End Try
    End Sub

    ''' <summary>
    ''' File > Exit ends the process, so the test runs itself once more in a runner of its own and
    ''' with a data folder of its own: there it answers Exit with Yes, here it reads the ini, which
    ''' keeps its script lines and gets the language of the end in place of the old one.
    ''' </summary>
    <Fact>
    Public Sub BeendenSchreibtDieSprache()
        ' Only the child run has SW_BEENDEN set. It starts in Spanish and confirms Exit, which
        ' ends that process.
        If Environment.GetEnvironmentVariable("SW_BEENDEN") = "1" Then
            Starte("lang es", "strt 0")
            Haupt.mnuEnde.PerformClick()
            Global.ScenarioWizard.My.MyProject.Forms.frmJaNein.cmdJa.PerformClick()
            Return
        End If
        Dim Ordner As String = Path.Combine(Path.GetTempPath(), "xdg" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(Path.Combine(Ordner, "ScW"))
        File.WriteAllLines(Path.Combine(Ordner, "ScW", "ScenarioWizard.ini"), {"lang de", "strt 0"})
        ' The child reruns the current executable with the runner's first argument, this assembly,
        ' and -noshadow -method limited to this one test. UseShellExecute must be False for
        ' EnvironmentVariables to apply.
        Dim Aufruf As New ProcessStartInfo(Process.GetCurrentProcess().MainModule.FileName,
            """" & Environment.GetCommandLineArgs()(0) & """ """ & GetType(StartTests).Assembly.Location & """ -noshadow -method " & GetType(StartTests).FullName & ".BeendenSchreibtDieSprache") With {.UseShellExecute = False}
        Aufruf.EnvironmentVariables("SW_BEENDEN") = "1"
        Aufruf.EnvironmentVariables("XDG_DATA_HOME") = Ordner
        Using Lauf = Process.Start(Aufruf)
            ' WaitForExit gives the child up to 120000 ms, and returns False if it is still
            ' running then.
            Assert.True(Lauf.WaitForExit(120000))
        End Using
        ' The ini started with lang de. It must now hold lang es, with strt 0 kept.
        Assert.Equal({"lang es", "strt 0"}, File.ReadAllLines(Path.Combine(Ordner, "ScW", "ScenarioWizard.ini")))
    End Sub

    <Fact>
    Public Sub SpracheDeutschUndSpanisch()
        Starte("lang en", "strt 0")
        Haupt.GermanToolStripMenuItem.PerformClick()
        Assert.Equal("&Datei", Haupt.mnuDatei.Text)
        Assert.Equal(1, Sprache)
        Haupt.SpanishToolStripMenuItem.PerformClick()
        Assert.Equal(3, Sprache)
        Assert.NotEqual("&Datei", Haupt.mnuDatei.Text)
        Assert.NotEqual("&File", Haupt.mnuDatei.Text)
        ' Restarts in English so that the shared window does not carry German or Spanish text into
        ' other tests.
        Starte("lang en", "strt 0")
    End Sub

    <Fact>
    Public Sub ProjektinformationUndUeber()
        LadeBeispiel()
        Haupt.mnuProjectInfo.PerformClick()
        Dim Info = Global.ScenarioWizard.My.MyProject.Forms.frmTxtAusgabe.txtAusgabe.Text
        ' The \b keeps a longer number such as 40 from matching the expected count.
        Assert.Matches("descriptors:\s+4\b", Info)
        Assert.Matches("variants:\s+9\b", Info)
        Assert.Matches("configurations:\s+24\b", Info)
        Haupt.mnuUeber.PerformClick()
        Dim Ueber = Global.ScenarioWizard.My.MyProject.Forms.frmInfo
        Assert.True(Ueber.Visible)
        Assert.Equal(X_Info_lblInfo1, Ueber.lblInfo1.Text)
        Ueber.Close()
    End Sub

End Class
