Option Compare Text

Imports Teleservices

Namespace ZenveLio
Partial Module mControlesCCAM

    ''' <summary>
    ''' Apart from date_prestation, which is the reference date for most checks, and auCabinet,
    ''' which only control 33 reads, the inputs come from shared state: facfse, benec,
    ''' situcps(situec), VITALE, wmaxLignCCAM, wmaxlign and tcecini. The outcome is left in the
    ''' control flags and in the calls to AjouterForcage, not in the return value.
    ''' </summary>
    Public Function controle_detailCCAM(ByVal date_prestation As Date, ByVal auCabinet As Boolean) As Short
        Dim wprestligne As Integer
        Dim wcontrole As Integer
        Dim wcodjustiftaux As Short
        Dim idtaux As String
        Dim wdatetaux As Date
        Dim i As Short
        Dim wmessage As String = ""
        Dim wnumdent(4), wNatdent(4) As String
        Dim wmessige As String = ""
        Dim wNbrmini As Integer
        Dim controle_ok As Boolean
        Dim w, x, y, z As Short
        Dim regroupcodermt As String
        idtaux = ""
        ' Empties the forcing list before any control runs. ReDim without Preserve discards
        ' earlier entries and leaves tForcages_Renamed with only index 0, so entries from an
        ' earlier call are gone.
        nForcages = 0
        ReDim tForcages_Renamed(nForcages)

        ' regroupcodermt, like idtaux above, is initialised once for the whole run and is not
        ' cleared between lines or controls. Controls 7, 8, 9 and 29 read these variables right
        ' after the calls that receive them.
        regroupcodermt = ""


        ' First pass, line by line. A line whose wacteCCAM is "" only gets the reset below: both
        ' control loops require a non-empty acte, so such a line keeps every ok True and gets no
        ' forcing of its own.
        For wprestligne = 1 To wmaxLignCCAM

            'Vidage du type de contrôle
            'Par acte
            For wcontrole = 1 To 42
                ' Setting ok to True here makes any control that is later skipped, or whose case
                ' never assigns ok, count as passed for this line.
                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).Effectue = False
                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
            Next

            ' Runs acte-level controls in ascending order. When a failure marks a higher-numbered
            ' control Effectue, that control is skipped later in this loop. A control without
            ' NiveauActe that is marked here is also skipped by the second pass.
            For wcontrole = 1 To 41
                'Contrôle d'acte
                If facfse.wprestCCAM(wprestligne).wacteCCAM <> "" And facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).NiveauActe _
                         And facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).Effectue = False Then

                    ' Effectue is set before the case body runs, so the control counts as done
                    ' even when its case assigns nothing.
                    facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).Effectue = True

                    Select Case wcontrole
                        Case 0, 1 'code acte existe
                            If wcontrole = 0 Then
                                controle_ok = CCAMmod.CCAM_ActeExiste(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM)
                            Else
                                ' The control passes when CC8 returns True for the acte code at
                                ' date_prestation. On failure, the acte code itself is the value
                                ' handed to AjouterForcage.
                                controle_ok = CC8(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM)
                            End If
                            'si code acte inexistant
                            If controle_ok Then
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            Else
                                ' After a failed acte code, most other checks for this line are
                                ' marked Effectue, including 6, 35, 36 and 37 that the second pass
                                ' handles. They are then skipped and keep the ok = True from the
                                ' reset, so only this failure is recorded for those controls.
                                Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, wcontrole)
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                'Forcages
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(4).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(31).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(32).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(33).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(34).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(13).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(15).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(19).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(20).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(24).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(25).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(26).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(27).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(29).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(30).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(35).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(2).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(3).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(12).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(14).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(16).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(17).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(18).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(21).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(22).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(9).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(6).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(36).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(37).Effectue = True
                            End If
                        ' Control 2 stores RC1's Boolean result directly as ok. On failure it adds
                        ' a forcing with the acte code and marks 3, 12, 14, 18, 21, 22, 24, 27 and
                        ' 29 Effectue, so those controls are skipped for this line.
                        Case 2
                            '(C)CAM - Controles d'activité et phase
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = RC1(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM, facfse.wprestCCAM(wprestligne).wactiviteCCAM, wmessige)

                            If facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False Then
                                Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, wcontrole)
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(3).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(12).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(14).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(18).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(21).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(22).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(24).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(27).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(29).Effectue = True
                            End If
                        ' Control 3 compares the numeric value of the phase field with RC2's
                        ' result. For example, phase "2" against a returned 1 fails, because 2 >
                        ' 1. An empty phase gives Val("") = 0, which passes whenever RC2 returns 0
                        ' or more. On failure, controls 21, 22, 24 and 27 are skipped.
                        Case 3
                            '(C)CAM - Controles d'activité et phase


                            If Val(facfse.wprestCCAM(wprestligne).wphasetraitementCCAM) > RC2(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM, facfse.wprestCCAM(wprestligne).wactiviteCCAM) Then
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, wcontrole)
                                'Forcages
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(21).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(22).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(24).Effectue = True
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(27).Effectue = True
                            Else
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            End If
                        ' Controls 4 and 5 split the four AMO modifier slots by
                        ' CCAM_ModificateurTarifant: control 4 checks the slots for which it
                        ' returns True, and control 5 the rest, both with CC9. Blank slots are
                        ' jumped over through the GoTo labels. Each failing slot adds its own
                        ' forcing carrying that modifier code, so two bad modifiers give two
                        ' entries.
                        Case 4
                            'Modificateur(s) AMO existe(nt) - Controle CC9
                            'Controle OK pour...
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            For w = 1 To 4

                                'Si modificateur vide/inexiste
                                If Trim(facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w)) = "" Then
                                    GoTo suivant_mod_AMO
                                End If

                                If CCAM_ModificateurTarifant(date_prestation, facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w)) Then
                                    controle_ok = CC9(date_prestation, facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w))

                                    'si modificateur inexistant
                                    If controle_ok = False Then 'modificateur inexistant
                                        ' The first failing slot sets ok to False, and no later
                                        ' slot sets it back. Each failure also marks 12, 13, 20,
                                        ' 25 and 32 Effectue.
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False 'pas de réutilisation du message initiatlisé
                                        Call AjouterForcage(facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w), wprestligne, wcontrole)
                                        'forçage
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(20).Effectue = True
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(25).Effectue = True
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(12).Effectue = True
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(13).Effectue = True
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(32).Effectue = True
                                    End If

                                End If

suivant_mod_AMO:
                            Next
                        ' Same steps as control 4 for the slots where CCAM_ModificateurTarifant
                        ' returns False, so no slot is checked by both controls.
                        Case 5
                            'Modificateur(s) AMO inexistants - Controle CC9'
                            'Controle OK pour...
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            For w = 1 To 4
                                'Si modificateur vide/inexiste
                                If Trim(facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w)) = "" Then
                                    GoTo suivant_mod_AMO_1
                                End If

                                'Si modificateur non tarifant
                                If Not CCAM_ModificateurTarifant(date_prestation, facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w)) Then
                                    controle_ok = CC9(date_prestation, facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w))

                                    'si modificateur inexistant
                                    If controle_ok = False Then 'modificateur inexistant
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False 'pas de réutilisation du message initiatlisé
                                        Call AjouterForcage(facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w), wprestligne, wcontrole)
                                        'forçage
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(20).Effectue = True
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(25).Effectue = True
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(12).Effectue = True
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(13).Effectue = True
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(32).Effectue = True
                                    End If

                                End If

suivant_mod_AMO_1:
                            Next
                        Case 6

                        Case 7
                            'CCAM - Taux de remboursement
                            If benec > 0 And (facfse.ident.actenouveaune Or facfse.ident.acteexoneranthorsfact) Then
                                ' ok takes TC2TC3_LigneWork's result, computed for the convention
                                ' code of the current card situation. wcodjustiftaux and idtaux
                                ' are read right after this call.
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = _
                                TC2TC3_LigneWork(situcps(situec).Fields(CPS_CODE_CONVENTION), wprestligne, date_prestation, wcodjustiftaux, idtaux)

                                ' An empty idtaux means no computed code, and then both
                                ' comparisons below are skipped. Neither comparison changes ok.
                                If idtaux <> "" Then 'Taux de remboursement calculé = clé dans la  BDD (ex M = 13)

                                    ' These are two independent tests. A computed code that
                                    ' differs from wcodjustifccam adds a forcing carrying idtaux.
                                    ' A computed rate that differs from wtauxremb adds a message
                                    ' ending with the computed rate; for example, computed 100
                                    ' against an entered 80 adds "... calculé : 100".
                                    If Not idtaux = facfse.wprestCCAM(wprestligne).wcodjustifccam Then 'Le taux de remboursement de la (ou des) CPS est différent du Code justification de remboursement valorisé par le DRE dans l'acte CCAM'
                                        'forçage'
                                        Call AjouterForcage(idtaux, wprestligne, 7)
                                    End If


                                    If wcodjustiftaux <> facfse.wprestCCAM(wprestligne).wtauxremb Then

                                        Call AjouterForcage("", wprestligne, 7, _
                                        "Taux de remboursement saisi différent du taux de remboursement calculé : " & CStr(wcodjustiftaux))

                                    End If

                                End If
                            Else
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            End If


                        Case 8
                            ' Control 8 runs when all of these hold: benec > 0; none of SMGfse,
                            ' acctfse or matfse is "O" together with wcodjustifccam "0"; and
                            ' either both actenouveaune and acteexoneranthorsfact are False with
                            ' code "0", or wdonneeforcee(0) is set. For example, benec = 1, matfse
                            ' = "O" and code "0" skip the check and give ok True.
                            If benec > 0 _
                                And Not (facfse.ident.SMGfse = "O" And facfse.wprestCCAM(wprestligne).wcodjustifccam = "0") _
                                And Not (facfse.ident.acctfse = "O" And facfse.wprestCCAM(wprestligne).wcodjustifccam = "0") _
                                And Not (facfse.ident.matfse = "O" And facfse.wprestCCAM(wprestligne).wcodjustifccam = "0") _
                                And ((Not facfse.ident.actenouveaune And Not facfse.ident.acteexoneranthorsfact And facfse.wprestCCAM(wprestligne).wcodjustifccam = "0") _
                                Or facfse.wprestCCAM(wprestligne).wdonneeforcee(0)) Then

                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = _
                                     TC2TC3_LigneWork(situcps(situec).Fields(CPS_CODE_CONVENTION), wprestligne, date_prestation, wcodjustiftaux, idtaux)

                                ' Same two comparisons as control 7, and their forcings are also
                                ' recorded with control number 7.
                                If idtaux <> "" Then 'Taux de remboursement calculé = clé dans la  BDD (ex M = 13)

                                    If Not idtaux = facfse.wprestCCAM(wprestligne).wcodjustifccam Then 'Le taux de remboursement de la (ou des) CPS est différent du Code justification de remboursement valorisé par le DRE dans l'acte CCAM'
                                        'forçage'
                                        Call AjouterForcage(idtaux, wprestligne, 7)
                                    End If


                                    If wcodjustiftaux <> facfse.wprestCCAM(wprestligne).wtauxremb Then

                                        Call AjouterForcage("", wprestligne, 7, _
                                         "Taux de remboursement saisi différent du taux de remboursement calculé : " & CStr(wcodjustiftaux))

                                    End If

                                End If
                            Else
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            End If

                        Case 9
                            'Acte relevant du dispositf d'Action de prévention (index)
                            If facfse.ident.actionprevention Then
                                ' Control 9 applies only when facfse.ident.actionprevention is
                                ' set. It uses TC1_LigneWork, which receives no convention code.
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = _
                                       TC1_LigneWork(wprestligne, date_prestation, wcodjustiftaux, idtaux)

                                If idtaux <> "" Then 'Taux de remboursement calculé (ex B, C ,D ,E, G,..)
                                    If Not idtaux = facfse.wprestCCAM(wprestligne).wcodjustifccam Then
                                        Call AjouterForcage(idtaux, wprestligne, 9)
                                    End If

                                    If wcodjustiftaux <> facfse.wprestCCAM(wprestligne).wtauxremb Then

                                        Call AjouterForcage("", wprestligne, 9, _
                                          "Taux de remboursement saisi différent du taux de remboursement calculé : " & CStr(wcodjustiftaux))

                                    End If
                                End If

                                ' A failed TC1_LigneWork adds one more forcing with the acte code,
                                ' so one line can get up to three forcings for control 9.
                                If Not facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok Then
                                    Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, wcontrole)
                                End If


                            Else
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            End If
                        Case 10

                        Case 11

                        ' Each slot that is non-blank after videsichrz is checked by RC3 against
                        ' the list that getModificateursCompatibles returns for the acte and
                        ' activity. The list is fetched again for every such slot. The message
                        ' names both the modifier and the acte.
                        Case 12
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            For w = 1 To 4
                                If Trim(videsichrz(facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w))) <> "" Then

                                    If Not RC3(getModificateursCompatibles(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM, facfse.wprestCCAM(wprestligne).wactiviteCCAM), videsichrz(facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w)), wmessige) Then
                                        'SI ce code n'est pas compatible avec l'acte , forcage
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                        Call AjouterForcage("", wprestligne, wcontrole, "Le code modificateur " & videsichrz(facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w)) & " n'est pas compatible avec l'acte " & facfse.wprestCCAM(wprestligne).wacteCCAM)
                                    End If
                                End If

                            Next
                        Case 13
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            ' benec is tested inside the slot loop, so with no beneficiary ok
                            ' stays True. The forcing carries the raw modAMO(w), not the value
                            ' returned by videsichrz.
                            For w = 1 To 4
                                'acte validé par le moteur , le modificateur est global et saisi
                                If benec > 0 _
                                    And Trim(videsichrz(facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w))) <> "" Then
                                    ' The birth key is the first 8 characters of the card's birth
                                    ' date followed by "0000". For example, "20190315..." becomes
                                    ' "201903150000". Control 21 passes the same key to RC13.
                                    If Not RC4(date_prestation, facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w), Left(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 8) & "0000") Then
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                        Call AjouterForcage(facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w), wprestligne, wcontrole)
                                    End If
                                End If

                            Next


                        ' Control 14 converts the card's specialty to an integer and formats it
                        ' with two digits, so "1" and "01" both become "01". It adds a forcing
                        ' with the acte code on failure.
                        Case 14
                            'vérification du type de prestation / jour de validité
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = RC5(date_prestation, Convert.ToInt32(situcps(situec).Fields(CPS_CODE_SPECIALITE)).ToString("00"), facfse.wprestCCAM(wprestligne).wacteCCAM, facfse.wprestCCAM(wprestligne).wactiviteCCAM)

                            If Not facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok Then
                                Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, wcontrole)
                            End If


                        ' Control 15 scans the wmaxlign entries of facfse.wprest, reaching each
                        ' prestation through wnoprestfac. Every ID or IK entry that RC6 rejects
                        ' adds its own forcing, so two ID entries with an incompatible acte give
                        ' two identical messages.
                        Case 15

                            '(C)CAM - Prestations PEC ok pour...
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True

                            'Verifie la présence d'une prestation qui ne serait pas compatible avec cet acte ID
                            For w = 1 To wmaxlign
                                If facfse.prest(facfse.wprest(w).wnoprestfac).presta_Renamed = "ID" Then
                                    If Not RC6(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM, "ID") Then
                                        'si la prestaion d'indemnité de déplacement est incompatible ID avec cet acte CCAM
                                        Call AjouterForcage("", wprestligne, wcontrole, "Acte " & facfse.wprestCCAM(wprestligne).wacteCCAM & " incompatible avec prestation ID")
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                    End If
                                End If

                                'Cas des actes détectés FSE+IK'
                                If facfse.prest(facfse.wprest(w).wnoprestfac).presta_Renamed = "IK" Then
                                    If Not RC6(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM, "IK") Then
                                        Call AjouterForcage("", wprestligne, wcontrole, "Acte " & facfse.wprestCCAM(wprestligne).wacteCCAM & " incompatible avec prestation IK")
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                    End If
                                End If

                            Next
                        ' Control 16 applies only when RC7 returns True. A wep of "" or a single
                        ' space then fails. When RC7 is False, ok keeps the True from the reset.
                        Case 16
                            'Valorisation de l'Equivalent patient si celui est différent de 1 fois le patient'
                            'Si acte d'anesthésie ou AMC'
                            If RC7(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM) Then
                                'et si aucun equivalent patient n'a été valorisé avant l'envoi line7
                                If facfse.wprestCCAM(wprestligne).wep = "" Or facfse.wprestCCAM(wprestligne).wep = " " Then
                                    'alors forcage
                                    facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                    Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, wcontrole)
                                Else
                                    facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                                End If
                            End If
                        ' CodeNatureAssurance() is called once for the test and again to build the
                        ' message.
                        Case 17
                            '(C)CAM - Code nature d'assurance pour tarif envoyé de kine et pour acte médical
                            If Not RC8(date_prestation, CodeNatureAssurance(), facfse.wprestCCAM(wprestligne).wacteCCAM) Then 'Acte non autorisé pour la nature d'assurance
                                Call AjouterForcage("", wprestligne, wcontrole, "L'acte CCAM " & facfse.wprestCCAM(wprestligne).wacteCCAM & " n'est pas compatible avec la nature d'assurance " & CodeNatureAssurance())
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                            Else
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            End If

                        Case 18
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            ' RC9 runs only when GetPrivateProfileInt reads 0 for key
                            ' agrementradio in section FORCAGE_DEBUG of the file named by tcecini.
                            ' A missing key also yields the default 0. Any non-zero value bypasses
                            ' the check and leaves ok True.
                            If GetPrivateProfileint("FORCAGE_DEBUG", "agrementradio", 0, tcecini) = 0 Then
                                If Not RC9(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM, facfse.wprestCCAM(wprestligne).wactiviteCCAM, situcps(situec).Fields(CPS_AGREMENT1)) Then 'l'Acte ne peut être accompagné d'un code d'agrément ou code radio
                                    facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                    Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, wcontrole)
                                End If
                            End If
                        Case 19
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True

                            For w = 1 To 4
                                ' Only slots holding "F" (or "f", under Option Compare Text)
                                ' trigger the holiday check. The specialty goes through Val, and
                                ' date_prestation itself is the value given to AjouterForcage. If
                                ' "F" sits in two slots, the check and its forcing happen twice.
                                If facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w) = "F" Then

                                    'si date férié, controle impliqué
                                    If Not controleokferie("", date_prestation, Val(situcps(situec).Fields(CPS_CODE_SPECIALITE))) Then

                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                        Call AjouterForcage(date_prestation, wprestligne, wcontrole)
                                    End If

                                End If
                            Next
                        Case 20
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            ' Starting y at w and skipping w = y gives the six unordered pairs
                            ' (1,2), (1,3), (1,4), (2,3), (2,4) and (3,4). A pair with a blank
                            ' slot jumps to mod_suivant. Identical codes are not passed to RC12.
                            ' Each rejected pair adds one message naming both modifiers.
                            For w = 1 To 4
                                For y = w To 4
                                    If w <> y Then
                                        If Trim(facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w)) = "" Then
                                            GoTo mod_suivant
                                        End If
                                        If Trim(facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(y)) = "" Then
                                            GoTo mod_suivant
                                        End If

                                        'les codes ne doivent pas etre identiques'
                                        If facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w) <> facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(y) Then
                                            If Not RC12(date_prestation, facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w), facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(y)) Then
                                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                                Call AjouterForcage("", wprestligne, wcontrole, "Le modificateur " & facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(w) & " est incompatible avec le modificateur " & facfse.wprestCCAM(wprestligne).wmodCCAM.modAMO(y))
                                            End If
                                        End If
mod_suivant:

                                    End If

                                Next
                            Next


                        ' Control 21 needs a selected beneficiary. It passes the 12-character
                        ' birth key, acte, activity and phase to RC13, and adds a forcing with the
                        ' acte code when RC13 returns False.
                        Case 21
                            'Controles de la réinsertion professionnelle'
                            If benec > 0 Then
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = _
                                RC13(date_prestation, Left(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 8) & "0000", facfse.wprestCCAM(wprestligne).wacteCCAM, facfse.wprestCCAM(wprestligne).wactiviteCCAM, facfse.wprestCCAM(wprestligne).wphasetraitementCCAM)

                                'Si le controle est KO
                                If Not facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok Then
                                    Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, wcontrole)
                                End If
                            End If
                        Case 22
                            ' ok is RC14's result for this line index, and this case adds no
                            ' forcing even when the result is False.
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = RC14(date_prestation, wprestligne)

                        Case 23
                        Case 24
                        Case 25
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            'Verification modificateur incompatible : lorsque deux actes sont facturés au meme assuré, la combinaison doit etre controlee'
                            For w = wprestligne To wprestligne
                                ' Control 25 compares this line's modifiers with those of every
                                ' other CCAM line x, including lines whose acte is empty. The
                                ' outer For w runs exactly once, with w = wprestligne.
                                For x = 1 To wmaxLignCCAM
                                    If w <> x Then
                                        For y = 1 To 4
                                            For z = 1 To 4
                                                If Trim(facfse.wprestCCAM(w).wmodCCAM.modAMO(y)) = "" Then
                                                    GoTo modprochain
                                                End If
                                                If Trim(facfse.wprestCCAM(x).wmodCCAM.modAMO(z)) = "" Then
                                                    GoTo modprochain
                                                End If

                                                'les codes ne doivent pas etre identiques'
                                                If facfse.wprestCCAM(w).wmodCCAM.modAMO(y) = facfse.wprestCCAM(x).wmodCCAM.modAMO(z) Then
                                                    If Not RC18(date_prestation, facfse.wprestCCAM(w).wmodCCAM.modAMO(y)) Then
                                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                                        Call AjouterForcage(facfse.wprestCCAM(w).wmodCCAM.modAMO(y), wprestligne, wcontrole)
                                                    End If
                                                End If
modprochain:
                                            Next
                                        Next
                                    End If
                                Next
                            Next
                        Case 26
                            ' Control 26 stores CC3's result for the acte code and adds a forcing
                            ' with that code when it is False.
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = CC3(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM)
                            If Not facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok Then
                                Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, wcontrole)
                            End If
                        Case 27
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True

                            ' CC5 supplies the minimum tooth count in wNbrmini. When CC5 is True,
                            ' slots 1 to wNbrmini must each hold a non-zero number. For example,
                            ' wNbrmini = 2 with wdetaildent "11 " fails at slot 2, because Mid
                            ' returns "". A count of 0 runs no iterations.
                            If CC5(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM, facfse.wprestCCAM(wprestligne).wactiviteCCAM, facfse.wprestCCAM(wprestligne).wphasetraitementCCAM, wNbrmini) Then
                                For i = 1 To wNbrmini
                                    ' wdetaildent holds one tooth per 3-character slot, with the
                                    ' tooth number in the first 2 characters. Slot i starts at (i
                                    ' - 1) * 3 + 1; for example, slot 3 starts at position 7. A
                                    ' "00" number counts as a missing tooth. When the text is too
                                    ' short, Mid returns an empty string, which Val reads as 0.
                                    If Val(Mid(facfse.wprestCCAM(wprestligne).wdetaildent, (i - 1) * 3 + 1, 2)) = 0 Then
                                        ' le nombre minimum de dent à indiquer n'est pas respecté
                                        Call AjouterForcage("", wprestligne, wcontrole, "Le nombre minimum de dents à indiquer pour l'acte " & facfse.wprestCCAM(wprestligne).wacteCCAM & " est " & CStr(wNbrmini))
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                        ' Leaving at the first missing tooth means one message per
                                        ' line, however many slots are empty.
                                        GoTo i_suivant
                                    End If
                                Next
                            Else
                                ' When CC5 returns False, any non-blank wdetaildent fails the
                                ' control.
                                If Len(Trim(facfse.wprestCCAM(wprestligne).wdetaildent)) <> 0 Then  ' si un code dent a été renseigné
                                    'Alors qu'il n'est pas indiqué dans le referentiel CC5
                                    Call AjouterForcage("", wprestligne, wcontrole, "L'acte " & facfse.wprestCCAM(wprestligne).wacteCCAM & " n'est pas un acte dentaire, vous ne devez pas indiquer de numéro de dent")
                                    facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                End If
                            End If
i_suivant:

                        Case 28

                        Case 29
                            ' CC7 fills regroupcodermt and wdatetaux. ok is decided by the trimmed
                            ' comparison below.
                            controle_ok = CC7(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM, facfse.wprestCCAM(wprestligne).wactiviteCCAM, regroupcodermt, wdatetaux)

                            ' Both sides are trimmed and compared without case, so a referential
                            ' "A " equals an entry of "a".
                            If Trim(regroupcodermt) <> Trim(facfse.wprestCCAM(wprestligne).wregroupementCCAM) Then

                                Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, wcontrole, "Le code regroupement indiqué pour l'acte " & facfse.wprestCCAM(wprestligne).wacteCCAM & " ne correspond pas à celui indiqué dans le référentiel")
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False

                            Else
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            End If

                        Case 30
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            ' CC11's code chooses the rule: with 1 or 2, an RE value of "O" or "N"
                            ' fails; with 3, a value that is exactly one space fails. Any other
                            ' return leaves ok True.
                            Select Case CC11(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM)
                                Case 1 'l'acte CCAM est remboursable'
                                    If facfse.wprestCCAM(wprestligne).wremboursementexceptionnelCCAM = "O" Or facfse.wprestCCAM(wprestligne).wremboursementexceptionnelCCAM = "N" Then
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                        Call AjouterForcage("", wprestligne, wcontrole, "L'acte " & facfse.wprestCCAM(wprestligne).wacteCCAM & " est remboursable, vous ne devez rien indiquer dans la colonne Remboursement Exceptionnel (RE)")
                                    End If
                                Case 2 'non remboursable
                                    If facfse.wprestCCAM(wprestligne).wremboursementexceptionnelCCAM = "O" Or facfse.wprestCCAM(wprestligne).wremboursementexceptionnelCCAM = "N" Then
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                        Call AjouterForcage("", wprestligne, wcontrole, "L'acte " & facfse.wprestCCAM(wprestligne).wacteCCAM & " n'est pas remboursable, vous ne devez rien indiquer dans la colonne Remboursement Exceptionnel (RE)")
                                    End If
                                Case 3
                                    If facfse.wprestCCAM(wprestligne).wremboursementexceptionnelCCAM = " " Then
                                        'doit etre obligatoirement renseigné par o ou n
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                        Call AjouterForcage("", wprestligne, wcontrole, "L'acte CCAM " & facfse.wprestCCAM(wprestligne).wacteCCAM & " est remboursable selon circonstances, indiquez O ou N dans la colonne Remboursement Exceptionnel (RE)")
                                    End If
                            End Select
                        Case 31

                        Case 32
                            wNbrmini = CCAMmod.CCAM_NbreModificateursAMC(date_prestation)
                            ' wNbrmini is overwritten here with the count from
                            ' CCAM_NbreModificateursAMC, replacing whatever control 27 left. CC13
                            ' receives the line's whole wmodCCAM structure, and a failure adds a
                            ' forcing with neither value nor message.
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = CC13(date_prestation, facfse.wprestCCAM(wprestligne).wmodCCAM, wNbrmini)

                            If Not facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok Then
                                Call AjouterForcage("", wprestligne, wcontrole)
                            End If
                        Case 33

                            'Si acte effectué en cabinet
                            If auCabinet Then

                                ' At the practice (auCabinet True), ok is CC14's result, which
                                ' also receives the SC column value. A failure adds a message
                                ' asking for C in that column.
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = CC14(date_prestation, facfse.wprestCCAM(wprestligne).wacteCCAM, facfse.wprestCCAM(wprestligne).wactiviteCCAM, facfse.wprestCCAM(wprestligne).wphasetraitementCCAM, facfse.wprestCCAM(wprestligne).wsupplementchargeCCAM)
                                If Not facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok Then 'suppl. charge pas inclus dans le tarf AMO
                                    Call AjouterForcage("", wprestligne, wcontrole, "Acte " & facfse.wprestCCAM(wprestligne).wacteCCAM & " avec supplément de charge en cabinet. Vous devez indiquer C dans la colonne Supplément de Charges en Cabinet (SC)")
                                End If
                            Else
                                ' Outside the practice, any non-blank SC value adds a forcing with
                                ' the acte code.
                                If Trim(facfse.wprestCCAM(wprestligne).wsupplementchargeCCAM) <> "" Then 'Donnees forcées
                                    Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, wcontrole, "Le supplément de charge en cabinet ne peut être indiqué que si l'acte est effectué en cabinet.")
                                End If

                            End If


                        Case 34

                        Case 35

                        Case 36

                        Case 37

                        Case 38
                            ' Control 38 passes the raw wdetaildent to CCAM_DentOK and adds a bare
                            ' forcing when it returns False.
                            facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = CCAMmod.CCAM_DentOK(facfse.wprestCCAM(wprestligne).wdetaildent)
                            If Not facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok Then
                                Call AjouterForcage("", wprestligne, wcontrole)
                            End If

                        ' Controls 39 and 40 apply the same test, so an empty trimmed
                        ' wregroupementCCAM gives one forcing under each number.
                        Case 39
                            'Si code regroupement absent de la saisie CPS
                            If Len(Trim(facfse.wprestCCAM(wprestligne).wregroupementCCAM)) = 0 Then
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(29).Effectue = True
                                Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, 39)
                            Else
                                'Controle OK
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            End If
                        Case 40
                            'Si code regroupement absent de la saisie CPS
                            If Len(Trim(facfse.wprestCCAM(wprestligne).wregroupementCCAM)) = 0 Then
                                'Controle KO
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, 40)
                            Else
                                'Controle OK
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            End If

                        Case 41
                            ' A blank wep passes without looking at wdatep. Otherwise wdatep must
                            ' satisfy IsDate, so a value such as "abc" fails.
                            If Trim(facfse.wprestCCAM(wprestligne).wep) = "" Then
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                            Else
                                If Not IsDate(facfse.wprestCCAM(wprestligne).wdatep) Then
                                    facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                    Call AjouterForcage(facfse.wprestCCAM(wprestligne).wacteCCAM, wprestligne, 41)
                                Else
                                    facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True
                                End If
                            End If
                    End Select
                End If
            Next


        Next

        ' Second pass. It starts only after the first pass has finished for every line, so the
        ' Effectue flags set by first-pass failures are already in place.
        For wprestligne = 1 To wmaxLignCCAM

            'Controles Hors acte

            'Boucle sur type de controles
            For wcontrole = 0 To 41

                ' Only controls 0 to 41 without NiveauActe that are still not Effectue run here.
                ' Lines with an empty acte are skipped, as in the first pass.
                If facfse.wprestCCAM(wprestligne).wacteCCAM <> "" And Not facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).NiveauActe And facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).Effectue = False Then
                    facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).Effectue = True
                    Select Case wcontrole
                        Case 6
                            If wprestligne = 1 Then
                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = CC1(date_prestation, date_prestation)
                            Else

                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = facfse.wprestCCAM(1).tControles_Renamed(wcontrole).ok

                            End If

                        Case 24


                        Case Else
                            Select Case wcontrole
                                Case 35
                                    '(C)CAM - CMU, AME - nouveau-né
                                    facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = True

                                    'Verification nouveau-né
                                    If wprestligne = 1 Then
                                        ' The first 8 characters of the birth date are compared as
                                        ' a string with date_prestation formatted yyyyMMdd.
                                        ' Equal-length digit strings order like the dates they
                                        ' encode, so "20240510" > "20240501" fails the control and
                                        ' adds a forcing with an empty value and message.
                                        If benec > 0 Then

                                            'Vérification date naissance
                                            If Left(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 8) > date_prestation.ToString("yyyyMMdd") Then 'Vérif ancienne date naissance ET date naissance actuelle
                                                facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = False
                                                Call AjouterForcage("", wprestligne, wcontrole, "")
                                            End If

                                        End If

                                    End If
                                Case 36
                                    '(C)CAM - Incompatibilité multiple'

                                    If wprestligne = 1 Then
                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = RC15RC17(date_prestation, date_prestation)
                                    Else

                                        facfse.wprestCCAM(wprestligne).tControles_Renamed(wcontrole).ok = facfse.wprestCCAM(1).tControles_Renamed(wcontrole).ok

                                    End If
                                Case 37

                            End Select
                    End Select
                End If
            Next
        Next


        ' This is the only assignment to the return value, so the function returns 1 whenever it
        ' completes, and callers read the outcome from tControles_Renamed and the forcings.
        controle_detailCCAM = 1

    End Function

End Module
End Namespace
