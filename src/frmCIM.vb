''' <summary>
''' The sector editor: the block of CIM from source descriptor RedRow to target descriptor RedCol,
''' with its explanation Texte(RedRow, RedCol).
''' </summary>
Friend Class frmCIM

    Public Sub New()
        InitializeComponent()
        Me.MdiParent = frmMain
        frmMain.Show()
    End Sub

    Private Sub frmCIM_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim I As Integer
        Text = X_EditSec_Name
        lblSelRow.Text = X_EditSec_SelRow
        lblSelCol.Text = X_EditSec_SelCol
        lblExp.Text = X_EditSec_Exp
        cmdSave.Text = X_frmSAusgabe_Speichern
        For I = 1 To DesZahl
            lstRow.Items.Add(DesName(I))
            lstCol.Items.Add(DesName(I))
        Next I
        lstRow.SelectedIndex = 0
        lstCol.SelectedIndex = If(DesZahl > 1, 1, 0)
    End Sub

    ''' <summary>
    ''' Shows the chosen sector: source states as rows, target states as columns, Code99 as "X".
    ''' A diagonal sector is read only when Diag = 0; for the binary types only the cell that
    ''' holds the judgment can be edited.
    ''' </summary>
    Private Sub lstRow_SelectedIndexChanged(sender As Object, e As EventArgs) Handles lstRow.SelectedIndexChanged, lstCol.SelectedIndexChanged
        Dim J, L As Integer
        If lstRow.SelectedIndex < 0 Or lstCol.SelectedIndex < 0 Then Exit Sub
        RedRow = lstRow.SelectedIndex + 1
        RedCol = lstCol.SelectedIndex + 1
        lblTitel.Text = X_EditSec_Tit1 & " " & DesName(RedRow) & " " & X_EditSec_Tit3 & " " & DesName(RedCol)
        With grdSektor
            .RowCount = ZusZahl(RedRow)
            .ColumnCount = ZusZahl(RedCol)
            .ReadOnly = False
            For L = 1 To ZusZahl(RedCol)
                .Columns(L - 1).HeaderText = ZusName(RedCol, L)
                .Columns(L - 1).SortMode = DataGridViewColumnSortMode.NotSortable
            Next L
            For J = 1 To ZusZahl(RedRow)
                .Rows(J - 1).HeaderCell.Value = ZusName(RedRow, J)
                For L = 1 To ZusZahl(RedCol)
                    .Item(L - 1, J - 1).Value = If(CIM(RedRow, J, RedCol, L) = Code99, "X", CStr(CIM(RedRow, J, RedCol, L)))
                    .Item(L - 1, J - 1).ReadOnly = Not OptDesTyp1 And Not (J = ZusZahl(RedRow) And L = ZusZahl(RedCol))
                Next L
            Next J
            .ReadOnly = RedRow = RedCol And Diag = 0
            .AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells)
            .AutoResizeRowHeadersWidth(DataGridViewRowHeadersWidthSizeMode.AutoSizeToAllHeaders)
        End With
        txtExp.Text = Texte(RedRow, RedCol)
        Status()
    End Sub

    ''' <summary>
    ''' Whether the sector holds data, text, both or neither.
    ''' </summary>
    Private Sub Status()
        lblQuota.Text = DesName(RedRow) & " -> " & DesName(RedCol) & Quote(RedRow, RedCol)
        lblSaved.Text = ""
    End Sub

    Private Sub cmdSave_Click(sender As Object, e As EventArgs) Handles cmdSave.Click
        Dim J, L As Integer
        grdSektor.EndEdit()
        If Not grdSektor.ReadOnly Then
            For J = 1 To ZusZahl(RedRow)
                For L = 1 To ZusZahl(RedCol)
                    CIM(RedRow, J, RedCol, L) = Zellwert(grdSektor(L - 1, J - 1).Value)
                Next L
            Next J
            BinErweitern()
        End If
        ' Double quotes would end the text in the project file.
        Texte(RedRow, RedCol) = txtExp.Text.Replace(Chr(34), "'")
        If Texte(RedRow, RedCol) <> "" Then
            EssayFlag = True
            frmMain.mnuKommentareZeigen.Enabled = True
        End If
        CIMFlag = True
        CimMod = True
        Status()
        lblSaved.Text = X_EditSec_Save
    End Sub

End Class
