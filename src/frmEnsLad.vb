''' <summary>
''' Loads an ensemble: project files of the same descriptors and states, one matrix per member
''' (e.g. per expert), into CIE, EnsText, EnsName and EnsPath.
''' </summary>
Friend Class frmEnsLad

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmEnsLad_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = X_EnsLad
        lbl1.Text = X_EnsLad_lbl1
        lbl2.Text = X_EnsLad_lbl2
        lbl3.Text = X_EnsLad_lbl3
        cmdZu.Text = X_EnsLad_cmdZu
        cmdWeg.Text = X_EnsLad_cmdWeg
        cmdAlle.Text = X_EnsLad_cmdAlle
        cmdOK.Text = X_EnsLad_cmdOK
        cmdBreak.Text = X_EnsLad_cmdBreak
        cboTyp.Items.Add(EnsFilter1)
        cboTyp.Items.Add(EnsFilter2)
        ' If the stored ensemble folder is gone, the current directory is used instead. No type is
        ' selected yet at this point, so the TextChanged this raises leaves the file list empty.
        txtDir.Text = If(IO.Directory.Exists(EnsFilePath), EnsFilePath, CurDir())
        ' Selecting the first type fires Dateien_Changed again, and this time the list of files is
        ' filled.
        cboTyp.SelectedIndex = 0
    End Sub

    Private Sub cmdDir_Click(sender As Object, e As EventArgs) Handles cmdDir.Click
        dlgOrdner.SelectedPath = txtDir.Text
        If dlgOrdner.ShowDialog() = DialogResult.OK Then txtDir.Text = dlgOrdner.SelectedPath
    End Sub

    ''' <summary>
    ''' The files of the folder whose names fit the pattern in brackets of the chosen type.
    ''' </summary>
    Private Sub Dateien_Changed(sender As Object, e As EventArgs) Handles txtDir.TextChanged, cboTyp.SelectedIndexChanged
        Dim Typ As String = CStr(cboTyp.SelectedItem)
        lstDateien.Items.Clear()
        If Typ Is Nothing OrElse Not IO.Directory.Exists(txtDir.Text) Then Exit Sub
        ' The text between the first "(" and the next ")" becomes the search pattern. For example,
        ' an item "Files (*.abc)" gives "*.abc".
        Typ = Mid(Typ, InStr(Typ, "(") + 1)
        Typ = Typ.Substring(0, Typ.IndexOf(")"))
        ' Files are sorted by full path, which is their name order within the one folder.
        For Each Datei As String In IO.Directory.GetFiles(txtDir.Text, Typ).OrderBy(Function(D) D)
            lstDateien.Items.Add(IO.Path.GetFileName(Datei))
        Next
    End Sub

    Private Sub cmdZu_Click(sender As Object, e As EventArgs) Handles cmdZu.Click, cmdAlle.Click
        ' cmdAlle takes every listed file, cmdZu only the selected ones.
        Dim Auswahl As IEnumerable = If(sender Is cmdAlle, lstDateien.Items, lstDateien.SelectedItems)
        For Each Datei As String In Auswahl
            Dim Pfad As String = IO.Path.Combine(txtDir.Text, Datei)
            ' Paths already in the ensemble are skipped. Once 100 members are listed, further
            ' files are not added.
            If lstEnsemble.Items.Count < 100 And Not lstEnsemble.Items.Contains(Pfad) Then lstEnsemble.Items.Add(Pfad)
        Next
        EnsZahl0 = lstEnsemble.Items.Count
    End Sub

    Private Sub cmdWeg_Click(sender As Object, e As EventArgs) Handles cmdWeg.Click
        ' The selection is copied first, because removing items changes SelectedItems while it is
        ' being walked.
        For Each Pfad As String In lstEnsemble.SelectedItems.Cast(Of String).ToList()
            lstEnsemble.Items.Remove(Pfad)
        Next
        EnsZahl0 = lstEnsemble.Items.Count
    End Sub

    Private Sub cmdBreak_Click(sender As Object, e As EventArgs) Handles cmdBreak.Click
        Close()
    End Sub

    ''' <summary>
    ''' Loads every member with ScwLaden. All must have the descriptors and state counts of the
    ''' first, else nothing is kept.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim M, I, J, K, L, DesErst As Integer
        Dim ZusErst(199) As Integer
        If lstEnsemble.Items.Count = 0 Then Exit Sub
        EnsZahl = 0
        For M = 1 To lstEnsemble.Items.Count
            ' ScwLaden fills the globals CIM, DesZahl, ZusZahl and Texte. A failed load clears
            ' CIMFlag, and the loop stops with EnsZahl still 0.
            ScwLaden(lstEnsemble.Items(M - 1))
            If Not CIMFlag Then Exit Sub
            If M = 1 Then
                ' The first member is the reference: its state counts and descriptor count are
                ' kept, and CIE and EnsText are sized once for all members, indexed from 1.
                Array.Copy(ZusZahl, ZusErst, ZusZahl.Length)
                DesErst = DesZahl
                ReDim CIE(lstEnsemble.Items.Count, DesZahl, ZusZahlM, DesZahl, ZusZahlM)
                ReDim EnsText(lstEnsemble.Items.Count, DesZahl, DesZahl)
            ElseIf DesZahl <> DesErst Then
                MsgBox(DesFehler, MsgBoxStyle.Exclamation)
                ' On a mismatch CIE is cut down to a minimal array and EnsZahl stays 0, so no
                ' ensemble counts as loaded.
                ReDim CIE(1, 1, 1, 1, 1)
                Exit Sub
            ElseIf Not ZusZahl.Take(DesZahl + 1).SequenceEqual(ZusErst.Take(DesZahl + 1)) Then
                MsgBox(ZusFehler, MsgBoxStyle.Exclamation)
                ReDim CIE(1, 1, 1, 1, 1)
                Exit Sub
            End If
            ' Member M's matrix is copied into slice M of CIE.
            For I = 1 To DesZahl
                For J = 1 To ZusZahl(I)
                    For K = 1 To DesZahl
                        For L = 1 To ZusZahl(K)
                            CIE(M, I, J, K, L) = CIM(I, J, K, L)
                        Next L
                    Next K
                Next J
            Next I
            ' Index 0 is included, so the texts in row 0 and column 0 of Texte are kept too.
            For I = 0 To DesZahl
                For K = 0 To DesZahl
                    EnsText(M, I, K) = Texte(I, K)
                Next K
            Next I
            EnsName(M) = IO.Path.GetFileNameWithoutExtension(lstEnsemble.Items(M - 1))
            EnsPath(M) = lstEnsemble.Items(M - 1)
        Next M
        ' EnsZahl is set only after every member loaded and matched.
        EnsZahl = lstEnsemble.Items.Count

        ' The ensemble evaluations are switched on, while saving, editing and single-matrix
        ' analysis are switched off.
        With frmMain
            .mnuCiEnsMit.Enabled = True
            .mnuCIEnsDis.Enabled = True
            .mnuCiStatAtt.Enabled = True
            .mnuBooksWorkbookColumns.Enabled = True
            .mnuBooksWorkbookRows.Enabled = True
            .mnuFaktor.Enabled = True
            .mnuTransponieren.Enabled = True
            .mnuDzlSpeichern.Enabled = False
            .mnuProjectInfo.Enabled = False
            .mnuExport.Enabled = False
            .mnuDzlBearbeiten.Enabled = False
            .mnuCiBearbeiten.Enabled = False
            .mnuCISector.Enabled = False
            .mnuIndex.Enabled = False
            .mnuCiStandard.Enabled = False
            .mnuSystemGrid.Enabled = False
            .mnuProfilAnaP.Enabled = False
            .mnuDesPower.Enabled = False
            .mnuCiEinzel.Enabled = False
            .mnuKonsStat.Enabled = False
            .mnuEinflAna.Enabled = False
            .mnuPresentation.Enabled = False
            .mnuZufall.Enabled = False
        End With
        Close()
    End Sub

End Class
