' Saves what the user edited on the act detail screen for one prestation of the current FSE. The
' edits go back into Strfse.facfse.prest and into that prestation's ssv_ecrans.Forcage record.
' Each screen field in detail_acte is paired with its stored counterpart and passed to
' Save_Attribut along with Typeforcage. Amount-related fields (AMO, tariff, paid amount,
' qualifier, AMC) are handled only when AllAttributs is True, while the CCAM descriptive codes are
' always handled. Option Compare Text makes every string <> in this file case-insensitive. The
' routine ends by calling appliquerForcages once all records are updated.
Option Compare Text
Imports System.Windows.Forms.VisualStyles.VisualStyleElement.Button
Imports Microsoft.VisualBasic.PowerPacks
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices
Imports ZenveLio
Imports System.Windows.Forms.AxHost

Partial Module basnomen_frm


    ''' <summary>
    ''' iNumPrestation indexes prest and Forcage directly, but ajouteForcageAMC receives
    ''' iNumPrestation - 1. Typeforcage = 2 enables the AMO forcing check and the association block
    ''' further down.
    ''' </summary>
    Public Sub Sauve_details_Presta(ByRef iNumPrestation As Short, Optional ByRef AllAttributs As Boolean = False, Optional ByRef Typeforcage As Short = 0)
        Dim Dec_TM As Boolean
        Dim ctrl_exo As Boolean
        Dim t As Short
        ' Stays empty and is passed to Save_Attribut at the threshold step both as the forcing
        ' slot and as the stored value.
        Dim seuil_Tm_prestataire As String = ""
        Dec_TM = False
        If Typeforcage = 2 Then
            ' Screen amounts are in cents and stored amounts in euros, so rembamo is scaled and
            ' rounded by CInt. For example, rembamo 16.5 gives 1650, so a screen value of "1650"
            ' counts as unchanged.
            If Val(detail_acte.montant_amo) <> CInt(Strfse.facfse.prest(iNumPrestation).rembamo * 100) Then
                If Val(detail_acte.montant_amo) > 0 Then
                    If MsgBox("Confirmez-vous le forçage du montant AMO ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = vbYes Then
                        ' On confirmation only the forcing value is recorded; rembamo itself stays
                        ' as it was.
                        ssv_ecrans.Forcage(iNumPrestation).force_remboursement_amo = Val(detail_acte.montant_amo)
                    End If
                Else
                    ' Zero or a non-numeric entry (Val gives 0) clears both the stored AMO and its
                    ' forcing, without asking.
                    Strfse.facfse.prest(iNumPrestation).rembamo = 0
                    ssv_ecrans.Forcage(iNumPrestation).force_remboursement_amo = 0
                End If
            End If
        End If
        If AllAttributs Then
            ' Each call passes the label, the forcing type, the screen value, the stored value,
            ' the forcing slot and the stored slot. Longer calls add a key string, the prestation
            ' number, a reference slot, the act code, activity, phase and a flag.
            Save_Attribut(sLibForcageActe, Typeforcage, detail_acte.acte, Strfse.facfse.prest(iNumPrestation).presta_Renamed, ssv_ecrans.Forcage(iNumPrestation).force_code_acte, Strfse.facfse.prest(iNumPrestation).presta_Renamed) 'code acte
            Save_Attribut(sLibForcageTaux, Typeforcage, detail_acte.taux, Strfse.facfse.prest(iNumPrestation).tauxremb, ssv_ecrans.Forcage(iNumPrestation).force_Taux_rbmt, Strfse.facfse.prest(iNumPrestation).tauxremb) 'taux applicable
            ' The base is compared in cents, so the stored euros are multiplied by 100.
            Save_Attribut(sLibForcageBR, Typeforcage, detail_acte.base_rbmt, Strfse.facfse.prest(iNumPrestation).baseremb * 100, ssv_ecrans.Forcage(iNumPrestation).force_BR(3), Strfse.facfse.prest(iNumPrestation).baseremb, "", 0, False, "", "", "", True) 'base de remboursement AMO
            Save_Attribut(sLibForcagePrix, Typeforcage, detail_acte.prix, Strfse.facfse.prest(iNumPrestation).prixunitaire * 100, ssv_ecrans.Forcage(iNumPrestation).force_PU, Strfse.facfse.prest(iNumPrestation).prixunitaire, "pu", iNumPrestation, ssv_ecrans.Forcage(iNumPrestation).force_PU_ref, Strfse.facfse.prest(iNumPrestation).presta_Renamed, Strfse.facfse.prest(iNumPrestation).activiteCCAM, Strfse.facfse.prest(iNumPrestation).phasetraitementCCAM, True) 'prix unitaire
            Save_Attribut(sLibForcageRegroupe, Typeforcage, detail_acte.regroupement, Strfse.facfse.prest(iNumPrestation).regroupementCCAM, ssv_ecrans.Forcage(iNumPrestation).force_regroupement, Strfse.facfse.prest(iNumPrestation).regroupementCCAM, "regroupe", iNumPrestation, ssv_ecrans.Forcage(iNumPrestation).force_regroupement_ref, Strfse.facfse.prest(iNumPrestation).presta_Renamed, Strfse.facfse.prest(iNumPrestation).activiteCCAM, Strfse.facfse.prest(iNumPrestation).phasetraitementCCAM) 'code regroupement 
            ' A justification code is validated through ssv_ecrans.ctrl_exo only when it differs
            ' from the stored one, and it is saved only if that check passes.
            ctrl_exo = True
            If detail_acte.code_justif <> Strfse.facfse.prest(iNumPrestation).codjustifCCAM Then
                ctrl_exo = ssv_ecrans.ctrl_exo(iNumPrestation, detail_acte.code_justif)
            End If
            If ctrl_exo Then
                Save_Attribut(sLibForcageJustif, Typeforcage, detail_acte.code_justif, Strfse.facfse.prest(iNumPrestation).codjustifCCAM, ssv_ecrans.Forcage(iNumPrestation).force_Code_Exo_TM, Strfse.facfse.prest(iNumPrestation).codjustifCCAM) 'code justificatif
            End If
            ' SeuilTm and force_seuil_TM_ref are shared module state, not per-prestation fields,
            ' and the key is the practitioner's caisse rather than the act code.
            Save_Attribut(sLibForcageSeuil, Typeforcage, detail_acte.SeuilTm, SeuilTm, seuil_Tm_prestataire, seuil_Tm_prestataire, "etm", iNumPrestation, force_seuil_TM_ref, BasCommun.Medecin.caisse_PS, Strfse.facfse.prest(iNumPrestation).activiteCCAM, Strfse.facfse.prest(iNumPrestation).phasetraitementCCAM, True) 'seuil du ticket modérateur
            ' The stored amount is scaled to cents for the comparison. For example, montantpaye 25
            ' gives 2500, so a screen value of "3000" goes into the positive branch below.
            If Val(detail_acte.montant) <> Val(Strfse.facfse.prest(iNumPrestation).montantpaye * 100) Then
                If Val(detail_acte.montant) > 0 Then
                    Dec_TM = True
                    ' This is a string comparison. When the amount equals the base, no
                    ' confirmation is asked and it is taken as is.
                    If detail_acte.montant <> detail_acte.base_rbmt Then
                        If MsgBox("Confirmez-vous le dépassement d'honoraires ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) <> vbYes Then
                            Dec_TM = False
                        End If
                    End If
                    If Dec_TM Then
                        Strfse.facfse.prest(iNumPrestation).montantpaye = detail_acte.montant / 100
                        ssv_ecrans.Forcage(iNumPrestation).force_montant = detail_acte.montant
                        flg_depassement = True
                    Else
                        ' On refusal, montantpaye and force_montant keep their previous values.
                        flg_depassement = False 'Refus en cas de forcage hors ref.
                    End If
                Else
                    ' A zero amount clears montantpaye but leaves force_montant and
                    ' flg_depassement untouched.
                    Strfse.facfse.prest(iNumPrestation).montantpaye = 0
                End If
            End If
            ' This step runs after the amount step, so qualifier "G" zeroes montantpaye even if a
            ' new amount was just accepted.
            If getValeurQualificatif(Val(detail_acte.num_qualif)) <> Strfse.facfse.prest(iNumPrestation).qualifdep Then
                Strfse.facfse.prest(iNumPrestation).qualifdep = getValeurQualificatif(detail_acte.num_qualif)
                If Strfse.facfse.prest(iNumPrestation).qualifdep = "G" Then Strfse.facfse.prest(iNumPrestation).montantpaye = 0
                ssv_ecrans.Forcage(iNumPrestation).force_qualificatif = Strfse.facfse.prest(iNumPrestation).qualifdep
            End If
            If Val(detail_acte.AMC) <> Val(Strfse.facfse.prest(iNumPrestation).rembcomp * 100) Then
                If Val(detail_acte.AMC) > 0 Then
                    ' When priseEnCharge is set, the AMC amount is applied without asking and
                    ' force_remboursement_amc is not recorded. Only the confirmed manual path
                    ' stores the forcing. Both paths pass the euro amount to ajouteForcageAMC.
                    If ssv_ecrans.parametresComplementaire.parametres.priseEnCharge Then
                        Strfse.facfse.prest(iNumPrestation).rembcomp = detail_acte.AMC / 100
                        ajouteForcageAMC(0, iNumPrestation - 1, detail_acte.AMC / 100)
                    ElseIf MsgBox("Confirmez-vous le forçage du montant AMC ?", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = vbYes Then
                        ssv_ecrans.Forcage(iNumPrestation).force_remboursement_amc = detail_acte.AMC
                        Strfse.facfse.prest(iNumPrestation).rembcomp = detail_acte.AMC / 100
                        ajouteForcageAMC(0, iNumPrestation - 1, detail_acte.AMC / 100)
                    End If
                Else
                    ' A zero AMC clears the stored amount and resets the forcing slot to an empty
                    ' string rather than 0.
                    Strfse.facfse.prest(iNumPrestation).rembcomp = 0
                    ssv_ecrans.Forcage(iNumPrestation).force_remboursement_amc = ""
                End If
            End If

        End If

        ' From here on, fields are saved whatever the value of AllAttributs.
        Save_Attribut(sLibForcageExtDocu, Typeforcage, detail_acte.ext_docu, Strfse.facfse.prest(iNumPrestation).extensionCCAM, ssv_ecrans.Forcage(iNumPrestation).force_ext_docu, Strfse.facfse.prest(iNumPrestation).extensionCCAM) 'code extension documentaire
        Save_Attribut(sLibForcagePhase, Typeforcage, detail_acte.phase, Strfse.facfse.prest(iNumPrestation).phasetraitementCCAM, ssv_ecrans.Forcage(iNumPrestation).force_phase, Strfse.facfse.prest(iNumPrestation).phasetraitementCCAM) 'code phase
        Save_Attribut(sLibForcageActivite, Typeforcage, detail_acte.activite, Strfse.facfse.prest(iNumPrestation).activiteCCAM, ssv_ecrans.Forcage(iNumPrestation).force_activite, Strfse.facfse.prest(iNumPrestation).activiteCCAM) ' code activité

        ' Modifier slots run from 1 to 4. Only the first character of each screen modifier is
        ' compared and saved.
        For t = 1 To 4
            Save_Attribut(sLibForcageModif & t, Typeforcage, Microsoft.VisualBasic.Left(detail_acte.modif(t), 1), Strfse.facfse.prest(iNumPrestation).modCCAM.modAMO(t), ssv_ecrans.Forcage(iNumPrestation).force_modificateur(t), Strfse.facfse.prest(iNumPrestation).modCCAM.modAMO(t)) 'code modificateur
        Next t

        Save_Attribut(sLibForcageRbmtExcept, Typeforcage, detail_acte.remboursement_exeptionnel, Strfse.facfse.prest(iNumPrestation).remboursementexceptionnelCCAM, ssv_ecrans.Forcage(iNumPrestation).force_remboursement, Strfse.facfse.prest(iNumPrestation).remboursementexceptionnelCCAM) 'code remboursement exceptionnel
        Save_Attribut(sLibForcageSupplement, Typeforcage, detail_acte.supplement_charge_val, Strfse.facfse.prest(iNumPrestation).supplementchargeCCAM, ssv_ecrans.Forcage(iNumPrestation).force_supplement_value, Strfse.facfse.prest(iNumPrestation).supplementchargeCCAM, "charge", iNumPrestation, ssv_ecrans.Forcage(iNumPrestation).force_supplement_value_ref, Strfse.facfse.prest(iNumPrestation).presta_Renamed, Strfse.facfse.prest(iNumPrestation).activiteCCAM, Strfse.facfse.prest(iNumPrestation).phasetraitementCCAM, True) 'supplément de charge en cabinet

        ' After the save, a positive stored supplement is replaced by
        ' detail_acte.supplement_charge, a different field from the supplement_charge_val just
        ' passed. A zero or non-numeric value becomes an empty string.
        If Val(Strfse.facfse.prest(iNumPrestation).supplementchargeCCAM) > 0 Then
            Strfse.facfse.prest(iNumPrestation).supplementchargeCCAM = detail_acte.supplement_charge
        Else
            Strfse.facfse.prest(iNumPrestation).supplementchargeCCAM = ""
        End If

        ' ctrl_exo is reused here to decide whether the association may be saved. It is blocked
        ' only when Typeforcage is 2 and the screen association differs from the stored one.
        ctrl_exo = True
        If Typeforcage = 2 Then
            If detail_acte.association <> Strfse.facfse.prest(iNumPrestation).associationCCAM Then
                MsgBox("Pour effectuer cette opération, allez dans l'écran consultation, bouton CCAM !", MsgBoxStyle.Exclamation)
                ctrl_exo = False
            End If
        End If
        ' General data is refreshed only when the current CPS situation has Fields loaded.
        If structures_publiques_cps.situcps(situec).Fields IsNot Nothing Then
            setDonneesGenerales(Interface_entree_cps.getCaisseExecutant(), Strfse.facfse.ident.datfse) '04/02/2012
        End If
        ' These calls set up the act, association and first modifier context that the later
        ' getValeurCCAM lookups use, so they must come before those lookups. They use the stored
        ' association, not the one being saved.
        setDonneesActe(Strfse.facfse.prest(iNumPrestation).presta_Renamed, "0", "0")
        setTypeAssociations(Strfse.facfse.prest(iNumPrestation).associationCCAM)
        setTypeModificateurs(Strfse.facfse.prest(iNumPrestation).modCCAM.modAMO(1))
        ' Trimming before the save stops trailing spaces from counting as a change there, although
        ' the check against the stored association above used the untrimmed value.
        detail_acte.association = Trim(detail_acte.association)
        If ctrl_exo Then
            Save_Attribut(sLibForcageAssociation, Typeforcage, detail_acte.association, Strfse.facfse.prest(iNumPrestation).associationCCAM, ssv_ecrans.Forcage(iNumPrestation).force_association, Strfse.facfse.prest(iNumPrestation).associationCCAM) 'code association
        End If

        ' The four DOM and non-conventioned forcings apply only when "CCAM-1" is "O". Their
        ' reference values come from getValeurCCAM, not from the prestation fields.
        If getValeurCCAM("CCAM-1") = "O" Then
            Save_Attribut(sLibForcagePuDOM, Typeforcage, detail_acte.prix_dom, getValeurCCAM("CCAM-47a"), ssv_ecrans.Forcage(iNumPrestation).force_prix_dom, getValeurCCAM("CCAM-47a"), "puDOM", iNumPrestation, ssv_ecrans.Forcage(iNumPrestation).force_prix_dom_ref, Strfse.facfse.prest(iNumPrestation).presta_Renamed, Strfse.facfse.prest(iNumPrestation).activiteCCAM, Strfse.facfse.prest(iNumPrestation).phasetraitementCCAM, True, BasCommun.Medecin.caisse_PS, Strfse.facfse.prest(iNumPrestation).associationCCAM, detail_acte.prix_dom, Strfse.facfse.prest(iNumPrestation).modCCAM.modAMO(1)) 'majoration DOM du prix unitaire
            Save_Attribut(sLibForcageRegle, Typeforcage, detail_acte.regle_tarif, getValeurCCAM("TB02-1"), ssv_ecrans.Forcage(iNumPrestation).force_regle_tarif, getValeurCCAM("TB02-1"), "regle", iNumPrestation, ssv_ecrans.Forcage(iNumPrestation).force_regle_tarif_ref, Strfse.facfse.prest(iNumPrestation).presta_Renamed, Strfse.facfse.prest(iNumPrestation).activiteCCAM, Strfse.facfse.prest(iNumPrestation).phasetraitementCCAM, False, BasCommun.Medecin.caisse_PS, Strfse.facfse.prest(iNumPrestation).associationCCAM, getValeurCCAM("TB02-1"), Strfse.facfse.prest(iNumPrestation).modCCAM.modAMO(1)) 'coefficient pour une association non prévue
            Save_Attribut(sLibForcageForfaitBR, Typeforcage, detail_acte.forfait_BR, getValeurCCAM("TB12-1"), ssv_ecrans.Forcage(iNumPrestation).force_forfait_BR, getValeurCCAM("TB12-1"), "forfait_PS", iNumPrestation, ssv_ecrans.Forcage(iNumPrestation).force_forfait_BR_ref, Strfse.facfse.prest(iNumPrestation).presta_Renamed, Strfse.facfse.prest(iNumPrestation).activiteCCAM, Strfse.facfse.prest(iNumPrestation).phasetraitementCCAM, True, BasCommun.Medecin.caisse_PS, Strfse.facfse.prest(iNumPrestation).associationCCAM, getValeurCCAM("TB02-1"), Strfse.facfse.prest(iNumPrestation).modCCAM.modAMO(1)) 'à appliquer sur la base de remboursement pour les PS non conventionnés
            Save_Attribut(sLibForcageTauxBR, Typeforcage, detail_acte.taux_BR, getValeurCCAM("TB12-2"), ssv_ecrans.Forcage(iNumPrestation).force_taux_BR, getValeurCCAM("TB12-2"), "taux_reducBR", iNumPrestation, ssv_ecrans.Forcage(iNumPrestation).force_taux_BR_ref, Strfse.facfse.prest(iNumPrestation).presta_Renamed, Strfse.facfse.prest(iNumPrestation).activiteCCAM, Strfse.facfse.prest(iNumPrestation).phasetraitementCCAM, True, BasCommun.Medecin.caisse_PS, Strfse.facfse.prest(iNumPrestation).associationCCAM, detail_acte.taux_BR, Strfse.facfse.prest(iNumPrestation).modCCAM.modAMO(1)) 'de réduction à appliquer sur la base de remboursement pour les PS non conventionnés
        End If

        ' The pending regrouping value is cleared, and appliquerForcages is called last, after
        ' every forcing record for this prestation has been updated.
        detail_acte.new_regroupe = ""
        appliquerForcages()

    End Sub

End Module
