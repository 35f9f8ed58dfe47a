''' <summary>
''' Impact balances, step by step. The callers hide the form, fill it with GenSchritt and show
''' it; GenSchritt also sets the captions.
''' </summary>
Friend Class frmSchritt

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmSchritt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Left = 10
        Top = 10
        Size = New Size(frmMain.ClientSize.Width * 0.9, frmMain.ClientSize.Height * 0.8)
    End Sub

    Private Sub frmSchritt_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        grdSchritt.Width = ClientSize.Width - 20
        grdSchritt.Height = ClientSize.Height - cmdTest.Height - 30
        cmdTest.Top = grdSchritt.Bottom + 10
        cmdProt.Top = cmdTest.Top
        cmdKommentar.Top = cmdTest.Top
        cmdExport.Top = cmdTest.Top
        chkHiddenRows.Top = cmdTest.Top + 6
    End Sub

    ''' <summary>
    ''' GenSchritt fills an empty grid, so hiding the form before a new GenSchritt clears it.
    ''' </summary>
    Private Sub frmSchritt_VisibleChanged(sender As Object, e As EventArgs) Handles Me.VisibleChanged
        If Not Visible Then
            grdSchritt.Rows.Clear()
            grdSchritt.Columns.Clear()
        End If
    End Sub

    ''' <summary>
    ''' One succession step.
    ''' </summary>
    Private Sub cmdTest_Click(sender As Object, e As EventArgs) Handles cmdTest.Click
        GenSchrittTest()
    End Sub

    Private Sub cmdProt_Click(sender As Object, e As EventArgs) Handles cmdProt.Click
        frmSukProt.Show()
    End Sub

    ''' <summary>
    ''' The report on the current choice Wahl.
    ''' </summary>
    Private Sub cmdKommentar_Click(sender As Object, e As EventArgs) Handles cmdKommentar.Click
        frmKomment.Bericht()
    End Sub

    ''' <summary>
    ''' The matrix with the chosen rows and the balance row as HTML; with "active cells only" the
    ''' impacts between chosen states only.
    ''' </summary>
    Private Sub cmdExport_Click(sender As Object, e As EventArgs) Handles cmdExport.Click
        dlgFileSave.FileName = ""
        dlgFileSave.Filter = "*.html|*.html"
        dlgFileSave.FilterIndex = 1
        dlgFileSave.Title = "html Export"
        If dlgFileSave.ShowDialog() <> DialogResult.OK Then Exit Sub
        If chkHiddenRows.Checked Then
            ExportBilanzSpez(dlgFileSave.FileName)
        Else
            ExportBilanz(dlgFileSave.FileName)
        End If
    End Sub

    ''' <summary>
    ''' GenSchrittTest hides the rows of the unchosen states; unticking shows them all again.
    ''' </summary>
    Private Sub chkHiddenRows_CheckedChanged(sender As Object, e As EventArgs) Handles chkHiddenRows.CheckedChanged
        If Not chkHiddenRows.Checked Then
            For Each Zeile As DataGridViewRow In grdSchritt.Rows
                Zeile.Visible = True
            Next
        End If
    End Sub

End Class
