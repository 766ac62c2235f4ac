Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports CTRLTeltarex
Imports ZenveLio
Imports Teleservices
Imports ZenveLio.structures_publiques_fse


Partial Friend Class frmconsult
	Inherits System.Windows.Forms.Form

	'variable du nombre de données de la consult
	
	
	Private Function CalculImc(ByRef taille As String, ByRef Poids As String) As String
		On Error Resume Next
		CalculImc = ""
		'  Cette fonction calcule l'imc à partir du poids et de la taille
		'  Entrée :    le poids en Kg
		' taille en cm
		' sortie : l'imc
		If IsNumeric(Poids) Then
			If IsNumeric(taille) Then
				' Weight in kg times 10000 over the square of the height in cm gives the BMI. For
				' example, 70 kg and 175 cm gives 700000 / 30625 = 22.857, shown as "22.9".
				CalculImc = VB6.Format(CDbl(Poids) * 10000 / (CDbl(taille) * CDbl(taille)), "0.0")
				' Results above 100 are blanked because they cannot be real. A height typed in
				' metres is one cause: 70 kg and 1.75 gives about 228571.
				If Val(CalculImc) > 100 Then CalculImc = ""
			End If
		End If
	End Function
	
	Public Function ctrl_eff_enr(ByRef n As Integer, Optional ByRef f As Object = Nothing) As Boolean
		
		ctrl_eff_enr = communTeltarex.ctrl_efface_consult(n, f)
	End Function
	
	Public Function eff_enr(ByVal Numconsult As Integer, Optional ByRef FlgEffaceConsultJour As Object = Nothing) As Boolean
		
		eff_enr = communTeltarex.efface_consult(Numconsult, FlgEffaceConsultJour)
	End Function
	
	Public Function item_combo(ByRef c As ComboBox) As String
		Select Case c.Name
			Case "cnom"
				Dim tb As DAO.Recordset = Nothing
				OuvertureTableClone(tb, tbMedecin)
				SelEnrTb(consult.Fields("num_medecin").Value, tb, IdErreurSelEnrTbMessageEtEnr0, "")
				' Each entry reads as date, doctor initials and name. Debug mode appends the visit
				' number.
				item_combo = VB6.Format(consult.Fields("date").Value, "dd/mm/yy") & (" - " + tb.Fields("initiale").Value + " - " + Reduc(consult.Fields("nom").Value, 0))
				tb.Close()
				If flg_debug Then
					item_combo = CStr(item_combo & consult.Fields("num").Value)
				End If
			Case "consult_precedente"
				item_combo = PrixCadre(consult.Fields("montant").Value / 100, Nothing, Nothing, Nothing, Nothing, "") & " " & Reduc(consult.Fields("nomenclature").Value, 0)
			Case Else
				item_combo = ""
		End Select
	End Function
	
	Public Function item_combo_nomenclaure(ByRef tb As DAO.Recordset) As String
		item_combo_nomenclaure = CStr(tb.Fields("nom").Value)
		' Amounts are stored in cents, so 2500 is shown as 25.00.
		item_combo_nomenclaure = item_combo_nomenclaure & "        " & PrixCadre(tb.Fields("montant").Value / 100, Nothing, Nothing, Nothing, Nothing, "")
		' The second amount is shown in brackets only when montant_ss differs from montant.
		If tb.Fields("montant_ss").Value <> tb.Fields("montant").Value Then
			item_combo_nomenclaure = item_combo_nomenclaure & "   ( " & PrixCadre(tb.Fields("montant_ss").Value / 100, Nothing, Nothing, Nothing, Nothing, "") & " )"
		End If
		If flg_debug Then item_combo_nomenclaure = item_combo_nomenclaure & "  " & tb.Fields("num").Value
	End Function
	
	Public Sub maj_flg_protection(ByRef flg_protection As Boolean)
		ssv_ecrans.flg_protection = flg_protection
		' The visit stays editable only for the current doctor or the desynchronised doctor.
		If Medecin.NumMedecin <> consult.Fields("num_medecin").Value And ssv_ecrans.Medecin_desynchro.NumMedDesynchro <> consult.Fields("num_medecin").Value Then
			ssv_ecrans.flg_protection = True
		End If
		' Any error reading impaye is ignored and leaves the flag as it was.
		Try 
			If impaye.Fields("num_recette").Value > 1 Then
				ssv_ecrans.flg_protection = True
			End If
		Catch ex As Exception
		End Try
		'si la consult en cour et la consult en cour a déjà été transmise alors active protection
		If num_consult <> consult.Fields("num").Value And interface_entree_Transmission.getModeFseEnCours() > 0 Then
			'une lecture carte Vitale a été faite
			If interface_entree_Transmission.getModeFseEnCours() <> ssv_ecrans.mode_fse_patient Then
				'Remarque du dev original: le cas suivant peut arriver mais ce n'est pas grave?
				'remarque: La sous condition suivante (modefseSésam et mode_facturation_fse) ne semble pas utile
				If interface_entree_Transmission.getModeFseEnCours() = structures_publiques_fse.eMode_fse.modeFseSesam And ssv_ecrans.mode_fse_patient = structures_publiques_fse.eMode_fse.mode_facturation_fse Then
				Else
					ssv_ecrans.flg_protection = True 'si une Interrogation Vitale : paiement FSE ou teleregelemnt -> impossible de modifier la FSE
				End If
			End If
			' This is a text comparison, so sDateJour must use the same dd/MM/yyyy form.
			If Strfse.facfse.ident.datfse.ToString("dd/MM/yyyy") = sDateJour Then
			Else
				'la fse n'est pas du jour en cours -> protection active
				ssv_ecrans.flg_protection = True
			End If
		End If
		
		
		' Codes of -1 or below and codes 0 to 2 leave the flag as computed. Code 5 locks only when
		' a receipt number above 1 exists. Every other code always locks editing.
		Select Case CObj(consult.Fields("code_consult").Value)
			Case Is <= -1
			Case 0, 1, 2
			Case 5
				Try
					If impaye.Fields("num_recette").Value > 1 Then
						ssv_ecrans.flg_protection = True
					End If
				Catch ex As Exception
				End Try
			Case Else
				ssv_ecrans.flg_protection = True
		End Select
		If VersionTeltarex = 0 Then ssv_ecrans.flg_protection = True
		'si on doit rectifier une DRE alors flg protection = false
		If ssv_ecrans.mode_rectifie_dre Then
			ssv_ecrans.flg_protection = False
		End If
	End Sub
	
	Private Sub maj_bouton()
		Dim num_prestation As Short
		Dim diff_en_cent As Integer
		Dim s_temp As String
		' This guard stops the refresh re-entering itself. The flag is raised around maj_TP_ecran
		' below, so control events fired there do not run maj_bouton again.
		If bascommun_frm.flg_maj_ecran Then
			Return
		End If
		' Protection must be computed before any button state below reads it.
		maj_flg_protection(Protection.value)
		bascommun_frm.CommunMajBoutonsFrm(Me)
		'gestion du grisage du bouton enregistrement
		'si l'enregistrement du jour n'est pas le premier du jour alors bouton enregistrement utilisable
		If num_consult > 1 Then
			' Saving is allowed only for a visit dated today when num_consult is above 1.
			If consult.Fields("date").Value = CDate(sDateJour) Then enregistre.Enabled = True
		End If
		'grise la fonction administration dans le cas d'une fse
		If ssv_ecrans.mode_fse_patient > 0 Then administration.Enabled = False
		'gestion du grisage du bouton efface
		If Medecin.NumMedecin <> consult.Fields("num_medecin").Value Then efface.Enabled = False
		efface.ForeColor = System.Drawing.Color.DarkViolet
		' An n_data of 1 marks a visit that has never been saved.
		If n_data = 1 Then 'consult jamais enregistre donc accepterai nouvelle consult
			ajoute.Enabled = True
			enregistre.Enabled = False
			imprime.Enabled = False
		End If
		' This assignment decides the final state of imprime, whatever was set above.
		imprime.Enabled = consult.Fields("fse").Value <> "¤¤" Or interface_entree_Transmission.getModeFseEnCours() = structures_publiques_fse.eMode_fse.mode_aucune_FSE
		
		If VersionTeltarex = 0 Then ajoute.Enabled = False
		
		'gestion du grisage des bouttons
		
		If SSngap.Checked Then
			' The amount can be edited only once a code is chosen in the active list.
			If cnomenclature.SelectedIndex = -1 Then
				montant.ReadOnly = True
			Else
				montant.ReadOnly = False
			End If
			cnomenclature.Enabled = Not ssv_ecrans.flg_protection
		Else
			If cnomenCCAM.SelectedIndex = -1 Then
				montant.ReadOnly = True
			Else
				montant.ReadOnly = False
			End If
			cnomenCCAM.Enabled = Not ssv_ecrans.flg_protection
		End If
		
		FrBascule.Enabled = Not ssv_ecrans.flg_protection
		consult_precedente.Enabled = Not ssv_ecrans.flg_protection
		If ssv_ecrans.flg_protection Then
			lfse.ForeColor = System.Drawing.Color.Gray
		Else
			lfse.ForeColor = System.Drawing.ColorTranslator.FromOle(&HC0)
		End If
		If ssv_ecrans.flg_protection Then
			_choix_0.Enabled = False 'bouton radio sans ald
			_choix_1.Enabled = False 'bouton radio en ald
		Else
			If interface_entree_vitale.voirald(structures_publiques_cartevitale.benec, structures_publiques_cartevitale.date_de_reference_AMO, structures_publiques_cartevitale.date_de_reference_AMO) Then _choix_0.Enabled = True 'autorise le sans ald si benef d'ald 30%
		End If
		' Consultation en ALD : le choix de l'ALD visée (FrmChoixAldConsult).
		btDetailAld.Visible = _choix_0.Checked
		'mise à jour de l'ecran
		bascommun_frm.flg_maj_ecran = True
		ssv_ecrans.maj_TP_ecran(Me, False, False)
		bascommun_frm.flg_maj_ecran = False
		'grisage du bouton DRE
		b_fse.Enabled = interface_entree_Transmission.getModeFseEnCours() > 0
		b_fse.Enabled = True
		'changement couleur nom medecin
		If Not ssv_ecrans.flg_protection Then
			cnom.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF00FF)
		Else
			cnom.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
		End If
		'gestion du grisage de impression FSE
		edition_feuille.Enabled = Not Protection.value
		edition_ordonnance.Enabled = Not Protection.value
		If ssv_ecrans.mode_fse_patient Then
			If flg_debug Then
				s_temp = "N° fse:" & Interface_entree_librairie.getNextIdFse() & CrLf
				s_temp = s_temp & "Ouverture des droits: " &
					ssv_ecrans.code_oui_non(Not Interface_entree_librairie.referencehorsdroitsAMO(structures_publiques_cartevitale.date_de_reference_AMO, structures_publiques_cartevitale.vitale_presente, structures_publiques_cartevitale.benec)) & CrLf
				s_temp = s_temp & "code couverture: " & Strfse.facfse.ident.couvfse(0).ald & Strfse.facfse.ident.couvfse(0).situation
				s_temp = s_temp & "  code TP: " & ssvfse.getCodeTiersPayant() & CrLf
				' At most 100 services are listed. The loop stops at the one ctrl_dernier_acte
				' marks as last.
				For num_prestation = 0 To 99
					If Strfse.facfse.prest(num_prestation).num_prestation > 0 Then
						' baseremb is in cents, so "2500" is shown as 25.00.
						diff_en_cent = Val(Strfse.facfse.prest(num_prestation).baseremb)
						s_temp = s_temp & "prestation: " & Strfse.facfse.prest(num_prestation).presta_Renamed & "  taux: " & Strfse.facfse.prest(num_prestation).tauxremb & "  code: " & Strfse.facfse.prest(num_prestation).codjustif & "  " & PrixCadre(diff_en_cent / 100, Nothing, Nothing, Nothing, Nothing, "") & CrLf
					End If
					If ctrl_dernier_acte(num_prestation) Then
						Exit For
					End If
				Next num_prestation
				s_temp = s_temp & CrLf
				s_temp = s_temp & "Ouverture des droits Complémentaire: " & ssv_ecrans.code_oui_non(ssv_ecrans.parametresComplementaire.possedeDesDroitsComplementairesADateRefAMCb) & CrLf
				observation.Text = s_temp
			End If
		End If
		'gestion des message "nom du mode"
		ssv_ecrans.maj_nom_mode()
		'gestion du grisage DePassement
		bdepasse.Enabled = ((Val(Medecin.code_convention) = 2) And (Not ssv_ecrans.flg_protection))
		If ssv_ecrans.flg_depassement Then
			bdepasse.ForeColor = System.Drawing.Color.Blue
		Else
			bdepasse.ForeColor = System.Drawing.Color.Black
		End If
		' gestion du grisage statut NGAP : le montant n'est grisé que sur une consultation en attente.
		montant.Enabled = True
		If (SSngap.Checked And cnomenclature.Text = "Consultation en attente" Or SSccam.Checked And cnomenCCAM.Text = "Consultation en attente") Then
			montant.Enabled = False
			montant.Text = PrixCadre(0, Nothing, Nothing, Nothing, Nothing, "")
		End If
		If ssv_ecrans.mode_rectifie_dre Then
			If SSngap.Checked Then
				cnomenclature.Enabled = False
			Else
				cnomenCCAM.Enabled = False
			End If
			FrBascule.Enabled = False
		End If
	End Sub
	
	Public Sub enr_var_consult(ByRef n_data As Integer)
		'sauvegarde des variables de la consult en cour
		
		'enregistrer les variables de la derniere consult
		Dim tb As DAO.Recordset
		Dim tc As String
		Dim i As Short
		Dim d As String
		tb = Nothing
		BaseUtil.OuvertureTable(db_com, tb, "var_base", 4, False, "")
		' If visit n_data is not found, nothing is saved.
		If SelEnrTb(n_data, consult, IdErreurSelEnrTbMessageEtEnr0, "") Then
			d = Reduc(consult.Fields("texte").Value, 0)
			' These five calls discard the leading fields of the notes text.
			tc = StringUtil.Extr(d, 0)
			tc = StringUtil.Extr(d, 0)
			tc = StringUtil.Extr(d, 0)
			tc = StringUtil.Extr(d, 0)
			tc = StringUtil.Extr(d, 0)

			' The six following fields map to var_base records 2 to 7. Each one is saved with the
			' visit date only when the next number is 0, the text is not empty and the record is
			' marked suivie.
			For i = 0 To 5
				tc = StringUtil.Extr(d, 0)
				If StringUtil.ExtrNum(d, 0) = 0 And tc <> "" Then
					If SelEnrTb(i + 2, tb, IdErreurSelEnrTbMessageEtEnr0, "") AndAlso tb.Fields("suivie").Value Then
						enr_variable(calcul_num_var_ext(9, i + 2), calcul_num_doc_ext(21, n_data), CBool(tb.Fields("unique").Value), CDate(consult.Fields("date").Value), tc)
					End If
				End If
			Next
		End If
		tb.Close()
	End Sub

	''' <summary>
	''' A bill counts as new unless an unpaid record exists for a visit with a code above 0, or a
	''' global FSE code is already set.
	''' </summary>
	Public Function estNouvelleFse(ByRef tb_impaye As DAO.Recordset) As Boolean
		estNouvelleFse = True
		If Not tb_impaye.EOF Then
			If consult.Fields("code_consult").Value > 0 Then estNouvelleFse = False
		End If
		If structuresGeneralesTeltarexTranscam.code_fse > 0 Then estNouvelleFse = False
	End Function
End Class
