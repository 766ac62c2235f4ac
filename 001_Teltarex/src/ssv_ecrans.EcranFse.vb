' Prepares the FSE screen state. It reloads an unpaid record's consultation and resets its service
' list, then reads a stored composite string to restore the FSE mode and the third-party payment
' flags. It also builds the label for the complementary cover, handles a coefficient edit on a
' form, and lays services out in the saisiefse rows. facfse, saisiefse, listeDatesActes and
' parametresComplementaire are shared module state, read or written in place.
' mettreAPlatPrestations fills row 0 with the service indexes that appliquerDatesPrestations then
' moves to rows by date, so the flattening must run first.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices
Imports ZenveLio
Imports ZenveLio.Strfse

Partial Module ssv_ecrans

    ''' <summary>
    ''' One set of forced values, kept as strings, with Boolean _ref companions for some of them.
    ''' The three arrays stay Nothing until Initialize runs, because VBFixedArray only declares a
    ''' size for file I/O and does not allocate.
    ''' </summary>
    Public Structure ssv_forcage
        Dim force_lieu_execution As String
        Dim force_code_acte As String
        Dim force_activite As String
        Dim force_ext_docu As String
        Dim force_phase As String
        <VBFixedArray(4)> Dim force_modificateur() As String
        Dim force_association As String
        Dim force_remboursement As String
        Dim force_charge As String
        Dim force_supplement_value As String
        Dim force_supplement_value_ref As Boolean
        Dim force_regroupement As String
        Dim force_regroupement_ref As Boolean
        <VBFixedArray(4)> Dim force_modificateurs_AMC() As String
        Dim force_PU As String
        Dim force_PU_ref As Boolean
        <VBFixedArray(3)> Dim force_BR() As String
        Dim force_Taux_rbmt As String
        Dim force_Code_Exo_TM As String
        Dim force_Exo_Facture As String
        Dim force_qualificatif As String
        Dim force_seuil_TM As String
        Dim force_montant As String
        Dim force_dent As String
        Dim force_prix_dom As String
        Dim force_prix_dom_ref As Boolean
        Dim force_regle_tarif As String
        Dim force_regle_tarif_ref As Boolean
        Dim force_forfait_modif As String
        Dim force_forfait_modif_ref As Boolean
        Dim force_taux_modif As String
        Dim force_taux_modif_ref As Boolean
        Dim force_forfait_BR As String
        Dim force_forfait_BR_ref As Boolean
        Dim force_taux_BR As String
        Dim force_taux_BR_ref As Boolean
        Dim force_new_regroupe As String
        Dim force_new_regroupe_ref As Boolean
        Dim force_remboursement_amc As String
        Dim force_remboursement_amo As String
        Dim force_regle As String
        Dim force_num_presta_id As String
        Dim force_montant_id As String
        Dim force_num_presta_ik As String
        Dim force_montant_ik As String
        Dim force_nb_km_ik As String
        Dim force_montant_amo As String

        ''' <summary>
        ''' Upper bounds 4, 4 and 3 give 5, 5 and 4 elements, matching the declared fixed sizes. Any
        ''' earlier content is dropped.
        ''' </summary>
        Public Sub Initialize()
            ReDim force_modificateur(4)
            ReDim force_modificateurs_AMC(4)
            ReDim force_BR(3)
        End Sub
    End Structure

    Public Sub maj_ecran_fse(num_impaye As Integer, CompFse As String)

        On Error GoTo err_maj_ecran_fse
        Dim val_code_prestation As String
        Dim lib_prestation_CS As String
        Dim val_prestation_CS As String
        Dim ind As Short
        Dim dent As Short
        Dim aa As String

        ' The index is set before the lookup so SelEnrTb searches impaye by num. With num_impaye
        ' of zero or less, the current impaye record is used as is.
        BaseUtil.IndexEnr(impaye, "num")
        If num_impaye > 0 Then
            SelEnrTb(num_impaye, impaye, IdErreurSelEnrTbMessageEtEnr0, "")
        End If
        set_consult(impaye, consult)
        structuresGeneralesTeltarexTranscam.code_fse = consult.Fields("code_consult").Value
        ' Clears service numbers from index 0 upward and stops once ctrl_dernier_acte reports the
        ' last act. That act is cleared too, because the reset comes before the test.
        For ind = 0 To 99
            facfse.prest(ind).num_prestation = 0
            If ctrl_dernier_acte(ind) Then Exit For
        Next ind
        dent = -1
        lib_prestation_CS = CompFse
        ' Each pass takes the next service record from CompFse with Extr. The whole Sub returns on
        ' a "0" or empty record, so that is the only normal exit.
        Do
            val_code_prestation = StringUtil.Extr(lib_prestation_CS)
            If val_code_prestation = "0" Or val_code_prestation = "" Then Exit Sub
            ' The first field of a record is its service code. Only code 9999 carries data read
            ' here.
            val_prestation_CS = StringUtil.Extr(val_code_prestation)
            Select Case val_prestation_CS

                ' Listed codes are recognised but need no action; unknown codes fall to Case Else
                ' and are skipped the same way.
                Case "151", "154", "161", "164", "1110", "1120", "1130", "1140", "1150", "1160", "1180", "1211", "1212", "1213", "1220", "1310", "1321", "1322", "1330", "1410", "1420", "1440", "1450", "1511", "1512", "1513", "1514", "1610", "1620", "1630", "1810", "1820", "1830", "1840", "1860", "1870", "1880", "1890", "1910", "2000", "2010", "2020", "2030", "2100", "2200", "3700", "3710", "3715", "3720", "3725", "3730", "3740", "3760", "3770", "9998"

                Case "9999"
                    ' The Extr calls walk the 9999 record field by field, with the code as field
                    ' 1. Fields 2 to 28 are skipped, and field 29 holds the FSE mode.
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    For ind = 0 To 3
                        aa = StringUtil.Extr(val_code_prestation)
                        aa = StringUtil.Extr(val_code_prestation)
                        aa = StringUtil.Extr(val_code_prestation)
                        aa = StringUtil.Extr(val_code_prestation)
                    Next ind
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    ' A non-numeric mode field makes CShort raise error 13, which ends the Sub in
                    ' the handler below.
                    interface_entree_Transmission.setModeFseEnCours(CType(CShort(StringUtil.Extr(val_code_prestation)), structures_publiques_fse.eMode_fse))
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    ' Both third-party flags start off, so a record that does not set them leaves
                    ' them at "N".
                    facfse.ident.tpAmo_b = False
                    facfse.ident.tpamo = "N"
                    facfse.ident.tpAmc_b = False
                    facfse.ident.tpcomp = "N"
                    aa = StringUtil.Extr(val_code_prestation)
                    ' Field 38 sets the cover. Examples: 1 or non-numeric sets neither flag, 2
                    ' sets AMO only, 3 sets AMO and AMC, and 4 sets AMC only.
                    If Not IsNumeric(aa) Then aa = 1
                    If CDbl(aa) > 1 And CDbl(aa) <> 4 Then
                        facfse.ident.tpAmo_b = True
                        facfse.ident.tpamo = "O"
                    End If
                    If CDbl(aa) = 3 Or CDbl(aa) = 4 Then
                        facfse.ident.tpAmc_b = True
                        facfse.ident.tpcomp = "O"
                    End If

                    ' Fields 39 to 41 are consumed and ignored.
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                    aa = StringUtil.Extr(val_code_prestation)
                Case Else
            End Select
        Loop
        Exit Sub

err_maj_ecran_fse:
        ' Only a type mismatch gets a message; every other error ends the Sub silently, with
        ' whatever was already written left in place.
        If Err.Number = 13 Then
            MsgBox("Une erreur de compatibilité dans une ancienne FSE a été détectée !" & CrLf & "Veuillez réenregistrer la dernière FSE", MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' The checks run in order and the first match wins. The fixed labels for D13_25 C2S, ACS
    ''' contracts A to C, the D13_25 ACS beneficiary and AME come first, whatever the contract
    ''' value.
    ''' </summary>
    Public Function getLibelleCMU() As String
        If parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_C_Sans_renouvellement_D13_25 Then Return "C2S Gérée par le Régime Obligatoire"
        If parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.Contrat_A Then Return "TPI ACS Contrat A"
        If parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.Contrat_B Then Return "TPI ACS Contrat B"
        If parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.Contrat_C Then Return "TPI ACS Contrat C"
        If parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.Beneficiaire_ACS_Sans_Renouvellement_D13_25 Then Return "Beneficiaire ACS"
        If parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.AME Then Return "AME"
        ' This test runs before the CMU-C checks. For example, type
        ' CMU_C_Avec_renouvellement_D13_21 with contract "X" gives "CMU / Mutuelle", and with an
        ' empty contract gives "CMU-C".
        If parametresComplementaire.typeComplementaire <> structures_publiques_cartevitale.typeComplementaireEnum.Complementaire_non_renseigne And parametresComplementaire.parametres.contrat <> "" Then Return "CMU / Mutuelle"
        If parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_C_Avec_renouvellement_D13_21 Or parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_C_Sans_renouvellement_D13_21 Or parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.CMU_C_Avec_renouvellement_D13_25 Or parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.Sortant_CMU_C_D20_88 Then
            If parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.Sortant_CMU_C_D20_88 Then Return "Sortant CMU-C" Else Return "CMU-C"
        Else
            If parametresComplementaire.parametres.contrat <> "" Then Return "AMC" Else If parametresComplementaire.typeComplementaire = structures_publiques_cartevitale.typeComplementaireEnum.Complementaire_non_renseigne Then Return ""
            If facfse.ident.en_AME = True Then Return "AME"
            Return "Mutuelle / CMU"
        End If
    End Function

    ''' <summary>
    ''' f is a late-bound form that must expose coeff, maj_bouton_frm and the members used by
    ''' maj_montant_paye_coef. Nothing happens while flg_selitem_click is True.
    ''' </summary>
    Public Sub maj_ccomplement_click(ByRef f As Object)
        If flg_selitem_click = True Then Exit Sub
        ' Acts only when service 1 has a label.
        If facfse.prest(1).presta_Renamed.Length > 0 Then
            ' Non-numeric text is left untouched and no recalculation is done. Empty text is set
            ' to "1" before the amount is recomputed, so maj_montant_paye_coef always gets a
            ' number.
            If Not IsNumeric(f.coeff(0).text) And f.coeff(0).text.length > 0 Then Exit Sub
            If f.coeff(0).text.length = 0 Then f.coeff(0).text = "1"
            maj_montant_paye_coef(0, f)
            f.maj_bouton_frm()
        End If
    End Sub

    ''' <summary>
    ''' Rows 1 to 201 are cleared, and row 0 is reset to receive the flat list.
    ''' </summary>
    Public Sub mettreAPlatPrestations()
        Dim j As Integer
        'met les prestations d'une fse à plat pour l'affichage
        For j = 1 To 201
            saisiefse(j).Initialize()
            saisiefse(j).prestasaisie = ""
        Next j
        saisiefse(0).Initialize()
        Dim nombre_prestations As Short = 0
        ' Service j goes to slot j - 1 of row 0, so skipped services leave gaps. Index 0 of
        ' facfse.prest is not considered here.
        For j = 1 To 99
            If facfse.prest(j).num_prestation > 0 Then
                If facfse.prest(j).presta_Renamed.Length > 0 Then
                    saisiefse(0).prestfac(j - 1) = j
                    nombre_prestations += 1
                End If
            End If
        Next j
    End Sub

    ''' <summary>
    ''' Moves services from row 0 into one row per run of equal dates, using the k-th date in
    ''' listeDatesActes for the k-th labelled service.
    ''' </summary>
    Public Sub appliquerDatesPrestations()
        'déplace une prestation vers une date différente
        Dim nombre_prestations As Short = 0
        For j As Integer = 0 To 99
            If facfse.prest(j).num_prestation > 0 Then
                If facfse.prest(j).presta_Renamed.Length > 0 Then
                    nombre_prestations += 1
                End If
            End If
        Next j
        Dim date_precedente As New DateTime()
        Dim indice = 0
        Dim sousIndice = 0
        Dim compteurPrestations As Short = 0
        ' Nothing moves unless the number of labelled services matches the number of dates. The
        ' count includes index 0, while the loop below starts at 1.
        If nombre_prestations = listeDatesActes.Count Then
            'date ok
            'correspondances
            For index_saisiefse = 1 To 99
                If facfse.prest(index_saisiefse).num_prestation > 0 Then
                    If facfse.prest(index_saisiefse).presta_Renamed.Length > 0 Then
                        compteurPrestations += 1
                        ' Only consecutive equal dates share a row. Example: dates D1, D1, D2, D2,
                        ' D1 leave services 1 and 2 in row 0, put 3 and 4 in row 1 at slots 0 and
                        ' 1, and put 5 in a new row 2.
                        If listeDatesActes.Item(compteurPrestations - 1) <> date_precedente Then
                            ' The first date only stamps row 0; every later date change opens the
                            ' next row.
                            If date_precedente <> Nothing Then
                                indice += 1
                                ' Each new row starts as a copy of row 0, with its own empty
                                ' service list, before its own entries are written.
                                saisiefse(indice) = saisiefse(0)
                                ReDim saisiefse(indice).prestfac(UBound(saisiefse(0).prestfac))
                            End If
                            With saisiefse(indice)
                                .datesaisie = listeDatesActes.Item(compteurPrestations - 1).ToString("dd/MM/yyyy")
                            End With
                            date_precedente = listeDatesActes.Item(compteurPrestations - 1)
                            sousIndice = 0
                        Else
                            sousIndice += 1
                        End If
                        ' Services of the first date keep their row 0 slots. Later ones are
                        ' written at sousIndice in their own row, and their row 0 slot is set to
                        ' 0.
                        If indice > 0 Then
                            saisiefse(indice).prestfac(sousIndice) = index_saisiefse
                            saisiefse(0).prestfac(index_saisiefse - 1) = 0
                        End If
                    End If
                End If
            Next index_saisiefse
        End If
    End Sub

End Module
