' Lets a user view, create, edit, delete and save named sets of billing lines held in the Nomen
' recordset, with the form acting as the record editor. Choosing an entry in Cnom runs
' commun_cnom_click and then maj_ecran, which loads record n_data, decodes its detail into
' facfse.prest and fills the combos; maj_bouton_frm then enables controls from n_data and
' flg_modif. Saving goes through enregistre_Click1 to the shared save routine, and maj_enr writes
' the facfse lines, amounts and description back to Nomen. State is shared through n_data (1 means
' a record not yet saved), flg_modif (edit mode), and flg_maj_ecran and majEcran, which hold back
' event-driven refreshes while the screen is being filled. With Option Compare Text, string tests
' here such as the "ID"/"IK" cases ignore case.
Option Compare Text
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmnomenclature
	Inherits System.Windows.Forms.Form
	
	
	Function item_combo(ByRef c As System.Windows.Forms.ComboBox) As String
		' The combo argument is not read; the text comes from frmconsult's helper applied to the
		' current Nomen record.
		item_combo = frmconsult.item_combo_nomenclaure(Nomen)
	End Function
	Sub maj_ecran()
		
		Dim nom As String
		nom = ""
		' Set first so that any maj_bouton_frm call raised by the combo changes below returns at
		' once until the fill is complete.
		flg_maj_ecran = True
		
        nomenclature_defaut.Text = ""
		Call SelEnrTb(2, Nomen, 0, "")
		Call NumDefNomen(False, nom)
		nomenclature_defaut.Text = nom
		' If record 2 yields no default name, record 2's nom is written as "4" and the name shown
		' is then read from record 4.
		If nomenclature_defaut.Text = "" Then
			Call SelEnrTb(2, Nomen, 0, "")
			Call EditEnr(Nomen, Nothing)
			Nomen.Fields("nom").Value = "4"
			Call UpdateEnr(Nomen, False)
			Call SelEnrTb(4, Nomen, 0, "")
        nomenclature_defaut.Text = Nomen.Fields("nom").Value
		End If
		
		Call SelEnrTb(n_data, Nomen, 0, "")
		' Decodes the stored detail string of the current record; the loop below reads the result
		' from facfse.prest.
		Call DecompNomenFse(Nomen.Fields("detail").Value, False, False, False, True, False, True)
		TtexteActe.Text = Nomen.Fields("description").Value
		
		flg_protection = False
		
		Dim i, J, k, Qte As Short
		Dim x As Short
        cidf.SelectedIndex = -1
        _cidk_0.SelectedIndex = -1
        _cidk_1.SelectedIndex = -1
        _cidk_2.SelectedIndex = -1
		
		' Each stored line facfse.prest(i + 1) (1-based) takes as many combo slots k as its
		' quantity, with 0 counted as 1. For example, a line with quantity 2 fills slots 0 and 1
		' with the same prestation. Filling stops once k passes 4.
		For i = 0 To UBound(cprestation)
			
			Qte = facfse.prest(i + 1).quantite
			If Qte = 0 Then Qte = 1
			For J = 1 To Qte
				If k > 4 Then GoTo next_presta
				' Travel and allowance codes set their own combos instead of a slot, and k is not
				' advanced. Their quantity is a kilometre count, so IK with quantity 12 puts "12"
				' in nb_km(0); the J loop repeats 12 times but writes the same values each time.
				If estIndemnite(facfse.prest(i + 1).presta_Renamed) Then
					Select Case facfse.prest(i + 1).presta_Renamed
						Case "ID"
                            cidf.SelectedIndex = 1
						Case "IK"
							    _cidk_0.SelectedIndex = 1
                                nb_km(0).Text = facfse.prest(i + 1).quantite
						Case "IKM"
							    _cidk_1.SelectedIndex = 1
                                nb_km(1).Text = facfse.prest(i + 1).quantite
						Case "IKS"
							    _cidk_2.SelectedIndex = 1
                                nb_km(2).Text = facfse.prest(i + 1).quantite
					End Select
					GoTo next_presta
				End If
				
				' Number 500 has no numeric entry to select, so the combo is matched on the exact
				' code text instead.
				If facfse.prest(i + 1).num_prestation = 500 Then
					x = cprestation(k).FindStringExact(facfse.prest(i + 1).presta_Renamed)
					cprestation(k).SelectedIndex = x
				Else
					Call SelItem(facfse.prest(i + 1).num_prestation, cprestation(k), -1)
				End If
				
				' Keeps coeff_TextChanged from reacting to these programmatic writes.
				majEcran = True
				If facfse.prest(i + 1).num_prestation > 0 Then
					coeff(k).Visible = True
					coeff(k).Text = facfse.prest(i + 1).coefficient
				Else
					coeff(k).Visible = False
					coeff(k).Text = ""
				End If
				majEcran = False
				
				k = k + 1
next_presta: 
				
			Next J
			
		Next i
		
		' Complement and qualifier are stored on the first line only.
		Call SelItem(getIndexComplement(facfse.prest(1).complementp), Ccomplement, 0)
		
		Call SelItem(getIndexQualificatif(facfse.prest(1).qualifdep), cqualificatif, 0)
		
		flg_maj_ecran = False
		' An existing record (n_data > 1) opens read-only, and the user must press modifie to edit
		' it; a new or empty selection opens editable.
		If n_data > 1 Then
			flg_modif = False
		Else
			flg_modif = True
		End If
		Call maj_bouton_frm()
	End Sub
	Sub maj_bouton_frm()
		
		Dim i As Short
		' Skipped while maj_ecran is filling; maj_ecran calls this itself once done.
		If flg_maj_ecran Then Exit Sub
		
		Call maj_montants_fse(Me, False, True)
		
		' modifie needs view mode, n_data above 4 and a first prestation, so records 2 to 4 can
		' never be switched to editing here.
		modifie.Enabled = Not flg_modif
        If n_data <= 4 Then modifie.Enabled = False
		If cprestation(0) Is Nothing Then
			modifie.Enabled = False
		Else
			If cprestation(0).Text = "" Then modifie.Enabled = False
		End If
		
		enregistre.Enabled = flg_modif
		TtexteActe.Enabled = enregistre.Enabled
		' Records 2 to 5 can never be saved from this form. For example, n_data = 5 can enable
		' modifie but enregistre stays off.
		If n_data > 1 And n_data < 6 Then enregistre.Enabled = False
		If cprestation(0) Is Nothing Then
			enregistre.Enabled = False
		Else
			If cprestation(0).SelectedIndex = -1 Then enregistre.Enabled = False
		End If
		
		efface.Enabled = True
		If n_data < 5 Then efface.Enabled = False
		
		' Adding a new set is offered only while viewing an existing record.
		If n_data > 1 And Not flg_modif Then
			ajoute.Enabled = True
		Else
			ajoute.Enabled = False
		End If
		modif_nomenclature.Enabled = ajoute.Enabled
		' ok saves through enregistre_Click, so it is offered whenever adding or saving is.
		ok.Enabled = ajoute.Enabled Or enregistre.Enabled
		remarque.Text = CtrlNomenNGAP(Me, True)
		If remarque.Text = "" Then
			remarque.Visible = False
		Else
			remarque.Visible = True
		End If
		
		If Not (cprestation(0) Is Nothing) Then
			
			For i = 0 To UBound(cprestation)
				cprestation(i).Enabled = flg_modif
				coeff(i).Enabled = flg_modif
				infos_bulles(i, cprestation(i))
			Next i
		End If
		
		Ccomplement.Enabled = flg_modif
		cidf.Enabled = flg_modif
		_cidk_0.Enabled = flg_modif
		_cidk_1.Enabled = flg_modif
        _cidk_2.Enabled = flg_modif
		
		If Not (cprestation(0) Is Nothing) Then
			' If cprestation's upper bound is 5, as the six slots set in Load suggest, this covers
			' montant(0) to montant(9); montant(10) goes with the complement and is handled
			' separately.
			For i = 0 To UBound(cprestation) + 5 - 1
				montant(i).Enabled = flg_modif
			Next 
			montant(10).Enabled = flg_modif
		End If
		Ccomplement.Enabled = flg_modif
		cqualificatif.Enabled = flg_modif
		cidf.Enabled = flg_modif
		_cidk_0.Enabled = flg_modif
		_nb_km_0.Enabled = flg_modif
		_cidk_1.Enabled = flg_modif
		_nb_km_1.Enabled = flg_modif
        _cidk_2.Enabled = flg_modif
        _nb_km_2.Enabled = flg_modif
		b_tarif_ss.Enabled = flg_modif
        ' Demo mode overrides the rules above, so it must stay last.
        If flg_demo Then
            ajoute.Enabled = False
            efface.Enabled = False
        End If
        tout_.Visible = True
	End Sub
	Sub maj_enr()
		
		Dim st As String
		Dim n As Short
		Dim dummy As String
		
		' A save with no record selected only stops in debug builds.
		If n_data = 0 Then
			If flg_debug Then
				n = 1
				dummy = ""
				Call sp_arret(n, dummy)
			End If
		End If
		
		' n_data = 1 marks an unsaved record, so a new row is added; any other value edits that
		' record in place.
		If n_data = 1 Then
			Call AddNewEnr(Nomen, 0)
		Else
			Call SelEnrTb(n_data, Nomen, 0, "")
			Call EditEnr(Nomen, n_data)
		End If
		
		nom_nomenclature = ""
		st = CompNomenNGAP(facfse.prest, False, nom_nomenclature)
        ' The composed name is cut to the field's size so the update does not fail on overlong
        ' text.
        Nomen.Fields("nom").Value = VB.Left(nom_nomenclature, Nomen.Fields("nom").Size)
		nom_nomenclature = ItemCNomen(Nomen, False)
		Nomen.Fields("detail").Value = st
		' Amounts are stored in hundredths, so a total of 12.35 is written as 1235.
		Nomen.Fields("montant").Value = facfse.ident.mttotal * 100
		Nomen.Fields("montant_ss").Value = getBaseRembTotale() * 100
		Nomen.Fields("description").Value = TtexteActe.Text
		Nomen.Fields("infirmier").Value = FlgVersionInfirmiere
		Nomen.Fields("kine").Value = FlgVersionKine
		' n_data is replaced by the value UpdateEnr returns, and maj_bouton_frm then uses that
		' value for the button rules.
		n_data = UpdateEnr(Nomen, False)
		Call maj_bouton_frm()

    End Sub

	Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
		Call commun_ajoute_click(Me)
		flg_modif = True
		Call maj_bouton_frm()
	End Sub
	Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
		' Cancelling an unsaved new record falls back to the first list entry before the screen is
		' reloaded.
		If n_data = 1 Then
			n_data = 0
			Cnom.SelectedIndex = 0
		End If
		Call maj_ecran()
	End Sub
	Private Sub b_tarif_ss_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_tarif_ss.Click
		' Only re-runs maj_bouton_frm, which recomputes the amounts through maj_montants_fse.
		If Not (cprestation(0) Is Nothing) Then
			Call maj_bouton_frm()
		End If
	End Sub
	Private Sub btn_print_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_print.Click
        Call imprime_nomenclature(Cnom, "LISTE DES NOMENCLATURES NGAP", Imprimante)
	End Sub
	Sub Ccomplement_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Ccomplement.SelectedIndexChanged
		Call maj_ccomplement_click(Me)
	End Sub
	Private Sub ccomplement_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Ccomplement.KeyDown
		Dim keyCode As Short = eventArgs.KeyCode
		Dim shift As Short = eventArgs.KeyData \ &H10000
		Call maj_keydown(keyCode, Ccomplement)
	End Sub
	Sub cidf_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cidf.SelectedIndexChanged
		Call maj_cidk_click(Me, -1, eventSender)
	End Sub
	Private Sub cidf_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cidf.KeyDown
		Dim keyCode As Short = eventArgs.KeyCode
		Dim shift As Short = eventArgs.KeyData \ &H10000
		Call maj_keydown(keyCode, cidf)
	End Sub
	Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Cnom.SelectedIndexChanged
		Call commun_cnom_click(Me)
		Call maj_ecran()
	End Sub
	Function eff_enr(ByRef n As Integer) As Boolean
		
		Dim t_nomen As DAO.Recordset
		
		' Works on a clone so that deleting does not move the position of Nomen itself.
		Call OuvertureTableClone(t_nomen, Nomen)
		' The result stays False if record n is not found, and then nothing is deleted.
		If SelEnrTb(n, t_nomen, 0, "") Then
			eff_enr = ctrl_eff_enr(n)
		End If
		If eff_enr Then
			Call DeleteEnr(t_nomen, n, Nothing)
            ' frmconsult's list is rebuilt so it no longer offers the deleted record.
            Call InitCNomen(frmconsult.cnomenclature, False, False, False)
		End If
		t_nomen.Close()
		t_nomen = Nothing
	End Function
	Private Sub init_combo()
		Call InitCNomen(Cnom, False, False, False)
	End Sub
	Function ctrl_eff_enr(ByRef n As Integer) As Boolean
		
		' Record numbers 1 and below are never deletable; 1 is the unsaved-new marker.
		If n > 1 Then
			ctrl_eff_enr = True
		Else
			ctrl_eff_enr = False
		End If
	End Function
	Private Sub cnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Cnom.KeyDown
		Dim keyCode As Short = eventArgs.KeyCode
		Dim shift As Short = eventArgs.KeyData \ &H10000
		Call commun_cnom_keydown(Me, keyCode)
	End Sub
	Private Sub coeff_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles coeff.TextChanged
        ' Ignores changes made before the form is shown or while maj_ecran writes coefficients.
        If Me.Visible = False Or majEcran = True Then Exit Sub
		Call maj_coeff_Change(coeff.GetIndex(eventSender), Me)
	End Sub
	Private Sub coeff_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles coeff.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Call maj_coeff_KeyPress(coeff.GetIndex(eventSender), KeyAscii, Me)
		eventArgs.KeyChar = Chr(KeyAscii)
		' The helper sets KeyAscii to 0 to reject a key, and Handled then stops it from reaching
		' the box.
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub cprestation_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		
		Dim num_presta As Short
		
		' The slot is taken from the last character of the control name, so "_Cprestation_3" gives
		' 3; this relies on single-digit names 0 to 5.
		num_presta = CShort(Mid(eventSender.name, Len(eventSender.name), 1))
		Call maj_cprestation_Click(num_presta, Me)
		' Slot 0 also drives the qualifier, so the qualifier is refreshed after it changes.
		If num_presta = 0 Then
			Call maj_cqualificatif_click(Me)
		End If
	End Sub
	Private Sub cprestation_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
		
		Dim keyCode As Short = eventArgs.KeyCode
		Dim shift As Short = eventArgs.KeyData \ &H10000
		Dim num_presta As Short
		
		num_presta = CShort(Mid(eventSender.name, Len(eventSender.name), 1))
		' Clearing by code does not raise SelectionChangeCommitted, so maj_cprestation_Click does
		' not run for a Delete.
		If keyCode = Keys.Delete Then
			cprestation(num_presta).SelectedIndex = -1
		End If
	End Sub
	Sub cqualificatif_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cqualificatif.SelectedIndexChanged
		Call maj_cqualificatif_click(Me)
	End Sub
	Private Sub cqualificatif_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cqualificatif.KeyDown
		Dim keyCode As Short = eventArgs.KeyCode
		Dim shift As Short = eventArgs.KeyData \ &H10000
		Call maj_keydown(keyCode, cqualificatif)
	End Sub
	Sub frmnomenclature_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
	End Sub
	Sub frmnomenclature_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
        ' Undoes the flag that factivate sets.
        FlgNomenNGAPSimple = False
        Call FinFormDeactivate(Me, "")
    End Sub
	Private Sub frmnomenclature_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim shift As Short = eventArgs.KeyData \ &H10000
		Call gestion_clavier(KeyCode, Me)
	End Sub
	Sub frmnomenclature_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		Call DebutFormLoad(Me, False)
		
		Call InitImprimante(Imprimante, Me.Name)
		
        cprestation(0) = _Cprestation_0
        cprestation(1) = _Cprestation_1
        cprestation(2) = _Cprestation_2
        cprestation(3) = _Cprestation_3
        cprestation(4) = _Cprestation_4
        cprestation(5) = _Cprestation_5
        ' SelectionChangeCommitted fires only on user choices, so the SelectedIndex writes in
        ' maj_ecran do not reach maj_cprestation_Click.
        AddHandler _Cprestation_0.SelectionChangeCommitted, AddressOf cprestation_SelectedIndexChanged
        AddHandler _Cprestation_0.KeyDown, AddressOf cprestation_KeyDown
        AddHandler _Cprestation_1.SelectionChangeCommitted, AddressOf cprestation_SelectedIndexChanged
        AddHandler _Cprestation_1.KeyDown, AddressOf cprestation_KeyDown
        AddHandler _Cprestation_2.SelectionChangeCommitted, AddressOf cprestation_SelectedIndexChanged
        AddHandler _Cprestation_2.KeyDown, AddressOf cprestation_KeyDown
        AddHandler _Cprestation_3.SelectionChangeCommitted, AddressOf cprestation_SelectedIndexChanged
        AddHandler _Cprestation_3.KeyDown, AddressOf cprestation_KeyDown
        AddHandler _Cprestation_4.SelectionChangeCommitted, AddressOf cprestation_SelectedIndexChanged
        AddHandler _Cprestation_4.KeyDown, AddressOf cprestation_KeyDown
        AddHandler _Cprestation_5.SelectionChangeCommitted, AddressOf cprestation_SelectedIndexChanged
        AddHandler _Cprestation_5.KeyDown, AddressOf cprestation_KeyDown

		' Set before the combos are built; factivate sets it to -1 and then loads the real
		' selection.
		n_data = -2
		Call init_combo()
		Call init_combos_prestation(cprestation, sDateJour)
		Call init_complement(Ccomplement, True)
		Call init_qualificatif(cqualificatif, Nothing)
		Call init_idk(Me, True)
		Call init_idf(cidf, True)
		' The auxiliary version hides the complement and its amount column, index 10.
		If FlgVersionAuxiliaire Then
            LabNum(6).Visible = False
			Ccomplement.Visible = False
			montant(10).Visible = False
            montant_amo(10).Visible = False
            montant_depassement(10).Visible = False
		End If
		Call factivate()
	End Sub
	Sub frmnomenclature_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		flg_frm_nomenclature = False
		Call FinFormUnload(Me)
	End Sub
	Private Sub maj_tarif_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles maj_tarif.Click
		Dim n_data_prov As Integer
		Dim x As Integer
		' The current record number is kept so the same entry can be found again after the list is
		' rebuilt; if it is gone, n_data becomes 0.
		n_data_prov = n_data
		Cnom.SelectedIndex = -1
		Call init_combo()
		x = SelItemNew(n_data_prov, Cnom, -1)
		If x > -1 Then
			n_data = VB6.GetItemData(Cnom, x)
		Else
			n_data = 0
		End If
	End Sub
	Private Sub modif_nomenclature_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modif_nomenclature.Click
		
		Dim num_convert As Integer
		Dim x As Integer
		' Switches to edit mode and lets pending UI events run before saving, then stores n_data
		' as the default through EnrNomenDef.
		Call modifie_Click(modifie, New System.EventArgs())
		System.Windows.Forms.Application.DoEvents()
		Call enregistre_Click()
		Call EnrNomenDef(False, n_data)
		' Read before the list is rebuilt so the same item can be selected again afterwards.
		num_convert = VB6.GetItemData(Cnom, Cnom.SelectedIndex)
		Call InitCNomen(Cnom, False, False, False)
		x = SelItemNew(num_convert, Cnom, 0)
		If x > -1 Then
			n_data = VB6.GetItemData(Cnom, x)
		Else
			n_data = 0
		End If
	End Sub
	Private Sub modifie_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles modifie.Click
		flg_modif = True
		Call maj_bouton_frm()
	End Sub
	Private Sub montant_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles montant.KeyDown
		Dim keyCode As Short = eventArgs.KeyCode
		Dim shift As Short = eventArgs.KeyData \ &H10000
		Dim Index As Short = montant.GetIndex(eventSender)
		Call prix_keydown(montant(Index), keyCode)
	End Sub
	Private Sub montant_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles montant.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = montant.GetIndex(eventSender)
		Call prix_keypress(montant(Index), KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub montant_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles montant.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim shift As Short = eventArgs.KeyData \ &H10000
		Dim Index As Short = montant.GetIndex(eventSender)
		Call maj_montant_KeyUp(Me, Index, KeyCode)
	End Sub
	Private Sub montant_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles montant.Leave
		Dim Index As Short = montant.GetIndex(eventSender)
		Call maj_montant_KeyUp(Me, Index, 0)
	End Sub
	Private Sub nb_km_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles nb_km.TextChanged
		Dim Index As Short = nb_km.GetIndex(eventSender)
		Call maj_nb_km_change(Me, Index, eventSender)
	End Sub
	Private Sub nb_km_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles nb_km.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = nb_km.GetIndex(eventSender)
		' Accepts only digits and backspace (8); anything else is swallowed.
		If (KeyAscii < Asc("0") Or KeyAscii > Asc("9")) And KeyAscii <> 8 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	Private Sub ok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ok.Click
		
		Call enregistre_Click()
		' tampon(1) carries the chosen record number to the caller. tampon(0) is "ok" only for a
		' saved record, since any number above 1 is a real one.
		tampon(1) = n_data
		If n_data > 1 Then
			tampon(0) = "ok"
		Else
			tampon(0) = ""
		End If
		
		bloque_arrondi_fse = False
		' Puts back the protection state saved in factivate; the form is hidden, not closed, so
		' the caller can still read tampon.
		flg_protection = flg_protection_consult
		Me.Hide()
	End Sub
	Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
        commun_efface_click(Me)
	End Sub
	Sub enregistre_Click() 
        enregistre_Click1(enregistre, New System.EventArgs())
	End Sub
    Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click

        gereTopParcours()
        recalculMontantsFse(True, True, facfse.ident.regime_accident_de_travail = "08")
        flg_modif = False
        Dim test_creation As Boolean
        ' Read before the shared save runs, so a record that began as new (n_data = 1) still makes
        ' frmconsult's list refresh afterwards.
        If n_data = 1 Then
            test_creation = True
        End If

        Call commun_enregistre_click(Me, Nothing, Nothing)
        maj_ecran()
        If test_creation Then
            Call InitCNomen(frmconsult.cnomenclature, False, False, False)
        End If
    End Sub
    Private Sub infos_bulles(ByRef num_presta As Short, ByRef ComboPresta As System.Windows.Forms.ComboBox)
    End Sub
	Sub factivate()
		
		Call DebutFormActivate(Me)
		
		FlgNomenNGAPSimple = True
        Me.Refresh()
		' Saved here so ok_Click can restore it, since maj_ecran clears flg_protection.
		flg_protection_consult = flg_protection
		n_data = -1
		
		flg_frm_nomenclature = True
		
		' tampon(1) is the record number supplied by the caller; 0 is the fallback passed to
		' SelItem.
		Call SelItem(Val(tampon(1)), Cnom, 0)
		
		Call FinFormActivate(Me, False)
		
		' Called directly so the screen loads even when the selected index did not change.
		Call CNom_SelectedIndexChanged(Cnom, New System.EventArgs())
	End Sub

    Private Sub _cidk_0_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles _cidk_0.KeyDown
        maj_keydown(KeyCode, sender)
    End Sub

    Private Sub _cidk_1_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles _cidk_1.KeyDown
        maj_keydown(KeyCode, sender)
    End Sub

    Private Sub _cidk_2_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles _cidk_2.KeyDown
        maj_keydown(KeyCode, sender)
    End Sub

    Private Sub _cidk_0_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles _cidk_0.SelectedIndexChanged
        ' cidf passes -1 while the kilometre combos pass their index 0 or 1.
        Call maj_cidk_click(Me, 0, sender)
    End Sub

    Private Sub _cidk_1_SelectedIndexChanged(sender As System.Object, e As System.EventArgs) Handles _cidk_1.SelectedIndexChanged
        Call maj_cidk_click(Me, 1, sender)
    End Sub

End Class
