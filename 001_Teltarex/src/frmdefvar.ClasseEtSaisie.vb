' Lets the user pick a variable class, then a variable type, and edit the variable's fields on
' this form. classe_Click opens the class's table into the shared recordset var_ext, fills the
' cnom combo and shows only the fields that class uses. It then calls the cnom change handler,
' which loads the record and redraws the screen. stype_Click reshapes the options panel for the
' chosen type, and masque_Click flips the record's "annule" flag. num_classe_var, num_type_var,
' n_data and num_sep_demo are shared between these handlers. Option Compare Text makes every
' string comparison in the file case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices
Partial Friend Class frmdefvar
	Inherits System.Windows.Forms.Form
#Region "Déclarations"
#End Region

	''' <summary>
	''' Clears all per-class state and input controls first, then runs one branch per class number
	''' in Index. Each branch opens that class's table into var_ext, fills cnom and shows the fields
	''' the class needs.
	''' </summary>
	Private Sub classe_Click(ByRef Index As Short, ByRef Value As Short)
		Dim rs_rech As DAO.Recordset
		Dim OldCursor As Windows.Forms.Cursor

		OldCursor = Windows.Forms.Cursor.Current
		Windows.Forms.Cursor.Current = Cursors.WaitCursor
		' n_data is set back to 1 and num_type_var to 0, so no type branch in stype_Click applies
		' until a type is clicked again.
		num_classe_var = Index
		n_data = 1
		num_type_var = 0
		flg_delete = 0
		flg_valide = 0
		flg_nouveau = - 1
		mem_n(0) = 0
		cnom.Items.Clear()
		_stype_0.Visible = False
		If _stype_0.Checked = True Then
			_stype_0.Checked = False
		End If
		_stype_1.Visible = False
		If _stype_1.Checked = True Then
			_stype_1.Checked = False
		End If
		_stype_2.Visible = False
		If _stype_2.Checked = True Then
			_stype_2.Checked = False
		End If
		_stype_3.Visible = False
		If _stype_3.Checked = True Then
			_stype_3.Checked = False
		End If
		_stype_4.Visible = False
		If _stype_4.Checked = True Then
			_stype_4.Checked = False
		End If
		_stype_5.Visible = False
		If _stype_5.Checked = True Then
			_stype_5.Checked = False
		End If
		nom.Text = ""
		nom.Tag = "0"
		' A Tag of "0" and color8(0) give the default colour, from the same scheme the F1–F8
		' handlers below write into Tag.
		nom.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(CInt(Val(nom.Tag))))
		libelle.Text = ""
		libelle.Tag = "0"
		libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(CInt(Val(libelle.Tag))))
		' Emptying liste here makes stype_Click reload it for the new class the next time type 1
		' is chosen.
		liste.Items.Clear()
		unite.Text = ""
		descriptif.Visible = False
		cclasse.Visible = False
		cforme.Visible = False
		lettre_clef.Visible = False
		coef.Visible = False
		prix_ttc.Visible = False
		prix_ss.Visible = False
		If num_classe_var > 0 Then
			cnom.Visible = True
			libelle.Visible = True
			nom.Visible = True
			' The selector is the literal 5, so for any class above zero only _stype_5 ends up
			' checked at this point.
			Select Case 5
				Case 0
					_stype_0.Checked = True
				Case 1
					_stype_1.Checked = True
				Case 2
					_stype_2.Checked = True
				Case 3
					_stype_3.Checked = True
				Case 4
					_stype_4.Checked = True
				Case 5
					_stype_5.Checked = True
			End Select
		End If
		Me.Refresh()
		' Class 5 also loads the forme lookup, classes 2 and 3 load a clasthe01 lookup into
		' cclasse, and classes 4, 9 and 1 show a chosen subset of the type buttons.
		Select Case num_classe_var
			Case 5
				BaseUtil.OuvertureTable(db_com, var_ext, "med_bis_base", 0, False, "")
				inicombo3(cnom, var_ext, "nom", "nom", flg_masque, False, 1, Nothing, Nothing, Nothing)
				BaseUtil.OuvertureTable(db_med, rs_rech, "forme", 4, False, "")
				inicombo(cforme, rs_rech, "nom", "num", 0, Nothing, Nothing, Nothing, False, False)
				sup_item_vet(cforme)
				descriptif.Visible = True
				cforme.Visible = True
				prix_ttc.Visible = True
				prix_ss.Visible = True
			Case 4
				BaseUtil.OuvertureTable(db_com, var_ext, "bio_base", 0, False, "")
				inicombo3(cnom, var_ext, "nom", "nom", flg_masque, False, Nothing, Nothing, Nothing, Nothing)
				_stype_1.Visible = True
				_stype_2.Visible = True
				_stype_4.Visible = True
				' This undoes the check set on _stype_5 above, so class 4 starts with no type
				' selected.
				_stype_5.Checked = False
				_stype_3.Visible = False
				lettre_clef.Visible = True
				coef.Visible = True
			Case 2
				BaseUtil.OuvertureTable(db_com, var_ext, "para_base", 0, False, "")
				inicombo3(cnom, var_ext, "nom", "nom", flg_masque, False, Nothing, Nothing, Nothing, Nothing)
				BaseUtil.OuvertureTable(db_com, rs_rech, "para_clasthe01", 4, False, "")
				inicombo1(cclasse, rs_rech, "nom", "nom", Nothing, Nothing, Nothing, Nothing)
				_stype_1.Visible = False
				_stype_2.Visible = False
				_stype_3.Visible = False
				_stype_4.Visible = False
				_stype_5.Visible = False
				descriptif.Visible = True
				cclasse.Visible = True
				lettre_clef.Visible = True
				coef.Visible = True
			Case 3
				BaseUtil.OuvertureTable(db_com, var_ext, "image_base", 0, False, "")
				inicombo3(cnom, var_ext, "nom", "nom", flg_masque, False, Nothing, Nothing, Nothing, Nothing)
				BaseUtil.OuvertureTable(db_com, rs_rech, "image_clasthe01", 4, False, "")
				inicombo1(cclasse, rs_rech, "nom", "nom", Nothing, Nothing, Nothing, Nothing)
				_stype_1.Visible = False
				_stype_2.Visible = False
				_stype_3.Visible = False
				_stype_4.Visible = False
				_stype_5.Visible = False
				descriptif.Visible = True
				cclasse.Visible = True
			Case 9
				BaseUtil.OuvertureTable(db_com, var_ext, "var_base", 0, False, "")
				inicombo3(cnom, var_ext, "nom", "nom", flg_masque, False, Nothing, Nothing, Nothing, Nothing)
				_stype_0.Visible = True
				_stype_1.Visible = True
				_stype_2.Visible = True
				_stype_3.Visible = True
				_stype_4.Visible = True
				_stype_5.Visible = True
			Case 1
				BaseUtil.OuvertureTable(db_com, var_ext, "var_maq_base", 4, False, "")
				' MoveFirst followed by MoveNext skips the table's first record. Only records
				' whose clasthe01 equals num_dossier are listed, with their num as the item data.
				var_ext.MoveFirst()
				var_ext.MoveNext()
				Do While Not var_ext.EOF
					If Val(var_ext.Fields("clasthe01").Value) = num_dossier Then
						cnom.Items.Add(New VB6.ListBoxItem(CStr(var_ext.Fields("nom").Value), CInt(var_ext.Fields("num").Value)))
					End If
					var_ext.MoveNext()
				Loop
				_stype_1.Visible = True
				_stype_2.Visible = True
				_stype_3.Visible = True
				_stype_4.Visible = True
			Case 0
			' Class 0 leaves the form empty. Any other unlisted value is reported through
			' gestion_arret with the active form's name and the class number.
			Case Else
				gestion_arret(Windows.Forms.Form.ActiveForm.Name, "classe_click", num_classe_var)
		End Select
		' Each caption label takes the final visibility of its control, so labels never show
		' without their field.
		lb_descriptif.Visible = descriptif.Visible
		lb_nom.Visible = nom.Visible
		lb_libelle.Visible = libelle.Visible
		lb_classe.Visible = cclasse.Visible
		lb_forme.Visible = cforme.Visible
		llettre_clef.Visible = lettre_clef.Visible
		lcoef.Visible = coef.Visible

		Lprix.Visible = prix_ttc.Visible
		lprix_ss.Visible = prix_ss.Visible
		If num_classe_var > 0 Then
			' num_sep_demo is read here and used later by masque_Click to choose a name prefix.
			' Calling the cnom handler directly makes the screen match the freshly filled list.
			num_sep_demo = var_ext.Properties("sep_demo").Value
			CNom_SelectedIndexChanged(cnom, New System.EventArgs())
		End If
		' The cursor saved on entry is put back, whichever class branch ran.
		Windows.Forms.Cursor.Current = OldCursor
	End Sub


	Private Sub descriptif_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles descriptif.TextChanged
		' Every edit of the description re-evaluates the form's buttons, and the same holds for
		' libelle and nom below.
		maj_boutons_frm()
	End Sub

	Public Sub frmdefvar_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
	End Sub

	Public Sub frmdefvar_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
		' When the form has an MDI parent, FinFormDeactivate runs twice: once with the empty
		' menu's name and once with an empty string.
		If Not MdiParent Is Nothing Then FinFormDeactivate(Me, FrmMdi.menu_vide.Name)
		FinFormDeactivate(Me, "")
	End Sub

	Private Sub frmdefvar_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		' Form-level keys are passed to the shared gestion_clavier routine; the Shift value is
		' computed but not passed on.
		gestion_clavier(KeyCode, Me)
	End Sub

	Public Sub frmdefvar_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
	End Sub

	Private Sub lettre_clef_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lettre_clef.TextChanged
		' Any text outside this fixed set is wiped. Option Compare Text makes the test
		' case-insensitive, so "A" or "f" also pass. Because the check runs on every keystroke, a
		' code must be typed through accepted prefixes: "a", "am", "amo" each survive. Typing "x"
		' clears the box at once.
		If lettre_clef.Text <> "?" And lettre_clef.Text <> "amo" And lettre_clef.Text <> "a" And lettre_clef.Text <> "am" And lettre_clef.Text <> "ami" And lettre_clef.Text <> "amk" And lettre_clef.Text <> "F" And lettre_clef.Text <> "b" And lettre_clef.Text <> "h" And lettre_clef.Text <> "hn" Then
			lettre_clef.Text = ""
		End If
	End Sub

	Private Sub libelle_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles libelle.TextChanged
		maj_boutons_frm()
	End Sub

	Private Sub libelle_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles libelle.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		If KeyCode >= System.Windows.Forms.Keys.F1 And KeyCode <= System.Windows.Forms.Keys.F8 Then
			' F1 to F8 map to colour indexes 0 to 7 in Tag. For example, F3 gives Keys.F3 −
			' Keys.F1 = 2, so Tag becomes "2" and the text takes color8(2).
			libelle.Tag = VB6.Format(KeyCode - System.Windows.Forms.Keys.F1, "0")
			libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(CInt(Val(libelle.Tag))))
		End If
	End Sub

	Private Sub liste_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles liste.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
		Dim txt As String
		Dim num As Short
		Dim i As Short

		' Index 0 is excluded, so the first item never moves, and -1 (nothing selected) is skipped
		' too.
		If liste.SelectedIndex > 0 Then
			If liste.GetSelected(liste.SelectedIndex) Then
				txt = liste.Text
				num = VB6.GetItemData(liste, liste.SelectedIndex)
				' The clicked item is moved up to just after the leading run of selected items.
				' With A (selected), B, C (just selected): C is removed, the scan stops at B with
				' i = 1, and the list becomes A, C, B.
				liste.Items.RemoveAt(liste.SelectedIndex)
				i = 0
				Do While i <> liste.Items.Count
					If liste.GetSelected(i) = False Then Exit Do
					i = i + 1
				Loop
				' When no unselected position remains, the removed item is put back at the end.
				If i <= liste.Items.Count Then
					liste.Items.Insert(i, txt)
					VB6.SetItemData(liste, i, num)
					liste.SetSelected(i, True)
				End If
			End If
		End If
	End Sub

	''' <summary>
	''' Does the same work as the SelectedIndexChanged handler: commun_cnom_click loads the chosen
	''' entry, then maj_ecran redraws.
	''' </summary>
	Public Sub CNom_SelectionChangeCommitted(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		commun_cnom_click(Me)
		maj_ecran()
	End Sub

	Public Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectedIndexChanged
		commun_cnom_click(Me)
		maj_ecran()
	End Sub

	''' <summary>
	''' Flips the "annule" flag of record n_data and relabels its entry in cnom. Before
	''' un-cancelling, it refuses if another record already uses the same name.
	''' </summary>
	Public Sub masque_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles masque.Click
		Dim txt As String = ""
		Dim var_ext_clone As DAO.Recordset = Nothing
		Dim n As Integer

		Windows.Forms.Cursor.Current = Cursors.WaitCursor
		' The name check runs only when the record is currently cancelled. It uses a clone, so
		' var_ext keeps its position.
		If var_ext.Fields("annule").Value Then
			OuvertureTableClone(var_ext_clone, var_ext)
			BaseUtil.IndexEnr(var_ext_clone, "annule-nom")
			' The seek on the "annule-nom" index with False and the typed name looks for a record
			' that is not cancelled and has that name.
			BaseUtil.SeekEnr(var_ext_clone, "=", False, nom.Text, Nothing, Nothing, Nothing)
			If Not NoMatch(var_ext_clone) Then
				' A match on the record being edited is allowed; only a different num blocks the
				' change.
				If n_data <> var_ext_clone.Fields("num").Value Then
					MsgBox("Enregistrement impossible" & CrLf & "Le nom:" & nom.Text & " existe déja", MsgBoxStyle.Critical)
					var_ext_clone.Close()
					var_ext_clone = Nothing
					Windows.Forms.Cursor.Current = Cursors.Default
					Exit Sub
				End If
			End If
			var_ext_clone.Close()
			var_ext_clone = Nothing
		End If
		' The current record is opened for edit, its flag is inverted and it is saved before the
		' display text is built from it.
		BaseUtil.EditEnr(var_ext, n_data)
		var_ext.Fields("annule").Value = Not var_ext.Fields("annule").Value
		Call BaseUtil.UpdateEnr(var_ext, False)
		n = var_ext.Fields("num").Value
		' Medicine-class records (class 5) also need MajMedBis after the flag change.
		If num_classe_var = 5 Then
			MajMedBis(True)
		End If
		' Cancelled records get the " == Var. Annulée ==> " prefix. Records whose num is below
		' num_sep_demo get three spaces, and all others get no prefix.
		If var_ext.Fields("annule").Value Then
			txt = " == Var. Annulée ==> "
		ElseIf var_ext.Fields("num").Value < num_sep_demo Then
			txt = "   "
		Else
			txt = ""
		End If
		VB6.SetItemString(cnom, cnom.SelectedIndex, txt & Reduc(var_ext.Fields("nom").Value, 0))
		maj_boutons_frm()
		Windows.Forms.Cursor.Current = Cursors.Default
	End Sub


	Private Sub max_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles max.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		If KeyCode >= System.Windows.Forms.Keys.F1 And KeyCode <= System.Windows.Forms.Keys.F8 Then
			max.Tag = VB6.Format(KeyCode - System.Windows.Forms.Keys.F1, "0")
			max.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(CInt(Val(max.Tag))))
		End If
	End Sub

	Private Sub min_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles min.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		If KeyCode >= System.Windows.Forms.Keys.F1 And KeyCode <= System.Windows.Forms.Keys.F8 Then
			min.Tag = VB6.Format(KeyCode - System.Windows.Forms.Keys.F1, "0")
			min.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(CInt(Val(min.Tag))))
		End If
	End Sub

	Private Sub nom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles nom.TextChanged
		maj_boutons_frm()
	End Sub

	Private Sub nom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles nom.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		If KeyCode >= System.Windows.Forms.Keys.F1 And KeyCode <= System.Windows.Forms.Keys.F8 Then
			nom.Tag = VB6.Format(KeyCode - System.Windows.Forms.Keys.F1, "0")
			nom.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(CInt(Val(nom.Tag))))
		End If
	End Sub

	Private Sub prix_Change()
		' Copies both price boxes, converted by centimes, into prix and base_remboursement of the
		' current var_ext record. It does not save the record.
		var_ext.Fields("prix").Value = centimes(prix_ttc.Text)
		var_ext.Fields("base_remboursement").Value = centimes(prix_ss.Text)
	End Sub

	Private Sub Prix_SS_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles prix_ss.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		' prix_keypress may rewrite KeyAscii by reference. The result is written back into the
		' event, and 0 marks the key as handled so it is dropped.
		prix_keypress(Me.prix_ss, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub Prix_SS_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles prix_ss.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		' Key releases in either price box go to the shared prix_keyup, with no extra target.
		prix_keyup(Me.prix_ss, KeyCode, Nothing, "")
	End Sub

	Private Sub prix_ttc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles prix_ttc.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		prix_keypress(Me.prix_ttc, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub prix_ttc_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles prix_ttc.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000

		prix_keyup(Me.prix_ttc, KeyCode, Nothing, "")
	End Sub

	''' <summary>
	''' Sets num_type_var, resets every option control to hidden with a default value, then shows
	''' only what the clicked type uses.
	''' </summary>
	Private Sub stype_Click(ByRef Index As Short, ByRef Value As Short)
		Dim i As Short
		num_type_var = Index
		Options.Visible = True
		unique.Checked = False
		unique.Visible = False
		calcul.Checked = False
		calcul.Visible = False
		' saisie and suivie are reset to checked while hidden, so they keep that value even though
		' they are not shown.
		saisie.Checked = True
		saisie.Visible = False
		suivie.Checked = True
		suivie.Visible = False
		For i = 0 To 2
			rmo(i).Visible = False
			rmo(i).Checked = False
		Next
		' All ten choice boxes are emptied and their colour Tag is reset to "0".
		For i = 0 To 9
			choix(i).Visible = False
			choix(i).Text = ""
			choix(i).Tag = "0"
		Next
		liste_detaillee.Checked = False
		liste_detaillee.Visible = False
		non_prescriptible.Checked = False
		non_prescriptible.Visible = False
		titre_cache.Checked = False
		titre_cache.Visible = False
		libelle.Text = ""
		libelle.Visible = True
		min.Text = ""
		min.Visible = False
		min.Tag = 0
		max.Text = ""
		max.Visible = False
		max.Tag = 0
		unite.Text = ""
		unite.Visible = False
		unite.Tag = 0
		liste.Visible = False
		Select Case num_type_var
			Case 1
				liste_detaillee.Visible = True
				non_prescriptible.Visible = True
				titre_cache.Visible = True
				liste.Visible = True
				' The list is loaded only when it is empty, so choosing type 1 again keeps the
				' current order and selection until classe_Click clears it.
				If liste.Items.Count = 0 Then
					inicombo3(liste, var_ext, "nom", "nom", flg_masque, False, 1, Nothing, Nothing, Nothing)
					' When a record is loaded (n_data > 0), that record is selected in the list.
					If n_data > 0 Then
						SelEnrTb(n_data, var_ext, 0, "")
					End If
				End If
			Case 2
				min.Visible = True
				max.Visible = True
				unite.Visible = True
				calcul.Visible = True
				non_prescriptible.Visible = True
			Case 3
				calcul.Visible = True
			Case 4
				unite.Visible = True
				non_prescriptible.Visible = True
				For i = 0 To 9
					choix(i).Visible = True
				Next
			' Type 5 keeps the ten choice boxes hidden, unlike type 4.
			Case 5
				saisie.Visible = True
				For i = 0 To 9
					choix(i).Visible = False
				Next
		End Select
		lb_min.Visible = min.Visible
		lb_max.Visible = max.Visible
		lb_unite.Visible = unite.Visible
		lb_liste.Visible = liste.Visible
		lb_descriptif.Visible = descriptif.Visible
		' These four are hidden here whatever the branch above showed, so only their Checked
		' values from the reset remain.
		unique.Visible = False
		saisie.Visible = False
		suivie.Visible = False
		calcul.Visible = False
		' Buttons are refreshed once the panel matches the new type.
		maj_boutons_frm()
	End Sub

	Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
		' Clearing the form is left to the shared commun_efface_click, which receives this form.
		commun_efface_click(Me)
	End Sub

	Private Sub t_aide_LostFocus()
		' The help box t_aide is hidden as soon as it loses focus.
		t_aide.Visible = False
	End Sub
End Class
