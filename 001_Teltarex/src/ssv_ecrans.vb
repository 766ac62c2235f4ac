' Holds shared state and screen helpers for a billing session built around the shared facfse
' record, plus constants for insurance natures and proof documents. FormaterFacture writes
' finished billing results to the consult and unpaid-bill tables, taking the unpaid amounts line
' from maj_enr_montants_fse, which may also refresh the labels on frmconsult and takes its payment
' code from getTiersPayant. maj_TP_ecran sets a form's third-party-payment checkboxes, and the key
' and change handlers filter input and recompute kilometre amounts in facfse.prest. Option Compare
' Text makes string tests here, such as f1.Name = "frmfse" or aldfse = "O", ignore case.
Option Compare Text

Imports ZenveLio.Strfse

Partial Module ssv_ecrans

#Region "constantes et om"

    ''' <summary>
    ''' Insurance nature ids run contiguously from 0 to 4.
    ''' </summary>
    Public Const id_nature_assurance_maladie As Short = 0
    Public Const id_nature_assurance_maternite As Short = 1
    Public Const id_nature_assurance_accident As Short = 2
    Public Const id_nature_assurance_prevention As Short = 3
    Public Const id_nature_assurance_smg As Short = 4

    Public Const num_VersionCDC As String = "140200"

    Public flg_depassement As Boolean

    Public Const s_srt_table_motcles As String = "srt_motcles"
    Public Const s_srt_presta_base As String = "srt_prestation_base"

    Public id_nature_assurance_TLA As String = ""

    Public Const ColorConvOK As Integer = &HFF0000I
    Public Const ColorConvKO As Integer = &H0I

    Public infosExecutant As ZenveLio.Strfse.executant
    ''' <summary>
    ''' VB array bounds are inclusive, so this holds 100 entries (0 to 99), the same as
    ''' nb_prestation_total.
    ''' </summary>
    Public fse_prestation(99) As ZenveLio.Strfse.prestation_facturee
    Public tmp_nomPatient As String = ""
    Public tmp_numSSPatient As String = ""
    Public tmp_dateNaissancePatient As String = ""
    Public tmp_regimePatient As String = ""
    Public tmp_rangPatient As String = ""

    ''' <summary>
    ''' NumIdPS_KeyPress uses this as the maximum identifier length: once 11 characters are present,
    ''' every key except backspace is rejected.
    ''' </summary>
    Public Const iOffSetCCAM As Integer = 11

    Public ACStypechoix As ZenveLio.structures_publiques_sts.ACStypechoixenum


    Public parametresComplementaire As New Teleservices.structures_publiques_cartevitale.infosComplementaireStr
    Public parametresComplementaireBase As New Teleservices.structures_publiques_cartevitale.infosComplementaireStr
    Public parametresComplementaireCarte As New Teleservices.structures_publiques_cartevitale.infosComplementaireStr
    Public bloc_TP_AMC As Boolean
    Public flg_protection As Boolean
    Public bloc_message_TP_AMC As Boolean

    Public nom_nomenclature As String
    Public num_code_qualificatif As Integer
    Public bloque_arrondi_fse As Boolean
    Public mode_rectifie_dre As Boolean
    Public flg_frm_nomenclature As Boolean
    Public FlgNomenNGAPSimple As Boolean
    Public flgPasFse As Boolean
    Public Medecin_desynchro As BasCommun.TypeMedecin

#End Region

#Region "Gestion des prestations ssv_ecrans"

    Public Const nb_prestation_ngap_max As Short = 6
    Public Const nb_prestation_supp As Short = 5

    Public Const nb_prestation_fse_simple As Short = 30
    ''' <summary>
    ''' Equals the element count of fse_prestation and Forcage, which are both declared with upper
    ''' bound 99.
    ''' </summary>
    Public Const nb_prestation_total As Short = 100
    Public Const nb_cols_ccam As Short = 29

    Public Const index_idf_ecran As Short = 6
    Public Const index_totaux As Short = 11
    Public Const index_total_prestations As Short = 12
    Public Const index_total_complement As Short = 13
    Public Const index_total_id As Short = 14

    ''' <summary>
    ''' Proof ids run from 0 to 4, so nb_piece_AMC (5) is one past the highest id.
    ''' </summary>
    Public Const id_piece_aucune As Short = 0
    Public Const id_piece_vitale As Short = 1
    Public Const id_piece_attestation As Short = 2
    Public Const id_piece_charge_AMC As Short = 3
    Public Const id_piece_serveur As Short = 4
    Public Const nb_piece_AMC As Short = 5

    Public bDechargeBenefTLA As Boolean
    Public bDechargeFSEPDT As Boolean
    Public flgccam As Boolean
    Public ForcePassageEcranConsult As Boolean
    Public debutPatientSSV As Boolean
    Public STS_Resultats_Formules() As Teleservices.Structures_publiques_services.SSVBloc
    Public nirOriginalPatient As String
    Public cleNirOriginalPatient As String
    Public caisseOriginalPatient As String
    Public forcerDRE As Boolean

    Private nombre_prestation_ngap As Integer = 0
    Private nombre_prestation_ccam As Integer = 0

    Public Forcage(99) As ssv_forcage

    ''' <summary>
    ''' Clears the four signature columns and stores the total in cents (mttotal 25.5 gives 2550),
    ''' then stores the sheet numbers on the consult row and the amounts line on the matching unpaid
    ''' row, and finally sets enr_fse to 1.
    ''' </summary>
    Public Function FormaterFacture(ByRef tb_consult As DAO.Recordset, ByRef tb_impaye As DAO.Recordset) As Integer
        basSQL.SqlInit()
        basSQL.SqlAjout("fse_signe", "", False)
        basSQL.SqlAjout("dre_signe", "", False)
        basSQL.SqlAjout("comp_signe", "", False)
        basSQL.SqlAjout("comp_signe_dre", "", False)
        basSQL.SqlAjout("montant", CInt(facfse.ident.mttotal * 100), False)
        basSQL.SqlUpdate(BasCommun.db_consult, "consult_data", "where num =" & tb_consult.Fields("num").Value, 0, False)
        Teleservices.BaseUtil.EditEnr(tb_consult, Nothing)
        ' A DRE issued without an FSE puts nofse(1) into num_dre; otherwise nofse(1) is the FSE
        ' number, and nofse(2) is stored as the DRE number only when avec_DRE is set.
        If facfse.ident.en_dreSsFse Then
            tb_consult.Fields("num_dre").Value = facfse.ident.nofse(1)
        Else
            tb_consult.Fields("num_fse").Value = facfse.ident.nofse(1)
            If facfse.ident.avec_DRE Then tb_consult.Fields("num_dre").Value = facfse.ident.nofse(2)
        End If
        Teleservices.BaseUtil.UpdateEnr(tb_consult, False)
        basSQL.SqlInit()
        ' Passing False lets maj_enr_montants_fse refresh the consult form's labels unless a visit
        ' is being billed.
        basSQL.SqlAjout("montant_fse", maj_enr_montants_fse(False), False)
        basSQL.SqlUpdate(BasCommun.db_pat, "impaye_data", "where num = " & tb_impaye.Fields("num").Value, 0, False)
        structuresGeneralesTeltarexTranscam.enr_fse = 1
    End Function

    ''' <summary>
    ''' Builds a sep0-delimited line that starts with a separator and has a separator after each
    ''' field: amount due, AMO total and AMC total in cents, the payment code, the fund and the
    ''' contract. Example: mtdu 30, AMO paid 21, no AMC, no SNCF flag gives sep0 3000 sep0 2100 sep0
    ''' 0 sep0 2 sep0 fund sep0 contract sep0.
    ''' </summary>
    Public Function maj_enr_montants_fse(Optional ByRef bNotRefreshTpConsult As Boolean = False) As String
        Dim ligne As String = Teleservices.StringUtil.sep0
        ligne = ligne & CStr(facfse.ident.mtdu * 100) & Teleservices.StringUtil.sep0
        Dim caisse As String
        If Not BasCommun.FlgSesamVisite And Not bNotRefreshTpConsult Then
            maj_lib_TP_ecran(My.Forms.frmconsult)
        End If
        ' Each total is written only when its third-party flag is set; otherwise a literal "0"
        ' keeps the field count fixed.
        If facfse.ident.tpAmo_b Then
            ligne = ligne & CStr(globtotalao * 100) & Teleservices.StringUtil.sep0
        Else
            ligne = ligne & "0" & Teleservices.StringUtil.sep0
        End If
        If facfse.ident.tpAmc_b Then
            ligne = ligne & CStr(totalcompfac * 100) & Teleservices.StringUtil.sep0
        Else
            ligne = ligne & "0" & Teleservices.StringUtil.sep0
        End If
        caisse = ""
        ' A work-accident bill uses its own fund; any other bill uses the managing fund read from
        ' the Vitale insured fields.
        If facfse.ident.en_accident_de_travail Then
            caisse = facfse.ident.caisse_accident_de_travail
        Else
            caisse = Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(Teleservices.structures_publiques_cartevitale.VITALE_CAISSE_GESTIONNAIRE)
        End If
        ligne = ligne & getTiersPayant() & Teleservices.StringUtil.sep0
        ligne = ligne & caisse & Teleservices.StringUtil.sep0 & facfse.ident.cc.contrat & Teleservices.StringUtil.sep0
        Return ligne
    End Function

    ''' <summary>
    ''' Works out the third-party-payment flags for the current beneficiary and reference date, then
    ''' shows them on the form's checkboxes, sets whether they can be changed, and optionally
    ''' refreshes their labels.
    ''' </summary>
    Public Sub maj_TP_ecran(ByRef f1 As Object, Optional ByRef bInit As Boolean = False, Optional ByRef bNotMajLibelle As Boolean = False)

        flg_maj_ecran = True
        Dim bActive As Boolean
        Dim paramPositionnementTP As New Teleservices.structures_publiques_cartevitale.parametresPositionnementTiersPayant
        paramPositionnementTP.avecVitale = Teleservices.structures_publiques_cartevitale.vitale_presente

        paramPositionnementTP.index_beneficiaire = Teleservices.structures_publiques_cartevitale.benec
        paramPositionnementTP.wdref = Teleservices.structures_publiques_cartevitale.date_de_reference_AMO

        paramPositionnementTP.ald = (facfse.ident.aldfse = "O")
        paramPositionnementTP.accidentDeTravail = (facfse.ident.accfse = "O")
        paramPositionnementTP.complementaire_indiquee = False
        If Trim(parametresComplementaire.parametres.contrat) <> "" Then paramPositionnementTP.complementaire_indiquee = True Else paramPositionnementTP.complementaire_indiquee = False
        Dim tp_sso As Boolean = facfse.ident.tpAmo_b
        Dim tp_amo As Boolean = facfse.ident.tpAmc_b
        Dim tp_amc As Boolean = facfse.ident.tpAmc_b
        ' flg_maj_ecran was just set True, so the positioning call runs only when flg_protection
        ' is off; with protection on, the flags keep the values copied from facfse.
        If Not flg_maj_ecran Or Not flg_protection Then
            ZenveLio.interface_entree_vitale.positionnement_tiers_payant(paramPositionnementTP, tp_sso, tp_amc, tp_amo)
        End If

        ' Maternity or work accident forces social security payment on, overriding what the
        ' positioning call returned.
        If facfse.ident.matfse = "O" Or facfse.ident.acctfse = "O" Then tp_sso = True

        f1._choix_4.checked = tp_sso
        f1._choix_5.checked = tp_amc
        f1._choix_0.Checked = (facfse.ident.aldfse = "O")

        If mode_fse_patient > 0 Then maj_color_TP_ecran(f1)

        ' The checkboxes stay editable unless the form is frmfse with flg_verrou set, or
        ' protection is on.
        bActive = True
        If f1.Name = "frmfse" Then
            If f1.flg_verrou Then bActive = False
        End If
        If flg_protection Then bActive = False

        f1._choix_4.enabled = bActive
        f1._choix_5.enabled = bActive
        If Not bNotMajLibelle Then maj_lib_TP_ecran(f1)
        ' Cleared on exit, so the flag is True only while this routine runs.
        flg_maj_ecran = False
    End Sub

    Private Sub maj_color_TP_ecran(ByRef f1 As Object)
    End Sub

    ''' <summary>
    ''' Labels _choix_4 (social security side) and _choix_5 (complementary side) from the
    ''' complementary type; the three ACS levels show TOPM or AMC depending on tpcoordonne.
    ''' </summary>
    Private Sub maj_lib_TP_ecran(ByRef f1 As Object)
        Select Case parametresComplementaire.typeComplementaire
            Case Teleservices.structures_publiques_cartevitale.typeComplementaireEnum.acsA
                f1._choix_4.text = "Séc soc"
                If facfse.ident.tpcoordonne Then
                    f1._choix_5.text = "ACSA TOPM"
                Else
                    f1._choix_5.text = "ACSA AMC"
                End If
            Case Teleservices.structures_publiques_cartevitale.typeComplementaireEnum.acsB
                f1._choix_4.text = "Séc soc"
                If facfse.ident.tpcoordonne Then
                    f1._choix_5.text = "ACSB TOPM"
                Else
                    f1._choix_5.text = "ACSB AMC"
                End If
            Case Teleservices.structures_publiques_cartevitale.typeComplementaireEnum.acsC
                f1._choix_4.text = "Séc soc"
                If facfse.ident.tpcoordonne Then
                    f1._choix_5.text = "ACSC TOPM"
                Else
                    f1._choix_5.text = "ACSC AMC"
                End If
            Case Teleservices.structures_publiques_cartevitale.typeComplementaireEnum.acsBase
                f1._choix_4.text = "ACS Base"
                f1._choix_5.text = "Mutuelle"
            Case Teleservices.structures_publiques_cartevitale.typeComplementaireEnum.ame
                f1._choix_4.text = "AME"
                f1._choix_5.text = "AME"
            ' Any other type shows C2S when est_contrat_CMU_140 accepts it, otherwise AMC if a
            ' contract number is present and Mutuelle if not.
            Case Else
                f1._choix_4.text = "Séc soc"
                If ZenveLio.interface_entree_vitale.est_contrat_CMU_140(parametresComplementaire.typeComplementaire) Then
                    f1._choix_5.text = "C2S"
                Else
                    If parametresComplementaire.parametres.contrat.Length > 0 Then
                        f1._choix_5.text = "AMC"
                    Else
                        f1._choix_5.text = "Mutuelle"
                    End If
                End If
        End Select

        ' Applied after every case, so on frmfse an acsBase type ends up as "TP ACS Base" and "TP
        ' Mutuelle"; the text is read back through f1.choix(4) and f1.choix(5).
        If f1.Name = "frmfse" Then
            f1._choix_4.text = "TP " & f1.choix(4).text
            f1._choix_5.text = "TP " & f1.choix(5).text
        End If

    End Sub

    Public Sub maj_keydown(ByRef key As Short, ByRef c As Object)
        ' Delete resets the list to its first entry.
        If key = vbKeyDelete Then c.ListIndex = 0
    End Sub

    ''' <summary>
    ''' Backspace (8) always passes; digits pass until the length limit; A or B pass only when the
    ''' caret is at position 1, the second character; a lowercase a is ASCII 97 and is rejected. The
    ''' Select runs after the length check, so a key zeroed there stays rejected.
    ''' </summary>
    Public Sub NumIdPS_KeyPress(ByRef TNumIdPS As TextBox, ByRef KeyAscii As Short)
        If KeyAscii <> 8 Then
            If Len(TNumIdPS.Text) >= iOffSetCCAM Then KeyAscii = 0
            Select Case KeyAscii
                Case Asc("0") To Asc("9")
                Case Asc("A"), Asc("B")
                    If TNumIdPS.SelectionStart <> 1 Then KeyAscii = 0
                Case Else : KeyAscii = 0
            End Select
        End If
    End Sub


    Public Sub maj_nb_km_keypress(ByRef f As Object, ByRef Index As Short, ByRef KeyAscii As Short)
        ' Allows at most two characters: with "12" present, any key other than backspace is
        ' cancelled.
        If Len(f.nb_km(Index).text) > 1 And KeyAscii <> vbKeyBack Then
            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' Index 0 to 2 picks the matching indemnity combo, whose text finds the prestation line; that
    ''' line's quantity and paid amount are recomputed before the whole bill is recalculated.
    ''' </summary>
    Public Sub maj_nb_km_change(ByRef f As Object, ByRef Index As Short, ByRef eventSender As Object)
        Dim forfait As Integer
        Dim cidk As Object = Nothing
        Select Case Index
            Case 0
                forfait = f._cidk_0.selectedindex
                cidk = f._cidk_0
            Case 1
                forfait = f._cidk_1.selectedindex
                cidk = f._cidk_1
            Case 2
                forfait = f._cidk_2.selectedindex
                cidk = f._cidk_2
        End Select

        Dim codeIndemnite As String = cidk.text
        Dim numIdx As Short = getIndexIndemnite(codeIndemnite)
        ' getIndexIndemnite returns a negative index when the code has no line, and the prestation
        ' is then left untouched. Example: unit price 0.61 and text "12" give quantity 12 and paid
        ' 7.32; Val of empty text gives 0.
        If numIdx >= 0 Then
            Dim montarif As Double = facfse.prest(numIdx).prixunitaire
            facfse.prest(numIdx).quantite = Val(f.nb_km(Index).text)
            facfse.prest(numIdx).montantpaye = montarif * facfse.prest(numIdx).quantite
        End If
        ' Moves the caret to the end of the text, as the control does not accept a position beyond
        ' the text length.
        f.nb_km(Index).selectionstart = 9999
        ' The third argument is True only when the work-accident regime code is "08".
        ZenveLio.Interface_entree_librairie.recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")
        f.maj_bouton_frm()

    End Sub


#End Region

End Module
Partial Module ssv_ecrans

    Public casParticuliersFrm As ZenveLio.CasParticuliers = New ZenveLio.CasParticuliers()

    Public listeDatesActes As New List(Of Date)

    ''' <summary>
    ''' Maps the payment flags to a one-character code, with the SNCF flag checked first so it gives
    ''' "5" whatever the other flags are. Otherwise: neither flag "1", both "3", AMO only "2", AMC
    ''' only "4".
    ''' </summary>
    Public Function getTiersPayant() As String

        If facfse.ident._100_medecin_sncf Then Return "5"
        If Not facfse.ident.tpAmo_b And Not facfse.ident.tpAmc_b Then Return "1"
        If facfse.ident.tpAmo_b And facfse.ident.tpAmc_b Then Return "3"
        If (facfse.ident.tpAmo_b) Then Return "2"
        If (facfse.ident.tpAmc_b) Then Return "4"

        Return "1"
    End Function

    Public nouveauPatientADR As Boolean = False
    Public sauvePieceJusitifcative As String = ""

    Public nouveauPatient As Boolean = False

    '-----------Dépassement excep

    Public depassementOk As Boolean = False

End Module
