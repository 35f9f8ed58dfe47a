''' <summary>
''' Shows a report or workbook as HTML in a web-browser control inside a child window of frmMain,
''' and saves it as an htm file. Bericht shows the window and calls the report routine that Sprache
''' selects. Load and Resize apply the same geometry, with the browser filling the window and the
''' save button just below it. Saving takes one of two mutually exclusive branches, chosen by the
''' window caption. Report and diagram captions rewrite image paths before writing; the workbook
''' caption writes the HTML as it is.
''' </summary>
Public Class frmKomment

    Public Sub New()

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmKomment_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim zBreite, zHoehe, zLinks, zOben As Integer

        ' Position und Größe für web-Control festlegen
        zLinks = 10
        zOben = 10
        ' Uses the client area height minus 60, which leaves room under the browser for the
        ' button, placed 8 pixels lower.
        zHoehe = Me.ClientRectangle.Height - 60
        zBreite = Me.Width - 30
        webKomment.Left = zLinks
        webKomment.Top = zOben
        webKomment.Height = zHoehe
        webKomment.Width = zBreite

        ' Position(und Text) für cmdSave-Button festlegen
        cmdSave.Top = webKomment.Top + webKomment.Height + 8
        ' Integer division: a width of 601 gives 300 - 60 = 240.
        cmdSave.Left = Me.Width \ 2 - 60
        cmdSave.Text = X_frmSAusgabe_Speichern
    End Sub

    Private Sub frmKomment_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Dim zBreite, zHoehe, zLinks, zOben As Integer

        ' Position und Größe für web-Control festlegen
        zLinks = 10
        zOben = 10
        zHoehe = Me.ClientRectangle.Height - 60
        zBreite = Me.Width - 30
        webKomment.Left = zLinks
        webKomment.Top = zOben
        webKomment.Height = zHoehe
        webKomment.Width = zBreite

        ' Position für cmdSave-Button festlegen
        cmdSave.Top = webKomment.Top + webKomment.Height + 8
        cmdSave.Left = Me.Width \ 2 - 60
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        ' Any error jumps to Abbruch, which shows the save-error message and closes the file
        ' handle.
        On Error GoTo Abbruch
        Dim output_file As Integer

        ' Bericht speichern
        If (Me.Text = X_frmSchritt_Komm Or frmSchritt.Visible = True Or Me.Text = X_Dist_2 Or Me.Text = X_ScenJust) And Me.Text <> X_WorkBook_16 Then
            dlgFileSave.FileName = ""
            dlgFileSave.Filter = "htm-Files|*.htm"
            dlgFileSave.FilterIndex = 1

            If frmSchritt.Visible = True Then
                dlgFileSave.Title = "Save diagram"
            Else
                dlgFileSave.Title = "Save report"
            End If

            ' Cancelling leaves the method before any file is opened.
            If dlgFileSave.ShowDialog() <> DialogResult.OK Then Exit Sub

            output_file = FreeFile()
            FileOpen(output_file, dlgFileSave.FileName, OpenMode.Output)
            Dim temp As String = webKomment.DocumentText
            ' Arrow images that point into SystemPfad become Arial arrow entities, so the saved
            ' page does not need those image files.
            temp = temp.Replace("<img SRC='" & SystemPfad & "\arr_d.png'>", "<font face='Arial' size='+3'>&darr;</font><br>&nbsp;")
            temp = temp.Replace("<img SRC='" & SystemPfad & "\arr_u.png'>", "<font face='Arial' size='+3'>&uarr;</font><br>&nbsp;")
            ' This must run after the two arrow replacements, otherwise the image tags would no
            ' longer match their search strings. Other SystemPfad references become relative
            ' paths.
            temp = temp.Replace(SystemPfad, "")
            ' Print writes the text without adding a line ending.
            Print(output_file, temp)
            FileClose(output_file)
        End If

        If Me.Text = X_WorkBook_16 Then
            dlgFileSave.FileName = ""
            dlgFileSave.Filter = "htm-Files|*.htm"
            dlgFileSave.FilterIndex = 1
            dlgFileSave.Title = "Save workbook"
            If dlgFileSave.ShowDialog() <> DialogResult.OK Then Exit Sub
            output_file = FreeFile()
            FileOpen(output_file, dlgFileSave.FileName, OpenMode.Output)
            ' The workbook HTML is saved without any path rewriting.
            Print(output_file, webKomment.DocumentText)
            FileClose(output_file)
        End If

        Exit Sub
Abbruch:

        MsgBox(Speicherfehler, MsgBoxStyle.Exclamation)
        FileClose(output_file)
    End Sub

    ''' <summary>
    ''' Shows the scenario report on Wahl in the current language. Sprache outside 1 to 3 shows
    ''' the window with no text generated.
    ''' </summary>
    Friend Sub Bericht()
        Show()
        Select Case Sprache
            Case 1
                Call Kommentar_dt()
            Case 2
                Call Kommentar_en()
            Case 3
                Call Kommentar_es()
        End Select
    End Sub

End Class
