''' <summary>
''' About window (Info > About).
''' </summary>
Friend Class frmInfo

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmInfo_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = X_Info
        lblInfo1.Text = X_Info_lblInfo1
        lblInfo2.Text = X_Info_lblInfo2
        lblInfo3.Text = X_Info_lblInfo3
        ' Each label is placed 5 pixels below the one before it.
        lblInfo2.Top = lblInfo1.Bottom + 5
        lblInfo3.Top = lblInfo2.Bottom + 5
        ' The window fits the labels, but keeps its designed width when that is wider.
        ClientSize = New Size(Math.Max(ClientSize.Width, lblInfo3.Right + 20), lblInfo3.Bottom + 15)
    End Sub

End Class
