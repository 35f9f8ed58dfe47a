' Holds shared module-level state: two strings plus one- and two-dimensional integer arrays, all
' Nothing until assigned.
Partial Module Auswertung
#Region "Abstandsberechnung"

    Dim Link1 As String
    Dim Link2 As String

    Dim Srank() As Integer
    Dim Dis(,) As Integer

#End Region


End Module
