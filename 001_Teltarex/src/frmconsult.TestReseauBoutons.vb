' Runs a repeating network test on the consultation data and handles the input events of the
' consultation screen. Timer1_Tick alternates between creating a test consultation through the
' form's own select and save path and deleting it again. On every tick it also edits, adds and
' deletes records in consult_data, timing each pass and logging it with AjouteJournalDebug. The v
' text boxes, the save button and the NGAP/CCAM switches share the form-wide state consult,
' num_consult, enr_fse and facfse. Selecting in cnom sets enr_fse to 0, which decides whether
' saving calls maj_enr with True or False.
Option Compare Text
Option Strict Off
Option Explicit On
Imports CTRLTeltarex
Imports ZenveLio.Strfse
Imports CTRLTeltarexDotnet
Imports Teleservices
Imports Teleservices.fonctionsCommunes
Imports Teleservices.structures_publiques_cartevitale

Partial Friend Class frmconsult
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Each tick either adds or deletes a test consultation, then runs the shared write sequence on
	''' consult_data. The Static locals keep their values between ticks, so num_consult_test carries
	''' the created number into the next tick. For example, if the add branch gets 57, the next tick
	''' deletes 57 and resets it to 0, and the tick after that adds again.
	''' </summary>
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Static num_consult_test As Integer
		Static temps_fin As Decimal
		Static temps_debut As Decimal
		Static duree_ms As Integer
		Dim tb As DAO.Recordset = Nothing
		System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
		' The timer stays stopped while the tick runs, so a slow pass cannot start a second tick.
		' It is restarted only at the end of the normal path.
		Timer1.Enabled = False
		' Resume Next in the handler shows the error and then continues with the next statement. A
		' failing step therefore does not stop the rest of the tick, and the timer is still
		' re-enabled.
		On Error GoTo err_system
		
		QueryPerformanceCounter(temps_debut)
		' temps_fin is stamped at the end of the previous tick, so this measures the idle gap
		' between two ticks. On the first tick temps_fin is still 0.
		duree_ms = CalculTempsEnMs(temps_debut - temps_fin)
		lmessage.Visible = True
		TMessage.Text = "Test réseau..." & duree_ms & " ms"
		TMessage.Refresh()
		lmessage.Refresh()
		
		'ajout nouvelle consult
		If num_consult_test <= 1 Then
			AjouteJournalDebug("   --- Ajout consult - Debut")
			num_consult_test = 0
			TMessage.Text = "Ajout consult n°" & num_consult_test & "  Patient n°" & patient.NumPatient & "  Medecin n°" & Medecin.NumMedecin & "  " & NomCompletBasePat & "..." & duree_ms & " ms"
			TMessage.Refresh()
			
			AjouteJournalDebug("   --- Ajout consult - init_consult_jour")
			' num_consult is set to -1 before init_consult_jour, and the number that call leaves
			' in num_consult is kept as the test consultation.
			num_consult = -1
			init_consult_jour()
			AjouteJournalDebug("   --- Ajout consult - num_consult= " & num_consult)
			num_consult_test = num_consult
			
			TMessage.Text = "Ajout consult n°" & num_consult_test & "  Patient n°" & patient.NumPatient & "  Medecin n°" & Medecin.NumMedecin & "  " & NomCompletBasePat & "..." & duree_ms & " ms"
			TMessage.Refresh()
			
			AjouteJournalDebug("   --- Ajout consult - Affichage")
			session = session + 1
			init_combo((Me))
			
			n_data = -1
			' Selecting the new number in cnom and raising the commit handler loads it on screen
			' through commun_cnom_click and maj_ecran. That handler also sets enr_fse to 0 when
			' saving is enabled. The fields are then filled, and maj_enr(False) saves the record.
			SelItem(num_consult_test, cnom)
			Call CNom_SelectionChangeCommitted(cnom, New System.EventArgs())
			
			observation.Text = "Consultation n°" & num_consult_test
			
			post_it.Text = ""
			diagnostics.Text = "Consultation n°" & num_consult_test
			cnomenclature.SelectedIndex = 0
			
			AjouteJournalDebug("   --- Ajout consult - enregistre")
			maj_enr(False)
			AjouteJournalDebug("   --- Ajout consult - fin")
			
			'supprimer consult
		Else
			AjouteJournalDebug("   --- Supp consult - debut   num_consult_test= " & num_consult_test)
			
			TMessage.Text = "Supprime consult n° 0" & "  Patient n°" & patient.NumPatient & "  Medecin n°" & Medecin.NumMedecin & "  " & NomCompletBasePat & "..." & duree_ms & " ms"
			TMessage.Refresh()
			
			' When TypeTestReseau is 2, no search or delete is done. num_consult_test is still
			' reset below, so the next tick adds a new consultation.
			If TypeTestReseau <> 2 Then
				BaseUtil.IndexEnr(consult, "num_patient-date-num")
				BaseUtil.SeekEnr(consult, ">=", patient.NumPatient, "01/01/1900", 0)
				
				' Starts from the patient's oldest consultation and walks forward, within this
				' patient, to the test consultation by the current doctor.
				While Not consult.EOF AndAlso consult.Fields("num_patient").Value = patient.NumPatient AndAlso (consult.Fields("num_medecin").Value <> Medecin.NumMedecin OrElse consult.Fields("num").Value <> num_consult_test)
					consult.MoveNext()
				End While
				' The loop stops either at the matching record or on leaving this patient's
				' records. Only the first case counts as found.
				Dim consult_trouvee As Boolean = Not consult.EOF AndAlso consult.Fields("num_patient").Value = patient.NumPatient
				If consult_trouvee Then AjouteJournalDebug("   --- Supp consult - consult('num')= " & consult.Fields("num").Value & "   - consult('num')= " & consult.Fields("num").Value)
				' Deletion happens only when the test consultation was found.
				If consult_trouvee Then
					num_consult_test = consult.Fields("num").Value
					TMessage.Text = "Efface consult n°" & num_consult_test & "  Patient n°" & patient.NumPatient & "  Medecin n°" & Medecin.NumMedecin & "  " & NomCompletBasePat & "..." & duree_ms & " ms"
					TMessage.Refresh()
					
					AjouteJournalDebug("   --- Affiche consult")
					n_data = -1
					SelItem(num_consult_test, cnom)
					Call CNom_SelectionChangeCommitted(cnom, New System.EventArgs())
					' DoEvents lets the form repaint the selected consultation before eff_enr
					' deletes it.
					System.Windows.Forms.Application.DoEvents()
					
					AjouteJournalDebug("   --- Supp consult - efface consult")
					eff_enr(num_consult_test, True)
					
					' After the delete, cnom goes back to index 0 and is rebuilt with init_combo.
					' The selection is then committed again so that the screen no longer shows the
					' deleted record.
					n_data = -1
					cnom.SelectedIndex = 0
					Call init_combo((Me))
					SelItem(n_data, cnom)
					Call CNom_SelectionChangeCommitted(cnom, New System.EventArgs())
				End If
			End If
			' The reset happens whether or not anything was found or deleted, so the next tick
			' always takes the add branch.
			num_consult_test = 0
			AjouteJournalDebug("   --- Supp consult - Fin")
		End If
		
		AjouteJournalDebug("   --- Commun UpdateEnr - OuvertureTable")
		BaseUtil.OuvertureTable(db_consult, tb, "consult_data")
		
		AjouteJournalDebug("   --- Commun UpdateEnr - SeekEnr")
		BaseUtil.IndexEnr(tb, "num")
		' This common part runs on every tick. It edits the consult_data record with num 0 and
		' then adds and removes a temporary record.
		BaseUtil.SeekEnr(tb, "=", 0)
		
		AjouteJournalDebug("   --- Commun UpdateEnr - EditEnr")
		BaseUtil.EditEnr(tb, 0)
		
		AjouteJournalDebug("   --- Commun UpdateEnr - tb(texte)")
		' The check includes the two characters about to be appended. For example, with a field
		' size of 50 and a current length of 49, the result is 51, so the text is emptied and
		' becomes " +".
		Dim supp_texte As Double = Len(tb.Fields("nom").Value & " +")
		' The scratch text grows by " +" on every tick. It is emptied first when appending
		' would make it longer than the field size.
		If (supp_texte > tb.Fields("nom").Size) Then
			tb.Fields("nom").Value = ""
		End If
		tb.Fields("nom").Value = tb.Fields("nom").Value + " +"
		
		AjouteJournalDebug("   --- Commun UpdateEnr - UpdateEnr")
		BaseUtil.UpdateEnr(tb)
		
		AjouteJournalDebug("   --- Commun AddNewEnr - AddNewEnr")
		BaseUtil.AddNewEnr(tb)
		
		AjouteJournalDebug("   --- Commun AddNewEnr - tb(texte)")
		tb.Fields("texte").Value = comp("texte")

		AjouteJournalDebug("   --- Commun AddNewEnr - updateenr")
		' The value returned by UpdateEnr is used as the new record's number for DeleteEnr. Each
		' tick therefore adds a row with comp("texte") and removes it again.
		Dim tempnum As Integer = BaseUtil.UpdateEnr(tb)
		
		AjouteJournalDebug("   --- Commun AddNewEnr - deleteenr= " & tempnum)
		BasBase.DeleteEnr(tb, tempnum)
		
		tb.Close()
		tb = Nothing
		
		QueryPerformanceCounter(temps_fin)
		' This logs the duration of the tick itself (end minus start), unlike duree_ms, which
		' measures the gap before the tick.
		AjouteJournalDebug(TMessage.Text & "..." & CalculTempsEnMs(temps_fin - temps_debut) & " ms" & CrLf)
		
		lmessage.Visible = False
		lmessage.Refresh()
		
		Timer1.Enabled = True
		System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
		Exit Sub
		
err_system: 
		MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "Timer")
		Resume Next
	End Sub
	
	Private Sub v_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles v.TextChanged
		Dim Index As Short = v.GetIndex(eventSender)
		eventSender.ForeColor = System.Drawing.ColorTranslator.FromOle(vbBlack)
		' Only boxes 3 and 4 feed MajImc. Editing any box resets its colour to black.
		If Index = 3 Or Index = 4 Then
			MajImc()
		End If
	End Sub
	Private Sub v_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles v.Click
		Dim Index As Short = v.GetIndex(eventSender)
		' Clicking replays TextChanged, which restores the black colour and recomputes MajImc for
		' boxes 3 and 4. The clicked index is then stored in id_courbe.
		v_TextChanged(v.Item(Index), New System.EventArgs())
		v(Index).SelectAll()
		id_courbe = Index
	End Sub
	Private Sub v_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles v.Enter
		Dim Index As Short = v.GetIndex(eventSender)
		frmglossaire.GestionGlossaire(v.Item(Index), -8, 0, 7)
		
		' The box becomes editable when interdit_modif_consult is False, meaning the current
		' consultation is dated today. Otherwise Protection.value decides. Box 6 is forced
		' read-only afterwards, whichever box got focus.
		If interdit_modif_consult() Then
			v(Index).ReadOnly = Protection.value
		Else
			v(Index).ReadOnly = False
		End If
		v(6).ReadOnly = True
		v(Index).SelectionStart = 0
		v(Index).SelectionLength = 9999
	End Sub
	Private Sub v_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles v.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' Modifier keys sit in the upper bits of KeyData. Integer division by &H10000 brings them
		' down, giving 1 for Shift, 2 for Control and 4 for Alt.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim Index As Short = v.GetIndex(eventSender)
		
		If interdit_modif_consult And Protection.value Then
			message_frm(Shift)
		End If
		frmglossaire.GestionGlossaire(v.Item(Index), KeyCode, Shift, 1)
		' The key is marked handled only when KeyCode is 0 at this point.
		If KeyCode = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub v_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles v.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = v.GetIndex(eventSender)
		
		' With the save button disabled, every typed character is swallowed: KeyAscii 0 becomes
		' Chr(0) and Handled is set.
		If Not enregistre.Enabled Then
			message_frm(Nothing)
			KeyAscii = 0
		Else
			num_keypress(v.Item(Index), KeyAscii)
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	''' <summary>
	''' This parameterless entry point lets other code trigger a save exactly as if the button had
	''' been clicked.
	''' </summary>
	Public Sub enregistre_Click()
		enregistre_Click1(enregistre, New System.EventArgs())
	End Sub
	Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
		' When the save button is disabled, only the post_it text is written, straight into
		' patient_data. It is written only for patient numbers above 1.
		If Not enregistre.Enabled Then
			If patient.NumPatient > 1 Then
				SqlInit()
				SqlAjout("post_it", post_it.Text)
				SqlUpdate(db_pat, "patient_data", "where num = " & patient.NumPatient)
			End If
		Else
			'		********************* Operation saisie passage en cmu ***********************
			If ssv_ecrans.mode_fse_patient = ZenveLio.structures_publiques_fse.eMode_fse.choisieParSecretaire Then
				Dim passage_en_cmu As Boolean
				ZenveLio.interface_entree_vitale.getContratComplementaireCarte(date_de_reference_AMO, benec, False, passage_en_cmu)
				If passage_en_cmu And Not facfse.ident.en_CMU Then
					' The question defaults to No (DefaultButton2). The sheet switches to CMU only
					' on an explicit Yes, which checks _choix_1 and sets en_CMU.
					If MsgBox("                       *** ATTENTION ***" & CrLf & " Le Patient a la CMU et votre feuille de soins N'EST PAS en CMU" & CrLf & CrLf & "Voulez vous mettre la feuille de soins en mode CMU ?", MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Feuille de soins en cmu") = MsgBoxResult.Yes Then
						_choix_1.Checked = True
						facfse.ident.en_CMU = True
					End If
				End If
			End If
			If Not flg_deactive Then
				' An enr_fse below 1, which cnom sets to 0 on a new selection, leads to
				' maj_enr(True). Otherwise maj_enr(False) is called.
				If enr_fse < 1 Then
					If maj_enr(True) Then
					End If
				Else
					maj_enr(False)
				End If
			End If
		End If
		Call init_combo_precedente()
		frmpensebete.maj_texte_pensebete()
	End Sub

	Private Function interdit_modif_consult() As Boolean
		' The result defaults to True. With Resume Next, a failure while reading or converting the
		' dates leaves it True, so modification stays forbidden.
		On Error Resume Next
		interdit_modif_consult = True
		If num_consult > 1 Then
			If CDate(consult.Fields("date").Value) = CDate(sDateJour) Then interdit_modif_consult = False
		End If
	End Function

	Public Sub frmconsult_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		FinFormUnload(Me)
	End Sub
	Private Sub _choix_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _choix_0.Click
		choix_ClickEvent(sender, e)
	End Sub
	Private Sub _choix_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _choix_1.Click
		choix_ClickEvent(sender, e)
	End Sub
	Private Sub tout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tout.Click
		Timer1.Enabled = False
		Call frmglossaire.GestionGlossaire(Me.ActiveControl, BasCommun.KeyCode, BasCommun.Button, 6)
	End Sub
	Private Sub bdepasse_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles bdepasse.Enter
	End Sub
	Public Sub Protection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Protection.Click
		' This normalises the checkbox value: 0 becomes False, and any other value becomes True.
		If Protection.value = 0 Then
			Protection.value = False
		Else
			Protection.value = True
		End If
		maj_bouton()
		affiche_combo_nomen(Me, Not SSngap.Checked)
		If cnom.Visible Then cnom.Focus()
	End Sub

	Private Sub _choix_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _choix_4.CheckedChanged
		facfse.ident.tpAmo_b = _choix_4.Checked

		' The Boolean flag and the "O"/"N" letter are kept in step with the checkbox.
		facfse.ident.tpamo = IIf(_choix_4.Checked, "O", "N")
	End Sub
	Private Sub _choix_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _choix_5.CheckedChanged
		facfse.ident.tpAmc_b = _choix_5.Checked

		facfse.ident.tpcomp = IIf(_choix_5.Checked, "O", "N")
	End Sub
	Public Sub SSccam_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSccam.Click
		If SSccam.Checked = True And FrBascule.Enabled Then
			' CCAM is allowed only when CalculIdUnite returns 1 for today's date. Any other result
			' shows a message and switches back to NGAP.
			Select Case CalculIdUnite(sDateJour)
				Case 1 'ccam
					SSccam.Checked = True
					affiche_combo_nomen(Me, True)
					consult_precedente.SelectedIndex = -1
					SelItem(NumDefNomen(True), cnomenCCAM)
					' With exactly two items in cnomenCCAM, the code returns to NGAP and shows the
					' message. It leaves before cnomenccam_SelectedIndexChanged runs.
					If cnomenCCAM.Items.Count = 2 Then
						SSngap_Click(SSngap, e)
						MsgBox("Veuillez créer au moins une nomenclature CCAM en cliquant sur 'Liste CCAM'", MsgBoxStyle.Exclamation)
						Exit Sub
					End If
					cnomenccam_SelectedIndexChanged(sender, e)
					SSngap.Checked = False
				Case Else
					MsgBox("Vous ne pouvez créer de consultation CCAM à cette date", MsgBoxStyle.Exclamation)
					SSccam.Checked = False
					SSngap.Checked = True
			End Select
		End If
	End Sub

	Public Sub SSngap_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSngap.Click
		If SSngap.Checked = True And FrBascule.Enabled Then
			bloc_TP_AMC = False
			' ReDim creates a fresh array of 101 elements, indexed 0 to 100, which discards the
			' previous prestations.
			ReDim fse_prestation(100)
			Dim indice As Short
			For indice = 0 To 100
				fse_prestation.Initialize()
			Next indice
			SSngap.Checked = True
			affiche_combo_nomen(Me, False)
			consult_precedente.SelectedIndex = -1
			SelItem(NumDefNomen(False), cnomenclature)
			cnomenclature_SelectedIndexChanged(sender, e)
			SSccam.Checked = False
		End If
	End Sub

	Private Sub frmconsult_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
		' This is the same glossary action 6 as tout_Click, except that tout_Click stops Timer1
		' first.
		frmglossaire.GestionGlossaire(Me.ActiveControl, BasCommun.KeyCode, BasCommun.Button, 6)
	End Sub

	Private Sub btSigner_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btSigner.Click
		Dim num_fse As Integer = consult.Fields("num_fse").Value
		' Signing is attempted only for a positive num_fse on the current consult record. The
		' screen is refreshed only when SignerFSEUnique returns -1.
		If num_fse > 0 Then
			Cursor = Windows.Forms.Cursors.WaitCursor
			If ZenveLio.interface_entree_Transmission.SignerFSEUnique(num_fse, False) = -1 Then
				maj_ecran(False)
			End If
			Cursor = Windows.Forms.Cursors.Default
		End If
	End Sub
	Public Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectedIndexChanged
	End Sub

	Public Sub cnom_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles cnom.SelectionChangeCommitted
		commun_cnom_click(Me)
		maj_ecran(False)
		If enregistre.Enabled Then enr_fse = 0
	End Sub
	Private Sub s_variable_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles s_variable.Enter
	End Sub

	Private Sub btDetailAld_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btDetailAld.Click
		Dim ff As FrmChoixAldConsult
		ff = New FrmChoixAldConsult
		ff.ShowDialog()
	End Sub

	Private Sub Bt_DMP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Bt_DMP.Click
		Dim Note_AMO As String

		Note_AMO = LectureFichierIni("logiciel", "activationDMP")
		' Option Strict Off converts the ini string for this comparison. The DMP search opens only
		' when the setting equals 1.
		If Note_AMO = 1 Then
			Dim FDMP As DMP.RechercheDocumentsDMP
			FDMP = New DMP.RechercheDocumentsDMP
			'alimentation des methodes de gestion 
			FDMP.ajouteFichier = AddressOf mCommunication.ajouteFichierLoc
			' The four delegates are attached before Initialize and before the documents are
			' listed, so the DMP form can use this program's file handling.
			FDMP.dejaCharge = AddressOf mCommunication.dejaChargeLoc
			FDMP.dateDerniereModif = AddressOf mCommunication.getDateDerniereModif
			FDMP.setDateDerniereModif = AddressOf mCommunication.setDateDerniereModif
			FDMP.Initialize()
			'lancement de DMP pour chercher de docs DMP
			DMP.RechercheDocumentsDMP.afficheDocuments(FDMP.ListView1, New List(Of String))
			'affichage
			FDMP.ShowDialog()
		End If
	End Sub

	Private Sub cnomenclature_SelectionChangeCommitted(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cnomenclature.SelectionChangeCommitted
		' Each user change of nomenclature resets the stored COX answer to Not_Set.
		ZenveLio.structures_publiques_librairie.resultatQuestionCOXposee = ZenveLio.structures_publiques_librairie.eResultatQuestionCOX.Not_Set
	End Sub
End Class
