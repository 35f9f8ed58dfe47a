''' <summary>
''' Charts: the active/passive diagram of SystemGrid (GraphType 2) or the bar chart of YWert of
''' GrafikTool. Both draw on CreateGraphics, which here is a picture kept by the form, so the
''' form can paint it again and GetPixel can read it for SaveGrafics.
''' </summary>
Friend Class frmGrafik

    Private Bild As Bitmap
    Private Zeichnet As Boolean

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmGrafik_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Font = New Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, 0)
        cmdSpeichern.Text = X_GSpeicher3
        Left = 10
        Top = 10
        Size = New Size(frmMain.ClientSize.Width * 0.9, frmMain.ClientSize.Height * 0.8)
    End Sub

    ''' <summary>
    ''' A new picture, as large as the main window, so a drawing that enlarges the form fits.
    ''' </summary>
    Public Shadows Function CreateGraphics() As Graphics
        Bild = New Bitmap(Math.Max(Width, frmMain.Width), Math.Max(Height, frmMain.Height))
        Return Graphics.FromImage(Bild)
    End Function

    ''' <summary>
    ''' The colour of the picture at (x, y), the form's background outside it.
    ''' </summary>
    Public Function GetPixel(ByVal x As Integer, ByVal y As Integer) As Color
        If Bild Is Nothing OrElse x < 0 OrElse y < 0 OrElse x >= Bild.Width OrElse y >= Bild.Height Then Return BackColor
        Return Bild.GetPixel(x, y)
    End Function

    ''' <summary>
    ''' Draws the chart again for the form's current size; SystemGrid resizes the form itself,
    ''' which must not start another drawing.
    ''' </summary>
    Private Sub Zeichnen()
        If Zeichnet Or Not Visible Or WindowState = FormWindowState.Minimized Then Exit Sub
        Zeichnet = True
        If GraphType = 2 Then
            SystemGrid()
        Else
            Text = X_frmGrafik
            frm = Me
            GrafikTool()
        End If
        Zeichnet = False
        Invalidate()
    End Sub

    ''' <summary>
    ''' Also when a caller shows the form again for another chart.
    ''' </summary>
    Private Sub frmGrafik_Shown(sender As Object, e As EventArgs) Handles Me.Shown, Me.Activated
        Zeichnen()
    End Sub

    Private Sub frmGrafik_ResizeEnd(sender As Object, e As EventArgs) Handles Me.ResizeEnd
        Zeichnen()
    End Sub

    Private Sub frmGrafik_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        If Bild IsNot Nothing Then e.Graphics.DrawImage(Bild, 0, 0)
    End Sub

    Private Sub cmdSpeichern_Click(sender As Object, e As EventArgs) Handles cmdSpeichern.Click
        dlgFileSave.FileName = X_GSpeicher1.TrimStart("\"c)
        dlgFileSave.Filter = X_GSpeicher2
        dlgFileSave.Title = X_GSpeicher3
        If dlgFileSave.ShowDialog() <> DialogResult.OK Then Exit Sub
        Try
            frm = Me
            SaveGrafics()
            My.Computer.FileSystem.MoveFile("Grafics.bmp", dlgFileSave.FileName, True)
        Catch ex As Exception
            MsgBox(X_GSpeicher4, MsgBoxStyle.Exclamation)
        End Try
    End Sub

End Class
