''' <summary>
''' Keeps the program's shared state in public module fields and loads the user-interface text for
''' one of three languages on demand. Members of a VB module are shared and visible project-wide
''' without qualification, so each field is a single process-wide instance that any form or routine
''' can read or overwrite, and nothing here orders or guards those accesses. Sprache_Deutsch,
''' Sprache_Englisch and Sprache_Spanisch each set Sprache, rewrite menu captions and tool tips on
''' frmMain inside a With block, then fill the X_ text fields, dialog filters, titles and error
''' texts. A routine overwrites only what it assigns, so any field it skips keeps the text an
''' earlier call, or the field's default, left behind.
''' </summary>
Module Variable
    ''' <summary>
    ''' VB array bounds are inclusive, so this array has 201 slots, indexes 0 to 200. The
    ''' per-descriptor arrays below (ZusName, ZusZahl, Suk, Index, Wahl, AFlag and others) stop at
    ''' 199, so a descriptor index used across them has to stay within 0 to 199.
    ''' </summary>
    Public DesName(200) As String        'Descriptor-Namen
    Public DesNameK(200) As String        'Descriptor-Kurznamen
    ''' <summary>
    ''' Nothing in this module ties this count to the array sizes; a loop from 0 to DesZahl - 1 over
    ''' the 199-bounded arrays below stays in range only while DesZahl is at most 200.
    ''' </summary>
    Public DesZahl As Integer           'Anzahl der Descriptoren
    ''' <summary>
    ''' An initialised field, not a Const: it receives this value when the module is initialised,
    ''' and any code may reassign it later, so every reader sees the current value rather than the
    ''' literal.
    ''' </summary>
    Public Code99 As Integer = -9862401 ' Kategorische Verbote
    ''' <summary>
    ''' The second bound of 9 allows ten states per descriptor, indexes 0 to 9, giving 200 × 10 =
    ''' 2,000 slots. A state index of 10 or more raises IndexOutOfRangeException, so a state count
    ''' kept in ZusZahl above 10 cannot be stored here.
    ''' </summary>
    Public ZusName(199, 9) As String   'Name der Zustände (Codierung: [i,j]: i-ter Descriptor, j-ter Zustand)
    ''' <summary>
    ''' Same [descriptor, state] layout as ZusName, so an index pair valid for one is valid for the
    ''' other and both address the same state.
    ''' </summary>
    Public ZusNameK(199, 9) As String   'Name der Zustände (Codierung: [i,j]: i-ter Descriptor, j-ter Zustand)
    ''' <summary>
    ''' Held as text in the same [descriptor, state] layout rather than as System.Drawing.Color, so
    ''' a reader has to convert each entry before drawing with it; entries never assigned are
    ''' Nothing.
    ''' </summary>
    Public ZusColor(199, 9) As String   'Color der Zustände (Codierung: [i,j]: i-ter Descriptor, j-ter Zustand)
    ''' <summary>
    ''' One count per descriptor index 0 to 199, each 0 at start; with ZusName's second bound of 9,
    ''' counts that can be backed by stored names run from 0 to 10.
    ''' </summary>
    Public ZusZahl(199) As Integer      'Zahl der Zustände des jeweiligen Descriptors
    Public ZusZahlM As Integer          'Max.Zahl der Zustände 
    ''' <summary>
    ''' Suk and Index are plain Integer arrays of 200 entries, one per descriptor index, all 0 at
    ''' start; nothing here restricts their values to particular codes, so any marking scheme lives
    ''' in the code that writes them.
    ''' </summary>
    Public Suk(199) As Integer          'Kennzeichnung der Descriptoren für Einflusssuche    
    Public Index(199) As Integer        'Descriptor ist als Indikator definiert  
    Public CIMax As Integer            'max. mögliche Zahl Vernetzungen
    Public AssCount As Integer
    ''' <summary>
    ''' 10 × 200 × 10 = 20,000 Integers, all 0 at start, so an untouched entry carries neither of
    ''' the codes named in the comment. The first bound of 9 matches AssName, AssNameK and AssType,
    ''' so the first index walks the same ten slots as those arrays, while the last two indexes
    ''' follow ZusName's [descriptor, state] layout, as AssTexte does.
    ''' </summary>
    Public ZusAss(9, 199, 9) As Integer 'Zusbestimmung über Algorithmus:Kennzeichnung der gewählten Zustände (1: legal, 2: forced)
    Public AssTexte(199, 9) As String
    ''' <summary>
    ''' AssName, AssNameK and AssType each hold ten entries, indexes 0 to 9, in step with the first
    ''' index of ZusAss.
    ''' </summary>
    Public AssName(9) As String
    Public AssNameK(9) As String
    ''' <summary>
    ''' Wahl and ZWahl hold one Integer per descriptor index 0 to 199 and start at 0, which is also
    ''' a valid state index, so a zero entry cannot on its own be told apart from a choice of the
    ''' first state.
    ''' </summary>
    Public Wahl(199) As Integer
    Public ZWahl(199) As Integer
    Public DesEdit As Integer           ' Edit Mode Descriptoren nachbearbeitet
    Public RedRow As Integer
    Public RedCol As Integer
    Public SelScnNo As Integer
    Public MacroFlag As Boolean
    ''' <summary>
    ''' Like every String field here, MacroPath is Nothing until assigned, not an empty string; VB's
    ''' = operator treats Nothing and "" as equal, but calling a member such as Length on it throws
    ''' NullReferenceException.
    ''' </summary>
    Public MacroPath As String
    Public AssSort As Integer
    Public Hello As Integer
    Public txtContext As Integer
    Public AssType(9) As Integer
    Public FileIdx As Integer
    ''' <summary>
    ''' 2,000 Boolean flags in ZusName's [descriptor, state] layout, all False until set.
    ''' </summary>
    Public AFlag(199, 9) As Boolean        ' Diagnoseflag
    Public EditMacro As Boolean
    Public ExitCom As Boolean
    Public KillCom As Boolean
    ''' <summary>
    ''' Fixed at 3 × 4 × 3 × 4 = 144 cells: first and third indexes run 0 to 2, second and fourth 0
    ''' to 3. ErgDat, declared just after CIE, has the identical shape, so ErgDat(a, b, c, d) lines
    ''' up cell for cell with CIM(a, b, c, d).
    ''' </summary>
    Public CIM(2, 3, 2, 3) As Integer  ' CI- Matrix Codierung: [0,0,1,0]: Einfluss von D(1) auf D(0), Zustand (Unterzeile) 0 auf Zustand (Spalte) 1
    ''' <summary>
    ''' Five dimensions giving 2 × 3 × 3 × 3 × 4 = 216 cells; the leading index has two slots, 0 and
    ''' 1, and the remaining four run 0–2, 0–2, 0–2 and 0–3.
    ''' </summary>
    Public CIE(1, 2, 2, 2, 3) As Integer 'Extremum gleicher CIB-Ergebnisse: [0,1,1,2,2]= Einfluss von D(1) auf D(0); A=0: Bilanzzeile: aktiv- D(0, Z=2) , passiv - D(2, Z=1). 
    '                                                                                                                                                     A=1: Sektor bei D(0, Z=1) - D(2, Z=2)
    Public ErgDat(2, 3, 2, 3) As Integer 'Punktdaten der letzten CIB-Auswertung
    ''' <summary>
    ''' 2,001 Single values, indexes 0 to 2000, all 0 at start; Single keeps about seven significant
    ''' digits, so larger sums stored here lose their low digits. ZWert has the same size and
    ''' precision.
    ''' </summary>
    Public YWert(2000) As Single       'Wert der Indikatoren bei Bildung der Szenarienliste 
    Public ZWert(2000) As Single
    ''' <summary>
    ''' 3 × 3 = 9 strings, indexes 0 to 2 in each dimension, all Nothing until assigned.
    ''' </summary>
    Public Texte(2, 2) As String
    ''' <summary>
    ''' In VB.NET an As clause applies to every name listed before it in the same declaration, so
    ''' all three are Boolean and start False; the same holds for each comma-separated declaration
    ''' below, including the long X_ lists, where every name is a String.
    ''' </summary>
    Public OptAus1, OptAus2, OptAus3 As Boolean
    Public OptDesTyp1, OptDesTyp2, OptDesTyp3, OptDesTyp4 As Boolean
    ''' <summary>
    ''' Seven independent Booleans; nothing here keeps at most one of them True, so any exclusivity
    ''' between the sort options depends on the code that sets them.
    ''' </summary>
    Public OptSort1, OptSort2, OptSort3, OptSort4, OptSort5, OptSort6, OptSort7 As Boolean
    ''' <summary>
    ''' The Boolean flags from here down are plain fields starting False; this module never sets or
    ''' clears them, so their meaning comes entirely from the code that writes them.
    ''' </summary>
    Public CIMFlag As Boolean
    Public CimMod As Boolean
    Public DzlMod As Boolean
    Public CimOpen As Boolean
    Public DZLOpen As Boolean
    Public ModSave As Boolean
    Public Solver As Boolean
    Public ForceFlag As Boolean
    Public CycleFlag As Boolean
    Public BreakFlag As Boolean
    Public SelectManag As Boolean
    Public EssayFlag As Boolean
    Public UseCommentFlag As Boolean
    Public FilterFlag As Boolean
    Public optSelManDiv As Boolean
    Public optSelManNum As Boolean
    Public optSelManRes As Boolean
    Public optSmartSelection As Boolean
    Public SelManDiv As Integer
    Public SelManNum As Integer
    Public FlagIndex As Boolean
    Public FlagBasic As Boolean
    ''' <summary>
    ''' Typed as Object, so it can hold any instance; member calls made through it are bound at run
    ''' time, need Option Strict Off in the calling file, and fail with MissingMemberException when
    ''' the stored object lacks the member.
    ''' </summary>
    Public frm As Object
    Public Diag As Integer
    ''' <summary>
    ''' The three weight arrays differ in size: G_Diag and B_Diag hold 200 entries (0 to 199),
    ''' P_Diag holds 101 (0 to 100).
    ''' </summary>
    Public G_Diag(199) As Integer 'Gewichte der Szenarien/Cluster
    Public P_Diag(100) As Integer 'Gewichte des Problemfelds
    Public B_Diag(199) As Integer 'Gewichte der Szenarien-Basen
    Public Z_Diag As Integer
    Public T_Diag As String
    Public GewFlag As Boolean
    Public GrdFlag As Boolean
    Public GrafFlag As Boolean
    Public AbsFlag As Boolean
    Public KonFlag As Boolean
    Public ProtFlag As Boolean
    Public SukProtFlag As Boolean
    Public WahlFlag As Boolean
    Public CIMDateiName As String
    Public LimitZusZahl As Integer
    ''' <summary>
    ''' All four are Boolean through the shared As clause and start False.
    ''' </summary>
    Public OptLeerspalte, OptLeersektor, OptExpBalRow, OptTabMerge As Boolean
    Public ProtName As String
    Public OptWeight As Integer
    Public MyScenNr As Integer
    ''' <summary>
    ''' EnsName and EnsPath are parallel arrays of 101 strings, indexes 0 to 100; entry i of one
    ''' belongs with entry i of the other, and nothing here records how many are in use, so both
    ''' have to be written together.
    ''' </summary>
    Public EnsName(100) As String
    Public EnsPath(100) As String
    ''' <summary>
    ''' Eight flags, indexes 0 to 7, all False at start.
    ''' </summary>
    Public EnsAusw(7) As Boolean
    Public DesS As Integer
    Public DesZ As Integer
    Public OptSuk As Integer
    Public SGrad As Integer
    Public JaNein As Integer
    Public SukProtNum As Integer
    Public FactorType As Integer
    Public SukProt As String
    ''' <summary>
    ''' Sprache_Deutsch, Sprache_Englisch and Sprache_Spanisch below set this to 1, 2 and 3; it
    ''' reads 0 until one of them has run.
    ''' </summary>
    Public Sprache As Integer
    ''' <summary>
    ''' Inside a form, an unqualified Cursor resolves to the form's own Cursor property first,
    ''' because members of the enclosing type take precedence over module members; from there this
    ''' field is reached only as Variable.Cursor.
    ''' </summary>
    Public Cursor As Integer
    Public EnsZahl As Integer
    Public EnsZahl0 As Integer
    Public SznZahl As Integer
    Public SznZahl0 As Integer
    Public SznZahl1 As Integer
    Public Imax As Integer
    Public WTmin As Integer
    Public Nmin As Integer
    Public EditKontext As Integer
    Public FilterContext As Integer
    ''' <summary>
    ''' Declared without bounds, so each of these arrays is Nothing until a ReDim or an assignment
    ''' gives it storage; reading an element or its Length before that throws
    ''' NullReferenceException, and ReDim without Preserve discards earlier contents.
    ''' </summary>
    Public SznList() As String
    Public SznTitel() As String
    Public SznList0() As String
    Public SznList1() As String
    Public SznTitel0() As String
    Public SznTitel1() As String
    Public IK_Anzahl As Integer
    ''' <summary>
    ''' WT, KO and NIK have counterparts with suffix 0 (W0, KO0, NIK0, IdxS0) and suffix 1 (W1, KO1,
    ''' NIK1); nothing here ties the lengths within a set together, so code that sizes one member
    ''' has to size its siblings alike before indexing them in step.
    ''' </summary>
    Public WT() As Integer
    Public KO() As Integer
    Public NIK() As Integer
    Public Dpi As Double
    ''' <summary>
    ''' Two-dimensional and unallocated; ReDim Preserve may change only the last dimension, so
    ''' growing the first dimension needs a fresh ReDim and a copy of the old contents.
    ''' </summary>
    Public IdxS(,) As Integer
    Public W0() As Integer
    Public KO0() As Integer
    Public NIK0() As Integer
    Public IdxS0(,) As Integer
    Public W1() As Integer
    Public KO1() As Integer
    Public NIK1() As Integer
    ''' <summary>
    ''' Double arrays, unallocated like the others above; Double keeps about 15 to 16 significant
    ''' digits, unlike the Single values in YWert and ZWert.
    ''' </summary>
    Public E() As Double
    Public IK() As Double
    Public gList() As Double
    Public gList0() As Double
    Public gList1() As Double
    Public Offset As Integer
    ''' <summary>
    ''' VB checks Integer arithmetic for overflow by default, so a sum passing 2,147,483,647 raises
    ''' OverflowException unless those checks are turned off for the project.
    ''' </summary>
    Public PunktSumme As Integer 'Integer - Wert bei Formel unkorrekt
    Public ProfilAnaType As Integer
    ''' <summary>
    ''' Long is 64-bit, so run counts up to 9,223,372,036,854,775,807 fit here, while the Integer
    ''' fields around it top out at 2,147,483,647.
    ''' </summary>
    Public N_MonteCarlo As Long
    Public NumberFlag As Integer
    Public SzenTab(,) As Integer
    ''' <summary>
    ''' 100 slots, indexes 0 to 99. Sprache_Deutsch and Sprache_Englisch write only entry 41;
    ''' Sprache_Spanisch writes entries 1 to 95. Entries no routine has written stay Nothing, and
    ''' entries written by the Spanish routine keep its text after a later switch to German or
    ''' English.
    ''' </summary>
    Public X_Report(99) As String
    Public SystemPfad As String
    Public EnsFilePath As String
    Public GraphType As Integer
    Public ProfilType As Integer
    ''' <summary>
    ''' Color is a structure, so this field always holds a value; until assigned it equals
    ''' Color.Empty, whose IsEmpty property is True.
    ''' </summary>
    Public ColorSelect As System.Drawing.Color
    ''' <summary>
    ''' Three-dimensional and unallocated; all three bounds come from whatever ReDim sizes it.
    ''' </summary>
    Public EnsText(,,) As String
    Public T_Tableau As String
    Public ScnFilter(,) As Boolean
    ''' <summary>
    ''' The error texts from here to ZusFehler are filled by each language routine; before one runs
    ''' they are Nothing, and a message built from them would show no text.
    ''' </summary>
    Public Ladefehler As String
    Public Speicherfehler As String
    Public Signaturfehler As String
    Public DesFehler As String
    Public ZusFehler As String
    ''' <summary>
    ''' DZLFilter, CIMFilter, SCWFilter and SLMFilter get file-dialog filter strings of the form
    ''' description|pattern|description|pattern used by the Filter property of the .NET file
    ''' dialogs; EnsFilter1 and EnsFilter2 get only a description each, with no | separator.
    ''' </summary>
    Public DZLFilter As String
    Public CIMFilter As String
    Public SCWFilter As String
    Public SLMFilter As String
    Public EnsFilter1 As String
    Public EnsFilter2 As String
    ''' <summary>
    ''' Each language routine puts load-dialog titles in the fields ending in L and in SLMTitel, and
    ''' save-dialog titles in those ending in S.
    ''' </summary>
    Public DZLTitelL As String
    Public SCWTitelL As String
    Public CIMTitelL As String
    Public DZLTitelS As String
    Public SCWTitelS As String
    Public CIMTitelS As String
    Public SLMTitel As String
    ''' <summary>
    ''' Start-screen texts; each language routine sets all three.
    ''' </summary>
    Public X_Start_lblFentezo As String
    Public X_Start_lblMeldetix As String
    Public X_Start_lblProgramm As String
    ''' <summary>
    ''' Texts for the ensemble selection dialog; an &amp; inside a caption marks the letter after it
    ''' as the keyboard access key, so "A&amp;lle" underlines l and reacts to Alt+L.
    ''' </summary>
    Public X_EnsLad As String
    Public X_EnsLad_lbl1 As String
    Public X_EnsLad_lbl2 As String
    Public X_EnsLad_lbl3 As String
    Public X_EnsLad_cmdAlle As String
    Public X_EnsLad_cmdBreak As String
    Public X_EnsLad_cmdOK As String
    Public X_EnsLad_cmdWeg As String
    Public X_EnsLad_cmdZu As String
    Public X_Ende As String
    Public X_Warn As String
    Public X_WarnCim As String
    Public X_WarnDzl As String
    Public X_WarnDzlCim As String
    Public X_WarnScw As String
    Public X_CimEnde As String
    Public X_Ja As String
    Public X_Nein As String
    Public X_DzlEdit_msg1 As String
    Public X_DzlEdit_msg2 As String
    Public X_DzlEdit As String
    Public X_DzlEdit_cmdCut, X_DzlEdit_cmdEnde, X_DzlEdit_cmdColor As String
    Public X_DzlEdit_cmdNeu, X_DzlEdit_cmdKNamen, X_DzlEdit_cmdLNamen, X_DzlEdit_DesFeld, X_DzlEdit_ZusFeld As String
    Public X_DzlEdit_msg3, X_DzlEdit_msg4, X_DzlEdit_msg5, X_DzlEdit_msg6 As String
    Public X_DzlEdit_msg7, X_DzlEdit_msg8 As String
    Public X_Edit_cmdDruck, X_Edit_cmdEnde, X_Edit_cmdTest As String
    Public X_PInfo As String
    Public X_Standard_msg1, X_Standard_msg2 As String
    Public X_Faktor, X_Faktor_lblFaktor As String
    Public X_Fig_Bilanz, X_Ensemble_Mittel, X_Ensemble_Dissens, X_Zufall As String
    Public X_WarnZufall, X_Zusbest, X_EinflAna_MaxSzen As String
    Public X_frmSAusgabe, X_frmWAusgabe As String
    Public X_frmSAusgabe_Drucken, X_frmSAusgabe_SA, X_frmSAusgabe_LT, X_frmSAusgabe_Speichern, X_frmSAusgabe_Statistik As String
    Public X_frmSAusgabe_Filter, X_frmSAusgabe_Ko As String
    Public X_Filter_lbl As String
    Public X_Filter_frm As String
    Public X_frmSAusgabe_Tableau, X_frmSAusgabe_Map As String
    Public X_frmSAusgabe_Proto1, X_frmSAusgabe_Proto2, X_frmSAusgabe_Proto3, X_frmSAusgabe_Proto4 As String
    Public X_PInfo_Points, X_PInfo_Points_99 As String
    Public X_frmSAusgabe_Proto6, X_frmSAusgabe_Proto6a, X_frmSAusgabe_Proto7, X_frmSAusgabe_Proto8, X_frmSAusgabe_Proto9, X_frmSAusgabe_Proto9a As String
    Public X_frmSAusgabe_Proto10, X_frmSAusgabe_Proto11, X_frmSAusgabe_Proto11a As String
    Public X_frmSAusgabe_Proto12, X_frmSAusgabe_Proto12a As String
    Public X_frmSAusgabe_Proto16, X_frmSAusgabe_Proto16a As String
    Public X_frmSAusgabe_Proto13a, X_frmSAusgabe_Proto13b, X_frmSAusgabe_Proto14 As String
    Public X_frmSAusgabe_Proto15, X_frmSAusgabe_Proto21, X_frmSAusgabe_Proto22 As String
    Public X_frmSAusgabe_Proto23, X_frmProgress As String
    Public X_UseComment As String
    Public X_TableauHeadrow As String
    Public X_Assess_mnu, X_Assess_cmdDel, X_Assess_cmdIns, X_Assess_cmdCol As String
    Public X_Assess_Select, X_Assess_Rename1, X_Assess_Rename2, X_Assess_Rename3 As String
    Public X_Assess_Delete, X_Assess_Insert, X_Assess_Color, X_Assess_Column As String
    Public X_SLM As String
    Public X_SaveSLM As String
    Public X_TypChange As String
    Public X_RandCon As String
    Public X_frmOptEnsStat As String
    Public X_frmOptEnsStat_optText, X_frmOptEnsStat_optGraf As String
    Public X_frmOptEnsStat_optGew, X_frmOptEnsStat_optUng, X_frmOptEnsStat_optAbs, X_frmOptEnsStat_optRel As String
    Public X_Zusstat1, X_Zusstat2, X_Zusstat3 As String
    Public X_frmGrafik As String
    Public X_GSpeicher1, X_GSpeicher2, X_GSpeicher3, X_GSpeicher4 As String
    Public X_frmTableau_Sort As String
    Public X_frmTableau_lblSznWahl, X_frmTableau_lblDesWahl, X_frmTableau_Index As String
    Public X_frmAusgabe As String
    Public X_frmAusgabe_cmdDruck, X_frmAusgabe_cmdExit As String
    Public X_AlleAttraktoren1, X_AlleAttraktoren2, X_AlleAttraktoren3, X_AlleAttraktoren4, X_AlleAttraktoren5 As String
    Public X_AlleAttraktoren6, X_AlleAttraktoren7 As String
    Public X_frmSchritt, X_frmSchritt_cmdTest1 As String
    Public X_frmSchritt_Titel, X_frmSchritt_Bilanz As String
    Public X_frmSchritt_Prot, X_frmSchritt_Komm, X_frmSchritt_Exp As String 'Exp Button
    Public X_frmSukProt_Titel As String
    Public X_frmSchritt_OptRows As String
    Public X_KonsStat1, X_KonsStat2, X_KonsStat2a, X_KonsStat2b, X_KonsStat2c, X_KonsStat3 As String
    Public X_KonsStat4, X_KonsStat5, X_KonsStat6, X_KonsStat7, X_KonsStat8 As String
    Public X_KonsStat9a, X_KonsStat9b As String
    Public X_frmOptEnsLoe, X_frmOptEnsLoe_lbl1, X_frmOptEnsLoe_lbl2, X_frmOptEnsLoe_cmdOK As String
    Public X_EnsLoes1, X_EnsLoes2, X_EnsLoes3, X_EnsLoes4, X_EnsLoes5, X_EnsLoes6, X_EnsLoes7 As String
    Public X_ProfilQual, X_ProfilQuan, X_ProfilTyp1, X_ProfilTyp2, X_Pathway As String
    Public X_frmOptAus, X_frmOptAus_lblDiagonale, X_frmOptAus_Gewicht, X_frmOptAus_Gewicht_a, X_frmOptAus_Gewicht_b As String
    Public X_frmOptAus_Gewicht_c, X_frmOptAus_Gewicht_d, X_frmOptAus_Zyklen, X_frmOptAus_SelMan As String
    Public X_frmOptAus_frmKons, X_frmOptAus_opt1, X_frmOptAus_opt2, X_frmOptAus_opt3 As String
    Public X_frmOptAus_Suk, X_frmOptAus_Suk1, X_frmOptAus_Suk2, X_frmOptAus_Suk3, X_frmOptAus_Suk4, X_frmOptAus_Suk5 As String
    Public X_frmOptAus_frmLoes, X_frmOptAus_opt4, X_frmOptAus_opt5 As String
    Public X_frmFont, X_frmFont_lblFont, X_frmFont_frmForm, X_frmFont_opt1, X_frmFont_opt2, X_frmFont_opt3 As String
    Public X_frmFont_frmSort, X_frmFont_optKeine, X_frmFont_optCode, X_frmFont_optGewicht As String
    Public X_frmFont_optK, X_frmFont_optID, X_frmFont_optWT, X_frmFont_Datei As String
    Public X_ProtDatei As String
    Public X_Leerspalte, X_Leersektor, X_ExpBalRow, X_TabMerge As String
    Public X_frmFont_Display, X_frmFont_CIFormat, X_frmFont_Number, X_frmFont_Points, X_frmFont_Color As String
    Public X_Muster_Titel, X_frmMuster_DesTyp1, X_frmMuster_DesTyp2, X_frmMuster_DesTyp3, X_frmMuster_DesTyp4 As String
    Public X_Hilfe As String
    Public X_Overflow As String
    Public X_ResetComment As String
    Public X_ResetCI As String
    Public X_ResetScW As String
    Public X_Info, X_Info_lblInfo1, X_Info_lblInfo2, X_Info_lblInfo3 As String
    Public X_PInfo_Name, X_PInfo_DesZahl, X_PInfo_ZusZahl, X_PInfo_ZusVek_a, X_PInfo_ZusVek_b As String
    Public X_PInfo_NConfig, X_PInfo_EmptySec_a, X_PInfo_EmptySec_b, X_PInfo_EmptySec_c  As String
    Public X_PInfo_CI_a, X_PInfo_CI_b, X_PInfo_CI_c, X_PInfo_CI_d, X_PInfo_CI_e, X_PInfo_CI_f As String
    Public X_PInfo_ADes_a, X_PInfo_ADes_b, X_PInfo_ADes_c, X_PInfo_PDes_a, X_PInfo_PDes_b, X_PInfo_PDes_c As String
    Public X_PInfo_Ind As String
    Public X_VarStat1, X_VarStat2, X_VarStat3, X_VarStat4, X_VarStat5, X_VarStat6 As String
    Public X_EditSec_Name, X_EditSec_Tit1, X_EditSec_Tit3, X_EditSec_SelRow As String
    Public X_EditSec_SelCol, X_EditSec_Exp, X_EditSec_Save As String
    Public X_Quota1, X_Quota2, X_Quota3 As String 'wenn Komm in Sektor   
    Public X_frmConSelMan_On, X_frmConSelMan_Div, X_frmConSelMan_DivTxt, X_frmConSelMan_Num As String
    Public X_frmConSelMan_NumTxt, X_frmConSelMan_Res As String
    Public FullFlag As Boolean
    Public X_SelMan_1, X_SelMan_2, X_SelMan_3, X_SelMan_4 As String
    Public X_SelMan_Msg_1, X_SelMan_Msg_2, X_SelMan_Msg_3 As String
    Public X_Dist_1, X_Dist_2, X_Dist_3, X_Dist_4, X_Dist_5, X_Dist_6, X_Dist_7 As String
    Public X_SystemGrid_Active, X_SystemGrid_Passive, X_SysGrid1 As String
    Public X_WorkBook_01, X_WorkBook_02, X_WorkBook_03 As String
    Public X_WorkBook_04 As String
    Public X_WorkBook_05 As String
    Public X_WorkBook_06 As String
    Public X_WorkBook_07 As String
    Public X_WorkBook_08 As String
    Public X_WorkBook_09 As String
    Public X_WorkBook_10 As String
    Public X_WorkBook_11 As String
    Public X_WorkBook_12 As String
    Public X_WorkBook_13 As String
    Public X_WorkBook_14 As String
    Public X_WorkBook_15 As String
    Public X_WorkBook_16 As String
    Public X_BookOfReasons_02 As String
    Public X_Pres_Titel As String
    Public X_PresMenuAbout As String
    Public X_PresMenuDes As String
    Public X_PresMenuData As String
    Public X_PresMenuTab As String
    Public X_PresMenuInside As String
    Public X_PresMenuMy As String
    Public X_PresConsCheck1 As String
    Public X_PresConsCheck2 As String
    Public X_PresData1 As String
    Public X_PresData2 As String
    Public X_PresData3 As String
    Public X_PresSave As String
    Public X_ScenJust As String
    Public X_ScenJustLink As String
    Public X_ImpDia1 As String
    Public X_ImpDia2 As String
    Public X_ImpDia3 As String
    Public X_Macro As String
    Public X_Map_Type As String
    Public X_Map_Compare As String
    Public X_Map_Label As String
    Public X_Map_Heatmap As String
    Public X_Map_cmdSave As String
    Public X_Map_cmdTable As String
    Public X_Map_Type1 As String
    Public X_Map_Type2 As String
    Public X_Map_Type3 As String
    Public X_Map_TypeX As String
    Public X_Map_TypeY As String
    Public X_Map_DecompX As String
    Public X_Map_DecompY As String
    Public X_Map_Flip As String
    Public X_Map_FlipV As String
    Public X_Map_FlipH As String
    Public X_Map_Compare_chk As String
    Public X_Map_Compare_Error As String
    Public X_Map_Compare_cmd As String
    Public X_Map_Compare_exCur As String
    Public X_Map_Compare_exRef As String
    Public X_Map_Compare_sh As String
    Public X_Map_Label_NR As String
    Public X_Map_Label_NT As String
    Public X_Map_Label_TI As String
    Public X_Map_Label_NO As String
    Public X_Map_Cor As String
    Public X_Map_Heatmap_Source As String
    Public X_Map_Heatmap_Color As String
    Public X_Map_Heatmap_Mono As String
    Public X_Map_Exit As String
    Public X_Map_Details As String
    ''' <summary>
    ''' Six entries, indexes 0 to 5; across the three language routines, entries 1 to 5 receive the
    ''' same text and the same abbreviations, and only entry 0 changes with the language.
    ''' </summary>
    Public X_Type(5) As String
    Public X_TypeK(5) As String

#Region "CommonLanguag"
    ''' <summary>
    ''' Switches the program to German: records Sprache = 1, rewrites the captions of frmMain's
    ''' menus and the tool tips of its tool-strip buttons, then assigns German text to the X_
    ''' fields, dialog filters, titles and error messages. It reads and writes members of frmMain,
    ''' so that form's menu and tool-strip items must exist when it runs. Calling it twice stores
    ''' the same values again.
    ''' </summary>
    Sub Sprache_Deutsch()
        Sprache = 1
        ' Multi-line texts here and below are built by concatenating literals with vbLf and vbCr
        ' between the lines.
        X_Start_lblFentezo = "Example Institute"
        X_Start_lblMeldetix = "ScenarioWizard 5.33" & vbLf & vbCr
        X_Start_lblProgramm = "Qualitative Szenario-Analyse" & vbLf & vbCr & "mit der Cross-Impact-Bilanz-Methode"
        ' The With block evaluates frmMain once and each leading dot below refers to it; every
        ' assignment only changes one Text or ToolTipText property, so their order inside the
        ' block has no effect.
        With frmMain
            ' The & before a letter marks it as the menu's access key, so "&Datei" opens with
            ' Alt+D; a caption without & gets no access key.
            .mnuDatei.Text = "&Datei"
            .mnuLaden.Text = "Laden..."
            .mnuScWLaden.Text = "...Projektdatei"
            .mnuEnsembleLaden.Text = "...Ensemble"
            .mnuSlmLaden.Text = "...Lösungsliste"
            .mnuImport.Text = "...Importieren"
            .mnuSpeichern.Text = "Speichern..."
            .mnuDzlSpeichern.Text = "...Projektdatei"
            .mnuExport.Text = "...Export"
            .mnuEnde.Text = "Ende"
            .mnuBearbeiten.Text = "&Bearbeiten"
            .mnuDzlBearbeiten.Text = "Analysestruktur bearbeiten"
            .mnuDzlList.Text = "Analysestruktur anzeigen"
            .mnuCiBearbeiten.Text = "CI-Matrix"
            .mnuCISector.Text = "CI-Sektor"
            .mnuIndex.Text = "Indikatoren"
            .mnuCiStandard.Text = "Standardisierung"
            .mnuStandardTest.Text = "Standardisierung prüfen"
            .mnuStandardExec.Text = "Standardisierung durchführen"
            .mnuFaktor.Text = "Faktormultiplikation"
            .mnuTransponieren.Text = "Transponieren"
            .mnuCiEnsMit.Text = "Ensemblesumme"
            .mnuCIEnsDis.Text = "Ensembledissens"
            .mnuEnsDisStdDev.Text = "Standardabweichungen"
            .mnuEnsDisSigns.Text = "Vorzeichenabweichungen"
            .mnuZufall.Text = "Zufallsmatrix erzeugen"
            .mnuZusBest.Text = "Variante einprägen"
            .mnuKommentareZeigen.Text = "Essays anzeigen"
            .mnuAuswertung.Text = "&Auswertung"
            .mnuCiStatAtt.Text = "Konsistente Szenarien"
            .mnuCiEinzel.Text = "Wirkungsbilanzen"
            .mnuKonsStat.Text = "Statistik"
            .mnuEinflAna.Text = "Einfluss-Stärken"
            .mnuEinflAnaDes.Text = "Deskriptoren"
            .mnuEinflAnaZusP.Text = "Variante erzwingen"
            .mnuEinflAnaZusM.Text = "Variante ausschließen"
            .mnuProfilAnaP.Text = "Einflussprofil"
            .mnuProfilAna_Qual1.Text = "Qualitativ (Variante erzwingen)"
            .mnuProfilAna_Qual2.Text = "Qualitativ (Variante unterdrücken)"
            .mnuProfilAna_Quan.Text = "Quantitativ"
            .mnuKorrelationen.Text = "Korrelationen"
            .mnuSystemGrid.Text = "Aktiv-Passiv-Summen"
            .mnuArchetypes.Text = "Archetypen"
            .mnuDesPower.Text = "Deskriptorgewichte"
            .mnuOptionen.Text = "&Optionen"
            .mnuOptAus.Text = "Auswertungs-Optionen"
            .mnuSchrift.Text = "Ausgabe-Optionen"
            .mnuDesTyp.Text = "Deskriptor-Typ"
            .mnuConSelMan.Text = "Auswahlmanager"
            .mnuSprache.Text = "Sprache"
            ' The three language items are captioned in the current language, so after this call
            ' they read Deutsch, Englisch and Spanisch.
            .GermanToolStripMenuItem.Text = "Deutsch"
            .EnglishToolStripMenuItem.Text = "Englisch"
            .SpanishToolStripMenuItem.Text = "Spanisch"
            .mnuBooks.Text = "Bücher"
            .mnuBooksWorkbookColumns.Text = "Arbeitsbuch nach Spalten"
            .mnuBooksWorkbookRows.Text = "Arbeitsbuch nach Zeilen"
            .mnuBookOfReasons.Text = "Buch der Gründe"
            .mnuPresentation.Text = "Präsentation"
            .mnuInfo.Text = "&Info"
            .mnuHilfe.Text = "Hilfe" 'Help
            .mnuProjectInfo.Text = "Projektinformationen"
            .mnuUeber.Text = "Info zu ScenarioWizard" 'About ScenarioWizard
            .mnuReset.Text = "Rücksetzen" 'Reset
            .mnuResetComment.Text = "...Essays löschen"
            .mnuResetCI.Text = "...Cross-Impact Daten löschen"
            .mnuResetScW.Text = "...ScenarioWizard zurücksetzen"
            .mnuMacro.Text = "Makro"
            ' Only the tool tips of the tool-strip buttons change here; this routine leaves their
            ' images and Text untouched.
            .ToolStripButton1.ToolTipText = "Projekt laden"
            .ToolStripButton3.ToolTipText = "Projekt speichern"
            .ToolStripButton4.ToolTipText = "Struktur bearbeiten"
            .ToolStripButton5.ToolTipText = "Matrix bearbeiten"
            .ToolStripButton2.ToolTipText = "Feld bearbeiten"
            .ToolStripButton6.ToolTipText = "Konsistente Szenarien bestimmen"
            .ToolStripButton8.ToolTipText = "Wirkungsbilanzen"
            .ToolStripButton9.ToolTipText = "Optionen Auswertung"
            .ToolStripButton10.ToolTipText = "Optionen Ausgabe"
        End With
        ' Each filter string pairs a description with a pattern, separated by |; this one yields
        ' two choices, the first showing only *.scw files and the second, "*.*", showing every
        ' file.
        SCWFilter = "Projektdateien (*.scw)|*.scw|Alle Dateien (*.*)|*.*"
        SCWTitelL = "Projektdatei laden"
        ' The load warnings put the question after a single vbLf, so it appears on its own line
        ' below the warning.
        X_WarnScw = "Ungespeicherte Daten gehen verloren!" & vbLf & "Ladevorgang fortsetzen?"
        DZLFilter = "DA-Listen (*.dzl)|*.dzl|Alle Dateien (*.*)|*.*"
        DZLTitelL = "Deskriptor-Varianten-Liste laden"
        X_WarnDzl = "Ungespeicherte Daten gehen verloren!" & vbLf & "DVL-Ladevorgang fortsetzen?"
        Signaturfehler = "Keine gültige ScenarioWizard-Datei"
        Ladefehler = "Lade-Prozedur abgebrochen!"
        CIMFilter = "CI-Matrizen (*.cim)|*.cim|Alle Dateien (*.*)|*.*"
        CIMTitelL = "Cross-Impact-Matrix laden"
        X_WarnCim = "Ungespeicherte Daten gehen verloren!" & vbLf & "Ladevorgang fortsetzen?"
        DesFehler = "Falsche Deskriptorenzahl"
        ZusFehler = "Falsche Zustandsstruktur"
        ' Window titles such as X_EnsLad, X_DzlEdit, X_Faktor, X_frmSAusgabe and X_frmOptAus start
        ' with a space in all three routines; the space is part of the literal and shows wherever
        ' the text is displayed.
        X_EnsLad = " Ensemble-Mitglieder auswählen"
        X_EnsLad_lbl1 = "Verzeichnis:"
        X_EnsLad_lbl2 = "Datei:"
        X_EnsLad_lbl3 = "Ensemble:"
        ' "A&lle" makes l, not A, the access key, unlike the neighbouring captions that put & on
        ' their first letter.
        X_EnsLad_cmdAlle = "A&lle"
        X_EnsLad_cmdBreak = "&Abbrechen"
        X_EnsLad_cmdOK = "&OK"
        X_EnsLad_cmdWeg = "&Entfernen"
        X_EnsLad_cmdZu = "&Hinzufügen"
        EnsFilter1 = "Alle ScW-Dateien (*.scw)"
        EnsFilter2 = "Alle Dateien (*.*)"
        SLMFilter = "Lösungsliste (*.sl)|*.sl|Alle Dateien (*.*)|*.*"
        SLMTitel = "Lösungsliste laden"
        X_WarnDzlCim = "Ungespeicherte Daten gehen verloren!" & vbLf & "Import fortsetzen?"
        SCWTitelS = "Projektdatei speichern"
        DZLTitelS = "Deskriptor-Varianten-Liste speichern"
        Speicherfehler = "Speicher-Prozedur abgebrochen!"
        CIMTitelS = "Cross-Impact-Matrix speichern"
        ' The three reset prompts ask the question first and put the note about unsaved data on
        ' the next line.
        X_ResetComment = "Erläuterungstexte löschen?" & vbLf & "Ungesicherte Texte gehen verloren."
        X_ResetCI = "Cross-Impact Daten löschen?" & vbLf & "Ungesicherte CI-Daten gehen verloren."
        X_ResetScW = "ScenarioWizard zurücksetzen?" & vbLf & "Ungesicherte Daten gehen verloren."
        ' X_Warn ends with two vbLf, so text appended to it starts after a blank line; appending
        ' X_Ende, for instance, gives the two warning lines, an empty line and then "Sitzung
        ' beenden?".
        X_Warn = "Speichern Sie Ihre Daten" & vbLf & "bevor Sie die Sitzung beenden." & vbLf & vbLf
        X_Ende = "Sitzung beenden?"
        X_CimEnde = "Änderungen verwerfen?"
        ' The & marks J and N as access keys wherever these texts become button captions.
        X_Ja = "&Ja"
        X_Nein = "&Nein"
        X_DzlEdit_msg1 = "CIM mitbearbeiten?" & vbLf & "(andernfalls wird CIM gelöscht)"
        X_DzlEdit_msg2 = " DVL bearbeiten"
        X_DzlEdit = " Analysestruktur bearbeiten"
        X_DzlEdit_cmdCut = "&Löschen"
        X_DzlEdit_cmdEnde = "&Schließen"
        X_DzlEdit_cmdNeu = "&Einfügen"
        X_DzlEdit_cmdKNamen = "&Kurz"
        X_DzlEdit_cmdLNamen = "Lan&g"
        X_DzlEdit_cmdColor = "&Farbe"
        X_DzlEdit_DesFeld = "Deskriptoren:"
        X_DzlEdit_ZusFeld = "Variante von "
        ' msg3, msg4 and msg5 are pieces of one question: only msg5 holds the closing bracket that
        ' msg3 and msg4 open, and German puts the verb into msg5 ("] löschen?") while msg8 is
        ' empty. Joined as msg8 & msg4 & "A" & msg5, the German text reads "Deskriptor [A]
        ' löschen?".
        X_DzlEdit_msg3 = "Variante ["
        X_DzlEdit_msg4 = "Deskriptor ["
        X_DzlEdit_msg5 = "] löschen?"
        X_DzlEdit_msg6 = "Komma-, Semikolon und Anführungszeichen sind in Deskriptor- oder Variantennamen unzulässig"
        X_DzlEdit_msg7 = "Maximale Variantenzahl erreicht"
        X_DzlEdit_msg8 = ""
        X_Edit_cmdDruck = "D&rucken"
        X_Edit_cmdEnde = "&Übernehmen"
        X_Edit_cmdTest = "&Prüfen"
        X_PInfo = "Projektbeschreibung"
        ' X_EditSec_Tit1 and X_EditSec_Tit3 are lead-ins with no trailing space, so a space and a
        ' name have to be placed after each; "Einfluss von", a name, "auf" and a second name form
        ' the section heading.
        X_EditSec_Name = "Sektor bearbeiten"
        X_EditSec_Tit1 = "Einfluss von"
        X_EditSec_Tit3 = "auf"
        X_EditSec_SelRow = "Auswahl Zeile (Einflussquelle)"
        X_EditSec_SelCol = "Auswahl Spalte (Einflussziel)"
        X_EditSec_Exp = "Begründungen:"
        X_EditSec_Save = "DATEN GESPEICHERT"
        ' Each quota text starts with ": " and has no subject of its own, so it reads only after
        ' some preceding marker or label.
        X_Quota1 = ": keine Daten, kein Text"
        X_Quota2 = ": Daten oder Text"
        X_Quota3 = ": Daten und Text"
        X_Type(0) = "Indikator"
        X_Type(1) = "Desirability"
        X_Type(2) = "Change"
        X_Type(3) = "Surprise"
        X_Type(4) = "Opportunity"
        X_Type(5) = "Risk"
        X_TypeK(0) = "Ind"
        X_TypeK(1) = "Dsr"
        X_TypeK(2) = "Chg"
        X_TypeK(3) = "Srp"
        X_TypeK(4) = "Opp"
        X_TypeK(5) = "Rsk"
        X_Assess_Select = "Indikator-Typ"
        X_Assess_Rename1 = "Indikator-Name"
        X_Assess_Rename2 = "Name"
        X_Assess_Rename3 = "Abk."
        X_Assess_Delete = "Indikator löschen"
        X_Assess_Insert = "Neuen Indikator hinzufügen"
        X_Assess_Color = "Farbcodierung"
        X_Assess_Column = "Spalte"
        X_Assess_cmdDel = "Löschen"
        X_Assess_cmdIns = "Einfügen"
        X_Assess_cmdCol = "Übernehmen"
        ' Both standardisation messages state the matrix status first and put the consequence or
        ' question after a vbLf.
        X_Standard_msg1 = "Matrix ist bereits standardisiert." & vbLf & "Standardisierung abgebrochen!"
        X_Standard_msg2 = "Matrix ist nicht standardisiert." & vbLf & "Standardisierung ausführen?"
        X_Faktor = " Faktormultiplikation"
        X_Faktor_lblFaktor = "Faktor:"
        X_Ensemble_Mittel = "Ensemble-Summe"
        X_Ensemble_Dissens = "Ensemble-Dissens"
        X_WarnZufall = "Vorhandene Daten" & vbLf & "werden überschrieben!" & vbLf & "Aufbau der Zufallsmatrix fortsetzen?"
        ' X_Zufall breaks with vbCr & vbLf and pads its second line with leading spaces, so the
        ' second line is indented under the first.
        X_Zufall = "Erzeugung der Zufallsmatrix nicht möglich." & vbCr & vbLf & "               Zustandszahl zu hoch"
        X_RandCon = "Vernetzungsgrad"
        X_Zusbest = " Variante einprägen"
        ' The X_frmSAusgabe_ texts include short button labels (SA, LT, Ko) and the Proto pieces
        ' of the results report; several Proto texts begin or end with a space because a number or
        ' name is placed next to them.
        X_frmSAusgabe = " Ergebnisausgabe"
        X_frmWAusgabe = " Protokollaufbau erfolgt - Bitte warten."
        X_frmSAusgabe_Drucken = "Drucken"
        X_frmSAusgabe_Map = "Karten"
        X_frmSAusgabe_SA = "WB"
        X_frmSAusgabe_LT = "Txt"
        X_frmSAusgabe_Ko = "Ko"
        X_frmSAusgabe_Speichern = "Speichern"
        X_frmSAusgabe_Filter = "Filter"
        X_frmSAusgabe_Statistik = "Häufigkeiten"
        X_frmSAusgabe_Tableau = "Tableau"
        ' Proto1 ends with a space, so a name or number can follow it on the same line.
        X_frmSAusgabe_Proto1 = "Konsistente Szenarien der CI-Matrix "
        X_frmSAusgabe_Proto2 = "Starke Konsistenz"
        X_frmSAusgabe_Proto3 = "Schwache Konsistenz"
        ' Proto4 ends with ": ", so the maximum value follows directly: Proto4 & 2 gives "Maximale
        ' Inkonsistenz pro Deskriptor: 2".
        X_frmSAusgabe_Proto4 = "Maximale Inkonsistenz pro Deskriptor: "
        X_frmSAusgabe_Proto6 = "Eingeprägte Varianten:"
        X_frmSAusgabe_Proto6a = "Filterbedingungen:"
        ' Proto7 starts with a space because it follows a count: 17 & Proto7 gives "17 Szenarien
        ' bereitgestellt."
        X_frmSAusgabe_Proto7 = " Szenarien bereitgestellt."
        X_frmSAusgabe_Proto8 = "Nr."
        X_frmSAusgabe_Proto9 = "Szenario Nr."
        X_frmSAusgabe_Proto9a = "Szenario-Titel"
        ' Report headings come in long and short pairs: Proto11 and Proto11a, Proto16 and
        ' Proto16a, Proto12 and Proto12a each name the same column, the second as an abbreviation.
        X_frmSAusgabe_Proto10 = "Gewicht"
        X_frmSAusgabe_Proto11 = "Konsistenzwert"
        X_frmSAusgabe_Proto11a = "Ko"
        X_frmSAusgabe_Proto16 = "Inkons. Deskr."
        X_frmSAusgabe_Proto16a = "NI"
        X_frmSAusgabe_Proto12 = "Wirkungstotale"
        X_frmSAusgabe_Proto12a = "WT"
        ' Proto13b starts with " !" and two line breaks before its advice, so a value placed
        ' between Proto13a and Proto13b ends the first sentence.
        X_frmSAusgabe_Proto13a = "Keine Szenarien mit Inkonsistenz"
        X_frmSAusgabe_Proto13b = " !" & vbLf & vbCr & vbLf & vbCr & "Erhöhen Sie den Auswertungsparameter 'Max. Inkonsistenz' um Szenarien zu erhalten."
        ' Proto14 ends with ">= ", so the threshold value follows on the same line.
        X_frmSAusgabe_Proto14 = "Nur konsistente Szenarien mit Wirkungstotale >= "
        X_frmSAusgabe_Proto15 = "Monte-Carlo-Auswertung. Zahl der Durchläufe:"
        ' The limit of 200 appears here only as text; no field in this module carries it.
        X_frmSAusgabe_Proto21 = "Ausgabe als Szenario-Code, da mehr als 200 Szenarien"
        X_frmSAusgabe_Proto22 = "Unsortierte Szenarienliste"
        X_frmSAusgabe_Proto23 = "Anzahl der Validierungen"
        X_frmProgress = " Auswertung läuft ..."
        X_SLM = "Lösungsliste"
        X_SaveSLM = "Lösungsliste speichern"
        X_TableauHeadrow = "Szenario Nr."
        X_frmTableau_Sort = "Sortieren"
        X_frmTableau_lblSznWahl = "Bewege Szenario Nr."
        X_frmTableau_lblDesWahl = "Bewege Deskriptor"
        X_frmTableau_Index = "Indikator"
        X_SystemGrid_Active = "Aktivsumme"
        X_SystemGrid_Passive = "Passivsumme"
        X_SysGrid1 = "Violett: Deskriptoren mit kategorischem Impact"
        X_frmOptEnsStat = " Optionen Varianten-Häufigkeiten"
        X_frmOptEnsStat_optGew = "&Gewichtet"
        X_frmOptEnsStat_optUng = "&Ungewichtet"
        X_frmOptEnsStat_optAbs = "&Absolut-Werte"
        X_frmOptEnsStat_optRel = "&Relativ-Werte"
        X_frmOptEnsStat_optText = "&Text"
        X_frmOptEnsStat_optGraf = "Gra&fik"
        ' X_Zusstat1 and X_Zusstat2 start with a space and end with a colon, so each attaches to a
        ' preceding heading as its weighting qualifier.
        X_Zusstat1 = " (gewichtet):"
        X_Zusstat2 = " (ungewichtet):"
        X_Zusstat3 = "Varianten-Häufigkeiten"
        X_frmGrafik = " Varianten-Häufigkeiten"
        ' Starts with a backslash, so appending it to a folder path with no trailing separator
        ' gives a full file path: "D:\Work" & X_GSpeicher1 gives "D:\Work\Grafik.bmp".
        X_GSpeicher1 = "\Grafik.bmp"
        X_GSpeicher2 = "Bitmap-Dateien (*.bmp)|*.bmp|Alle Dateien (*.*)|*.*"
        X_GSpeicher3 = "Datei Grafikspeicherung"
        X_GSpeicher4 = "Fehler bei Grafik-Datei speichern"
        ' X_VarStat2 and X_VarStat3 are padded to the same length, 22 characters, so the values
        ' after them start in the same column in a fixed-width font; X_VarStat4 is 20 characters
        ' long.
        X_VarStat1 = "Varianten-Präsenz:"
        X_VarStat2 = "Verfügbare Varianten: "
        X_VarStat3 = "Präsente Varianten:   "
        X_VarStat4 = "Präsenzquote:       "
        X_VarStat5 = "Vakante Varianten:"
        X_VarStat6 = "Keine vakanten Varianten"
        X_Filter_frm = " Filter"
        X_Filter_lbl = "Minimale Wirkungstotale:"
        X_frmAusgabe = " Ergebnis-Ausgabe"
        X_frmAusgabe_cmdDruck = "&Drucken"
        X_frmAusgabe_cmdExit = "&Schließen"
        X_AlleAttraktoren1 = "Zyklische Lösungen der CI-Matrix "
        X_AlleAttraktoren2 = "Zyklus Nr."
        ' The period, weight and phase labels end with a colon, so the value they introduce
        ' follows after them.
        X_AlleAttraktoren3 = "Periode unvollständig bestimmt. Gewicht:"
        X_AlleAttraktoren4 = "Periode:"
        X_AlleAttraktoren5 = "Gewicht:"
        X_AlleAttraktoren6 = "Phase:"
        X_AlleAttraktoren7 = "Keine zyklischen Lösungen vorhanden."
        X_frmSchritt = " Wirkungsbilanzen"
        X_frmSchritt_cmdTest1 = "&Sukzession"
        X_frmSchritt_Titel = "Auswahl:"
        X_frmSchritt_Komm = "Kommentar"
        X_frmSchritt_Bilanz = "Bilanz:"
        X_frmSchritt_Prot = "&Protokoll"
        X_frmSchritt_Exp = "&Export"
        X_frmSchritt_OptRows = "Nur aktive Zellen"
        X_frmSukProt_Titel = " Sukzessionsprotokoll"
        X_UseComment = "Cross-Impact Kommentare verwenden?"
        ' In this routine X_Fig_Bilanz and X_Report(41) get the same text, "Impact Summe ", both
        ' with a trailing space before the value that follows.
        X_Fig_Bilanz = "Impact Summe "
        X_Map_Type = "Karten-Typ"
        X_Map_Compare = "Listen-Vergleich"
        X_Map_Label = "Markierungs-Optionen"
        X_Map_Heatmap = "Heatmap Optionen"
        X_Map_cmdSave = "Grafik speichern"
        X_Map_cmdTable = "Daten speichern"
        X_Map_Details = "Szenario-Details"
        X_Map_Type1 = "Indikator"
        ' X_Map_Type2 and X_Map_Type3 embed vbCr to split their caption over two lines.
        X_Map_Type2 = "Indikator-" & vbCr & "Dekomposition"
        X_Map_Type3 = "Multidimen." & vbCr & "Skalierung"
        X_Map_Cor = "Korrelat."
        X_Map_TypeX = "x-Achse"
        X_Map_TypeY = "y-Achse"
        X_Map_DecompX = "Positiver Teil"
        X_Map_DecompY = "Negativer Teil"
        X_Map_Flip = "Spiegeln"
        X_Map_FlipV = "vertikal"
        X_Map_FlipH = "horizont."
        X_Map_Compare_chk = "Szenario-Listen vergleichen"
        X_Map_Compare_Error = "Angegebene Szenario-Vergleichsliste existiert nicht"
        X_Map_Compare_cmd = "Liste wählen"
        X_Map_Compare_exRef = "Exklusiv in "
        X_Map_Compare_exCur = "Exklusiv in aktueller Liste"
        X_Map_Compare_sh = "Gemeinsame Szenarien"
        X_Map_Label_NR = "Nummerierung"
        X_Map_Label_NT = "Numerierung und Titel"
        X_Map_Label_TI = "Titel"
        X_Map_Label_NO = "Keine"
        X_Map_Heatmap_Source = "Quelle:"
        X_Map_Heatmap_Color = "Farbskala:"
        X_Map_Heatmap_Mono = "Monochrom"
        ' The minimum of three scenarios in X_Map_Exit is plain text; nothing in this module
        ' enforces it.
        X_Map_Exit = "Für die Auswertung 'Multidimensionale Skalierung'" & vbCr & "sind mindestens 3 Szenarien erforderlich"
        X_KonsStat1 = "Statistik Inkonsistenz:"
        X_KonsStat2 = "Inkonsistenz"
        X_KonsStat2a = "Häufigkeit"
        X_KonsStat2b = "Besser"
        X_KonsStat2c = "Schlechter"
        X_KonsStat3 = "Statistik Wirkungstotale:"
        X_KonsStat4 = "Wirkungstotale"
        X_KonsStat5 = "Statistik Vorprägung:"
        X_KonsStat6 = "Spaltensummen:"
        X_KonsStat7 = "Statistik Indikatorwerte:"
        X_KonsStat8 = "Index"
        ' X_KonsStat9b starts with a space because a count goes before it: 12 & X_KonsStat9b gives
        ' "12 unzulässige Konfigurationen ausgeschlossen."
        X_KonsStat9a = "Kategorische Verbote aktiv."
        X_KonsStat9b = " unzulässige Konfigurationen ausgeschlossen."
        X_frmOptEnsLoe = " Ensemble-Lösungen"
        ' lbl1 and lbl2 frame a number placed between them, giving a sentence such as "... in
        ' mindestens 2 Ensemble-Mitglied(ern)".
        X_frmOptEnsLoe_lbl1 = "Alle Szenarien mit Konsistenz in mindestens"
        X_frmOptEnsLoe_lbl2 = "Ensemble-Mitglied(ern)"
        X_frmOptEnsLoe_cmdOK = "&Starten"
        X_EnsLoes1 = "Keine Lösungen!"
        X_EnsLoes2 = "Ensemble-Mitglieder:"
        X_EnsLoes3 = "Es wurden nicht alle Szenarien bestimmt"
        ' X_EnsLoes4 ends and X_EnsLoes5 begins with a space, so a count between them reads
        ' naturally: X_EnsLoes4 & 3 & X_EnsLoes5 gives "Konsistenz in mindestens 3 Mitglied(ern)".
        X_EnsLoes4 = "Konsistenz in mindestens "
        X_EnsLoes5 = " Mitglied(ern)"
        X_EnsLoes6 = "bei"
        X_EnsLoes7 = "gültig für M"
        X_ProfilQual = "Qualitatives Einflussprofil"
        X_ProfilQuan = "Quantitatives Einflussprofil [%]"
        X_EinflAna_MaxSzen = "Maximale Szenarienzahl überschritten." & vbLf & vbCr & "Auswertung abgebrochen."
        ' Both profile suffixes start with a space, so each can be appended to X_ProfilQual as a
        ' subtitle.
        X_ProfilTyp1 = " (Variante erzwingen)"
        X_ProfilTyp2 = " (Variante unterdrücken)"
        X_Pathway = "Pfadanalyse"
        X_frmOptAus = " Auswertungs-Optionen"
        X_frmOptAus_lblDiagonale = "Diagonalelemente"
        X_frmOptAus_Gewicht = "Gewichte berechnen"
        X_frmOptAus_Gewicht_a = "keine"
        X_frmOptAus_Gewicht_b = "Raumgewichte"
        X_frmOptAus_Gewicht_c = "Attraktorgewichte"
        ' Gewicht_d ends in a question, so it suits a Yes/No prompt.
        X_frmOptAus_Gewicht_d = "Warnung: Die Berechnung von Attraktor-Gewichten kann bei großen Matrizen zu langen Rechenzeiten führen. Fortsetzen?"
        X_frmOptAus_Zyklen = "Zyklen bestimmen"
        X_frmOptAus_SelMan = "Auswahlmanager"
        X_frmOptAus_frmKons = "Konsistenz"
        X_frmOptAus_opt1 = "Starke Konsistenz"
        X_frmOptAus_opt2 = "Schwache Konsistenz"
        X_frmOptAus_opt3 = "Max. Inkonsistenz:"
        X_frmOptAus_Suk = "Sukzession"
        ' Suk1 to Suk5 label five succession choices; the English and Spanish routines fill them
        ' in the same order.
        X_frmOptAus_Suk1 = "Global"
        X_frmOptAus_Suk2 = "Lokal"
        X_frmOptAus_Suk3 = "Inkrementell"
        X_frmOptAus_Suk4 = "Adiabatisch"
        X_frmOptAus_Suk5 = "Stochastisch"
        X_frmOptAus_frmLoes = "Lösungssuche"
        X_frmOptAus_opt4 = "Vollständig"
        X_frmOptAus_opt5 = "Monte Carlo:"
        X_frmFont = " Ausgabe-Optionen"
        X_frmFont_lblFont = "Bildschirm-Schriftgrad"
        X_frmFont_frmForm = "Ausgabe-Form"
        ' The & in opt1 to opt3 gives each output-form choice its own access key: C, K and L.
        X_frmFont_opt1 = "&Codiert"
        X_frmFont_opt2 = "&Kurznamen"
        X_frmFont_opt3 = "&Langnamen"
        X_frmFont_frmSort = "Sortierung der Szenarien"
        X_frmFont_optKeine = "K&eine"
        X_frmFont_optCode = "Co&de"
        X_frmFont_optGewicht = "&Gewicht"
        X_frmFont_optK = "Ko&nsistenzwert"
        X_frmFont_optID = "&Ink. Deskriptoren"
        X_frmFont_optWT = "&Wirkungstotale"
        X_frmFont_Datei = "&Datei"
        X_ProtDatei = "Ergebnisausgabe erfolgt in Datei"
        X_Leerspalte = "Leere Spalten ausblenden"
        X_Leersektor = "Leere Felder ausblenden"
        X_ExpBalRow = "Export Bilanzzeile"
        X_TabMerge = "Tableau-Zellen verbinden"
        X_frmFont_Display = "Darstellung"
        X_frmFont_CIFormat = "Cross-Impact Format"
        X_frmFont_Number = "Zahlen"
        X_frmFont_Points = "Zeichen"
        X_frmFont_Color = "Farbe"
        X_frmConSelMan_On = "Auswahlmanager deaktiviert"
        X_frmConSelMan_Div = "Steuerung über Szenariendistanz"
        X_frmConSelMan_DivTxt = "Minimale Distanz"
        X_frmConSelMan_Num = "Steuerung über Szenarienzahl"
        X_frmConSelMan_NumTxt = "Szenarienzahl"
        X_frmConSelMan_Res = "Residuum"
        ' X_SelMan_2 and X_SelMan_3 open a parenthesis that none of these texts closes, so the
        ' value and closing bracket have to come from the text that follows them.
        X_SelMan_1 = "Auswahlmanager aktiviert "
        X_SelMan_2 = "(feste Szenarienzahl, erreichte minimale Szenariendistanz"
        X_SelMan_3 = "(minimale Szenariendistanz"
        X_SelMan_4 = "Selektiert:"
        X_SelMan_Msg_1 = "Anzahl der angeforderten Szenarien übersteigt die Zahl vorhandener Szenarien. Erhöhen Sie den Auswertungsparameter 'Max. Inkonsistenz' um Szenarien zu erhalten."
        X_SelMan_Msg_2 = "Angeforderte Szenariendistanz nicht erfüllbar. Der Wert wurde korrigiert."
        X_SelMan_Msg_3 = "Minimal drei Szenarien erforderlich um den Auswahlmanager zu verwenden."
        X_Dist_1 = "Mindestens 2 Szenarien erforderlich"
        X_Dist_2 = "Szenario-Distanzen"
        X_Dist_3 = "Distanz-Häufigkeiten"
        X_Dist_4 = "Distanz"
        X_Dist_5 = "Häufigkeit"
        X_Dist_6 = "Distanz-Tabelle"
        X_Dist_7 = "Distanzen"
        X_Muster_Titel = "Typen"
        X_frmMuster_DesTyp1 = "&Mehrwertig"
        X_frmMuster_DesTyp2 = "E&reignis"
        X_frmMuster_DesTyp3 = "&Polar-2"
        X_frmMuster_DesTyp4 = "&Polar-3"
        X_TypChange = "Typ einstellen?" & vbLf & "(Daten werden geändert)"
        ' X_WorkBook_10 and X_WorkBook_11 are the short joiners "von" and "auf" that go between
        ' two descriptor names, and X_WorkBook_03 ends with a space before the sort key from
        ' X_WorkBook_04 or X_WorkBook_05.
        X_WorkBook_01 = "Erstelle Arbeitsbuch..."
        X_WorkBook_02 = "Arbeitsbuch"
        X_WorkBook_03 = "Sortiert nach "
        X_WorkBook_04 = "Zeilen"
        X_WorkBook_05 = "Spalten"
        X_WorkBook_06 = "Inhalt"
        X_WorkBook_07 = "Deskriptor-Definitionen"
        X_WorkBook_08 = "Kapitel"
        X_WorkBook_09 = "Einflüsse "
        X_WorkBook_10 = "von"
        X_WorkBook_11 = "auf"
        X_WorkBook_12 = "Blatt "
        X_WorkBook_13 = "Einfluss von "
        X_WorkBook_14 = "Definition von "
        X_WorkBook_15 = "Erläuterungen zur Einflussbeziehung"
        X_WorkBook_16 = "Vorschau Arbeitsbuch"
        ' Reads the caption assigned to mnuBookOfReasons inside the With block above, so it must
        ' stay after that block; placed before it, it would copy whatever that caption held before
        ' this call.
        X_BookOfReasons_02 = frmMain.mnuBookOfReasons.Text
        ' A bare file name with no folder, so a full path has to be formed by whatever code opens
        ' it.
        X_Hilfe = "ScenarioWizard_dt.chm"
        ' The literal spans four physical lines through " & _" continuations but is one string
        ' with vbLf & vbCr breaks between its parts; the figure in it is plain text.
        X_Overflow = "Die Matrix überschreitet die für vollständige" & vbLf & vbCr & _
                        "Auswertungen zulässige Maximalzahl von" & vbLf & vbCr & _
                        "9,22 10E18 Kombinationsmöglichkeiten." & vbLf & vbCr & _
                        "Verwenden Sie die Auswertungsoption 'Monte-Carlo'."
        ' The project-information texts are fragments around numbers: 3 & X_PInfo_EmptySec_a & 12
        ' & X_PInfo_EmptySec_b & "25 %" & X_PInfo_EmptySec_c gives "3 von 12 Bewertungssektoren
        ' (25 %) enthalten keine Cross-Impacts".
        X_PInfo_Name = "Projektname: "
        X_PInfo_DesZahl = "Zahl der Deskriptoren: "
        X_PInfo_ZusZahl = "Gesamtzahl der Varianten: "
        X_PInfo_ZusVek_a = "  Zahl der Deskriptoren mit "
        X_PInfo_ZusVek_b = " Varianten: "
        X_PInfo_Ind = "Anzahl der Indikatoren: "
        X_PInfo_NConfig = "Zahl der Konfigurationen: "
        X_PInfo_EmptySec_a = " von "
        X_PInfo_EmptySec_b = " Bewertungssektoren ("
        X_PInfo_EmptySec_c = ") enthalten keine Cross-Impacts"
        ' X_PInfo_CI_e and X_PInfo_CI_f begin with " )", closing the bracket X_PInfo_CI_c opens:
        ' 40 & X_PInfo_CI_c & "20 %" & X_PInfo_CI_e gives "40 Zellen (20 % ) tragen andere
        ' Cross-Impact Urteile", space before the bracket included.
        X_PInfo_CI_a = "Die Matrix enthält "
        X_PInfo_CI_b = " Bewertungszellen"
        X_PInfo_CI_c = " Zellen ("
        X_PInfo_CI_d = ") tragen das Cross-Impact Urteil "
        X_PInfo_CI_e = " ) tragen andere Cross-Impact Urteile"
        X_PInfo_CI_f = " ) tragen kategorische Verbote"
        X_PInfo_Points = "Cross-Impact Punktsumme:"
        X_PInfo_Points_99 = "Cross-Impact Punktsumme (exkl. kategorische Verbote):"
        ' The autonomous and passive sets each have a "none" sentence (_a), a list lead-in (_b)
        ' and a lead-in for the secondary list (_c).
        X_PInfo_ADes_a = "Das Projekt enthält keine autonomen Deskriptoren"
        X_PInfo_ADes_b = "Das Projekt enthält folgende autonomen Deskriptoren:"
        X_PInfo_ADes_c = "und folgende sekundär autonomen Deskriptoren:"
        X_PInfo_PDes_a = "Das Projekt enthält keine passiven Deskriptoren"
        X_PInfo_PDes_b = "Das Projekt enthält folgende passive Deskriptoren:"
        X_PInfo_PDes_c = "und folgende sekundär passiven Deskriptoren:"
        ' This routine writes only entry 41 of X_Report; entries filled by the Spanish routine
        ' stay as they are.
        X_Report(41) = "Impact Summe "
        X_Pres_Titel = "Präsentation"
        X_PresMenuAbout = "Einführung"
        X_PresMenuDes = "Deskriptoren"
        X_PresMenuData = "Daten"
        X_PresMenuTab = "Szenario Tableau"
        X_PresMenuInside = "Szenarien untersuchen"
        X_PresMenuMy = "Mein Szenario"
        X_PresConsCheck1 = "Konsistenztest aktivieren"
        X_PresConsCheck2 = "Konsistenztest deaktivieren"
        X_PresData1 = "Text"
        X_PresData2 = "Daten"
        X_PresData3 = "Text und Daten"
        X_PresSave = "Transfer"
        X_ScenJust = "Szenario-Begründung"
        X_ScenJustLink = "Zurück"
        X_ImpDia1 = "Impact Diagramm"
        X_ImpDia2 = "ID"
        X_ImpDia3 = "Modifiziert"
        X_Macro = "Makro-Editor"
        X_Info = " Über ScenarioWizard"
        X_Info_lblInfo1 = "ScenarioWizard 5.33" & vbLf & vbCr
        X_Info_lblInfo2 = "Programm zur qualitativen Szenarioanalyse" & vbLf & vbCr & "mit der Cross-Impact-Bilanz Methode (CIB)"
        ' A multi-line publisher and author block joined with line continuations; the three
        ' routines give it the same layout with translated labels.
        X_Info_lblInfo3 = "Herausgeber:" & vbLf & vbCr & "Example Institute" & vbLf & vbCr & _
        "www.institute.example" & vbLf & vbCr & _
        vbLf & vbCr & _
        "Autor und Copyright 2001-2026:" & vbLf & vbCr & _
        "Jane Doe" & vbLf & vbCr & "jane.doe@mail.example" & vbLf & vbCr & _
        "www.methods.example"
    End Sub
    ''' <summary>
    ''' Switches to English with Sprache = 2, following the same order of assignments as
    ''' Sprache_Deutsch: first frmMain's captions and tool tips, then the X_ texts, filters and
    ''' titles. Like the German routine it writes only entry 41 of X_Report, so Spanish report
    ''' pieces left by an earlier call remain.
    ''' </summary>
    Sub Sprache_Englisch()
        Sprache = 2
        X_Start_lblFentezo = "Example Institute"
        X_Start_lblMeldetix = "ScenarioWizard 5.33" & vbLf & vbCr
        X_Start_lblProgramm = "Constructing consistent scenarios" & vbLf & vbCr & "using Cross-Impact Balance Analysis"
        With frmMain
            ' "&File" gives the File menu Alt+F as its access key; "&Edit", "&Analyse", "&Options"
            ' and "&Info" work the same way.
            .mnuDatei.Text = "&File"
            .mnuLaden.Text = "Load..."
            .mnuScWLaden.Text = "...project file"
            .mnuEnsembleLaden.Text = "...ensemble"
            .mnuSlmLaden.Text = "...solution set"
            .mnuImport.Text = "...import"
            .mnuSpeichern.Text = "Save..."
            .mnuDzlSpeichern.Text = "...project file"
            .mnuExport.Text = "...export"
            .mnuEnde.Text = "Exit"
            .mnuBearbeiten.Text = "&Edit"
            .mnuDzlBearbeiten.Text = "Edit analysis structure"
            .mnuDzlList.Text = "Show analysis structure"
            .mnuCiBearbeiten.Text = "Cross-impact matrix"
            .mnuCISector.Text = "Cross-impact section"
            .mnuIndex.Text = "Indicators"
            .mnuCiStandard.Text = "Standardisation"
            .mnuStandardTest.Text = "Check standardisation"
            .mnuStandardExec.Text = "Execute standardisation"
            .mnuFaktor.Text = "Factor multiplication"
            .mnuTransponieren.Text = "Transpose"
            .mnuCiEnsMit.Text = "Ensemble sum"
            .mnuCIEnsDis.Text = "Ensemble dissent"
            .mnuEnsDisStdDev.Text = "Standard deviations"
            .mnuEnsDisSigns.Text = "Sign deviations"
            .mnuZufall.Text = "Random matrix"
            .mnuZusBest.Text = "Force variant"
            .mnuKommentareZeigen.Text = "Show comments"
            .mnuAuswertung.Text = "&Analyse"
            .mnuCiStatAtt.Text = "Consistent scenarios"
            .mnuCiEinzel.Text = "Impact balances"
            .mnuKonsStat.Text = "Statistics"
            .mnuEinflAna.Text = "Influence assessment"
            .mnuEinflAnaDes.Text = "Descriptors"
            .mnuEinflAnaZusP.Text = "Force states"
            .mnuEinflAnaZusM.Text = "Exclude states"
            .mnuProfilAnaP.Text = "Influence profile"
            .mnuProfilAna_Qual1.Text = "Qualitative (force variant)"
            .mnuProfilAna_Qual2.Text = "Qualitative (suppress variant)"
            .mnuProfilAna_Quan.Text = "Quantitative"
            .mnuKorrelationen.Text = "Correlations"
            .mnuSystemGrid.Text = "Active passive diagram"
            .mnuArchetypes.Text = "Archetypes"
            .mnuDesPower.Text = "Descriptor power index"
            .mnuOptionen.Text = "&Options"
            .mnuOptAus.Text = "Evaluation options"
            .mnuSchrift.Text = "Output options"
            .mnuDesTyp.Text = "Descriptor type"
            .mnuConSelMan.Text = "Selection manager"
            .mnuSprache.Text = "Language"
            .GermanToolStripMenuItem.Text = "German"
            .EnglishToolStripMenuItem.Text = "English"
            .SpanishToolStripMenuItem.Text = "Spanish"
            .mnuBooks.Text = "Books"
            .mnuBooksWorkbookColumns.Text = "Workbook sorted by cols"
            .mnuBooksWorkbookRows.Text = "Workbook sorted by rows"
            .mnuBookOfReasons.Text = "Book of Reasons"
            .mnuPresentation.Text = "Presenter"
            .mnuInfo.Text = "&Info"
            .mnuHilfe.Text = "Help"
            .mnuProjectInfo.Text = "Project information"
            .mnuUeber.Text = "About ScenarioWizard"
            .mnuReset.Text = "Reset"
            .mnuResetComment.Text = "...Clear comments"
            .mnuResetCI.Text = "...Clear cross-impact data"
            .mnuResetScW.Text = "...Reset ScenarioWizard"
            .mnuMacro.Text = "Macro"
            .ToolStripButton1.ToolTipText = "Load project"
            .ToolStripButton3.ToolTipText = "Save project"
            .ToolStripButton4.ToolTipText = "Edit structure"
            .ToolStripButton5.ToolTipText = "Edit matrix"
            .ToolStripButton2.ToolTipText = "Edit section"
            .ToolStripButton6.ToolTipText = "Find consistent scenarios"
            .ToolStripButton8.ToolTipText = "Impact balance"
            .ToolStripButton9.ToolTipText = "Evaluation options"
            .ToolStripButton10.ToolTipText = "Output options"
        End With
        ' Two filter choices as in German: *.scw only, or every file through "*.*".
        SCWFilter = "Project file (*.scw)|*.scw|All files (*.*)|*.*"
        SCWTitelL = "Load project file"
        X_WarnScw = "Unstored data will be overwritten!" & vbLf & "Continue loading procedure?"
        DZLFilter = "DZL-List (*.dzl)|*.dzl|All Files (*.*)|*.*"
        DZLTitelL = "Load descriptor variant list"
        X_WarnDzl = "Unstored data will be overwritten!" & vbLf & "Continue loading procedure?"
        Signaturfehler = "No ScenarioWizard file"
        Ladefehler = "Abandon loading procedure!"
        CIMFilter = "CI-Matrices (*.cim)|*.cim|All Files (*.*)|*.*"
        CIMTitelL = "Load cross-impact matrix"
        X_WarnCim = "Unstored data will be overwritten!" & vbLf & "Continue loading procedure?"
        DesFehler = "Invalid number of descriptors"
        ZusFehler = "Invalid variant structure"
        X_EnsLad = " Select ensemble members"
        X_EnsLad_lbl1 = "Directory:"
        X_EnsLad_lbl2 = "File:"
        X_EnsLad_lbl3 = "Ensemble:"
        X_EnsLad_cmdAlle = "A&ll"
        X_EnsLad_cmdBreak = "&Cancel"
        X_EnsLad_cmdOK = "&OK"
        X_EnsLad_cmdWeg = "&Remove"
        X_EnsLad_cmdZu = "&Add"
        EnsFilter1 = "All project files (*.scw)"
        EnsFilter2 = "All Files (*.*)"
        SLMFilter = "Solution sets (*.sl)|*.sl|All files (*.*)|*.*"
        SLMTitel = "Load solution set"
        X_WarnDzlCim = "Unstored data will be overwritten!" & vbLf & "Continue import procedure?"
        SCWTitelS = "Save project file"
        DZLTitelS = "Save descriptor variant list"
        Speicherfehler = "Abandon saving procedure!"
        CIMTitelS = "Save cross-impact matrix"
        X_ResetComment = "Clear notes?" & vbLf & "Unstored data will be deleted."
        X_ResetCI = "Clear cross-impact data?" & vbLf & "Unstored data will be deleted."
        X_ResetScW = "Reset ScenarioWizard?" & vbLf & "Unstored data will be deleted."
        ' Like the German text, X_Warn ends with two vbLf so an appended question starts after a
        ' blank line.
        X_Warn = "Store your data" & vbLf & "before closing the program." & vbLf & vbLf
        X_Ende = "Close ScenarioWizard?"
        X_CimEnde = "Discard changes?"
        X_Ja = "&Yes"
        X_Nein = "&No"
        X_DzlEdit_msg1 = "Co-edit CIM?" & vbLf & "(otherwise cleared)"
        X_DzlEdit_msg2 = " Edit dal"
        X_DzlEdit = " Edit analysis structure"
        X_DzlEdit_cmdCut = "&Delete"
        X_DzlEdit_cmdEnde = "&Close"
        X_DzlEdit_cmdNeu = "&Insert"
        X_DzlEdit_cmdKNamen = "&Short"
        X_DzlEdit_cmdLNamen = "&Long"
        X_DzlEdit_cmdColor = "&Color"
        X_DzlEdit_DesFeld = "Descriptors:"
        X_DzlEdit_ZusFeld = "variants of "
        X_DzlEdit_msg3 = "variant ["
        X_DzlEdit_msg4 = "descriptor ["
        ' English keeps the verb out of msg5: msg8 & msg3 & "Low" & msg5 gives "Delete variant
        ' [Low]?", while German and Spanish leave msg8 empty and carry the verb in msg5.
        X_DzlEdit_msg5 = "]?"
        X_DzlEdit_msg6 = "Commas, semicolons, and double quotation marks are not permitted in descriptor- and variant-names"
        X_DzlEdit_msg7 = "Max. number of states reached"
        X_DzlEdit_msg8 = "Delete "
        X_Edit_cmdDruck = "P&rint"
        X_Edit_cmdEnde = "&Accept"
        X_Edit_cmdTest = "&Check"
        X_PInfo = "Project description"
        X_EditSec_Name = "Edit section"
        X_EditSec_Tit1 = "Impact of"
        X_EditSec_Tit3 = "on"
        X_EditSec_SelRow = "Select row (impact source)"
        X_EditSec_SelCol = "Select column (impact target)"
        X_EditSec_Exp = "Explanations:"
        X_EditSec_Save = "DATA SAVED"
        X_Quota1 = ": no data, no text"
        X_Quota2 = ": data or text"
        X_Quota3 = ": data and text"
        X_Type(0) = "Indicator"
        X_Type(1) = "Desirability"
        X_Type(2) = "Change"
        X_Type(3) = "Surprise"
        X_Type(4) = "Opportunity"
        X_Type(5) = "Risk"
        X_TypeK(0) = "Ind"
        X_TypeK(1) = "Dsr"
        X_TypeK(2) = "Chg"
        X_TypeK(3) = "Srp"
        X_TypeK(4) = "Opp"
        X_TypeK(5) = "Rsk"
        X_Assess_Select = "Select indicator type"
        X_Assess_Rename1 = "Indicator name"
        X_Assess_Rename2 = "Name"
        X_Assess_Rename3 = "Abb."
        X_Assess_Delete = "Delete indicator"
        X_Assess_Insert = "Insert new indicator"
        X_Assess_Color = "Color coding"
        X_Assess_Column = "Column"
        X_Assess_cmdDel = "Delete"
        X_Assess_cmdIns = "Insert"
        X_Assess_cmdCol = "Set"
        X_Standard_msg1 = "No standardisation needed." & vbLf & "Abandon standardisation!"
        X_Standard_msg2 = "Standardisation needed." & vbLf & "Execute?"
        X_Faktor = " Factor multiplication"
        X_Faktor_lblFaktor = "Factor:"
        X_Ensemble_Mittel = "Ensemble sum"
        X_Ensemble_Dissens = "Ensemble dissent"
        X_WarnZufall = "Current data will be overwritten!" & vbLf & "Continue?"
        X_Zufall = "No random matrix generated." & vbCr & vbLf & "Number of variants exceeds max. value"
        X_RandCon = "Connectivity"
        X_Zusbest = " Force variant"
        X_frmSAusgabe = " Evaluation report"
        X_frmWAusgabe = " Report in preparation - Please wait."
        X_frmSAusgabe_Drucken = "Print"
        X_frmSAusgabe_Map = "Maps"
        ' The short button labels differ from German: "IB" and "Rp" stand where German has "WB"
        ' and "Ko".
        X_frmSAusgabe_SA = "IB"
        X_frmSAusgabe_LT = "Txt"
        X_frmSAusgabe_Ko = "Rp"
        X_frmSAusgabe_Speichern = "Save"
        X_frmSAusgabe_Filter = "Filter"
        X_frmSAusgabe_Statistik = "Statistics"
        X_frmSAusgabe_Tableau = "Tableau"
        X_frmSAusgabe_Proto1 = "Consistent scenarios of CI matrix "
        X_frmSAusgabe_Proto2 = "Strong consistency"
        X_frmSAusgabe_Proto3 = "Weak consistency"
        X_frmSAusgabe_Proto4 = "Max. inconsistency per descriptor: "
        X_frmSAusgabe_Proto6 = "Forced states:"
        X_frmSAusgabe_Proto6a = "Filter conditions:"
        X_frmSAusgabe_Proto7 = " scenarios ready for analysis."
        X_frmSAusgabe_Proto8 = "No."
        X_frmSAusgabe_Proto9 = "Scenario No."
        X_frmSAusgabe_Proto9a = "Scenario Title"
        X_frmSAusgabe_Proto10 = "Weight"
        X_frmSAusgabe_Proto11 = "Consistency value"
        X_frmSAusgabe_Proto11a = "Co"
        X_frmSAusgabe_Proto16 = "Incons. descript."
        X_frmSAusgabe_Proto16a = "NI"
        X_frmSAusgabe_Proto12 = "Total impact score"
        X_frmSAusgabe_Proto12a = "TIS"
        X_frmSAusgabe_Proto13a = "No scenarios of inconsistency grade"
        X_frmSAusgabe_Proto13b = " !" & vbLf & vbCr & vbLf & vbCr & "Consider to increase the evaluation parameter 'Max. inconsistency'."
        X_frmSAusgabe_Proto14 = "Consistent scenarios with total impact score >= "
        X_frmSAusgabe_Proto15 = "Monte-Carlo solver. Number of runs:"
        X_frmSAusgabe_Proto21 = "More than 200 scenarios: Output in coded format"
        X_frmSAusgabe_Proto22 = "Unsorted scenario list"
        X_frmSAusgabe_Proto23 = "Number of validations"
        X_frmProgress = " Computing ..."
        X_SLM = "Solution set"
        X_SaveSLM = "Save solution set"
        X_TableauHeadrow = "Scenario No."
        X_frmTableau_Sort = "Sort"
        X_frmTableau_lblSznWahl = "Move scenario no."
        X_frmTableau_lblDesWahl = "Move descriptor"
        X_frmTableau_Index = "Indicator"
        X_SystemGrid_Active = "Active sum"
        X_SystemGrid_Passive = "Passive sum"
        X_SysGrid1 = "Violet: Descriptors excerting absolute impacts"
        X_frmOptEnsStat = " Options - variant frequencies"
        X_frmOptEnsStat_optGew = "&Weighted"
        X_frmOptEnsStat_optUng = "&Unweighted"
        X_frmOptEnsStat_optAbs = "&Frequencies"
        X_frmOptEnsStat_optRel = "F. &differences"
        X_frmOptEnsStat_optText = "&Text"
        X_frmOptEnsStat_optGraf = "&Chart"
        X_Zusstat1 = " (weighted):"
        X_Zusstat2 = " (unweighted):"
        X_Zusstat3 = "Frequencies of variants"
        X_frmGrafik = " Frequencies of variants"
        ' Same leading backslash as the German name: "D:\Work" & X_GSpeicher1 gives
        ' "D:\Work\Graphic.bmp".
        X_GSpeicher1 = "\Graphic.bmp"
        X_GSpeicher2 = "Bitmap files (*.bmp)|*.bmp|All Files (*.*)|*.*"
        X_GSpeicher3 = "Save graphic"
        X_GSpeicher4 = "Error - Save graphic"
        X_VarStat1 = "Variants presence: "
        ' X_VarStat2 and X_VarStat3 are both 20 characters long, so the values after them line up
        ' in a fixed-width font; X_VarStat4 is 18.
        X_VarStat2 = "Available variants: "
        X_VarStat3 = "Present variants  : "
        X_VarStat4 = "Presence ration : "
        X_VarStat5 = "Variants not occurring:"
        X_VarStat6 = "-none-"
        X_Filter_frm = " Filter"
        X_Filter_lbl = "Min. total impact score:"
        X_frmAusgabe = " Evaluation protocol"
        X_frmAusgabe_cmdDruck = "&Print"
        X_frmAusgabe_cmdExit = "&Close"
        X_AlleAttraktoren1 = "Cyclic solutions of CI matrix "
        X_AlleAttraktoren2 = "Cycle no."
        X_AlleAttraktoren3 = "Period not detected completely. Weight:"
        X_AlleAttraktoren4 = "Period:"
        X_AlleAttraktoren5 = "Weight:"
        X_AlleAttraktoren6 = "Phase:"
        X_AlleAttraktoren7 = "No cyclic solution."
        X_frmSchritt = " Impact balances"
        X_frmSchritt_cmdTest1 = "&Succession"
        X_frmSchritt_Titel = "Selection:"
        X_frmSchritt_Komm = "Report"
        X_frmSchritt_Bilanz = "Balance:"
        X_frmSchritt_Prot = "&Log"
        X_frmSchritt_Exp = "&Export"
        X_frmSchritt_OptRows = "Active cells only"
        X_frmSukProt_Titel = "Succession log"
        X_UseComment = "Use cross-impact comments?"
        ' Matches X_Report(41) further down, "Impact score ", trailing space included.
        X_Fig_Bilanz = "Impact score "
        X_Map_Type = "Select map type"
        X_Map_Compare = "Compare scenario lists"
        X_Map_Label = "Select label option"
        X_Map_Heatmap = "Select heatmap option"
        X_Map_cmdSave = "Save grafic"
        X_Map_cmdTable = "Save data"
        X_Map_Details = "Scenario details"
        X_Map_Type1 = "Indicator"
        X_Map_Type2 = "Indicator" & vbCr & "decomposition"
        X_Map_Type3 = "Multidimen." & vbCr & "scaling"
        X_Map_Cor = "Correlat."
        X_Map_TypeX = "x-axis"
        X_Map_TypeY = "y-axis"
        X_Map_DecompX = "Positive portion"
        X_Map_DecompY = "Negative portion"
        X_Map_Flip = "Flip"
        X_Map_FlipV = "vert."
        X_Map_FlipH = "horiz."
        X_Map_Compare_chk = "Compare current scenario list with:"
        X_Map_Compare_Error = "Scenario list file for comparison does not exist"
        X_Map_Compare_cmd = "Select"
        X_Map_Compare_exRef = "Exclusive scenarios in "
        X_Map_Compare_exCur = "Exclusive scenarios in current list"
        X_Map_Compare_sh = "Shared scenarios"
        X_Map_Label_NR = "Numbers"
        X_Map_Label_NT = "Numbers and titles"
        X_Map_Label_TI = "Titles"
        X_Map_Label_NO = "None"
        X_Map_Heatmap_Source = "Source:"
        X_Map_Heatmap_Color = "Color type:"
        X_Map_Heatmap_Mono = "Monochrome"
        X_Map_Exit = "Multidimensional scaling requires" & vbCr & "at least three scenarios."
        X_KonsStat1 = "Inconsistency statistics:"
        X_KonsStat2 = "Inconsistency"
        X_KonsStat2a = "Frequency"
        X_KonsStat2b = "Higher"
        X_KonsStat2c = "Lower"
        X_KonsStat3 = "Total impact score statistics:"
        X_KonsStat4 = "TIS"
        X_KonsStat5 = "Bias statistics:"
        X_KonsStat6 = "Column sums:"
        X_KonsStat7 = "Indicator statistics:"
        X_KonsStat8 = "Score"
        ' With a count in front, X_KonsStat9b gives "12 prohibited configurations excluded." for
        ' 12.
        X_KonsStat9a = "Absolute prohibitions active."
        X_KonsStat9b = " prohibited configurations excluded."
        X_frmOptEnsLoe = " Ensemble solutions"
        X_frmOptEnsLoe_lbl1 = "All scenarios with consistency for at least"
        X_frmOptEnsLoe_lbl2 = "ensemble member(s)"
        X_frmOptEnsLoe_cmdOK = "&Start"
        X_EnsLoes1 = "No solutions!"
        X_EnsLoes2 = "Ensemble members:"
        X_EnsLoes3 = "Scenarios not detected completely!"
        ' X_EnsLoes4 & 3 & X_EnsLoes5 gives "Consistency for at least 3 member(s)".
        X_EnsLoes4 = "Consistency for at least "
        X_EnsLoes5 = " member(s)"
        X_EnsLoes6 = "for"
        X_EnsLoes7 = "valid for M"
        X_ProfilQual = "Qualitative influence profile"
        X_ProfilQuan = "Quantitative influence profile [%]"
        X_EinflAna_MaxSzen = "Max. number of scenarios exceeded." & vbLf & vbCr & "Calculation aborted."
        X_ProfilTyp1 = " (force variant)"
        X_ProfilTyp2 = " (suppress variant)"
        X_Pathway = "Pathway analysis"
        X_frmOptAus = " Evaluation options"
        X_frmOptAus_lblDiagonale = "Diagonal elements"
        X_frmOptAus_Gewicht = "Calculate weights"
        X_frmOptAus_Gewicht_a = "None"
        X_frmOptAus_Gewicht_b = "Volume weights"
        X_frmOptAus_Gewicht_c = "Attractor weights"
        X_frmOptAus_Gewicht_d = "Warning: Calculating attractor weights of a large matrix may cause a long computation time. Continue?"
        X_frmOptAus_Zyklen = "Calculate cycles"
        X_frmOptAus_SelMan = "Selection manager"
        X_frmOptAus_frmKons = "Consistency"
        X_frmOptAus_opt1 = "Strong consistency"
        X_frmOptAus_opt2 = "Weak consistency"
        X_frmOptAus_opt3 = "Max. inconsistency:"
        X_frmOptAus_Suk = "Succession"
        X_frmOptAus_Suk1 = "Global"
        X_frmOptAus_Suk2 = "Local"
        X_frmOptAus_Suk3 = "Incremental"
        X_frmOptAus_Suk4 = "Adiabatic"
        X_frmOptAus_Suk5 = "Stochastic"
        X_frmOptAus_frmLoes = "Solver"
        X_frmOptAus_opt4 = "Complete"
        X_frmOptAus_opt5 = "Monte Carlo:"
        X_frmFont = " Output options"
        X_frmFont_lblFont = "Display font"
        X_frmFont_frmForm = "Output format"
        X_frmFont_opt1 = "&Codes"
        X_frmFont_opt2 = "&Short names"
        X_frmFont_opt3 = "&Long names"
        X_frmFont_frmSort = "Sorting of scenarios"
        X_frmFont_optKeine = "&None"
        X_frmFont_optCode = "Co&de"
        X_frmFont_optGewicht = "&Weight"
        X_frmFont_optK = "C&onsistency"
        X_frmFont_optID = "&Incon. descriptors"
        X_frmFont_optWT = "&Total impact score"
        X_frmFont_Datei = "&File"
        X_ProtDatei = "Results will be stored in a file"
        X_Leerspalte = "Hide empty columns"
        X_Leersektor = "Hide empty sections"
        X_ExpBalRow = "Export balance row"
        X_TabMerge = "Merge tableau cells"
        X_frmFont_Display = "Display"
        X_frmFont_CIFormat = "Cross-impact format"
        X_frmFont_Number = "Number"
        X_frmFont_Points = "Sign"
        X_frmFont_Color = "Color"
        X_frmConSelMan_On = "Selection manager deactivated"
        X_frmConSelMan_Div = "Select by scenario distance"
        X_frmConSelMan_DivTxt = "Minimum distance"
        X_frmConSelMan_Num = "Select by number of scenarios"
        X_frmConSelMan_NumTxt = "Number of scenarios"
        X_frmConSelMan_Res = "Residue"
        X_SelMan_1 = "Selection manager activated "
        X_SelMan_2 = "(fixed number of scenarios, minimum scenario distance"
        X_SelMan_3 = "(minimum scenario distance"
        X_SelMan_4 = "Selected:"
        X_SelMan_Msg_1 = "Requested number of scenarios exceeds number of available scenarios. Consider to increase the evaluation parameter 'Max. inconsistency'."
        X_SelMan_Msg_2 = "Requested scenario distance not feasable. Minimum distance value adjusted."
        X_SelMan_Msg_3 = "Use of the SelectionManager requires three or more scenarios."
        X_Dist_1 = "At least 2 scenarios required"
        X_Dist_2 = "Scenario Distances"
        X_Dist_3 = "Distance frequencies"
        X_Dist_4 = "Distance"
        X_Dist_5 = "Frequency"
        X_Dist_6 = "Distance table"
        X_Dist_7 = "Distances"
        X_Muster_Titel = "Types"
        X_frmMuster_DesTyp1 = "&Multi variant"
        X_frmMuster_DesTyp2 = "&Event"
        X_frmMuster_DesTyp3 = "&Polar-2"
        X_frmMuster_DesTyp4 = "&Polar-3"
        X_TypChange = "Execute typ operation?" & vbLf & "(Data will be modified)"
        X_WorkBook_01 = "Generate Workbook..."
        X_WorkBook_02 = "Workbook"
        X_WorkBook_03 = "sorted by "
        X_WorkBook_04 = "rows"
        X_WorkBook_05 = "columns"
        X_WorkBook_06 = "Content"
        X_WorkBook_07 = "Descriptor definitions"
        X_WorkBook_08 = "Chapter"
        X_WorkBook_09 = "Impacts "
        X_WorkBook_10 = "of"
        X_WorkBook_11 = "on"
        X_WorkBook_12 = "Section "
        X_WorkBook_13 = "Impact of "
        X_WorkBook_14 = "Definition of "
        X_WorkBook_15 = "Explanations"
        X_WorkBook_16 = "Workbook preview"
        ' Same ordering rule as in German; after the With block above this copies "Book of
        ' Reasons".
        X_BookOfReasons_02 = frmMain.mnuBookOfReasons.Text
        ' The English and Spanish routines both store this help file name.
        X_Hilfe = "ScenarioWizard_en.chm"
        X_Overflow = "The matrix exceeds the maximum number" & vbLf & vbCr & _
                       "of 9,22 10E18 possible combinations." & vbLf & vbCr & _
                       "A complete evaluation is not possible." & vbLf & vbCr & _
                       "Use the evaluation option 'Monte-Carlo'."
        X_PInfo_Name = "Project name: "
        X_PInfo_DesZahl = "Number of descriptors: "
        X_PInfo_ZusZahl = "Total number of variants: "
        X_PInfo_ZusVek_a = "  Number of descriptors with "
        X_PInfo_ZusVek_b = " variants: "
        X_PInfo_Ind = "Number of indicators: "
        X_PInfo_NConfig = "Total number of configurations: "
        ' English version of the fragments: 3 & X_PInfo_EmptySec_a & 12 & X_PInfo_EmptySec_b & "25
        ' %" & X_PInfo_EmptySec_c gives "3 out of 12 judgment sections (25 %) are empty".
        X_PInfo_EmptySec_a = " out of "
        X_PInfo_EmptySec_b = " judgment sections ("
        X_PInfo_EmptySec_c = ") are empty"
        X_PInfo_CI_a = "The matrix consists of "
        X_PInfo_CI_b = " judgment cells"
        X_PInfo_CI_c = " cells ("
        X_PInfo_CI_d = ") contain the cross-impact judgment "
        X_PInfo_CI_e = " ) contain other cross-impact judgments"
        X_PInfo_CI_f = " ) contain absolute impacts"
        X_PInfo_Points = "Total of all cross-impact points:"
        X_PInfo_Points_99 = "Total of all cross-impact points (excl. absolute impacts):"
        X_PInfo_ADes_a = "The project doesn't contain any autonomous descriptors"
        X_PInfo_ADes_b = "The project contains the following autonomous descriptors:"
        X_PInfo_ADes_c = "and the following secondary autonomous descriptors:"
        X_PInfo_PDes_a = "The project doesn't contain any passive descriptors"
        X_PInfo_PDes_b = "The project contains the following passive descriptors:"
        X_PInfo_PDes_c = "and the following secondary passive descriptors:"
        ' Only entry 41 is written, so Spanish entries 1 to 40 and 42 to 95 survive a switch to
        ' English.
        X_Report(41) = "Impact score "
        X_Pres_Titel = "Presenter"
        X_PresMenuAbout = "About"
        X_PresMenuDes = "Descriptors"
        X_PresMenuData = "Database"
        X_PresMenuTab = "Scenario Tableau"
        X_PresMenuInside = "Inside the Scenarios"
        X_PresMenuMy = "My Scenario"
        X_PresConsCheck1 = "Activate consistency check"
        X_PresConsCheck2 = "Deactivate consistency check"
        X_PresData1 = "Text"
        X_PresData2 = "Data"
        X_PresData3 = "Text and data"
        X_PresSave = "Transfer"
        X_ScenJust = "Scenario justification"
        X_ScenJustLink = "Back"
        X_ImpDia1 = "Impact diagram"
        X_ImpDia2 = "ID"
        X_ImpDia3 = "Modified"
        X_Macro = "Macro editor"
        X_Info = " About ScenarioWizard"
        X_Info_lblInfo1 = "ScenarioWizard 5.33" & vbLf & vbCr
        X_Info_lblInfo2 = "Constructing consistent scenarios" & vbLf & vbCr & "using Cross-Impact Balance Analysis (CIB)"
        X_Info_lblInfo3 = "Publisher:" & vbLf & vbCr & "Example Institute" & vbLf & vbCr & _
                    "www.institute.example" & vbLf & vbCr & _
                    vbLf & vbCr & _
                    "Author and Copyright 2001-2026:" & vbLf & vbCr & _
                     "Jane Doe" & vbLf & vbCr & _
                     "jane.doe@mail.example" & vbLf & vbCr & _
                     "www.methods.example"
    End Sub
    ''' <summary>
    ''' Switches to Spanish with Sprache = 3. Besides the menus and the fields the other routines
    ''' fill, it writes X_Report entries 1 to 95, sentence pieces of a scenario report; German and
    ''' English write only entry 41, so the Spanish text stays in the other entries after a later
    ''' switch.
    ''' </summary>
    Sub Sprache_Spanisch()
        Sprache = 3
        X_Start_lblFentezo = "Example Institute"
        X_Start_lblMeldetix = "ScenarioWizard 5.33" & vbLf & vbCr
        X_Start_lblProgramm = "Construyendo escenarios consistentes" & vbLf & vbCr & "utilizando el Análisis de Balance de Cross-Impact"
        With frmMain
            ' None of the Spanish menu captions contain &, so after this call the menus have no
            ' access keys.
            .mnuDatei.Text = "Archivo"
            .mnuLaden.Text = "Cargar..."
            .mnuScWLaden.Text = "...Archivo de proyecto"
            ' mnuImport is assigned before mnuSlmLaden here, unlike the other routines; each line
            ' sets one independent property, so the order has no effect.
            .mnuEnsembleLaden.Text = "...Elenco de matrices"
            .mnuImport.Text = "...Importar"
            .mnuSlmLaden.Text = "...Conjunto de soluciones"
            .mnuSpeichern.Text = "Guardar..."
            .mnuDzlSpeichern.Text = "...Archivo de proyecto"
            .mnuExport.Text = "...Exportar"
            .mnuEnde.Text = "Salida"
            .mnuBearbeiten.Text = "Editar"
            .mnuDzlBearbeiten.Text = "Editar lista de descriptores"
            .mnuDzlList.Text = "Mostrar lista de descriptores"
            .mnuCiBearbeiten.Text = "Matriz de Cross-Impact"
            .mnuCISector.Text = "Sección de Cross-Impact"
            .mnuIndex.Text = "Indicadores"
            .mnuCiStandard.Text = "Estandarización "
            .mnuStandardTest.Text = "Verificar estandarizacion"
            .mnuStandardExec.Text = "Ejecutar  estandarizacion"
            .mnuFaktor.Text = "Factor de Multiplicación"
            .mnuTransponieren.Text = "Transponer"
            .mnuCiEnsMit.Text = "Suma de matrices"
            .mnuCIEnsDis.Text = "Conjunto de matrices disentivas"
            .mnuEnsDisStdDev.Text = "Desviación estándar"
            .mnuEnsDisSigns.Text = "Desviación signo"
            .mnuZufall.Text = "Generar matriz aleatoria"
            .mnuZusBest.Text = "Forzar atributo"
            .mnuKommentareZeigen.Text = "Muestra ensayos"
            .mnuAuswertung.Text = "Análisis"
            .mnuCiStatAtt.Text = "Escenarios consistentes"
            .mnuCiEinzel.Text = "Balances de Cross-Impact"
            .mnuKonsStat.Text = "Estadística"
            .mnuEinflAna.Text = "Evaluación de la influencia"
            .mnuEinflAnaDes.Text = "Descriptores"
            .mnuEinflAnaZusP.Text = "Forzar atributos"
            .mnuEinflAnaZusM.Text = "Excluir atributos"
            .mnuProfilAnaP.Text = "Perfil de influencia"
            .mnuProfilAna_Qual1.Text = "cualitativo (variantes forzadas)"
            .mnuProfilAna_Qual2.Text = "cualitativo (variantes suprimidas)"
            .mnuProfilAna_Quan.Text = "cuantitativo"
            .mnuKorrelationen.Text = "Correlaciones"
            .mnuSystemGrid.Text = "Sumas activas-passivas"
            .mnuArchetypes.Text = "Arquetipos"
            .mnuDesPower.Text = "Peso de los descriptores"
            .mnuOptionen.Text = "Opciones"
            .mnuOptAus.Text = "Opciones de anáslisis"
            .mnuSchrift.Text = "Opciones de entrega"
            .mnuDesTyp.Text = "Tipo de descriptor"
            .mnuConSelMan.Text = "Asistente de selección"
            .mnuSprache.Text = "Idioma"
            .GermanToolStripMenuItem.Text = "Alemán"
            .EnglishToolStripMenuItem.Text = "Inglés"
            ' Chr converts its argument through the system's ANSI code page, so the letter shown
            ' here depends on that setting; the accented letters elsewhere in this routine sit
            ' directly in the literals and rely on the compiler reading the source file's encoding
            ' correctly.
            .SpanishToolStripMenuItem.Text = "Espa" & Chr(241) & "ol"
            .mnuBooks.Text = "Libros"
            .mnuBooksWorkbookColumns.Text = "Cuaderno de trabajo ordenar por las columnas"
            .mnuBooksWorkbookRows.Text = "Cuaderno de trabajo ordenar por las lineas"
            .mnuBookOfReasons.Text = "Libro de las razones"
            .mnuPresentation.Text = "Presentación"
            .mnuInfo.Text = "Información"
            ' The caption names English, which matches X_Hilfe below naming the same help file as
            ' the English routine.
            .mnuHilfe.Text = "Ayuda (inglés)"
            .mnuProjectInfo.Text = "Información de proyectos"
            .mnuUeber.Text = "Información de ScenarioWizard"
            .mnuReset.Text = "Reinicializar"
            .mnuResetComment.Text = "...Borrar ensallos"
            .mnuResetCI.Text = "...Borrar datos de impactos cruzados"
            .mnuResetScW.Text = "...Reinicializar ScenarioWizard"
            .mnuMacro.Text = "Macro"
            .ToolStripButton1.ToolTipText = "Cargar archivo"
            .ToolStripButton3.ToolTipText = "Guardar archivo"
            .ToolStripButton4.ToolTipText = "Editar descriptores/atributos"
            .ToolStripButton5.ToolTipText = "Editar matriz"
            .ToolStripButton2.ToolTipText = "Editar sectores"
            .ToolStripButton6.ToolTipText = "Estipular escenarios consistentes"
            .ToolStripButton8.ToolTipText = "Balance de impactos"
            .ToolStripButton9.ToolTipText = "Opciones de análisis"
            .ToolStripButton10.ToolTipText = "Opciones de entrega"
        End With
        SCWFilter = "SCW archivo (*.scw)|*.scw|Todos los archivos (*.*)|*.*"
        SCWTitelL = "Cargar ScenarioWizard archivo"
        X_WarnScw = "Datos sin guardar se pierden!" & vbLf & "¿Seguir el procedimiento de carga?"
        DZLFilter = "Lista-AD (*.dzl)|*.dzl|Todos los archivos (*.*)|*.*"
        DZLTitelL = "Cargar lista de atributo de descriptores"
        X_WarnDzl = "Datos sin guardar se pierden!" & vbLf & "¿Seguir el procedimiento de carga LED?"
        Signaturfehler = "Archivo ScenarioWizard inválido"
        Ladefehler = "Abortar procedimiento de carga!"
        CIMFilter = "Matrices-CI (*.cim)|*.cim|Todos los archivos (*.*)|*.*"
        CIMTitelL = "Cargar matriz de Cross-Impact"
        X_WarnCim = "Datos sin guardar se pierden!" & vbLf & "¿Seguir el procedimiento de carga?"
        DesFehler = "Número inválido de descriptores"
        ZusFehler = "Estructura inválida de atributo"
        X_EnsLad = "  Seleccionar miembros de elenco de matrices"
        X_EnsLad_lbl1 = "Directorio:"
        X_EnsLad_lbl2 = "Archivo:"
        X_EnsLad_lbl3 = "Elenco de matrices:"
        X_EnsLad_cmdAlle = "Todos"
        X_EnsLad_cmdBreak = "Cancelar"
        X_EnsLad_cmdOK = "OK"
        X_EnsLad_cmdWeg = "Eliminar"
        X_EnsLad_cmdZu = "Agregar"
        EnsFilter1 = "Todas las ScW archivos (*.scw)"
        EnsFilter2 = "Todos los archivos (*.*)"
        SLMFilter = "Conjunto de soluciones  (*.sl)|*.sl|Todos los archivos (*.*)|*.*"
        SLMTitel = "Cargar conjunto de soluciones"
        X_WarnDzlCim = "Datos no almacenados serán eliminados!" & vbLf & "¿Continuar procedimiento de importación ?"
        SCWTitelS = "Guardar ScW archivo"
        DZLTitelS = "Guardar lista de atributo de descriptores"
        Speicherfehler = "Abortar procedimiento de guardado!"
        CIMTitelS = "Guardar Matriz de Cross-Impact"
        X_ResetComment = "Borrar notas?" & vbLf & "Datos no almacenados serán eliminados."
        X_ResetCI = "Borrar datos de impactos cruzados?" & vbLf & "Datos no almacenados serán eliminados."
        X_ResetScW = "¿Reinicializar ScenarioWizard?" & vbLf & "Datos no almacenados serán eliminados."
        X_Warn = "Guarde sus datos" & vbLf & "antes de cerrar la sección." & vbLf & vbLf
        X_Ende = "Cerrar sección?"
        X_CimEnde = "Eliminar cambios?"
        ' X_Ja and X_Nein carry no &, so buttons captioned with them get no access key in Spanish.
        X_Ja = "Sí"
        X_Nein = "No"
        X_DzlEdit_msg1 = "Co-editar archivo MCI?" & vbLf & "(sino será borrado)"
        X_DzlEdit_msg2 = " Editar archivo"
        X_DzlEdit = " Editar lista de atributo de descriptores"
        X_DzlEdit_cmdCut = "Borrar"
        X_DzlEdit_cmdEnde = "Cerrar"
        X_DzlEdit_cmdNeu = "Insertar"
        X_DzlEdit_cmdKNamen = "Corto"
        X_DzlEdit_cmdLNamen = "Largo"
        X_DzlEdit_cmdColor = "Color"
        X_DzlEdit_DesFeld = "Descriptores:"
        X_DzlEdit_ZusFeld = "Estados de "
        X_DzlEdit_msg3 = "Estado ["
        X_DzlEdit_msg4 = "Descriptor ["
        ' As in German, msg5 carries the verb after the closing bracket and msg8 stays empty.
        X_DzlEdit_msg5 = "] Borrar?"
        ' Inside a VB string literal "" stands for one quotation mark, so the message shows a
        ' single quotation mark between the brackets.
        X_DzlEdit_msg6 = "No están permitidos ni coma (,) ni punto y coma (;) ni comillas dobles ("") en nombres de descriptores o de atributos"
        X_DzlEdit_msg7 = "Número máximo de atributos alcanzados"
        X_DzlEdit_msg8 = ""
        X_Edit_cmdDruck = "Imprimir"
        X_Edit_cmdEnde = "Aceptar"
        X_Edit_cmdTest = "Verifi."
        X_PInfo = "Información de proyectos"
        X_EditSec_Name = "Editar sectores"
        X_EditSec_Tit1 = "Impactos de"
        X_EditSec_Tit3 = "en"
        X_EditSec_SelRow = "Seleccione línea"
        X_EditSec_SelCol = "Seleccione columna"
        X_EditSec_Exp = "Explicaciones:"
        X_EditSec_Save = "DATOS GUARDADOS"
        X_Quota1 = ": no datos, no texto"
        X_Quota2 = ": datos o texto"
        X_Quota3 = ": datos y texto"
        X_Type(0) = "Indicador"
        X_Type(1) = "Desirability"
        X_Type(2) = "Change"
        X_Type(3) = "Surprise"
        X_Type(4) = "Opportunity"
        X_Type(5) = "Risk"
        X_TypeK(0) = "Ind"
        X_TypeK(1) = "Dsr"
        X_TypeK(2) = "Chg"
        X_TypeK(3) = "Srp"
        X_TypeK(4) = "Opp"
        X_TypeK(5) = "Rsk"
        X_Assess_Select = "Tipo de indicador"
        X_Assess_Rename1 = "Nombre del indicador"
        X_Assess_Rename2 = "Nombre"
        X_Assess_Rename3 = "Abr."
        X_Assess_Delete = "Eliminar indicador"
        X_Assess_Insert = "Insertar nuevo indicador"
        X_Assess_Color = "Código de colores"
        X_Assess_Column = "Columna"
        X_Assess_cmdDel = "Eliminar"
        X_Assess_cmdIns = "Insertar"
        X_Assess_cmdCol = "Aceptar"
        X_Standard_msg1 = "La matriz está estandarizada." & vbLf & "Abortar estandardización!"
        X_Standard_msg2 = "La matriz no está estandarizada." & vbLf & "Ejecutar estandarización?"
        X_Faktor = " Factor de Multiplicación"
        X_Faktor_lblFaktor = "Factor:"
        X_Ensemble_Mittel = "Suma del conjunto de matrices"
        X_Ensemble_Dissens = "Conjunto de matrices disentivos"
        X_WarnZufall = "¡Los datos existentes se sobrescribirán!" & vbLf & "¿Continuar?"
        X_Zufall = "No se generó matriz aleatoria." & vbCr & vbLf & "El número de atributo excede el valor máximo."
        X_RandCon = "Conectividad"
        X_Zusbest = " Forzar atributo"
        X_frmSAusgabe = " Reporte de evaluación"
        X_frmWAusgabe = " Reporte en preparación - Por favor espere."
        X_frmSAusgabe_Drucken = "Imprimir"
        X_frmSAusgabe_Map = "Mapas"
        X_frmSAusgabe_SA = "IB"
        X_frmSAusgabe_LT = "Txt"
        X_frmSAusgabe_Ko = "Rp"
        X_frmSAusgabe_Speichern = "Guardar"
        X_frmSAusgabe_Filter = "Filtro"
        X_frmSAusgabe_Statistik = "Estadísticas"
        X_frmSAusgabe_Tableau = "Tabla"
        X_frmSAusgabe_Proto1 = "Escenarios consistentes de la Matriz Cross-Impact "
        X_frmSAusgabe_Proto2 = "Consistencia fuerte"
        X_frmSAusgabe_Proto3 = "Consistencia débil"
        X_frmSAusgabe_Proto4 = "Máxima inconsistencia por descriptor: "
        X_frmSAusgabe_Proto6 = "Estados forzados:"
        X_frmSAusgabe_Proto6a = "Condiciones de filtro:"
        X_frmSAusgabe_Proto7 = " escenarios previstos."
        X_frmSAusgabe_Proto8 = "No."
        X_frmSAusgabe_Proto9 = "Escenario No."
        X_frmSAusgabe_Proto9a = "Titulo del escenario"
        X_frmSAusgabe_Proto10 = "Ponderación"
        X_frmSAusgabe_Proto11 = "Valor de consistencia"
        X_frmSAusgabe_Proto11a = "Co"
        X_frmSAusgabe_Proto16 = "Descriptores inconsistentes"
        X_frmSAusgabe_Proto16a = "DI"
        X_frmSAusgabe_Proto12 = "Puntaje de impacto total"
        X_frmSAusgabe_Proto12a = "IT"
        X_frmSAusgabe_Proto13a = "No hay escenarios con el grado de inconsistencia"
        X_frmSAusgabe_Proto13b = " !" & vbLf & vbCr & vbLf & vbCr & "Considérese incrementar parámetro de valoración 'Máxima inconsistencia'."
        X_frmSAusgabe_Proto14 = "Escenarios consistentes con puntaje de impacto total >= "
        X_frmSAusgabe_Proto15 = "Análisis de Monte-Carlo. Número de corridas:"
        X_frmSAusgabe_Proto21 = "Salida en formato codificado, como más de 200 escenarios"
        X_frmSAusgabe_Proto22 = "Lista de escenarios no ordenados"
        X_frmSAusgabe_Proto23 = "Número de validaciones"
        X_frmProgress = " Análisis corre ..."
        X_SLM = "Conjunto de soluciones"
        X_SaveSLM = "Guardar conjunto de soluciones"
        X_TableauHeadrow = "Escenario No."
        X_frmTableau_Sort = "Sort"
        X_frmTableau_lblSznWahl = "Mover escenario no."
        X_frmTableau_lblDesWahl = "Mover descriptor"
        X_frmTableau_Index = "Indicador"
        X_SystemGrid_Active = "Suma activa"
        X_SystemGrid_Passive = "Suma passiva"
        X_SysGrid1 = "Violet: Descriptores con impacto absoluto"
        X_frmOptEnsStat = " Opciones - Frecuencia de los atributos"
        X_frmOptEnsStat_optGew = "Ponderado"
        X_frmOptEnsStat_optUng = "Sin ponderar"
        X_frmOptEnsStat_optAbs = "Valor absoluto"
        X_frmOptEnsStat_optRel = "Valor relativo"
        X_frmOptEnsStat_optText = "Texto"
        X_frmOptEnsStat_optGraf = "Gráfico"
        X_Zusstat1 = " (ponderado):"
        X_Zusstat2 = " (sin ponderar):"
        X_Zusstat3 = "Frecuencia de los atributos"
        X_frmGrafik = " Frecuencia de los atributos"
        X_GSpeicher1 = "\Gráfico.bmp"
        X_GSpeicher2 = "Bitmap-Archivos (*.bmp)|*.bmp|Todos los archivos (*.*)|*.*"
        X_GSpeicher3 = "Guardar gráfico"
        X_GSpeicher4 = "Error al guardar gráfico"
        X_VarStat1 = "Presencia de variantes:"
        X_VarStat2 = "Variantes disponibles: "
        ' X_VarStat2 and X_VarStat3 are both 23 characters long, so the values after them line up;
        ' X_VarStat4 is 21.
        X_VarStat3 = "Presenta variantes:    "
        X_VarStat4 = "Grado de presencia:  "
        X_VarStat5 = "Variantes vacantes:"
        X_VarStat6 = "No hay variantes vacantes"
        X_Filter_frm = " Filtro"
        X_Filter_lbl = "Puntuación mínima de impacto total:"
        X_frmAusgabe = " Protocolo de resultados"
        X_frmAusgabe_cmdDruck = "Imprimir"
        X_frmAusgabe_cmdExit = "Cerrar"
        X_AlleAttraktoren1 = "Soluciónes cíclicas de matriz"
        X_AlleAttraktoren2 = "Ciclo Num."
        X_AlleAttraktoren3 = "Período detectado incompleto. Ponderación:"
        X_AlleAttraktoren4 = "Período:"
        X_AlleAttraktoren5 = "Ponderación:"
        X_AlleAttraktoren6 = "Fase:"
        X_AlleAttraktoren7 = "No hay soluciónes cíclicas."
        X_frmSchritt = " Balance impactos"
        X_frmSchritt_cmdTest1 = "Sucesión"
        X_frmSchritt_Titel = "Selección:"
        X_frmSchritt_Komm = "Commentario"
        X_frmSchritt_Bilanz = "Balance: "
        X_frmSchritt_Prot = "Registro"
        X_frmSchritt_Exp = "Export"
        X_frmSchritt_OptRows = "Sólo células activas"
        X_frmSukProt_Titel = " Registro de sucesión"
        X_UseComment = "¿Usar comentarios impactos cruzados?"
        ' Unlike the other two routines, X_Fig_Bilanz and X_Report(41) differ here: "Balance
        ' impactos " versus "Impacto en el balance ".
        X_Fig_Bilanz = "Balance impactos "
        X_Map_Type = "Seleccionar tipo de mapa"
        X_Map_Compare = "Comparar listas de escenarios"
        X_Map_Label = "Seleccionar marca"
        X_Map_Heatmap = "Opciones del mapa de calor"
        X_Map_cmdSave = "Guarde el gráfico"
        X_Map_cmdTable = "Guarde los datos"
        X_Map_Details = "Detalles del escenario"
        X_Map_Type1 = "Indicador"
        X_Map_Type2 = "Descomposición" & vbCr & "de indicadores"
        X_Map_Type3 = "Escalamiento" & vbCr & "multidimen."
        X_Map_Cor = "Correla."
        X_Map_TypeX = "x-axis"
        X_Map_TypeY = "y-axis"
        X_Map_DecompX = "Porción positiva"
        X_Map_DecompY = "Porción negativa"
        X_Map_Flip = "Volcar"
        X_Map_FlipV = "vertical"
        X_Map_FlipH = "horizont."
        X_Map_Compare_chk = "Compare la lista de escenarios actuales con:"
        X_Map_Compare_Error = "El archivo de lista de escenarios para la comparación no existe"
        X_Map_Compare_cmd = "Lista"
        X_Map_Compare_exRef = "Escenarios exclusivos en "
        X_Map_Compare_exCur = "Escenarios exclusivos en la lista actual"
        X_Map_Compare_sh = "Escenarios compartidos"
        X_Map_Label_NR = "Numeración"
        X_Map_Label_NT = "Numeración y títulos"
        X_Map_Label_TI = "Títulos"
        X_Map_Label_NO = "Ninguno"
        X_Map_Heatmap_Source = "Desconoce:"
        X_Map_Heatmap_Color = "Escala de colores:"
        X_Map_Heatmap_Mono = "Monochromo"
        X_Map_Exit = "El escalamiento multidimensional" & vbCr & "requiere al menos tres escenarios."
        X_KonsStat1 = "Estadística de las inconsistencias:"
        X_KonsStat2 = "Inconsistencia"
        X_KonsStat2a = "Frecuencia"
        X_KonsStat2b = "Mejor escenario"
        X_KonsStat2c = "Peor escenario"
        X_KonsStat3 = "Estadisticas de impacto total:"
        X_KonsStat4 = "Impacto total"
        X_KonsStat5 = "Estadísticas de las predeterminaciónes:"
        X_KonsStat6 = "Suma de columna:"
        X_KonsStat7 = "Indicador statistics:"
        X_KonsStat8 = "Indice"
        X_KonsStat9a = "Prohibiciones categóricas presentes."
        X_KonsStat9b = " configuraciones no permitidas excluidas."
        X_frmOptEnsLoe = " Soluciones de conjunto de matrices"
        X_frmOptEnsLoe_lbl1 = "Escenarios con consistencia de al menos"
        X_frmOptEnsLoe_lbl2 = "Miembro(s) de conjunto de matrices"
        X_frmOptEnsLoe_cmdOK = "Iniciar"
        X_EnsLoes1 = "No hay soluciones!"
        X_EnsLoes2 = "Miembros de conjunto de matrices:"
        X_EnsLoes3 = "Atractores no detectados completamente"
        X_EnsLoes4 = "Consistencia de al menos"
        X_EnsLoes5 = " Miembro(s)"
        X_EnsLoes6 = "al"
        X_EnsLoes7 = "válida para M"
        X_ProfilQual = "Perfil de influencia cualitativo"
        X_ProfilQuan = "Perfil de influencia cuantitativo [%]"
        X_EinflAna_MaxSzen = " Número máximo de escenarios superado." & vbLf & vbCr & "Evaluación abortada."
        X_ProfilTyp1 = " (variantes forzadas)"
        X_ProfilTyp2 = " (variantes suprimidas)"
        X_Pathway = "Análisis de camino"
        X_frmOptAus = " Opciones de análisis"
        X_frmOptAus_lblDiagonale = "Elem. de la diagonal"
        X_frmOptAus_Gewicht = "Calcular ponderación"
        X_frmOptAus_Gewicht_a = "Ninguno"
        X_frmOptAus_Gewicht_b = "Pesos de volumen"
        X_frmOptAus_Gewicht_c = "Pesos de atractor"
        X_frmOptAus_Gewicht_d = "Advertencia: El cálculo de los pesos de los atractores puede llevar a largos tiempos de cálculo para matrices grandes. ¿Continuar?"
        X_frmOptAus_Zyklen = "Calculate cycles"
        X_frmOptAus_SelMan = "Gerente de selección"
        X_frmOptAus_frmKons = "Consistencia"
        X_frmOptAus_opt1 = "Consistencia fuerte"
        X_frmOptAus_opt2 = "Consistencia débil"
        X_frmOptAus_opt3 = "Máxima inconsist.:"
        X_frmOptAus_Suk = "Sucesión"
        X_frmOptAus_Suk1 = "Global"
        X_frmOptAus_Suk2 = "Local"
        X_frmOptAus_Suk3 = "Incremental"
        X_frmOptAus_Suk4 = "Adiabático"
        X_frmOptAus_Suk5 = "Estocástica"
        X_frmOptAus_frmLoes = "Búsqueda de soluciones"
        X_frmOptAus_opt4 = "Completo"
        X_frmOptAus_opt5 = "Monte Carlo:"
        X_frmFont = " Opciones de salida"
        X_frmFont_lblFont = "Tamaño de letra"
        X_frmFont_frmForm = "Formato de Salida"
        X_frmFont_opt1 = "Código"
        X_frmFont_opt2 = "Abreviación"
        X_frmFont_opt3 = "Nombre completo"
        X_frmFont_frmSort = "Clasificacion de escenarios"
        X_frmFont_optKeine = "Ninguno"
        X_frmFont_optCode = "Código"
        X_frmFont_optGewicht = "Ponderación"
        X_frmFont_optK = "Consistencia"
        X_frmFont_optID = "Descriptores incon."
        X_frmFont_optWT = "P. de impacto total"
        X_frmFont_Datei = "Archivo"
        X_ProtDatei = "Resultados impresos en el archivo"
        X_Leerspalte = "Ocultar columnas vacias"
        X_Leersektor = "Ocultar sectores vacias"
        X_ExpBalRow = "Exportar linea balance"
        X_TabMerge = "Tabla: conectar células"
        X_frmFont_Display = "Mostrar"
        X_frmFont_CIFormat = "Formato de impactos cruzados"
        X_frmFont_Number = "Número"
        X_frmFont_Points = "Signo"
        X_frmFont_Color = "Color"
        X_frmConSelMan_On = "Desactivada"
        X_frmConSelMan_Div = "Selección: distancia de escenarios"
        X_frmConSelMan_DivTxt = "Distancia mínima"
        X_frmConSelMan_Num = "Selección: número de escenarios"
        X_frmConSelMan_NumTxt = "Número"
        X_frmConSelMan_Res = "Esencia"
        X_SelMan_1 = "Asistente de selección activada "
        X_SelMan_2 = "(número de escenarios fijo, mínima distancia"
        X_SelMan_3 = "(mínima distancia"
        X_SelMan_4 = "Seleccionada:"
        X_SelMan_Msg_1 = "Número de escenarios demandado demasiado alto. Considérese incrementar parámetro de valoración 'Máxima inconsistencia'."
        X_SelMan_Msg_2 = "Distancia mínima demandado demasiado alto. Valor se ha modificado."
        X_SelMan_Msg_3 = "El uso del asistente de selección requiere un mínimo de tres escenarios."
        X_Dist_1 = "Se requieren al menos 2 escenarios"
        X_Dist_2 = "Distancias del escenario"
        X_Dist_3 = "Frecuencias de distancia"
        X_Dist_4 = "Distancia"
        X_Dist_5 = "Frecuencia"
        X_Dist_6 = "Tabla de distancias"
        X_Dist_7 = "Distancias"
        X_Muster_Titel = "Tipos"
        X_frmMuster_DesTyp1 = "Valores multiples"
        X_frmMuster_DesTyp2 = "Ocurrencia"
        X_frmMuster_DesTyp3 = "Polar-2"
        X_frmMuster_DesTyp4 = "Polar-3"
        X_TypChange = "¿Ejecturar tipo de operación?" & vbLf & "(Data será modificada)"
        X_WorkBook_01 = "Cree cuaderno de trabajo..."
        X_WorkBook_02 = "Cuaderno de trabajo"
        X_WorkBook_03 = "ordenar por las "
        X_WorkBook_04 = "lineas"
        X_WorkBook_05 = "columnas"
        X_WorkBook_06 = "Tabla de contenido"
        X_WorkBook_07 = "Definiciónes de los descriptores"
        X_WorkBook_08 = "Capitulo"
        X_WorkBook_09 = "Impactos "
        X_WorkBook_10 = "de"
        X_WorkBook_11 = "en"
        X_WorkBook_12 = "Sección "
        X_WorkBook_13 = "Impactos de "
        X_WorkBook_14 = "Definición de "
        X_WorkBook_15 = "Explicación"
        X_WorkBook_16 = "Vista previa del cuaderno de trabajo"
        X_BookOfReasons_02 = frmMain.mnuBookOfReasons.Text
        X_Hilfe = "ScenarioWizard_en.chm"
        ' One string over four physical lines through " & _" continuations, with vbLf & vbCr
        ' breaks between the parts.
        X_Overflow = "La Matriz ecede el número máximo de" & vbLf & vbCr & _
            "9,22 10E18 combinaciones posibles." & vbLf & vbCr & _
            "Un análisis completa no es posible. Utilize" & vbLf & vbCr & _
            "la opcion de análisis 'Monte-Carlo'."
        X_PInfo_Name = "Nombre del projecto: "
        X_PInfo_DesZahl = "Número de descriptores: "
        X_PInfo_ZusZahl = "Número total de valores: "
        X_PInfo_ZusVek_a = "Números de descriptores con "
        X_PInfo_ZusVek_b = " valores: "
        X_PInfo_Ind = "Número de indicadores: "
        X_PInfo_NConfig = "Número total de configuraciones: "
        X_PInfo_EmptySec_a = " fuera de "
        X_PInfo_EmptySec_b = " secciones de juicio ("
        X_PInfo_EmptySec_c = ") están vacias"
        X_PInfo_CI_a = "La matriz consiste en "
        X_PInfo_CI_b = " células de juicio "
        X_PInfo_CI_c = " células ("
        X_PInfo_CI_d = ") contienen el juicio de impactos cruzados "
        X_PInfo_CI_e = " ) contienen otros juicios de impactos cruzados."
        X_PInfo_CI_f = " ) contienen impactos absolutos"
        X_PInfo_Points = "Total de todos los puntos impactos cruzados:"
        X_PInfo_Points_99 = "Total de todos los puntos impactos cruzados (excl. impactos absolutos):"
        X_PInfo_ADes_a = "El proyecto no contiene descriptores autónomos "
        X_PInfo_ADes_b = "El proyecto contiene los siguientes descriptores autónomos:"
        X_PInfo_ADes_c = "y los siguientes descriptores autónomos secundarios:"
        X_PInfo_PDes_a = "El proyecto no contiene descriptores passivos "
        X_PInfo_PDes_b = "El proyecto contiene los siguientes descriptores passivos:"
        X_PInfo_PDes_c = " y los siguientes descriptores passivos secundarios:"
        ' The X_Report pieces are joined around names; many end with an opening apostrophe that
        ' the next piece closes: X_Report(21) & "A" & X_Report(22) gives "Para el descriptor 'A'
        ' son relevantes, en las condiciones del escenario, las consideraciones siguientes:".
        X_Report(1) = "Comentario de escenario"
        X_Report(2) = "Campo temático"
        X_Report(3) = "El campo temático del análisis del escenario está descrito por los siguientes descriptores:"
        X_Report(4) = "- ninguna explicación disponible -"
        X_Report(5) = "Descriptor"
        X_Report(6) = "Vista general de descriptores"
        ' X_Report(7) ends with a space so (9) can follow it: (7) & (9) & "A" & (10) gives "El
        ' escenario descrito en la tabla 1 está inconsistente en descriptor 'A' (marcado rojo)."
        X_Report(7) = "El escenario descrito en la tabla 1 "
        X_Report(8) = "es perfectamente consistente, es decir que los componentes de los escenarios forman una red de suposiciones que se apoyan mutuamente."
        X_Report(9) = "está inconsistente en descriptor '"
        X_Report(10) = "' (marcado rojo)."
        ' For several names, (11) & "A" & (12) & "B" & (13) gives "está inconsistente en los
        ' descriptores A y B (marcado rojo)."
        X_Report(11) = "está inconsistente en los descriptores "
        X_Report(12) = " y "
        X_Report(13) = " (marcado rojo)."
        X_Report(14) = "Tabla 1:"
        X_Report(15) = "Los elementos del escenario."
        X_Report(16) = "Lo que sigue es una discusión individual de los descriptores sobre la base de los juicios de impacto cruzado"
        X_Report(17) = " y sus explicaciones"
        X_Report(18) = "Los elementos del escenario que son impuestas por las regulaciones (verde), no se consideran"
        X_Report(19) = " También descriptores para los que no se formulan opciones (resaltado en amarillo) no se discuten"
        X_Report(20) = " Descriptores para los cuales no se expresan las variantes (marcados en amarillo), no se consideran"
        X_Report(21) = "Para el descriptor '"
        X_Report(22) = "' son relevantes, en las condiciones del escenario, las consideraciones siguientes:"
        X_Report(23) = "Influencia del descriptor '"
        ' (24) opens an apostrophe closed by (25), which opens another closed by (26), so two
        ' names go between the three pieces in that order.
        X_Report(24) = "El descriptor '"
        X_Report(25) = "' no está sujeto a influencias de otros descriptores. Por lo tanto, todas las variantes son imaginables y la variante de '"
        X_Report(26) = "' puede ser considerada como consistente."
        ' Set to an empty string rather than left Nothing, so concatenating it adds nothing while
        ' reading its Length still works.
        X_Report(27) = ""
        X_Report(28) = "' se supone '"
        X_Report(29) = "'. Par esta variante, habla ninguno de los elementos del escenario."
        X_Report(30) = "'. Para esta variante intercede el siguiente elemento del escenario:"
        X_Report(31) = "'. Para esta variante interceden los siguientes elementos del escenario:"
        ' Ends with a space after "(Ponderación" and has no closing bracket, so the weight value
        ' and the bracket come from what follows it.
        X_Report(32) = " (Ponderación "
        X_Report(33) = "En contra esta variante intercede ninguno de los otros elementos del escenario. "
        X_Report(34) = "En contra esta variante intercede el siguiente elemento del escenario:"
        X_Report(35) = "En contra de esta variante interceden los siguientes elementos del escenario:"
        ' (36) and (62) hold identical text; each ends with a space before the balance value that
        ' follows.
        X_Report(36) = "Esto resulta para esta variante un impacto en el balance de "
        X_Report(37) = "Por lo tanto, son mayores los argumentos a favor de esta variante. "
        X_Report(38) = "Fig. no "
        X_Report(39) = "Influencias sobre el elemento '"
        X_Report(40) = " del escenario"
        X_Report(41) = "Impacto en el balance "
        ' The " & _" continuation joins two literals into one entry; the break in the source adds
        ' no character to the string.
        X_Report(42) = "Para la variante alternativa el equilibrio de los argumentos a favor y  en contra " & _
            "no es eficaz, como se muestra en la tabla siguiente:"
        X_Report(43) = "Para ninguna de las variantes alternativas el equilibrio de los argumentos a favor y" & _
            " en contra es eficaz, como se muestra en la tabla:"
        X_Report(44) = "Para la alternativa '"
        X_Report(45) = "' no existen argumentos a favor "
        X_Report(46) = "' vale el siguiente argumento a favor:"
        X_Report(47) = "' valen los siguientes argumentos a favor:"
        X_Report(48) = " y ningún argumento en contra. "
        X_Report(49) = " y el siguiente argumento en contra:"
        X_Report(50) = " y los siguientes argumentos en contra:"
        X_Report(51) = "El saldo de los argumentos a favor y en contra para esta alternativa con "
        X_Report(52) = " no es mejor que el saldo de la variante seleccionada. "
        X_Report(53) = "Por lo tanto la alternativa no es más creíble que la variante elegida '"
        X_Report(54) = "Ninguna de las alternativas es, por lo tanto, más creíble que la variante seleccionada '"
        X_Report(55) = "'. La opción seleccionada se debe considerar como consistente."
        X_Report(56) = ". Para esta variante, sin embargo, no intercede ninguno de los otros elementos del escenario."
        X_Report(57) = "Para esta variante intercede el siguiente elemento del escenario:"
        X_Report(58) = "Para esta variante interceden los siguientes elementos del escenario:"
        X_Report(59) = "En contra esta variante intercede ninguno de los otros elementos del escenario."
        X_Report(60) = "En contra esta variante intercede el siguiente elemento del escenario:"
        X_Report(61) = "En contra de esta variante interceden los siguientes elementos del escenario:"
        X_Report(62) = "Esto resulta para esta variante un impacto en el balance de "
        X_Report(63) = "Por lo tanto, son mayores los argumentos en contra de esta variante."
        X_Report(64) = "El saldo de los argumentos a favor y en contra de la variante alternativa '"
        X_Report(65) = "' es convincente. "
        X_Report(66) = "' es, frente a esto, convincente. "
        X_Report(67) = "Aquí no existen argumentos en favor y "
        X_Report(68) = "Aquí se enfrentan al argumento a favor:"
        X_Report(69) = "Aquí se enfrentan a los argumentos a favor:"
        X_Report(70) = " ningún argumento en contra "
        X_Report(71) = " el argumento en contra:"
        X_Report(72) = " los argumentos en contra:"
        X_Report(73) = "La variante alternativa alcanza por lo tanto, un impacto en el balance de "
        X_Report(74) = " y por lo tanto, sería más creíble. La variante seleccionada '"
        X_Report(75) = "' en la Tabla 1, por lo tanto, debe considerarse como inconsistente."
        X_Report(76) = "La firmeza de los supuestos del escenario"
        ' (77) is five literals joined with continuations into one paragraph; it ends with a
        ' space, so text placed after it continues the same sentence.
        X_Report(77) = "Los distintos supuestos de los escenarios se apoyan en la fuerza de los diferentes supuestos de los demás. " & _
            "El grado de firmeza de las medidas adoptadas para un descriptor puede ser expresado por el valor de la coherencia, " & _
            "que indica hasta qué punto el impacto en el balance de la variante supuesta supera a la evaluación del impacto " & _
            "de la mejor alternativa (o se queda detrás de ella). " & _
            "El ranking de los descriptores que aparecen en orden decreciente de resultados de la resistencia "
        ' (78) and (79) each name one group of descriptors; (80) supplies the closing parenthesis
        ' and the verb.
        X_Report(78) = "los descriptores libres de influencia"
        X_Report(79) = "los descriptores con variantes forzadas"
        X_Report(80) = " quedan sin consideración)"
        X_Report(81) = "Tabla 2:"
        X_Report(82) = " Ranking de consistencia de los descriptores."
        X_Report(83) = "Variante"
        X_Report(84) = "Concistencia"
        X_Report(85) = "Conclusión"
        ' (86) and (88) start with a space so they can follow a previous sentence directly.
        X_Report(86) = " Para todos los descriptores en este escenario han sido seleccionados variantes mutuamente aceptables. Este escenario por lo tanto, " & _
            "se puede evaluar lo más coherente en su estructura interna."
        X_Report(87) = ", la variante adoptada sólo está relativamente débil apoyada por los elementos del escenario. " & _
            "Interferencias sobre este descriptor podrían conducir, por lo menos, a una desestabilización de los escenarios."
        X_Report(88) = " Para los descriptores "
        X_Report(89) = ", las variantes adoptadas sólo están relativamente débil apoyadas por las suposiciones del escenario. " & _
            "Interferencias sobre este descriptor podrían conducir, por lo menos, a una desestabilización de los escenarios."
        X_Report(90) = " El escenario también contiene elementos que tienen una tensión lógica entre ellos. " & _
            "La estructura interna de este escenario debe, por lo tanto, evaluarse como inconsistente en general. "
        ' (91) opens a parenthesis for a descriptor name, and (92) starts with a space to continue
        ' after it.
        X_Report(91) = "Sin embargo, sólo un descriptor es inconsistente ("
        X_Report(92) = " y esto además muy débilmente."
        ' (93) & "Alta" & (94) gives " Bajo el supuesto de que la variante elegida (Alta) está
        ' apoyada por un efecto aditivo suficientemente fuerte externo, el escenario podría ser
        ' estabilizado. "
        X_Report(93) = " Bajo el supuesto de que la variante elegida ("
        X_Report(94) = ") está apoyada por un efecto aditivo suficientemente fuerte externo, el escenario podría ser estabilizado. "
        X_Report(95) = "Sin embargo, las inconsistencias son débiles. Dadas las incertidumbres inevitables de las decisiones de impacto cruzado, " & _
            "el escenario puede ser considerado con las restricciones que sigan."
        X_Pres_Titel = "Presentación"
        X_PresMenuAbout = "Sobre"
        X_PresMenuDes = "Descriptores"
        X_PresMenuData = "Base de datos"
        X_PresMenuTab = "Tabla de escenarios"
        X_PresMenuInside = "Investigación de los escenarios"
        X_PresMenuMy = "Mi escenario"
        X_PresConsCheck1 = "Activar verificación de consistencia"
        X_PresConsCheck2 = "Desactivar verificación de consistencia"
        X_PresData1 = "Texto"
        X_PresData2 = "Datos"
        X_PresData3 = "Texto y datos"
        X_PresSave = "Transferencia"
        X_ScenJust = "Justificación del escenario"
        X_ScenJustLink = "Retornar"
        X_ImpDia1 = "Diagrama de impacto"
        X_ImpDia2 = "DI"
        X_ImpDia3 = "Modificado"
        X_Macro = "Editor macro"
        X_Info = " Acerca del programa ScenarioWizard"
        X_Info_lblInfo1 = "ScenarioWizard 5.33" & vbLf & vbCr
        X_Info_lblInfo2 = "Construyendo escenarios consistentes" & vbLf & vbCr & "utilizando el Análisis de Balance de Cross-Impact"
        ' Same publisher and author layout as in the German and English routines, with Spanish
        ' labels.
        X_Info_lblInfo3 = "Publicista:" & vbLf & vbCr & "Example Institute" & vbLf & vbCr & _
                          "www.institute.example" & vbLf & vbCr & _
                          vbLf & vbCr & _
                      "Autor y Copyright 2001-2026:" & vbLf & vbCr & _
                    "Jane Doe" & vbLf & vbCr & "jane.doe@mail.example" & vbLf & vbCr & _
                    "www.methods.example"
    End Sub
#End Region
End Module
