Option Compare Text

''' <summary>
''' The rights acquisition (ADR) as the screens use it: here the key of a NIR.
''' </summary>
Public Module accesAdr

    ''' <summary>
    ''' The two-digit key of a 13-character NIR: 97 minus the NIR modulo 97, the Corsican
    ''' departments 2A and 2B counting as 19 and 18. "1800175123456" gives "38".
    ''' </summary>
    Public Function getCleNir(ByVal nir As String) As String
        Dim n As String = UCase(Trim(nir))
        If n.Length <> 13 Then Return ""
        Dim retrait As Decimal = 0
        If Mid(n, 6, 2) = "2A" Then
            n = Left(n, 5) & "19" & Mid(n, 8) : retrait = 1000000D
        ElseIf Mid(n, 6, 2) = "2B" Then
            n = Left(n, 5) & "18" & Mid(n, 8) : retrait = 2000000D
        End If
        Dim valeur As Decimal
        If Not Decimal.TryParse(n, valeur) Then Return ""
        valeur -= retrait
        Return (97 - (valeur Mod 97)).ToString("00")
    End Function

End Module
