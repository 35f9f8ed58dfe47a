' Lets the user enter one number and applies it to the global matrices. FactorType 1 scales
' integer entries by the factor, and FactorType 2 builds a random matrix from it. Load picks
' captions and the default text from FactorType. OK reads the same flag to choose the branch, then
' closes the form. Which matrices are scaled depends on EnsZahl.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmFaktor
	Inherits System.Windows.Forms.Form

	Private Sub frmFaktor_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        
        ' FactorType 1 is the factor dialog; any other value gets the random-matrix captions and a
        ' default of 0.5.
        If FactorType = 1 Then
            Me.Text = X_Faktor
            lblFaktor.Text = X_Faktor_lblFaktor
        Else
            Me.Text = frmMain.mnuZufall.Text
            lblFaktor.Text = X_RandCon
            txtFaktor.Text = "0.5"
        End If

        Me.Width = 340 : Me.Height = 175
        ' The vertical offset of 87 is half the 175-pixel form height, which centres the form
        ' vertically on frmMain.
        Me.Top = CInt(frmMain.Height / 2 - 87) : Me.Left = CInt(frmMain.Width / 2 - 200)

        cmdOK.Top = txtFaktor.Top + txtFaktor.Height + 15

	End Sub


    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        
        Dim ZusCount, DesCount, EnsCount, CatCount, AssCount As Integer
        Dim X As Single

        ' Val stops at the first character that is not numeric and returns 0 for non-numeric text,
        ' so such input scales every entry to zero.
        X = CSng(Val(txtFaktor.Text))

        ' The random branch hands the factor to Zufallsmatrix and returns, leaving every matrix
        ' below untouched.
        If (FactorType = 2) Then
            Call Bearbeiten.Zufallsmatrix(X)
            Call Me.Close()
            Exit Sub
        End If

        'Bearbeitung der Ausgangsmatrix:
        If (EnsZahl = 0) Then '1. Fall: Spezifikation innerhalb aller Ensembles
            For ZusCount = 1 To DesZahl
                For AssCount = 1 To ZusZahl(ZusCount)
                    For CatCount = 1 To DesZahl
                        For EnsCount = 1 To ZusZahl(CatCount)
                            ' Code99 entries are skipped, so the marker value survives scaling.
                            If (CIM(ZusCount, AssCount, CatCount, EnsCount) <> Code99) Then '13.02.97
                                ' Rounds half away from zero: X=1.5 on 3 gives Fix(4.5+0.5)=5, and
                                ' on -3 gives Fix(-4.5-0.5)=-5.
                                If (X * CIM(ZusCount, AssCount, CatCount, EnsCount) >= 0) Then
                                    CIM(ZusCount, AssCount, CatCount, EnsCount) = CInt(Fix(X * CIM(ZusCount, AssCount, CatCount, EnsCount) + 0.5))
                                Else
                                    CIM(ZusCount, AssCount, CatCount, EnsCount) = CInt(Fix(X * CIM(ZusCount, AssCount, CatCount, EnsCount) - 0.5))
                                End If
                            End If
                        Next EnsCount
                    Next CatCount
                Next AssCount
            Next ZusCount
            'ZusAss-Matrix
            If FlagIndex Then
                ' The qualified name is needed because the local AssCount hides the module-level
                ' bound.
                For ZusCount = 1 To Variable.AssCount
                    For CatCount = 1 To DesZahl
                        For AssCount = 1 To ZusZahl(CatCount)
                            If (X * ZusAss(ZusCount, CatCount, AssCount) >= 0) Then
                                ZusAss(ZusCount, CatCount, AssCount) = CInt(Fix(X * ZusAss(ZusCount, CatCount, AssCount) + 0.5))
                            Else
                                ZusAss(ZusCount, CatCount, AssCount) = CInt(Fix(X * ZusAss(ZusCount, CatCount, AssCount) - 0.5))
                            End If
                        Next AssCount
                    Next CatCount
                Next ZusCount
            End If
        End If
        'Bearbeitung der Ensemblematrix:
        If (EnsZahl > 0) Then '2. Fall: Spezifikation in einzelnen Ensembles
            For ZusCount = 1 To DesZahl
                For AssCount = 1 To ZusZahl(ZusCount)
                    For CatCount = 1 To DesZahl
                        For EnsCount = 1 To ZusZahl(CatCount)
                            For DesCount = 1 To EnsZahl
                                If (X * CIE(DesCount, ZusCount, AssCount, CatCount, EnsCount) >= 0) Then
                                    CIE(DesCount, ZusCount, AssCount, CatCount, EnsCount) = CInt(Fix(X * CIE(DesCount, ZusCount, AssCount, CatCount, EnsCount) + 0.5))
                                Else
                                    CIE(DesCount, ZusCount, AssCount, CatCount, EnsCount) = CInt(Fix(X * CIE(DesCount, ZusCount, AssCount, CatCount, EnsCount) - 0.5))
                                End If
                            Next DesCount
                        Next EnsCount
                    Next CatCount
                Next AssCount
            Next ZusCount
        End If
        Call Me.Close() 'Faktorfenster verschwindet

    End Sub
End Class
