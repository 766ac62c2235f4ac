' Edits the definitions of variables kept in one DAO table per class (medicines, biology, medical
' parameters, imaging, general and user-defined variables). The user picks the class with the
' classe options and the variable with the cnom list. frmdefvar1_Load enables the class options
' allowed by tampon(0). factivate then decodes tampon(1) into a class and a record, and
' classe_Click opens that class's table into the shared recordset var_ext and fills cnom. Each
' change in cnom runs maj_ecran, which loads record n_data into the controls and sets the rights
' flags that maj_boutons_frm turns into button states; maj_enr writes the controls back, packing
' lists, limits and formulas into param1 and param2. An n_data of 1 stands for a record not yet
' created, and classe_Click must run before any method that reads var_ext.
Option Compare Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices

Partial Friend Class frmdefvar1
	
	''' <summary>
	''' Number of the record shown. maj_ecran and maj_enr treat 1 as "new record not yet saved", and
	''' maj_boutons_frm treats values above 1 as an existing record.
	''' </summary>
	Public n_data As Integer
	Public ModeForm As Short
	''' <summary>
	''' num_classe_var is the index of the checked classe option and selects the table opened in
	''' classe_Click. num_type_var is the index of the checked stype box; the Select blocks label 1
	''' as list, 2 and 3 as number and 4 as "parmi n". While num_type_var is 0, maj_boutons_frm
	''' keeps the save button disabled.
	''' </summary>
	Private num_classe_var, num_type_var As Short
	Const frm_efface As Boolean = True
	''' <summary>
	''' Value returned by FrmMdi.maj_frm in factivate; retour_Click hands it to appel_frm_menu when
	''' the form is an MDI child.
	''' </summary>
	Private NumFrmRetour As Short
	Private mem_session As Short
	Public KEcran As Double
	Public KEcranHorizontal As Double
	
	
	''' <summary>
	''' opérande utilisées dans les données élaborées
	''' </summary>
	''' <remarks></remarks>
	Const operande As String = " +-*/"
	
	''' <summary>
	''' Taken from tampon(2) in factivate. For class 1 only records whose clasthe01 equals it are
	''' listed, and it is passed to frmselvar through tampon(2).
	''' </summary>
	Private num_dossier As Short
	''' <summary>
	''' Read from the table property sep_demo in classe_Click. Records numbered above it take their
	''' rights from the rw and delete properties; the others take them from rw_demo and delete_demo.
	''' In cnom, records numbered below it get a three-space prefix.
	''' </summary>
	Private num_sep_demo As Integer
	''' <summary>
	''' These three Short flags use -1 for true and 0 for false. flg_valide may also hold whatever
	''' Val gives for the rw properties.
	''' </summary>
	Private flg_delete As Short
	Private flg_valide As Short
	''' <summary>
	''' Nonzero for a new record, or for one listed in mem_n. maj_ecran enables every editing
	''' control only while it is nonzero.
	''' </summary>
	Private flg_nouveau As Short
	''' <summary>
	''' mem_n(0) holds a count, and mem_n(1) to mem_n(count) hold the numbers of records added since
	''' the class was opened. ctrl_eff_enr and maj_ecran search this list, and classe_Click resets
	''' the count to 0.
	''' </summary>
	Private mem_n() As Integer
	''' <summary>
	''' Raised by ajoute_Click around its clearing of the cnom selection, so that the maj_ecran run
	''' by that change skips reloading the fields and the current entries stay on screen.
	''' </summary>
	Private flg_maj_nouveau As Short
	''' <summary>
	''' mémorisation de l'affichage de l'état annule ou non des variables de la classe concernée
	''' </summary>
	''' <remarks>non affiché par défaut</remarks>
	Private flg_masque As Boolean
	
	''' <summary>
	''' Recordset on the table of the current class, opened by classe_Click. SelEnrTb positions it
	''' on the record being shown or saved, and nearly every method here reads or writes its fields.
	''' </summary>
	Private var_ext As DAO.Recordset
	
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	
	''' <summary>
	''' supprime de la base un enregistrement
	''' </summary>
	Function eff_enr(ByRef n As Integer) As Boolean
		' Starts False, so record n is deleted only when SelEnrTb finds it on the second recordset
		' and ctrl_eff_enr finds it in mem_n, that is, only when it was added in this class
		' session. The function returns whether the deletion was attempted.
		Dim supp As Boolean
		
		Dim ext As DAO.Recordset
		Dim ext_cnd As String
		
		OuvertureTableClone(ext, var_ext)
		
		ext_cnd = ""
		If SelEnrTb(n, ext, 0, ext_cnd) Then supp = ctrl_eff_enr(n)
		
		If supp Then DeleteEnr(ext, n, Nothing)
		ext.Close()
		ext = Nothing
		eff_enr = supp
	End Function
	
	''' <summary>
	''' Recomputes every button state from the rights flags and the current entries. Most
	''' TextChanged and selection handlers call it after each edit.
	''' </summary>
	Private Sub maj_boutons_frm()
		' maj_ecran raises flg_maj_ecran while it fills the controls, so the change events fired
		' meanwhile stop here instead of testing half-loaded values. maj_ecran calls this method
		' itself once the filling is done.
		If flg_maj_ecran Then Exit Sub
		
		masque.Text = " " : masque.Enabled = False
		
		' Only an existing record can be cancelled or restored. The caption names the state that
		' masque_Click will switch to: a cancelled record offers "Var. Validée".
		If n_data > 1 Then
			If var_ext.Fields("annule").Value Then
				masque.Text = "Var. Validée"
			Else 
				masque.Text = "Var. Annulée"
			End If
			masque.Enabled = True
		End If
		
		If flg_delete Then
			efface.Enabled = True
		Else 
			efface.Enabled = False
		End If
		
		' Bitwise And on Shorts: -1 And -1 gives -1, which enables the button, while -1 And 0
		' gives 0. A flg_valide of 1 read from a property also passes with -1.
		If flg_valide And flg_nouveau Then
			enregistre.Enabled = True
		Else 
			enregistre.Enabled = False
		End If
		
		' A visible class or form combo must have a selection before the record can be saved.
		If cclasse.Visible And cclasse.SelectedIndex = - 1 Then enregistre.Enabled = False
		If cforme.Visible And cforme.SelectedIndex = - 1 Then enregistre.Enabled = False
		
		If nom.Text = "" Then enregistre.Enabled = False
		If num_type_var = 0 Then enregistre.Enabled = False
		
		' For classes 4 and 9, k counts the stype boxes 0, 1, 2, 4 and 5 that are checked and
		' visible, stopping at the first one that is not (box 3 is not tested). k reaches 6 only
		' when all five pass, and only then is saving blocked. For example, with 0, 1 and 2
		' checked but 4 unchecked, k is 3 and saving stays allowed.
		If num_classe_var = 4 Or num_classe_var = 9 Then
			Dim k As Short
			k = 0
			If _stype_0.Checked And _stype_0.Visible Then
				k = 1
				If _stype_1.Checked And _stype_1.Visible Then
					k = 2
					If _stype_2.Checked And _stype_2.Visible Then
						k = 3
						If _stype_4.Checked And _stype_4.Visible Then
							k = 5
							If _stype_5.Checked And _stype_5.Visible Then k = 6
						End If
					End If
				End If
			End If
			If k > 5 Then enregistre.Enabled = False
		End If
		
		If num_classe_var = 5 Then
			cbLPP.Visible = True
		Else 
			cbLPP.Visible = False
		End If
		
		libelle.Visible = True
		' CheckState Checked is 1 and Visible True is -1, and 1 And -1 gives 1. So the label is
		' hidden only when the box is both checked and visible.
		If non_prescriptible.CheckState And non_prescriptible.Visible Then libelle.Visible = False
		lb_libelle.Visible = libelle.Visible
		
		If n_data > 1 Then
			ajoute.Enabled = True
		Else 
			ajoute.Enabled = False
		End If
		
		ajoute.Enabled = True
		
		If flg_demo Then enregistre.Enabled = False
		efface.Text = "" : efface.Enabled = False
	End Sub
	
	''' <summary>
	''' Writes the controls into var_ext. The steps run in order: a duplicate-name check, then
	''' adding or editing the record, then the class fields, then the param fields packed by type,
	''' then UpdateEnr, and finally the bookkeeping in mem_n and cnom.
	''' </summary>
	Sub maj_enr()
		Dim k As Short
		Dim t_sup As String
		Dim i, j As Integer
		
		Dim ext As DAO.Recordset
		Dim ext_cnd As String
		
		' The name check runs for active or new records. It seeks the index named annule-nom with
		' False and the typed name, and a hit on another num aborts the save with a message. A hit
		' on n_data itself is the record being edited and is allowed.
		If var_ext.Fields("annule").Value = False Or n_data = 1 Then
			' vérification que le nom ne figure pas deja dans la base de données
			OuvertureTableClone(ext, var_ext)
			ext_cnd = "annule-nom"
			BaseUtil.IndexEnr(ext, ext_cnd)
			BaseUtil.SeekEnr(ext, "=", False, nom.Text, Nothing, Nothing, Nothing)
			If Not NoMatch(ext) Then
				If n_data <> ext.Fields("num").Value Then
					MsgBox("Enregistrement impossible" & CrLf & "Le nom:" & nom.Text & " existe déja", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal)
					ext.Close()
					ext = Nothing
					Exit Sub
				End If
			End If
			ext.Close()
			ext = Nothing
		End If
		
		
		' A new record needs a form for class 5 and a class for every class except 4, 5 and 9.
		' Without one, the method returns with no message and nothing written.
		If n_data = 1 Then
			If num_classe_var = 5 And cforme.SelectedIndex < 0 Then
				Exit Sub
			ElseIf num_classe_var <> 5 And num_classe_var <> 9 And num_classe_var <> 4 And cclasse.SelectedIndex < 0 Then
				Exit Sub
			End If
			BaseUtil.AddNewEnr(var_ext, 0)
			var_ext.Fields("annule").Value = False
		Else 
			SelEnrTb(n_data, var_ext, 0, "")
			BaseUtil.EditEnr(var_ext, n_data)
		End If
		
		'        ajout des champs permettant d'annuler et de détecter le n°de classe supplémentaire
		On Error Resume Next
		var_ext.Fields("clasthe00").Value = 1
		On Error GoTo 0
		
		If num_classe_var = 5 Then
			CtrlChampText(var_ext, "nom", nom.Text)
			' The first character of libelle_ordo is a colour digit, which maj_ecran reads back as
			' libelle.Tag; for medicines it is always 0.
			var_ext.Fields("libelle_ordo").Value = "0" & libelle.Text
			
			If cforme.SelectedIndex >= 0 Then
				var_ext.Fields("num_forme").Value = VB6.GetItemData(cforme, cforme.SelectedIndex)
			Else 
				var_ext.Fields("num_forme").Value = 0
			End If
			
			var_ext.Fields("descriptif").Value = descriptif.Text
			var_ext.Fields("clasthe01").Value = 0
			var_ext.Fields("clasthe02").Value = 0
			var_ext.Fields("clasthe03").Value = 0
			var_ext.Fields("clasthe04").Value = 0
			var_ext.Fields("cip").Value = 1
			
			' Prices are stored in cents through centimes, and maj_ecran divides by 100 when it
			' shows them.
			var_ext.Fields("prix").Value = centimes(prix_ttc.Text)
			var_ext.Fields("base_remboursement").Value = centimes(prix_ss.Text)
			var_ext.Fields("agrement").Value = IIf(cbLPP.Checked, 1, 0)
			
		Else 
			var_ext.Fields("num_forme").Value = num_type_var
			CtrlChampText(var_ext, "nom", nom.Text)
			var_ext.Fields("couleur").Value = Strings.Left(nom.Tag, 1)
			' The colour digit is followed by the text. For example, libelle.Tag "3" with the text
			' "Poids" is stored as "3Poids", and maj_ecran splits it back with Mid.
			var_ext.Fields("libelle_ordo").Value = Strings.Left(libelle.Tag, 1) & libelle.Text
			var_ext.Fields("unite").Value = unite.Text
			var_ext.Fields("saisie").Value = saisie.CheckState
			var_ext.Fields("calcul").Value = calcul.CheckState
			var_ext.Fields("unique").Value = unique.CheckState
			var_ext.Fields("suivie").Value = suivie.CheckState
			var_ext.Fields("liste_detaillee").Value = liste_detaillee.CheckState
			var_ext.Fields("non_prescriptible").Value = non_prescriptible.CheckState
			var_ext.Fields("titre_cache").Value = titre_cache.CheckState
			var_ext.Fields("rmo").Value = rmo(0).Checked
			
			' The class combo supplies clasthe01 when it is in use; otherwise 1 is stored.
			If num_classe_var <> 9 And num_classe_var <> 4 And cclasse.SelectedIndex >= 0 Then
				var_ext.Fields("clasthe01").Value = VB6.GetItemData(cclasse, cclasse.SelectedIndex)
			Else 
				var_ext.Fields("clasthe01").Value = 1
			End If
			
			var_ext.Fields("descriptif").Value = descriptif.Text
			var_ext.Fields("param1").Value = ""
			
			' Clears the flags cache01 to cache100 for every class except 9. Errors from missing
			' fields are ignored, so the loop runs through all 100 names whatever the table holds.
			If num_classe_var <> 9 Then
				On Error Resume Next
				For k = 1 To 100
					var_ext.Fields("cache" & VB6.Format(k, "00")).Value = False
				Next 
				On Error GoTo 0
			End If
			
			If lettre_clef.Visible = True Then var_ext.Fields("lettre_clef").Value = lettre_clef.Text
			' An empty coefficient is stored as 0; any other text goes through CDec.
			If coef.Visible = True Then var_ext.Fields("coeff").Value = If(coef.Text = "", 0, CDec(coef.Text))
		End If
		
		
		Select Case num_type_var
			' Builds the list as sep0, count, sep0, then each item number followed by sep0. For
			' example, selected items numbered 12 and 40 give sep0 2 sep0 12 sep0 40 sep0, in list
			' order. maj_ecran reads the count and the numbers back with ExtrNum.
			Case 1
				t_sup = StringUtil.sep0
				j = 0
				For k = 0 To liste.Items.Count - 1
					If liste.GetSelected(k) Then
						t_sup = t_sup & VB6.Format(VB6.GetItemData(liste, k), "#") & StringUtil.sep0
						j = j + 1
					End If
				Next 
				var_ext.Fields("param1").Value = StringUtil.sep0 & VB6.Format(j, "#") & t_sup
			Case 2, 3
				' Each limit is stored as its colour digit followed by its text. For example,
				' min.Tag "0" and min "10" give "010".
				var_ext.Fields("param1").Value = StringUtil.sep0 & min.Tag & min.Text & StringUtil.sep0 & max.Tag & max.Text & StringUtil.sep0
				If calcul.CheckState = 1 Then
					' Finds the last non-empty formula box. If every box is empty the loop runs
					' out with k at 0, so j is 0 and the formula holds only the count.
					For k = 10 To 1 Step - 1
						If choix(k - 1).Text <> "" Then Exit For 
					Next 
					j = k
					t_sup = StringUtil.sep0 & VB6.Format(j, "#") & StringUtil.sep0
					For k = 0 To j - 1
						' Odd boxes hold operators and are stored as text. Even boxes that hold a
						' variable reference (Tag not "0") are stored as "[tag]", for example
						' "[105]", which maj_ecran turns back into a name.
						If choix(k).Tag = "0" Or k Mod 2 = 1 Then
							t_sup = t_sup & choix(k).Text & StringUtil.sep0
						Else 
							t_sup = t_sup & "[" & choix(k).Tag & "]" & StringUtil.sep0
						End If
					Next 
					var_ext.Fields("param2").Value = t_sup
				Else 
					var_ext.Fields("param2").Value = ""
				End If
			Case 4
				For k = 10 To 1 Step - 1
					If choix(k - 1).Text <> "" Then Exit For 
				Next 
				j = k
				t_sup = StringUtil.sep0 & VB6.Format(j, "#") & StringUtil.sep0
				For k = 0 To j - 1
					' Each choice keeps its colour digit, the first character of its Tag, in front
					' of its text.
					t_sup = t_sup & Strings.Left(choix(k).Tag, 1) & choix(k).Text & StringUtil.sep0
				Next 
				var_ext.Fields("param1").Value = t_sup
			Case 5
				'Valeur vers param1 : rien
			Case Else
				gestion_arret(Form.ActiveForm.Name, "enregistre_click", num_type_var)
		End Select
		
		' For a new record, the value returned by UpdateEnr becomes n_data, and ajout_n adds it to
		' mem_n so that this session may still edit or delete it.
		j = BaseUtil.UpdateEnr(var_ext, False)
		If n_data = 1 Then
			n_data = j
			ajout_n(n_data, mem_n)
		End If
		
		'si variable med --- reporter le numero dans la table medbis de maj pour utiliser l'enregistrement comme demo
		j = var_ext.Fields("num").Value
		' For medicines, after MajMedBis, the record selected by number 0 has its cip field raised
		' by one (for example "41" becomes "42"). var_ext is then put back on the saved record i.
		If num_classe_var = 5 Then
			i = var_ext.Fields("num").Value
			MajMedBis(False)
			SelEnrTb(0, var_ext, 0, "")
			BaseUtil.EditEnr(var_ext, Nothing)
			
			var_ext.Fields("cip").Value = VB6.Format(Val(var_ext.Fields("cip").Value) + 1, "")
			BaseUtil.UpdateEnr(var_ext, False)
			MajMedBis(False)
			SelEnrTb(i, var_ext, 0, "")
		End If
		
		' Finds the saved record in cnom by item data. When k runs past the last item, the record
		' is not listed yet, so it is added and selected; otherwise its text is refreshed.
		For k = 0 To cnom.Items.Count - 1
			If VB6.GetItemData(cnom, k) = j Then Exit For 
		Next 
		
		If k = cnom.Items.Count Then
			cnom.Items.Add(New VB6.ListBoxItem(debut_item_combo(var_ext) & Reduc(var_ext.Fields("nom").Value, 0), var_ext.Fields("num").Value))
			n_data = True
			SelItem(var_ext.Fields("num").Value, cnom, -1)
		Else 
			VB6.SetItemString(cnom, k, debut_item_combo(var_ext) & Reduc(var_ext.Fields("nom").Value, 0))
		End If
	End Sub
	
	Public Sub ajoute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ajoute.Click
		
		' With a name selected, the selection is cleared under flg_maj_nouveau so that the fields
		' stay as a base for a new entry, and only the name is blanked. With nothing selected, the
		' shared handler takes over.
		If cnom.SelectedIndex > - 1 Then
			flg_maj_nouveau = - 1
			cnom.SelectedIndex = - 1
			flg_maj_nouveau = 0
			nom.Text = ""
		Else 
			commun_ajoute_click(Me)
		End If
	End Sub
	
	Private Sub b_masque_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles b_masque.Click
		
		' Toggles whether cancelled variables are listed. The pending edits are saved first, and
		' classe_Click then rebuilds cnom with the new flg_masque.
		flg_masque = Not flg_masque
		If flg_masque Then
			b_masque.Text = "Ne pas afficher les Var. Annulées"
		Else 
			b_masque.Text = "Afficher les Var. Annulées"
		End If
		
		' enregistre les modifications en cours
		enregistre_Click()
		
		Dim num_v As Integer
		num_v = n_data
		classe_Click(num_classe_var, 0)
		Dim n_index As Integer
		n_data = -1
		' Reselects the variable that was shown before. If it is no longer listed, for example a
		' cancelled one now hidden, n_data becomes 0.
		n_index = SelItemNew(num_v, cnom, -1)
		If n_index > - 1 Then
			n_data = VB6.GetItemData(cnom, n_index)
		Else 
			n_data = 0
		End If
	End Sub
	
	Private Sub cnom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cnom.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		commun_cnom_keydown(Me, KeyCode)
	End Sub
	
	
	''' <summary>
	''' num_keypress may change KeyAscii. A result of 0 marks the key as handled so it is not typed;
	''' min and max use the same pattern.
	''' </summary>
	Private Sub coef_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles coef.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		num_keypress(coef, KeyAscii, Nothing)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	Public Sub frmdefvar1_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		' FinFormUnload runs only when the form is not hosted in the MDI parent.
		If Me.MdiParent Is Nothing Then FinFormUnload(Me)
	End Sub
	
	Function item_combo(ByRef c As System.Windows.Forms.ListBox) As String
		' The list text is the record name, with its num appended while flg_debug is set.
		item_combo = var_ext.Fields("nom").Value
		If flg_debug Then item_combo = item_combo & var_ext.Fields("num").Value
	End Function
	
	''' <summary>
	''' si l'enregistrement n existe pas dans la base, la fonction rend false
	''' </summary>
	Function ctrl_eff_enr(ByRef n As Integer) As Boolean
		' Returns True only when n is among mem_n(1) to mem_n(mem_n(0)). With a count of 0 the
		' loop does not run and the result is False.
		Dim i As Short
		For i = 1 To mem_n(0)
			If mem_n(i) = n Then
				ctrl_eff_enr = True
				Exit For
			End If
		Next 
	End Function
	
	Private Sub max_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles max.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		num_keypress(max, KeyAscii, Nothing)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub min_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles min.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		num_keypress(min, KeyAscii, Nothing)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub non_prescriptible_Click(ByRef Value As Short)
		maj_boutons_frm()
	End Sub
	
	Private Sub Prix_SS_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles prix_ss.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		prix_keydown(prix_ss, KeyCode)
	End Sub
	
	Private Sub prix_ttc_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles prix_ttc.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		prix_keydown(prix_ttc, KeyCode)
	End Sub
	
	
	Private Sub t_aide_KeyDown(ByRef KeyCode As Short, ByRef Shift As Short)
		commun_aide_keydown(KeyCode)
	End Sub
	
	Public Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
		' Drops unsaved entries by reloading the current record into the controls.
		maj_ecran()
	End Sub
	
	Private Sub calcul_Click(ByRef Value As Short)
		Dim k As Short
		For k = 0 To 9
			' The ten formula boxes follow the calcul state, and empty tags become "0" so that
			' maj_enr stores those boxes as plain text.
			choix(k).Visible = Value <> 0
			If choix(k).Tag = "" Then choix(k).Tag = "0"
		Next k
	End Sub
	
	Private Sub CClasse_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cclasse.SelectedIndexChanged
		' Skips the refresh while flg_selitem_click is set.
		If flg_selitem_click Then Exit Sub
		maj_boutons_frm()
	End Sub
	
	Private Sub cforme_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cforme.SelectedIndexChanged
		If flg_selitem_click Then Exit Sub
		maj_boutons_frm()
	End Sub
	
	''' <summary>
	''' supprime le texte des valeurs lues lors de la modification
	''' </summary>
	''' <remarks></remarks>
	Private Sub choix_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles choix.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim Index As Short = choix.GetIndex(eventSender)
		' Outside "parmi n", a Tag other than "0" means the box shows a variable reference. Typing
		' into it clears the reference so the box holds plain text. For type 4 the Tag is a colour
		' digit and is kept.
		If num_type_var <> 4 And choix(Index).Tag <> "0" Then
			choix(Index).Tag = "0"
			choix(Index).Text = ""
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub choix_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles choix.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim j, index As Short

		index = choix.GetIndex(eventSender)

		Select Case num_type_var
			Case 2, 3
				' For number types, Insert works on the formula boxes. Even boxes open frmselvar
				' with the current reference and num_dossier in tampon; odd boxes cycle the
				' operator.
				If KeyCode = Keys.Insert Then
					If index Mod 2 = 0 Then
						tampon(1) = choix(index).Tag
						tampon(2) = num_dossier
						AffichageFrm(frmselvar, Nothing, False)
						If tampon(0) = "ok" Then
							choix(index).Tag = tampon(1)
							' References below 100 are shown in parentheses and the others in
							' brackets, matching the way maj_ecran shows them.
							If tampon(1) < 100 Then
								choix(index).Text = "(" + tampon(2) + ")"
							Else
								choix(index).Text = "[" + tampon(2) + "]"
							End If
						End If
					Else
						j = Val(choix(index).Tag) + 1
						If j > Len(operande) - 1 Then j = 0
						choix(index).Text = Mid(operande, j + 1, 1)
						choix(index).Tag = j
					End If
				End If
			Case 4
				If KeyCode >= Keys.F1 And KeyCode <= Keys.F8 And num_type_var = 4 Then
					' Keys.F1 is 112, so F1 to F8 give colour digits 0 to 7. For example, F3 gives
					' 2. color8 maps the digit to an OLE colour.
					choix(index).Tag = VB6.Format(KeyCode - 112, "0")
					choix(index).ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(choix(index).Tag)))
				End If
			Case Else
				gestion_arret(Form.ActiveForm.Name, "choix_key_up", num_type_var)
		End Select
	End Sub

	' début de la création d'une variable non prédéfini -- on affiche la zone nom
	Private Sub classe_Click(ByRef Index As Short, ByRef Value As Short)
		Dim k As Short
		Dim ext As DAO.Recordset = Nothing
		Dim ext_cnd As String
		Dim hcur As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		num_classe_var = Index

		n_data = 1
		num_type_var = 0
		flg_delete = 0
		flg_valide = 0
		flg_nouveau = - 1
		' Resetting the count forgets the records added under the previous class, so they become
		' read-only like the others.
		If mem_n Is Nothing Then ReDim mem_n(1)
		mem_n(0) = 0
		cnom.Items.Clear()

		For k = 1 To 5
			stype(k).Visible = False
			If stype(k).Checked Then stype(k).Checked = False
		Next k

		nom.Text = ""
		nom.Tag = "0"
		nom.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(nom.Tag)))
		libelle.Text = ""
		libelle.Tag = "0"
		libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(libelle.Tag)))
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
			' Box 5 starts checked once a class is chosen; biology unchecks it again below.
			_stype_5.Checked = True
		End If
		Me.Refresh()

		Select Case num_classe_var
			Case 5  'medicament
				BaseUtil.OuvertureTable(db_com, var_ext, "med_bis_base", 0, False, "")
				inicombo3(cnom, var_ext, "nom", "nom", flg_masque, False, 1, Nothing, Nothing, Nothing)
				BaseUtil.OuvertureTable(db_med, ext, "forme", 4, False, "")
				inicombo(cforme, ext, "nom", "num", 0, Nothing, Nothing, Nothing, False, False)
				sup_item_vet(cforme)
				descriptif.Visible = True
				cforme.Visible = True

				prix_ttc.Visible = True
				prix_ss.Visible = True

			Case 4  'biologie
				BaseUtil.OuvertureTable(db_com, var_ext, "bio_base", 0, False, "")
				inicombo3(cnom, var_ext, "nom", "nom", flg_masque, False, Nothing, Nothing, Nothing, Nothing)
				For k = 1 To 5
					stype(k).Visible = True
				Next k
				_stype_5.Checked = False
				_stype_3.Visible = False

				lettre_clef.Visible = True
				coef.Visible = True

			Case 2  'parametre medicaux
				BaseUtil.OuvertureTable(db_com, var_ext, "para_base", 0, False, "")
				inicombo3(cnom, var_ext, "nom", "nom", flg_masque, False, Nothing, Nothing, Nothing, Nothing)
				BaseUtil.OuvertureTable(db_com, ext, "para_clasthe01", 4, False, "")
				inicombo1(cclasse, ext, "nom", "nom", Nothing, Nothing, Nothing, Nothing)
				For k = 1 To 5
					stype(k).Visible = False
				Next k
				descriptif.Visible = True
				cclasse.Visible = True
				lettre_clef.Visible = True
				coef.Visible = True

			Case 3  'imagerie
				BaseUtil.OuvertureTable(db_com, var_ext, "image_base", 0, False, "")
				inicombo3(cnom, var_ext, "nom", "nom", flg_masque, False, Nothing, Nothing, Nothing, Nothing)
				BaseUtil.OuvertureTable(db_com, ext, "image_clasthe01", 4, False, "")
				inicombo1(cclasse, ext, "nom", "nom", Nothing, Nothing, Nothing, Nothing)
				For k = 1 To 5
					stype(k).Visible = False
				Next k
				descriptif.Visible = True
				cclasse.Visible = True

			Case 9  ' variable generales
				BaseUtil.OuvertureTable(db_com, var_ext, "var_base", 0, False, "")
				inicombo3(cnom, var_ext, "nom", "nom", flg_masque, False, Nothing, Nothing, Nothing, Nothing)
				For k = 1 To 5
					stype(k).Visible = True
				Next k

				' variables définies par l'utilisateur
			Case 1
				' The first record is skipped. The remaining records are listed only when their
				' clasthe01 matches num_dossier, and they are added as plain items without going
				' through inicombo3.
				BaseUtil.OuvertureTable(db_com, var_ext, "var_maq_base", 4, False, "")
				var_ext.MoveFirst()
				var_ext.MoveNext()
				Do Until var_ext.EOF
					If Val(var_ext.Fields("clasthe01").Value) = num_dossier Then
						cnom.Items.Add(New VB6.ListBoxItem(var_ext.Fields("nom").Value, var_ext.Fields("num").Value))
					End If
					var_ext.MoveNext()
				Loop
				For k = 1 To 4
					stype(k).Visible = True
				Next k
			Case 0
				'rien
			Case Else
				gestion_arret(Form.ActiveForm.Name, "classe_click", num_classe_var)
		End Select

		If ext IsNot Nothing Then
			ext.Close()
			ext = Nothing
		End If

		lb_descriptif.Visible = descriptif.Visible
		lb_nom.Visible = nom.Visible
		lb_libelle.Visible = libelle.Visible
		lb_classe.Visible = cclasse.Visible
		lb_forme.Visible = cforme.Visible

		llettre_clef.Visible = lettre_clef.Visible
		lcoef.Visible = coef.Visible

		Lprix.Visible = prix_ttc.Visible
		lprix_ss.Visible = prix_ss.Visible

		' Reads the demo separator and runs the selection handler, so the screen is refreshed for
		' the current (possibly empty) selection.
		If num_classe_var > 0 Then
			num_sep_demo = var_ext.Properties("sep_demo").Value
			CNom_SelectedIndexChanged(cnom, New System.EventArgs())
		End If
		System.Windows.Forms.Cursor.Current = hcur
	End Sub
	
	Private Sub descriptif_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles descriptif.TextChanged
		maj_boutons_frm()
	End Sub

	Sub factivate()
		' mettre ici le code a executer lors de l'activation de la feuille
		Dim n As Integer

		DebutFormActivate(Me)
		AjouteJournal("frmdefvar1_fActivate", True)

		' A positive tampon(1) is an encoded variable number, split into class and record. Without
		' one, the form opens on general variables with a new entry.
		If Val(tampon(1)) > 0 Then
			num_classe_var = calcul_classe_var(tampon(1))
			n = calcul_num_var(tampon(1))
			' Under this library flag, class 5 numbers lose their first digit. For example, 512
			' becomes "12", which is 12.
			If VidalLibrary And num_classe_var = 5 Then n = Mid(n, 2)
			If n = 0 Then
				n = 1
			End If
		Else
			num_classe_var = 9
			n = 1
		End If

		If Me.MdiParent IsNot Nothing Then NumFrmRetour = FrmMdi.maj_frm(Me, - 1, FrmMdi.menu_vide.Name, True)

		num_dossier = Val(tampon(2))
		' Checking the option raises classe_CheckedChanged, which skips because num_classe_var
		' already holds the index, so classe_Click is called here explicitly with the class just
		' set.
		classe(num_classe_var).Checked = True
		classe_Click(num_classe_var, -1)

		SelItem(n, cnom, -1)
		commun_cnom_click(Me)
		' For a new entry, the name field is prefilled with tampon(2).
		If n <= 1 Then
			nom.Text = tampon(2)
		End If
		AjouteJournal("frmdefvar1_fActivate fin", True)

		FinFormActivate(Me, False)
		maj_boutons_frm()
		AjouteJournal("frmdefvar1_fActivate fin2", True)
		cbLPP.Checked = False
	End Sub
	
	Public Sub frmdefvar1_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
		If Me.MdiParent IsNot Nothing Then FinFormDeactivate(Me, FrmMdi.menu_vide.Name)
		FinFormDeactivate(Me, "")
	End Sub
	
	Private Sub frmdefvar1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		gestion_clavier(KeyCode, Me)
	End Sub
	
	Public Sub frmdefvar1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' appelé lors du chargement du programme
		' Si l'appel vient du menu, tampon(0) contient le nom de la table concernée
		' Si l'appel vient du menu, tampon(1) contient le n° pointé (0 si aucun)
		' Si l'appel vient du menu, tampon(2) contient le n° du répertoire (ou dossier) pointé
		DebutFormLoad(Me, False)

		' Starts the added-record list with a count of 0.
		ReDim mem_n(0)

		' disabled sur l'acces au fichier med à true
		_classe_5.Enabled = False
		_classe_1.Enabled = False
		_classe_2.Enabled = False
		_classe_3.Enabled = False
		_classe_4.Enabled = False
		_classe_9.Enabled = False

		' Every class option is disabled first, and only those allowed for the calling menu in
		' tampon(0) are enabled. An unknown value goes to gestion_arret.
		Select Case tampon(0)
			Case "def_maquette"
				_classe_1.Enabled = True
				_classe_4.Enabled = True
				_classe_9.Enabled = True
			Case "bio"
				_classe_4.Enabled = True
			Case "med"
				_classe_5.Enabled = True
			Case "image"
				_classe_3.Enabled = True
			Case "para"
				_classe_2.Enabled = True
			Case "def_var"
				_classe_5.Enabled = True
				_classe_1.Enabled = True
				_classe_2.Enabled = True
				_classe_3.Enabled = True
				_classe_4.Enabled = True
				_classe_9.Enabled = True
			Case Else
				gestion_arret(Form.ActiveForm.Name, "form_load", tampon(0))
		End Select
	End Sub
	
	Private Sub lettre_clef_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lettre_clef.TextChanged
		' Any text outside this list is cleared at once. Partial typing still passes ("a", "am",
		' "ami"), while "amx" is wiped. Option Compare Text makes the test ignore case, so "AMI"
		' or "f" pass too.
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
		
		' F1 to F8 set the colour digit 0 to 7, which maj_enr stores in front of the label text.
		If KeyCode >= Keys.F1 And KeyCode <= Keys.F8 Then
			libelle.Tag = VB6.Format(KeyCode - 112, "0")
			libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(libelle.Tag)))
		End If
	End Sub
	
	Private Sub liste_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles liste.MouseUp
		Dim Button As Short = eventArgs.Button \ &H100000
		Dim Shift As Short = System.Windows.Forms.Control.ModifierKeys \ &H10000
		Dim X As Single = ImprimanteUtil._PixelsToTwipsX(eventArgs.X)
		Dim Y As Single = ImprimanteUtil._PixelsToTwipsY(eventArgs.Y)
		Dim k, i, j As Short
		Dim t As String

		' Clicking an already selected item below the first one moves it to just after the leading
		' block of selected items, so the selection stays grouped at the top in the order of the
		' clicks, the order maj_enr writes. For example, A selected, B and C: selecting C gives A,
		' C, B.
		If liste.SelectedIndex > 0 Then
			If liste.GetSelected(liste.SelectedIndex) Then
				t = liste.Text
				i = VB6.GetItemData(liste, liste.SelectedIndex)
				liste.Items.RemoveAt(liste.SelectedIndex)
				k = 0

				' k ends at the first unselected item, or at Count when all are selected. The item
				' is reinserted there with its item data restored.
				Do While k <> liste.Items.Count
					If Not liste.GetSelected(k) Then
						Exit Do
					End If
					k = k + 1
				Loop

				If k <= liste.Items.Count Then
					liste.Items.Insert(k, t)
					VB6.SetItemData(liste, k, i)
					liste.SetSelected(k, True)
				End If
			End If
		End If
	End Sub
	
	Public Sub CNom_SelectionChangeCommitted(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		commun_cnom_click(Me)
		maj_ecran()
	End Sub
	
	Public Sub CNom_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cnom.SelectedIndexChanged
		' Each selection change loads the chosen record through the shared handler, and maj_ecran
		' then fills the controls from it.
		commun_cnom_click(Me)
		maj_ecran()
	End Sub
	
	Public Sub masque_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles masque.Click
		Dim Txt As String
		Dim num_cl As Integer
		
		Dim ext As DAO.Recordset
		Dim ext_cnd As String
		
		' Before a cancelled record is restored, the same name check as in maj_enr makes sure no
		' active record already uses the name.
		If var_ext.Fields("annule").Value Then
			OuvertureTableClone(ext, var_ext)
			ext_cnd = "annule-nom"
			BaseUtil.IndexEnr(ext, ext_cnd)
			BaseUtil.SeekEnr(ext, "=", False, nom.Text, Nothing, Nothing, Nothing)
			If Not NoMatch(ext) Then
				If n_data <> ext.Fields("num").Value Then
					MsgBox("Enregistrement impossible" & CrLf & "Le nom:" & nom.Text & " existe déja", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly + MsgBoxStyle.ApplicationModal)
					ext.Close()
					ext = Nothing
					Exit Sub
				End If
			End If
			ext.Close()
			ext = Nothing
		End If
		
		BaseUtil.EditEnr(var_ext, n_data)
		var_ext.Fields("annule").Value = Not var_ext.Fields("annule").Value
		
		BaseUtil.UpdateEnr(var_ext, False)
		num_cl = var_ext.Fields("num").Value
		If num_classe_var = 5 Then MajMedBis(True)
		
		' The list text gets the cancelled marker, three spaces for records numbered below
		' num_sep_demo, or no prefix.
		If var_ext.Fields("annule").Value Then
			Txt = " == Var. Annulée ==> " 'txt est le prefixe qui sera donne a la variable si elle est d'annulée
		ElseIf var_ext.Fields("num").Value < num_sep_demo Then
			Txt = "   "
		Else 
			Txt = ""
		End If
		VB6.SetItemString(cnom, cnom.SelectedIndex, Txt & Reduc(var_ext.Fields("nom"), 0))
		maj_boutons_frm()
	End Sub
	
	Private Sub max_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles max.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		' F1 to F8 set the limit's colour digit, stored as the first character of each limit in
		' param1; min and nom use the same keys.
		If KeyCode >= Keys.F1 And KeyCode <= Keys.F8 Then
			max.Tag = VB6.Format(KeyCode - 112, "0")
			max.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(max.Tag)))
		End If
	End Sub
	
	Private Sub min_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles min.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode >= Keys.F1 And KeyCode <= Keys.F8 Then
			min.Tag = VB6.Format(KeyCode - 112, "0")
			min.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(min.Tag)))
		End If
	End Sub
	
	Private Sub nom_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles nom.TextChanged
		maj_boutons_frm()
	End Sub
	
	Private Sub nom_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles nom.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode >= Keys.F1 And KeyCode <= Keys.F8 Then
			nom.Tag = VB6.Format(KeyCode - 112, "0")
			nom.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(nom.Tag)))
		End If
	End Sub
	
	Private Sub prix_Change()
		var_ext.Fields("prix").Value = centimes(prix_ttc.Text)
		var_ext.Fields("base_remboursement").Value = centimes(prix_ss.Text)
	End Sub
	
	Private Sub Prix_SS_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles prix_ss.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		prix_keypress(prix_ss, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub Prix_SS_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles prix_ss.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		prix_keyup(prix_ss, KeyCode, Nothing, "")
	End Sub
	
	Private Sub prix_ttc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles prix_ttc.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		prix_keypress(prix_ttc, KeyAscii)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub prix_ttc_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles prix_ttc.KeyUp
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		prix_keyup(prix_ttc, KeyCode, Nothing, "")
	End Sub
	
	''' <summary>
	''' Runs on every stype check change, including unchecking, so num_type_var takes the index of
	''' the box that changed last. Every type-specific control is reset first, and only those for
	''' the new type are then shown.
	''' </summary>
	Private Sub stype_Click(ByRef Index As Short, ByRef Value As Short)
		Dim k, i As Short
		num_type_var = Index
		
		Options.Visible = True
		unique.Checked = False
		unique.Visible = False
		calcul.Checked = False
		calcul.Visible = False
		saisie.Checked = True
		saisie.Visible = False
		suivie.Checked = True
		suivie.Visible = False
		
		For k = 0 To 2
			rmo(k).Visible = False
			rmo(k).Checked = False
		Next k
		
		For k = 0 To 9
			choix(k).Visible = False
			choix(k).Text = ""
			choix(k).Tag = "0"
		Next k
		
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
				' The list of selectable variables is filled only once, from the same table.
				' Afterwards var_ext is put back on record n_data when n_data is positive, so
				' later reads still refer to the current variable.
				If liste.Items.Count = 0 Then
					inicombo3(liste, var_ext, "nom", "nom", flg_masque, False, 1, Nothing, Nothing, Nothing)
					If n_data > 0 Then SelEnrTb(n_data, var_ext, 0, "")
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
				For k = 0 To 9
					choix(k).Visible = True
				Next k
			Case 5
				saisie.Visible = True
				For k = 0 To 9
					choix(k).Visible = False
				Next k
		End Select
		
		lb_min.Visible = min.Visible
		lb_max.Visible = max.Visible
		lb_unite.Visible = unite.Visible
		lb_liste.Visible = liste.Visible
		lb_descriptif.Visible = descriptif.Visible
		unique.Visible = False
		saisie.Visible = False
		suivie.Visible = False
		calcul.Visible = False
		maj_boutons_frm()
		
	End Sub
	
	Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
		commun_efface_click(Me)
	End Sub
	
	Private Sub t_aide_LostFocus()
		t_aide.Visible = False
	End Sub
	
	''' <summary>
	''' maj des données affichées à l'écran
	''' </summary>
	Sub maj_ecran()
		Dim txt As String
		Dim cmt As String
		Dim k, j, i As Short
		Dim n As Integer
		
		Dim ext As DAO.Recordset
		Dim ext_cnd As String
		
		AjouteJournal("frmdefvar1_maj_ecran", True)
		flg_maj_ecran = True
		If n_data = 1 Then
			flg_valide = - 1
			flg_delete = 0
			flg_nouveau = - 1
			For k = 0 To liste.Items.Count - 1
				If liste.GetSelected(k) Then
					liste.SetSelected(k, False)
				End If
			Next 
		Else 
			' For example, with sep_demo 500, record 600 uses rw and delete, while records up to
			' 500 use rw_demo and delete_demo.
			If n_data > num_sep_demo Then
				flg_valide = Val(var_ext.Properties("rw").Value)
			Else 
				flg_valide = Val(var_ext.Properties("rw_demo").Value)
			End If
			If n_data > num_sep_demo Then
				flg_delete = Val(var_ext.Properties("delete").Value)
			Else 
				flg_delete = Val(var_ext.Properties("delete_demo").Value)
			End If
			
			flg_nouveau = 0
			
			' A record added in this class session is editable and deletable whatever the table
			' properties say.
			For k = 1 To mem_n(0)
				If mem_n(k) = n_data Then
					flg_delete = - 1
					flg_nouveau = - 1
					Exit For
				End If
			Next 
		End If
		
		SelEnrTb(n_data, var_ext, 0, "")
		
		If flg_maj_nouveau = 0 Then
			
			For k = 0 To 9
				choix(k).Text = ""
				choix(k).Tag = "0"
			Next k
			If num_classe_var = 5 Or num_classe_var = 2 Or num_classe_var = 3 Then
				num_type_var = 5
			Else
				num_type_var = var_ext.Fields("num_forme").Value
			End If
			' Checking the box raises stype_CheckedChanged when the state changes, which resets
			' the type controls before the fields below fill them. Classes 5, 2 and 3 always use
			' type 5.
			stype(num_type_var).Checked = True
			
			If num_classe_var = 5 Then
				nom.Text = Reduc(var_ext.Fields("nom").Value, 0)
				nom.Tag = 0
				nom.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(nom.Tag)))
				' The first character is the colour digit and the rest is the text. "3Poids" gives
				' Tag "3" and "Poids", and an empty field gives Tag "0".
				libelle.Tag = Mid(var_ext.Fields("libelle_ordo").Value, 1, 1)
				
				If libelle.Tag = "" Then libelle.Tag = "0"
				libelle.Text = Mid(var_ext.Fields("libelle_ordo").Value, 2)
				libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(libelle.Tag)))
				
				SelItem(var_ext.Fields("num_forme"), cforme, -1)
				descriptif.Text = var_ext.Fields("descriptif").Value

				If var_ext.Fields("prix").Value > 0 Then
					' Cents are converted to units. For example, 1250 shows as 12.5, and a price
					' that is zero or negative shows as 0.
					prix_ttc.Text = PrixCadre(var_ext.Fields("prix").Value / 100, Nothing, Nothing, Nothing, Nothing, "")
				Else
					prix_ttc.Text = PrixCadre(0, Nothing, Nothing, Nothing, Nothing, "")
				End If
				prix_ss.Text = PrixCadre(var_ext.Fields("base_remboursement").Value / 100, Nothing, Nothing, Nothing, Nothing, "")
			Else
				nom.Text = Reduc(var_ext.Fields("nom").Value, 0)
				nom.Tag = Reduc(var_ext.Fields("couleur").Value, 0)
				nom.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(nom.Tag)))
				libelle.Tag = Mid(var_ext.Fields("libelle_ordo").Value, 1, 1)
				
				If libelle.Tag = "" Then libelle.Tag = "0"
				libelle.Text = Mid(var_ext.Fields("libelle_ordo").Value, 2)
				libelle.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(libelle.Tag)))
				
				unite.Text = Reduc(var_ext.Fields("unite").Value, 0)
				
				unique.Checked = var_ext.Fields("unique").Value
				saisie.Checked = var_ext.Fields("saisie").Value
				suivie.Checked = var_ext.Fields("suivie").Value
				non_prescriptible.Checked = var_ext.Fields("non_prescriptible").Value
				liste_detaillee.Checked = var_ext.Fields("liste_detaillee").Value
				titre_cache.Checked = var_ext.Fields("titre_cache").Value
				rmo(0).Checked = var_ext.Fields("rmo").Value
				If cclasse.Visible Then SelItem(var_ext.Fields("clasthe01").Value, cclasse, -1)
				descriptif.Text = var_ext.Fields("descriptif").Value
			End If
			
			
			If num_classe_var = 4 Or num_classe_var = 3 Or num_classe_var = 2 Then
				lettre_clef.Text = Reduc(var_ext.Fields("lettre_clef").Value, 0)
				coef.Text = StringUtil.VerifSepDeci(var_ext.Fields("coeff").Value)
			End If
			
			Select Case num_type_var
				Case 1 'liste
					For k = 0 To liste.Items.Count - 1
						If liste.GetSelected(k) Then
							liste.SetSelected(k, False)
						End If
					Next k
					txt = Reduc(var_ext.Fields("param1").Value, 0)
					j = StringUtil.ExtrNum(txt, 0)
					' Each stored item number, in stored order, is moved into the block of
					' selected items at the top, in the same way liste_MouseUp does.
					For k = 1 To j
						n = StringUtil.ExtrNum(txt, 0)
						For i = 0 To liste.Items.Count - 1
							If VB6.GetItemData(liste, i) = n Then
								liste.SelectedIndex = i
								cmt = liste.GetItemText(liste.Items(i))
								liste.Items.RemoveAt(i)
								
								Dim k0 As Short
								k0 = 0
								
								Do While k0 <> liste.Items.Count
									If Not liste.GetSelected(k0) Then
										Exit Do
									End If
									k0 = k0 + 1
								Loop
								
								If k0 <= liste.Items.Count Then
									liste.Items.Insert(k0, cmt)
									VB6.SetItemData(liste, k0, n)
									liste.SetSelected(k0, True)
								End If
							End If
						Next i
					Next k
					If liste.Items.Count > 0 Then liste.SelectedIndex = 0
				Case 2, 3 'chiffre
					calcul.CheckState = var_ext.Fields("calcul").Value
					txt = Reduc(var_ext.Fields("param1").Value, 0)
					min.Text = StringUtil.Extr(txt, 0)
					max.Text = StringUtil.Extr(txt, 0)
					min.Tag = Strings.Left(min.Text, 1)
					min.Text = Mid(min.Text, 2)
					min.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(min.Tag)))
					max.Tag = Strings.Left(max.Text, 1)
					max.Text = Mid(max.Text, 2)
					max.ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(max.Tag)))
					If calcul.CheckState = 1 Then
						txt = Reduc(var_ext.Fields("param2").Value, 0)
						j = StringUtil.ExtrNum(txt, 0)
						For k = 0 To j - 1
							cmt = StringUtil.Extr(txt, 0)
							If k Mod 2 = 0 Then
								' Even positions starting with "[" are references. Numbers below
								' 100 name a field from frmmaquette.libelle. Larger numbers are
								' looked up by name in the biology or general table according to
								' their encoded class, and any other class stops through sp_arret.
								If Mid(cmt, 1, 1) = "[" Then
									n = Val(Mid(cmt, 2, Len(cmt) - 1))
									If n < 100 Then
										choix(k).Text = "(" & frmmaquette.libelle(n - 1).Text & ")"
										choix(k).Tag = n
									ElseIf calcul_classe_var(n) = 4 Then
										BaseUtil.OuvertureTable(db_com, ext, "bio_base", 0, False, "")
										SelEnrTb(calcul_num_var(n), ext, 0, "")
										choix(k).Text = "[" + ext.Fields("nom").Value + "]"
										choix(k).Tag = n
										ext.Close()
										ext = Nothing
									ElseIf calcul_classe_var(n) = 9 Then
										BaseUtil.OuvertureTable(db_com, ext, "var_base", 0, False, "")
										SelEnrTb(calcul_num_var(n), ext, 0, "")
										choix(k).Text = "[" + ext.Fields("nom").Value + "]"
										choix(k).Tag = n
										ext.Close()
										ext = Nothing
									Else
										sp_arret(1, "maj_ecran")
									End If
								Else
									choix(k).Text = cmt
									choix(k).Tag = "0"
								End If
							Else
								choix(k).Text = cmt
								choix(k).Tag = "0"
							End If
						Next k
					End If
				Case 4 'parmi n
					txt = Reduc(var_ext.Fields("param1").Value, 0)
					j = StringUtil.ExtrNum(txt, 0)
					For k = 0 To j - 1
						choix(k).Visible = True
						choix(k).Text = StringUtil.Extr(txt, 0)
						choix(k).Tag = Strings.Left(choix(k).Text, 1)
						choix(k).Text = Mid(choix(k).Text, 2)
						choix(k).ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(choix(k).Tag)))
					Next k
			End Select
			' When this flag is set, all three rights are granted.
			If flg_sherpa Then
				flg_delete = - 1
				flg_nouveau = - 1
				flg_valide = - 1
			End If
		End If
		
		' Only new records and those added in this session can be edited here; other records can
		' only be cancelled or restored through masque.
		cforme.Enabled = flg_nouveau <> 0
		cclasse.Enabled = flg_nouveau <> 0
		nom.Enabled = flg_nouveau <> 0
		libelle.Enabled = flg_nouveau <> 0
		calcul.Enabled = flg_nouveau <> 0
		saisie.Enabled = flg_nouveau <> 0
		
		For k = 0 To 9
			choix(k).Enabled = flg_nouveau <> 0
		Next k
		For k = 0 To 5
			stype(k).Enabled = flg_nouveau <> 0
		Next k
		
		prix_ttc.Enabled = flg_nouveau <> 0
		prix_ss.Enabled = flg_nouveau <> 0
		lettre_clef.Enabled = flg_nouveau <> 0
		coef.Enabled = flg_nouveau <> 0
		unite.Enabled = flg_nouveau <> 0
		descriptif.Enabled = flg_nouveau <> 0
		liste.Enabled = flg_nouveau <> 0
		min.Enabled = flg_nouveau <> 0
		max.Enabled = flg_nouveau <> 0
		non_prescriptible.Enabled = flg_nouveau <> 0
		liste_detaillee.Enabled = flg_nouveau <> 0
		titre_cache.Enabled = flg_nouveau <> 0
		' Cleared before maj_boutons_frm, which returns at once while the flag is set.
		flg_maj_ecran = False
		
		maj_boutons_frm()
	End Sub
	
	Public Sub retour_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles retour.Click
		If Me.MdiParent IsNot Nothing Then
			' When not hosted in the MDI parent, the caller reads "ok" and the encoded variable
			' number from tampon, the reverse of the decoding done in factivate.
			appel_frm_menu(NumFrmRetour, False)
		Else
			tampon(0) = "ok"
			tampon(1) = calcul_num_var_ext(num_classe_var, n_data)
			Me.Hide()
		End If
	End Sub
	
	Public Sub enregistre_Click()
		' Entry point without arguments, used by b_masque_Click; it goes through the same handler
		' as the save button.
		enregistre_Click1(enregistre, New System.EventArgs())
	End Sub

	Public Sub enregistre_Click1(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles enregistre.Click
		commun_enregistre_click(Me, Nothing, Nothing)
	End Sub

	Private Sub stype_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles stype.CheckedChanged
		Dim Index As Short = stype.GetIndex(sender)
		stype_Click(Index, -1)
	End Sub

	' A class chosen on the screen opens its table; the class set by the opening is already open.
	Private Sub classe_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles classe.CheckedChanged
		Dim Index As Short = classe.GetIndex(sender)
		' Unchecking an option also raises this event, and only a newly checked option of another
		' class reaches classe_Click.
		If sender.Checked And Index <> num_classe_var Then classe_Click(Index, -1)
	End Sub

End Class
