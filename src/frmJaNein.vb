' Shows a yes/no question dialog and acts on the answer, both chosen by the shared value JaNein.
' On activation it picks the question text for JaNein from the shared text values and sizes the
' label, buttons and form from the Dpi value. The yes button runs the matching action for JaNein,
' such as ending the program, resetting shared arrays or opening another form, and the no button
' handles only cases 3 and 4. Both buttons then close the dialog, except the end-of-program case,
' which stops the program itself. On close, focus goes back to frmKomment if it is open.
Option Strict Off
Option Explicit On

Friend Class frmJaNein
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Text and layout are set on every activation, so the dialog follows whatever JaNein holds
	''' when it is shown; a JaNein outside 1 to 14 leaves the label text unchanged.
	''' </summary>
	Private Sub frmJaNein_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
		Dim L As Integer
		Select Case JaNein
			
			Case 1
				If CimMod = True Or DzlMod = True Then
					lblText.Text = X_Warn & X_Ende
				Else
					lblText.Text = X_Ende
				End If
				
			Case 2
				lblText.Text = X_Standard_msg2
				
			Case 3
				lblText.Text = X_DzlEdit_msg1
				
			Case 4
				lblText.Text = X_CimEnde
				
			Case 5
				lblText.Text = X_WarnCim
				
			Case 6
				lblText.Text = X_WarnDzl
				
			Case 7
				lblText.Text = X_WarnDzlCim
				
			Case 8
				lblText.Text = X_CimEnde
				
			Case 9
				lblText.Text = X_WarnCim
				
			Case 10
				lblText.Text = X_ResetComment
				
			Case 11
				lblText.Text = X_ResetCI
				
			Case 12
				lblText.Text = X_ResetScW
				
			Case 13
				lblText.Text = X_WarnScw
				
			Case 14
				lblText.Text = X_WarnZufall
				
		End Select
		
		cmdJa.Text = X_Ja
		cmdNein.Text = X_Nein
		
		' The base spacing unit comes from Dpi; with Dpi 96, 0.2 * 96 + 5 = 24.2 is stored in the
		' Integer as 24.
		L = 0.2 * Dpi + 5
		
		cmdJa.Height = L
		cmdNein.Height = L
		
		' A form twice the label width, with the label placed half its width in, centres the label
		' horizontally.
		Me.Width = 2 * lblText.Width
		
		lblText.Left = 0.5 * lblText.Width
		lblText.Top = L
		
		cmdJa.Top = 1.7 * L + lblText.Height
		cmdNein.Top = 1.7 * L + lblText.Height
		' The buttons are laid out across three button widths, centred in the form, with one
		' button width of space between them; both offsets use the no button's width.
		cmdJa.Left = (Me.Width - 3 * cmdNein.Width) / 2
		cmdNein.Left = cmdJa.Left + 2 * cmdNein.Width
		
		Me.Width = Me.Width + 10
		' Height adds 3.7 spacing units, the label height and one and a half caption heights; with
		' L = 24 that is 88.8 plus those two heights.
		Me.Height = 3.7 * L + lblText.Height + 1.5 * System.Windows.Forms.SystemInformation.CaptionHeight
		
	End Sub
	
	Private Sub cmdJa_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdJa.Click
		'--------------------------------------------------------------------------
		'Funktion:   Eingabe / Darstellung der Ja/Nein Frage
		'           mit anschließendem Sprung in die weiteren Bearbeitungsroutinen
		'--------------------------------------------------------------------------
		Dim i As Integer, p As Integer, q As Integer, h As Integer, k As Integer, L As Integer, m As Integer, n As Integer
        Dim Datnam(1000) As String
		Dim fr As Integer
		Dim PngName As String
		Dim s As String
		
		s = System.Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData)
		
		' Every case except 1 falls through to Me.Close at the end.
		Select Case JaNein
			Case 1 ' Programmende
                If Not System.IO.Directory.Exists(s & "\ScW") Then
                    System.IO.Directory.CreateDirectory(s & "\ScW")
                End If

				If frmMap.Visible = True Then
					frmMap.Close()
					System.Windows.Forms.Application.DoEvents()
				End If
				
				' Removes up to 99 numbered map images from the ScW folder under local application
				' data.
				For i = 1 To 99
					PngName = "\ScW\ScW_map_" & Trim(Str(i)) & ".png"
                    If System.IO.File.Exists(s & PngName) Then
                        My.Computer.FileSystem.DeleteFile(s & PngName)
                    End If
				Next i

                fr = FreeFile()

                ' Any error from here on jumps to the Save label, which closes the file and ends
                ' the program, so the settings file may be left partly written.
                On Error GoTo Save
                If System.IO.File.Exists(s & "\ScW\ScenarioWizard.ini") Then
                    FileOpen(fr, s & "\ScW\ScenarioWizard.ini", OpenMode.Input)

                    ' k counts the kept entries; an entry starting with "lang" is read into the
                    ' current slot and then un-counted, so the next entry overwrites it and old
                    ' language lines are dropped.
                    k = 0
                    If Not EOF(fr) Then
                        Do
                            k = k + 1

                            Input(fr, Datnam(k))
                            If Datnam(k).Length > 3 Then
                                If Datnam(k).Substring(0, 4) = "lang" Then k = k - 1
                            End If
                        Loop Until EOF(fr)
                    End If

                    FileClose(fr)
                End If

                fr = FreeFile()

                ' The settings file is rewritten with the current language line first, then the k
                ' kept entries; if no file existed, k stays 0 and only the language line is
                ' written. A Sprache outside 1 to 3 writes no language line.
                FileOpen(fr, s & "\ScW\ScenarioWizard.ini", OpenMode.Output)

                Select Case Sprache
                    Case 1
                        PrintLine(fr, "lang de")
                    Case 2
                        PrintLine(fr, "lang en")
                    Case 3
                        PrintLine(fr, "lang es")
                End Select

                For i = 1 To k
                    PrintLine(fr, Datnam(i))
                Next i

Save:
                FileClose(fr)
                End
			
			Case 2 ' Standard
				Call Standard2()
				
			Case 3 ' Dez. Edit.
                frmMain.mnuZusBest.Enabled = True
				frmDzlEdit.Show()
				
			Case 4 ' CiM komplett
				CimOpen = False
				frmEdit.Close()
				
			Case 5
				frmMain.CimLadenPro()
				
			Case 6
				frmMain.DzlLadenPro()
				
			Case 7
                frmMain.Import_Post()
				
			Case 8
				' Nix
				
			Case 9
				frmEnsLad.Show()
				
			Case 10
				' Case 10 clears both text arrays, including index 0; case 11 does the same and
				' also zeroes CIM and ZusAss within the bounds set by ZusZahl.
				For k = 0 To DesZahl
					For q = 0 To DesZahl
						Texte(k, q) = ""
					Next q
				Next k
				For m = 1 To AssCount
					For q = 0 To DesZahl
						AssTexte(q, m) = ""
					Next q
				Next m
			Case 11
				For k = 0 To DesZahl
					For q = 0 To DesZahl
						Texte(k, q) = ""
					Next q
				Next k
				For m = 1 To AssCount
					For q = 0 To DesZahl
						AssTexte(q, m) = ""
					Next q
				Next m
				For k = 1 To DesZahl
					For i = 1 To ZusZahl(k)
						For p = 1 To DesZahl
							For q = 1 To ZusZahl(p)
								CIM(k, i, p, q) = 0
							Next q
						Next p
					Next i
				Next k
				For m = 1 To AssCount
					For p = 1 To DesZahl
						For q = 1 To ZusZahl(p)
							ZusAss(m, p, q) = 0
						Next q
					Next p
				Next m
				
				CIMFlag = False
			Case 12
                ResetScW()
			Case 13
				If frmZusbest.Visible = True Then
					frmZusbest.Close()
				End If
				If frmImpDiag.Visible = True Then frmImpDiag.Close()
                frmMain.ScwLadenPro()
            Case 14
                'SCW-VAR
                frmMain.mnuZusBest.Enabled = True
                frmMain.mnuDzlBearbeiten.Enabled = True
                frmMain.mnuCiStandard.Enabled = True
                frmMain.mnuFaktor.Enabled = True
                frmMain.mnuTransponieren.Enabled = True
                frmMain.mnuCiStatAtt.Enabled = True
                frmMain.mnuSystemGrid.Enabled = True
                frmMain.mnuProfilAnaP.Enabled = True
                frmMain.mnuDesPower.Enabled = True
                frmMain.mnuCiEinzel.Enabled = True
                frmMain.mnuKonsStat.Enabled = True

                ' FactorType must be set before frmFaktor is shown.
                FactorType = 2
                frmFaktor.Show()

        End Select

        Me.Close()

    End Sub

    'Abfrage: Soll geladen werden?
    Private Sub cmdNein_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNein.Click
		Dim i As Integer, p As Integer, q As Integer, k As Integer
		
        ' For case 3, "no" zeroes all CIM entries and the Texte entries with both indexes from 1,
        ' but keeps Texte(i, 0).
        If JaNein = 3 Then

            For i = 1 To DesZahl
                For p = 1 To DesZahl
                    For q = 1 To ZusZahl(i)
                        For k = 1 To ZusZahl(p)

                            CIM(i, q, p, k) = 0

                        Next k
                    Next q
                    Texte(i, p) = ""
                Next p
            Next i
            EssayFlag = False

            ' The comment menu and EssayFlag are recomputed from the kept Texte(i, 0) entries:
            ' both become true if any of them is non-empty.
            frmMain.mnuKommentareZeigen.Enabled = False
            For i = 1 To DesZahl
                If Texte(i, 0) <> "" Then
                    frmMain.mnuKommentareZeigen.Enabled = True
                    EssayFlag = True
                End If
            Next i
            CIMFlag = False
            frmDzlEdit.Show()
        End If
        ' For case 4, "no" disables the four top-level menus of the main form.
        If JaNein = 4 Then
            frmMain.mnuDatei.Enabled = False
            frmMain.mnuBearbeiten.Enabled = False
            frmMain.mnuAuswertung.Enabled = False
            frmMain.mnuOptionen.Enabled = False
        End If
        Me.Close()

    End Sub
	
	Private Sub frmJaNein_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		If frmKomment.Visible = True Then
			frmKomment.Focus()
		End If
	End Sub
End Class
