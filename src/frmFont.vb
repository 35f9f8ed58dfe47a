' A settings dialog whose Load handler copies shared module-level variables (font size, output
' form, sort option, cell format, checkbox flags, indicator choice) into its controls and sets
' captions from the X_ text variables, and whose OK handler writes the controls back into those
' same variables. After closing, OK re-sorts and rewrites the protocol when frmSAusgabe is open,
' and applies the new font size and bottom-row layout when frmPresenter is open. Load and OK
' mirror each other, so any new option needs both a read in Load and a write in OK.
Option Strict Off
Option Explicit On
Friend Class frmFont
	Inherits System.Windows.Forms.Form
	
	'----------------------------------------------------------------------------------------------------------------
	'* Procedure            : cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
	'* Description          : FESTLEGUNG DER SCHRIFTGRÖSSE, AUSGABE-FORM UND DER SORTIERUNGSOPTION
	'* Created              : 29.7.96 11:38:37
	'* Modified             : 18031999 14:50:03
	'* Parameters           : eventSender As System.Object, eventArgs As System.EventArgs
	'----------------------------------------------------------------------------------------------------------------
	'
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		' The combo holds sizes 5 to 15 in the order Load added them, so index 0 gives 5 and index
		' 3 gives 8.
		SGrad = cboFont.SelectedIndex + 5
		OptAus1 = opt1.Checked
		OptAus2 = opt2.Checked
		OptAus3 = opt3.Checked
		' Choosing the third output form disables cmdLT on frmSAusgabe; the other two re-enable
		' it.
		If OptAus3 Then
			frmSAusgabe.cmdLT.Enabled = False
		Else
			frmSAusgabe.cmdLT.Enabled = True
		End If
		OptSort1 = optKeine.Checked
		OptSort2 = optCode.Checked
		OptSort3 = optGewicht.Checked
		OptSort4 = optK.Checked
		OptSort5 = optWT.Checked
		OptSort6 = optID.Checked
		OptSort7 = optIndex.Checked
		' NumberFlag codes are 0 for numbers, 1 for points and 2 for colour, the same codes Load
		' turns back into option states.
		If optNumber.Checked = True Then NumberFlag = 0
		If optPoints.Checked = True Then NumberFlag = 1
		If optColor.Checked = True Then NumberFlag = 2
		If chkDatei.Checked = True Then
			ProtFlag = True
		Else
			ProtFlag = False
		End If
		If chkLeerspalten.Checked = True Then
			OptLeerspalte = True
		Else
			OptLeerspalte = False
		End If
		If chkLeersektor.Checked = True Then
			OptLeersektor = True
		Else
			OptLeersektor = False
		End If
		If chkExpBalRow.Checked = True Then
			OptExpBalRow = True
		Else
			OptExpBalRow = False
		End If
		If chkMerge.Checked = True Then
			OptTabMerge = True
		Else
			OptTabMerge = False
		End If
		' cboIndicator is filled only when AssCount exceeds 1; its zero-based index becomes the
		' one-based AssSort. Otherwise AssSort falls back to 1.
		If AssCount > 1 Then
			AssSort = cboIndicator.SelectedIndex + 1
		Else
			AssSort = 1
		End If
		' The code after Close reads only shared variables and other forms, not this dialog's
		' controls.
		Me.Close
		If frmSAusgabe.Visible And EnsZahl = 0 Then
			' Sort is skipped when "no sorting" is chosen, for fewer than two scenarios, and for
			' 10000 or more, the count at which Load disables every sort option. WriteProtokoll
			' runs whether or not sorting happened.
			If OptSort1 = False And SznZahl > 1 And SznZahl < 10000 Then Call Sort()
			Call WriteProtokoll("")
		End If
		
		If frmPresenter.Visible Then
			Dim i As Integer
			Dim z1, z2 As Integer
			For i = 1 To DesZahl
				frmPresenter.lblDes(i).Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
				frmPresenter.lblControl(i).Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Next 
			z1 = DesZahl
			' At least nine lblVar labels are refreshed; with DesZahl 4, lblVar 1 to 9 still get
			' the new font.
			If z1 < 9 Then z1 = 9
			For i = 1 To z1
				frmPresenter.lblVar(i).Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Next 
			z2 = SznZahl
			For i = 1 To z2
				frmPresenter.cmdScen(i).Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Next 
			frmPresenter.txtAbout.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.txtExplan.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblTitel.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblSave.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblOutIn.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblDrivers.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblCheck.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblScalePlus.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblScaleMinus.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			frmPresenter.lblBalance.Font = New System.Drawing.Font("Arial", SGrad, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			' After the font change, lblSave takes lblCheck's size, and the bottom labels are
			' chained left to right with 10-pixel gaps: lblCheck Left 20 and Width 80 put lblSave
			' at 110.
			frmPresenter.lblSave.Height = frmPresenter.lblCheck.Height
			frmPresenter.lblSave.Width = frmPresenter.lblCheck.Width
			frmPresenter.lblSave.Left = frmPresenter.lblCheck.Left + frmPresenter.lblCheck.Width + 10
			frmPresenter.lblOutIn.Left = frmPresenter.lblSave.Left + frmPresenter.lblSave.Width + 10
			frmPresenter.lblDrivers.Left = frmPresenter.lblOutIn.Left + frmPresenter.lblOutIn.Width + 10
			frmPresenter.lblScaleMinus.Height = frmPresenter.lblScalePlus.Height
			frmPresenter.lblScaleMinus.Width = frmPresenter.lblScalePlus.Width
			' Each bottom label's top is set so its lower edge sits 25 pixels above the client
			' area's bottom. The scale labels use lblCheck's height, so they line up with lblCheck
			' rather than with their own height.
			frmPresenter.lblCheck.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblCheck.Height - 25
			frmPresenter.lblSave.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblSave.Height - 25
			frmPresenter.lblStory.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblStory.Height - 25
			frmPresenter.lblScalePlus.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblCheck.Height - 25
			frmPresenter.lblScaleMinus.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblCheck.Height - 25
			frmPresenter.lblOutIn.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblOutIn.Height - 25
			frmPresenter.lblDrivers.Top = frmPresenter.ClientRectangle.Height - frmPresenter.lblDrivers.Height - 25
		End If
	End Sub
	
	'----------------------------------------------------------------------------------------------------------------
	'* Procedure            : frmFont_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
	'* Description          : Festelegung der Schriftgröße, Ausgabe-Form und Sortierung
	'* Created              : 18.07.1996 11:47:26
	'* Modified             : 18031999 14:50:40
	'* Parameters           : eventSender As System.Object, eventArgs As System.EventArgs
	'----------------------------------------------------------------------------------------------------------------
	'
	Private Sub frmFont_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim z, i, j, k As Integer
		Dim s As String
		
		
		' Width adds frmForm.Left after grpDisplay's right edge as a matching right margin; this
		' height is replaced further down.
		Me.Width = grpDisplay.Left + grpDisplay.Width + frmForm.Left
		Me.Height = cmdOK.Top + cmdOK.Height + 80
		Me.Text = X_frmFont
		lblFont.Text = X_frmFont_lblFont
		frmForm.Text = X_frmFont_frmForm
		opt1.Text = X_frmFont_opt1
		opt2.Text = X_frmFont_opt2
		opt3.Text = X_frmFont_opt3
		frmSort.Text = X_frmFont_frmSort
		optKeine.Text = X_frmFont_optKeine
		optCode.Text = X_frmFont_optCode
		optGewicht.Text = X_frmFont_optGewicht
		optK.Text = X_frmFont_optK
		optIndex.Text = X_frmTableau_Index
		optID.Text = X_frmFont_optID
		optWT.Text = X_frmFont_optWT
		chkDatei.Text = X_frmFont_Datei
		chkLeerspalten.Text = X_Leerspalte
		chkLeersektor.Text = X_Leersektor
		chkExpBalRow.Text = X_ExpBalRow
		chkMerge.Text = X_TabMerge
		grpDisplay.Text = X_frmFont_Display
		grpCIFormat.Text = X_frmFont_CIFormat
		optNumber.Text = X_frmFont_Number
		optPoints.Text = X_frmFont_Points
		optColor.Text = X_frmFont_Color
		
		' Adds the eleven sizes 5 to 15 and preselects the entry equal to SGrad; if SGrad lies
		' outside that range, nothing is selected.
		z = 0
		Do 
			cboFont.Items.Add(Str(z + 5))
			If z + 5 = SGrad Then cboFont.SelectedIndex = z
			z = z + 1
		Loop While z <= 10
		
		opt1.Checked = OptAus1
		opt2.Checked = OptAus2
		opt3.Checked = OptAus3
		optKeine.Checked = OptSort1
		optCode.Checked = OptSort2
		optGewicht.Checked = OptSort3
		optK.Checked = OptSort4
		optWT.Checked = OptSort5
		optID.Checked = OptSort6
		optIndex.Checked = OptSort7
		' optIndex is only enabled here; it stays as designed unless FlagIndex is set or the
		' scenario count disables it below.
		If FlagIndex Then optIndex.Enabled = True
		' With several indicators, optIndex loses its caption and cboIndicator is placed beside
		' it. A stored AssSort outside 1 to AssCount selects the first indicator.
		If AssCount > 1 Then
			optIndex.Text = ""
			cboIndicator.Visible = True
			cboIndicator.Top = optIndex.Top + 11
			cboIndicator.Left = optIndex.Left + 30
			For k = 1 To AssCount
				s = AssName(k)
				cboIndicator.Items.Add(s)
			Next 
			If (AssSort > 0) And (AssSort <= AssCount) Then
				cboIndicator.SelectedIndex = AssSort - 1
			Else
				cboIndicator.SelectedIndex = 0
			End If
		End If
		
		' Scans every CIM entry; any value whose magnitude exceeds 3 and is not Code99 disables
		' the points format. Values 2 and -3 keep it available, 4 disables it.
		For z = 1 To DesZahl
			For i = 1 To ZusZahl(z)
				For j = 1 To DesZahl
					For k = 1 To ZusZahl(j)
						If (Math.Abs(CIM(z, i, j, k)) > 3) And (CIM(z, i, j, k) <> Code99) Then optPoints.Enabled = False
					Next 
				Next 
			Next 
		Next 
		' A stored points choice falls back to numbers when points are unavailable, so a disabled
		' option is never checked.
		If optPoints.Enabled = False And NumberFlag = 1 Then NumberFlag = 0
		If NumberFlag = 0 Then optNumber.Checked = True
		If NumberFlag = 1 Then optPoints.Checked = True
		If NumberFlag = 2 Then optColor.Checked = True
		If ProtFlag = True Then
			chkDatei.Checked = True
		Else
			chkDatei.Checked = False
		End If
		If OptLeerspalte = True Then
			chkLeerspalten.Checked = True
		Else
			chkLeerspalten.Checked = False
		End If
		If OptLeersektor = True Then
			chkLeersektor.Checked = True
		Else
			chkLeersektor.Checked = False
		End If
		
		If OptExpBalRow = True Then
			chkExpBalRow.Checked = True
		Else
			chkExpBalRow.Checked = False
		End If
		
		If OptTabMerge = True Then
			chkMerge.Checked = True
		Else
			chkMerge.Checked = False
		End If
		' Centred horizontally on frmMain's size and 50 pixels above vertical centre. The position
		' is computed from frmMain's dimensions only, not its location.
		Me.Top = ((frmMain.Height - Me.Height) / 2) - 50
		Me.Left = (frmMain.Width - Me.Width) / 2
		' Final height leaves room for twice the caption height below cmdOK, replacing the earlier
		' value.
		Me.Height = cmdOK.Top + cmdOK.Height + 2 * SystemInformation.CaptionHeight
		' When OptWeight is 1 the weight sort cannot be chosen.
		If OptWeight = 1 Then optGewicht.Enabled = False
		
		' At 10000 or more scenarios every sort option is disabled, matching the limit under which
		' OK calls Sort.
		If SznZahl >= 10000 Then
			optKeine.Enabled = False
			optCode.Enabled = False
			optGewicht.Enabled = False
			optK.Enabled = False
			optWT.Enabled = False
			optID.Enabled = False
			optIndex.Enabled = False
		End If
		
	End Sub
End Class
