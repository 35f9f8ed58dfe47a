' Reads a minimum threshold into WTmin and then runs Exec_Filter.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmFilter
	Inherits System.Windows.Forms.Form


    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

        ' Non-numeric text yields 0.
        WTmin = CInt(Val(txtFilter.Text))
        ' The dialog closes before the filter runs.
        Call Me.Close()
        Call Auswertung.Exec_Filter()

    End Sub

    Private Sub frmFilter_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Width = 280
        Me.Height = 185 'Groesse des Fensters
        ' The form is centred horizontally and placed one third of the way down frmMain.
        Me.Top = CInt((frmMain.Height - Me.Height) / 3)
        Me.Left = CInt((frmMain.Width - Me.Width) / 2)

        Me.Text = X_Filter_frm
        lblFilter.Text = X_Filter_lbl

    End Sub

End Class
