''' <summary>
''' Checks the map window reached through the result window's map button. Each test computes the
''' example's scenarios with an extra script option and then fetches the shared form through Karte.
''' The map places one point per scenario under three options, and it shows a message instead when
''' there are too few scenarios.
''' </summary>
Public Class KartenTests

    Private Function Karte() As frmMap
        Ausgabe.cmdMap.PerformClick()
        ' The click is handled through the message loop, so DoEvents runs it before the default
        ' frmMap instance is read.
        Application.DoEvents()
        Return Global.ScenarioWizard.My.MyProject.Forms.frmMap
    End Function

    <Fact>
    Public Sub IndikatorUndZerlegungSetzenDiePunkteAufIdxS()
        RechneBeispiel("icmx 1")
        Assert.Equal(5, SznZahl)
        Dim Map = Karte()
        ' Option 1 puts each scenario on the diagonal, with X and Y both equal to IdxS(1, S).
        Map.optTyp1.Checked = True
        For S = 1 To SznZahl
            Assert.Equal(New PointF(IdxS(1, S), IdxS(1, S)), Map.Punkte(S))
        Next
        Map.optTyp2.Checked = True
        For S = 1 To SznZahl
            Assert.Equal(CSng(IdxS(1, S)), Map.Punkte(S).X + Map.Punkte(S).Y)
            ' Option 2 splits IdxS(1, S) into a non-negative X and a non-positive Y that add up to
            ' it.
            Assert.True(Map.Punkte(S).X >= 0 And Map.Punkte(S).Y <= 0)
        Next
        ' Skip(1) drops index 0, because scenarios are numbered from 1. At least one point must
        ' have both parts nonzero.
        Assert.Contains(Map.Punkte.Skip(1), Function(P) P.X > 0 And P.Y < 0)
        Map.Close()
    End Sub

    <Fact>
    Public Sub SkalierungBehaeltDieAbstaende()
        RechneBeispiel("icmx 0")
        Dim Map = Karte()
        Map.optTyp3.Checked = True
        ' The example computed with icmx 0 has enough scenarios, so scaling shows no message.
        Assert.False(Map.lblMeldung.Visible)
        Dim Abstand = Function(A As Integer, B As Integer) Math.Sqrt((Map.Punkte(A).X - Map.Punkte(B).X) ^ 2 + (Map.Punkte(A).Y - Map.Punkte(B).Y) ^ 2)
        ' 1 1 1 1, 2 2 2 2 and 3 2 2 2 differ in 4, 4 and 1 descriptors.
        Assert.Equal(4.0, Abstand(1, 2), 3)
        Assert.Equal(4.0, Abstand(1, 3), 3)
        Assert.Equal(1.0, Abstand(2, 3), 3)
        Map.Close()
    End Sub

    <Fact>
    Public Sub SkalierungBrauchtDreiSzenarien()
        RechneBeispiel("forc 1 1")
        Assert.Equal(1, SznZahl)
        Dim Map = Karte()
        Map.optTyp3.Checked = True
        ' With SznZahl at 1, scaling is refused and the message label shows X_Map_Exit.
        Assert.True(Map.lblMeldung.Visible)
        Assert.Equal(X_Map_Exit, Map.lblMeldung.Text)
        Map.Close()
    End Sub

End Class
