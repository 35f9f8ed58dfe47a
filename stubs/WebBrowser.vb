' Stand-in for the browser engine that System.Windows.Forms.WebBrowser needs and Mono does not
' have. Declared in Global.System.Windows.Forms, it takes the place of the framework's type for
' every form of the program. It keeps DocumentText exactly as set, shows it as plain text, and
' prints that text in a print preview. It does not render HTML.
Imports System.Text.RegularExpressions

Namespace Global.System.Windows.Forms

    Public Class WebBrowser
        Inherits TextBox

        Private Html As String = ""
        Private PrintLines() As String
        Private PrintLine As Integer

        Public Sub New()
            Multiline = True
            [ReadOnly] = True
            WordWrap = False
            ScrollBars = ScrollBars.Both
            BackColor = Drawing.SystemColors.Window
        End Sub

        Public Property AllowNavigation As Boolean = True

        Public Property DocumentText As String
            Get
                Return Html
            End Get
            Set(value As String)
                Html = If(value, "")
                Text = PlainText(Html)
                [Select](0, 0)
            End Set
        End Property

        ''' <summary>
        ''' Line breaks for block tags (but not inside table cells), tabs between table cells, then
        ''' the tags go and the entities are decoded.
        ''' </summary>
        Private Shared Function PlainText(Html As String) As String
            Dim T As String = Regex.Replace(Html, "[\r\n]+", " ")
            T = Regex.Replace(T, "<td[^>]*>(?:(?!<t[dr]|</td>).)*</td>", Function(Zelle) Regex.Replace(Zelle.Value, "<br[^>]*>", " "), RegexOptions.IgnoreCase)
            T = Regex.Replace(T, "<(br|/p|/tr|/h\d|/div|/li|/table)[^>]*>", vbCrLf, RegexOptions.IgnoreCase)
            T = Regex.Replace(T, "</t[dh]>", vbTab, RegexOptions.IgnoreCase)
            T = Regex.Replace(T, "<[^>]*>", "")
            Return Net.WebUtility.HtmlDecode(T)
        End Function

        Public Sub ShowPrintPreviewDialog()
            Dim Doc As New Drawing.Printing.PrintDocument
            AddHandler Doc.BeginPrint, Sub() PrintLine = 0
            AddHandler Doc.PrintPage, AddressOf PrintPage
            PrintLines = Text.Split(New String() {vbCrLf}, StringSplitOptions.None)
            Using Dialog As New PrintPreviewDialog
                Dialog.Document = Doc
                Dialog.ShowDialog()
            End Using
        End Sub

        Private Sub PrintPage(sender As Object, e As Drawing.Printing.PrintPageEventArgs)
            Dim Y As Single = e.MarginBounds.Top
            Do While PrintLine < PrintLines.Length AndAlso Y + Font.GetHeight(e.Graphics) <= e.MarginBounds.Bottom
                e.Graphics.DrawString(PrintLines(PrintLine), Font, Drawing.Brushes.Black, e.MarginBounds.Left, Y)
                Y += Font.GetHeight(e.Graphics)
                PrintLine += 1
            Loop
            e.HasMorePages = PrintLine < PrintLines.Length
        End Sub
    End Class

End Namespace
