' Loads and edits the coverage part of the patient screen. decomp_ald reads the packed strings
' stored in the patient record's ald, amo, amc, carnet and confidentiel fields into the form's
' controls. The event handlers write the user's choices into
' ssv_ecrans.parametresComplementaire.parametres, preferencesPatient and facfse.ident, then call
' maj_ecran or maj_bouton to refresh the screen. Many handlers check flg_maj_ecran and skip
' writing back while it is set, so refreshing the screen from code does not feed the displayed
' values back into the parameters. Each date box follows the same pattern: Enter stores the text
' in Tag, KeyPress and KeyUp go through date_keypress and date_keyup, and Leave goes through
' date_lostfocus.
Option Compare Text
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices
Imports ZenveLio

Partial Friend Class frmiris
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Fills the ALD, AMO, AMC and carnet controls from the current patient record. Each string is
	''' taken piece by piece with repeated Extr or ExtrNum calls on ct, so the order of the
	''' statements must follow the layout of the stored string. Because of On Error Resume Next, a
	''' null field or a failed CInt skips only that statement, and a malformed string can leave the
	''' controls partly filled without raising an error.
	''' </summary>
	Private Sub decomp_ald()
		On Error Resume Next
		Dim str As Object
		Dim ct As String
		Dim cn As String
		Dim ck As Short
		Dim p As Integer
		
		str = BasCommun.tbPatient.Fields("ald").Value
		ct = BasChaine.Reduc(str, 0)
		dateExpAld = Teleservices.StringUtil.Extr(ct, 0)
		dateRefusAld = Teleservices.StringUtil.Extr(ct, 0)
		cn = Teleservices.StringUtil.Extr(ct, 0)
		' Makes a first pass over the three ALD slots. Each combo is reloaded from the pat_b_ald
		' list before the item whose data equals the next stored number is selected.
		For ck = 0 To 2
			boite_load(cald(ck), "pat_b_ald")
			p = CInt(Teleservices.StringUtil.ExtrNum(ct, 0))
			SelItem(p, cald(ck), -1)
		Next ck
		medecinAld = CInt(Teleservices.StringUtil.ExtrNum(ct, 0))
		commentaire.Text = Teleservices.StringUtil.Extr(ct, 0)
		
		' Makes a second pass over the same three slots, reading four pieces per slot in this
		' order: the CIM10 id, the start date, the end date and the doctor.
		For ck = 0 To 2
			p = CInt(Teleservices.StringUtil.ExtrNum(ct, 0))
			' An id of zero or less means no code, so the combo text is cleared. A positive id is
			' selected if the combo already lists it; otherwise a new entry is added. For example,
			' if p is 1234 and no item has ItemData 1234, the label is looked up through vidal,
			' added, tagged with 1234 and selected.
			If (p > 0) Then
				Dim item As Object
				Dim lNewItem As Boolean
				Dim lIdCim10 As Integer
				
				lNewItem = True
				For	Each item In ccim(ck).Items
					If item.ItemData = p Then lNewItem = False
				Next 
				
				If lNewItem = True Then
					' The index returned by Add is kept so the same row can be given its item data
					' and then selected.
					lIdCim10 = ccim(ck).Items.Add(vidal.interface_vidal.getCim10ParCode(vidal.interface_vidal.getCim10ParId(p)))
					Call SetItemData(ccim(ck), lIdCim10, p)
					ccim(ck).SelectedIndex = lIdCim10
				Else
					SelItem(p, ccim(ck), -1)
				End If
			Else
				ccim(ck).Text = ""
			End If
			debald(ck).Text = Teleservices.StringUtil.Extr(ct, 0)
			finald(ck).Text = Teleservices.StringUtil.Extr(ct, 0)
			SelItem((Teleservices.StringUtil.ExtrNum(ct, 0)), medald(ck), -1)
		Next ck
		
		
		' From the amo string, the first piece goes to the date box and the second to the fund
		' box.
		str = BasCommun.tbPatient.Fields("amo").Value
		ct = BasChaine.Reduc(str, 0)
		date_amo.Text = Teleservices.StringUtil.Extr(ct, 0)
		caisse_amo.Text = Teleservices.StringUtil.Extr(ct, 0)
		cn = Teleservices.StringUtil.Extr(ct, 0)
		' From the amc string, the end date comes first, then the text for camc.
		str = BasCommun.tbPatient.Fields("amc").Value
		ct = BasChaine.Reduc(str, 0)
		date_fin_cmu.Text = Teleservices.StringUtil.Extr(ct, 0)
		
		' The pat_b_amg list is loaded before the text is set, so the combo already holds its
		' choices when the stored value is placed in it.
		boite_load(camc, "pat_b_amg")
		camc.Text = Teleservices.StringUtil.Extr(ct, 0)
		
		' The carnet string holds the synthesis date, the send date, the fund, the doctor number
		' and then eight dates, which go into tdate(0) to tdate(7) in order.
		str = BasCommun.tbPatient.Fields("carnet").Value
		ct = BasChaine.Reduc(str, 0)
		Date_synthese.Text = Teleservices.StringUtil.Extr(ct, 0)
		date_envoi.Text = Teleservices.StringUtil.Extr(ct, 0)
		
		boite_load(carnet_caisse, "pat_b_caisse")
		carnet_caisse.Text = Teleservices.StringUtil.Extr(ct, 0)
		SelItem((Teleservices.StringUtil.ExtrNum(ct, 0)), medecin_carnet, -1)
		
		For ck = 0 To 7
			tdate(ck).Text = Teleservices.StringUtil.Extr(ct, 0)
		Next ck
		
		' The box is checked only when aldfse is exactly "O".
		SSALDPapier.Checked = (facfse.ident.aldfse = "O")
		confidentiel.Text = BasCommun.tbPatient.Fields("confidentiel").Value
	End Sub
	
	
	
	''' <summary>
	''' When the screen is not being refreshed from code, the AMC box sets or clears the
	''' complementary contract. A pieceAMC preference of 1 forces the box off. A checked box, or a
	''' two-character contract type, copies the mutuelle identifier into contract and clears the
	''' routing. Otherwise contract is emptied and the routing becomes "RO".
	''' </summary>
	Private Sub AMC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles AMC.Click
		If flg_maj_ecran = False Then
			If Val(preferencesPatient.pieceAMC) = 1 Then
				AMC.Checked = False
			End If
			If (AMC.Checked = True) Or (TTypeContrat.Text.Length = 2) Then
				ssv_ecrans.parametresComplementaire.parametres.contrat = t_ident_mutuelle.Text
				Troutage.Text = ""
			Else
				If TTypeContrat.Text.Length <> 2 Then
					ssv_ecrans.parametresComplementaire.parametres.contrat = ""
					Troutage.Text = "RO"
				End If
			End If
		End If
		' The indicator list is rebuilt from the box's state on every click, even during a
		' refresh.
		init_cindicateur(cindic, AMC.Checked)
		
	End Sub
	
	
	
	Private Sub bblocAMC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bblocAMC.Click
		' Toggles the forced-mutuelle flag, then redraws the buttons so they show the new state.
		facfse.ident.mutuelleforcee = Not (facfse.ident.mutuelleforcee)
		maj_bouton()
	End Sub
	
	
	
	''' <summary>
	''' Opens fmajcomp as a modal dialog prefilled with the mutuelle identifier, and disposes of it
	''' once the dialog is closed.
	''' </summary>
	Private Sub bconv_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bConv.Click
		Dim frm As New fmajcomp
		frm.Text1.Text = t_ident_mutuelle.Text
		frm.ShowDialog()
		frm.Dispose()
		
		frm = Nothing
		
	End Sub
	
	
	
	
	Private Sub bRegroupe_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bRegroupe.Click
		' The action is set before the form is shown.
		frmrconvention.action = "regroupe"
		AffichageFrm(frmrconvention, Nothing, False)
		
	End Sub


	
	
	''' <summary>
	''' Changes the century of the birth date, which is assumed to be dd/mm/yyyy text. For example,
	''' "12/03/1925" with "20" entered gives Left 6 "12/03/" plus "20" plus Right 2 "25", which is
	''' "12/03/2025".
	''' </summary>
	Private Sub BtnSiecle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnSiecle.Click
		Dim newdatenais, Siecle, Siecleoriginal As String
		
		If Not IsDate(date_naiss.Text) Then Exit Sub
		Siecle = VB.Left(CStr(Year(CDate(date_naiss.Text))), 2)
		Siecle = InputBox("Veuillez saisir le siècle de naissance du Patient :", "Modification du siècle", Siecle)
		If Siecle <> "" Then
			If IsNumeric(Siecle) = True Then
				newdatenais = VB.Left(date_naiss.Text, 6) & Siecle & VB.Right(date_naiss.Text, 2)
				' The change is applied only if the century is at least 18, the new date is not in
				' the future and the century actually differs. CDate here runs without error
				' handling.
				If Val(Siecle) >= 18 And CDate(newdatenais) <= Today And VB.Left(CStr(Year(CDate(date_naiss.Text))), 2) <> Siecle Then
					Siecleoriginal = date_naiss.Text
					date_naiss.Text = VB.Left(date_naiss.Text, 6) & Siecle & VB.Right(date_naiss.Text, 2)
					maj_enr(False, True)
					' The patient form is given the birth date from the card beneficiary and
					' saved. If its year still equals the year before the change, the edit is
					' undone in date_naiss.
					frmfpatient.date_nais.Text = cvdatejjmmaaaa(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE))
					Call frmfpatient.enregistre_Click()
					If VB.Right(frmfpatient.date_nais.Text, 4) = VB.Right(Siecleoriginal, 4) Then
						date_naiss.Text = Siecleoriginal
					End If
				End If
			End If
		End If
		
	End Sub
	
	
	
	Private Sub caccord_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles caccord.SelectedIndexChanged
		
		If caccord.SelectedIndex > -1 Then
			
		End If
	End Sub
	
	
	
	''' <summary>
	''' KeyData divided by &amp;H10000 moves the Shift, Ctrl and Alt bits down to 1, 2 and 4. For
	''' example, Ctrl+Enter (&amp;H2000D) gives 2.
	''' </summary>
	Private Sub caisse_amo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles caisse_amo.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		boite_keydown(KeyCode, Shift, caisse_amo)
	End Sub
	
	
	
	Private Sub ccaisse_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ccaisse.TextChanged
		maj_bouton()
	End Sub
	
	
	''' <summary>
	''' The label comes from the insured person's regime, fund and centre fields, not from the
	''' centre combo's own value. Two fixed combinations get fixed labels; any other is looked up by
	''' joining the three codes.
	''' </summary>
	Private Sub ccentre_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ccentre.SelectedIndexChanged
		Dim libelle_ As String
		
		If VITALE.assure.Fields(VITALE_CODE_REGIME) = "01" And VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "999" And VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "9999" Then
			libelle_ = "Serveur GIE SESAM-VITALE"
		Else
			If VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "349" Or VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "0349" Then
				libelle_ = "Serveur Test CNDA"
			Else
				libelle_ = interface_entree_Transmission.getNomLisibleOrganisme(VITALE.assure.Fields(VITALE_CODE_REGIME) & VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE))
			End If
		End If
		libelle.Text = libelle_
		' FromOle(0) is black and &HFF is red in OLE BGR order, so the centre turns red when no
		' label was found.
		ccentre.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
		If libelle.Text = "" Then
			ccentre.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
		End If
		maj_bouton()
	End Sub
	
	
	Private Sub ccentre_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles ccentre.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' The helper may set KeyAscii to 0 to reject a character, and marking the event handled
		' then keeps that character out of the box.
		ctrl_texte_keypress(ccentre, KeyAscii, 4, "N", 0, 0)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	
	''' <summary>
	''' CheckOui and CheckNon act as an exclusive pair, although both can be left unchecked.
	''' flg_verrou stops the change made to the other box from running enr_traitant a second time.
	''' </summary>
	Private Sub CheckNon_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckNon.CheckStateChanged
		If Not flg_verrou Then
			flg_verrou = True
			If CheckOui.CheckState = System.Windows.Forms.CheckState.Checked Then
				CheckOui.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			enr_traitant()
			flg_verrou = False
		End If
	End Sub
	
	
	
	Private Sub CheckOui_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckOui.CheckStateChanged
		If Not flg_verrou Then
			flg_verrou = True
			If CheckNon.CheckState = System.Windows.Forms.CheckState.Checked Then
				CheckNon.CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			enr_traitant()
			flg_verrou = False
		End If
	End Sub
	
	
	''' <summary>
	''' Stores the first two characters of the selected item's data as the treatment indicator. For
	''' example, item data 1203 gives "12". Nothing is written while no item is selected.
	''' </summary>
	Private Sub cindic_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cindic.TextChanged
		If flg_maj_ecran = False Then
			If cindic.SelectedIndex = -1 Then
				Exit Sub
			End If
			ssv_ecrans.parametresComplementaire.parametres.indicateurDeTraitement = VB.Left(CStr(GetItemData(cindic, cindic.SelectedIndex)), 2)
			
		End If
	End Sub
	
	
	Private Sub cindic_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cindic.SelectedIndexChanged
		If flg_maj_ecran = False Then
			If cindic.SelectedIndex > -1 Then
				ssv_ecrans.parametresComplementaire.parametres.indicateurDeTraitement = VB.Left(CStr(GetItemData(cindic, cindic.SelectedIndex)), 2)
				ToolTip1.SetToolTip(cindic, cindic.Text)
			End If
		End If
	End Sub
	
	
	''' <summary>
	''' Every keystroke is dropped, so the indicator can only be chosen from the list.
	''' </summary>
	Private Sub cindic_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cindic.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub cindic_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cindic.Leave
	End Sub
	
	
	''' <summary>
	''' Updates the coverage situation, then builds the coverage code. It is "1" if the paper ALD
	''' box is checked or voirald returns a non-zero value, otherwise "0", followed by the
	''' beneficiary's situation code.
	''' </summary>
	Private Sub cLibExo_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cLibExo.SelectedIndexChanged
		ToolTip1.SetToolTip(cLibExo, cLibExo.Text)
		
		Call interface_entree_vitale.updateCodeCouvertureSituation("", cLibExo.SelectedIndex, True)
		
		Dim codeCouverture As String = "0"
		
		If SSALDPapier.Checked Or Val(interface_entree_vitale.voirald(benec, date_de_reference_AMO, date_de_reference_AMO)) Then
			codeCouverture = "1"
		End If
		
		preferencesPatient.code_situation = VITALE.benef(benec).Fields(VITALE_SITUATION)
		t_code_couverture.Text = Trim(codeCouverture & VITALE.benef(benec).Fields(VITALE_SITUATION))
		
		' A situation ending in 05 or 06 sets alsacemoselle to "O" and checks the box. Any other
		' ending only unchecks the box.
		If Val(VB.Right(preferencesPatient.code_situation, 2)) = 5 Or Val(VB.Right(preferencesPatient.code_situation, 2)) = 6 Then
			facfse.ident.alsacemoselle = "O"
			regime_alsace.CheckState = System.Windows.Forms.CheckState.Checked
		Else
			regime_alsace.CheckState = System.Windows.Forms.CheckState.Unchecked
		End If
		
		Call maj_bouton()
	End Sub
	
	
	Private Sub CMedTrait_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles CMedTrait.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		boite_keydown(KeyCode, Shift, CMedTrait)
	End Sub
	
	
	
	''' <summary>
	''' Skipped while the screen is refreshed from code. Any selection clears the identifier, takes
	''' the item data as the contract, reloads the contract and redraws the screen. Index 0 also
	''' unchecks both AMC rights boxes after that.
	''' </summary>
	Private Sub cmutuelle_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmutuelle.SelectedIndexChanged
		If flg_maj_ecran = False Then
			t_ident_mutuelle.Text = ""
			If cmutuelle.SelectedIndex > -1 Then
				ssv_ecrans.parametresComplementaire.parametres.contrat = GetItemData(cmutuelle, cmutuelle.SelectedIndex)
				Call interface_entree_vitale.verification_contrat_complementaire_chargement(False, False, ssv_ecrans.parametresComplementaire.parametres)
				Call maj_ecran()
			End If
			If cmutuelle.SelectedIndex = 0 Then
				droits_amc(0).CheckState = System.Windows.Forms.CheckState.Unchecked
				droits_amc(1).CheckState = System.Windows.Forms.CheckState.Unchecked
			End If
			Call maj_bouton()
		End If
	End Sub
	
	
	Private Sub confidentiel_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles confidentiel.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		Call GestionFontSize(confidentiel, KeyCode, 2)
	End Sub
	
	
	
	''' <summary>
	''' Records the chosen AMC document in the preferences. Switching to value 1 first resets the
	''' AMO forcing count and array.
	''' </summary>
	Private Sub cpieceAMC_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cpieceAMC.SelectedIndexChanged
		If cpieceAMC.SelectedIndex > -1 Then
			Dim flg_maj_etat_AMC As Boolean
			
			If preferencesPatient.pieceAMC <> CStr(GetItemData(cpieceAMC, cpieceAMC.SelectedIndex)) Then
				If GetItemData(cpieceAMC, cpieceAMC.SelectedIndex) = 1 Then
					facfse.ident.nbforcageFACAMO = 0
					ReDim facfse.ident.forcageFACAMO(0)
				End If
			End If
			
			preferencesPatient.pieceAMC = CStr(GetItemData(cpieceAMC, cpieceAMC.SelectedIndex))
			' Value 1 copies the parameters from the card set. Any other value, outside a refresh,
			' keeps the current parameters when value 0 comes with a positive contract. Otherwise
			' it resets them from the base set, with rights enabled and type 0. maj_ecran is
			' called again afterwards, so the value 0 case with a contract redraws the screen
			' twice.
			If GetItemData(cpieceAMC, cpieceAMC.SelectedIndex) = 1 Then
				ssv_ecrans.parametresComplementaire = dupliquerParametres(ssv_ecrans.parametresComplementaireCarte)
				If flg_maj_ecran = False Then
					maj_ecran()
				End If
			Else
				If flg_maj_ecran = False Then
					flg_maj_etat_AMC = True
					If GetItemData(cpieceAMC, cpieceAMC.SelectedIndex) = 0 Then
						If Val(ssv_ecrans.parametresComplementaire.parametres.contrat) > 0 Then
							flg_maj_etat_AMC = False
							maj_ecran()
						End If
					End If
					
					If flg_maj_etat_AMC = True Then
						droits_amc(1).Enabled = True
						ssv_ecrans.parametresComplementaire = dupliquerParametres(ssv_ecrans.parametresComplementaireBase)
						ssv_ecrans.parametresComplementaire.possedeDesDroitsComplementairesADateRefAMCb = True
						ssv_ecrans.parametresComplementaire.typeComplementaire = 0
					End If
					maj_ecran()
				End If
			End If
		End If
		init_cindicateur(cindic, AMC.CheckState)
	End Sub
	
	
	''' <summary>
	''' Items whose text starts with "U" cannot be chosen, and the selection is reset. The -1 this
	''' sets raises the event again, but the index check makes that second call do nothing. Any
	''' other item stores its first character as the STS code.
	''' </summary>
	Private Sub cSTS_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cSTS.SelectedIndexChanged
		If flg_maj_ecran = False Then
			If cSTS.SelectedIndex > -1 Then
				If VB.Left(GetItemString(cSTS, cSTS.SelectedIndex), 1) = "U" Then
					cSTS.SelectedIndex = -1
					Exit Sub
				End If
				ssv_ecrans.parametresComplementaire.parametres.codeSTS = VB.Left(GetItemString(cSTS, cSTS.SelectedIndex), 1)
				ToolTip1.SetToolTip(cSTS, cSTS.Text)
			End If
		End If
	End Sub
	
	
	''' <summary>
	''' Back or Delete clears the selection. Because the resulting -1 is ignored by the change
	''' handler, the stored codeSTS is left unchanged.
	''' </summary>
	Private Sub cSTS_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cSTS.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		If KeyCode = Keys.Back Or KeyCode = Keys.Delete Then
			cSTS.SelectedIndex = -1
		End If
	End Sub
	
	
	Private Sub Ctypeservice_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ctypeservice.SelectedIndexChanged
		
	End Sub
	
	
	''' <summary>
	''' date_keypress may zero KeyAscii to reject a key, and the zero value then marks the event
	''' handled.
	''' </summary>
	Private Sub date_amo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles date_amo.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call date_keypress(date_amo, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	
	Private Sub date_amo_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles date_amo.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		date_keyup(date_amo)
	End Sub
	
	
	Private Sub date_envoi_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles date_envoi.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		date_keypress(date_envoi, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	
	Private Sub date_envoi_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles date_envoi.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		date_keyup(date_envoi)
	End Sub
	
	
	''' <summary>
	''' Unlike the AMO and CMU date boxes, leaving this box does not redraw the buttons.
	''' </summary>
	Private Sub date_envoi_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_envoi.Leave
		date_lostfocus(date_envoi, Nothing, Nothing, Nothing)
	End Sub
	
	
	''' <summary>
	''' The text on entry is kept in Tag for use when the box is left.
	''' </summary>
	Private Sub date_envoi_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_envoi.Enter
		date_envoi.Tag = date_envoi.Text
	End Sub
	
	
	Private Sub date_amo_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_amo.Leave
		date_lostfocus(date_amo, Nothing, Nothing, Nothing)
		Call maj_bouton()
	End Sub
	
	
	Private Sub date_amo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_amo.Enter
		date_amo.Tag = date_amo.Text
	End Sub
	
	
	''' <summary>
	''' One handler serves the whole cald control array, and GetIndex finds which combo raised the
	''' key.
	''' </summary>
	Private Sub cald_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cald.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim index As Short = cald.GetIndex(eventSender)
		
		If KeyCode = Keys.Back Or KeyCode = Keys.Delete Then
			cald(index).SelectedIndex = -1
		End If
	End Sub
	
	
	Private Sub date_fin_cmu_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_fin_cmu.Enter
		date_fin_cmu.Tag = date_fin_cmu.Text
	End Sub
	
	
	Private Sub date_fin_cmu_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles date_fin_cmu.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		date_keypress(date_fin_cmu, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	
	Private Sub date_fin_cmu_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles date_fin_cmu.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		date_keyup(date_fin_cmu)
	End Sub
	
	
	''' <summary>
	''' Leaving this box checks the date and then refreshes the buttons, which may depend on the CMU
	''' end date.
	''' </summary>
	Private Sub date_fin_cmu_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles date_fin_cmu.Leave
		date_lostfocus(date_fin_cmu, Nothing, Nothing, Nothing)
		Call maj_bouton()
	End Sub
	
	
	Private Sub Date_synthese_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Date_synthese.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		date_keypress(Date_synthese, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	
	Private Sub Date_synthese_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Date_synthese.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		date_keyup(Date_synthese)
	End Sub
End Class
