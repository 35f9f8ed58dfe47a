' Shows the text of txtAusgabe in a resizable child window of frmMain and prints it page by page.
' The print button copies the box text into DruckString and passes DruckDokument to Drucken. Each
' PrintPage call draws what fits and cuts that part from the front of DruckString, so this field
' carries the progress from one page to the next. Load and Resize both place the two buttons in
' thirds below the box.
Imports System.Drawing.Printing
Friend Class frmTxtAusgabe
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Dim DruckseitenSettings As New PageSettings
    Dim DruckString As String

    Private Sub frmTxtAusgabe_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        txtAusgabe.Font = New Font("Courier New", SGrad, FontStyle.Regular, GraphicsUnit.Point, 0)

        Size = New Size(0.8 * frmMain.Size.Width, 0.8 * frmMain.Height)
        Left = 0.1 * frmMain.Size.Width
        Top = 0.05 * frmMain.Height

        txtAusgabe.Width = Width - 50
        txtAusgabe.Left = 20
        txtAusgabe.Height = Height - 115 - cmdExit.Height
        txtAusgabe.Top = 30

        ' The width left after 240 pixels is split into thirds: at Width 840, Exit sits at 200 and
        ' Print at 520.
        cmdExit.Left = (Width - 240) / 3
        cmdExit.Top = txtAusgabe.Top + txtAusgabe.Height + 12
        cmdDruck.Left = (Width - 240) * 2 / 3 + 120
        cmdDruck.Top = txtAusgabe.Top + txtAusgabe.Height + 12
        ' Shrinks the form so it ends two caption heights below the buttons, which sit 12 pixels
        ' under the box.
        Height = cmdExit.Top + cmdExit.Height + 2 * SystemInformation.CaptionHeight

        Text = X_frmAusgabe
        cmdDruck.Text = X_frmAusgabe_cmdDruck
        cmdExit.Text = X_frmAusgabe_cmdExit

    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    Private Sub cmdDruck_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDruck.Click

        DruckString = txtAusgabe.Text
        Drucken(DruckDokument, DruckseitenSettings)

    End Sub

    Private Sub DruckDokument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles DruckDokument.PrintPage

        Dim Minfo As New StringFormat

        Dim f As Integer, d As Integer, DesNameL As Integer = 0
        For d = 1 To DesZahl
            If Len(DesName(d)) > DesNameL Then DesNameL = Len(DesName(d))
        Next d

        Dim j As Integer
        Dim ZusNameL As Integer = 0
        For d = 1 To DesZahl
            For j = 1 To ZusZahl(d)
                If Len(ZusName(d, j)) > ZusNameL Then ZusNameL = Len(ZusName(d, j))
            Next j
        Next d

        ' The font size falls as the longest DesName plus the longest ZusName grows. For example,
        ' 30+55+2 = 87 is above 80 but not above 88, which gives 9 point.
        Dim z As Integer = DesNameL + ZusNameL + 2

        f = 10
        If z > 80 Then f = 9
        If z > 88 Then f = 8
        If z > 100 Then f = 7
        If z > 114 Then f = 6
        If z > 133 Then f = 5

        Dim Schriftart As New Font("Courier New", f)
        Dim RechteckDruck As New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
        ' The text is measured against the margin area less one line height, while drawing uses
        ' the full margin rectangle.
        Dim DruckSize As New SizeF(e.MarginBounds.Width, e.MarginBounds.Height - Schriftart.GetHeight(e.Graphics))
        Minfo.Trimming = StringTrimming.Word
        Dim j1 As Integer, j2 As Integer
        ' With word trimming, j1 receives the number of characters that fit, and that count sets
        ' where this page ends.
        e.Graphics.MeasureString(DruckString, Schriftart, DruckSize, Minfo, j1, j2)

        Dim TeilString As String = DruckString.Substring(0, j1)
        e.Graphics.DrawString(TeilString, Schriftart, Brushes.Black, RechteckDruck, Minfo)

        If j1 < DruckString.Length Then
            DruckString = DruckString.Substring(j1)
            e.HasMorePages = True
        Else
            e.HasMorePages = False
            ' After the last page, DruckString is reloaded from the box, so a later print starts
            ' again from the beginning.
            DruckString = txtAusgabe.Text
        End If

    End Sub

    Private Sub frmAusgabe_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        txtAusgabe.Width = Width - 50
        txtAusgabe.Left = 20
        txtAusgabe.Top = 30

        ' Keeps the buttons at the bottom edge and lets the box fill the space above them, 12
        ' pixels clear.
        cmdExit.Top = Height - cmdExit.Height - 2 * SystemInformation.CaptionHeight
        cmdExit.Left = (Width - 240) / 3
        cmdDruck.Left = (Width - 240) * 2 / 3 + 120
        cmdDruck.Top = cmdExit.Top
        txtAusgabe.Height = cmdExit.Top - txtAusgabe.Top - 12
    End Sub

End Class
