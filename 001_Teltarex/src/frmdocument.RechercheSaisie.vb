' Fills the lnom list with medication records matching the name typed in tnom, and passes the
' keyboard, mouse and focus events of the tcontexte, tmed and tpat boxes to
' frmglossaire.GestionGlossaire. Each keystroke in tnom increments the form-level counter
' cpt_recherche and calls rmednom, which seeks the med recordset on its "nom" index. After each
' record it yields to the message loop, so a newer keystroke that changes the counter stops an
' older scan. If nothing matches, tnom_KeyUp runs the search once more over every class and the
' full list, prefixing the results with a "#" marker. For the glossary boxes, a numeric action
' code and, on focus, a base chosen from NumClasseDoc are passed on.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DAO
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices.BaseUtil
Imports Teleservices.ImprimanteUtil
Partial Friend Class frmdocument
	Inherits System.Windows.Forms.Form
	
	'    Cette fiche doit être chargée avec les variables publiques suivantes:
	'******************************************************************
	'11=> classe_doc
	'12=> classe_alerte
	'13=> classe_cache
	'14=> classe_preparation
	
	'******************************************************************
	
	Private Function rmednom(ByRef s As String, ByRef c As System.Windows.Forms.ListBox, ByRef clasthe0 As Short, ByRef FlgListeComplete As Boolean, ByRef f_une_page As Boolean, ByRef s_debut As String) As Boolean
		' le critere de recherche est dans "s"
		' ici, s contient le critere du list box completé par des *
		' s_debut est soit vide, soit " # "
		Dim chaine, b As String
		' Returns True on both of its exits. The caller learns whether it was overtaken by
		' comparing cpt_recherche, not from this result.
		Dim nb7 As Short
		Dim prem As Boolean
		Dim encours As Short
		Dim i As Short
		
		' s is ByRef and gets "*" appended in one-page mode, so the caller's text is saved here
		' and restored before every return.
		mem_rmed = s
		Dim etoile As Boolean
		encours = cpt_recherche
		If s = "*" Then
			etoile = True
		End If
		' Caps the number of entries: a criterion under 3 characters stops at 21 items, for
		' example "ab" gives at most 21. A longer one is effectively unbounded at 9999.
		If Len(s) < 3 Then
			nb7 = 21
		Else
			nb7 = 9999
		End If
		' Uses the form-level flg_une_page rather than the f_une_page argument. It allows one more
		' page of 21 entries beyond what the list already holds.
		If flg_une_page Then
			nb7 = c.Items.Count + 21
			s = s & "*" 'par defaut
		End If
		' With "*" the scan starts from "1" and ignores both the item cap and the prefix test.
		' Every other branch seeks the first name greater than or equal to s on the same index.
		If etoile Then
			IndexEnr(med, "nom")
			SeekEnr(med, ">=", "1", Nothing, Nothing, Nothing, Nothing)
		Else
			If clasthe0 = 0 Then
				If Not FlgListeComplete Then
					IndexEnr(med, "nom")
					SeekEnr(med, ">=", s, Nothing, Nothing, Nothing, Nothing)
				Else
					IndexEnr(med, "nom")
					SeekEnr(med, ">=", s, Nothing, Nothing, Nothing, Nothing)
				End If
			Else
				If Not FlgListeComplete Then
					IndexEnr(med, "nom")
					SeekEnr(med, ">=", s, Nothing, Nothing, Nothing, Nothing)
				Else
					IndexEnr(med, "nom")
					SeekEnr(med, ">=", s, Nothing, Nothing, Nothing, Nothing)
				End If
			End If
		End If
		
		Do
			' Stops at the item cap (except with "*"), at the end of the recordset, or when the
			' seek found nothing.
			If c.Items.Count = nb7 And Not etoile Or med.EOF Or med.NoMatch Then Exit Do
			' A clasthe0 of 0 accepts every class.
			prem = clasthe0 = med.Fields("clasthe00").Value Or clasthe0 = 0
			' Outside "*" and one-page mode, the scan ends at the first record of another class or
			' whose accent-stripped name no longer matches the prefix pattern.
			If (Not (prem And (EffaceAccent(med.Fields("nom").Value) Like SqlCtrlLike(s, False) & "*")) And Not etoile) And Not flg_une_page Then Exit Do
			' encours: cpt de recherche au moment ou l'on rentre dans la boucle
			b = s_debut
			' The class number selects which fields are filtered on and how the displayed line is
			' built. The record number is kept as the item data.
			Select Case NumClasseDoc
				
				Case 13 ' classe_cache
					' Hidden entries (s_cache true) are listed only with the full list or "*".
					' Annulled or non-prescriptible records are never listed.
					If (med.Fields(s_cache).Value = False Or (med.Fields(s_cache).Value = True And FlgListeComplete) Or etoile) And med.Fields("non_prescriptible").Value = False And med.Fields("annule").Value = False Then
						chaine = b & "  " & med.Fields("nom").Value
						' Hidden entries are indented by three more spaces so they stand apart in
						' the list.
						If med.Fields(s_cache).Value = True Then
							chaine = "   " & chaine
						End If
						If flg_sherpa Then chaine = chaine & " " & med.Fields("num_rmo").Value
						i = c.Items.Add(New VB6.ListBoxItem(chaine, CInt(med.Fields("num").Value)))
						' Records with num_forme 1 get " (Liste)" appended to their line.
						If med.Fields("num_forme").Value = CShort(1) Then ' c'est un dmp
							VB6.SetItemString(c, i, VB6.GetItemString(c, i) & " (Liste)")
						End If
					End If
				Case 14, 16 ' classe_preparation ou alerte
					' Unlike the class 13 branch, non_prescriptible is not checked here.
					If (med.Fields(s_cache).Value = False Or (med.Fields(s_cache).Value = True And FlgListeComplete) Or etoile) And med.Fields("annule").Value = False Then
						' Loads the class record into ct1 so that its name can be shown in
						' parentheses after the medication name.
						SelEnrTb(med.Fields("clasthe01").Value, ct1, 0, "")
						chaine = b & "  " & med.Fields("nom").Value & " (" & ct1.Fields("nom").Value & ")"
						If med.Fields(s_cache).Value Then
							chaine = "   " & chaine
						End If
						If flg_sherpa Then chaine = chaine & " " & med.Fields("num_rmo").Value
						c.Items.Add(New VB6.ListBoxItem(chaine, CInt(med.Fields("num").Value)))
					End If
				Case Else
					gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "rmednom", CStr(NumClasseDoc))
			End Select
			' Lets pending keystrokes run. tnom_KeyUp increments cpt_recherche, which this scan
			' then detects.
			System.Windows.Forms.Application.DoEvents()
			' si cpt_recherche a changé, on arrete la recherche
			If encours <> cpt_recherche Then
				rmednom = True
				s = mem_rmed
				Exit Function
			Else
				med.MoveNext()
			End If
		Loop 
		rmednom = True
		s = mem_rmed
	End Function
	
	Private Sub t_aide_LostFocus()
		t_aide.Visible = False
	End Sub
	
	''' <summary>
	''' Action code 3 is passed for a drop, with 0 in the modifier slot.
	''' </summary>
	Private Sub tcontexte_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
		frmglossaire.GestionGlossaire(tcontexte, KeyCode, 0, 3, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
	End Sub
	
	Private Sub tcontexte_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tcontexte.Enter
		Dim tbase As Short
		' The glossary base depends on the document class. Any other class goes to gestion_arret.
		Select Case NumClasseDoc
			Case 13 ' classe_cache
				tbase = 0
			Case 16 ' classe_alerte
				tbase = 5
			Case 14 ' classe_preparation
				tbase = 0
			Case Else
				gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "tcontexte_gotfocus", CStr(NumClasseDoc))
		End Select
		tcontexte.Tag = 1
		frmglossaire.GestionGlossaire(tcontexte, CShort(2), tbase, 7, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
	End Sub
	
	Private Sub tcontexte_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tcontexte.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' KeyData carries the modifiers in its high bits. Dividing by &H10000 gives 1 for Shift, 2
		' for Ctrl and 4 for Alt, so Ctrl+key yields 2.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		frmglossaire.GestionGlossaire(tcontexte, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
		' If KeyCode is 0 after the glossary call, the key is marked handled and goes no further.
		If KeyCode = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub tcontexte_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tcontexte.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		frmglossaire.GestionGlossaire(tcontexte, KeyCode, Button, 2, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
	End Sub
	
	Private Sub tcontexte_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tcontexte.Leave
		' Undoes the BringToFront done on mouse down before the leave action (6) runs.
		tcontexte.SendToBack()
		frmglossaire.GestionGlossaire(tcontexte, KeyCode, Button, 6, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
	End Sub
	
	Private Sub tcontexte_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tcontexte.MouseDown
		' MouseButtons.Left is &H100000, so this gives 1 for left, 2 for right and 4 for middle.
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim x As Single = _PixelsToTwipsX(eventArgs.X)
		Dim y As Single = _PixelsToTwipsY(eventArgs.Y)
		tcontexte.BringToFront()
	End Sub
	
	Private Sub tcontexte_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tcontexte.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim x As Single = _PixelsToTwipsX(eventArgs.X)
		Dim y As Single = _PixelsToTwipsY(eventArgs.Y)
		frmglossaire.GestionGlossaire(tcontexte, KeyCode, Button, 5, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
	End Sub
	
	Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
		appel_frm_menu(NumFrmRetour, False)
	End Sub
	
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		'UPGRADE_WARNING: Les liens sur les données par défaut de la propriété n'ont pas été résolus. Cliquer ici pour plus de détails : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		On Error Resume Next
		' The combo is rebuilt only when the personal-list menu state differs from the value
		' stored in ordo_standard.Tag.
		If ordo_standard.Tag <> FrmMdi.Menu_prescription_listeperso.Checked Then
			init_combo()
		End If
	End Sub
	
	
	Private Sub tmed_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
		frmglossaire.GestionGlossaire(tmed, KeyCode, 0, 3, Nothing, Nothing, frmglossaire.ebaseOrigine.User) ' glossaire
	End Sub
	
	Private Sub tmed_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmed.Enter
		Dim tbase As Short
		' The tmed bases are 4, 7 and 9 for classes 13, 16 and 14.
		Select Case NumClasseDoc
			Case 13 ' classe_cache
				tbase = 4
			Case 16 ' classe_alerte
				tbase = 7
			Case 14 ' classe_preparation
				tbase = 9
			Case Else
				gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "tmed_gotfocus", CStr(NumClasseDoc))
		End Select
		tmed.Tag = 1
		frmglossaire.GestionGlossaire(tmed, CShort(2), tbase, 7, Nothing, Nothing, frmglossaire.ebaseOrigine.User)
	End Sub
	
	Private Sub tmed_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tmed.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		frmglossaire.GestionGlossaire(tmed, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User) ' glossaire
		If KeyCode = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub tmed_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tmed.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		frmglossaire.GestionGlossaire(tmed, KeyCode, Button, 2, Nothing, Nothing, frmglossaire.ebaseOrigine.User) ' glossaire
	End Sub
	
	Private Sub tmed_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tmed.Leave
		frmglossaire.GestionGlossaire(tmed, KeyCode, Button, 6, Nothing, Nothing, frmglossaire.ebaseOrigine.User) ' glossaire
	End Sub
	
	Private Sub tmed_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tmed.MouseDown
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim x As Single = _PixelsToTwipsX(eventArgs.X)
		Dim y As Single = _PixelsToTwipsY(eventArgs.Y)
	End Sub
	
	Private Sub tmed_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tmed.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim x As Single = _PixelsToTwipsX(eventArgs.X)
		Dim y As Single = _PixelsToTwipsY(eventArgs.Y)
		frmglossaire.GestionGlossaire(tmed, KeyCode, Button, 5, Nothing, Nothing, frmglossaire.ebaseOrigine.User) ' glossaire
	End Sub
	
	Private Sub TMessage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TMessage.Click
		TMessage.Visible = True
		FlgTMessage = True
		' Fills lnom through rmedclas with FlgTMessage set.
		rmedclas(vct1, lnom, Nothing)
	End Sub
	
	Private Sub Tnom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tnom.TextChanged
		TMessage.Visible = False
		' Clearing the box resets the counter, so the next keystroke starts the search count from
		' 1.
		If tnom.Text = "" Then
			tnom_en_cours = ""
			cpt_recherche = 0
		End If
		lnom.BringToFront()
	End Sub
	
	Private Sub tnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tnom.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		'quand la fiche est inverse, il faut que le (1) ne soit pas pris en compte
		label_liste.Text = ""
		memo.Text = "" ' 16/8/99
		' label_liste and memo are emptied before commun_keydown sees the key.
		commun_keydown(KeyCode, Shift, tnom)
	End Sub
	
	Private Sub Tnom_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles tnom.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' cas des init
		If ModeForm = 3 Or _recherche_1.Checked And KeyAscii <> 13 Then 'cas des init ou de la recherche
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub tnom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tnom.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim l As Short
		Dim Break As Boolean
		Dim old_no_stop As Boolean
		Dim pls As String
		Dim rech As String
		Dim i_pls As Short
		Dim wk_pls As String
		Dim changed As Boolean
		Dim l_tnom_en_cours As Short
		' F5 leaves the list and the counter untouched.
		If KeyCode = Keys.F5 Then Exit Sub
		' Only the text left of the caret is searched. The reduced form is kept only when it is at
		' least two characters shorter than the raw text. For a raw length of 5, a reduced length
		' of 4 falls back to the raw text, while 3 keeps the reduced one.
		tnom_en_cours = Reduc(Strings.Left(tnom.Text, tnom.SelectionStart), 0)
		pls = Strings.Left(tnom.Text, tnom.SelectionStart)
		If Not (Len(tnom_en_cours) + 1 < Len(pls)) Then
			tnom_en_cours = pls
		End If
		l_tnom_en_cours = Len(tnom_en_cours)
		' i_pls records this keystroke's search number. If it differs from cpt_recherche later, a
		' newer keystroke has taken over the list.
		cpt_recherche = cpt_recherche + 1
		i_pls = cpt_recherche
		Select Case KeyCode
			Case Keys.A To Keys.Z, Keys.Back, Keys.Space, Keys.Left, Keys.Right, 0, Keys.D0 To Keys.D9, Keys.NumPad0 To Keys.NumPad9, Keys.Multiply, Keys.Oem5, 150
				If _recherche_0.Checked Then 'recherche progressive
					lnom.Visible = True
					frame_poso.Visible = False
					frame_poso.Enabled = False
					' KeyCode 150 keeps the current items, so rmednom appends to them.
					If KeyCode <> 150 Then 'page suivante ou precedente
						lnom.Items.Clear()
					End If
					' Drops anything typed after the caret and puts the caret back at the end.
					tnom.Text = tnom_en_cours
					tnom.SelectionStart = l_tnom_en_cours
					num_med = 0
					If l_tnom_en_cours > 0 Then
						changed = FlgListeComplete
						l = clasthe0
						rech = ""
						' Runs at most twice. The first pass uses the chosen class and the current
						' list mode. On an empty result, a second pass uses all classes (l = 0),
						' the full list, and the "  #  " prefix. If clasthe0 is already 0 and
						' FlgListeComplete is already True, only one pass runs.
						Do
							Break = rmednom(tnom_en_cours, lnom, l, changed, flg_une_page, rech)
							' Leaves without touching colours or flags when a newer search owns
							' the list.
							If Not Break Or i_pls <> cpt_recherche Then Exit Sub
							If lnom.Items.Count = 0 Then
								tclasse.Text = ""
								' The text colour signals the outcome: one colour for no match,
								' another for a first-pass match and a third for a match on the
								' widened pass.
								tnom.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
								tnom.Text = tnom_en_cours
							Else
								If rech = "" Then
									tnom.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
								Else
									tnom.ForeColor = System.Drawing.ColorTranslator.FromOle(16711680)
								End If
								Exit Do
							End If
							If changed = False Or l > 0 Then
								changed = True
								l = 0
								rech = "  #  "
							Else
								Exit Do
							End If
						Loop 
						If lnom.Items.Count = 0 Then
							' Still empty after widening, so the class selection is reset.
							iniclasthe(0)
						End If
					Else
						' An empty criterion takes this branch instead of searching.
						transfert(-2, -3, 0)
						num_med = 0
						tnom.ForeColor = System.Drawing.ColorTranslator.FromOle(0)
						tclasse.Text = ""
					End If
					' Keeps only bit 8 of flgmod1 and sets bit 1. For example, 13 becomes 9.
					flgmod1 = 1 + (flgmod1 And 8)
				End If
		End Select
	End Sub
	
	Private Sub tpat_DragDrop(ByRef Source As System.Windows.Forms.Control, ByRef x As Single, ByRef y As Single)
		frmglossaire.GestionGlossaire(tpat, KeyCode, 0, 3, Nothing, Nothing, frmglossaire.ebaseOrigine.User) ' glossaire
	End Sub
	
	Private Sub tpat_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tpat.Enter
		Dim tbase As Short
		Select Case NumClasseDoc
			Case 13 ' classe_cache
				tbase = 3
			Case 16 ' classe_alerte
				tbase = 6
			Case 14 ' classe_preparation
				tbase = 8
			Case Else
				gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "tpat_gotfocus", CStr(NumClasseDoc))
		End Select
		tpat.Tag = 1
		' Besides the base, a vertical offset of three times the box height (in twips, negated) is
		' passed.
		frmglossaire.GestionGlossaire(tpat, CShort(2), tbase, 7, -_PixelsToTwipsY(tpat.Height) * 3, Nothing, frmglossaire.ebaseOrigine.User)
		tpat.SelectionLength = 0
		' A start beyond the text length puts the caret after the last character, with nothing
		' selected.
		tpat.SelectionStart = 9999
	End Sub
	
	Private Sub tpat_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tpat.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		' Same key routing as tcontexte and tmed: action 1 on key down, 2 on key up, 5 on mouse
		' up, 6 on leave.
		frmglossaire.GestionGlossaire(tpat, KeyCode, Shift, 1, Nothing, Nothing, frmglossaire.ebaseOrigine.User) ' glossaire
		If KeyCode = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub tpat_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles tpat.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		frmglossaire.GestionGlossaire(tpat, KeyCode, Button, 2, Nothing, Nothing, frmglossaire.ebaseOrigine.User) ' glossaire
	End Sub
	
	Private Sub tpat_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles tpat.Leave
		frmglossaire.GestionGlossaire(tpat, KeyCode, Button, 6, Nothing, Nothing, frmglossaire.ebaseOrigine.User) ' glossaire
	End Sub
	
	Private Sub tpat_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tpat.MouseDown
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim x As Single = _PixelsToTwipsX(eventArgs.X)
		Dim y As Single = _PixelsToTwipsY(eventArgs.Y)
	End Sub
	
	Private Sub tpat_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles tpat.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim x As Single = _PixelsToTwipsX(eventArgs.X)
		Dim y As Single = _PixelsToTwipsY(eventArgs.Y)
		frmglossaire.GestionGlossaire(tpat, KeyCode, Button, 5, Nothing, Nothing, frmglossaire.ebaseOrigine.User) ' glossaire
	End Sub
End Class
