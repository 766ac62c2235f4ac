' Computes CCAM reimbursement bases for each act line by sending input groups to the FISISV SRT
' rule engine and reading its results back into facfse. It opens the input zone, adds one header
' group 3400, then adds groups 3420, 3470 and 3411 for each line, applies rule "C-Base", and
' retrieves one structure per line. Only type 3421 structures update the line amounts. Text
' comparison mode makes string tests in this module case-insensitive.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.PowerPacks
Imports Teleservices.Fisisv32
Imports Teleservices.structures_publiques_librairie
Imports Teleservices.structures_publiques_cps
Imports adodb
Imports System.Data.SqlClient
Imports TLSi_AssertionLibrary2

Namespace ZenveLio
Partial Module mControlesCCAM
    Public Function BC99_Work(ByRef codeconvention As String, ByRef d As Date) As Boolean

        ' Its length must match the 10000 passed to FISISV_RecupStruct, which writes each
        ' retrieved structure into it.
        Dim buf As String = Space(10000)

        Dim res As Integer, i As Integer

        ' situec indexes situcps. When it is zero or less, nothing is sent and the function
        ' returns False.
        If situec > 0 Then

            res = FISISV_SRT_CommencerZoneEntree()
            TrapSSVError(res, -1, "")

            gsvmotcle.SupprimerChamps()
            gsvmotcle.TypeDeGroupe = 3400
            gsvmotcle.AjouterChamp(codeconvention)
            gsvmotcle.AjouterChamp(vbcartecps.CaisseExecutant)
            res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.buffer, gsvmotcle.Taillebuffer)
            TrapSSVError(res, -1, "")

            ' Each group starts with the line number i, which links the 3420, 3470 and 3411 groups
            ' to the same act line.
            For i = 1 To wmaxLignCCAM
                gsvmotcle.SupprimerChamps()
                gsvmotcle.TypeDeGroupe = 3420
                gsvmotcle.AjouterChamp(Trim(i))
                ' The date is written as yyyyMMdd followed by "0000", giving a 12-character value
                ' with zero time.
                gsvmotcle.AjouterChamp(d.ToString("yyyyMMdd") & "0000")
                gsvmotcle.AjouterChamp(saisiefse(indc).lieuexec)
                gsvmotcle.AjouterChamp("")
                gsvmotcle.AjouterChamp(facfse.wprestCCAM(i).wacteCCAM)
                gsvmotcle.AjouterChamp(facfse.wprestCCAM(i).wactiviteCCAM)
                gsvmotcle.AjouterChamp(facfse.wprestCCAM(i).wphasetraitementCCAM)
                gsvmotcle.AjouterChamp(Trim(facfse.wprestCCAM(i).wmodCCAM.modAMO(1)))
                gsvmotcle.AjouterChamp(Trim(facfse.wprestCCAM(i).wmodCCAM.modAMO(2)))
                gsvmotcle.AjouterChamp(Trim(facfse.wprestCCAM(i).wmodCCAM.modAMO(3)))
                gsvmotcle.AjouterChamp(Trim(facfse.wprestCCAM(i).wmodCCAM.modAMO(4)))
                gsvmotcle.AjouterChamp(Trim(facfse.wprestCCAM(i).wassociationCCAM))
                gsvmotcle.AjouterChamp(Trim(facfse.wprestCCAM(i).wremboursementexceptionnelCCAM))
                gsvmotcle.AjouterChamp(Trim(facfse.wprestCCAM(i).wsupplementchargeCCAM))
                ' When the line has no executant identifier, the billing identifier and key come
                ' from the current card situation instead.
                If Trim(saisiefse(indc).executantligne.numident) = "" Then
                    gsvmotcle.AjouterChamp(situcps(situec).Fields(CPS_IDENT_FACTURATION))
                    gsvmotcle.AjouterChamp(situcps(situec).Fields(CPS_CLE_IDENT_FACTURATION))
                Else
                    gsvmotcle.AjouterChamp(Trim(saisiefse(indc).executantligne.numident))
                    gsvmotcle.AjouterChamp(Trim(saisiefse(indc).executantligne.cleident))
                End If
                res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.buffer, gsvmotcle.Taillebuffer)
                TrapSSVError(res, -1, "")

                gsvmotcle.SupprimerChamps()
                gsvmotcle.TypeDeGroupe = 3470
                gsvmotcle.AjouterChamp(Trim(i))
                gsvmotcle.AjouterChamp(contextetarifairePS(d))
                gsvmotcle.AjouterChamp(contextetarifaireBS(d))
                res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.buffer, gsvmotcle.Taillebuffer)
                TrapSSVError(res, -1, "")

                gsvmotcle.SupprimerChamps()
                gsvmotcle.TypeDeGroupe = 3411
                gsvmotcle.AjouterChamp(Trim(i))
                ' The unit price goes in as whole cents. For example, 25.5 becomes 2550.
                ' Math.Round uses banker's rounding on exact halves.
                gsvmotcle.AjouterChamp(Convert.ToInt32(Math.Round(facfse.wprestCCAM(i).wprixunitaire * 100)))
                res = FISISV_SRT_CompleterZoneEntree(gsvmotcle.buffer, gsvmotcle.Taillebuffer)
                TrapSSVError(res, -1, "")
            Next

            res = FISISV_SRT_AppliquerRegle("C-Base")
            TrapSSVError(res, 0, "")

            ' When the rule reports a non-zero result, no structures are read and the line amounts
            ' stay unchanged.
            If res <> 0 Then
                Return False
            End If
            For i = 1 To wmaxLignCCAM
                ' Retrieval is zero-based, so structure i-1 is read for line i. This assumes the
                ' engine returns the structures in line order.
                res = FISISV_RecupStruct(i - 1, buf, 10000)
                gsvmotcle.buffer = buf
                Select Case gsvmotcle.TypeDeGroupe
                    Case 3421
                        ' A forced base keeps the existing wbaseremb and copies it into the AMO
                        ' theoretical base rather than taking the engine's value.
                        If Not facfse.wprestCCAM(i).wdonneeforcee(2) Then
                            ' Engine amounts are in cents, so "2550" becomes 25.5. Val yields 0
                            ' for a non-numeric item.
                            facfse.wprestCCAM(i).wbaseremb = Val(gsvmotcle.item(1)) / 100
                            facfse.wprestCCAM(i).wbaserembthAMO = Val(gsvmotcle.item(3)) / 100
                        Else
                            facfse.wprestCCAM(i).wbaserembthAMO = facfse.wprestCCAM(i).wbaseremb
                        End If
                        ' The out-of-package base is updated even when the base was forced.
                        facfse.wprestCCAM(i).wbaserembhorsforfait = Val(gsvmotcle.item(2)) / 100

                    ' Structures of type 3531, and of any other type, leave the line unchanged.
                    Case 3531
                End Select
            Next
            Return True
        Else
            Return False
        End If

    End Function

End Module
End Namespace
