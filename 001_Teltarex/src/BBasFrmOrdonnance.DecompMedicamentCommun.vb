' Sets a medication's FlgTSO and FlgPharmaciePossible flags by matching the start of its ATC class
' code against fixed prefixes, ignoring case because of Option Compare Text.
Option Compare Text

Partial Module BBasFrmOrdonnance

#Region "Routines de décomposition"

	'**** Pas d'ajout ou de mise à jour, Uniquement de la compréhension pour afficher les Bonnes infos

    Public Sub commonDecompMedicament(ByRef Medicament As TypeMedicament)

        ' Codes of five or more characters are tested on their first five characters; flags are
        ' only ever set to True here, never cleared.
        If Medicament.CodeClasseATC.Length() >= 5 Then
            If Left$(Medicament.CodeClasseATC, 5) = "N07BC" Then Medicament.FlgTSO = True
            If Left$(Medicament.CodeClasseATC, 5) = "N02AA" Then Medicament.FlgPharmaciePossible = True
            If Medicament.CodeClasseATC.Length() >= 7 Then
                ' For example "N02AB03" fails the "N02AA" test, so only this seven-character check
                ' sets FlgPharmaciePossible.
                If Left$(Medicament.CodeClasseATC, 7) = "N06BA04" Then
                    Medicament.FlgTSO = True
                ElseIf Left$(Medicament.CodeClasseATC, 7) = "N02AB03" Then
                    Medicament.FlgPharmaciePossible = True
                End If
            End If
        Else
            ' A shorter code must equal a whole prefix exactly, and codes of length 0 or 2 set no
            ' flag.
            If Medicament.CodeClasseATC.Length() = 1 Then
                If Left$(Medicament.CodeClasseATC, 1) = "N" Then Medicament.FlgPharmaciePossible = True
            ElseIf Medicament.CodeClasseATC.Length() = 3 Then
                If Left$(Medicament.CodeClasseATC, 3) = "N02" Then Medicament.FlgPharmaciePossible = True
            ElseIf Medicament.CodeClasseATC.Length() = 4 Then
                If Left$(Medicament.CodeClasseATC, 4) = "N02A" Then Medicament.FlgPharmaciePossible = True
            End If
        End If

    End Sub

#End Region

End Module
