' Event handlers and helpers for the CCAM billing screens. They all read or update the shared
' prestation array StrFSE.facfse.prest, which is indexed from 1. Overrides made by hand are
' recorded in the parallel Forcage array, and the screen is then refreshed with maj_ecran_nomen or
' maj_montants_ecran. Module globals tie the handlers together: protect, b_flag, n_data,
' index_prestation and flg_forcage gate input or carry the current selection, and detail_acte
' holds the details of the act being edited. Option Compare Text makes string tests such as
' f1.Name = "frmfse" ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports StrFSE = ZenveLio.Strfse
Imports interface_entree_CCAM = ZenveLio.interface_entree_CCAM
Imports interface_entree_cps = ZenveLio.interface_entree_cps
Imports Interface_entree_librairie = ZenveLio.Interface_entree_librairie

Partial Module basnomen_frm

    '--------------------------------------------------------------------------
    Sub frmcexo_tmCCAM_Click(ByRef f1 As Object) 'Objet courant = cexo_tm

        'MODULE      : FSV    (action fsv)

        Dim i As Short, Code As String

        'Tant que le message d'input n'est pas ferme
        If b_flag = False Then
            'Si le choix de l'exo tm ne provient pas de la combo box
            If f1.cexo_tmCCAM.SelectedIndex > -1 Then
                'Recuperer le code
                Code = CStr(Microsoft.VisualBasic.Compatibility.VB6.GetItemData(f1.cexo_tmCCAM, f1.cexo_tmCCAM.SelectedIndex))
                'Si on vient juste de passer en lot provenant de la fse
                If f1.Name = "frmfse" Then
                    ' The Boolean from confirm_forcage picks the branch. If it is True, every
                    ' non-CCAM line gets the selected code and flg_forcage is set. If it is False,
                    ' the same lines are reset to 0 and their override is emptied.
                    If confirm_forcage(2, "code justificatif d'exonération pour tous les actes") Then
                        'Mettre le code justificatif d'exo pour tous les actes
                        Dim nbreLigne As Short = Interface_entree_librairie.getNbPrestationsLigne(0)
                        ' The loop runs from 1 to the count returned by getNbPrestationsLigne(0)
                        ' and skips CCAM lines. CShort raises an overflow if the combo's item data
                        ' is outside the Short range.
                        For i = 1 To nbreLigne
                            If StrFSE.facfse.prest(i).prestaCCAM = False Then
                                StrFSE.facfse.prest(i).codjustif = CShort(Code)
                                ' The override is kept as text at the same index as the prestation
                                ' line, so Forcage(i) always describes prest(i).
                                Forcage(i).force_Code_Exo_TM = Code
                            End If
                        Next i
                        'Memoriser le forcage du code
                        flg_forcage = True
                    Else
                        'sinon on met les zeros
                        Dim nbreLigne As Short = Interface_entree_librairie.getNbPrestationsLigne(0)
                        ' This reset branch touches the same lines as the apply branch, so a
                        ' refusal wipes any code set on non-CCAM lines earlier.
                        For i = 1 To nbreLigne
                            If StrFSE.facfse.prest(i).prestaCCAM = False Then
                                StrFSE.facfse.prest(i).codjustif = 0
                                Forcage(i).force_Code_Exo_TM = ""
                            End If
                        Next i
                    End If
                End If
                ' The refresh runs for any valid selection, even on forms other than frmfse where
                ' nothing was changed.
                maj_ecran_nomen(f1)
            End If
        End If
        '----------------------------------------------------------------------------
    End Sub

    Sub frmcexo_tmCCAM_DblClick(ByRef f1 As Form)

        'MODULE      : FSV
        Dim idx_prest As Short

        For idx_prest = 1 To 99
            If StrFSE.facfse.prest(idx_prest).prestaCCAM Then
                StrFSE.facfse.prest(idx_prest).codjustifCCAM = "" 'Metre a zero le code justificatif d'exo tm
                Forcage(idx_prest).force_Code_Exo_TM = "" 'Mettre le forcage a vide
                If ctrl_dernier_acte(idx_prest) Then Exit For
            End If
        Next
        maj_ecran_nomen(f1)
        '----------------------------------------------------------------------------
    End Sub



    '--------------------------------------------------------------------------
    'Mise a jour du flag exo_fact dans StrFSE.facfse.prest() quand double-clic dans case exo
    '--------------------------------------------------------------------------
    Sub frmFrExo_DblClick(ByRef f1 As Form)

        'MODULE      : FSV    (action fsv)

        maj_bouton_nomen(f1)
    End Sub


    '--------------------------------------------------------------------------
    'Changement de libelle en fonction de l'indice
    '--------------------------------------------------------------------------
    Sub frmidf_MouseUp(ByRef f1 As Object, ByRef Index As Short)

        'MODULE      : FSV     (action fsv)

        'Si pas de saisie protegee en cours
        If Not protect Then

            'Changement de libelle en fonction de l'index
            Maj_cid(f1)

            'Provenance de la FSV
            If f1.Name = "frmNomenCCAM" Then
                'Si la combo est visible et active
                If f1.cnom.Visible Then
                    'si le choix de l'index ne provient pas de la combo box
                    If f1.cnom.ListIndex > -1 Then
                        'n_data = numero du data a prendre dans la structure faite pour la fsv
                        n_data = f1.cnom.ItemData(f1.cnom.ListIndex)
                    End If
                End If
            End If

            ' Mise a jour de l'ecran
            maj_ecran_nomen(f1)

        End If
    End Sub


    '--------------------------------------------------------------------------
    Sub frmGridCCAM_Click(ByRef f1 As Object)
        'MODULE  : FSE & FSV 
        If Not protect Then
            ' The selected grid row number is used as the prestation index and handed to
            ' affiche_libelle for the information label.
            index_prestation = f1.GridCCAM.RowSel
            affiche_libelle(f1, f1.LInfos, index_prestation)
        End If
        '----------------------------------------------------------------------------
    End Sub


    '--------------------------------------------------------------------------
    Sub maj_grid_CCAM(ByRef f1 As Object)
        'MODULE  : FSE & FSV 
        Dim bTransp_CCAM As Boolean
        ' idx_grid counts the rows actually written, starting at 1. Lines whose num_prestation is
        ' 0 take no row, so grid rows and prestation indexes drift apart after a gap.
        Dim idx_nomen As Short, idx_grid As Short
        idx_grid = 1
        bTransp_CCAM = False
        For idx_nomen = 1 To 99
            If StrFSE.facfse.prest(idx_nomen).num_prestation > 0 Then
                ' Rows only grows here, while text is written from row 1. The grid must therefore
                ' hold just its first row on entry for the two to stay aligned.
                f1.GridCCAM.Rows = f1.GridCCAM.Rows + 1
                If StrFSE.facfse.prest(idx_nomen).prestaCCAM Then
                    f1.GridCCAM.set_TextMatrix(idx_grid, 0, StrFSE.facfse.prest(idx_nomen).presta_Renamed)
                    ' Amounts are scaled to hundredths before PrixCadreDroite formats them at
                    ' width 6. For example, 23.5 becomes 2350.
                    f1.GridCCAM.set_TextMatrix(idx_grid, 1, PrixCadreDroite(StrFSE.facfse.prest(idx_nomen).montantpaye * 100, 6))
                    f1.GridCCAM.set_TextMatrix(idx_grid, 2, StrFSE.facfse.prest(idx_nomen).tauxremb & "%")
                    f1.GridCCAM.set_TextMatrix(idx_grid, 3, PrixCadreDroite(StrFSE.facfse.prest(idx_nomen).baseremb * 100, 6))
                    f1.GridCCAM.set_TextMatrix(idx_grid, 5, PrixCadreDroite(StrFSE.facfse.prest(idx_nomen).prixunitaire * 100, 6))
                    f1.GridCCAM.set_TextMatrix(idx_grid, 4, PrixCadreDroite(StrFSE.facfse.prest(idx_nomen).rembcomp * 100, 6))
                    ' affiche_details receives a zero-based act index (idx_nomen - 1) together
                    ' with the grid row it fills.
                    affiche_details(f1, CShort(idx_nomen - 1), idx_grid)
                Else
                    ' A non-CCAM line marks the grid as mixed, sets column 21 to "1" and fills
                    ' only the code, paid amount and unit price columns, using width 11.
                    bTransp_CCAM = True
                    f1.GridCCAM.set_TextMatrix(idx_grid, 21, "1")
                    f1.GridCCAM.set_TextMatrix(idx_grid, 0, StrFSE.facfse.prest(idx_nomen).presta_Renamed)
                    f1.GridCCAM.set_TextMatrix(idx_grid, 1, PrixCadreDroite(StrFSE.facfse.prest(idx_nomen).montantpaye * 100, 11))
                    f1.GridCCAM.set_TextMatrix(idx_grid, 5, PrixCadreDroite(StrFSE.facfse.prest(idx_nomen).prixunitaire * 100, 11))
                End If
                idx_grid = idx_grid + 1
            End If
            If idx_nomen > nb_presta(4) Then
                Exit For
            End If
        Next idx_nomen
        ' The label names NGAP as well only when at least one non-CCAM line was placed in the
        ' grid.
        If bTransp_CCAM Then
            f1.lab_grid.text = "Actes CCAM + NGAP"
        Else
            f1.lab_grid.text = "Actes CCAM"
        End If
        ' Screen totals are refreshed after the grid has been filled.
        Call maj_montants_ecran(f1)
        '----------------------------------------------------------------------------
    End Sub


    '---------------------------------------------------------------------
    ' Initialisation de la structure avec les details de l'acte
    '---------------------------------------------------------------------
    Sub Init_Details_structure(Optional ByRef iNumActe As Short = 0, Optional ByRef AllAttributs As Boolean = False)

        Dim j As Short

        ' Resets detail_acte so that no field from a previous act survives. The act code is then
        ' always read from prest(iNumActe); with the default value 0 it is read from prest(0).
        detail_acte.Initialize()

        detail_acte.acte = StrFSE.facfse.prest(iNumActe).presta_Renamed

        With detail_acte
            If AllAttributs = False Then
                .num_acte = iNumActe
                .activite = "1"
                sCodeAssociation = StrFSE.facfse.prest(1).associationCCAM
                .ext_docu = ""
                .num_dent = False
                .phase = "0"
                For j = 1 To 4
                    .modif(j) = " "
                Next
                .remboursement_exeptionnel = " "
                .supplement_charge = ""
                .supplement_charge_val = ""
                .association = StrFSE.facfse.prest(1).associationCCAM
                .regroupement = ""
                .SeuilTm = SeuilTm
                .formuleAMC = ""
                .code_justif = StrFSE.facfse.prest(1).codjustifCCAM
            Else
                .num_acte = iNumActe
                ' Full mode copies the act's amounts in hundredths along with its CCAM attributes.
                .montant = StrFSE.facfse.prest(iNumActe).montantpaye * 100
                .taux = CStr((StrFSE.facfse.prest(iNumActe).tauxremb))
                .base_rbmt = StrFSE.facfse.prest(iNumActe).baseremb * 100
                .AMC = StrFSE.facfse.prest(iNumActe).rembcomp * 100
                .prix = StrFSE.facfse.prest(iNumActe).prixunitaire * 100
                .exo_fact = StrFSE.facfse.prest(iNumActe).topexofacture
                .activite = StrFSE.facfse.prest(iNumActe).activiteCCAM
                .association = StrFSE.facfse.prest(iNumActe).associationCCAM
                .ext_docu = StrFSE.facfse.prest(iNumActe).extensionCCAM
                .code_justif = StrFSE.facfse.prest(iNumActe).codjustifCCAM
                ' num_dent only records whether a tooth detail is present, not its value.
                If Trim$(StrFSE.facfse.prest(iNumActe).detaildent) <> "" Then .num_dent = True Else .num_dent = False
                .phase = StrFSE.facfse.prest(iNumActe).phasetraitementCCAM

                ' Empty modifiers are replaced by a single space in the prestation record itself
                ' before being copied, so this routine changes StrFSE.facfse.prest.
                For j = 1 To 4
                    If StrFSE.facfse.prest(iNumActe).modCCAM.modAMO(j) = "" Then
                        StrFSE.facfse.prest(iNumActe).modCCAM.modAMO(j) = " "
                    End If
                    .modif(j) = StrFSE.facfse.prest(iNumActe).modCCAM.modAMO(j)
                Next j

                ' Str puts a leading space before a non-negative number, and Trim removes it
                ' before the value is passed on.
                interface_entree_CCAM.setDonneesGenerales(Trim(Str(Interface_entree_cps.getCaisseExecutant())), StrFSE.facfse.ident.datfse)
                ' The act line is found through StrFSE.saisiefse(0).prestfac(iNumActe), an
                ' indirect index. The other fields here read prest(iNumActe) directly.
                interface_entree_CCAM.setDonneesActePrestation(StrFSE.facfse.prest(StrFSE.saisiefse(0).prestfac(iNumActe)))

                ' The same blank-to-space rule is applied to the exceptional reimbursement code,
                ' and the stored record is updated.
                If StrFSE.facfse.prest(iNumActe).remboursementexceptionnelCCAM = "" Then
                    StrFSE.facfse.prest(iNumActe).remboursementexceptionnelCCAM = " "
                End If
                .remboursement_exeptionnel = StrFSE.facfse.prest(iNumActe).remboursementexceptionnelCCAM
                .supplement_charge = StrFSE.facfse.prest(iNumActe).supplementchargeCCAM
                ' Both supplement fields receive the same source value.
                .supplement_charge_val = StrFSE.facfse.prest(iNumActe).supplementchargeCCAM
                .regroupement = StrFSE.facfse.prest(iNumActe).regroupementCCAM
                .SeuilTm = SeuilTm
                .num_qualif = getIndexQualificatif(StrFSE.facfse.prest(iNumActe).qualifdep)

                interface_entree_CCAM.setDonneesActe(StrFSE.facfse.prest(iNumActe).presta_Renamed, "0", "0") 'Supprimer definitivement les associees

                ' The getValeurCCAM reads below come after this setup of general, line, act,
                ' association and first-modifier data. Moving them earlier would query the
                ' interface before the act is defined.
                interface_entree_CCAM.setTypeAssociations(StrFSE.facfse.prest(iNumActe).associationCCAM) 'Defini le type d'association (simultane/successive)
                interface_entree_CCAM.setTypeModificateurs(StrFSE.facfse.prest(iNumActe).modCCAM.modAMO(1))

                .prix_dom = interface_entree_CCAM.getValeurCCAM("CCAM-47a")
                .regle_tarif = interface_entree_CCAM.getValeurCCAM("TB02-1")

                .forfait_modif = interface_entree_CCAM.getValeurCCAM("TB11-1")
                .taux_modif = interface_entree_CCAM.getValeurCCAM("TB11-2")

                .forfait_BR = interface_entree_CCAM.getValeurCCAM("TB12-1")
                .taux_BR = interface_entree_CCAM.getValeurCCAM("TB12-2")

                ' The AMO amount is scaled to hundredths and converted back to text with Str. For
                ' example, 12.34 becomes " 1234", with a leading space.
                .montant_amo = Str(Val(StrFSE.facfse.prest(iNumActe).rembamo * 100))
                .new_regroupe = ""
            End If
        End With


        '----------------------------------------------------------------------------
    End Sub

End Module
