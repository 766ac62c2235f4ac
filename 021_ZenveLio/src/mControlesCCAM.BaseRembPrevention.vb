' Runs CCAM checks on the current invoice through an external rule engine reached with Fisisv32
' calls. Each check opens an input zone, adds groups built in the shared gsvmotcle object (cleared
' before each group), applies a named rule, then reads the result groups back by index. BC99 sends
' a header group and per-act groups for every CCAM act, runs "C-Base", and writes the returned
' reimbursement bases and AMO amounts into facfse.prest. TC1 sends one act to "C-ExoPrevention"
' and returns the rate and justification it computes. Option Compare Text makes every string
' comparison here case-insensitive.
Option Compare Text

Imports Teleservices

Namespace ZenveLio
Partial Module mControlesCCAM

#Region "Appel des controles CCAM"


    '*************************************************************************************
    '*************************************************************************************
    '
    '       C O N T R O L E    C C A M   :  B A S E   R E M B O U R S E M E N T S   TG 39
    '
    '*************************************************************************************
    '*************************************************************************************
    Function BC99(ByRef codeconvention As String) As Boolean
        ' BC99 returns True when no CCAM act was sent or when "C-Base" returns 0 and its results
        ' are applied. It returns False on any other rule code.
        Dim IRC As Integer
        Dim Bufcontr As String
        ' Filled with 10000 spaces so the buffer matches the 10000 size passed to
        ' FISISV_RecupStruct.
        Bufcontr = Space(10000)
        Dim i, i1, j, n As Integer
        Dim suppressionerreurs As Boolean

        ' This first pass only decides whether the failure warning is hidden. It sets
        ' suppressionerreurs when any CCAM act code is not found by CCAM_ActeExiste for its entry
        ' date.
        suppressionerreurs = False
        ' Rows stop at the first empty datesaisie. Within a row, a prestfac value of 0 ends the
        ' list of invoice lines.
        For i = 0 To MAX_LIGNES
            If saisiefse(i).datesaisie = "" Then Exit For
            If saisiefse(i).prestasaisie <> "" And saisiefse(i).datesaisie <> "" Then
                For j = 0 To MAX_LIGNES
                    ' If benec or situec is zero, the j loop runs to MAX_LIGNES without doing
                    ' anything, so no act is checked.
                    If structures_publiques_cartevitale.benec > 0 And structures_publiques_cps.situec > 0 Then
                        If saisiefse(i).prestfac(j) = 0 Then Exit For
                        If facfse.prest(saisiefse(i).prestfac(j)).prestaCCAM = True Then
                            If CCAMmod.CCAM_ActeExiste(saisiefse(i).datesaisie, facfse.prest(saisiefse(i).prestfac(j)).presta_Renamed) = False Then
                                suppressionerreurs = True
                            End If
                        End If
                    End If
                Next j
            End If
        Next i


        ' Starts a new input zone. Every CompleterZoneEntree call below adds a group to it until
        ' AppliquerRegle runs.
        IRC = Fisisv32.FISISV_SRT_CommencerZoneEntree()
        Fisisv32.TrapSSVError(IRC, -1, "")

        gsvmotcle.SupprimerChamps()
        ' Header group 3400 holds the convention code, then the fixed value 971 when the tarifOM
        ' key of section general in the ini file equals 1, or otherwise the executing caisse read
        ' from the CPS card.
        gsvmotcle.TypeDeGroupe = 3400
        gsvmotcle.AjouterChamp(codeconvention)
        '*******************************
        'Carte Inter-Orga TIERS MEDIC
        If declare32.GetPrivateProfileint("general", "tarifOM", 0, structures_publiques_generales.tcecini) = 1 Then
            gsvmotcle.AjouterChamp(CStr(971))
            '      Carte Mutuelle
        Else
            gsvmotcle.AjouterChamp(vbcartecps.CaisseExecutant)
        End If
        '*******************************
        IRC = Fisisv32.FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
        Fisisv32.TrapSSVError(IRC, -1, "")

        '*************************************************
        ' constitution du groupe d'entrée pour les forçages
        '*************************************************
        i = 0
        ' i was used as the first loop's index. From here it counts the CCAM acts sent, which
        ' decides whether the rule runs and how many result structures are read.
        i1 = 0
        For i1 = 0 To MAX_LIGNES
            If saisiefse(i1).datesaisie = "" Then Exit For
            If saisiefse(i1).prestasaisie <> "" And saisiefse(i1).datesaisie <> "" Then
                For j = 0 To MAX_LIGNES
                    If structures_publiques_cartevitale.benec > 0 And structures_publiques_cps.situec > 0 Then
                        If saisiefse(i1).prestfac(j) = 0 Then Exit For
                        If facfse.prest(saisiefse(i1).prestfac(j)).prestaCCAM = True Then
                            ' Every group for an act starts with its prestfac index. This index
                            ' later comes back in field 0 and maps results onto facfse.prest.
                            i = i + 1
                            gsvmotcle.SupprimerChamps()
                            gsvmotcle.TypeDeGroupe = 3420
                            gsvmotcle.AjouterChamp(saisiefse(i1).prestfac(j))
                            ' The date is written as 8 digits followed by "0000", giving a
                            ' 12-character value.
                            gsvmotcle.AjouterChamp(CDate(saisiefse(i1).datesaisie).ToString("yyyyMMdd0000"))
                            gsvmotcle.AjouterChamp(saisiefse(i1).lieuexec)
                            ' Empty field that keeps the following fields at their positions in
                            ' the group.
                            gsvmotcle.AjouterChamp("")
                            gsvmotcle.AjouterChamp(facfse.prest(saisiefse(i1).prestfac(j)).presta_Renamed)
                            gsvmotcle.AjouterChamp(facfse.prest(saisiefse(i1).prestfac(j)).activiteCCAM)
                            gsvmotcle.AjouterChamp(facfse.prest(saisiefse(i1).prestfac(j)).phasetraitementCCAM)
                            ' The four AMO modifiers, indices 1 to 4, are trimmed so padded values
                            ' are sent bare.
                            gsvmotcle.AjouterChamp(Trim(facfse.prest(saisiefse(i1).prestfac(j)).modCCAM.modAMO(1)))
                            gsvmotcle.AjouterChamp(Trim(facfse.prest(saisiefse(i1).prestfac(j)).modCCAM.modAMO(2)))
                            gsvmotcle.AjouterChamp(Trim(facfse.prest(saisiefse(i1).prestfac(j)).modCCAM.modAMO(3)))
                            gsvmotcle.AjouterChamp(Trim(facfse.prest(saisiefse(i1).prestfac(j)).modCCAM.modAMO(4)))
                            gsvmotcle.AjouterChamp(Trim(facfse.prest(saisiefse(i1).prestfac(j)).associationCCAM))
                            gsvmotcle.AjouterChamp(Trim(facfse.prest(saisiefse(i1).prestfac(j)).remboursementexceptionnelCCAM))
                            gsvmotcle.AjouterChamp(Trim(facfse.prest(saisiefse(i1).prestfac(j)).supplementchargeCCAM))
                            ' When the line has no executant identifier, the identifier and its
                            ' key come from the CPS situation selected by situec.
                            If Trim(saisiefse(i1).executantligne.numident) = "" Then
                                gsvmotcle.AjouterChamp(structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields(CPS_IDENT_FACTURATION))
                                gsvmotcle.AjouterChamp(structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields(CPS_CLE_IDENT_FACTURATION))
                            Else
                                gsvmotcle.AjouterChamp(Trim(saisiefse(i1).executantligne.numident))
                                gsvmotcle.AjouterChamp(Trim(saisiefse(i1).executantligne.cleident))
                            End If
                            IRC = Fisisv32.FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
                            Fisisv32.TrapSSVError(IRC, -1, "")

                            ' recuperation du contexte tarifaire de cet acte

                            gsvmotcle.SupprimerChamps()
                            ' Group 3470 carries the values of contextetarifairePS and
                            ' contextetarifaireBS for the act's date.
                            gsvmotcle.TypeDeGroupe = 3470
                            gsvmotcle.AjouterChamp(saisiefse(i1).prestfac(j))
                            gsvmotcle.AjouterChamp(contextetarifairePS(CDate(saisiefse(i1).datesaisie)))
                            gsvmotcle.AjouterChamp(contextetarifaireBS(CDate(saisiefse(i1).datesaisie)))
                            IRC = Fisisv32.FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)

                            Fisisv32.TrapSSVError(IRC, -1, "")

                            gsvmotcle.SupprimerChamps()
                            gsvmotcle.TypeDeGroupe = 3411
                            gsvmotcle.AjouterChamp(saisiefse(i1).prestfac(j))
                            ' Unit price is sent in cents. For example, 25.6 gives 2560.
                            ' Convert.ToInt32 rounds to the nearest integer instead of truncating.
                            gsvmotcle.AjouterChamp(Convert.ToInt32(facfse.prest(saisiefse(i1).prestfac(j)).prixunitaire * 100))
                            IRC = Fisisv32.FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
                            Fisisv32.TrapSSVError(IRC, -1, "")

                            Dim nbforcage As Integer
                            nbforcage = facfse.prest(saisiefse(i1).prestfac(j)).nbforcageCCAM
                            ' One 3530 group is sent per forcing, n from 1 to nbforcageCCAM. A
                            ' count of 0 sends none.
                            For n = 1 To nbforcage
                                gsvmotcle.SupprimerChamps()
                                gsvmotcle.TypeDeGroupe = 3530
                                gsvmotcle.AjouterChamp(saisiefse(i1).prestfac(j))
                                gsvmotcle.AjouterChamp(facfse.prest(saisiefse(i1).prestfac(j)).forcageCCAM(n))
                                IRC = Fisisv32.FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
                                Fisisv32.TrapSSVError(IRC, -1, "")
                            Next
                        End If
                    End If
                Next j
            End If
        Next i1


        '*********************************
        ' lancement de la règle
        '*********************************
        If i > 0 Then
            ' The rule runs only when at least one CCAM act was sent. With none, BC99 returns True
            ' without calling the engine.
            IRC = Fisisv32.FISISV_SRT_AppliquerRegle("C-Base")
            '*****************************************************************************
            ' dans le cas d'une erreur, on retourne FALSE, message d'erreur et sortie
            '*****************************************************************************
            Fisisv32.TrapSSVError(IRC, 0, "")
            ' Only code 0 counts as success here. Any other code goes to the warning branch.
            If IRC = 0 Then
                '*************************************
                ' on recupere les donnees forcees
                '*************************************
                For i1 = 1 To i
                    ' Results are read at indices 0 to i-1. Each buffer is loaded into gsvmotcle
                    ' so its group type and fields can be read. Group types other than 3421 and
                    ' 3531 are ignored.
                    IRC = Fisisv32.FISISV_RecupStruct(i1 - 1, Bufcontr, 10000)
                    gsvmotcle.Buffer = Bufcontr
                    Select Case gsvmotcle.TypeDeGroupe
                        Case 3421
                            ' Fields of a 3421 group: 0 is the act index, 1 the base, 2 the base
                            ' outside forfait, and 3 the theoretical AMO base, each in cents and
                            ' divided by 100. When donneeforcee(2) is set, the forced baseremb is
                            ' kept and copied to baserembthAMO.
                            If facfse.prest(Val(gsvmotcle(0))).donneeforcee(2) = False Then
                                facfse.prest(Val(gsvmotcle(0))).baseremb = CDbl(gsvmotcle(1)) / 100
                                facfse.prest(Val(gsvmotcle(0))).baserembthAMO = CDbl(gsvmotcle(3)) / 100
                            Else
                                facfse.prest(Val(gsvmotcle(0))).baserembthAMO = facfse.prest(Val(gsvmotcle(0))).baseremb
                            End If
                            facfse.prest(Val(gsvmotcle(0))).baserembhorsforfait = CDbl(gsvmotcle(2)) / 100
                            ' An unpaid line (montantpaye 0) takes the base as its paid amount,
                            ' and the base is then capped at the paid amount. For example, base 30
                            ' and paid 25 gives base 25. qualifdep "G" (or "g", by Option Compare
                            ' Text) skips both steps.
                            If facfse.prest(Val(gsvmotcle(0))).montantpaye = 0 And facfse.prest(Val(gsvmotcle(0))).qualifdep <> "G" Then facfse.prest(Val(gsvmotcle(0))).montantpaye = facfse.prest(Val(gsvmotcle(0))).baseremb
                            If facfse.prest(Val(gsvmotcle(0))).baseremb > facfse.prest(Val(gsvmotcle(0))).montantpaye Then If facfse.prest(Val(gsvmotcle(0))).qualifdep <> "G" Then facfse.prest(Val(gsvmotcle(0))).baseremb = facfse.prest(Val(gsvmotcle(0))).montantpaye
                            ' Unless donneeforcee(4) is set, rembamo is base times rate over 100
                            ' after arrondi1. For example, base 25 at rate 70 gives 17.5 before
                            ' the outer arrondi1.
                            If facfse.prest(Val(gsvmotcle(0))).donneeforcee(4) = False Then facfse.prest(Val(gsvmotcle(0))).rembamo = arrondi1(arrondi1(facfse.prest(Val(gsvmotcle(0))).baseremb) * facfse.prest(Val(gsvmotcle(0))).tauxremb / 100)
                            ' A rate above 100 can push rembamo past the paid amount, so it is
                            ' capped. For example, base 25 at rate 120 gives 30, which becomes 25.
                            If facfse.prest(Val(gsvmotcle(0))).tauxremb > 100 And facfse.prest(Val(gsvmotcle(0))).rembamo > facfse.prest(Val(gsvmotcle(0))).montantpaye Then facfse.prest(Val(gsvmotcle(0))).rembamo = facfse.prest(Val(gsvmotcle(0))).montantpaye
                        ' For a 3531 result, both derived bases take the current baseremb.
                        Case 3531
                            facfse.prest(Val(gsvmotcle(0))).baserembhorsforfait = facfse.prest(Val(gsvmotcle(0))).baseremb
                            facfse.prest(Val(gsvmotcle(0))).baserembthAMO = facfse.prest(Val(gsvmotcle(0))).baseremb
                    End Select
                Next
                ' Set only after every result structure has been processed.
                BC99 = True
                '*************************************************************************************************************************
                ' Si erreur du moteur CCAM, on affiche cette erreur uniquement si celle-ci ne resulte pas d'un disfonctionnement du moteur
                '*************************************************************************************************************************
            Else
                ' The warning is shown outside XML loading and detail loading only. It shows once,
                ' since WARNING_BC99 is set and never cleared here, and not at all when the first
                ' pass found an unknown act.
                If facfse.ident.encoursXml = False And enchargementdetail = False Then
                    If mControlesCCAM.WARNING_BC99 = False And suppressionerreurs = False Then
                        MsgBox("ATTENTION : Le référentiel CCAM n'a pas pu calculer la base de remboursement d'un ou plusieurs actes de la facture." & vbNewLine & "Cette erreur est normale si vous avez associé des actes sans indiquer de code 'Association non prévue'." & vbNewLine & vbNewLine & vbNewLine & "Veuillez corriger les erreurs rencontrées à l'aide de l'écran de saisie détaillée.", MsgBoxStyle.Information, "TransCAM")
                        mControlesCCAM.WARNING_BC99 = True
                    End If
                End If
                ' False is returned whether or not the message was shown.
                BC99 = False
            End If
        Else
            BC99 = True
        End If
    End Function
    '*************************************************************************************
    '*************************************************************************************
    '
    '             C O N T R O L E    C C A M   :  01 ... T 02  
    '
    '*************************************************************************************
    '*************************************************************************************
    Function TC1(ByRef dateacte As Object, ByRef presta As String, ByRef otaux As Short, ByRef ojust As String) As Boolean
        ' TC1 returns False at once when the invoice has no prevention action. Otherwise it
        ' returns True only when result group 3431 has a non-empty field 1, writing the rate into
        ' otaux and the justification into ojust through ByRef.
        Dim IRC As Integer
        Dim Bufcontr As String
        Bufcontr = Space(10000)
        If facfse.ident.actionprevention = False Then
            TC1 = False
            Exit Function
        Else
            IRC = Fisisv32.FISISV_SRT_CommencerZoneEntree()
            Fisisv32.TrapSSVError(IRC, -1, "")
            gsvmotcle.SupprimerChamps()
            gsvmotcle.TypeDeGroupe = 3430
            ' The act is sent with index "1", and its single result is read at index 0.
            gsvmotcle.AjouterChamp("1")
            gsvmotcle.AjouterChamp(CDate(dateacte).ToString("yyyyMMdd") & "0000")
            gsvmotcle.AjouterChamp(presta)
            ' This branch runs only when actionprevention is True, so "O" is the value sent here.
            If facfse.ident.actionprevention = True Then
                gsvmotcle.AjouterChamp("O")
            Else
                gsvmotcle.AjouterChamp("N")
            End If
            IRC = Fisisv32.FISISV_SRT_CompleterZoneEntree(gsvmotcle.Buffer, gsvmotcle.Taillebuffer)
            '***********************************
            ' on lance la règle de vérification
            '***********************************
            IRC = Fisisv32.FISISV_SRT_AppliquerRegle("C-ExoPrevention")
            Fisisv32.TrapSSVError(IRC, 0, "")
            TC1 = False
            ' Besides 0, codes 53522 and 53525 also let the result be read. Any other code leaves
            ' TC1 False.
            If IRC = 0 Or IRC = 53522 Or IRC = 53525 Then
                '*************************************
                ' on recupere les donnees calculées
                '*************************************
                IRC = Fisisv32.FISISV_RecupStruct(0, Bufcontr, 10000)
                gsvmotcle.Buffer = Bufcontr
                Select Case gsvmotcle.TypeDeGroupe
                    Case 3431
                        If gsvmotcle(1) <> "" Then
                            ' Val reads the leading number of field 1. For example, "100" gives
                            ' 100 in the Short otaux.
                            otaux = Val(gsvmotcle(1))
                            ojust = gsvmotcle(2)
                            TC1 = True
                        End If
                    Case Else
                End Select
            End If
        End If
    End Function

#End Region

End Module
End Namespace
