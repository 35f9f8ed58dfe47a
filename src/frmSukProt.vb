''' <summary>
''' Displays the SukProt string in a child window of frmMain. Load sizes the window from DesZahl and
''' SGrad, places it near frmMain's lower right and sets SukProtFlag.
''' </summary>
Friend Class frmSukProt
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        Me.InitializeComponent()

        Me.MdiParent = frmMain
        frmMain.Show()

    End Sub

    Private Sub frmSukProt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Text = X_frmSukProt_Titel
        txtSukProt.Font = New System.Drawing.Font("Arial", SGrad, FontStyle.Regular, GraphicsUnit.Point, 0)

        ' For example, DesZahl 10 and SGrad 12 give 18*12+30 = 246, which is raised to the 300
        ' minimum.
        Dim BreitGes As Integer = (DesZahl + 8) * SGrad + 30
        If BreitGes < 300 Then BreitGes = 300

        Width = BreitGes + 40

        txtSukProt.Left = 20
        txtSukProt.Width = BreitGes

        Height = frmMain.Height \ 2
        txtSukProt.Height = Height - 70
        txtSukProt.Top = 20


        Top = frmMain.Height - Height - 140
        Left = frmMain.Width - Width - 50


        SukProtFlag = True

        txtSukProt.Text = SukProt

    End Sub
End Class
