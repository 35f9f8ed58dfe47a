<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents mnuLaden As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuEnsembleLaden As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSlmLaden As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents SepD1 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuSpeichern As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDzlSpeichern As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuExport As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSepD2 As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuEnde As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDatei As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDzlBearbeiten As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCiBearbeiten As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCiStandard As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFaktor As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuTransponieren As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCiEnsMit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCIEnsDis As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuZufall As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuZusBest As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuBearbeiten As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuCiStatAtt As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuCiEinzel As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuKonsStat As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuAuswertung As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOptAus As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSchrift As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuDesTyp As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuSprache As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuOptionen As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuHilfe As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuUeber As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuInfo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public dlgFileOpen As System.Windows.Forms.OpenFileDialog
	Public dlgFileSave As System.Windows.Forms.SaveFileDialog
	Public dlgFileFont As System.Windows.Forms.FontDialog
	Public dlgFileColor As System.Windows.Forms.ColorDialog
	Public dlgFilePrint As System.Windows.Forms.PrintDialog
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuDatei = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuLaden = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuScWLaden = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnsembleLaden = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSlmLaden = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuImport = New System.Windows.Forms.ToolStripMenuItem()
        Me.SepD1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDzlSpeichern = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSepD2 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnuReset = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetComment = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetCI = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuResetScW = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnde = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDzlBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDzlList = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCiBearbeiten = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCISector = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuIndex = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCiStandard = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStandardTest = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuStandardExec = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuFaktor = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuTransponieren = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCiEnsMit = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCIEnsDis = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnsDisStdDev = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEnsDisSigns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZufall = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuZusBest = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKommentareZeigen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAuswertung = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCiStatAtt = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuConSelMan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCiEinzel = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKonsStat = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEinflAna = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEinflAnaDes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEinflAnaZusP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuEinflAnaZusM = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuKorrelationen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProfilAnaP = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProfilAna_Qual1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProfilAna_Qual2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProfilAna_Quan = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSystemGrid = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuArchetypes = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDesPower = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBooks = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBookOfReasons = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBooksWorkbookColumns = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuBooksWorkbookRows = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuPresentation = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptionen = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuOptAus = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSchrift = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuDesTyp = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuSprache = New System.Windows.Forms.ToolStripMenuItem()
        Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.GermanToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpanishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMacro = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMacroStart = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuHilfe = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuProjectInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuUeber = New System.Windows.Forms.ToolStripMenuItem()
        Me.dlgFileOpen = New System.Windows.Forms.OpenFileDialog()
        Me.dlgFileSave = New System.Windows.Forms.SaveFileDialog()
        Me.dlgFileFont = New System.Windows.Forms.FontDialog()
        Me.dlgFileColor = New System.Windows.Forms.ColorDialog()
        Me.dlgFilePrint = New System.Windows.Forms.PrintDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.DruckDokument = New System.Drawing.Printing.PrintDocument()
        Me.MainMenu1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.BackColor = System.Drawing.SystemColors.MenuBar
        Me.MainMenu1.GripMargin = New System.Windows.Forms.Padding(2, 2, 0, 2)
        Me.MainMenu1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDatei, Me.mnuBearbeiten, Me.mnuAuswertung, Me.mnuBooks, Me.mnuPresentation, Me.mnuOptionen, Me.mnuInfo})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(912, 33)
        Me.MainMenu1.TabIndex = 1
        '
        'mnuDatei
        '
        Me.mnuDatei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuLaden, Me.mnuScWLaden, Me.mnuEnsembleLaden, Me.mnuSlmLaden, Me.mnuImport, Me.SepD1, Me.mnuSpeichern, Me.mnuDzlSpeichern, Me.mnuExport, Me.mnuSepD2, Me.mnuReset, Me.mnuEnde})
        Me.mnuDatei.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuDatei.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuDatei.Name = "mnuDatei"
        Me.mnuDatei.Size = New System.Drawing.Size(54, 29)
        Me.mnuDatei.Text = "&File"
        '
        'mnuLaden
        '
        Me.mnuLaden.Name = "mnuLaden"
        Me.mnuLaden.Size = New System.Drawing.Size(331, 34)
        Me.mnuLaden.Text = "Laden..."
        '
        'mnuScWLaden
        '
        Me.mnuScWLaden.Name = "mnuScWLaden"
        Me.mnuScWLaden.Size = New System.Drawing.Size(331, 34)
        Me.mnuScWLaden.Text = "...Projektdatei"
        '
        'mnuEnsembleLaden
        '
        Me.mnuEnsembleLaden.Name = "mnuEnsembleLaden"
        Me.mnuEnsembleLaden.Size = New System.Drawing.Size(331, 34)
        Me.mnuEnsembleLaden.Text = "...Ensemble"
        '
        'mnuSlmLaden
        '
        Me.mnuSlmLaden.Enabled = False
        Me.mnuSlmLaden.Name = "mnuSlmLaden"
        Me.mnuSlmLaden.Size = New System.Drawing.Size(331, 34)
        Me.mnuSlmLaden.Text = "...Stationäre Lösungsmenge"
        '
        'mnuImport
        '
        Me.mnuImport.Name = "mnuImport"
        Me.mnuImport.Size = New System.Drawing.Size(331, 34)
        Me.mnuImport.Text = "Import"
        '
        'SepD1
        '
        Me.SepD1.Name = "SepD1"
        Me.SepD1.Size = New System.Drawing.Size(328, 6)
        '
        'mnuSpeichern
        '
        Me.mnuSpeichern.Name = "mnuSpeichern"
        Me.mnuSpeichern.Size = New System.Drawing.Size(331, 34)
        Me.mnuSpeichern.Text = "Speichern..."
        '
        'mnuDzlSpeichern
        '
        Me.mnuDzlSpeichern.Enabled = False
        Me.mnuDzlSpeichern.Name = "mnuDzlSpeichern"
        Me.mnuDzlSpeichern.Size = New System.Drawing.Size(331, 34)
        Me.mnuDzlSpeichern.Text = "...Projektdatei"
        '
        'mnuExport
        '
        Me.mnuExport.Enabled = False
        Me.mnuExport.Name = "mnuExport"
        Me.mnuExport.Size = New System.Drawing.Size(331, 34)
        Me.mnuExport.Text = "...Export"
        '
        'mnuSepD2
        '
        Me.mnuSepD2.Name = "mnuSepD2"
        Me.mnuSepD2.Size = New System.Drawing.Size(328, 6)
        '
        'mnuReset
        '
        Me.mnuReset.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuResetComment, Me.mnuResetCI, Me.mnuResetScW})
        Me.mnuReset.Name = "mnuReset"
        Me.mnuReset.Size = New System.Drawing.Size(331, 34)
        Me.mnuReset.Text = "Rücksetzen"
        '
        'mnuResetComment
        '
        Me.mnuResetComment.Name = "mnuResetComment"
        Me.mnuResetComment.Size = New System.Drawing.Size(354, 34)
        Me.mnuResetComment.Text = "...Kommentare löschen"
        '
        'mnuResetCI
        '
        Me.mnuResetCI.Name = "mnuResetCI"
        Me.mnuResetCI.Size = New System.Drawing.Size(354, 34)
        Me.mnuResetCI.Text = "...Cross-Impact Daten löschen"
        '
        'mnuResetScW
        '
        Me.mnuResetScW.Name = "mnuResetScW"
        Me.mnuResetScW.Size = New System.Drawing.Size(354, 34)
        Me.mnuResetScW.Text = "...ScenarioWizard zurücksetzen"
        '
        'mnuEnde
        '
        Me.mnuEnde.Name = "mnuEnde"
        Me.mnuEnde.Size = New System.Drawing.Size(331, 34)
        Me.mnuEnde.Text = "Ende"
        '
        'mnuBearbeiten
        '
        Me.mnuBearbeiten.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDzlBearbeiten, Me.mnuDzlList, Me.mnuCiBearbeiten, Me.mnuCISector, Me.mnuIndex, Me.mnuCiStandard, Me.mnuFaktor, Me.mnuTransponieren, Me.mnuCiEnsMit, Me.mnuCIEnsDis, Me.mnuZufall, Me.mnuZusBest, Me.mnuKommentareZeigen})
        Me.mnuBearbeiten.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuBearbeiten.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuBearbeiten.Name = "mnuBearbeiten"
        Me.mnuBearbeiten.Size = New System.Drawing.Size(58, 29)
        Me.mnuBearbeiten.Text = "&Edit"
        '
        'mnuDzlBearbeiten
        '
        Me.mnuDzlBearbeiten.Name = "mnuDzlBearbeiten"
        Me.mnuDzlBearbeiten.Size = New System.Drawing.Size(326, 34)
        Me.mnuDzlBearbeiten.Text = "Deskriptoren-Attribut-Liste"
        '
        'mnuDzlList
        '
        Me.mnuDzlList.Enabled = False
        Me.mnuDzlList.Name = "mnuDzlList"
        Me.mnuDzlList.Size = New System.Drawing.Size(326, 34)
        Me.mnuDzlList.Text = "Analysestruktur anzeigen"
        '
        'mnuCiBearbeiten
        '
        Me.mnuCiBearbeiten.Enabled = False
        Me.mnuCiBearbeiten.Name = "mnuCiBearbeiten"
        Me.mnuCiBearbeiten.Size = New System.Drawing.Size(326, 34)
        Me.mnuCiBearbeiten.Text = "CI-Matrix"
        '
        'mnuCISector
        '
        Me.mnuCISector.Enabled = False
        Me.mnuCISector.Name = "mnuCISector"
        Me.mnuCISector.Size = New System.Drawing.Size(326, 34)
        Me.mnuCISector.Text = "CI-Sektor"
        '
        'mnuIndex
        '
        Me.mnuIndex.Enabled = False
        Me.mnuIndex.Name = "mnuIndex"
        Me.mnuIndex.Size = New System.Drawing.Size(326, 34)
        Me.mnuIndex.Text = "Indexwerte"
        '
        'mnuCiStandard
        '
        Me.mnuCiStandard.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuStandardTest, Me.mnuStandardExec})
        Me.mnuCiStandard.Enabled = False
        Me.mnuCiStandard.Name = "mnuCiStandard"
        Me.mnuCiStandard.Size = New System.Drawing.Size(326, 34)
        Me.mnuCiStandard.Text = "Standardisierung"
        '
        'mnuStandardTest
        '
        Me.mnuStandardTest.Name = "mnuStandardTest"
        Me.mnuStandardTest.Size = New System.Drawing.Size(348, 34)
        Me.mnuStandardTest.Text = "Standardisierung testen"
        '
        'mnuStandardExec
        '
        Me.mnuStandardExec.Name = "mnuStandardExec"
        Me.mnuStandardExec.Size = New System.Drawing.Size(348, 34)
        Me.mnuStandardExec.Text = "Standardisierung durchführen"
        '
        'mnuFaktor
        '
        Me.mnuFaktor.Enabled = False
        Me.mnuFaktor.Name = "mnuFaktor"
        Me.mnuFaktor.Size = New System.Drawing.Size(326, 34)
        Me.mnuFaktor.Text = "Faktormultiplikation"
        '
        'mnuTransponieren
        '
        Me.mnuTransponieren.Enabled = False
        Me.mnuTransponieren.Name = "mnuTransponieren"
        Me.mnuTransponieren.Size = New System.Drawing.Size(326, 34)
        Me.mnuTransponieren.Text = "Transponieren"
        '
        'mnuCiEnsMit
        '
        Me.mnuCiEnsMit.Enabled = False
        Me.mnuCiEnsMit.Name = "mnuCiEnsMit"
        Me.mnuCiEnsMit.Size = New System.Drawing.Size(326, 34)
        Me.mnuCiEnsMit.Text = "Ensemblesumme"
        '
        'mnuCIEnsDis
        '
        Me.mnuCIEnsDis.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEnsDisStdDev, Me.mnuEnsDisSigns})
        Me.mnuCIEnsDis.Enabled = False
        Me.mnuCIEnsDis.Name = "mnuCIEnsDis"
        Me.mnuCIEnsDis.Size = New System.Drawing.Size(326, 34)
        Me.mnuCIEnsDis.Text = "Ensembledissens"
        '
        'mnuEnsDisStdDev
        '
        Me.mnuEnsDisStdDev.Name = "mnuEnsDisStdDev"
        Me.mnuEnsDisStdDev.Size = New System.Drawing.Size(313, 34)
        Me.mnuEnsDisStdDev.Text = "Standardabweichungen"
        '
        'mnuEnsDisSigns
        '
        Me.mnuEnsDisSigns.Name = "mnuEnsDisSigns"
        Me.mnuEnsDisSigns.Size = New System.Drawing.Size(313, 34)
        Me.mnuEnsDisSigns.Text = "Vorzeichenabweichungen"
        '
        'mnuZufall
        '
        Me.mnuZufall.Enabled = False
        Me.mnuZufall.Name = "mnuZufall"
        Me.mnuZufall.Size = New System.Drawing.Size(326, 34)
        Me.mnuZufall.Text = "Zufallsmatrix erzeugen"
        '
        'mnuZusBest
        '
        Me.mnuZusBest.Enabled = False
        Me.mnuZusBest.Name = "mnuZusBest"
        Me.mnuZusBest.Size = New System.Drawing.Size(326, 34)
        Me.mnuZusBest.Text = "Attribut wählen"
        '
        'mnuKommentareZeigen
        '
        Me.mnuKommentareZeigen.Enabled = False
        Me.mnuKommentareZeigen.Name = "mnuKommentareZeigen"
        Me.mnuKommentareZeigen.Size = New System.Drawing.Size(326, 34)
        Me.mnuKommentareZeigen.Text = "Kommentare anzeigen"
        '
        'mnuAuswertung
        '
        Me.mnuAuswertung.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCiStatAtt, Me.mnuConSelMan, Me.mnuCiEinzel, Me.mnuKonsStat, Me.mnuEinflAna, Me.mnuKorrelationen, Me.mnuProfilAnaP, Me.mnuSystemGrid, Me.mnuArchetypes, Me.mnuDesPower})
        Me.mnuAuswertung.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuAuswertung.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuAuswertung.Name = "mnuAuswertung"
        Me.mnuAuswertung.Size = New System.Drawing.Size(89, 29)
        Me.mnuAuswertung.Text = "&Analyse"
        '
        'mnuCiStatAtt
        '
        Me.mnuCiStatAtt.Enabled = False
        Me.mnuCiStatAtt.Name = "mnuCiStatAtt"
        Me.mnuCiStatAtt.Size = New System.Drawing.Size(284, 34)
        Me.mnuCiStatAtt.Text = "Konsistente Szenarien"
        '
        'mnuConSelMan
        '
        Me.mnuConSelMan.Name = "mnuConSelMan"
        Me.mnuConSelMan.Size = New System.Drawing.Size(284, 34)
        Me.mnuConSelMan.Text = "Auswahlmanager"
        '
        'mnuCiEinzel
        '
        Me.mnuCiEinzel.Enabled = False
        Me.mnuCiEinzel.Name = "mnuCiEinzel"
        Me.mnuCiEinzel.Size = New System.Drawing.Size(284, 34)
        Me.mnuCiEinzel.Text = "Einzelschritt"
        '
        'mnuKonsStat
        '
        Me.mnuKonsStat.Enabled = False
        Me.mnuKonsStat.Name = "mnuKonsStat"
        Me.mnuKonsStat.Size = New System.Drawing.Size(284, 34)
        Me.mnuKonsStat.Text = "Statistik"
        '
        'mnuEinflAna
        '
        Me.mnuEinflAna.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuEinflAnaDes, Me.mnuEinflAnaZusP, Me.mnuEinflAnaZusM})
        Me.mnuEinflAna.Name = "mnuEinflAna"
        Me.mnuEinflAna.Size = New System.Drawing.Size(284, 34)
        Me.mnuEinflAna.Text = "Einfluss-Analyse"
        Me.mnuEinflAna.Visible = False
        '
        'mnuEinflAnaDes
        '
        Me.mnuEinflAnaDes.Name = "mnuEinflAnaDes"
        Me.mnuEinflAnaDes.Size = New System.Drawing.Size(216, 34)
        Me.mnuEinflAnaDes.Text = "Deskriptoren"
        '
        'mnuEinflAnaZusP
        '
        Me.mnuEinflAnaZusP.Name = "mnuEinflAnaZusP"
        Me.mnuEinflAnaZusP.Size = New System.Drawing.Size(216, 34)
        Me.mnuEinflAnaZusP.Text = "Attribute +"
        '
        'mnuEinflAnaZusM
        '
        Me.mnuEinflAnaZusM.Name = "mnuEinflAnaZusM"
        Me.mnuEinflAnaZusM.Size = New System.Drawing.Size(216, 34)
        Me.mnuEinflAnaZusM.Text = "Attribute -"
        '
        'mnuKorrelationen
        '
        Me.mnuKorrelationen.Enabled = False
        Me.mnuKorrelationen.Name = "mnuKorrelationen"
        Me.mnuKorrelationen.Size = New System.Drawing.Size(284, 34)
        Me.mnuKorrelationen.Text = "Korrelationsanalyse"
        '
        'mnuProfilAnaP
        '
        Me.mnuProfilAnaP.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuProfilAna_Qual1, Me.mnuProfilAna_Qual2, Me.mnuProfilAna_Quan})
        Me.mnuProfilAnaP.Enabled = False
        Me.mnuProfilAnaP.Name = "mnuProfilAnaP"
        Me.mnuProfilAnaP.Size = New System.Drawing.Size(284, 34)
        Me.mnuProfilAnaP.Text = "Einflussprofil"
        '
        'mnuProfilAna_Qual1
        '
        Me.mnuProfilAna_Qual1.Name = "mnuProfilAna_Qual1"
        Me.mnuProfilAna_Qual1.Size = New System.Drawing.Size(376, 34)
        Me.mnuProfilAna_Qual1.Text = "Qualitativ (Variante erzwingen)"
        '
        'mnuProfilAna_Qual2
        '
        Me.mnuProfilAna_Qual2.Name = "mnuProfilAna_Qual2"
        Me.mnuProfilAna_Qual2.Size = New System.Drawing.Size(376, 34)
        Me.mnuProfilAna_Qual2.Text = "Qualitativ (Variante unterdrücken)"
        '
        'mnuProfilAna_Quan
        '
        Me.mnuProfilAna_Quan.Name = "mnuProfilAna_Quan"
        Me.mnuProfilAna_Quan.Size = New System.Drawing.Size(376, 34)
        Me.mnuProfilAna_Quan.Text = "Quantitativ"
        '
        'mnuSystemGrid
        '
        Me.mnuSystemGrid.Enabled = False
        Me.mnuSystemGrid.Name = "mnuSystemGrid"
        Me.mnuSystemGrid.Size = New System.Drawing.Size(284, 34)
        Me.mnuSystemGrid.Text = "Einflussdiagramm"
        '
        'mnuArchetypes
        '
        Me.mnuArchetypes.Name = "mnuArchetypes"
        Me.mnuArchetypes.Size = New System.Drawing.Size(284, 34)
        Me.mnuArchetypes.Text = "Archetypen"
        Me.mnuArchetypes.Visible = False
        '
        'mnuDesPower
        '
        Me.mnuDesPower.Name = "mnuDesPower"
        Me.mnuDesPower.Size = New System.Drawing.Size(284, 34)
        Me.mnuDesPower.Text = "Deskriptorgewichte"
        Me.mnuDesPower.Visible = False
        '
        'mnuBooks
        '
        Me.mnuBooks.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBookOfReasons, Me.mnuBooksWorkbookColumns, Me.mnuBooksWorkbookRows})
        Me.mnuBooks.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuBooks.Name = "mnuBooks"
        Me.mnuBooks.Size = New System.Drawing.Size(77, 29)
        Me.mnuBooks.Text = "Books"
        '
        'mnuBookOfReasons
        '
        Me.mnuBookOfReasons.Enabled = False
        Me.mnuBookOfReasons.Name = "mnuBookOfReasons"
        Me.mnuBookOfReasons.Size = New System.Drawing.Size(315, 34)
        Me.mnuBookOfReasons.Text = "Buch der Gründe"
        Me.mnuBookOfReasons.Visible = False
        '
        'mnuBooksWorkbookColumns
        '
        Me.mnuBooksWorkbookColumns.Name = "mnuBooksWorkbookColumns"
        Me.mnuBooksWorkbookColumns.Size = New System.Drawing.Size(315, 34)
        Me.mnuBooksWorkbookColumns.Text = "Arbeitsbuch nach Spalten"
        '
        'mnuBooksWorkbookRows
        '
        Me.mnuBooksWorkbookRows.Name = "mnuBooksWorkbookRows"
        Me.mnuBooksWorkbookRows.Size = New System.Drawing.Size(315, 34)
        Me.mnuBooksWorkbookRows.Text = "Arbeitsbuch nach Zeilen"
        '
        'mnuPresentation
        '
        Me.mnuPresentation.Enabled = False
        Me.mnuPresentation.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuPresentation.Name = "mnuPresentation"
        Me.mnuPresentation.Size = New System.Drawing.Size(101, 29)
        Me.mnuPresentation.Text = "Presenter"
        '
        'mnuOptionen
        '
        Me.mnuOptionen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptAus, Me.mnuSchrift, Me.mnuDesTyp, Me.mnuSprache, Me.mnuMacro, Me.mnuMacroStart})
        Me.mnuOptionen.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuOptionen.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuOptionen.Name = "mnuOptionen"
        Me.mnuOptionen.Size = New System.Drawing.Size(92, 29)
        Me.mnuOptionen.Text = "&Options"
        '
        'mnuOptAus
        '
        Me.mnuOptAus.Name = "mnuOptAus"
        Me.mnuOptAus.Size = New System.Drawing.Size(299, 34)
        Me.mnuOptAus.Text = "Auswertungs-Optionen"
        '
        'mnuSchrift
        '
        Me.mnuSchrift.Name = "mnuSchrift"
        Me.mnuSchrift.Size = New System.Drawing.Size(299, 34)
        Me.mnuSchrift.Text = "Ausgabe-Optionen"
        '
        'mnuDesTyp
        '
        Me.mnuDesTyp.Name = "mnuDesTyp"
        Me.mnuDesTyp.Size = New System.Drawing.Size(299, 34)
        Me.mnuDesTyp.Text = "Deskriptor-Typen"
        '
        'mnuSprache
        '
        Me.mnuSprache.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.GermanToolStripMenuItem, Me.SpanishToolStripMenuItem})
        Me.mnuSprache.Name = "mnuSprache"
        Me.mnuSprache.Size = New System.Drawing.Size(299, 34)
        Me.mnuSprache.Text = "Sprache"
        '
        'EnglishToolStripMenuItem
        '
        Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
        Me.EnglishToolStripMenuItem.Size = New System.Drawing.Size(176, 34)
        Me.EnglishToolStripMenuItem.Text = "English"
        '
        'GermanToolStripMenuItem
        '
        Me.GermanToolStripMenuItem.Name = "GermanToolStripMenuItem"
        Me.GermanToolStripMenuItem.Size = New System.Drawing.Size(176, 34)
        Me.GermanToolStripMenuItem.Text = "German"
        '
        'SpanishToolStripMenuItem
        '
        Me.SpanishToolStripMenuItem.Name = "SpanishToolStripMenuItem"
        Me.SpanishToolStripMenuItem.Size = New System.Drawing.Size(176, 34)
        Me.SpanishToolStripMenuItem.Text = "Spanish"
        '
        'mnuMacro
        '
        Me.mnuMacro.Name = "mnuMacro"
        Me.mnuMacro.Size = New System.Drawing.Size(299, 34)
        Me.mnuMacro.Text = "Makro"
        '
        'mnuMacroStart
        '
        Me.mnuMacroStart.Name = "mnuMacroStart"
        Me.mnuMacroStart.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.mnuMacroStart.Size = New System.Drawing.Size(299, 34)
        Me.mnuMacroStart.Text = "Start Makro"
        Me.mnuMacroStart.Visible = False
        '
        'mnuInfo
        '
        Me.mnuInfo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuHilfe, Me.mnuProjectInfo, Me.mnuUeber})
        Me.mnuInfo.Font = New System.Drawing.Font("Segoe UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.mnuInfo.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.mnuInfo.Name = "mnuInfo"
        Me.mnuInfo.Size = New System.Drawing.Size(60, 29)
        Me.mnuInfo.Text = "&Info"
        '
        'mnuHilfe
        '
        Me.mnuHilfe.Name = "mnuHilfe"
        Me.mnuHilfe.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.mnuHilfe.Size = New System.Drawing.Size(296, 34)
        Me.mnuHilfe.Text = "Hilfe"
        '
        'mnuProjectInfo
        '
        Me.mnuProjectInfo.Enabled = False
        Me.mnuProjectInfo.Name = "mnuProjectInfo"
        Me.mnuProjectInfo.Size = New System.Drawing.Size(296, 34)
        Me.mnuProjectInfo.Text = "Projektinfos"
        '
        'mnuUeber
        '
        Me.mnuUeber.Name = "mnuUeber"
        Me.mnuUeber.Size = New System.Drawing.Size(296, 34)
        Me.mnuUeber.Text = "Info zu ScenarioWizard"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.BackColor = System.Drawing.SystemColors.MenuBar
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(24, 24)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton3, Me.ToolStripSeparator2, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton2, Me.ToolStripSeparator3, Me.ToolStripButton6, Me.ToolStripButton8, Me.ToolStripSeparator4, Me.ToolStripButton9, Me.ToolStripButton10})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 33)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(912, 33)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(49, 28)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(52, 28)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 33)
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(52, 28)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(52, 28)
        Me.ToolStripButton5.Text = "ToolStripButton5"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(52, 28)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 33)
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(52, 28)
        Me.ToolStripButton6.Text = "ToolStripButton6"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(52, 28)
        Me.ToolStripButton8.Text = "ToolStripButton8"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 33)
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(52, 28)
        Me.ToolStripButton9.Text = "ToolStripButton9"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(52, 28)
        Me.ToolStripButton10.Text = "ToolStripButton10"
        '
        'frmMain
        '
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ClientSize = New System.Drawing.Size(912, 585)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 7.8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Location = New System.Drawing.Point(117, 302)
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = " ScenarioWizard 5"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton9 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton10 As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuEinflAna As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEinflAnaDes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEinflAnaZusM As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEinflAnaZusP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GermanToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SpanishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKorrelationen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProfilAnaP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuScWLaden As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuImport As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuReset As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResetComment As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResetCI As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuResetScW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuSystemGrid As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuKommentareZeigen As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProjectInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStandardTest As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuStandardExec As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnsDisStdDev As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuEnsDisSigns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCISector As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
    Friend WithEvents mnuBooks As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DruckDokument As System.Drawing.Printing.PrintDocument
    Friend WithEvents mnuBookOfReasons As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPresentation As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBooksWorkbookColumns As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBooksWorkbookRows As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProfilAna_Qual1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProfilAna_Quan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDesPower As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuConSelMan As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuProfilAna_Qual2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuIndex As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuDzlList As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMacro As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMacroStart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuArchetypes As System.Windows.Forms.ToolStripMenuItem
End Class
