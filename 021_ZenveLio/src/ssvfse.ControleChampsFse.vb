Option Compare Text

Imports Teleservices.Fisisv32

Namespace ZenveLio
Partial Public Module ssvfse

    ''' <summary>
    ''' Checks every act of the sheet against its rules (prestations, prestadiv, prestaqual:
    ''' beneficiary quality, kind of insurance, supplement) before the sheet is formatted.
    ''' Returns 0 when all pass, -1 after showing the first act refused.
    ''' </summary>
    Public Function controlechampsfse() As Short
        For i As Short = 0 To MAX_LIGNES
            If saisiefse(i).prestasaisie = "" Or saisiefse(i).prestfac Is Nothing Then Continue For
            For j As Short = 0 To MAX_LIGNES
                If saisiefse(i).prestfac(j) = 0 Then Exit For
                Dim presta As String = facfse.prest(saisiefse(i).prestfac(j)).presta_Renamed
                If presta = "" Then Continue For
                chargeprestadivqual(i, j)
                Dim motif As String = ""
                If controlebenefprest(i, j) < 0 Then
                    motif = "n'est pas autorisé pour la qualité de ce bénéficiaire"
                ElseIf controlenatureassurance(i, j) < 0 Then
                    motif = "n'est pas autorisé pour cette nature d'assurance"
                ElseIf controlecomplementprest(i, j) < 0 Then
                    motif = "n'admet pas ce complément"
                End If
                If motif <> "" Then
                    teleservices_librairie.afficherPopUp("L'acte " & presta & " du " & saisiefse(i).datesaisie & " " & motif, popupErreurType.erreur)
                    Return -1
                End If
            Next
        Next
        Return 0
    End Function

    ''' <summary>
    ''' True when the two codes match position by position, a "?" in either matching any
    ''' character (codes of fund and centre of the ini tables).
    ''' </summary>
    Public Function compinterro(ByVal a As String, ByVal b As String) As Boolean
        a = Trim(a) : b = Trim(b)
        If Len(a) <> Len(b) Then Return False
        For k As Integer = 1 To Len(a)
            If Mid(a, k, 1) <> "?" And Mid(b, k, 1) <> "?" And Mid(a, k, 1) <> Mid(b, k, 1) Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' True when act code acte matches modele, where "?" stands for any character and "*" for
    ''' any run of characters.
    ''' </summary>
    Public Function compinterroacte(ByVal acte As String, ByVal modele As String) As Boolean
        If Trim(modele) = "" Then Return False
        Return Trim(acte) Like Trim(modele)
    End Function

End Module
End Namespace
