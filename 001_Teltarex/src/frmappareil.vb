' Lets the user pick a device from a combo box filled from the local device table, view its
' details, and return them to the caller through the shared tampon array. Load opens the device
' and discipline recordsets and fills both combos. It must run before Activated, which selects the
' first device and sets default values. Each combo item's data holds the record's num key, which
' maj_ecran and affiche_details use to read the record. The Insert and Delete keys add or remove a
' device in both the table and the list. Retour fills tampon(0) to tampon(8) and hides the form.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices.BaseUtil
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Friend Class frmappareil
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Default mode written into tmode on each activation; it stays when no selected record
	''' replaces it.
	''' </summary>
	Const id_mode_traitement As Short = 19
	Const sTableAppareil As String = "med_b_appareil" 
	Const sTablediscipline As String = "med_b_discipline" 
	Public rAppareil As DAO.Recordset
	Public rdiscipline As DAO.Recordset
	Public KEcran As Double
	Public KEcranHorizontal As Double
	
	
	''' <summary>
	''' Typing a new name only toggles the controls; the details are refreshed only on a selection
	''' change.
	''' </summary>
	Private Sub cappareil_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cappareil.TextChanged
		If cappareil.Text = "" Then
			Retour.Enabled = False
			frdetails.Enabled = False
		Else
			Retour.Enabled = True
			frdetails.Enabled = True
		End If
	End Sub
	
	Private Sub cappareil_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cappareil.SelectedIndexChanged
		If cappareil.Text = "" Then
			Retour.Enabled = False
			frdetails.Enabled = False
		Else
			Retour.Enabled = True
			frdetails.Enabled = True
			maj_ecran()
		End If
	End Sub
	
	Private Sub cappareil_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cappareil.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim i As Integer
		Select Case KeyCode
			Case System.Windows.Forms.Keys.Insert
				If cappareil.Text <> "" Then
					' The item is appended at the end, so Count - 1 further down refers to the new
					' item.
					cappareil.Items.Insert(cappareil.Items.Count, cappareil.Text) 
					SqlInit()
					SqlAjout("nom", cappareil, False)
					' With no discipline chosen, the literal '000' is stored instead of an item's
					' data.
					If cdiscipline.SelectedIndex >= 0 Then
						SqlAjout("discipline", VB6.GetItemData(cdiscipline, cdiscipline.SelectedIndex), False)
					Else
						SqlAjout("discipline", "'000'", False)
					End If 
					SqlAjout("zone", tzone, False)
					SqlAjout("puissance", tpuissance, False)
					SqlAjout("mode_traitement", Val(tmode.Text), False)
					SqlAjout("num_ordre", Val(tnumordre.Text), False)
					SqlAjout("num_max", Val(tnummax.Text), False)
					' The date is only stored when the text parses. CDate raises on empty or unparsable text.
					If IsDate(tdate.Text) Then
						SqlAjout("date_install", CDate(tdate.Text), False)
					End If
					' The value SqlInsert returns becomes the item data, so later seeks on the
					' "num" index find this row by it.
					i = SqlInsert(db_loc, sTableAppareil, 0)
					VB6.SetItemData(cappareil, cappareil.Items.Count - 1, i)
					MsgBox("Appareil ajouté à votre liste personnelle") 
				End If
			Case System.Windows.Forms.Keys.Delete
				If cappareil.SelectedIndex >= 0 And cappareil.Text <> "" Then
					i = VB6.GetItemData(cappareil, cappareil.SelectedIndex)
					SelEnrTb(i, rAppareil, IdErreurSelEnrTbMessageEtEnr0, "") 
					' The row is deleted by the same item data before the list item is removed,
					' because the selection is needed to read it.
					DeleteEnr(rAppareil, VB6.GetItemData(cappareil, cappareil.SelectedIndex), Nothing)
					cappareil.Items.RemoveAt(cappareil.SelectedIndex)
					' If nothing is selected after the removal, maj_ecran clears the detail
					' fields.
					maj_ecran()
					MsgBox("Appareil supprimé de votre liste personnelle") 
				End If
		End Select
	End Sub
	
	Private Sub cappareil_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cappareil.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Enter acts like the Retour button; KeyAscii is zeroed so the key itself is swallowed
		' below.
		If KeyAscii = 13 Then
			KeyAscii = 0
			retour_Click(Retour, New System.EventArgs())
		End If
		ctrl_texte_keypress(cappareil, KeyAscii, 14, "N", 0, 0)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	'*****************************************************************
	'   procedure de démarrage
	'*****************************************************************
	Public Sub frmappareil_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated		
		DebutFormActivate(Me)
        cappareil.Focus()
        ' Setting the index raises SelectedIndexChanged, which already loads the details; the
        ' defaults below then overwrite some fields.
        If cappareil.Items.Count > 0 Then cappareil.SelectedIndex = 0
		tmode.Text = CStr(id_mode_traitement)
		tnumordre.Text = "0"
		tnummax.Text = "0"
		' Called after the defaults so a selected record's values win; with no selection, tmode
		' keeps the default.
		maj_ecran()
		FinFormActivate(Me, False)
	End Sub
	'*****************************************************************
	'   lecture des tables
	'   remplissage des combo box
	'*****************************************************************
	Public Sub frmappareil_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load	
		DebutFormLoad(Me)
		OuvertureTable(db_loc, rAppareil, sTableAppareil)
		OuvertureTable(db_loc, rdiscipline, sTablediscipline)
		boite_load(cappareil, sTableAppareil)
		inicombo(cdiscipline, rdiscipline, "nom", "num")
		' tampon(0) is read here as the caller's input, before retour_Click overwrites it with
		' "ok".
		Me.Text = Me.Text & " Prestation : " & tampon(0)

	End Sub
	'*****************************************************************
	'   procedure retour
	'*****************************************************************
	Private Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Retour.Click
		tampon(0) = "ok"
		If cdiscipline.SelectedIndex >= 0 Then
			' The discipline's item data is padded to three digits, e.g. 7 becomes "007"; with no
			' discipline the slot is empty.
			tampon(1) = VB6.Format(VB6.GetItemData(cdiscipline, cdiscipline.SelectedIndex), "000")
		Else
			tampon(1) = ""
		End If
		tampon(2) = tmode.Text
		tampon(3) = cappareil.Text
		tampon(4) = tdate.Text
		tampon(5) = tpuissance.Text
		tampon(6) = tzone.Text
		tampon(7) = tnumordre.Text
		tampon(8) = tnummax.Text
		' The form is hidden rather than closed, so the caller can read tampon afterwards and its
		' recordsets stay open.
		Me.Hide()
	End Sub
	
	Private Sub maj_ecran()
		' Errors are ignored so that setting index 0 on an empty discipline combo does not stop
		' the reset.
		On Error Resume Next
		If cappareil.SelectedIndex >= 0 Then
			frdetails.Enabled = True
			affiche_details(VB6.GetItemData(cappareil, cappareil.SelectedIndex))
		Else
			frdetails.Enabled = False
			cdiscipline.SelectedIndex = 0
			tzone.Text = ""
			tpuissance.Text = ""
			tdate.Text = ""
			tnumordre.Text = "0"
			tnummax.Text = "0"
		End If
	End Sub
	Private Sub affiche_details(ByRef iNumAppareil As Short) 
		' A failed seek is skipped, so fields may keep the previous device's values.
		On Error Resume Next
		' Negative keys are skipped and leave the fields unchanged.
		If iNumAppareil >= 0 Then
			IndexEnr(rAppareil, "num")
			SeekEnr(rAppareil, "=", iNumAppareil) 
			If Not NoMatch(rAppareil) Then
				tpuissance.Text = "" & rAppareil.Fields("puissance").Value 
				tzone.Text = "" & rAppareil.Fields("zone").Value 
				tdate.Text = "" & rAppareil.Fields("date_install").Value 
				tmode.Text = "" & rAppareil.Fields("mode_traitement").Value 
				tnumordre.Text = "" & rAppareil.Fields("num_ordre").Value 
				tnummax.Text = "" & rAppareil.Fields("num_max").Value 
				' The discipline is cleared first so it stays empty if its lookup fails.
				cdiscipline.SelectedIndex = -1
				' Clearing Err keeps an earlier ignored error from hiding the lookup's result; an
				' empty discipline field gives Val 0.
				Err.Clear()
				SelEnrTb(Val("" & rAppareil.Fields("discipline").Value), rdiscipline) 
				If Err.Number = 0 Then
					cdiscipline.Text = "" & rdiscipline.Fields("nom").Value 
				End If
			End If
		End If
	End Sub
	
	Private Sub tdate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tdate.Leave
		' When date_cntl returns 0, the text is replaced by the Tag's contents and focus returns
		' to the field.
		If date_cntl(tdate, True, False, False, False, False, False, "") = 0 Then
			tdate.Text = tdate.Tag
			tdate.Focus()
		End If
	End Sub
	
	Private Sub tnumordre_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tnumordre.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' ctrl_texte_keypress may set KeyAscii to 0 to reject the key, which then marks the event
		' as handled.
		ctrl_texte_keypress(tnumordre, KeyAscii, 5, "N", 0, 0)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub tpuissance_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tpuissance.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		ctrl_texte_keypress(tpuissance, KeyAscii, 17, "", -1, 0)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub tzone_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tzone.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		ctrl_texte_keypress(tzone, KeyAscii, 17, "", -1, 0)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	
	
	Public	Sub frmappareil_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
		
		' Deactivation and closing are passed to the shared form helpers, which pair with the
		' DebutForm calls in Load and Activated.
		FinFormDeactivate(Me, "")
	End Sub
	
	Public Sub frmappareil_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
		
		FinFormUnload(Me)
	End Sub
End Class
