''' <summary>
''' Options of the state frequencies (Frequencies in the result window): the three flags that
''' Statistik reads.
''' </summary>
Friend Class frmOptEnsStat

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmOptEnsStat_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = X_frmOptEnsStat
        optText.Text = X_frmOptEnsStat_optText
        optGraf.Text = X_frmOptEnsStat_optGraf
        optGew.Text = X_frmOptEnsStat_optGew
        optUng.Text = X_frmOptEnsStat_optUng
        optAbs.Text = X_frmOptEnsStat_optAbs
        optRel.Text = X_frmOptEnsStat_optRel
        cmdOK.Text = X_EnsLad_cmdOK
        optGraf.Checked = GrafFlag
        optText.Checked = Not GrafFlag
        optGew.Checked = GewFlag
        optUng.Checked = Not GewFlag
        optAbs.Checked = AbsFlag
        optRel.Checked = Not AbsFlag
        ' With OptWeight 1 the weighted option is locked and unweighted is ticked; both statements
        ' after Then belong to the single-line If, so otherwise the stored GewFlag stands.
        If OptWeight = 1 Then optGew.Enabled = False : optUng.Checked = True
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        ' The flags are stored before Statistik runs, since it reads them; each comes from the
        ' first option of its pair.
        GrafFlag = optGraf.Checked
        GewFlag = optGew.Checked
        AbsFlag = optAbs.Checked
        Close()
        Statistik()
    End Sub

End Class
