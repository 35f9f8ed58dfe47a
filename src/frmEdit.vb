Imports System.Drawing.Printing

''' <summary>
''' The cross-impact matrix editor and the grid of the result views. Every caller fills grdEdit
''' itself (GenCI or GenCI_Bin) and sets the title and the visible buttons: all of them for the
''' editor, only cmdDruck for a result view. The grid is the editor's buffer: cmdEnde writes it
''' back into CIM.
''' </summary>
Friend Class frmEdit

    Dim DruckseitenSettings As New PageSettings

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    ''' <summary>
    ''' The result views set their own title after Show.
    ''' </summary>
    Private Sub frmEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Text = frmMain.mnuCiBearbeiten.Text
        cmdEnde.Text = X_Edit_cmdEnde
        cmdDruck.Text = X_Edit_cmdDruck
        cmdTest.Text = X_Edit_cmdTest
        Left = 10
        Top = 10
        Size = New Size(frmMain.ClientSize.Width * 0.9, frmMain.ClientSize.Height * 0.8)
    End Sub

    Private Sub frmEdit_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        grdEdit.Width = ClientSize.Width - 20
        grdEdit.Height = ClientSize.Height - cmdEnde.Height - 30
        cmdAuf.Top = grdEdit.Bottom + 10
        cmdAb.Top = cmdAuf.Top
        cmdTest.Top = cmdAuf.Top
        cmdEnde.Top = cmdAuf.Top
        cmdDruck.Top = cmdAuf.Top
        cmdDruck.Left = grdEdit.Right - cmdDruck.Width
        cmdEnde.Left = cmdDruck.Left - cmdEnde.Width - 10
        cmdTest.Left = cmdEnde.Left - cmdTest.Width - 10
    End Sub

    ''' <summary>
    ''' The editor's callers show cmdEnde, the result views leave it hidden. cmdTest goes with it,
    ''' and the main menus stay off while the editor is open.
    ''' </summary>
    Private Sub cmdEnde_VisibleChanged(sender As Object, e As EventArgs) Handles cmdEnde.VisibleChanged
        cmdTest.Visible = cmdEnde.Visible
        If cmdEnde.Visible Then
            frmMain.mnuDatei.Enabled = False
            frmMain.mnuBearbeiten.Enabled = False
            frmMain.mnuAuswertung.Enabled = False
            frmMain.mnuOptionen.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Closing the editor with unaccepted changes asks whether to discard them (frmJaNein case
    ''' 4, which clears CimOpen and closes again). A discard leaves CimMod as it was when the
    ''' editor opened.
    ''' </summary>
    Private Sub frmEdit_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        If Not cmdEnde.Visible Then Exit Sub
        frmMain.mnuDatei.Enabled = True
        frmMain.mnuBearbeiten.Enabled = True
        frmMain.mnuAuswertung.Enabled = True
        frmMain.mnuOptionen.Enabled = True
        If CimOpen Then
            e.Cancel = True
            JaNein = 4
            frmJaNein.Show()
        Else
            CimMod = ModSave
        End If
    End Sub

    ''' <summary>
    ''' Writes every editable cell back into CIM, in the walk GenCI or GenCI_Bin built the grid.
    ''' </summary>
    Private Sub cmdEnde_Click(sender As Object, e As EventArgs) Handles cmdEnde.Click
        Dim I, J, K, L, Q, R As Integer

        grdEdit.EndEdit()
        If grdEdit.RowCount = DesZahl + 1 Then
            ' One cell per descriptor pair; the other cells follow it as for a loaded matrix.
            For I = 1 To DesZahl
                For J = 1 To DesZahl
                    If Not grdEdit(J, I).ReadOnly Then
                        If OptDesTyp4 Then CIM(I, 3, J, 3) = Zellwert(grdEdit(J, I).Value) Else CIM(I, 2, J, 2) = Zellwert(grdEdit(J, I).Value)
                    End If
                Next J
            Next I
            BinErweitern()
        Else
            R = 1
            For I = 1 To DesZahl
                R = R + 1
                For J = 1 To ZusZahl(I)
                    R = R + 1
                    Q = -1
                    For K = 1 To DesZahl
                        Q = Q + 1
                        For L = 1 To ZusZahl(K)
                            Q = Q + 1
                            If Not grdEdit(Q, R).ReadOnly Then CIM(I, J, K, L) = Zellwert(grdEdit(Q, R).Value)
                        Next L
                    Next K
                Next J
            Next I
        End If
        CIMFlag = True
        MatrixMenues()
        CimOpen = False
        ModSave = True
        CimMod = True
        Close()
    End Sub

    ''' <summary>
    ''' Steps the selected editable cells up or down by one, in the display form of NumberFlag.
    ''' </summary>
    Private Sub cmdAuf_Click(sender As Object, e As EventArgs) Handles cmdAuf.Click, cmdAb.Click
        Dim Wert As Integer
        For Each Zelle As DataGridViewCell In grdEdit.SelectedCells
            Wert = Zellwert(Zelle.Value)
            If Not Zelle.ReadOnly And Wert <> Code99 Then
                If sender Is cmdAuf Then Wert = Wert + 1 Else Wert = Wert - 1
                Zelle.Style.ForeColor = Color.Black
                If NumberFlag = 1 Then
                    If Wert > 0 Then Zelle.Style.ForeColor = Color.Green
                    If Wert < 0 Then Zelle.Style.ForeColor = Color.Red
                    Zelle.Value = StrDup(Math.Abs(Wert), If(Wert > 0, "+", "-"))
                Else
                    Zelle.Value = Str(Wert)
                End If
            End If
        Next
    End Sub

    Private Sub cmdTest_Click(sender As Object, e As EventArgs) Handles cmdTest.Click
        Standard3()
    End Sub

    Private Sub cmdDruck_Click(sender As Object, e As EventArgs) Handles cmdDruck.Click
        Drucken(DruckDokument, DruckseitenSettings)
    End Sub

    Private Sub DruckDokument_PrintPage(sender As Object, e As PrintPageEventArgs) Handles DruckDokument.PrintPage
        With e.MarginBounds
            If grdEdit.RowCount = DesZahl + 1 Then
                CIMDruck_bin(e.Graphics, .Left, .Top, .Right, .Bottom)
            Else
                CIMDruck(e.Graphics, .Left, .Top, .Right, .Bottom)
            End If
        End With
    End Sub

End Class
