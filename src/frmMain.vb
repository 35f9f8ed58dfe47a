''' <summary>
''' Main window of the program: it reads command-line switches, sets shared defaults when first
''' shown, replays a macro file with one keyword per line, and routes menu and toolbar clicks to
''' loaders, editors and analyses that work on shared module state. Each load routine (CimLadenPro,
''' DzlLadenPro, ScwLadenPro, Import_Post and the macro keyword scwl) calls a loader and then reads
''' flags such as CIMFlag and DZLOpen to decide which menu items to enable; most of them also
''' discard any ensemble held in CIE. While CimMod or DzlMod is set, several handlers show frmJaNein
''' with a number in JaNein% instead of acting directly. Toolbar buttons 2, 5, 6, 8, 9 and 10
''' forward to a menu handler only while both the parent menu and the item are enabled; buttons 1, 3
''' and 4 are wired straight to menu handlers. The report handlers build plain text from the shared
''' arrays and show it in frmTxtAusgabe.
''' </summary>
Friend Class frmMain
    Inherits System.Windows.Forms.Form

    Private DruckseitenSettings As New System.Drawing.Printing.PageSettings
    Private DruckString As String

    ''' <summary>
    ''' Windows Forms needs a single-threaded apartment on the UI thread. Only the first two
    ''' arguments are read. The first is compared exactly, case included, with "/kill" and "/exit".
    ''' The second, when present, becomes MacroPath, which Macro then opens instead of the default
    ''' ini file. Example: "/exit C:\run.ini" runs that macro while the form is first shown and then
    ''' ends the program.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main(ByVal args() As String)
        Dim Argument As String = ""
        MacroPath = ""
        If args.Length > 0 Then
            Argument = args(0).ToString()
            ' Both flags are assigned whenever at least one argument is given, so at most one of
            ' them is True; any other first argument clears both.
            If Argument = "/kill" Then KillCom = True Else KillCom = False
            If Argument = "/exit" Then ExitCom = True Else ExitCom = False
            If args.Length > 1 Then MacroPath = args(1).ToString()
        End If
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        ' Runs the default form instance; the rest of the start-up work happens in frmMain_Shown.
        Application.Run(My.Forms.frmMain)
    End Sub

    Sub mnuCimLaden_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' While CimMod is set, the load is handed to frmJaNein with JaNein% = 5; otherwise
        ' CimLadenPro runs at once.
        If CimMod Then
            JaNein% = 5
            frmJaNein.Show()
        Else
            CimLadenPro()
        End If
    End Sub

    ''' <summary>
    ''' Asks for a file and loads it with CIMLaden. Only if CIMFlag comes back True does it drop any
    ''' ensemble and enable editing, transformation and analysis items. Cancelling the dialog leaves
    ''' everything unchanged. Any runtime error in the dialog, the loader or the menu updates ends
    ''' in the Ladefehler message.
    ''' </summary>
    Sub CimLadenPro()
        On Error GoTo Err_Handler_ClL


        dlgFileOpen.Filter = CIMFilter
        dlgFileOpen.FilterIndex = 1
        dlgFileOpen.Title = CIMTitelL
        If dlgFileOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        CIMLaden(dlgFileOpen.FileName)
        If CIMFlag = True Then
            ' ReDim without Preserve replaces CIE with a fresh 2x2x2x2x2 array, so the ensemble
            ' data are dropped. EnsZahl = 0 then records that no ensemble is loaded, which
            ' mnuCiStatAtt_Click and the workbook items test.
            If EnsZahl > 0 Then ReDim CIE(1, 1, 1, 1, 1)
            EnsZahl = 0
            ' The two ensemble items are disabled because EnsZahl is now 0, and mnuZufall is
            ' disabled after this kind of load.
            mnuCiEnsMit.Enabled = False
            mnuCIEnsDis.Enabled = False
            mnuZufall.Enabled = False
            mnuZusBest.Enabled = True
            mnuCiBearbeiten.Enabled = True
            mnuCISector.Enabled = True
            mnuIndex.Enabled = True
            mnuBooksWorkbookColumns.Enabled = True
            mnuBooksWorkbookRows.Enabled = True
            mnuDzlSpeichern.Enabled = True
            mnuProjectInfo.Enabled = True
            mnuDzlBearbeiten.Enabled = True


            'Button #2
            mnuCiStandard.Enabled = True
            mnuFaktor.Enabled = True
            mnuTransponieren.Enabled = True


            'Analyse
            mnuCiStatAtt.Enabled = True
            mnuSystemGrid.Enabled = True
            mnuProfilAnaP.Enabled = True
            mnuDesPower.Enabled = True
            mnuCiEinzel.Enabled = True
            mnuKonsStat.Enabled = True
            mnuEinflAna.Enabled = True

            mnuPresentation.Enabled = True
        End If
        Exit Sub

Err_Handler_ClL:
        MsgBox(Ladefehler, vbOKOnly + vbExclamation)

    End Sub

    Sub mnuDZLLaden_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' This load is handed to frmJaNein (JaNein% = 6) when either DzlMod or CimMod is set, not
        ' only CimMod.
        If DzlMod Or CimMod Then
            JaNein% = 6
            Call frmJaNein.Show()
        Else
            DzlLadenPro()
        End If
    End Sub

    ''' <summary>
    ''' Loads a file with DzlLaden. When DZLOpen results, it enables the descriptor-level items and
    ''' mnuZufall but disables the analysis items. Those are enabled later, for example by
    ''' mnuZufall_Click, Import_Post or a CIM or SCW load.
    ''' </summary>
    Sub DzlLadenPro()
        Dim Temp As Integer

        On Error GoTo Err_Handler_Cl


        dlgFileOpen.Filter = DZLFilter
        dlgFileOpen.FilterIndex = 1
        dlgFileOpen.Title = DZLTitelL
        ' Cancelling leaves the menus and EnsFilePath unchanged.
        If dlgFileOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        DzlLaden(dlgFileOpen.FileName)
        If DZLOpen Then
            If EnsZahl > 0 Then ReDim CIE(1, 1, 1, 1, 1)
            EnsZahl = 0
            mnuSlmLaden.Enabled = True
            mnuImport.Enabled = True
            mnuDzlSpeichern.Enabled = True
            mnuProjectInfo.Enabled = True
            mnuExport.Enabled = True
            mnuDzlBearbeiten.Enabled = True
            mnuCiBearbeiten.Enabled = True
            mnuCISector.Enabled = True
            mnuIndex.Enabled = True
            mnuBooksWorkbookColumns.Enabled = True
            mnuBooksWorkbookRows.Enabled = True
            'Button #2
            mnuZufall.Enabled = True
            mnuFaktor.Enabled = False
            mnuCiStandard.Enabled = False
            mnuCiEnsMit.Enabled = False
            mnuCIEnsDis.Enabled = False
            mnuZusBest.Enabled = False
            'Analyse
            mnuCiStatAtt.Enabled = False
            mnuSystemGrid.Enabled = False
            mnuProfilAnaP.Enabled = False
            mnuDesPower.Enabled = False
            mnuCiEinzel.Enabled = False
            mnuKonsStat.Enabled = False
            mnuPresentation.Enabled = False
        End If
        ' EnsFilePath becomes the folder of the chosen file, up to its last "\" or "/".
        Temp% = dlgFileOpen.FileName.LastIndexOfAny({"\"c, "/"c})
        ' This runs whether or not DZLOpen became True. For C:\data\proj.dzl, LastIndexOfAny
        ' returns 7 and EnsFilePath becomes C:\data. A name with no separator makes it return -1,
        ' Substring then raises an error, and the handler shows Ladefehler.
        EnsFilePath = dlgFileOpen.FileName.Substring(0, Temp%)
        Exit Sub

Err_Handler_Cl:
        MsgBox(Ladefehler, vbOKOnly + vbExclamation)

    End Sub

    Private Sub mnuEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnde.Click
        ' Closing through the menu does not close directly: it shows frmJaNein with JaNein% = 1,
        ' the same code frmMain_FormClosing uses.
        JaNein% = 1
        frmJaNein.Show()
    End Sub

    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        '        querdatei - 1.0.4999.33535
        If Sprache% > 0 Then
                JaNein% = 1
                Call frmJaNein.Show()
                e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Start-up order: disable every data-dependent menu item, set defaults in shared globals, run
    ''' Macro so that settings from the ini or macro file override those defaults, honour /exit,
    ''' then show the start screen for Hello% seconds. If Macro ran before the defaults, the
    ''' defaults would overwrite macro settings such as strt, fnsz or wght.
    ''' </summary>
    Private Sub frmMain_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim Pause As Single
        Dim Spalte As Integer
        Dim Zeile As Integer

        mnuSlmLaden.Enabled = False
        mnuDzlSpeichern.Enabled = False
        mnuProjectInfo.Enabled = False
        mnuExport.Enabled = False
        mnuImport.Enabled = False
        mnuCiBearbeiten.Enabled = False
        mnuCISector.Enabled = False
        mnuIndex.Enabled = False
        mnuBooksWorkbookColumns.Enabled = False
        mnuBooksWorkbookRows.Enabled = False
        'Button #2
        mnuCiStandard.Enabled = False
        mnuFaktor.Enabled = False
        mnuTransponieren.Enabled = False
        mnuCiEnsMit.Enabled = False
        mnuCIEnsDis.Enabled = False
        mnuZufall.Enabled = False
        mnuZusBest.Enabled = False
        'Analyse
        mnuCiStatAtt.Enabled = False
        mnuSystemGrid.Enabled = False
        mnuProfilAnaP.Enabled = False
        mnuDesPower.Enabled = False
        mnuCiEinzel.Enabled = False
        mnuKonsStat.Enabled = False
        mnuEinflAna.Enabled = False
        mnuPresentation.Enabled = False
        mnuKommentareZeigen.Enabled = False
        mnuConSelMan.Enabled = False
        mnuDesPower.Enabled = False
        mnuArchetypes.Enabled = False

        ' A macro can override these defaults: SGrad% (fnsz), Hello% (strt), the OptAus flags
        ' (outf), OptWeight% (wght), the OptSort flags (sort) and Imax% (icmx).
        SGrad% = 9
        Hello% = 3
        LimitZusZahl% = 9
        OptAus1 = False
        OptAus3 = True
        OptWeight% = 1
        CycleFlag = False
        EssayFlag = False
        OptSort1 = True
        OptSort2 = False
        OptSort3 = False
        OptSort4 = False
        OptSort5 = False
        OptSort6 = False
        OptSort7 = False
        OptLeerspalte = False
        OptLeersektor = False
        OptTabMerge = True
        OptDesTyp1 = True
        OptDesTyp2 = False
        OptDesTyp3 = False
        EnsZahl% = 0
        GraphType% = 0
        Imax% = 0
        KonFlag = False
        ForceFlag = True
        OptSuk% = 1
        CIMFlag = False
        ProtFlag = False
        CimMod = False
        DzlMod = False
        FlagIndex = False
        ' SystemPfad$ keeps the current directory as it is when the form is first shown.
        SystemPfad$ = CurDir()
        CimOpen = False
        Solver = True
        WahlFlag = False
        FilterFlag = False
        ' N_MonteCarlo& is a Long; the run1 to run4 macro keywords replace it with their argument.
        N_MonteCarlo& = 10000

        ' Setting opt4 through the default instance of frmOptAus creates that form if it does not
        ' exist yet.
        frmOptAus.opt4.Checked = True
        NumberFlag% = 0
        ' EnsFilePath$ stays "\" until a DZL or SCW load sets it to the folder of the chosen file.
        EnsFilePath$ = "\"
        MyScenNr% = 0
        Imax% = 0
        SelectManag = False
        OptExpBalRow = False
        mnuPresentation.Visible = True
        FilterContext% = 1
        FactorType% = 0
        EditMacro = False
        MacroFlag = False
        optSmartSelection = True

        '     ermittele aktuelle bildschirmauflösung
        Dpi = Me.CreateGraphics().DpiX

        ' Fills ZusColor with the string "FFFFFF" for indices 1 to 199 by 1 to 9; index 0 in
        ' either dimension is not touched.
        For Spalte% = 1 To 199
            For Zeile% = 1 To 9
                ZusColor(Spalte%, Zeile%) = "FFFFFF"
            Next
        Next

        ' Macro may load files, run analyses and set Sprache%. It returns only after a language
        ' has been chosen.
        Call Macro()

        ' With /exit on the command line, End stops the program right after the macro, before the
        ' start screen is shown.
        If ExitCom Then
            End
        End If

        ' Waits Hello% seconds while pumping messages so the start form paints and stays
        ' responsive. DateAndTime.Timer counts seconds since midnight. If it wraps past midnight
        ' it drops below 1, and Pause! is set to 0 so the loop ends instead of waiting almost a
        ' day. Example: Hello% = 3 at Timer 1000.5 waits until 1003.5.
        If Hello% > 0 Then
            frmStart.Show()
            Pause! = DateAndTime.Timer + Hello%
            Do While Pause! > DateAndTime.Timer
                Application.DoEvents()
                If DateAndTime.Timer < 1 Then Pause! = 0
            Loop
            frmStart.Close()
        End If
        mnuEinflAna.Visible = False
    End Sub

    ''' <summary>
    ''' Reads a macro file and carries out each recognised keyword in file order; unknown keywords
    ''' are ignored. The first four characters of each entry are the keyword and the text from index
    ''' 5 on is its argument. Later entries see the state set by earlier ones, so scwl must come
    ''' before forc, run*, sort and sel*, which test CIMFlag or SznZahl%. Example: "wght 2" followed
    ''' by "run0" sets OptWeight% to 3 and then runs StatAttraktoren.
    ''' </summary>
    Public Sub Macro()
        Dim Ka As Integer
        Dim Ze As Integer
        Dim Sp As Integer
        Dim DesNr As Integer
        Dim DateiNr As Integer 'File
        Dim sZeile As String
        Dim sOption As String
        Dim MyOption As String
        Dim MyAppDataPath As String
        Dim MyProgrammFilesxPath As String

        MyAppDataPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
        MyProgrammFilesxPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFilesX86)

        sZeile = ""
        sOption = ""
        ' MacroFlag is True for the whole run and is cleared only at the very end, after the
        ' language has been settled.
        MacroFlag = True
        'querdatei - 1.0.4999.33535
        If KillCom Then
            GoTo Err_Handler_Macro
        End If
        ' Sprache% is cleared before reading. If the file has no matching lang entry or cannot be
        ' opened, the cleanup code then opens frmSprachwahl and waits for a choice.
        Sprache% = 0
        ' From here on, any runtime error jumps to Err_Handler_Macro. That includes a missing
        ' file, an entry shorter than four characters, or a forc argument that is not two numbers.
        ' The remaining entries are skipped, but cleanup still runs.
        On Error GoTo Err_Handler_Macro
        DateiNr% = FreeFile()
        If MacroPath = "" Then
            FileOpen(DateiNr%, MyAppDataPath + "\ScW\ScenarioWizard.ini", OpenMode.Input)
        Else
            FileOpen(DateiNr%, MacroPath, OpenMode.Input)
        End If
            Do
                ' Input reads one field delimited by a comma or a line end. A line that contains a
                ' comma is therefore split into several fields, each handled as its own entry.
                Input(DateiNr%, sZeile)
                ' Character 4 is skipped as a separator. Example: "fnsz 12" gives MyOption "fnsz"
                ' and sOption "12".
                MyOption = sZeile.Substring(0, 4)
                If sZeile.Length > 4 Then
                    sOption = sZeile.Substring(5)
                End If
                If MyOption = "strt" Then 'Wait time sec, the start page is displayed
                    ' Val returns 0 for text that is not numeric, so a bad strt value turns the
                    ' start screen off.
                    Hello% = Val(sOption)
                End If
                If MyOption = "lang" Then
                    ' Any value other than de, en or es leaves Sprache% as it was. If no lang
                    ' entry matched, the language dialog still appears at the end.
                    Select Case sOption
                        Case "de" 'Sprache(n)
                            Sprache% = 1
                            Call Sprache_Deutsch()
                        Case "en"
                            Sprache% = 2
                            Call Sprache_Englisch()
                        Case "es"
                            Sprache% = 3
                            Call Sprache_Spanisch()
                    End Select
                End If
                If MyOption = "fnsz" Then '12 set Font size
                    ' CInt rounds Val's Double with banker's rounding: "2.5" gives 2 and "3.5"
                    ' gives 4. The same holds for icmx, sort, sel1 and sel2.
                    SGrad% = CInt(Val(sOption))
                End If
                'Options Einstellungen:
                If MyOption = "outf" Then 'Output file format
                    ' Exactly one output flag ends up True. "1" and "2" pick OptAus1 or OptAus2;
                    ' any other value, an empty one included, picks OptAus3.
                    OptAus1 = False
                    OptAus2 = False
                    OptAus3 = False
                    If sOption = "1" Then OptAus1 = True
                    If sOption = "2" Then OptAus2 = True
                    If Not sOption = "1" And Not sOption = "2" Then OptAus3 = True
                End If
                If MyOption = "scwl" Then '20 load SCW-file
                    ' Loading a scenario file clears the forced states (ZWahl% = 0 for every
                    ' descriptor) when CIMFlag is True. It then sets the menus as ScwLadenPro
                    ' does: the DZLOpen block first, then the CIMFlag block. Where both are True,
                    ' the CIMFlag block decides items such as mnuZusBest, mnuFaktor and the
                    ' analysis entries.
                    Call ScwLaden(sOption)
                    If CIMFlag Then
                        For DesNr% = 1 To DesZahl%
                            ZWahl%(DesNr%) = 0
                        Next DesNr%
                    End If
                    'Button #1
                    If DZLOpen Then
                        If EnsZahl > 0 Then ReDim CIE(1, 1, 1, 1, 1)
                        EnsZahl = 0
                        mnuSlmLaden.Enabled = True
                        mnuImport.Enabled = True
                        mnuDzlSpeichern.Enabled = True
                        mnuProjectInfo.Enabled = True
                        mnuExport.Enabled = True
                        mnuDzlBearbeiten.Enabled = True
                        mnuDzlList.Enabled = True
                        mnuCiBearbeiten.Enabled = True
                        mnuCISector.Enabled = True
                        mnuIndex.Enabled = True
                        mnuBooksWorkbookColumns.Enabled = True
                        mnuBooksWorkbookRows.Enabled = True
                        'Button #2
                        mnuZufall.Enabled = True
                        mnuFaktor.Enabled = False
                        mnuCiStandard.Enabled = False
                        mnuCiEnsMit.Enabled = False
                        mnuCIEnsDis.Enabled = False
                        mnuZusBest.Enabled = False
                        'Analyse
                        mnuCiStatAtt.Enabled = False
                        mnuSystemGrid.Enabled = False
                        mnuProfilAnaP.Enabled = False
                        mnuDesPower.Enabled = False
                        mnuCiEinzel.Enabled = False
                        mnuKonsStat.Enabled = False
                        mnuPresentation.Enabled = False
                    End If
                    If CIMFlag = True Then
                        If EnsZahl > 0 Then ReDim CIE(1, 1, 1, 1, 1)
                        EnsZahl = 0
                        mnuCiEnsMit.Enabled = False
                        mnuCIEnsDis.Enabled = False

                        mnuZusBest.Enabled = True
                        mnuCiBearbeiten.Enabled = True
                        mnuCISector.Enabled = True
                        mnuIndex.Enabled = True
                        mnuBooksWorkbookColumns.Enabled = True
                        mnuBooksWorkbookRows.Enabled = True
                        mnuDzlSpeichern.Enabled = True
                        mnuProjectInfo.Enabled = True
                        mnuDzlBearbeiten.Enabled = True
                        'Button #2
                        mnuCiStandard.Enabled = True
                        mnuFaktor.Enabled = True
                        mnuTransponieren.Enabled = True
                        'Analyse
                        mnuCiStatAtt.Enabled = True
                        mnuSystemGrid.Enabled = True
                        mnuProfilAnaP.Enabled = True
                        mnuDesPower.Enabled = True
                        mnuCiEinzel.Enabled = True
                        mnuKonsStat.Enabled = True
                        mnuEinflAna.Enabled = True
                        'Analyse Ende
                        mnuPresentation.Enabled = True

                    End If
                End If
                If MyOption = "icmx" Then 'Cross impact
                    Imax% = CInt(Val(sOption))
                End If
                If MyOption = "wght" Then 'Weighting (1000 iterations)
                    ' The argument is offset by one: "wght 0" gives OptWeight% 1 and "wght 2"
                    ' gives 3. The value 3 makes run0 and mnuCiStatAtt_Click use StatAttraktoren
                    ' and makes mnuProfilAna_Quan_Click use ProfilAna_mG. With OptWeight% 1,
                    ' OptSort3 falls back to OptSort1, the same rule the sort keyword applies.
                    OptWeight% = CInt(1 + Val(sOption))
                    If OptWeight% = 1 And OptSort3 Then OptSort3 = False : OptSort1 = True
                End If
                If MyOption = "forc" Then 'Force
                    ' The argument is two space-separated integers, descriptor then state: "forc 3
                    ' 2" sets ZWahl%(3) = 2. The pair is applied only for 1 ≤ DesNr% ≤ DesZahl%
                    ' and 0 ≤ Sp% ≤ ZusZahl%(DesNr%). ForceFlag is set whenever CIMFlag is True,
                    ' even if the pair is out of range. Forced states last until the end of the
                    ' macro, where ZWahl% is cleared again.
                    Dim Splits() As String = Split(sOption, " ")
                    DesNr% = CInt(Splits(0))
                    Sp% = CInt(Splits(1))
                    If CIMFlag = True Then
                        If DesNr% > 0 AndAlso DesNr% <= DesZahl% AndAlso Sp% >= 0 AndAlso Sp% <= ZusZahl%(DesNr%) Then ZWahl%(DesNr%) = Sp%
                        ForceFlag = True
                    End If
                End If
                ' run0 closes an open result window first and then solves with Solver True.
                ' OptWeight% 3 selects StatAttraktoren; any other value selects Warp(1). Every
                ' run* keyword is ignored unless CIMFlag is True.
                If MyOption = "run0" And CIMFlag Then
                    If frmSAusgabe.Visible Then
                        frmSAusgabe.Close()
                    End If
                    Solver = True
                    If OptWeight% = 3 Then
                        StatAttraktoren()
                    Else
                        Warp(1)
                    End If
                End If

                ' run1 to run3 differ only in OptSuk% (1, 2 or 3). They switch Solver off and
                ' store the argument in N_MonteCarlo&, so "run2 5000" sets it to 5000 with OptSuk%
                ' 2. A value of 0 or a non-numeric argument stores 0 and skips StatAttraktoren,
                ' yet Solver and OptSuk% are still changed.
                If MyOption = "run1" And CIMFlag Then
                    If frmSAusgabe.Visible Then
                        frmSAusgabe.Close()
                    End If
                    Solver = False
                    OptSuk% = 1
                    N_MonteCarlo& = CLng(Val(sOption))
                    'Sprung
                    If N_MonteCarlo& > 0 Then
                        StatAttraktoren()
                    End If
                End If
                If MyOption = "run2" And CIMFlag Then
                    If frmSAusgabe.Visible Then
                        frmSAusgabe.Close()
                    End If
                    Solver = False
                    OptSuk% = 2
                    N_MonteCarlo& = CLng(Val(sOption))
                    'Sprung
                    If N_MonteCarlo& > 0 Then
                        StatAttraktoren()
                    End If
                End If
                If MyOption = "run3" And CIMFlag Then
                    If frmSAusgabe.Visible Then
                        frmSAusgabe.Close()
                    End If
                    Solver = False
                    OptSuk% = 3
                    N_MonteCarlo& = CLng(Val(sOption))
                    'Sprung
                    If N_MonteCarlo& > 0 Then
                        StatAttraktoren()
                    End If
                End If
                'querdatei - 1.0.4999.33535
                If MyOption = "run4" And CIMFlag Then
                    Solver = False
                    OptSuk% = 4
                    N_MonteCarlo& = CLng(Val(sOption))
                    'Sprung
                    If N_MonteCarlo& > 0 Then
                        StatAttraktoren()
                    End If
                End If

                If MyOption = "sort" Then 'Sort
                    ' Maps the argument to one sort flag. 0 gives OptSort1, 1 OptSort2, 2 OptSort3
                    ' (only when OptWeight% > 1), 3 OptSort7 (only when FlagIndex), 4 OptSort6, 5
                    ' OptSort4 and 6 OptSort5. Cases 2 and 3 otherwise fall back to OptSort1. Any
                    ' other number leaves all seven flags False.
                    Ka% = CInt(Val(sOption))
                    OptSort1 = False
                    OptSort2 = False
                    OptSort3 = False
                    OptSort4 = False
                    OptSort5 = False
                    OptSort6 = False
                    OptSort7 = False
                    Select Case Ka%
                        Case 0
                            OptSort1 = True
                        Case 1
                            OptSort2 = True
                        Case 2
                            If OptWeight% > 1 Then OptSort3 = True Else OptSort1 = True
                        Case 3
                            If FlagIndex Then OptSort7 = True Else OptSort1 = True
                        Case 4
                            OptSort6 = True
                        Case 5
                            OptSort4 = True
                        Case 6
                            OptSort5 = True
                    End Select
                    ' Sorting and the log update happen only with at least two scenarios. DoEvents
                    ' processes pending window messages between the two calls.
                    If SznZahl% > 1 Then Sort() : Application.DoEvents() : WriteProtokoll("")
                End If
                If MyOption = "sel0" Then 'SelMan
                    ' sel0 clears every selection-manager option. With more than two scenarios it
                    ' closes and reopens frmSAusgabe, then runs SelectionManager_smart or
                    ' SelectionManager depending on optSmartSelection.
                    optSelManDiv = False
                    optSelManNum = False
                    optSelManRes = False
                    SelectManag = False
                    If SznZahl% > 2 Then
                        Call frmSAusgabe.Close()
                        Call frmSAusgabe.Show()
                        If optSmartSelection Then
                            SelectionManager_smart()
                        Else 'geht zusätzlich
                            Call SelectionManager()
                        End If
                    End If
                End If
                ' sel1 and sel2 store their argument in SelManDiv% or SelManNum%. For the duration
                ' of the call they switch on only their own option plus SelectManag, and switch
                ' both off afterwards, so later keywords and menu actions start with these options
                ' cleared. Both are ignored with two scenarios or fewer.
                If MyOption = "sel1" And SznZahl% > 2 Then 'SelMan Div
                    Call frmSAusgabe.Close()
                    SelManDiv% = CInt(Val(sOption))
                    optSelManDiv = True
                    optSelManNum = False
                    optSelManRes = False
                    SelectManag = True
                    Call frmSAusgabe.Show()
                    If optSmartSelection Then
                        SelectionManager_smart()
                    Else 'geht zusätzlich
                        SelectionManager()
                    End If
                    SelectManag = False
                    optSelManDiv = False
                End If
                If MyOption = "sel2" And SznZahl% > 2 Then 'SelMan Null
                    Call frmSAusgabe.Close()
                    SelManNum% = CInt(Val(sOption))
                    optSelManDiv = False
                    optSelManNum = True
                    optSelManRes = False
                    SelectManag = True
                    Call frmSAusgabe.Show()
                    If optSmartSelection Then
                        SelectionManager_smart()
                    Else 'geht zusätzlich
                        SelectionManager()
                    End If
                    SelectManag = False
                    optSelManNum = False
                End If
                ' sel3 works like sel1 and sel2 using optSelManRes, and it takes no argument.
                If MyOption = "sel3" And SznZahl% > 2 Then 'SelMan Rest
                    Call frmSAusgabe.Close()
                    optSelManDiv = False
                    optSelManNum = False
                    optSelManRes = True
                    SelectManag = True
                    Call frmSAusgabe.Show()
                    If optSmartSelection Then
                        SelectionManager_smart()
                    Else
                        SelectionManager()
                    End If
                    SelectManag = False
                    optSelManRes = False
                End If
                ' slsv saves to the file named by its argument, and only when at least one
                ' scenario exists.
                If MyOption = "slsv" And SznZahl% > 0 Then 'Save samples, mixed samples
                    Call SLMSpeichern(sOption)
                End If
            Loop Until EOF(DateiNr%)
Err_Handler_Macro:
        ' Reached after the last entry, after any error and after /kill. Forced states are undone,
        ' a language is obtained if still missing, and the chosen language is applied once more.
        If CIMFlag Then
            For DesNr% = 1 To DesZahl%
                ZWahl%(DesNr%) = 0
            Next DesNr%
        End If
        'querdatei - 1.0.4999.33535
        If Sprache% = 0 Then
            Call frmSprachwahl.Show()
            ' Busy-waits with DoEvents until Sprache% becomes nonzero. The loop has no other exit,
            ' so the macro does not return before a language is picked.
            Do While Sprache% = 0
                Application.DoEvents()
            Loop
        End If
        Select Case Sprache%
            Case 1
                Call Sprache_Deutsch()
            Case 2
                Call Sprache_Englisch()
            Case 3
                Call Sprache_Spanisch()
        End Select

        ' FileClose runs on every path that reaches the label, errors after opening the file
        ' included.
        Call FileClose(DateiNr%)
        MacroFlag = False
    End Sub

    Private Sub mnuDzlSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDzlSpeichern.Click, ToolStripButton3.Click
        ' Also handles ToolStripButton3; the Enabled check stops the toolbar button from saving
        ' while the menu item is disabled. Errors in the dialog or in SCWSpeichern show
        ' Speicherfehler.
        If mnuDzlSpeichern.Enabled = False Then Exit Sub
        On Error GoTo Err_Handler_DS
        dlgFileSave.FileName = ""
        dlgFileSave.Filter = SCWFilter
        dlgFileSave.FilterIndex = 1
        dlgFileSave.Title = SCWTitelS
        dlgFileSave.ShowDialog()
        SCWSpeichern(dlgFileSave.FileName)
        Exit Sub
Err_Handler_DS:
        MsgBox(Speicherfehler, vbOKOnly + vbExclamation)
        Exit Sub
    End Sub

    Private Sub mnuCimSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Saves through CIMSpeichern with the CIM filter and title; errors show Speicherfehler.
        On Error GoTo Err_Handler_CmSp
        dlgFileSave.FileName = ""
        dlgFileSave.Filter = CIMFilter
        dlgFileSave.FilterIndex = 1
        dlgFileSave.Title = CIMTitelS
        dlgFileSave.ShowDialog()
        CIMSpeichern(dlgFileSave.FileName)
        Exit Sub
Err_Handler_CmSp:
        MsgBox(Speicherfehler, vbOKOnly + vbExclamation)
        Exit Sub
    End Sub


    Private Sub mnuCiStatAtt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCiStatAtt.Click

        ' Picks one analysis. With an ensemble loaded, frmOptEnsLoe opens; with CycleFlag set,
        ' Attraktor runs. Otherwise OptWeight% 3 or Solver False leads to StatAttraktoren, and the
        ' remaining case runs StatAttraktoren_oS when KonFlag is set, else Warp(1). Errors end in
        ' the empty handler with no message.
        On Error GoTo Err_Handler_CsAt

        If EnsZahl > 0 Then
            frmOptEnsLoe.Show()
        ElseIf CycleFlag Then
            Attraktor()
        Else
            If OptWeight% = 3 Or Solver = False Or CycleFlag Then
                Dim ProdZusZahl As Integer
                Dim I As Integer
                Dim Wert As Integer
                ' Multiplies the state counts of the descriptors but stops once the product passes
                ' 100000000. Example: nine descriptors with 9 states reach 43046721 after eight
                ' factors and 387420489 after nine. With Solver True the user is then asked
                ' through X_frmOptAus_Gewicht_d before StatAttraktoren runs; with Solver False it
                ' runs without asking.
                ProdZusZahl% = 1
                I = 1
                Do Until I > DesZahl% Or ProdZusZahl% > 100000000
                    ProdZusZahl% = ProdZusZahl% * ZusZahl%(I)
                    I = I + 1
                Loop
                If ProdZusZahl% > 100000000 And Solver Then
                    Wert = MsgBox(X_frmOptAus_Gewicht_d, vbYesNo)
                    If Wert = vbYes Then
                        StatAttraktoren()
                    End If
                Else
                    StatAttraktoren()
                End If
            Else
                If KonFlag Then
                    StatAttraktoren_oS()
                Else
                    Warp(1)
                End If
            End If
        End If
        Exit Sub
Err_Handler_CsAt:
    End Sub

    Private Sub mnuSchrift_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSchrift.Click
        frmFont.Show()
    End Sub

    Private Sub mnuCiBearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCiBearbeiten.Click
        ' ModSave keeps the CimMod value from before editing, and EditKontext is set to 1. The
        ' grid comes from GenCI(True) when OptDesTyp1 is set and from GenCI_Bin otherwise. With
        ' NumberFlag% 2 the grid is read-only and cmdAuf, cmdAb and cmdEnde are disabled, though
        ' still visible.
        ModSave = CimMod
        EditKontext = 1
        If OptDesTyp1 Then
            GenCI(True)
        Else
            GenCI_Bin()
        End If
        frmEdit.Show()
        frmEdit.cmdAuf.Visible = True
        frmEdit.cmdAb.Visible = True
        frmEdit.cmdEnde.Visible = True
        frmEdit.cmdDruck.Visible = True
        If NumberFlag% = 2 Then
            frmEdit.grdEdit.ReadOnly = True
            frmEdit.cmdAuf.Enabled = False
            frmEdit.cmdAb.Enabled = False
            frmEdit.cmdEnde.Enabled = False
        End If
        CimOpen = True
    End Sub

    Private Sub mnuExport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExport.Click
        ' Exports to the HTML file chosen in the save dialog; errors show Speicherfehler.
        On Error GoTo Err_Handler_EX
        dlgFileSave.FileName = ""
        dlgFileSave.Filter = "*.html|*.html"
        dlgFileSave.FilterIndex = 1
        dlgFileSave.Title = "html Export"
        dlgFileSave.ShowDialog()
        Export(dlgFileSave.FileName)
        Exit Sub
Err_Handler_EX:
        MsgBox(Speicherfehler, vbOKOnly + vbExclamation)
        Exit Sub
    End Sub

    Private Sub mnuOptAus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOptAus.Click
        frmOptAus.Show()
    End Sub

    Private Sub mnuCiEinzel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCiEinzel.Click
        ' frmSchritt is hidden while GenSchritt runs and shown again afterwards.
        frmSchritt.Visible = False
        GenSchritt()
        '    Menus werden in anderen Sub gesteuert
        frmSchritt.Show()
        frmSchritt.Visible = True
    End Sub

    Private Sub ToolStripButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If mnuDatei.Enabled = True And mnuDzlSpeichern.Enabled = True Then
            mnuDzlSpeichern_Click(sender, e)
        End If
    End Sub
    Private Sub ToolStripButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ToolStripButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton5.Click
        ' Toolbar buttons 5, 6, 8, 9 and 10 act only when both the parent menu and the target item
        ' are enabled, so disabling a menu item also silences its button.
        If mnuBearbeiten.Enabled = True And mnuCiBearbeiten.Enabled = True Then
            mnuCiBearbeiten_Click(sender, e)
        End If
    End Sub

    Private Sub ToolStripButton6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton6.Click
        If Me.mnuAuswertung.Enabled = True And Me.mnuCiStatAtt.Enabled = True Then
            mnuCiStatAtt_Click(sender, e)
        End If
    End Sub

    Private Sub ToolStripButton8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton8.Click
        If Me.mnuAuswertung.Enabled = True And Me.mnuCiEinzel.Enabled = True Then
            mnuCiEinzel_Click(sender, e)
        End If
    End Sub

    Private Sub ToolStripButton9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton9.Click
        If Me.mnuOptionen.Enabled = True And Me.mnuOptAus.Enabled = True Then
            mnuOptAus_Click(sender, e)
        End If
    End Sub

    Private Sub ToolStripButton10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton10.Click
        If Me.mnuOptionen.Enabled = True And Me.mnuSchrift.Enabled = True Then
            mnuSchrift_Click(sender, e)
        End If
    End Sub


    Private Sub mnuUeber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUeber.Click
        frmInfo.Show()
    End Sub

    Private Sub mnuSlmLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSlmLaden.Click
        ' Closes frmZusbest if it is open, then loads a sample file with SLMLaden; errors show
        ' Ladefehler.
        On Error GoTo Err_Handler_SlLa
        dlgFileOpen.FileName = ""
        dlgFileOpen.Filter = SLMFilter
        dlgFileOpen.FilterIndex = 1
        dlgFileOpen.Title = SLMTitel
        dlgFileOpen.ShowDialog()
        If frmZusbest.Visible Then frmZusbest.Close()
        SLMLaden(dlgFileOpen.FileName)
        Exit Sub
Err_Handler_SlLa:
        MsgBox(Ladefehler, vbOKOnly + vbExclamation)
        Exit Sub
    End Sub

    Private Sub mnuKonsStat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKonsStat.Click
        KonsStat()
    End Sub

    ''' <summary>
    ''' Also handles ToolStripButton4. Opening the descriptor editor enables mnuZusBest as well.
    ''' </summary>
    Private Sub mnuDzlBearbeiten_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDzlBearbeiten.Click, ToolStripButton4.Click

        mnuZusBest.Enabled = True
        frmDzlEdit.Show()
    End Sub

    Private Sub mnuCiStandard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCiStandard.Click
    End Sub

    Private Sub mnuFaktor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuFaktor.Click

        ' Places frmFaktor relative to the main form's size, not its screen position: with
        ' Me.Width 1024 and Me.Height 768, Left is 357 and Top is 284. FactorType 1 is set here;
        ' mnuZufall_Click sets 2.
        frmFaktor.Width = 312
        frmFaktor.Height = 205
        frmFaktor.Left = (Me.Width - 310) / 2
        frmFaktor.Top = (Me.Height - 200) / 2
        FactorType = 1
        frmFaktor.Show()

    End Sub

    Private Sub mnuTransponieren_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuTransponieren.Click
        Transponieren()
    End Sub

    Private Sub mnuZufall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZufall.Click
        ' With CIMFlag or FlagIndex set, the action goes to frmJaNein with JaNein% 14. Otherwise
        ' the analysis items are enabled before frmFaktor opens with FactorType 2.
        If CIMFlag Or FlagIndex Then
            JaNein% = 14
            Call frmJaNein.Show()
            Exit Sub
        Else
            mnuZusBest.Enabled = True
            mnuDzlBearbeiten.Enabled = True
            'Button #2
            mnuCiStandard.Enabled = True
            mnuFaktor.Enabled = True
            mnuTransponieren.Enabled = True
            'Analyse
            mnuCiStatAtt.Enabled = True
            mnuSystemGrid.Enabled = True
            mnuProfilAnaP.Enabled = True
            mnuDesPower.Enabled = True
            mnuCiEinzel.Enabled = True
            mnuKonsStat.Enabled = True
            mnuPresentation.Enabled = True
            frmFaktor.Width = 312
            frmFaktor.Height = 205
            frmFaktor.Left = (Me.Width - 310) / 2
            frmFaktor.Top = (Me.Height - 200) / 2
            FactorType = 2
            frmFaktor.Show()
        End If
        Exit Sub
    End Sub
    Private Sub mnuZusBest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuZusBest.Click
        ' Closing first and then showing loads the form anew instead of just bringing an open
        ' instance forward.
        If frmZusbest.Visible Then frmZusbest.Close()
        frmZusbest.Show()
    End Sub
    Private Sub mnuEnsembleLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnsembleLaden.Click
        ' While CimMod or DzlMod is set, loading an ensemble goes through frmJaNein with JaNein%
        ' 9.
        If CimMod Or DzlMod Then
            JaNein% = 9
            Call frmJaNein.Show()
        Else
            frmEnsLad.Show()
        End If
    End Sub

    Private Sub mnuCiEnsMit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCiEnsMit.Click
        ' After CIEnsMit, editing, analysis and mnuZufall are enabled and the two ensemble items
        ' are disabled. mnuFaktor and mnuTransponieren are not touched here.
        Call CIEnsMit()
        mnuDzlSpeichern.Enabled = True
        mnuProjectInfo.Enabled = True
        mnuExport.Enabled = True
        mnuCiBearbeiten.Enabled = True
        mnuCISector.Enabled = True
        mnuIndex.Enabled = True

        'Button #2
        mnuCiStandard.Enabled = True
        'Analyse
        mnuCiStatAtt.Enabled = True
        mnuSystemGrid.Enabled = True
        mnuProfilAnaP.Enabled = True
        mnuDesPower.Enabled = True
        mnuCiEinzel.Enabled = True
        mnuKonsStat.Enabled = True
        mnuEinflAna.Enabled = True

        mnuPresentation.Enabled = True
        mnuDzlBearbeiten.Enabled = True
        mnuCiEnsMit.Enabled = False
        mnuCIEnsDis.Enabled = False
        mnuZufall.Enabled = True
    End Sub

    Private Sub mnuCiEnsLös_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        frmOptEnsLoe.Show()
    End Sub

    Private Sub mnuDesTyp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDesTyp.Click
        frmMuster.Show()
    End Sub

    Private Sub mnuHilfe_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuHilfe.Click
        System.Windows.Forms.Help.ShowHelp(Me, X_Hilfe)
    End Sub

    Private Sub mnuEinflAnaZusM_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEinflAnaZusM.Click
        ' Both items use Einflussanalyse_Zus and differ only by its argument: -1 here, 1 in
        ' mnuEinflAnaZusP_Click.
        Einflussanalyse_Zus(-1)
    End Sub
    Private Sub mnuEinflAnaDes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEinflAnaDes.Click
        Einflussanalyse_Des()
    End Sub
    Private Sub mnuEinflAnaZusP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEinflAnaZusP.Click
        Einflussanalyse_Zus(1)
    End Sub

    Private Sub mnuImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuImport.Click
        ' While CimMod is set, the import goes through frmJaNein with JaNein% 7; otherwise
        ' Import_Post runs.
        If CimMod Then
            JaNein% = 7
            Call frmJaNein.Show()
        Else
            Import_Post()
        End If
    End Sub

    ''' <summary>
    ''' Imports the file chosen in the dialog (CSV filter first) through Import. It sets EnsZahl to
    ''' 0 and enables the full set of edit and analysis items, with the ensemble items and mnuZufall
    ''' disabled. Errors show Ladefehler.
    ''' </summary>
    Sub Import_Post()
        On Error GoTo Err_Handler_Imp

        dlgFileOpen.FileName = ""
        dlgFileOpen.Filter = "(*.csv)|*.csv|(*.*)|*.*"
        dlgFileOpen.FilterIndex = 1
        dlgFileOpen.ShowDialog()
        Import(dlgFileOpen.FileName)
        EnsZahl = 0
        mnuSlmLaden.Enabled = True
        mnuExport.Enabled = True
        mnuCiBearbeiten.Enabled = True
        mnuCISector.Enabled = True
        mnuIndex.Enabled = True
        mnuBooksWorkbookColumns.Enabled = True
        mnuBooksWorkbookRows.Enabled = True
        mnuCiEnsMit.Enabled = False
        mnuCIEnsDis.Enabled = False
        mnuZufall.Enabled = False
        mnuZusBest.Enabled = True
        mnuDzlSpeichern.Enabled = True
        mnuProjectInfo.Enabled = True
        mnuCiStandard.Enabled = True
        mnuFaktor.Enabled = True
        mnuTransponieren.Enabled = True
        mnuCiStatAtt.Enabled = True
        mnuSystemGrid.Enabled = True
        mnuProfilAnaP.Enabled = True
        mnuDesPower.Enabled = True
        mnuCiEinzel.Enabled = True
        mnuKonsStat.Enabled = True
        mnuEinflAna.Enabled = True
        mnuPresentation.Enabled = True
        Exit Sub
Err_Handler_Imp:
        MsgBox(Ladefehler, vbOKOnly + vbExclamation)
        Exit Sub
    End Sub


    Private Sub GermanToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GermanToolStripMenuItem.Click
        ' Switches the texts to German and shows the start form for three seconds, with the same
        ' midnight guard as frmMain_Shown. The English and Spanish items below do the same with
        ' their own language.
        Call Sprache_Deutsch()
        Dim Pause As Single

        frmStart.Show()
        Pause! = DateAndTime.Timer + 3
        Do While Pause! > DateAndTime.Timer
            Application.DoEvents()
            If DateAndTime.Timer < 1 Then Pause! = 0
        Loop
        frmStart.Close()
    End Sub

    Private Sub EnglishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click
        Call Sprache_Englisch()
        Dim Pause As Single
        frmStart.Show()

        Pause! = DateAndTime.Timer + 3
        Do While Pause! > DateAndTime.Timer
            Application.DoEvents()
            If DateAndTime.Timer < 1 Then Pause! = 0
        Loop
        frmStart.Close()

    End Sub

    Private Sub SpanishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpanishToolStripMenuItem.Click
        Call Sprache_Spanisch()
        Dim Pause As Single
        frmStart.Show()

        Pause! = DateAndTime.Timer + 3
        Do While Pause! > DateAndTime.Timer
            Application.DoEvents()
            If DateAndTime.Timer < 1 Then Pause! = 0
        Loop
        frmStart.Close()
    End Sub

    Private Sub mnuKorrelationen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKorrelationen.Click
        'querdatei - 1.0.4999.33535
        ProfilAnaType = 2
        EditKontext = 2
        If OptWeight > 1 Then
            KorrAna_mG()
        Else
            KorrAna()
        End If
    End Sub
    Private Sub mnuScWLaden_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuScWLaden.Click, ToolStripButton1.Click
        ' Also handles ToolStripButton1, so the button runs without an Enabled check. While DzlMod
        ' or CimMod is set, the load goes through frmJaNein with JaNein% 13. Otherwise frmZusbest,
        ' frmImpDiag and frmConSelMan are closed first.
        If DzlMod Or CimMod Then
            JaNein% = 13
            Call frmJaNein.Show()
        Else
            If frmZusbest.Visible Then frmZusbest.Close()
            If frmImpDiag.Visible Then frmImpDiag.Close()
            If frmConSelMan.Visible Then frmConSelMan.Close()
            ScwLadenPro()
        End If
        Exit Sub
    End Sub

    ''' <summary>
    ''' An empty file name also ends the method, and an open frmSAusgabe is closed before ScwLaden.
    ''' Both menu blocks can run: the DZLOpen block first and the CIMFlag block second. For items
    ''' set in both (mnuZusBest, mnuFaktor, mnuCiStandard and the analysis items), a loaded CIM
    ''' therefore decides.
    ''' </summary>
    Sub ScwLadenPro()
        Dim Temp As Integer

        On Error GoTo Err_Handler_SL

        dlgFileOpen.Filter = SCWFilter
        dlgFileOpen.FilterIndex = 1
        dlgFileOpen.Title = SCWTitelL
        If dlgFileOpen.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        If dlgFileOpen.FileName = "" Then Exit Sub
        If frmSAusgabe.Visible Then frmSAusgabe.Close()
        ScwLaden(dlgFileOpen.FileName)
        'Button #1
        If DZLOpen Then
            If EnsZahl > 0 Then ReDim CIE(1, 1, 1, 1, 1)
            EnsZahl = 0
            mnuSlmLaden.Enabled = True
            mnuImport.Enabled = True
            mnuDzlSpeichern.Enabled = True
            mnuProjectInfo.Enabled = True
            mnuExport.Enabled = True
            mnuDzlBearbeiten.Enabled = True
            mnuDzlList.Enabled = True
            mnuCiBearbeiten.Enabled = True
            mnuCISector.Enabled = True
            mnuIndex.Enabled = True
            mnuBooksWorkbookColumns.Enabled = True
            mnuBooksWorkbookRows.Enabled = True
            'Button #2
            mnuZufall.Enabled = True
            mnuFaktor.Enabled = False
            mnuCiStandard.Enabled = False
            mnuCiEnsMit.Enabled = False
            mnuCIEnsDis.Enabled = False
            mnuZusBest.Enabled = False
            'Analyse
            mnuCiStatAtt.Enabled = False
            mnuSystemGrid.Enabled = False
            mnuProfilAnaP.Enabled = False
            mnuDesPower.Enabled = False
            mnuCiEinzel.Enabled = False
            mnuKonsStat.Enabled = False
            mnuPresentation.Enabled = False
        End If
        If CIMFlag = True Then
            If EnsZahl > 0 Then ReDim CIE(1, 1, 1, 1, 1)
            EnsZahl = 0
            mnuCiEnsMit.Enabled = False
            mnuCIEnsDis.Enabled = False

            mnuZusBest.Enabled = True
            mnuCiBearbeiten.Enabled = True
            mnuCISector.Enabled = True
            mnuIndex.Enabled = True
            mnuBooksWorkbookColumns.Enabled = True
            mnuBooksWorkbookRows.Enabled = True
            mnuDzlSpeichern.Enabled = True
            mnuProjectInfo.Enabled = True
            mnuDzlBearbeiten.Enabled = True
            'Button #2
            mnuCiStandard.Enabled = True
            mnuFaktor.Enabled = True
            mnuTransponieren.Enabled = True
            'Analyse
            mnuCiStatAtt.Enabled = True
            mnuSystemGrid.Enabled = True
            mnuProfilAnaP.Enabled = True
            mnuDesPower.Enabled = True
            mnuCiEinzel.Enabled = True
            mnuKonsStat.Enabled = True
            mnuEinflAna.Enabled = True
            'Analyse Ende
            mnuPresentation.Enabled = True

        End If
        ' EnsFilePath$ becomes the folder of the chosen file: C:\proj\a.scw gives C:\proj.
        Temp% = dlgFileOpen.FileName.LastIndexOfAny({"\"c, "/"c})
        EnsFilePath$ = dlgFileOpen.FileName.Substring(0, Temp%)
        Exit Sub
Err_Handler_SL:
        MsgBox(Ladefehler, vbOKOnly + vbExclamation)
    End Sub

    Private Sub mnuResetComment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResetComment.Click
        ' While CimMod is set, this goes through frmJaNein with JaNein% 10. Otherwise it clears
        ' Texte$ for indices 0 to DesZahl% in both dimensions, and AssTexte$ for descriptors 0 to
        ' DesZahl% and indices 1 to AssCount%.
        If CimMod Then
            JaNein% = 10
            Call frmJaNein.Show()
            Exit Sub
        End If
        Dim Ka As Integer
        Dim Sp As Integer
        For Ka% = 0 To DesZahl%
            For Sp% = 0 To DesZahl%
                Texte$(Ka%, Sp%) = ""
            Next
        Next
        For Ka% = 1 To AssCount%
            For Sp% = 0 To DesZahl%
                AssTexte$(Sp%, Ka%) = ""
            Next
        Next
    End Sub

    Private Sub mnuResetCI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResetCI.Click
        ' While CimMod is set, this goes through frmJaNein with JaNein% 11. Otherwise it clears
        ' all comments as mnuResetComment_Click does. It then zeros CIM% for every descriptor pair
        ' and state pair, clears CIMFlag and SznZahl%, and zeros ZusAss% for every index,
        ' descriptor and state.
        If CimMod Then
            JaNein% = 11
            Call frmJaNein.Show()
            Exit Sub
        End If


        Dim Ka As Integer
        Dim Sp As Integer
        Dim Ka1 As Integer
        Dim Sp1 As Integer
        Dim ZusMax As Integer
        Dim ZusMax1 As Integer
        Dim Akt As Integer
        Dim Akt1 As Integer
        Dim AktMax As Integer

        For Ka% = 0 To DesZahl%
            For Sp% = 0 To DesZahl%
                Texte$(Ka%, Sp%) = ""
            Next
        Next
        For Ka% = 1 To AssCount%
            For Sp% = 0 To DesZahl%
                AssTexte$(Sp%, Ka%) = ""
            Next
        Next

        AktMax = DesZahl%
        ' A For loop fixes its upper bound on entry. Assigning AktMax inside the loop changes only
        ' the bound of the inner loop that starts next, never the loop already running.
        For Akt = 1 To AktMax
            ZusMax = ZusZahl%(Akt)
            For Ka = 1 To ZusMax
                AktMax = DesZahl%
                For Akt1 = 1 To AktMax
                    ZusMax1 = ZusZahl%(Akt1)
                    For Ka1 = 1 To ZusMax1
                        CIM%(Akt, Ka, Akt1, Ka1) = 0
                    Next
                Next
            Next
        Next
        CIMFlag = False
        SznZahl% = 0
        ' AktMax is AssCount when the outer loop starts and DesZahl% for each inner loop. The
        ' outer loop still runs to AssCount, because its bound was fixed on entry.
        AktMax = AssCount
        For Akt = 1 To AktMax
            AktMax = DesZahl%
            For Akt1 = 1 To AktMax
                ZusMax = ZusZahl%(Akt1)
                For Ka = 1 To ZusMax
                    ZusAss%(Akt, Akt1, Ka) = 0
                Next
            Next
        Next
    End Sub

    Private Sub mnuResetScW_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuResetScW.Click
        ' While CimMod is set, this goes through frmJaNein with JaNein% 12; otherwise ResetScW
        ' runs.
        If CimMod Then
            JaNein% = 12
            Call frmJaNein.Show()
            Exit Sub
        End If
        ResetScW()
    End Sub

    Private Sub mnuSystemGrid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuSystemGrid.Click
        ' GraphType% is set to 2 before frmGrafik is shown.
        GraphType% = 2
        frmGrafik.Show()
    End Sub

    ''' <summary>
    ''' Builds one text from all non-empty comments in a fixed order: the project text Texte$(0,0),
    ''' descriptor texts Texte$(Ka,0), descriptor-pair texts Texte$(Ka,Sp), index texts
    ''' AssTexte$(0,Ka), then descriptor-to-index texts AssTexte$(Ka,Sp). Each entry is a heading, a
    ''' dash underline, the text and a blank line.
    ''' </summary>
    Private Sub mnuKommentareZeigen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuKommentareZeigen.Click
        Dim Ka As Integer
        Dim Sp As Integer
        Dim Text As String
        Dim AssName1 As String

        frmTxtAusgabe.Show()
        frmTxtAusgabe.txtAusgabe.WordWrap = True
        frmTxtAusgabe.txtAusgabe.ReadOnly = True
        ' The width is capped at 800 only when the window is wider; a narrower window keeps its
        ' width.
        If frmTxtAusgabe.Width > 800 Then frmTxtAusgabe.Width = 800
        frmTxtAusgabe.Text = mnuKommentareZeigen.Text

        Text = ""
        If Texte$(0, 0) <> "" Then
            Text = Text + X_PInfo + ": " + Chr(13) + Chr(10)
            ' The underline is one longer than the name to cover the colon: a 4-character name
            ' gets 5 dashes.
            Text = Text + StrDup(Len(X_PInfo) + 1, "-") + Chr(13) + Chr(10)
            Text = Text + Texte$(0, 0) + Chr(13) + Chr(10) + Chr(13) + Chr(10)
        End If
        For Ka% = 1 To DesZahl%
            If Texte$(Ka%, 0) <> "" Then
                Text = Text + DesName$(Ka%) + ": " + Chr(13) + Chr(10)
                Text = Text + StrDup(Len(DesName$(Ka%)) + 1, "-") + Chr(13) + Chr(10)
                Text = Text + Texte$(Ka%, 0) + Chr(13) + Chr(10) + Chr(13) + Chr(10)
            End If
        Next
        For Ka% = 1 To DesZahl%
            For Sp% = 1 To DesZahl%
                If Texte$(Ka%, Sp%) <> "" Then
                    Text = Text + DesName$(Ka%) + " -> " + DesName$(Sp%) + ":" + Chr(13) + Chr(10)
                    ' Pair headings read "A -> B:", so the underline adds 5 for " -> " and ":".
                    ' Names A and B give 1 + 1 + 5 = 7 dashes, the length of "A -> B:".
                    Text = Text + StrDup(Len(DesName$(Ka%)) + Len(DesName$(Sp%)) + 5, "-") + Chr(13) + Chr(10)
                    Text = Text + Texte$(Ka%, Sp%) + Chr(13) + Chr(10) + Chr(13) + Chr(10)
                End If
            Next
        Next
        For Ka% = 1 To AssCount%
            If AssTexte$(0, Ka%) <> "" Then
                AssName1 = AssName$(Ka%)
                ' When an index has type 0 and still carries the name X_Type$(0), its number is
                ' appended so that such entries can be told apart. Str adds a leading space, so
                ' index 3 becomes the name plus " 3".
                If AssType%(Ka%) = 0 And AssName1 = X_Type$(0) Then AssName1 = AssName1 + Str(Ka%)
                Text = Text + AssName1 + ": " + Chr(13) + Chr(10)
                Text = Text + StrDup(Len(AssName1) + 1, "-") + Chr(13) + Chr(10)
                Text = Text + AssTexte$(0, Ka%) + Chr(13) + Chr(10) + Chr(13) + Chr(10)
            End If
        Next
        For Ka% = 1 To DesZahl%
            For Sp% = 1 To AssCount%
                If AssTexte$(Ka%, Sp%) <> "" Then
                    AssName1 = AssName$(Sp%)
                    If AssType%(Sp%) = 0 And AssName1 = X_Type$(0) Then AssName1 = AssName1 + Str(Sp%)
                    Text = Text + DesName$(Ka%) + " -> " + AssName1 + ":" + Chr(13) + Chr(10)
                    Text = Text + StrDup(Len(DesName$(Ka%)) + Len(AssName1) + 5, "-") + Chr(13) + Chr(10)
                    Text = Text + AssTexte$(Ka%, Sp%) + Chr(13) + Chr(10) + Chr(13) + Chr(10)
                End If
            Next Sp%
        Next Ka%
        frmTxtAusgabe.txtAusgabe.Text = Text

    End Sub

    ''' <summary>
    ''' Builds a text report and shows it in frmTxtAusgabe. It covers the project name and
    ''' description, descriptor and state counts, the number of configurations, empty sectors, a
    ''' histogram of matrix values, the sum of absolute values, and two pairs of descriptor lists
    ''' derived from the empty-sector pattern. VB names ignore case, so ka and Ka, ka1 and Ka1 are
    ''' the same locals; Zusatz%, Count and Ka1% are reused for different counts in later sections.
    ''' </summary>
    Private Sub mnuProjectInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProjectInfo.Click
        Dim Text As String
        Dim Text2 As String
        Dim Enter As String
        Dim Ka As Integer
        Dim ka1 As Integer
        Dim Zusatz As Integer
        Dim Zusatz1 As Integer
        Dim ZusDes As Integer
        Dim ZusDes1 As Integer
        ' Vektor counts descriptors per number of states, indexed 1 to 9. Vektor1 stores value v
        ' at index 100 + v, so -99 to 99 use slots 1 to 199, and slot 0 counts other values of
        ' magnitude 100 or more.
        Dim Vektor(9) As Integer
        Dim Vektor1(199) As Integer
        Dim Count As Integer
        Dim NextCount As Long
        Dim NC As Single
        Dim leer As Boolean
        Dim Leer1 As Boolean
        ' Det1, Det2 and DetMat are sized by DesZahl% on entry. DetMat(a, b) becomes True when the
        ' sector from descriptor a to descriptor b has only zero entries.
        Dim Det1(DesZahl%) As Boolean
        Dim Det2(DesZahl%) As Boolean
        Dim DetMat(DesZahl%, DesZahl%) As Boolean

        Enter = Chr(13) + Chr(10)
        Text = mnuProjectInfo.Text + Enter
        Text = Text + StrDup(Len(mnuProjectInfo.Text), "-") + Enter + Enter
        Text = Text + X_PInfo_Name + CIMDateiName + Enter + Enter
        If Texte$(0, 0) <> "" Then
            Text = Text + Texte$(0, 0) + Enter + Enter
        End If
        Text = Text + X_PInfo_DesZahl + Str(DesZahl%) + Enter
        Count = 0
        For Zusatz% = 1 To 9
            Vektor%(Zusatz%) = 0
        Next
        For Ka% = 1 To DesZahl%
            Count = Count + ZusZahl%(Ka%)
            ' Each descriptor adds one to the slot for its state count. With state counts 3, 3 and
            ' 2, Count is 8, Vektor(3) is 2 and Vektor(2) is 1.
            Vektor%(ZusZahl%(Ka%)) = Vektor%(ZusZahl%(Ka%)) + 1
        Next
        Text = Text + X_PInfo_ZusZahl + Str(Count) + Enter
        For Zusatz% = 1 To 9
            If Vektor%(Zusatz%) > 0 Then
                Text = Text + X_PInfo_ZusVek_a + Str(Zusatz%) + X_PInfo_ZusVek_b + Str(Vektor%(Zusatz%)) + Enter
            End If
        Next
        Text = Text + Enter
        If FlagIndex Then
            Text = Text + X_PInfo_Ind + Str(AssCount%) + Enter + Enter
        End If


        ' Sums natural logarithms so the size test never forms a large product. Above 43.668 the
        ' count is shown as Exp of the sum in "E" format; otherwise the exact product is built in
        ' a Long. Example: ten descriptors with three states give 10 · ln 3 ≈ 10.99, so the
        ' product 59049 is computed exactly.
        NC! = 0
        For Ka% = 1 To DesZahl%
            NC! = NC! + Math.Log(ZusZahl%(Ka%))
        Next
        If NC! > 43.668 Then
            Text = Text + X_PInfo_NConfig + Format(Math.Exp(NC!), "E")
        Else
            NextCount& = 1
            For Ka% = 1 To DesZahl%
                NextCount& = NextCount& * ZusZahl%(Ka%)
            Next
            Text2 = Str(NextCount&)
            ' Inserts a dot before each group of three digits, starting with the largest group;
            ' Str gives positive numbers a leading space. Example: 1234567 becomes " 1234567", the
            ' million step makes " 1.234567", and the thousand step then makes " 1.234.567".
            If NextCount& >= 1000000000 Then Text2 = Mid(Text2, 1, Len(Text2) - 9) + "." + Mid(Text2, Len(Text2) - 8, 9)
            If NextCount& >= 1000000 Then Text2 = Mid(Text2, 1, Len(Text2) - 6) + "." + Mid(Text2, Len(Text2) - 5, 6)
            If NextCount& >= 1000 Then Text2 = Mid(Text2, 1, Len(Text2) - 3) + "." + Mid(Text2, Len(Text2) - 2, 3)
            Text = Text + X_PInfo_NConfig + Text2 + Enter + Enter
        End If

        ' Counts sectors whose entries are all zero. Sectors of a descriptor with itself count
        ' only when Diag is nonzero, and the denominator follows the same rule. With 4 descriptors
        ' and Diag 0 there are 4 · 3 = 12 sectors, so 3 empty ones print as 25.00% through the
        ' "Percent" format.
        Count = 0
        For Ka% = 1 To DesZahl%
            For Ka1% = 1 To DesZahl%
                ' DetMat is filled here and read by both descriptor lists below. With Diag 0 its
                ' diagonal is never set and stays False.
                If Ka% <> Ka1% Or Diag <> 0 Then
                    leer = True
                    For ZusDes% = 1 To ZusZahl%(Ka%)
                        For ZusDes1% = 1 To ZusZahl%(Ka1%)
                            If CIM%(Ka%, ZusDes%, Ka1%, ZusDes1%) <> 0 Then leer = False
                        Next
                    Next
                    If leer Then
                        Count = Count + 1
                        DetMat(Ka%, Ka1%) = True
                    Else
                        DetMat(Ka%, Ka1%) = False
                    End If
                End If
            Next
        Next
        Zusatz% = DesZahl% * (DesZahl% - 1)
        If Diag Then
            Zusatz% = Zusatz% + DesZahl%
        End If
        Text = Text + Str(Count) + X_PInfo_EmptySec_a + Str(Zusatz%) + X_PInfo_EmptySec_b + Format(Count / Zusatz%, "Percent") + X_PInfo_EmptySec_c + Enter + Enter


        ' Histogram over every entry outside the excluded diagonal sectors, with Count as the
        ' total number of entries. Values of magnitude below 100 go to Vektor1(100 + v), so -2
        ' increments Vektor1(98). Code99 entries are counted in Ka1%, which is reused as a counter
        ' here, and any other magnitude of 100 or more goes to Vektor1(0).
        Count = 0
        For ka% = 0 To 199
            Vektor1(ka%) = 0
        Next
        ka1% = 0
        For Ka% = 1 To DesZahl%
            For Zusatz% = 1 To ZusZahl%(Ka%)
                For Zusatz1% = 1 To DesZahl%
                    For ZusDes% = 1 To ZusZahl%(Zusatz1%)
                        If Ka% <> Zusatz1% Or Diag <> 0 Then
                            Count = Count + 1
                            If Math.Abs(CIM%(Ka%, Zusatz%, Zusatz1%, ZusDes%)) < 100 Then
                                Vektor1%(100 + CIM%(Ka%, Zusatz%, Zusatz1%, ZusDes%)) = Vektor1%(100 + CIM%(Ka%, Zusatz%, Zusatz1%, ZusDes%)) + 1
                            Else
                                If CIM%(Ka%, Zusatz%, Zusatz1%, ZusDes%) = Code99 Then
                                    Ka1% = Ka1% + 1
                                Else
                                    Vektor1%(0) = Vektor1%(0) + 1
                                End If
                            End If
                        End If
                    Next
                Next
            Next
        Next

        Text = Text + X_PInfo_CI_a + Str(Count) + X_PInfo_CI_b + Enter
        ' Prints only values that occur, from -99 upwards, each with its share of Count.
        For ka% = -99 To 99
            If Vektor1%(100 + ka%) > 0 Then
                Text = Text + "  " + Str(Vektor1%(100 + ka%)) + X_PInfo_CI_c + Format(Vektor1%(100 + ka%) / Count, "Percent") + X_PInfo_CI_d + Str(ka%) + Enter
            End If
        Next
        If Vektor1%(0) > 0 Then
            Text = Text + "  " + Str(Vektor1%(0)) + X_PInfo_CI_c + Format(Vektor1%(0) / Count, "Percent") + X_PInfo_CI_e + Enter
        End If
        If Ka1% > 0 Then
            Text = Text + "  " + Str(Ka1%) + X_PInfo_CI_c + Format(Ka1% / Count, "Percent") + X_PInfo_CI_f + Enter
        End If
        Text = Text + Enter


        ' Sums the absolute values of all entries except Code99 ones over every sector, diagonal
        ' included whatever Diag is. Finding any Code99 switches the label to X_PInfo_Points_99.
        Zusatz1% = 0
        leer = False
        For Ka% = 1 To DesZahl%
            For Zusatz% = 1 To ZusZahl%(Ka%)
                For ZusDes% = 1 To DesZahl%
                    For ka1% = 1 To ZusZahl%(ZusDes%)
                        If CIM%(Ka%, Zusatz%, ZusDes%, ka1%) <> Code99 Then
                            Zusatz1% = Zusatz1% + Math.Abs(CIM%(Ka%, Zusatz%, ZusDes%, ka1%))
                        Else
                            leer = True
                        End If
                    Next
                Next
            Next
        Next
        If leer Then
            Text = Text + X_PInfo_Points_99
        Else
            Text = Text + X_PInfo_Points
        End If
        Text = Text + Str(Zusatz1%) + Enter

        '!! Multi Desfreundlich
        Text = Text + Enter
        ' Det1(Ka) is True when every sector from another descriptor into Ka is empty, that is,
        ' DetMat(other, Ka) holds for every other descriptor.
        Count = 0
        For Ka% = 1 To DesZahl%
            leer = True '!
            For Zusatz% = 1 To DesZahl%
                If Ka% <> Zusatz% Then
                    If DetMat(Zusatz%, Ka%) = False Then leer = False
                End If
            Next
            Det1(Ka%) = leer
            If leer Then
                Count = Count + 1
            End If
        Next Ka%
        If Count = 0 Then
            Text = Text + X_PInfo_ADes_a + Enter
        Else
            Text = Text + X_PInfo_ADes_b + Enter
            For Ka% = 1 To DesZahl%
                If Det1(Ka%) Then
                    Text = Text + "  " + DesName$(Ka%) + Enter
                End If
            Next
        End If
        For Ka% = 1 To DesZahl%
            Det2(Ka%) = Det1(Ka%)
        Next
        Zusatz% = Count
        ' Extends the first list step by step. An unmarked descriptor joins Det2 when every sector
        ' into it from the descriptors still unmarked is empty, and passes repeat until one adds
        ' nobody. Example: A, B and C, where only A→B and B→C are non-empty. Det1 marks A. In the
        ' first pass B joins, since only C is unmarked and C→B is empty; then C joins, since all
        ' others are marked. The next pass adds none, so B and C form the second list.
        Do
            Leer1 = True '!
            For Ka% = 1 To DesZahl%
                If Not Det2(Ka%) Then
                    leer = True
                    For Zusatz1% = 1 To DesZahl%
                        If Ka% <> Zusatz1% Then
                            If Not Det2(Zusatz1%) And Not DetMat(Zusatz1%, Ka%) Then leer = False
                        End If
                    Next Zusatz1%
                    If leer Then
                        Leer1 = False
                        Det2(Ka%) = True
                        Zusatz% = Zusatz% + 1
                    End If
                End If
            Next Ka%
        Loop Until Leer1
        ' Zusatz% started at Count and grew by one for each added descriptor, so it exceeds Count
        ' exactly when the closure found more.
        If Zusatz% > Count Then
            Text = Text + X_PInfo_ADes_c + Enter
            For Ka% = 1 To DesZahl%
                If Det2(Ka%) And Not Det1(Ka%) Then Text = Text + "  " + DesName$(Ka%) + Enter
            Next
        End If
        Text = Text + Enter

        ' The same two steps use rows instead of columns. Det1(Ka) is True when every sector from
        ' Ka into another descriptor is empty, and the closure adds a descriptor when all its
        ' sectors into still-unmarked descriptors are empty.
        Count = 0
        For Ka% = 1 To DesZahl%
            leer = True
            For Zusatz% = 1 To DesZahl%
                If Ka% <> Zusatz% Then
                    If DetMat(Ka%, Zusatz%) = False Then leer = False
                End If
            Next
            Det1(Ka%) = leer
            If leer Then
                Count = Count + 1
            End If
        Next Ka%
        If Count = 0 Then
            Text = Text + X_PInfo_PDes_a + Enter + Enter
        Else
            Text = Text + X_PInfo_PDes_b + Enter
            For Ka% = 1 To DesZahl%
                If Det1(Ka%) Then
                    Text = Text + "  " + DesName$(Ka%) + Enter
                End If
            Next
        End If
        For Ka% = 1 To DesZahl%
            Det2(Ka%) = Det1(Ka%)
        Next
        Zusatz% = Count
        Do
            Leer1 = True '!
            For Ka% = 1 To DesZahl%
                If Not Det2(Ka%) Then
                    leer = True
                    For Zusatz1% = 1 To DesZahl%
                        If Ka% <> Zusatz1% Then
                            If Not Det2(Zusatz1%) And Not DetMat(Ka%, Zusatz1%) Then leer = False
                        End If
                    Next Zusatz1%
                    If leer Then
                        Leer1 = False
                        Det2(Ka%) = True
                        Zusatz% = Zusatz% + 1
                    End If
                End If
            Next Ka%
        Loop Until Leer1
        If Zusatz% > Count Then
            Text = Text + X_PInfo_PDes_c + Enter
            For Ka% = 1 To DesZahl%
                If Det2(Ka%) And Not Det1(Ka%) Then Text = Text + "  " + DesName$(Ka%) + Enter
            Next
        End If

        frmTxtAusgabe.Show()
        frmTxtAusgabe.txtAusgabe.WordWrap = True
        frmTxtAusgabe.Text = mnuProjectInfo.Text
        frmTxtAusgabe.txtAusgabe.ReadOnly = True
        frmTxtAusgabe.txtAusgabe.Text = Text
    End Sub

    Private Sub mnuStandardExec_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStandardExec.Click
        Standard1()
    End Sub

    Private Sub mnuStandardTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuStandardTest.Click
        ' Opens the matrix editor like mnuCiBearbeiten_Click, but always through GenCI(True) and
        ' without the NumberFlag% read-only case. It then runs Standard3 with the editor open.
        ModSave = CimMod
        EditKontext = 1
        GenCI(True)
        frmEdit.Show()
        frmEdit.cmdAuf.Visible = True
        frmEdit.cmdAb.Visible = True
        frmEdit.cmdEnde.Visible = True
        frmEdit.cmdDruck.Visible = True

        CimOpen = True
        Standard3()
    End Sub
    Private Sub mnuEnsDisStdDev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnsDisStdDev.Click
        ' After CIEnsDis_StdDev, the ensemble is discarded (CIE shrunk, EnsZahl 0), and the
        ' ensemble items and mnuZusBest are disabled. mnuEnsDisSigns_Click does the same after
        ' CIEnsDis_Signs.
        CIEnsDis_StdDev()
        If EnsZahl > 0 Then ReDim CIE(1, 1, 1, 1, 1)
        EnsZahl = 0
        mnuDzlSpeichern.Enabled = True
        mnuProjectInfo.Enabled = True
        mnuExport.Enabled = True
        mnuDzlBearbeiten.Enabled = True
        mnuCiBearbeiten.Enabled = True
        mnuCiEnsMit.Enabled = False
        mnuCIEnsDis.Enabled = False
        mnuZusBest.Enabled = False
    End Sub
    Private Sub mnuEnsDisSigns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuEnsDisSigns.Click
        CIEnsDis_Signs()
        If EnsZahl > 0 Then ReDim CIE(1, 1, 1, 1, 1)
        EnsZahl = 0
        mnuDzlSpeichern.Enabled = True
        mnuProjectInfo.Enabled = True
        mnuExport.Enabled = True
        mnuDzlBearbeiten.Enabled = True
        mnuCiBearbeiten.Enabled = True
        mnuCiEnsMit.Enabled = False
        mnuCIEnsDis.Enabled = False
        mnuZusBest.Enabled = False
    End Sub


    Private Sub mnuCISector_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCISector.Click
        frmCIM.Show()
    End Sub

    Private Sub ToolStripButton2_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton2.Click
        ' Opens the sector view through mnuCISector_Click, but only when mnuBearbeiten and
        ' mnuCiBearbeiten are enabled.
        If Me.mnuBearbeiten.Enabled = True And Me.mnuCiBearbeiten.Enabled = True Then
            mnuCISector_Click(sender, e)
        End If
    End Sub

    Private Sub mnuWorkboolCol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If EnsZahl% = 0 Then Workbook("Column") Else Workbook_Ens("Column")
    End Sub

    Private Sub mnuWorkbookRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If EnsZahl% = 0 Then Workbook("Row") Else Workbook_Ens("Row")
    End Sub


    Private Sub mnuBookOfReasons_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBookOfReasons.Click
        BookOfReasons()
    End Sub

    Private Sub mnuPresentation_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPresentation.Click
        frmPresenter.grpPresenter.Visible = False
        frmPresenter.Show()
    End Sub

    Private Sub mnuBooksWorkbookColumns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBooksWorkbookColumns.Click
        ' With no ensemble (EnsZahl% = 0) Workbook is used, otherwise Workbook_Ens; the string
        ' chooses the Column or Row variant, as in the Rows item below.
        If EnsZahl% = 0 Then Workbook("Column") Else Workbook_Ens("Column")
    End Sub


    Private Sub mnuBooksWorkbookRows_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuBooksWorkbookRows.Click
        If EnsZahl% = 0 Then Workbook("Row") Else Workbook_Ens("Row")
    End Sub

    Private Sub mnuProfilAna_Qual1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProfilAna_Qual1.Click
        ' The three profile items differ in ProfilType% (1 or -1) and ProfilAnaType (1 or 2). Each
        ' sets EditKontext 3, and only the quantitative item switches to ProfilAna_mG when
        ' OptWeight% is 3.
        ProfilType% = 1
        ProfilAnaType = 1
        EditKontext = 3 '! erwaehnt - wird fuer Menü-Optionen benoetigt
        ProfilAna()
    End Sub

    Private Sub mnuProfilAna_Qual2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProfilAna_Qual2.Click
        'querdatei - 1.0.4999.33535
        ProfilType% = -1
        ProfilAnaType = 1
        EditKontext = 3 '! erwaehnt - wird fuer Menü-Optionen benoetigt
        ProfilAna()
    End Sub
    Private Sub mnuProfilAna_Quan_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuProfilAna_Quan.Click
        'querdatei - 1.0.4999.33535
        ProfilType% = 1
        ProfilAnaType = 2
        EditKontext = 3 '! erwaehnt - wird fuer Menü-Optionen benoetigt
        If OptWeight% = 3 Then
            ProfilAna_mG()
        Else
            ProfilAna()
        End If
    End Sub

    Private Sub DeskriptorgewichteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDesPower.Click
        'querdatei - 1.0.4999.33535
        ProfilType% = 1
        ProfilAnaType = 3
        ProfilAna()
    End Sub

    Private Sub AuswahlmanagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuConSelMan.Click
        'querdatei - 1.0.4999.33535
        frmConSelMan.Show()
    End Sub

    Private Sub IndexwerteToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuIndex.Click
        frmIndex.Show()
    End Sub

    Private Sub mnuDzlList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDzlList.Click
        ' frmAusgabe is shown and titled from the menu text before DzlList runs.
        frmAusgabe.Show()
        frmAusgabe.Text = mnuDzlList.Text
        DzlList()
    End Sub


    ''' <summary>
    ''' Shows the default macro file for editing in frmTexte. EditMacro is True only while Show
    ''' runs, and txtContext% is 2. The entries are listed in a fixed-width font one point above
    ''' SGrad%, leaving out lang entries and entries shorter than four characters. Only the default
    ''' ini path is read here, never MacroPath. Errors such as a missing file jump to closing the
    ''' file and leave the box as far as it was filled.
    ''' </summary>
    Private Sub mnuMacro_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMacro.Click
        Dim DateiNr As Integer
        Dim sZeile As String
        Dim MyAppDataPath As String
        Dim MyProgrammFilesxPath As String

        sZeile = ""
        MyAppDataPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData)
        MyProgrammFilesxPath = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ProgramFilesX86)

        EditMacro = True
        txtContext% = 2
        frmTexte.Show()
        EditMacro = False

        frmTexte.Text = X_Macro
        frmTexte.txtTexte.WordWrap = False
        frmTexte.txtTexte.ScrollBars = ScrollBars.Both
        frmTexte.txtTexte.Font = New System.Drawing.Font("Courier New", SGrad% + 1, FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))

        On Error GoTo Err_Handler_MacE

        DateiNr% = FreeFile()
        FileOpen(DateiNr%, MyAppDataPath + "\ScW\ScenarioWizard.ini", OpenMode.Input)
        frmTexte.txtTexte.Text = ""
            Do
                Input(DateiNr%, sZeile)
                ' Each Input field is appended with CRLF, so a line that Input split at commas
                ' appears as several lines.
                If sZeile.Length > 3 Then
                    If sZeile.Substring(0, 4) <> "lang" Then 'Sprache(n)
                        frmTexte.txtTexte.Text = frmTexte.txtTexte.Text + sZeile + Chr(13) + Chr(10)
                    End If
                End If
            Loop Until EOF(DateiNr%)

Err_Handler_MacE:
            Call FileClose(DateiNr%)

    End Sub

    Private Sub mnuMacroStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuMacroStart.Click
        ' Runs the macro again with the same file choice (MacroPath or the default ini) and the
        ' same language handling. A file without a lang entry therefore brings up the language
        ' dialog again.
        Call Macro()
    End Sub


    Private Sub ArchetypesToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuArchetypes.Click
        Archetypes()
    End Sub

End Class
