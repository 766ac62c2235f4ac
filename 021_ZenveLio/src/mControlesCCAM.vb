' Computes reimbursement exemptions and CCAM unit prices for invoice lines by running named rules
' ("C-ExoActe", "C-ExoPrevention", "C-Pu") through the FISISV_ calls. Each function follows the
' same order: open an input zone, add typed groups built in the shared gsvmotcle object, apply one
' rule, then read numbered output structures back into gsvmotcle. Results are written into the
' shared facfse invoice structure or returned through ByRef parameters. Because Option Compare
' Text is on, string tests such as gsvmotcle(1) = "O" ignore case.
Option Compare Text

Imports Teleservices

Namespace ZenveLio
Partial Module mControlesCCAM
    Public tForcages_Renamed() As tForcages
    Public WARNING_BC99 As Boolean 'Indicateur d'avertissement alerter une seule fois l'utilisateur pour BC99
    ''' <summary>
    ''' BC1 sets this after showing its warning and never clears it, so later price failures stay
    ''' silent until something sets it back to False.
    ''' </summary>
    Public WARNING_BC1 As Boolean 'Indicateur d'avertissement alerter une seule fois l'utilisateur pour BC1


    ''' <summary>
    ''' Sends group 3400 (convention and paying fund), 3440 (line, act, exemption flag) and 3421
    ''' (three amounts) for one CCAM line, then applies "C-ExoActe"; the return value and the rate
    ''' and justification outputs come from output structures 0 and 1.
    ''' </summary>
    Public Function TC2TC3_LigneWork(ByRef codeconvention As String, ByRef ligneWork As Integer, ByRef dateacte As Date, ByRef otauxremb As Short, ByRef ocodejustif As String) As Boolean
        Dim f As Integer
        Dim Ligne$

        ' The buffer length matches the 10000 passed to FISISV_RecupStruct, so each call can fill
        ' Ligne in place.
        Ligne = Space(10000)
        ' Outputs are cleared first, so on a failed rule the caller sees a rate of 0 and an empty
        ' justification.
        otauxremb = 0 : ocodejustif = ""
        f = FISISV_SRT_CommencerZoneEntree()
        TrapSSVError(f, -1)

        With gsvmotcle
            .SupprimerChamps()
            .TypeDeGroupe = 3400
            .AjouterChamp(codeconvention)
            .AjouterChamp(CaisseExecutant)
            f = FISISV_SRT_CompleterZoneEntree(.Buffer, .Taillebuffer)
        End With
        TrapSSVError(f, -1)

        With gsvmotcle
            .SupprimerChamps()
            .TypeDeGroupe = 3440
            .AjouterChamp(ligneWork)
            ' The date becomes eight digits followed by "0000", a twelve-character field.
            .AjouterChamp(dateacte.ToString("yyyyMMdd") & "0000")
            .AjouterChamp(facfse.wprestCCAM(ligneWork).wacteCCAM)
            ' A newborn act takes priority: when both flags are set, only "N" is sent.
            If facfse.ident.actenouveaune Then
                .AjouterChamp("N")
            ElseIf facfse.ident.acteexoneranthorsfact Then
                .AjouterChamp("E")
            Else
                .AjouterChamp("")
            End If
            f = FISISV_SRT_CompleterZoneEntree(.Buffer, .Taillebuffer)
        End With

        With gsvmotcle
            .SupprimerChamps()
            .TypeDeGroupe = 3421
            .AjouterChamp(ligneWork)
            ' Amounts are sent in hundredths; CInt rounds rather than truncates, so 23.45 gives
            ' 2345 even if the product is stored slightly below.
            .AjouterChamp(CInt(facfse.wprestCCAM(ligneWork).wbaseremb * 100))
            .AjouterChamp(CInt(facfse.wprestCCAM(ligneWork).wbaserembhorsforfait * 100))
            .AjouterChamp(CInt(facfse.wprestCCAM(ligneWork).wbaserembthAMO * 100))
            f = FISISV_SRT_CompleterZoneEntree(.Buffer, .Taillebuffer)
        End With
        f = FISISV_SRT_AppliquerRegle("C-ExoActe")
        TrapSSVError(f, )

        If f = 0 Then
            ' Structure 0 carries the rate and justification only when its group type is 3431 and
            ' field 1 is not blank.
            f = FISISV_RecupStruct(0, Ligne, 10000) : gsvmotcle.Buffer = Ligne
            Select Case gsvmotcle.TypeDeGroupe
                Case 3431
                    If Trim(gsvmotcle(1)) <> "" Then
                        otauxremb = gsvmotcle(1)
                        ocodejustif = gsvmotcle(2)
                    End If
            End Select
            ' True by default; if structure 1 is a 3441 group, its field 1 decides, and anything
            ' other than "O" gives False.
            TC2TC3_LigneWork = True
            f = FISISV_RecupStruct(1, Ligne, 10000) : gsvmotcle.Buffer = Ligne
            Select Case gsvmotcle.TypeDeGroupe
                Case 3441
                    If gsvmotcle(1) = "O" Then TC2TC3_LigneWork = True Else TC2TC3_LigneWork = False
            End Select
        Else
            TC2TC3_LigneWork = False
        End If
    End Function


    ''' <summary>
    ''' Prevention variant: only runs when the invoice is marked as a prevention action, and sends
    ''' group 3430 to the "C-ExoPrevention" rule.
    ''' </summary>
    Public Function TC1_LigneWork(ByRef ligneWork As Integer, ByRef dateacte As Date, ByRef otauxremb As Short, ByRef ocodejustif As String) As Boolean
        Dim f As Integer
        Dim Ligne$

        Ligne = Space(10000)
        otauxremb = 0 : ocodejustif = ""
        ' Leaving here returns the default False with the outputs already cleared.
        If facfse.ident.actionprevention = False Then Exit Function

        f = FISISV_SRT_CommencerZoneEntree()
        TrapSSVError(f, -1)

        With gsvmotcle
            .SupprimerChamps()
            .TypeDeGroupe = 3430
            .AjouterChamp("001")
            .AjouterChamp(dateacte.ToString("yyyyMMdd") & "0000")
            .AjouterChamp(facfse.wprestCCAM(ligneWork).wacteCCAM)
            If facfse.ident.actionprevention Then
                .AjouterChamp("O")
            Else
                .AjouterChamp("N")
            End If
            f = FISISV_SRT_CompleterZoneEntree(.Buffer, .Taillebuffer)
        End With
        f = FISISV_SRT_AppliquerRegle("C-ExoPrevention")
        TrapSSVError(f, )

        If f = 53522 And facfse.ident.actionprevention = False Then
            Exit Function
        ElseIf f = 0 Or f = 53522 Or f = 53525 Then
            f = FISISV_RecupStruct(0, Ligne, 10000) : gsvmotcle.Buffer = Ligne
            Select Case gsvmotcle.TypeDeGroupe
                Case 3431
                    If Trim(gsvmotcle(1)) <> "" Then
                        otauxremb = gsvmotcle(1)
                        ocodejustif = gsvmotcle(2)
                    End If
            End Select
            TC1_LigneWork = True
            f = FISISV_RecupStruct(1, Ligne, 10000) : gsvmotcle.Buffer = Ligne
            Select Case gsvmotcle.TypeDeGroupe
                Case 3441
                    If gsvmotcle(1) = "O" Then TC1_LigneWork = True Else TC1_LigneWork = False
            End Select
        Else
            TC1_LigneWork = False
        End If
    End Function

    ''' <summary>
    ''' Recomputes the unit price of one work line by sending its act, activity and phase (3410) and
    ''' tariff contexts (3470) to "C-Pu".
    ''' </summary>
    Public Function BC1_LigneWork(ByRef codeconvention As String, ByRef ligneWork As Integer, ByRef d As Date) As Boolean
        Dim f As Integer
        Dim Ligne$
        Ligne = Space(10000)

        f = FISISV_SRT_CommencerZoneEntree()
        TrapSSVError(f, -1)

        With gsvmotcle
            .SupprimerChamps()
            .TypeDeGroupe = 3400
            .AjouterChamp(codeconvention)
            .AjouterChamp(CaisseExecutant)
            f = FISISV_SRT_CompleterZoneEntree(.Buffer, .Taillebuffer)
        End With

        TrapSSVError(f, -1)

        ' With situec at zero nothing is sent to the rule and the function returns False.
        If situec > 0 Then
            With gsvmotcle
                .SupprimerChamps()
                .TypeDeGroupe = 3410
                .AjouterChamp("1") 'Force quantité à 1 sv
                .AjouterChamp(d.ToString("yyyyMMdd") & "0000")
                .AjouterChamp(facfse.wprestCCAM(ligneWork).wacteCCAM)
                .AjouterChamp(facfse.wprestCCAM(ligneWork).wactiviteCCAM)
                .AjouterChamp(facfse.wprestCCAM(ligneWork).wphasetraitementCCAM)
                f = FISISV_SRT_CompleterZoneEntree(.Buffer, .Taillebuffer)
            End With

            TrapSSVError(f, -1)

            With gsvmotcle
                .SupprimerChamps()
                .TypeDeGroupe = 3470
                .AjouterChamp(ligneWork)
                ' Both tariff contexts are derived from the act date d, so they follow the date
                ' passed in.
                .AjouterChamp(contextetarifairePS(d))
                .AjouterChamp(contextetarifaireBS(d))
                f = FISISV_SRT_CompleterZoneEntree(.Buffer, .Taillebuffer)
            End With
            TrapSSVError(f, -1)

            f = FISISV_SRT_AppliquerRegle("C-Pu")
            TrapSSVError(f, )

            If f = 0 Then
                f = FISISV_RecupStruct(0, Ligne, 10000) : gsvmotcle.Buffer = Ligne
                Select Case gsvmotcle.TypeDeGroupe
                    Case 3411
                        ' A price already forced by the user (flag 3) is kept; otherwise field 1
                        ' is in hundredths, so "2500" becomes 25.
                        If facfse.wprestCCAM(ligneWork).wdonneeforcee(3) = False Then
                            ' Pas de sv011 en contexte dentaire
                            facfse.wprestCCAM(ligneWork).wprixunitaire = Val(gsvmotcle(1)) / 100
                        End If
                    ' A 3531 result is accepted but leaves the price unchanged.
                    Case 3531 'En fait on n'affecte pas spécifiquement le prix avec le forçage.
                End Select
                ' Success depends on the return code alone; the line is marked True even if
                ' structure 0 is not a 3411 group.
                BC1_LigneWork = True
            Else
                BC1_LigneWork = False
            End If
        Else
            BC1_LigneWork = False
        End If


    End Function
    ''' <summary>
    ''' Prices every CCAM line of the invoice in one rule call; returns True when all prices came
    ''' back or when there is no CCAM line, and False when the rule fails.
    ''' </summary>
    Public Function BC1(ByRef codeconvention As String) As Boolean
        Dim f As Integer
        Dim Ligne$
        Dim i As Integer, k As Integer, j As Integer
        Dim NbLigneBC1 As Integer
        Dim PrestaSansCCAMEnGTA As Boolean
        PrestaSansCCAMEnGTA = False


        ' First pass: notes whether any CCAM line has an act code that CCAM_ActeExiste rejects for
        ' its date, which later suppresses the warning.
        For i = 0 To MAX_LIGNES
            ' Entry lines end at the first empty date; within a line, the prestfac list ends at
            ' the first zero.
            If saisiefse(i).datesaisie = "" Then Exit For
            If saisiefse(i).prestasaisie <> "" And saisiefse(i).datesaisie <> "" Then
                For j = 0 To MAX_LIGNES
                    ' This test sits inside the inner loop, so when benec or situec is zero no
                    ' line is looked at or sent.
                    If structures_publiques_cartevitale.benec > 0 And situec > 0 Then
                        If saisiefse(i).prestfac(j) = 0 Then Exit For
                        If facfse.prest(saisiefse(i).prestfac(j)).prestaCCAM = True Then
                            If CCAMmod.CCAM_ActeExiste(saisiefse(i).datesaisie, facfse.prest(saisiefse(i).prestfac(j)).presta_Renamed) = False Then
                                PrestaSansCCAMEnGTA = True
                            End If
                        End If
                    End If
                Next j
            End If
        Next i

        Ligne = Space(10000)
        f = FISISV_SRT_CommencerZoneEntree()
        TrapSSVError(f, -1)

        With gsvmotcle
            .SupprimerChamps()
            .TypeDeGroupe = 3400
            .AjouterChamp(codeconvention)
            ' When the ini key tarifOM equals 1, fund code 971 is sent instead of CaisseExecutant.
            If GetPrivateProfileint("general", "tarifOM", 0, structures_publiques_generales.tcecini) = 1 Then
                .AjouterChamp(971)
            Else
                .AjouterChamp(CaisseExecutant)
            End If
            f = FISISV_SRT_CompleterZoneEntree(.Buffer, .Taillebuffer)
        End With

        TrapSSVError(f, -1)

        ' The count of 3410 groups sent sets how many output structures are read back.
        NbLigneBC1 = 0
        For i = 0 To MAX_LIGNES
            If saisiefse(i).datesaisie = "" Then Exit For
            If saisiefse(i).prestasaisie <> "" And saisiefse(i).datesaisie <> "" Then
                For j = 0 To MAX_LIGNES
                    If structures_publiques_cartevitale.benec > 0 And situec > 0 Then
                        If saisiefse(i).prestfac(j) = 0 Then Exit For
                        If (facfse.prest(saisiefse(i).prestfac(j)).prestaCCAM = True) Then
                            NbLigneBC1 = NbLigneBC1 + 1 ' Compte les lignes BC1

                            With gsvmotcle
                                .SupprimerChamps()
                                .TypeDeGroupe = 3410
                                ' The invoice line index is sent as the first field, and the
                                ' rule's output returns it in field 0 to find the line to update.
                                .AjouterChamp(saisiefse(i).prestfac(j))
                                .AjouterChamp(CDate(saisiefse(i).datesaisie).ToString("yyyyMMdd") & "0000")
                                .AjouterChamp(facfse.prest(saisiefse(i).prestfac(j)).presta_Renamed)
                                .AjouterChamp(facfse.prest(saisiefse(i).prestfac(j)).activiteCCAM)
                                .AjouterChamp(facfse.prest(saisiefse(i).prestfac(j)).phasetraitementCCAM)
                                f = FISISV_SRT_CompleterZoneEntree(.Buffer, .Taillebuffer)
                            End With

                            With gsvmotcle
                                .SupprimerChamps()
                                .TypeDeGroupe = 3470
                                .AjouterChamp(saisiefse(i).prestfac(j))
                                .AjouterChamp(contextetarifairePS(saisiefse(i).datesaisie))
                                .AjouterChamp(contextetarifaireBS(saisiefse(i).datesaisie))
                                f = FISISV_SRT_CompleterZoneEntree(.Buffer, .Taillebuffer)
                            End With
                            TrapSSVError(f, -1)
                            ' Ajout des forcages des actes.
                            For k = 1 To facfse.prest(saisiefse(i).prestfac(j)).nbforcageCCAM
                                With gsvmotcle
                                    .SupprimerChamps()
                                    .TypeDeGroupe = 3530
                                    .AjouterChamp(saisiefse(i).prestfac(j))
                                    .AjouterChamp(facfse.prest(saisiefse(i).prestfac(j)).forcageCCAM(k))
                                    f = FISISV_SRT_CompleterZoneEntree(.Buffer, .Taillebuffer)
                                End With
                                TrapSSVError(f, -1)
                            Next k

                        End If
                    End If
                Next j
            End If
        Next i

        ' With no CCAM line the rule is not applied and the result is True.
        If NbLigneBC1 > 0 Then

            f = FISISV_SRT_AppliquerRegle("C-Pu")
            TrapSSVError(f, )
            If f = 0 Then
                ' Output structures are read from index 0 up to the count minus one, one for each
                ' line sent.
                For i = 1 To NbLigneBC1
                    f = FISISV_RecupStruct(i - 1, Ligne, 10000) : gsvmotcle.Buffer = Ligne
                    Select Case gsvmotcle.TypeDeGroupe
                        Case 3411
                            If facfse.prest(Val(gsvmotcle(0))).donneeforcee(3) = False Then
                                ' Pas de sv011 en contexte dentaire
                                facfse.prest(Val(gsvmotcle(0))).prixunitaire = gsvmotcle(1) / 100
                            End If
                        Case 3531
                    End Select
                Next i
                BC1 = True
            Else
                ' No message is shown while an XML invoice or a detailed entry is being loaded.
                If facfse.ident.encoursXml = False And gmanuelle.enchargementdetail = False Then
                    ' The warning appears only once and is skipped when an act was already found
                    ' missing from the CCAM reference.
                    If WARNING_BC1 = False And PrestaSansCCAMEnGTA = False Then 'Pas plus qu'un seul msgbox
                        MsgBox("ATTENTION : Le référentiel CCAM n'a pas pu calculer le prix unitaire d'un ou plusieurs actes de la facture." +
                           vbCrLf + "Utilisez l'écran de saisie détaillée (F8) pour corriger la saisie ou accepter les forcages proposés.",
                               MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "TransCAM")
                        WARNING_BC1 = True
                    End If
                End If
                BC1 = False
            End If
        Else
            BC1 = True
        End If


        Exit Function

    End Function
End Module
End Namespace
