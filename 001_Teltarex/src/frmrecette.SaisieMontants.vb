' Handles entry and display of the payments on a receipt. maj_variables takes patient defaults
' (the amo and amc funds, and the bank from earlier payments). maj_tmontant then fills the
' Tmontant slots from the paiement and impaye tables. The shared index pt selects the slot being
' edited: transfert_tmontant_ecran copies that slot to the controls, transfert_ecran_tmontant
' copies the controls back, and setMode shows the fields that suit the payment mode. Amounts are
' kept as integers in hundredths, shown divided by 100 and read back through centimes. The
' flg_maj_check flag stops the filter check boxes from re-triggering each other while check_click
' adjusts them.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports DAO
Imports Teleservices

Partial Friend Class frmrecette
	Inherits System.Windows.Forms.Form

''' <summary>
''' Rebuilds Tmontant for the current receipt n_data. Slot 0 holds an impaye amount (mode 6), and
''' slots 1 onwards hold the stored payments in index order. It leaves pt one past the last payment
''' slot it filled, or at 1 if there is none.
''' </summary>
Private Sub maj_tmontant()
	
	
	Dim cpt As Short
	Dim s As String
	Dim nouvelle_norme As Boolean
	

	' True when the receipt is dated 2002 or later. For example, a receipt dated 2001 gives False,
	' so any payment dated 2002 or later is converted when it is loaded.
	nouvelle_norme = (VB.Year(CDate(recette.Fields("date").Value)) >= 2002)
	
	' Tmontant_1(0) gets the same patient defaults as the Tmontant slots. Index 0 of each s array
	' is never filled; only s(1) to s(5) are used.
	Tmontant_1(0).s = New String(5) {}
	Tmontant_1(0).mode = 0
	Tmontant_1(0).montant = 0
	Tmontant_1(0).s(1) = CStr(tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value)
	Tmontant_1(0).s(2) = banque_patient
	Tmontant_1(0).s(3) = sDateJour
	Tmontant_1(0).s(4) = caisse_amc_patient
	Tmontant_1(0).s(5) = caisse_amo_patient
	Tmontant_1(0).paye = False
	Tmontant_1(0).num_cheque = ""
	
	' Every slot is reset to the patient defaults, so any slot with no stored payment still shows
	' the patient's name, bank, today's date and funds.
	For cpt = 0 To UBound(Tmontant)
		'--- initialisation du tableau Tmontant
		Tmontant(cpt).s = New String(5) {}
		Tmontant(cpt).mode = 0
		Tmontant(cpt).montant = 0
		Tmontant(cpt).s(1) = CStr(tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value)
		Tmontant(cpt).s(2) = banque_patient
		Tmontant(cpt).s(3) = sDateJour
		Tmontant(cpt).s(4) = caisse_amc_patient
		Tmontant(cpt).s(5) = caisse_amo_patient
		Tmontant(cpt).paye = False
		Tmontant(cpt).num_cheque = ""
	Next cpt
	
	'--- chargement du tableau Tmontant avec les données du tableau paiement
	If n_data > 1 Then
		' Positions paiement on the first row for this receipt. The loop below relies on that
		' index order to meet the receipt's rows one after another.
		BaseUtil.IndexEnr(paiement, "num_recette")
		BaseUtil.SeekEnr(paiement, "=", n_data)
		pt = 1
		' Stops at the end of the table, on a failed seek, or when pt reaches the last slot, so
		' the loop never fills the last slot.
		While Not (paiement.EOF Or paiement.NoMatch Or (pt = UBound(Tmontant)))
			If paiement.Fields("num_recette").Value = n_data Then
				' Comparisons are evaluated left to right, so this reads (year >= 2002) =
				' nouvelle_norme. When the payment and the receipt fall on the same side of 2002,
				' the stored amount is used unchanged.
				If VB.Year(CDate(paiement.Fields("date_depot").Value)) >= 2002 = nouvelle_norme Then
					Tmontant(pt).montant = CInt(paiement.Fields("montant").Value)
				ElseIf VB.Year(CDate(paiement.Fields("date_depot").Value)) >= 2002 Then 
					Tmontant(pt).montant = ConvEuroFranc(CInt(paiement.Fields("montant").Value))
					If (Tmontant(pt).montant Mod 10) = 9 Then Tmontant(pt).montant = Tmontant(pt).montant + 1
				Else
					' The payment is dated before 2002 and the receipt later, so the amount goes
					' through ConvFrancEuro.
					Tmontant(pt).montant = ConvFrancEuro(CInt(paiement.Fields("montant").Value))
				End If
				Tmontant(pt).mode = CShort(paiement.Fields("mode").Value)
				Tmontant(pt).paye = CBool(paiement.Fields("paye").Value)
				' Field s packs the text fields. After Reduc, successive Extr calls yield s(1) to
				' s(5) in order and then the cheque number.
				s = CStr(paiement.Fields("s").Value)
				cpt = 0
				s = Reduc(s, 0)
				For cpt = 1 To 5
					Tmontant(pt).s(cpt) = StringUtil.Extr(s, 0)
				Next cpt
				Tmontant(pt).num_cheque = StringUtil.Extr(s, 0)
				' For modes 5 and 2, the shown date is the payment's date_depot column rather than
				' the packed text.
				If (Tmontant(pt).mode = 5) Or (Tmontant(pt).mode = 2) Then
					Tmontant(pt).s(3) = CStr(paiement.Fields("date_depot").Value)
				End If
				' A mode 6 row does not advance pt, so the next row for the receipt overwrites the
				' same slot.
				If Not Tmontant(pt).mode = 6 Then pt = pt + 1
			End If
			paiement.MoveNext()
		End While
		
		' Looks for an impaye whose origin is type 2 with this receipt number. It goes into slot 0
		' only while it is not yet attached to a receipt (num_recette = 0), using the same 2002
		' conversion rules.
		BaseUtil.IndexEnr(impaye, "type_origine-num_origine")
		BaseUtil.SeekEnr(impaye, "=", CShort(2), n_data)
		If Not NoMatch(impaye) Then
			If impaye.Fields("num_recette").Value = 0 Then
				If VB.Year(CDate(impaye.Fields("date").Value)) >= 2002 = nouvelle_norme Then
					Tmontant(0).montant = CInt(impaye.Fields("montant").Value)
				ElseIf VB.Year(CDate(impaye.Fields("date").Value)) >= 2002 Then 
					Tmontant(0).montant = ConvEuroFranc(CInt(impaye.Fields("montant").Value))
				Else
					Tmontant(0).montant = ConvFrancEuro(CInt(impaye.Fields("montant").Value))
				End If
				Tmontant(0).mode = 6
			End If
		End If
	End If
End Sub

''' <summary>
''' Loads the patient's amo and amc funds from field 1 of their packed columns. banque_patient
''' becomes the bank of the last mode 3 or mode 4 payment, in index order, whose bank is not empty.
''' </summary>
Private Sub maj_variables()
	Dim caisse As String
	Dim s As String
	caisse = tbPatient.Fields("amo").Value
	caisse_amo_patient = StringUtil.Extr(caisse, 1)
	caisse = tbPatient.Fields("amc").Value
	caisse_amc_patient = StringUtil.Extr(caisse, 1)
	banque_patient = ""
	BaseUtil.IndexEnr(paiement, "num_patient")
	BaseUtil.SeekEnr(paiement, "=", patient.NumPatient)
	While Not (paiement.EOF Or paiement.NoMatch)
		' Rows are sorted by patient, so the first row for another patient ends the scan.
		If Not paiement.Fields("num_patient").Value = patient.NumPatient Then Exit Sub
		If (paiement.Fields("mode").Value = 3) Or (paiement.Fields("mode").Value = 4) Then
			s = CStr(paiement.Fields("s").Value)
			s = Reduc(s, 0)
			' The first Extr drops the payer, and the second returns the bank, which is the same
			' order as s(1) and s(2) in maj_tmontant.
			caisse = StringUtil.Extr(s, 0)
			caisse = StringUtil.Extr(s, 0)
			If caisse <> "" Then
				banque_patient = caisse
			End If
		End If
		paiement.MoveNext()
	End While
End Sub

Private Sub mode_Enter(ByVal sender As Object, ByVal e As System.EventArgs)
	
	' The index is the last character of the control name; for example, _mode_3 gives 3.
	Dim index As Short = CShort(VB.Mid(sender.name, VB.Len(sender.name) + 1 - 1, 1))
	
	If protection.value <> 0 Then '--- formulaire en consultation
		bascommun_frm.message_frm(Nothing) '--- affiche le message de protection en écriture
		Exit Sub
	End If
	
End Sub

Private Sub mode_MouseUpEvent(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
	
	Dim cpt As Short
	Dim index As Short = CShort(VB.Mid(sender.name, VB.Len(sender.name) + 1 - 1, 1))
	
	' Index 7 clears all six mode boxes.
	If index = 7 Then
		_mode_1.Checked = False
		_mode_2.Checked = False
		_mode_3.Checked = False
		_mode_4.Checked = False
		_mode_5.Checked = False
		_mode_6.Checked = False
	End If
	
	' With pt = -1 no slot is touched.
	Select Case pt
		Case Is = -1
		' With pt on slot 0, checking any mode except 6 moves pt to the first slot whose mode is 0
		' and stores the screen values there.
		Case Is = 0
			If sender.checked Then 'on coche
				If index <> 6 Then '---on active le dernier mode
					For cpt = 1 To UBound(Tmontant)
						If Tmontant(cpt).mode = 0 Then
							pt = cpt
							AjouteJournal("mode_MouseUpEvent transfert_ecran_tmontant", True)
							transfert_ecran_tmontant()
							Exit For
						End If
					Next cpt
				End If
			End If
		Case Else
			' Otherwise the click toggles the mode: it is set to the clicked index if it differs
			' and the amount is positive; otherwise it goes back to 0.
			If Not Tmontant(pt).mode = index And Tmontant(pt).montant > 0 Then
				Tmontant(pt).mode = index
			Else
				Tmontant(pt).mode = 0
			End If
	End Select
	
	' Any mode change marks the slot unpaid, and the matching paid box is cleared below so the
	' screen agrees.
	If pt <> -1 Then Tmontant(pt).paye = False
	
	Select Case index
		Case Is = 1
			_paye_1.Checked = False
		Case Is = 2
			_paye_2.Checked = False
		Case Is = 3
			_paye_3.Checked = False
		Case Is = 4
			_paye_4.Checked = False
		Case Is = 5
			_paye_5.Checked = False
		Case Is = 6
			_paye_6.Checked = False
	End Select
	
	' Refreshes the payment list and the buttons after the slot change.
	AjouteJournal("mode_MouseUpEvent maj_lpaiement", True)
	maj_lpaiement()
	maj_bouton()
	
End Sub

Private Sub montant_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles montant.Enter
	
	If protection.value <> 0 Then '--- formulaire en consultation
		bascommun_frm.message_frm(Nothing) '--- affiche le message de protection en écriture
		Exit Sub
	End If
	
End Sub

Private Sub montant_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles montant.KeyPress
	Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
	
	' prix_keypress may set KeyAscii to 0 to reject the key, in which case the event is marked
	' handled.
	prix_keypress(montant, KeyAscii)
	eventArgs.KeyChar = Chr(KeyAscii)
	If KeyAscii = 0 Then
		eventArgs.Handled = True
	End If
	
End Sub

Private Sub montant_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles montant.KeyUp
	Dim KeyCode As Short = eventArgs.KeyCode
	Dim Shift As Short = eventArgs.KeyData \ &H10000
	
	' Releasing F5 does not update the slot.
	If KeyCode = Keys.F5 Then Exit Sub
	
	' Every other key release copies the screen into the current slot and refreshes the payment
	' list.
	prix_keyup(montant, KeyCode, DateUnite, "")
	AjouteJournal("montant_KeyUp transfert_ecran_tmontant montant = " & montant.Text, True)
	transfert_ecran_tmontant()
	
	maj_lpaiement()
	
	' CInt of the comparison gives -1 when true and 0 when false. Saving is disabled when the
	' receipt total is not positive or the protection is set.
	If CInt(montant_recette <= 0) Or protection.value Then
		enregistre.Enabled = False
	Else
		enregistre.Enabled = True
	End If
	
End Sub

Private Sub paiement_jour_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles paiement_jour.CheckStateChanged
	
	' check_click changes other filter boxes, which raise this event again; the flag makes those
	' nested calls return at once.
	If flg_maj_check Then Exit Sub
	
	check_click("jour")
	maj_ecran()
	
End Sub

Private Sub paiement_tous_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles paiement_tous.CheckStateChanged
	
	If flg_maj_check Then Exit Sub
	
	check_click("tous")
	maj_ecran()
	
End Sub

Private Sub payeur_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles payeur.TextChanged
	Dim pospayeur As Short
	
	' Upper-casing replaces the text, so the caret position is saved and restored to keep typing
	' in place.
	pospayeur = payeur.SelectionStart
	payeur.Text = UCase(payeur.Text)
	payeur.SelectionStart = pospayeur
	
	maj_bouton()
	
End Sub

Private Sub payeur_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles payeur.Enter
	
	If protection.value <> 0 Then '--- formulaire en consultation
		bascommun_frm.message_frm(Nothing) '--- affiche le message de protection en écriture
		Exit Sub
	End If
	
End Sub

''' <summary>
''' Copies the controls into slot pt, so pt must be a valid slot. Mode 6 is the default when no mode
''' box is checked.
''' </summary>
Private Sub transfert_ecran_tmontant()

	Tmontant(pt).mode = 6
	If _mode_1.Checked Then
		Tmontant(pt).mode = 1
	ElseIf _mode_2.Checked Then 
		Tmontant(pt).mode = 2
	ElseIf _mode_3.Checked Then 
		Tmontant(pt).mode = 3
	ElseIf _mode_4.Checked Then 
		Tmontant(pt).mode = 4
	ElseIf _mode_5.Checked Then 
		Tmontant(pt).mode = 5
	ElseIf _mode_6.Checked Then 
		Tmontant(pt).mode = 6
	End If
	AjouteJournal("mode_MouseUpEvent transfert_ecran_tmontant  = " & montant.Text, True)
	' centimes turns the shown amount into the integer stored in hundredths.
	Tmontant(pt).montant = centimes(montant.Text)
	AjouteJournal("mode_MouseUpEvent transfert_ecran_tmontant2  = " & Tmontant(pt).montant, True)
	Tmontant(pt).s(1) = payeur.Text
	Tmontant(pt).s(2) = banque.Text
	Tmontant(pt).s(3) = date_depot.Text
	Tmontant(pt).s(4) = caisse_amc.Text
	Tmontant(pt).s(5) = caisse_amo.Text
	Tmontant(pt).paye = False
	' The paid state comes from the paid box of the slot's own mode.
	Select Case Tmontant(pt).mode
		Case Is = 0
			Tmontant(pt).paye = _paye_0.Checked
		Case Is = 1
			Tmontant(pt).paye = _paye_1.Checked
		Case Is = 2
			Tmontant(pt).paye = _paye_2.Checked
		Case Is = 3
			Tmontant(pt).paye = _paye_3.Checked
		Case Is = 4
			Tmontant(pt).paye = _paye_4.Checked
		Case Is = 5
			Tmontant(pt).paye = _paye_5.Checked
		Case Is = 6
			Tmontant(pt).paye = _paye_6.Checked
	End Select
	Tmontant(pt).num_cheque = num_cheque.Text
	' Only modes 5 and 2 keep that box value; every other mode is stored as paid.
	If Not Tmontant(pt).mode = 5 And Not Tmontant(pt).mode = 2 Then
		Tmontant(pt).paye = True
	End If

End Sub

''' <summary>
''' Shows the fields that suit a payment mode. The cheque number is hidden first and shown only for
''' mode 3. Mode 0 hides even the amount; modes 1 and 6 show only the amount.
''' </summary>
Public Sub setMode(ByVal num_mode As Short)
	l_num_cheque.Visible = False
	num_cheque.Visible = False
    Select Case num_mode
        Case Is = 0, Is = 1, Is = 6
            _l_0.Visible = (num_mode <> 0)
            montant.Visible = (num_mode <> 0)
            _l_1.Visible = False
            payeur.Visible = _l_1.Visible
            _l_2.Visible = False
            banque.Visible = _l_2.Visible
            _l_3.Visible = False
            date_depot.Visible = _l_3.Visible
            _l_4.Visible = False
            caisse_amc.Visible = _l_4.Visible
            caisse_amo.Visible = _l_4.Visible
            _paye_5.Visible = False
            _paye_2.Visible = False
        ' Mode 5 shows the amo fund and its paid box, and shows the payment date only while that
        ' box is checked.
        Case Is = 5
            _l_0.Visible = True
            montant.Visible = True
            _l_1.Visible = False
            payeur.Visible = False
            _l_2.Visible = False
            banque.Visible = _l_2.Visible
            _l_3.Text = "     Paiement le : "
            _l_3.Visible = _paye_5.Checked
            date_depot.Visible = _l_3.Visible
            _l_4.Visible = True
            caisse_amo.Visible = True
            caisse_amc.Visible = False
            _paye_5.Visible = True
            _paye_2.Visible = False
            ' In mode_fse_patient, the amo fund is built by joining three fields from the card
            ' holder data.
            If ssv_ecrans.mode_fse_patient Then caisse_amo.Text = structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CODE_REGIME) & structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CAISSE_GESTIONNAIRE) & structures_publiques_cartevitale.VITALE.assure.Fields(structures_publiques_cartevitale.VITALE_CENTRE_GESTIONNAIRE)
        ' Mode 2 mirrors mode 5 but uses the amc fund and its own paid box.
        Case 2
            _l_0.Visible = True
            montant.Visible = True
            _l_1.Visible = False
            payeur.Visible = False
            _l_2.Visible = False
            banque.Visible = _l_2.Visible
            _l_3.Text = "     Paiement le :"
            _l_3.Visible = _paye_2.Checked
            date_depot.Visible = _l_3.Visible
            _l_4.Visible = True
            caisse_amc.Visible = True
            caisse_amo.Visible = False
            _paye_5.Visible = False
            _paye_2.Visible = True
        ' Mode 3 shows the payer, the bank, the deposit date and the cheque number.
        Case Is = 3
            _l_0.Visible = True
            montant.Visible = True
            _l_1.Visible = True
            payeur.Visible = _l_1.Visible
            _l_2.Visible = True
            banque.Visible = _l_2.Visible
            _l_3.Visible = True
            date_depot.Visible = _l_3.Visible
            _l_3.Text = "Date de dépot :"
            _l_4.Visible = False
            caisse_amc.Visible = _l_4.Visible
            caisse_amo.Visible = _l_4.Visible
            _paye_5.Visible = False
            _paye_2.Visible = False
            l_num_cheque.Visible = True
            num_cheque.Visible = True
        ' Mode 4 shows the payer and the bank only.
        Case Is = 4
            _l_0.Visible = True
            montant.Visible = True
            _l_1.Visible = True
            payeur.Visible = _l_1.Visible
            _l_2.Visible = True
            banque.Visible = _l_2.Visible
            _l_3.Visible = False
            date_depot.Visible = _l_3.Visible
            _l_4.Visible = False
            caisse_amc.Visible = _l_4.Visible
            caisse_amo.Visible = _l_4.Visible
            _paye_5.Visible = False
            _paye_2.Visible = False
        Case Else
            ' Any other mode is passed to gestion_arret.
            gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "transfert_tmontant_ecran", CStr(num_mode))
    End Select
End Sub

''' <summary>
''' Shows slot pt on screen. Does nothing when pt is -1.
''' </summary>
Private Sub transfert_tmontant_ecran()

	Dim index As Short

    If pt = -1 Then Exit Sub

    Dim n_mode As Short = Tmontant(pt).mode
    ' Other mode boxes are cleared before the slot's box is checked, so at most one mode box stays
    ' checked.
    For index = 1 To 6
        If index <> n_mode Then
            Select Case index
                Case 1
                    If _mode_1.Checked Then
                        _mode_1.Checked = False
                    End If
                Case 2
                    If _mode_2.Checked Then
                        _mode_2.Checked = False
                    End If
                Case 3
                    If _mode_3.Checked Then
                        _mode_3.Checked = False
                    End If
                Case 4
                    If _mode_4.Checked Then
                        _mode_4.Checked = False
                    End If
                Case 5
                    If _mode_5.Checked Then
                        _mode_5.Checked = False
                    End If
                Case 6
                    If _mode_6.Checked Then
                        _mode_6.Checked = False
                    End If
            End Select
        End If
    Next index
    If n_mode <> 0 Then
        Select Case n_mode
            Case 1
                _mode_1.Checked = True
            Case 2
                _mode_2.Checked = True
            Case 3
                _mode_3.Checked = True
            Case 4
                _mode_4.Checked = True
            Case 5
                _mode_5.Checked = True
            Case 6
                _mode_6.Checked = True
            Case Else
        End Select
    End If

    ' The stored hundredths are divided by 100 for display; for example, 1250 becomes 12.5 before
    ' PrixCadre formats it.
    montant.Text = PrixCadre(Tmontant(pt).montant / 100.0, Nothing, Nothing, DateUnite, Nothing, "")
    payeur.Text = Tmontant(pt).s(1)
    banque.Text = Tmontant(pt).s(2)
    date_depot.Text = Tmontant(pt).s(3)
    ' An empty date is shown as today's date.
    If Len(date_depot.Text) = 0 Then date_depot.Text = sDateJour
    caisse_amc.Text = Tmontant(pt).s(4)
    caisse_amo.Text = Tmontant(pt).s(5)
    Select Case n_mode
        Case 1
            _paye_1.Checked = Tmontant(pt).paye
        Case 2
            _paye_2.Checked = Tmontant(pt).paye
        Case 3
            _paye_3.Checked = Tmontant(pt).paye
        Case 4
            _paye_4.Checked = Tmontant(pt).paye
        Case 5
            _paye_5.Checked = Tmontant(pt).paye
        Case 6
            _paye_6.Checked = Tmontant(pt).paye
        Case Else
    End Select
    num_cheque.Text = Tmontant(pt).num_cheque

    ' setMode runs last because, for modes 5 and 2, it reads the paid box that was just set.
    setMode(n_mode)

End Sub

Private Sub protection_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles protection.Click
	
	maj_bouton()
	
End Sub

Private Sub t_aide_LostFocus()
	
	t_aide.Visible = False
	
End Sub

    Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
        ' Returns to the menu form whose number is in NumFrmRetour.
        appel_frm_menu(NumFrmRetour, False)
    End Sub

	''' <summary>
	''' Runs the same save as the button, for calls from code.
	''' </summary>
	Public Sub enregistre_Click()
		
		commun_enregistre_click(Me, Nothing, 1)
	End Sub

	Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
		
		commun_enregistre_click(Me, Nothing, 1)
		' When the first combo entry is selected after saving, n_data is set back to 1 and the
		' screen is redrawn.
		If cnom.SelectedIndex = 0 Then
			n_data = 1
			maj_ecran()
		End If
	End Sub

	''' <summary>
	''' Keeps the filter boxes mutually exclusive. Checking jour clears tous, cabinet and annee;
	''' checking tous or cabinet clears the other of the two and jour; checking annee clears jour.
	''' Unchecking jour, tous or cabinet clears all three.
	''' </summary>
	Private Sub check_click(ByRef sCheckName As String)
		
		flg_maj_check = True
		
		Select Case sCheckName
			Case "jour"
				If paiement_jour.CheckState = System.Windows.Forms.CheckState.Unchecked Then
					decoche_tout()
				Else
					paiement_tous.CheckState = System.Windows.Forms.CheckState.Unchecked
					Paiement_cabinet.CheckState = System.Windows.Forms.CheckState.Unchecked
					paiement_annee.CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
			Case "tous"
				If paiement_tous.CheckState = System.Windows.Forms.CheckState.Unchecked Then
					decoche_tout()
				Else
					paiement_jour.CheckState = System.Windows.Forms.CheckState.Unchecked
					Paiement_cabinet.CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
			Case "cabinet"
				If Paiement_cabinet.CheckState = System.Windows.Forms.CheckState.Unchecked Then
					decoche_tout()
				Else
					paiement_tous.CheckState = System.Windows.Forms.CheckState.Unchecked
					paiement_jour.CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
			Case "annee"
				If paiement_annee.CheckState <> System.Windows.Forms.CheckState.Unchecked Then
					paiement_jour.CheckState = System.Windows.Forms.CheckState.Unchecked
				End If
		End Select
		flg_maj_check = False
		
	End Sub

	
	''' <summary>
	''' Leaves paiement_annee as it is.
	''' </summary>
	Public Sub decoche_tout()
		
		paiement_tous.CheckState = System.Windows.Forms.CheckState.Unchecked
		paiement_jour.CheckState = System.Windows.Forms.CheckState.Unchecked
		Paiement_cabinet.CheckState = System.Windows.Forms.CheckState.Unchecked
	End Sub

	''' <summary>
	''' Relabels each combo entry except the pending-payment item by moving recette to that entry's
	''' record. Because this moves the recette cursor, the record that was current at the start is
	''' selected again at the end.
	''' </summary>
	Private Sub maj_combo()
		
		Dim cpt As Short
		Dim num_recette As Integer
		
		num_recette = CInt(recette.Fields("num").Value)
		
		For cpt = 0 To cnom.Items.Count - 1
			If Not VB6.GetItemString(cnom, cpt) = sItemReglementEnAttente Then
				SelEnrTb(VB6.GetItemData(cnom, cpt), recette, IdErreurSelEnrTbMessageEtEnr0, "")
				VB6.SetItemString(cnom, cpt, item_combo(cnom))
			End If
		Next cpt
		
		SelEnrTb(num_recette, recette, IdErreurSelEnrTbMessageEtEnr0, "")
		
	End Sub

	Private Function ctrl_code_consult() As Boolean
        Dim req_impaye As Recordset
        Dim req_consult As Recordset
		
		ctrl_code_consult = True
		
		'--- vérifie qu'un montant fait l'objet d'au moins un impayé sur l'onglet règlement
		If lpaiement.SelectedIndex > -1 Then
			If lpaiement.GetSelected(lpaiement.SelectedIndex) And cnom.SelectedIndex > -1 Then
				' Reads the impaye rows of the selected receipt and, for an impaye of origin type
				' 1, the consult it came from. Both recordsets are closed before the function
				' returns.
				req_impaye = SqlSelect(db_pat, "impaye_data", "where num_recette = " & VB6.GetItemData(cnom, cnom.SelectedIndex), "", "", "", "", 0, False)
				If req_impaye.RecordCount > 0 Then
					If req_impaye.Fields("type_origine").Value = 1 Then
						req_consult = SqlSelect(db_consult, "consult_data", "where num = " & req_impaye.Fields("num_origine").Value, "", "", "", "", 0, False)
						If req_consult.RecordCount > 0 Then
						End If
						req_consult.Close()
					End If
				End If
				req_impaye.Close()
			End If
		End If
		
	End Function

	
	Private Function ctrl_post_dre() As Boolean
		
		ctrl_post_dre = False
	End Function
End Class
