' Loads the patient and insurance entry form from the card data in VITALE, the patient record
' tbPatient, the stored preferencesPatient values and the complementary-cover parameters, then
' repaints it. maj_ecran raises bascommun_frm.flg_maj_ecran at the start and clears flg_maj_ecran
' before the care-pathway part, and the cald_ssv handler returns early while flg_maj_ecran is set.
' While it runs it also writes back into shared state: nature_piece, code_exo_iris, codeSTS,
' PriseEnCharge, iEtatParcours and the card's complementary counts. The combo handlers re-run
' maj_bouton after a user change, and annule restores the saved FSE mode before calling maj_ecran
' again.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Collections.Generic
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmiris
	Inherits System.Windows.Forms.Form
#Region "fonctions principales"
	
	''' <summary>
	''' The order of steps matters. The management-code seek needs the index set first,
	''' maj_champs_AMC runs after pieceAMC is selected, and the pathway choice must follow
	''' decomp_traitant because that call can supply iEtatParcours. i_var is passed ByRef to
	''' decomp_traitant and is reused later as a loop counter.
	''' </summary>
	Sub  maj_ecran()
		Dim i_var As Short
		Dim idpresc As Short
		Dim nommed As String = ""
		Dim prenommed As String = ""
		Dim nummed As String = ""
		
		
		' The flag is raised before any combo is filled, so handlers that test it, such as the
		' cald_ssv one, do not rebuild the coverage code from partially loaded data.
		bascommun_frm.flg_maj_ecran = True
		If (strfse.facfse.ident.avecAdr) Then
			bt_modifier_adr.Visible = True
		Else
			bt_modifier_adr.Visible = False
		End If
		
		' fseAnonyme is used directly as the list index, so it must match an existing entry of
		' cbNirFictif.
		cbNirFictif.SelectedIndex = strfse.facfse.ident.fseAnonyme
		
		' Val of the reduced sex field gives 0 for an empty or non-numeric value, and then the
		' visibility of cbNirFictif is left as it was. The Static tooltip is created once and
		' reused on later refreshes instead of a new one each time.
		Select Case Val(BasChaine.Reduc(tbPatient.Fields("sexe").Value, 0))
			Case 0
				'Inconnu
			Case 1, 4
				cbNirFictif.Visible = False
			Case 2, 3, 5
				cbNirFictif.Visible = True
				Static t As New ToolTip()
				t.ShowAlways = True
				t.Active = True
				''define the tooltip text for the the object
				t.SetToolTip(cbNirFictif, "Feuille de Soins et Ordonnance Anonyme (pour de la contraception de mineures par exemple)")
		End Select
		
		Ttypecarte.Text = VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_TYPE_CARTE)
		TNumCarteVitale.Text = VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_NUMERO_SERIE)
		' An empty end-of-validity date gives a blank box rather than passing "" to
		' cvdatejjmmaaaa.
		If VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_DATE_FIN_VALIDITE) <> "" Then
			Tdatefincarte.Text = cvdatejjmmaaaa(VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_DATE_FIN_VALIDITE))
		Else
			Tdatefincarte.Text = ""
		End If
		
		' Resetting to -1 first means any identification type other than A or B leaves nothing
		' selected.
		cimmatriculation.SelectedIndex = -1
		If VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_TYPE_IDENTIFICATION) = "A" Then cimmatriculation.SelectedIndex = 1
		If VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_TYPE_IDENTIFICATION) = "B" Then cimmatriculation.SelectedIndex = 2
		t_num_ss.Text = BasChaine.AffichageFormatNumSecu(VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_NUMERO_IMMAT))
		' The "00" format pads the key to two digits, so a key of 7 shows as "07".
		t_num_ss_cle.Text = VB6.Format(VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CLE_MATRICULE), "00")

        bascombo.SelItem(Val(VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CODE_REGIME)), cregime)
        bascombo.SelItem(Val(VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CAISSE_GESTIONNAIRE)), ccaisse)
        ccentre.Text = VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CENTRE_GESTIONNAIRE)
        ' SeekEnr below searches on this two-part regime plus management-code key, so the index
        ' has to be set first.
        BaseUtil.IndexEnr(gestion, "code_regime-code_gestion")
		
        ' Recherche du code gestion dans le code regime
        BaseUtil.SeekEnr(gestion, "=", Val(VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CODE_REGIME)), VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CODE_GESTION))
        If NoMatch(gestion) Then
            BaseUtil.SeekEnr(gestion, "=", 0, VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CODE_GESTION))
            If NoMatch(gestion) Then
                BaseUtil.SeekEnr(gestion, "=", -1, "00")
            End If
        End If

        bascombo.SelItem(gestion.Fields("num").Value, cgestion)
		
        t_rang.Text = VITALE.benef(structures_publiques_cartevitale.benec).Fields(structures_publiques_cartevitale.VITALE_RANG_GEMELLAIRE)
        date_naiss.Text = cvdatejjmmaaaa(VITALE.benef(structures_publiques_cartevitale.benec).Fields(structures_publiques_cartevitale.VITALE_DATE_NAISSANCE))
		Dim sQualite As String = "-1"
		' Only the last character of the quality field is kept, so "02" becomes "2" and selects
		' item 2. An empty field keeps "-1".
		If VITALE.benef(structures_publiques_cartevitale.benec).Fields(structures_publiques_cartevitale.VITALE_QUALITE) <> "" Then sQualite = (Strings.Right(VITALE.benef(structures_publiques_cartevitale.benec).Fields(structures_publiques_cartevitale.VITALE_QUALITE), 1))
		bascombo.SelItem(Val(sQualite), cqualite)
		' voirald returns an Object, and Option Strict Off lets it be compared with "" and passed
		' to Val late-bound.
		Dim ALDVitale As Object = voirald(structures_publiques_cartevitale.benec, structures_publiques_cartevitale.date_de_reference_AMO, structures_publiques_cartevitale.date_de_reference_AMO)
		If ALDVitale <> "" Then
			bascombo.SelItem(Val(ALDVitale), cald_ssv)
		End If
		
		If structures_publiques_cartevitale.vitale_presente Or (strfse.facfse.ident.avecAdr = True) Then
            ' Str puts a leading space before positive numbers and Trim removes it. For example,
            ' an ALD code of "1" gives "1", and then the situation code is appended after it. An
            ' empty ALD code gives Val 0, so the text starts with "0".
            t_code_couverture.Text = Trim(Str(Val(voirald(structures_publiques_cartevitale.benec, structures_publiques_cartevitale.date_de_reference_AMO, structures_publiques_cartevitale.date_de_reference_AMO))) & getCodeSituationADate)
		Else
			t_code_couverture.Text = preferencesPatient.code_ald & preferencesPatient.code_situation
		End If
		Tsituation(0).Text = ssv_ecrans.getLibelleCMU
		' The AMO service dates are filled only when the family AMO data has fields. A value that
		' Val reads as 0 shows as a blank instead of a converted date.
		If VITALE.amofamille.FieldsCount > 0 Then
			If Val(VITALE.benef(structures_publiques_cartevitale.benec).Fields(structures_publiques_cartevitale.VITALE_DEBUT_SERVICE_AMO)) <> 0 Then
				TdatedebAMO.Text = cvdatejjmmaaaa(VITALE.benef(structures_publiques_cartevitale.benec).Fields(structures_publiques_cartevitale.VITALE_DEBUT_SERVICE_AMO))
			Else
				TdatedebAMO.Text = ""
			End If
			If Val(VITALE.benef(structures_publiques_cartevitale.benec).Fields(structures_publiques_cartevitale.VITALE_FIN_SERVICE_AMO)) <> 0 Then
				TdatefinAMO.Text = cvdatejjmmaaaa(VITALE.benef(structures_publiques_cartevitale.benec).Fields(structures_publiques_cartevitale.VITALE_FIN_SERVICE_AMO))
			Else
				TdatefinAMO.Text = ""
			End If
			If Val(VITALE.benef(structures_publiques_cartevitale.benec).Fields(structures_publiques_cartevitale.VITALE_SERVICE_AMO)) <> 0 Then
				TCodeServAMO.Text = VITALE.benef(structures_publiques_cartevitale.benec).Fields(structures_publiques_cartevitale.VITALE_SERVICE_AMO)
			End If
		Else
			TCodeServAMO.Text = ""
			TdatedebAMO.Text = ""
			TdatefinAMO.Text = ""
		End If
		' The AMO rights box is checked only when the library says the reference date is not
		' outside AMO rights.
		If Not Interface_entree_librairie.referencehorsdroitsAMO(date_de_reference_AMO, vitale_presente, benec) Then
			droits_amo(0).Checked = True
		Else
			droits_amo(0).Checked = False
		End If
		' An empty nature is stored back as "-1" so SelItem always receives a number. In AMO+AMC
		' mode the nature is then forced to "4" whatever was stored.
		If preferencesPatient.nature_piece = "" Then
			preferencesPatient.nature_piece = "-1"
		End If
        If getModeFseEnCours() = structures_publiques_fse.eMode_fse.fseAmoAmc Then
            preferencesPatient.nature_piece = "4"
        End If
        bascombo.SelItem(Val(preferencesPatient.nature_piece), cnature)
		If preferencesPatient.date_validite = "" Then
			date_piece.Text = ""
		Else
			date_piece.Text = cvdatejjmmaaaa(preferencesPatient.date_validite)
		End If
        T_origine.Text = preferencesPatient.origine_piece_justificative

        ' The empty exemption code is normalised in the shared preferences, not only for display.
        If preferencesPatient.code_exo_iris = "" Then preferencesPatient.code_exo_iris = "-1"

		' A routing of "RO", or a blank one, means no complementary cover, so AMC is unchecked.
		If parametresComplementaire.parametres.routage = "RO" Or Trim(parametresComplementaire.parametres.routage) = "" Then
			AMC.Checked = False
		Else
			AMC.Checked = True
		End If

        ' When no validity dates are stored, the AMC period defaults to the current calendar year,
        ' from 01/01 to 31/12.
        If parametresComplementaire.parametres.debutValidite <> "" Then
            TdatedebutAMC.Text = cvdatejjmmaaaa(parametresComplementaire.parametres.debutValidite)
        Else
            TdatedebutAMC.Text = "01/01/" & DateTime.Now.Year
        End If

        If parametresComplementaire.parametres.finValidite <> "" Then
            TdatefinAMC.Text = cvdatejjmmaaaa(parametresComplementaire.parametres.finValidite)
        Else
            TdatefinAMC.Text = "31/12/" & DateTime.Now.Year
        End If
		
		t_ident_mutuelle.Text = parametresComplementaire.parametres.contrat
		
		force_dateAMC.Visible = False
        ' Without complementary rights at the AMC reference date, and outside the case tested by
        ' est_contrat_CMU_140, the dates fall back to the card. They come first from the last
        ' donneescomp entry, at index nbdonneescomp, and then from the last perdmut period, which
        ' overrides them. Each of these cases shows force_dateAMC.
        If (Not parametresComplementaire.possedeDesDroitsComplementairesADateRefAMCb) And (Not est_contrat_CMU_140(parametresComplementaire.typeComplementaire)) Then
			'verification des données veritales
			If VITALE.cbenef(benec).nbdonneescomp > 0 Then
				force_dateAMC.Visible = True
				TdatedebutAMC.Text = affichedatesv(VITALE.cbenef(benec).donneescomp(VITALE.cbenef(benec).nbdonneescomp).Fields(structures_publiques_cartevitale.VITALE_COMPL_DEBUTVALID))
				TdatefinAMC.Text = affichedatesv(VITALE.cbenef(benec).donneescomp(VITALE.cbenef(benec).nbdonneescomp).fields(structures_publiques_cartevitale.VITALE_COMPL_FINVALID))
			End If
			If VITALE.cbenef(benec).nbpermutuelle > 0 Then
				force_dateAMC.Visible = True
				TdatedebutAMC.Text = affichedatesv(VITALE.cbenef(benec).perdmut(VITALE.cbenef(benec).nbpermutuelle).Fields(VITALE_MUT_DEBUTDROITS))
				TdatefinAMC.Text = affichedatesv(VITALE.cbenef(benec).perdmut(VITALE.cbenef(benec).nbpermutuelle).fields(VITALE_MUT_FINDROITS))
				
			End If
			If VITALE.cbenef(benec).nbpermutuelle = 0 And VITALE.cbenef(benec).nbmutuelle = 1 Then
				force_dateAMC.Visible = True
			End If
		End If
		
        ancien_num_ss(0).Text = tbPatient.Fields("num_ss").Value
        If preferencesPatient.IndicateurOuvertureDroitsMutuelleCarte = "O" Or preferencesPatient.IndicateurOuvertureDroitsMutuellePapier = "O" Then
            droits_amc(0).Checked = True
        Else
            droits_amc(0).Checked = False
        End If
        ' The second AMC-rights box mirrors the first so both show the same state.
        droits_amc(1).CheckState = droits_amc(0).CheckState


        ' With the card present, or with avecAdr and identification type A, the insured person's
        ' names come from beneficiary 1 on the card. Otherwise they come from the stored
        ' InfosAssure.
        If structures_publiques_cartevitale.vitale_presente Or ((strfse.facfse.ident.avecAdr = True) And VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_TYPE_IDENTIFICATION) = "A") Then
            TNomAssure.Text = VITALE.benef(1).Fields(structures_publiques_cartevitale.VITALE_NOM_PATRO)
            TPrenomAssure.Text = VITALE.benef(1).Fields(structures_publiques_cartevitale.VITALE_PRENOM)
        Else
            TNomAssure.Text = InfosAssure.nom_assure
            TPrenomAssure.Text = InfosAssure.prenom_assure
        End If
        ' A piece type of "2" marks complementary rights as held before maj_champs_AMC enables or
        ' disables the AMC zones.
        bascombo.SelItem(Val(preferencesPatient.pieceAMC), cpieceAMC, -1)
        If preferencesPatient.pieceAMC = "2" Then
            parametresComplementaire.possedeDesDroitsComplementairesADateRefAMCb = True
        End If
        maj_champs_AMC(preferencesPatient.pieceAMC)

        ' An empty treatment indicator selects the first entry instead of a numeric match.
        If (parametresComplementaire.parametres.indicateurDeTraitement <> "") Then
	  		bascombo.SelItem(Val(parametresComplementaire.parametres.indicateurDeTraitement), cindic, -1)
    	Else
	  		cindic.SelectedIndex = 0
	  	End If
	  	Dim tservicevital As Boolean
		tservicevital = False
		' Slot 1 of donneescomp is read only when the array has more than one slot, which guards
		' against a Nothing or one-slot array.
		If Not VITALE.cbenef(benec).donneescomp Is Nothing Then
			If VITALE.cbenef(benec).donneescomp.Length > 1 Then
				tservicevital = True
			End If
			
		End If
		If tservicevital Then
			
			tservice.Text = VITALE.cbenef(benec).donneescomp(1).Fields(structures_publiques_cartevitale.VITALE_COMPL_SERVICESSTS)
			' The EDI field is shown only when it is longer than one character. Otherwise the box
			' is blanked.
			If videsinothing(VITALE.cbenef(benec).donneescomp(1).Fields(structures_publiques_cartevitale.VITALE_COMPL_COMPEDI)).Length > 1 Then
				TcompEDI.Text = VITALE.cbenef(benec).donneescomp(1).Fields(structures_publiques_cartevitale.VITALE_COMPL_COMPEDI)
			Else
				TcompEDI.Text = ""
			End If
		Else
	  		bascombo.SelItem(0, Ctypeservice, -1)
			tservice.Text = ""
			TcompEDI.Text = ""
		End If
		' An STS code of "U" is dropped when the piece type is 0 and cbvforcagecmu is off. This
		' clears it in the shared parameters as well.
		If parametresComplementaire.parametres.codeSTS = "U" And Val(preferencesPatient.pieceAMC) = 0 And (Not cbvforcagecmu) Then
			parametresComplementaire.parametres.codeSTS = ""
		End If
        bascombo.sel_combo(cSTS, parametresComplementaire.parametres.codeSTS)
		
		Tnumadherent.Text = parametresComplementaire.parametres.noAdherent
		TIdassure.Text = parametresComplementaire.parametres.noAssureAMC
		
		'Mise a jour des informations complémentaire AMC
		Troutage.Text = parametresComplementaire.parametres.routage
		
		Tidhote.Text = parametresComplementaire.parametres.hote
		Tdomaine.Text = parametresComplementaire.parametres.domaine
		TTypeContrat.Text = Trim(parametresComplementaireBase.parametres.type)
		T_CSR.Text = parametresComplementaireBase.parametres.critSec
		htp.Checked = parametresComplementaireBase.parametres.horsTP
		cmutuelle.Enabled = False
		' The call fills the doctor's name, first name and number and idpresc through ByRef
		' arguments. A positive idpresc becomes the current pathway.
		ssv_ecrans.decomp_traitant(nommed, prenommed, nummed, idpresc, i_var)
        decompTraitantFait = True
        If idpresc > 0 Then
            iEtatParcours = idpresc
        End If
		tNomMed.Text = nommed
		tPrenomMed.Text = prenommed
		tNumIdMed.Text = nummed

        initIMT()
        If parametresComplementaire.typeComplementaire <> 0 Then
            tident_cmu.Text = parametresComplementaire.parametres.contrat
        Else
            tident_cmu.Text = ""
        End If

        ' The flag is cleared before decomp_ald and the pathway buttons, so their change events
        ' run normally from here on.
        flg_maj_ecran = False
        decomp_ald()
        ' ChoixParcours is indexed from 1. When no pathway comes from the referring doctor, all
        ' buttons are unchecked and the "parcoursParDefaut" value from the tcecini file is used,
        ' with 3 when that key is absent.
        If (iEtatParcours > 0) Then
            ChoixParcours(iEtatParcours).Checked = True
        Else
            For i_var = 1 To ChoixParcours.Count
                ChoixParcours(i_var).Checked = False
            Next
            iEtatParcours = GetPrivateProfileInt("options", "parcoursParDefaut", 3, tcecini)
            ChoixParcours(iEtatParcours).Checked = True
        End If

        ' mise à jour du parcours coordination
        Dim sDateSoins As String
        sDateSoins = ""
        Dim sql As String
        sql = ""
        Dim lsparcours As List(Of String)
        ' The pathway list is fetched for the FSE date formatted as dd/MM/yyyy. Pathway button 11
        ' is shown only if at least one entry maps to Coordination.
        lsparcours = getListeParcours(sql, sDateSoins, False, True, False, False, strfse.facfse.ident.datfse.ToString("dd/MM/yyyy"))
        Dim bExistParcoursCoord As Boolean
        bExistParcoursCoord = False
        For i_var = 0 To lsparcours.Count - 1
            If Interface_entree_librairie.get_parcours_de_soins(lsparcours.Item(i_var)) = Strfse.ParcoursDeSoin.Coordination Then
                bExistParcoursCoord = True
            End If
        Next
        ChoixParcours(11).Visible = bExistParcoursCoord

        maj_check_traitant()

        ' PriseEnCharge follows the item data of the selected AMC piece, and only item data 3 sets
        ' it.
        If VB6.GetItemData(cpieceAMC, cpieceAMC.SelectedIndex) = 3 Then
            parametresComplementaire.parametres.PriseEnCharge = True
        Else
            parametresComplementaire.parametres.PriseEnCharge = False
        End If


        regime_alsace.Checked = strfse.facfse.ident.alsacemoselle = "O"
		
		maj_bouton()
        ' This form and retour_qr_code are registered with the QR reader form so a later read can
        ' call back into this screen.
        frmLectQrCode.frmQrCode.locSyncAMC = Me
        frmLectQrCode.frmQrCode.majIdPrescAMC = AddressOf retour_qr_code

        ' For a pending QR read with piece type 2, the card's complementary counts are zeroed so
        ' the card data is not reused. Then piece 2 is selected and the QR result applied.
        ' Resetting lireQrCode makes this run once.
        If lireQrCode Then
            If preferencesPatient.pieceAMC = 2 Then
                VITALE.cbenef(benec).nbmutuelle = 0
                VITALE.cbenef(benec).nbdonneescomp = 0
            End If
            bascombo.SelItem(CShort(2), cpieceAMC, -1)
            retour_qr_code()
            lireQrCode = False
        End If

        Me.Refresh()

	End Sub
	
	''' <summary>
	''' Only piece type 1 disables the AMC zones. Val gives 0 for an empty or non-numeric id, so
	''' those values leave the zones enabled. Enabled is toggled instead of Visible so that
	''' positions are not disturbed.
	''' </summary>
	Private Sub  maj_champs_AMC(ByRef id_piece As String)
		
		Dim zone_AMC_active As Boolean
		' Les zones AMC sont actives sauf pour le type de piece 1
		If Val(id_piece) = 1 Then
			zone_AMC_active = False
		Else
			zone_AMC_active = True
		End If
		
		
		' en agissant par douceur sur l'enable et non sur le visible ( pour ne pas perturber les position )
		t_ident_mutuelle.Enabled = zone_AMC_active
		cindic.Enabled = zone_AMC_active
		Ctypeservice.Enabled = zone_AMC_active
		tservice.Enabled = zone_AMC_active
		cSTS.Enabled = zone_AMC_active
		TcompEDI.Enabled = zone_AMC_active
		Tnumadherent.Enabled = zone_AMC_active
		TdatedebutAMC.Enabled = zone_AMC_active
		TIdassure.Enabled = zone_AMC_active
		TdatedebutAMC.Enabled = zone_AMC_active
		TdatefinAMC.Enabled = zone_AMC_active
		TTypeContrat.Enabled = zone_AMC_active
		Tidhote.Enabled = zone_AMC_active
		TcontratSP.Enabled = zone_AMC_active
		Tdomaine.Enabled = zone_AMC_active
		Troutage.Enabled = zone_AMC_active
		
	End Sub
	
	''' <summary>
	''' Restores the FSE mode saved in memPatientSsv_mode_fse, then reloads every field from the
	''' shared data, which discards the user's edits on screen.
	''' </summary>
	Private Sub  annule_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles annule.Click
        ssv_ecrans.mode_fse_patient = CType(memPatientSsv_mode_fse, structures_publiques_fse.eMode_fse)
		maj_ecran()
	End Sub
	
	
	''' <summary>
	''' Only the first character of the coverage code is replaced by the chosen ALD item data, and
	''' the rest is kept. For example, "10" with ALD item data 4 becomes "40".
	''' </summary>
	Private Sub  cald_ssv_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cald_ssv.SelectedIndexChanged
		If flg_selitem_click Or flg_maj_ecran Then Exit Sub
		If Len(t_code_couverture.Text) > 1 Then
			t_code_couverture.Text = VB6.GetItemData(cald_ssv, cald_ssv.SelectedIndex) & Mid(t_code_couverture.Text, 2)
		Else
			t_code_couverture.Text = VB6.GetItemData(cald_ssv, cald_ssv.SelectedIndex)
		End If
		maj_bouton()
		
	End Sub
	
	''' <summary>
	''' The centre list is rebuilt from num_regime and the selected fund, and num_caisse stays -1
	''' when no fund is selected. Each centre string goes through CInt for its item data, so a
	''' non-numeric centre string would raise an error.
	''' </summary>
	Private Sub  Ccaisse_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles ccaisse.SelectedIndexChanged
		If flg_selitem_click Then Exit Sub
		ccentre.Items.Clear()
		num_caisse = -1
		Dim centre_trouve As Boolean
		If ccaisse.SelectedIndex > -1 Then
			num_caisse = VB6.GetItemData(ccaisse, ccaisse.SelectedIndex)
			
			Dim lscentre As List(Of String) = Interface_entree_librairie.getCentresDeRegimeEtCaisse(num_regime, num_caisse)
			Dim i_centre As Integer
			For i_centre = 0 To lscentre.Count - 1
				ccentre.Items.Add(New VB6.ListBoxItem(lscentre(i_centre), CInt(lscentre(i_centre))))
			Next
			
			If Not centre_trouve Then
				ccentre.Items.Add(New VB6.ListBoxItem("???", 0))
			End If
			
			' The "349" entry is always appended last, and the first entry is selected by default.
			ccentre.Items.Add(New VB6.ListBoxItem("349", 349))
			ccentre.SelectedIndex = 0
		End If
		'mise a jour centre de gestion depuis la caisse
		
		
		If ccentre.Items.Count = 2 Then
			' When the library returns no centres, the list holds only "???" and "349", so index 1
			' selects 349.
			ccentre.SelectedIndex = 1
		End If
		maj_bouton()
	End Sub
	
	Private Sub  cexo_Click()
		maj_bouton()
	End Sub
	
	''' <summary>
	''' Selections made in code through SelItem are ignored. A user change only refreshes the
	''' buttons.
	''' </summary>
	Private Sub  Cgestion_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cgestion.SelectedIndexChanged
		If flg_selitem_click Then Exit Sub
		maj_bouton()
	End Sub
	
	''' <summary>
	''' As with the management combo, programmatic selections are skipped and only user changes
	''' re-run maj_bouton.
	''' </summary>
	Private Sub  cimmatriculation_SelectedIndexChanged(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cimmatriculation.SelectedIndexChanged
		If flg_selitem_click Then Exit Sub
		maj_bouton()
		
	End Sub
#End Region
	
	
End Class
