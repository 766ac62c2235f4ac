' Walks every row of a DAO recordset, loads each row's SFSE_SSVBLOC value into one reused
' GroupeSV, and copies chosen zones into the public string fields according to the group's type
' number. Rows with unlisted types are skipped, and a later row of the same type overwrites
' earlier values. Option Compare Text makes string comparisons such as the "RO" test
' case-insensitive.
Option Compare Text
Imports DAO
Namespace ZenveLio
Public Class FSE
#Region "variable"
    Public num_facturation, date_facturation, immatriculation_assure, cle_immatriculation_assure, immatriculation_beneficiaire, cle_immatriculation_beneficiaire, date_naissance_beneficiaire, rang_naissance_beneficiaire, montant_RO_demande, montant_RC_demande, montant_part_assure, montant_global As String
    Public operateurAMC, contexteAMC, organismeAMO, organismeAMC, type_contrat_AMC, num_ps, id_ps, specialite_ps As String

#End Region
#Region "methodes"
    ''' <summary>
    ''' On an empty recordset the loop never runs and every field keeps its previous value, Nothing
    ''' on a new instance; on return the cursor sits at EOF.
    ''' </summary>
    Public Sub lireFacture(ByRef rs As Recordset)

        Dim groupe As GroupeSV = New GroupeSV
        Dim LogMode As Object

        ' MoveFirst raises an error on an empty recordset, so it runs only when the recordset has
        ' rows.
        If Not (rs.BOF And rs.EOF) Then rs.MoveFirst()
        While (rs.EOF = False)
            ' The same GroupeSV is reused for every row; only its Buffer is replaced.
            groupe.Buffer = rs.Fields("SFSE_SSVBLOC").Value
            Select Case groupe.TypeDeGroupe
                Case 1110
                    Me.num_facturation = groupe.ValeurDeLaZone(0)
                    Me.date_facturation = groupe.ValeurDeLaZone(2)
                    Exit Select
                Case 1120
                    ' Two zones are joined with no separator, so "12" and "3456" give "123456".
                    Me.num_ps = groupe.ValeurDeLaZone(0) & groupe.ValeurDeLaZone(1)
                    Me.id_ps = groupe.ValeurDeLaZone(12) & groupe.ValeurDeLaZone(13)
                    Me.specialite_ps = groupe.ValeurDeLaZone(5)
                    Exit Select

                Case 1130
                    Me.immatriculation_assure = groupe.ValeurDeLaZone(1)
                    Me.cle_immatriculation_assure = groupe.ValeurDeLaZone(2)
                    Me.date_naissance_beneficiaire = groupe.ValeurDeLaZone(3)
                    Me.rang_naissance_beneficiaire = groupe.ValeurDeLaZone(4)
                    Exit Select

                Case 1160
                    Me.immatriculation_beneficiaire = groupe.ValeurDeLaZone(0)
                    Me.cle_immatriculation_beneficiaire = groupe.ValeurDeLaZone(1)

                    Exit Select

                Case 1310
                    Me.organismeAMO = groupe.ValeurDeLaZone(0) & groupe.ValeurDeLaZone(1) & groupe.ValeurDeLaZone(2)
                    Exit Select

                Case 1321
                    Me.type_contrat_AMC = groupe.ValeurDeLaZone(0)
                    Me.organismeAMC = groupe.ValeurDeLaZone(1)
                    If groupe.ValeurDeLaZone(7) = "RO" Then
                        LogMode = True
                    End If
                    Exit Select

                Case 1330
                    Me.operateurAMC = groupe.ValeurDeLaZone(0)
                    Me.contexteAMC = groupe.ValeurDeLaZone(1)
                    Exit Select

                Case 1410

                    If groupe.ValeurDeLaZone(0) = 3 Or groupe.ValeurDeLaZone(0) = 4 Then
                        LogMode = True
                    End If
                    Exit Select

                Case 1910
                    Me.montant_global = groupe.ValeurDeLaZone(1)
                    Me.montant_RO_demande = groupe.ValeurDeLaZone(2)
                    Me.montant_RC_demande = groupe.ValeurDeLaZone(4)
                    ' The insured share is the remainder, so global "100", RO "70" and RC "20"
                    ' give 10, stored back as a string; a non-numeric amount makes CDbl throw.
                    Me.montant_part_assure = CDbl(montant_global) - CDbl(montant_RO_demande) - CDbl(montant_RC_demande)
                    Exit Select

            End Select

            ' Without this advance the loop would never reach EOF.
            rs.MoveNext()
        End While

    End Sub

#End Region
End Class
End Namespace
