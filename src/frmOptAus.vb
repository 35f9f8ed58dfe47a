''' <summary>
''' Lets the user view and change the global analysis options: diagonal elements, cycles, weighting,
''' consistency and inconsistency limit, succession mode, smart selection, and solver versus Monte
''' Carlo run count. Load copies the current globals into the controls and sets the captions. OK
''' copies the controls back into those globals and closes the form. The change handlers enforce
''' three rules while the form is open: succession 5 excludes cycles, cycles force weight 3, and
''' with opt4 weight 3 needs cycles.
''' </summary>
Friend Class frmOptAus
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        ' The dialog opens as an MDI child of frmMain, and frmMain is shown so the child has a
        ' visible container.
        MdiParent = My.Forms.frmMain
        My.Forms.frmMain.Show()
    End Sub

    Private Sub Option1_Click()

    End Sub

    Private Sub frmOptAus_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' This size is provisional; it is recalculated at the end of Load after frmSuk has been
        ' resized.
        Width = frmSuk.Left + frmSuk.Width + 2 * frmKons.Left
        Height = cmdOK.Top + cmdOK.Height + 80

        Text = X_frmOptAus
        lblDiagonale.Text = X_frmOptAus_lblDiagonale
        chkZyklen.Text = X_frmOptAus_Zyklen
        frmKons.Text = X_frmOptAus_frmKons
        frmSuk.Text = X_frmOptAus_Suk
        frmSelect.Text = frmMain.mnuConSelMan.Text
        frmLoesung.Text = X_frmOptAus_frmLoes
        grpWeights.Text = X_frmOptAus_Gewicht
        optWeight1.Text = X_frmOptAus_Gewicht_a
        optWeight2.Text = X_frmOptAus_Gewicht_b
        optWeight3.Text = X_frmOptAus_Gewicht_c
        grpDiagonal.Text = X_frmOptAus_lblDiagonale
        opt1.Text = X_frmOptAus_opt1
        opt2.Text = X_frmOptAus_opt2
        opt3.Text = X_frmOptAus_opt3
        opt4.Text = X_frmOptAus_opt4
        opt5.Text = X_frmOptAus_opt5
        optSuk1.Text = X_frmOptAus_Suk1
        optSuk2.Text = X_frmOptAus_Suk2
        optSuk3.Text = X_frmOptAus_Suk3
        optSuk4.Text = X_frmOptAus_Suk4
        optSuk5.Text = X_frmOptAus_Suk5
        'Set Diagonal Elements
        chkDiagonale.Checked = (Diag <> 0)
        'Set Cycle flag
        chkZyklen.Checked = CycleFlag
        ' opt1 to opt3 start cleared so that the KonFlag and Imax branches below can check exactly
        ' the right one.
        opt1.Checked = False
        opt2.Checked = False
        opt3.Checked = False
        If Solver Then
            opt4.Checked = True
        Else
            opt5.Checked = True
        End If
        txtMC.Text = Format(N_MonteCarlo, "")
        ' An OptWeight value outside 1 to 3 leaves every weight button unchecked.
        Select Case OptWeight
            Case 1
                optWeight1.Checked = True
            Case 2
                optWeight2.Checked = True
            Case 3
                optWeight3.Checked = True
        End Select
        If KonFlag Then
            opt2.Checked = True
        End If
        'Inkonsistenz zulassen und Max-Mittelwert setzen
        If Not KonFlag Then
            txtIK.Text = Str(Imax)
            If Imax = 0 Then
                opt1.Checked = True
            Else
                opt3.Checked = True
            End If
        End If
        'Sukzession
        If (OptSuk = 1) Then
            optSuk1.Checked = True
        Else
            optSuk1.Checked = False
        End If
        If (OptSuk = 2) Then
            optSuk2.Checked = True
        Else
            optSuk2.Checked = False
        End If
        If (OptSuk = 3) Then
            optSuk3.Checked = True
        Else
            optSuk3.Checked = False
        End If
        If (OptSuk = 4) Then
            optSuk4.Checked = True
        Else
            optSuk4.Checked = False
        End If
        If (OptSuk = 5) Then
            optSuk5.Checked = True
        Else
            optSuk5.Checked = False
        End If
        ' Succession 5 excludes cycles, so both the global flag and the checkbox are cleared and
        ' the checkbox is locked.
        If (OptSuk = 5) Then
            cycleFlag = False
            chkZyklen.Checked = False
            chkZyklen.Enabled = False
        End If
        'Selection 
        chkSelect.Checked = optSmartSelection

        ' frmSuk ends just below optSuk4, and the selection frame is placed 20 units under it.
        frmSuk.Height = optSuk4.Top + optSuk4.Height + 10
        frmSelect.Top = frmSuk.Top + frmSuk.Height + 20

        ' Centres the form on the main form and raises it by 50.
        Top = (frmMain.Height - Height) / 2 - 50
        Left = (frmMain.Width - Width) / 2
        Width = frmSuk.Left + frmSuk.Width + 50
        Height = cmdOK.Top + cmdOK.Height + 2 * SystemInformation.CaptionHeight
    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Dim i%, j%, k%

        If chkDiagonale.Checked Then
            Diag = 1
        Else
            Diag = 0
        End If
        'Cycle Flag
        If chkZyklen.Checked Then
            cycleFlag = True
        Else
            cycleFlag = False
        End If
        If optWeight1.Checked Then
            If OptSort3 Then
                OptSort1 = True
                OptSort3 = False
            End If
        End If
        'When no Diagonal elements, clear the diagonal blocks of CIM
        If diag = 0 Then
            For i = 1 To DesZahl
                For j = 1 To zusZahl(i)
                    For k = 1 To zusZahl(i)
                        CIM(i, j, i, k) = 0
                    Next k
                Next j
            Next i
        End If

        'Weightopt
        If optWeight1.Checked Then OptWeight = 1
        If optWeight2.Checked Then OptWeight = 2
        If optWeight3.Checked Then OptWeight = 3

        ' Only opt2 sets KonFlag. Only opt3 keeps a nonzero Imax, which comes from Val, so
        ' non-numeric text gives 0.
        If (opt1.Checked = True) Then
            KonFlag = False
            Imax = 0
        End If
        If (opt2.Checked = True) Then
            KonFlag = True
            Imax = 0
        End If
        If (opt3.Checked = True) Then
            KonFlag = False
            Imax = Val(txtIK.Text)
        End If
        'Sukzession
        If (optSuk1.Checked = True) Then OptSuk = 1
        If (optSuk2.Checked = True) Then OptSuk = 2
        If (optSuk3.Checked = True) Then OptSuk = 3
        If (optSuk4.Checked = True) Then OptSuk = 4
        ' Randomize reseeds the VB random generator from the system timer.
        If (optSuk5.Checked = True) Then
            OptSuk = 5
            Randomize()
        End If
        'Selection manager
        optSmartSelection = chkSelect.Checked
        Solver = opt4.Checked
        If (Not Solver) Then Randomize()
        ' Text of 10 or more characters is ignored and the previous count is kept. Shorter text is
        ' parsed and floored at 1, so "0" or "abc" becomes 1.
        If (Len(txtMC.Text) < 10) Then
            N_MonteCarlo = Val(txtMC.Text)
            If (N_MonteCarlo < 1) Then N_MonteCarlo = 1
        End If
        Close()
    End Sub

    ''' <summary>
    ''' Clearing chkZyklen here also runs chkZyklen_CheckedChanged, which unlocks the weight
    ''' buttons.
    ''' </summary>
    Private Sub optSuk5_CheckedChanged(sender As Object, e As EventArgs) Handles optSuk5.CheckedChanged
        If (optSuk5.Checked = True) Then
            cycleFlag = False
            chkZyklen.Checked = False
            chkZyklen.Enabled = False
        Else
            chkZyklen.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Checking cycles forces weight 3 and locks all weight buttons; unchecking unlocks them. When
    ''' opt4 is checked, weight 3 without cycles then falls back to weight 1.
    ''' </summary>
    Private Sub chkZyklen_CheckedChanged(sender As Object, e As EventArgs) Handles chkZyklen.CheckedChanged
        If chkZyklen.Checked = True Then
            optWeight3.Checked = True
            optWeight1.Enabled = False
            optWeight2.Enabled = False
            optWeight3.Enabled = False
        Else
            optWeight1.Enabled = True
            optWeight2.Enabled = True
            optWeight3.Enabled = True
        End If
        If opt4.Checked And optWeight3.Checked And Not chkZyklen.Checked Then
            optWeight3.Checked = False
            optWeight1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the same fallback from weight 3 to weight 1 at the moment opt4 becomes checked.
    ''' </summary>
    Private Sub opt4_CheckedChanged(sender As Object, e As EventArgs) Handles opt4.CheckedChanged
        If opt4.Checked And optWeight3.Checked And Not chkZyklen.Checked Then
            optWeight3.Checked = False
            optWeight1.Checked = True
        End If
    End Sub
End Class
