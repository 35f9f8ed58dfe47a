''' <summary>
''' Tests the main window's matrix commands on the example project: standardisation, multiplying by
''' a factor, transposing, and a random matrix. Each test reloads the example through LadeBeispiel,
''' so the shared CIM array starts from the file's values. Zeilensummen flattens CIM into one sum
''' for each row state and each partner descriptor, taken over that partner's states. Two tests
''' require every one of these sums to be zero.
''' </summary>
Public Class MatrixTests

    Private Function Zeilensummen() As IEnumerable(Of Integer)
        Dim Summen As New List(Of Integer)
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    Summen.Add(Enumerable.Range(1, ZusZahl(K)).Sum(Function(L) CIM(I, J, K, L)))
                Next
            Next
        Next
        Return Summen
    End Function

    ''' <summary>
    ''' Growth pushes a high price by 3 and a low one by 0: Execute standardisation asks, and Yes
    ''' makes every block row sum to 0 in whole numbers (here by doubling first).
    ''' </summary>
    <Fact>
    Public Sub StandardisierungMachtJedeZeilensummeNull()
        LadeBeispiel()
        CIM(1, 1, 2, 1) = 3
        CIM(1, 1, 2, 2) = 0
        Haupt.mnuStandardExec.PerformClick()
        Global.ScenarioWizard.My.MyProject.Forms.frmJaNein.cmdJa.PerformClick()
        Assert.All(Zeilensummen(), Sub(Summe) Assert.Equal(0, Summe))
        ' Doubling turns the edited 3 and 0 into 6 and 0, and standardising that pair gives 3 and
        ' -3. The untouched block of descriptors 3 and 4 shows -4 and 4.
        Assert.Equal({3, -3, -4, 4}, {CIM(1, 1, 2, 1), CIM(1, 1, 2, 2), CIM(1, 3, 4, 1), CIM(1, 3, 4, 2)})
        CimOpen = False
        Global.ScenarioWizard.My.MyProject.Forms.frmEdit.Close()
        ' A second click works on the matrix that is already standardised. Meldungen closes the
        ' message box it raises and returns its text, which must contain X_Standard_msg1.
        Assert.Contains(X_Standard_msg1, Meldungen(Sub() Haupt.mnuStandardExec.PerformClick()))
    End Sub

    <Fact>
    Public Sub FaktorMultipliziertUndRundet()
        LadeBeispiel()
        Haupt.mnuFaktor.PerformClick()
        Dim Faktor = Global.ScenarioWizard.My.MyProject.Forms.frmFaktor
        Faktor.txtFaktor.Text = "1.5"
        Faktor.cmdOK.PerformClick()
        ' The example's values -2 and 2 in the 3-to-4 block (see StrukturTests) become -3 and 3
        ' under 1.5. Every result is a whole number, so products are rounded.
        Assert.Equal({2, -2, -3, 3}, {CIM(1, 1, 2, 1), CIM(1, 1, 2, 2), CIM(1, 3, 4, 1), CIM(1, 3, 4, 2)})
        ' The example's ZusAss(1, 1, 1) is 2, as StrukturTests checks, so the factor scales
        ' indicator values as well: 2 × 1.5 = 3.
        Assert.Equal(3, ZusAss(1, 1, 1))
    End Sub

    <Fact>
    Public Sub TransponierenTauschtDieBloecke()
        LadeBeispiel()
        ' CIM holds integers, so Clone gives an independent copy that keeps the values from before
        ' the transpose.
        Dim Vorher = CIM.Clone()
        Haupt.mnuTransponieren.PerformClick()
        For I = 1 To DesZahl
            For J = 1 To ZusZahl(I)
                For K = 1 To DesZahl
                    For L = 1 To ZusZahl(K)
                        ' Block (I, J) against (K, L) must now hold what (K, L) against (I, J)
                        ' held before, for every pair of states.
                        Assert.Equal(Vorher(K, L, I, J), CIM(I, J, K, L))
                    Next
                Next
            Next
        Next
    End Sub

    ''' <summary>
    ''' Random matrix over a loaded matrix asks first; Yes opens the density window.
    ''' </summary>
    <Fact>
    Public Sub ZufallsmatrixIstStandardisiert()
        LadeBeispiel()
        FlagIndex = False
        ' With Diag at 0, the final assertion expects the entry inside descriptor 1's own block to
        ' stay 0.
        Diag = 0
        Haupt.mnuZufall.PerformClick()
        Global.ScenarioWizard.My.MyProject.Forms.frmJaNein.cmdJa.PerformClick()
        Dim Faktor = Global.ScenarioWizard.My.MyProject.Forms.frmFaktor
        ' The density input reuses frmFaktor, which takes its caption from the menu item.
        Assert.Equal(Haupt.mnuZufall.Text, Faktor.Text)
        Faktor.txtFaktor.Text = "1"
        Faktor.cmdOK.PerformClick()
        Assert.All(Zeilensummen(), Sub(Summe) Assert.Equal(0, Summe))
        ' At least one of the first three states of descriptor 1 must receive a nonzero impact on
        ' descriptor 2, state 1.
        Assert.Contains(Enumerable.Range(1, 3), Function(J) CIM(1, J, 2, 1) <> 0)
        Assert.Equal(0, CIM(1, 1, 1, 2))
    End Sub

End Class
