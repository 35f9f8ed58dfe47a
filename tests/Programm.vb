Imports System.Reflection

''' <summary>
''' Starts the program once per test run as its own Sub Main would (frmMain's defaults and the
''' start script with "lang en" and "strt 0"), and closes the message boxes a test provokes.
''' </summary>
Module Programm

    Public ReadOnly Property Beispiel As String
        Get
            Return Path.GetFullPath(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../examples/example.scw"))
        End Get
    End Property

    Public ReadOnly Property Haupt As frmMain
        Get
            Return Global.ScenarioWizard.My.MyProject.Forms.frmMain
        End Get
    End Property

    ''' <summary>
    ''' Shows frmMain, whose Shown handler sets the defaults and runs the script.
    ''' </summary>
    Public Sub Starte(ParamArray Zeilen() As String)
        Dim Script As String = Path.GetTempFileName()
        File.WriteAllLines(Script, If(Zeilen.Length > 0, Zeilen, {"lang en", "strt 0"}))
        MacroPath = Script
        ExitCom = False
        If Not Haupt.Visible Then
            Haupt.Show()
            Application.DoEvents()
        Else
            Haupt.Macro()
        End If
    End Sub

    ''' <summary>
    ''' The example project loaded by the start script's scwl, which also enables the menus.
    ''' </summary>
    Public Sub LadeBeispiel()
        Starte("lang en", "strt 0", "icmx 0", "wght 0", "scwl " & Beispiel)
    End Sub

    ''' <summary>
    ''' The example's consistent scenarios (Analysis > Consistent scenarios) in the result window.
    ''' </summary>
    Public Sub RechneBeispiel(ParamArray Optionen() As String)
        Starte({"lang en", "strt 0", "icmx 0", "wght 0", "scwl " & Beispiel}.Concat(Optionen).Concat({"run0"}).ToArray())
    End Sub

    ''' <summary>
    ''' A project of descriptors A, B, ... with the given numbers of states A1, A2, ...; Wirkungen
    ''' fills the empty matrix before the start script's scwl loads the saved file.
    ''' </summary>
    Public Sub LadeProjekt(Zustaende() As Integer, Optional Wirkungen As Action = Nothing)
        Starte()
        ResetScW()
        DesZahl = Zustaende.Length : ZusZahlM = Zustaende.Max()
        For D = 1 To DesZahl
            DesName(D) = ChrW(64 + D) : DesNameK(D) = DesName(D) : ZusZahl(D) = Zustaende(D - 1)
            For Z = 1 To ZusZahl(D)
                ZusName(D, Z) = DesName(D) & Z : ZusNameK(D, Z) = ZusName(D, Z)
            Next
        Next
        ReDim CIM(DesZahl, ZusZahlM, DesZahl, ZusZahlM)
        If Wirkungen IsNot Nothing Then Wirkungen()
        Dim Datei As String = Path.GetTempFileName()
        ScwSpeichern(Datei)
        Starte("lang en", "strt 0", "icmx 0", "wght 0", "scwl " & Datei)
    End Sub

    Public ReadOnly Property Ausgabe As frmSAusgabe
        Get
            Return Global.ScenarioWizard.My.MyProject.Forms.frmSAusgabe
        End Get
    End Property

    ''' <summary>
    ''' Runs Aktion while a timer closes every message box it opens and answers its file dialog
    ''' with Datei, typed into the file name field; returns the texts of the message boxes.
    ''' </summary>
    Public Function Meldungen(Aktion As Action, Optional Datei As String = Nothing) As List(Of String)
        Dim Texte As New List(Of String)
        Dim Uhr As New Timer With {.Interval = 50}
        AddHandler Uhr.Tick, Sub()
                                 For Each F As Form In Application.OpenForms.Cast(Of Form).ToList()
                                     If F.GetType().Name.Contains("MessageBox") Then
                                         For Each Feld In F.GetType().GetFields(BindingFlags.Instance Or BindingFlags.NonPublic)
                                             If Feld.FieldType Is GetType(String) AndAlso Feld.GetValue(F) IsNot Nothing Then Texte.Add(Feld.GetValue(F))
                                         Next
                                         F.Close()
                                     End If
                                     Dim Name = Alle(F).OfType(Of Label).FirstOrDefault(Function(L) L.Text.StartsWith("File name"))
                                     If Datei IsNot Nothing AndAlso Name IsNot Nothing AndAlso F.Visible Then
                                         Alle(F).OfType(Of ComboBox).OrderBy(Function(C) Math.Abs(C.Top - Name.Top)).First().Text = Datei
                                         Alle(F).OfType(Of Button).First(Function(B) B.Text = "Open" Or B.Text = "Save").PerformClick()
                                     End If
                                 Next
                             End Sub
        Uhr.Start()
        Try
            Aktion()
        Finally
            Uhr.Stop()
        End Try
        Return Texte
    End Function

    ''' <summary>
    ''' Types Wert into a cell as a user does: the edit opens only where the cell is not read-only.
    ''' </summary>
    Public Function Tippe(Gitter As DataGridView, Zeile As Integer, Spalte As Integer, Wert As String) As Boolean
        Gitter.CurrentCell = Gitter(Spalte, Zeile)
        If Not Gitter.BeginEdit(True) Then Return False
        Gitter.EditingControl.Text = Wert
        Gitter.EndEdit()
        Return True
    End Function

    ''' <summary>
    ''' Clicks a cell as a user does: it becomes the current cell and raises CellClick.
    ''' </summary>
    Public Sub KlickeZelle(Gitter As DataGridView, Zeile As Integer, Spalte As Integer)
        Gitter.CurrentCell = Gitter(Spalte, Zeile)
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(Gitter, {New DataGridViewCellEventArgs(Spalte, Zeile)})
    End Sub

    Private Function Alle(Element As Control) As IEnumerable(Of Control)
        Return {Element}.Concat(Element.Controls.Cast(Of Control).SelectMany(Function(K) Alle(K)))
    End Function

End Module
