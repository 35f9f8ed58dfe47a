''' <summary>
''' The descriptor type (Options > Descriptor type): multi-variant, event, polar-2 or polar-3.
''' frmDzlEdit gives the descriptors the type's fixed states, and after descriptors were edited
''' it disables the three binary types here.
''' </summary>
Friend Class frmMuster

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmMuster_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = X_Muster_Titel
        optMulti.Text = X_frmMuster_DesTyp1
        optEvent.Text = X_frmMuster_DesTyp2
        optPol2.Text = X_frmMuster_DesTyp3
        optPol3.Text = X_frmMuster_DesTyp4
        cmdOK.Text = X_EnsLad_cmdOK
        optMulti.Checked = OptDesTyp1
        optEvent.Checked = OptDesTyp2
        optPol2.Checked = OptDesTyp3
        optPol3.Checked = OptDesTyp4
    End Sub

    ''' <summary>
    ''' While descriptors exist, a change of type is asked first; No keeps the old type.
    ''' </summary>
    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        If DesZahl > 0 And (optMulti.Checked <> OptDesTyp1 Or optEvent.Checked <> OptDesTyp2 Or optPol2.Checked <> OptDesTyp3 Or optPol3.Checked <> OptDesTyp4) Then
            If MsgBox(X_TypChange, MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then
                Close()
                Exit Sub
            End If
        End If
        OptDesTyp1 = optMulti.Checked
        OptDesTyp2 = optEvent.Checked
        OptDesTyp3 = optPol2.Checked
        OptDesTyp4 = optPol3.Checked
        Close()
    End Sub

End Class
