' Builds a plain-text report of the patient data held in the shared Vitale card structures and
' handles several commands of the MDI main form's menus. TextePatient reads the current
' beneficiary (selected by Cartevitale.benec) and translates codes through lookup tables opened on
' one reused DAO recordset. menu_outil_sesam_patient_Click places that report in the shared tampon
' slots before showing frmtexte. menu_aide_simu_Click toggles flg_ssv_ini and copies it into
' Medecin.flg_cps, which decides whether the report includes the AMO/AMC rights sections. Option
' Compare Text makes every string comparison here case-insensitive, so "a" matches "A" at the
' identification check.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Teleservices
Imports ZenveLio
Imports Cartevitale = Teleservices.structures_publiques_cartevitale
Partial Friend Class FrmMdi
	Inherits Form

	''' <summary>
	''' Builds the report by appending to the function's own return variable. flg_cps gates the
	''' rights and coverage block. A non-empty adressePatient replaces the address read from the
	''' card.
	''' </summary>
	Public Function TextePatient(ByVal flg_cps As Boolean, Optional ByRef adressePatient As String = "") As String
		TextePatient = ""
		Dim i As Short

		' This one recordset is reopened on a different lookup table before each group of
		' code_table calls, so each lookup depends on the table opened just before it.
		Dim rsComplementaire As DAO.Recordset
		rsComplementaire = Nothing
		If Cartevitale.vitale_presente = True Then
			TextePatient = TextePatient & "  Informations lues sur la carte Vitale" & vbCrLf & vbCrLf
		Else
			TextePatient = TextePatient & "  Informations mémorisées dans le dossier du Patient " & vbCrLf & vbCrLf
		End If
		TextePatient = TextePatient & " Type de carte Vitale.... "
		' Only type "1" gets a readable label; any other value appears only as the raw code in
		' brackets on the next line.
		If Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_TYPE_CARTE) = "1" Then
			TextePatient = TextePatient & "Carte Vitale de 1° génération"
		End If
		TextePatient = TextePatient & "   (" & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_TYPE_CARTE) & ")" & vbCrLf
		TextePatient = TextePatient & " Num de serie de la carte " & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_NUMERO_SERIE) & vbCrLf

		TextePatient = TextePatient & " Type d'immatriculation.. "
		If Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_TYPE_IDENTIFICATION) = "A" Then
			TextePatient = TextePatient & "Le n° d'immatriculation identifie l'assuré"
		ElseIf Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_TYPE_IDENTIFICATION) = "B" Then
			TextePatient = TextePatient & "Le n° d'immatriculation identifie l'ayant droit"
		Else
			TextePatient = TextePatient & "? ? ? ? ?"
		End If

		Dim regimeLib As String
		Dim caissegestionaireLib As String
		Dim codeGestionLib As String

		Call BaseUtil.OuvertureTable(db_com, rsComplementaire, "ssv_regime_base")
		' code_table translates the regime code through ssv_regime_base, and getLibelleCaisse then
		' receives that same recordset.
		regimeLib = ssv_ecrans.code_table(Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CODE_REGIME), rsComplementaire)
		caissegestionaireLib = ssv_ecrans.getLibelleCaisse(rsComplementaire)
		codeGestionLib = ""
		' This bracketed code closes the "Type d'immatriculation" line begun above; the table
		' opening in between adds no text.
		TextePatient &= "  (" & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_TYPE_IDENTIFICATION) & ")" & vbCrLf
		' The displayed NIR is the immatriculation number followed by its key, joined before
		' formatting.
		TextePatient &= " Num immatriculation .... " & BasChaine.AffichageFormatNumSecu(Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_NUMERO_IMMAT) & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CLE_MATRICULE)) & vbCrLf
		TextePatient &= " Regime ................. " & regimeLib & "    (" & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CODE_REGIME) & ")" & vbCrLf
		TextePatient &= " Caisse ................. " & caissegestionaireLib & "   (" & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CODE_REGIME) & " " & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CAISSE_GESTIONNAIRE) & " " & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CENTRE_GESTIONNAIRE) & ")" & vbCrLf
		TextePatient &= " Code gestion ........... " & codeGestionLib & "    (" & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CODE_REGIME) & " " & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CODE_GESTION) & ")" & vbCrLf

		' The organisme is looked up with a "regime/caisse" key, e.g. regime "01" and caisse "751"
		' give "01/751". The three raw codes follow in brackets.
		TextePatient = TextePatient & " Code organisme dest..... " & interface_entree_Transmission.getNomLisibleOrganisme(Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CODE_REGIME) & "/" & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CAISSE_GESTIONNAIRE)) & "   (" & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CODE_REGIME) & " " & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CAISSE_GESTIONNAIRE) & " " & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CENTRE_GESTIONNAIRE) & ")" & vbCrLf

		TextePatient = TextePatient & vbCrLf
		TextePatient = TextePatient & " Nom patronyme........... " & Cartevitale.VITALE.benef(Cartevitale.benec).Fields(Cartevitale.VITALE_NOM_PATRO) & vbCrLf
		TextePatient = TextePatient & " Prenom.................. " & Cartevitale.VITALE.benef(Cartevitale.benec).Fields(Cartevitale.VITALE_PRENOM) & vbCrLf
		' The menu caller always passes a non-empty string, because it appends a suffix to the
		' stored street, so from there the card's address field is not used.
		If adressePatient.Length > 0 Then
			TextePatient = TextePatient + " Adresse................. " & adressePatient & vbCrLf
		Else
			TextePatient = TextePatient + " Adresse................. " + Cartevitale.VITALE.benef(Cartevitale.benec).Fields(Cartevitale.VITALE_ADRESSE2) + vbCrLf
		End If
		' The birth date is shown converted by cvdatejjmmaaaa, followed by the raw card value in
		' brackets.
		TextePatient = TextePatient & " Date naissance.......... " & Vitale_function.cvdatejjmmaaaa(Cartevitale.VITALE.benef(Cartevitale.benec).Fields(Cartevitale.VITALE_DATE_NAISSANCE)) & "   (" & Cartevitale.VITALE.benef(Cartevitale.benec).Fields(Cartevitale.VITALE_DATE_NAISSANCE) & ")" & vbCrLf
		TextePatient = TextePatient & " Rang gemellaire......... " & Cartevitale.VITALE.benef(Cartevitale.benec).Fields(Cartevitale.VITALE_RANG_GEMELLAIRE) & vbCrLf

		' Reopens the shared recordset on the quality table before translating the beneficiary's
		' quality code.
		Call BaseUtil.OuvertureTable(db_com, rsComplementaire, "ssv_qualite_base")
		TextePatient = TextePatient & " Qualite................. " & ssv_ecrans.code_table(Cartevitale.VITALE.benef(Cartevitale.benec).Fields(Cartevitale.VITALE_QUALITE), rsComplementaire) & vbCrLf

		' When there are mutual entries, the last one (index nbmutuelle) supplies the guarantees.
		' The > 0 test skips the line when there are none.
		If Cartevitale.VITALE.cbenef(Cartevitale.benec).nbmutuelle > 0 Then
			TextePatient = TextePatient & " Garanties effectives.... " & Cartevitale.VITALE.cbenef(Cartevitale.benec).mutuelle(Cartevitale.VITALE.cbenef(Cartevitale.benec).nbmutuelle).Fields(Cartevitale.VITALE_MUT_GARANTIES) & vbCrLf
		End If
		If flg_cps Then
			TextePatient = TextePatient & " Droits à l'AMO.......... "
			' nbperdamo is converted with Val, so "2" runs i = 0 and 1 and prints perdamo(1) and
			' perdamo(2). Each period after the first starts a new line padded to sit under the
			' first one.
			For i = 0 To Val(Cartevitale.VITALE.cbenef(Cartevitale.benec).nbperdamo) - 1
				If i > 0 Then
					TextePatient = TextePatient & vbCrLf & "                           "
				End If
				TextePatient = TextePatient & "du " & Vitale_function.cvdatejjmmaaaa(Cartevitale.VITALE.cbenef(Cartevitale.benec).perdamo(i + 1).Fields(0)) & "   au   " & Vitale_function.cvdatejjmmaaaa(Cartevitale.VITALE.cbenef(Cartevitale.benec).perdamo(i + 1).Fields(1))
			Next
			TextePatient = TextePatient & vbCrLf
			' A non-empty AMC contract number selects the AMC parameter block; otherwise the
			' mutual rights periods are listed.
			If ssv_ecrans.parametresComplementaire.parametres.contrat <> "" Then
				TextePatient = TextePatient & " Droits à l'AMC.......... "
				TextePatient = TextePatient & "du " & ssv_ecrans.parametresComplementaire.parametres.debutValidite & "   au   " & ssv_ecrans.parametresComplementaire.parametres.finValidite
				TextePatient = TextePatient & vbCrLf
				TextePatient = TextePatient & " N° AMC ..................... " & ssv_ecrans.parametresComplementaire.parametres.contrat & vbCrLf
				TextePatient = TextePatient & " Code aiguillage STS ........ " & ssv_ecrans.parametresComplementaire.parametres.codeSTS & vbCrLf
				TextePatient = TextePatient & " Code routage ............... " & ssv_ecrans.parametresComplementaire.parametres.routage & vbCrLf
				TextePatient = TextePatient & " Identifiant hôte ........... " & ssv_ecrans.parametresComplementaire.parametres.hote & vbCrLf
				TextePatient = TextePatient & " Nom de domaine ............. " & ssv_ecrans.parametresComplementaire.parametres.domaine & vbCrLf
				TextePatient = TextePatient & " Indicateur de traitement ... " & ssv_ecrans.parametresComplementaire.parametres.indicateurDeTraitement & vbCrLf
				TextePatient = TextePatient & " Niveau de garantie ......... ????" & vbCrLf
				TextePatient = TextePatient & " Type de convention ......... " & ssv_ecrans.parametresComplementaire.parametres.type & vbCrLf

				' The NIR is rebuilt here exactly as in the header, and the AMC holder is shown as
				' the beneficiary's surname and first name.
				TextePatient = TextePatient & " NIR individuel ............. " & BasChaine.AffichageFormatNumSecu(Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_NUMERO_IMMAT) & Cartevitale.VITALE.assure.Fields(Cartevitale.VITALE_CLE_MATRICULE)) & vbCrLf
				TextePatient = TextePatient & " Identifiant assuré AMC ..... " & Cartevitale.VITALE.benef(Cartevitale.benec).Fields(Cartevitale.VITALE_NOM_PATRO) & " " & Cartevitale.VITALE.benef(Cartevitale.benec).Fields(Cartevitale.VITALE_PRENOM) & vbCrLf

			Else
				' gestion Mutuelle 
				TextePatient = TextePatient & " Droits Mutuelle .......... "
				' nbpermutuelle is converted with Val just like nbperdamo; "0" or an empty value
				' prints only the label.
				For ntour As Short = 0 To Val(Cartevitale.VITALE.cbenef(Cartevitale.benec).nbpermutuelle) - 1
					If ntour > 0 Then
						TextePatient = TextePatient & vbCrLf & "                           "
					End If
					' Like the AMO periods, the mutual's are read from index 1, hence ntour + 1.
					TextePatient = TextePatient & "du " & Vitale_function.cvdatejjmmaaaa(Cartevitale.VITALE.cbenef(Cartevitale.benec).perdmut(ntour + 1).Fields(Cartevitale.VITALE_MUT_DEBUTDROITS)) & "   au   " & Vitale_function.cvdatejjmmaaaa(Cartevitale.VITALE.cbenef(Cartevitale.benec).perdmut(ntour + 1).Fields(Cartevitale.VITALE_MUT_FINDROITS))
				Next
				TextePatient = TextePatient & vbCrLf
			End If
			TextePatient = TextePatient & vbCrLf
			' Opens the ALD table before the loop so that the ALD code of each coverage period
			' (field 2) is translated. Fields 0 and 1 are the dates and field 3 is printed raw.
			Call BaseUtil.OuvertureTable(db_com, rsComplementaire, "ssv_ald_base")
			For i = 0 To Val(Cartevitale.VITALE.cbenef(Cartevitale.benec).nbpercc) - 1
				TextePatient = TextePatient & "  Couvertures............. du " & Vitale_function.cvdatejjmmaaaa(Cartevitale.VITALE.cbenef(Cartevitale.benec).percc(i + 1).Fields(0)) & "   au   " & Vitale_function.cvdatejjmmaaaa(Cartevitale.VITALE.cbenef(Cartevitale.benec).percc(i + 1).Fields(1)) & vbCrLf
				TextePatient = TextePatient & "         Code ALD......... " & ssv_ecrans.code_table(Cartevitale.VITALE.cbenef(Cartevitale.benec).percc(i + 1).Fields(2), rsComplementaire) & vbCrLf
				TextePatient = TextePatient & "         Code situation... " & Cartevitale.VITALE.cbenef(Cartevitale.benec).percc(i + 1).Fields(3) & vbCrLf
			Next
			TextePatient = TextePatient & vbCrLf
			' Prints "yes" when the AMO reference date is not outside the beneficiary's AMO
			' rights, hence the Not.
			TextePatient = TextePatient & " Ouverture droits........ " & ssv_ecrans.code_oui_non(Not Interface_entree_librairie.referencehorsdroitsAMO(Cartevitale.date_de_reference_AMO, Cartevitale.vitale_presente, Cartevitale.benec)) & vbCrLf
			' voirald receives the AMO reference date as both date arguments, and its result is
			' translated through the ALD table.
			Call BaseUtil.OuvertureTable(db_com, rsComplementaire, "ssv_ald_base")
			TextePatient = TextePatient & " Code ald................ " & ssv_ecrans.code_table(Interface_entree_vitale.voirald(Cartevitale.benec, Cartevitale.date_de_reference_AMO, Cartevitale.date_de_reference_AMO), rsComplementaire) & vbCrLf
			TextePatient = TextePatient & " Code situation.......... " & interface_entree_vitale.getCodeSituationADate(Nothing) & vbCrLf
		Else
			' Without a CPS card only this notice is printed, and every rights and coverage line
			' above is skipped.
			TextePatient = TextePatient & "   Garanties non visibles car pas de carte CPS" & vbCrLf
		End If
		TextePatient = TextePatient & vbCrLf
		' Adds a tail that depends on the current FSE mode. Iris and sans-vitale print the same
		' supporting-document fields, secured mode prints the situation code of the last coverage
		' period (index nbpercc), and any other mode adds nothing.
		Select Case interface_entree_Transmission.getModeFseEnCours()
			Case structures_publiques_fse.eMode_fse.papier ' papier
				TextePatient = TextePatient & " Mode ................... Mode Papier" & vbCrLf
			Case structures_publiques_fse.eMode_fse.iris ' iris
				TextePatient = TextePatient & " Mode ................... Mode Iris" & vbCrLf
				TextePatient = TextePatient & " Nature de la piece...... " & Strfse.facfse.ident.code_piece_justificative & vbCrLf
				TextePatient = TextePatient & " Date de validité........ " & Strfse.facfse.ident.date_piece_justificative & vbCrLf
				TextePatient = TextePatient & " Origine de la pièce..... " & Strfse.facfse.ident.origine_piece_justificative & vbCrLf
				TextePatient = TextePatient & " Regime Alsace Moselle .. " & Strfse.facfse.ident.alsacemoselle & vbCrLf
			Case structures_publiques_fse.eMode_fse.sansvitale ' sans vitale
				TextePatient = TextePatient & " Mode ................... Mode Sans Vitale" & vbCrLf
				TextePatient = TextePatient & " Nature de la piece...... " & Strfse.facfse.ident.code_piece_justificative & vbCrLf
				TextePatient = TextePatient & " Date de validité........ " & Strfse.facfse.ident.date_piece_justificative & vbCrLf
				TextePatient = TextePatient & " Origine de la pièce..... " & Strfse.facfse.ident.origine_piece_justificative & vbCrLf
				TextePatient = TextePatient & " Regime Alsace Moselle .. " & Strfse.facfse.ident.alsacemoselle & vbCrLf
			Case structures_publiques_fse.eMode_fse.vitale ' vitale
				TextePatient = TextePatient & " Mode ................... Mode Sécurisé" & vbCrLf
				TextePatient = TextePatient & " Code couverture......... " & Cartevitale.VITALE.cbenef(Cartevitale.benec).percc(Cartevitale.VITALE.cbenef(Cartevitale.benec).nbpercc).Fields(3) & vbCrLf
		End Select
		' Ends the report with a blank line.
		TextePatient = TextePatient + vbCrLf

	End Function

	Public Sub menu_outil_sesam_patient_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_sesam_patient.Click
		' Fills the three shared tampon slots (kind, body text, title) before frmtexte is shown.
		tampon(0) = "vitale"
		' Line breaks in the stored street are turned into spaces so the address stays on one
		' report line. The label suffix ensures the card address is never used.
		tampon(1) = TextePatient(Medecin.flg_cps, Replace(Convert.ToString(tbPatient.Fields("adr_rue").Value), vbCrLf, " ") & " (Mémorisé dans le dossier du Patient)")
		tampon(2) = "Informations Carte Sesam Vitale"
		bascommun_frm.AffichageFrm(frmtexte)

	End Sub
	Public Sub menu_prescription_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_prescription.Click

		' Enables the personal-list entry only when the active child form is named frmdocument or
		' frmordonnance. AndAlso prevents reading Name when there is no active child.
		Menu_prescription_listeperso.Enabled = ActiveMdiChild IsNot Nothing AndAlso (ActiveMdiChild.Name = "frmdocument" Or ActiveMdiChild.Name = "frmordonnance")

	End Sub
	Public Sub menu_fichier_quitter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_fichier_quitter.Click
		' Runs the File menu handler first so the enabled state of Quit is up to date. A disabled
		' Quit then stops here.
		menu_fichier_Click(eventSender, eventArgs)
		If Not menu_fichier_quitter.Enabled Then Exit Sub
		' The static flag blocks re-entry while DoEvents lets queued clicks run. It is cleared at
		' the end of the handler.
		Static bw As Boolean
		If bw Then Exit Sub
		bw = True
		System.Windows.Forms.Application.DoEvents()

		' The menu number selects the form to open: 0 opens 112 and 1 to 6 all open 212. Any other
		' value only calls sp_arret(1), and only in debug mode.
		Select Case bascommun_frm.NumMenu
			Case Is = 0
				basaltyse.appel_frm_menu(112)
			Case Is = 1
				basaltyse.appel_frm_menu(212)
			Case Is = 2
				basaltyse.appel_frm_menu(212)
			Case Is = 3
				basaltyse.appel_frm_menu(212)
			Case 4, 5, 6
				basaltyse.appel_frm_menu(212)
			Case Else
				If flg_debug Then
					sp_arret(1)
				End If
		End Select
		bw = False
	End Sub
	Public Sub menu_outil_reparation_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_reparation.Click
		' Opens menu form 102.
		basaltyse.appel_frm_menu(102)
	End Sub
	Public Sub menu_aide_simu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_aide_simu.Click

		' Toggles the Sesam Vitale state. Turning it on shows a message on frmmenu, and turning it
		' off resets the situations to a one-element array with NumSituation 0.
		If Not flg_ssv_ini Then
			frmmenu.TMessage.Text = "Teltarex initialise Sesam Vitale . . . . ."
			frmmenu.LMessage.Visible = True
			frmmenu.LMessage.Refresh()

			flg_ssv_ini = True

		Else

			Medecin.Situations = New TypeSituation(0) {}
			Medecin.NumSituation = 0

			flg_ssv_ini = False
		End If

		' The caption is refreshed only after flg_ssv_ini has been changed.
		maj_FrmMdi_caption()

		' Medecin.flg_cps follows the new state, so a later patient report shows the rights
		' sections only while the state is on.
		Medecin.flg_cps = flg_ssv_ini

		If Not flg_ssv_ini Then
			' Bouton_7 is enabled exactly when the state is on.
			frmmenu._Bouton_7.Enabled = False
		Else
			frmmenu._Bouton_7.Enabled = True
		End If


	End Sub
	Public Sub menu_stock_approvisioner_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_stock_approvisioner.Click


		' This is a late-bound call (allowed by Option Strict Off), so an active child must exist
		' and expose ExecuteMenuStock at run time.
		CObj(ActiveMdiChild).ExecuteMenuStock("approvisioner")



	End Sub
	Public Sub menu_outil_telephone_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_telephone.Click
		' Opens menu form 211.
		basaltyse.appel_frm_menu(211)
	End Sub
	Public Sub menu_outil_texte_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_texte.Click
		' Sets the tampon slots to "fichier" and an empty body before calcul_num_frmedit picks the
		' editor form number to open.
		tampon(0) = "fichier"
		tampon(1) = ""
		basaltyse.appel_frm_menu(calcul_num_frmedit, True)

	End Sub
	Public Sub menu_edition_couleur_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_couleur.Click
		' Forwards to the editor's colour handler with no sender.
		EDITRTF.Cmdcolors_Click((Nothing), eventArgs)
	End Sub
	Public Sub menu_edition_gras_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_gras.Click
		' Inverts the Bold toggle's Checked state on EDITRTF. The italic and underline handlers
		' below work the same way on their own toggles.
		EDITRTF.Bold.Checked = Not EDITRTF.Bold.Checked
	End Sub
	Public Sub menu_edition_italique_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_italique.Click
		EDITRTF.Italic.Checked = Not EDITRTF.Italic.Checked
	End Sub
	Public Sub menu_edition_souligne_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_edition_souligne.Click
		EDITRTF.Under.Checked = Not EDITRTF.Under.Checked
	End Sub
End Class
