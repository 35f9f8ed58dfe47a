''' <summary>
''' The selection manager: keeps a selection of the scenario list by minimum distance, by number
''' or as the residue, or the full list when deactivated. The chosen option stays active until
''' it is deactivated, so later runs of the manager (e.g. by the filter) apply it again.
''' </summary>
Friend Class frmConSelMan

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmConSelMan_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = frmMain.mnuConSelMan.Text
        optAus.Text = X_frmConSelMan_On
        optDiv.Text = X_frmConSelMan_Div
        lblDiv.Text = X_frmConSelMan_DivTxt
        optNum.Text = X_frmConSelMan_Num
        lblNum.Text = X_frmConSelMan_NumTxt
        optRes.Text = X_frmConSelMan_Res
        cmdOK.Text = X_EnsLad_cmdOK
        cmdDist.Text = X_Dist_7
        txtDiversity.Text = Str(SelManDiv)
        txtNumber.Text = Str(SelManNum)
        optDiv.Checked = SelectManag And optSelManDiv
        optNum.Checked = SelectManag And optSelManNum
        optRes.Checked = SelectManag And optSelManRes
        optAus.Checked = Not (optDiv.Checked Or optNum.Checked Or optRes.Checked)
    End Sub

    ''' <summary>
    ''' Sets the manager's options as the script commands sel0 to sel3 do and runs it; the manager
    ''' restores the full list first and redraws the result window.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        SelManDiv = CInt(Val(txtDiversity.Text))
        SelManNum = CInt(Val(txtNumber.Text))
        optSelManDiv = optDiv.Checked
        optSelManNum = optNum.Checked
        optSelManRes = optRes.Checked
        SelectManag = Not optAus.Checked
        If optSmartSelection Then
            SelectionManager_smart()
        Else
            SelectionManager()
        End If
    End Sub

    ''' <summary>
    ''' The distances of the current list, against which a minimum distance is chosen.
    ''' </summary>
    Private Sub cmdDist_Click(sender As Object, e As EventArgs) Handles cmdDist.Click
        If SznZahl < 2 Then
            MsgBox(X_Dist_1)
            Exit Sub
        End If
        frmKomment.Show()
        frmKomment.Text = X_Dist_2
        ScenDist()
    End Sub

End Class
