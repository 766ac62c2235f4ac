' Loads a medical layout ("maquette") and a patient's case ("dossier") and sheet ("feuillet")
' records into the shared field table ts, and drives the sheet navigation, deletion and
' duplication buttons. decomp_maq reads a layout's field definitions into ts, calling maj_var_ext
' to load each field's variable; decomp then overlays the values saved in a dossier or feuillet.
' maj_masque_champ and init_saisie copy one ts entry into the on-screen label and input controls.
' Fields 0 to 8 belong to the dossier and fields 9 and up to the feuillet. num_page_max and
' num_champ_max, set while a layout is decomposed, drive the sheet pages.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices.StringUtil
Imports Teleservices.BaseUtil
Partial Friend Class frmmaquette
	Inherits System.Windows.Forms.Form
#Region "Définitions"
	
#End Region 
#Region "Procédures décomposition"
	''' <summary>
	''' Overlays saved values on ts for the part named by s1, after reloading the layout only when
	''' its number differs from the one last decomposed for that part.
	''' </summary>
	Private Sub decomp(Optional ByRef s1 As Object = Nothing)
		Dim s As String
		Dim n, i, nb, n_champ As Short
		Dim chaine, champ As String
		If IsNothing(s1) Then
			s = ""
		Else
			s = CStr(s1)
		End If
		
		Select Case s
			Case "dossier"
				If num_maq_dossier_precedent <> Dossier.Fields("num_maquette").Value Then
					num_maq_dossier_precedent = Dossier.Fields("num_maquette").Value
					decomp_maq(num_maq_dossier_precedent, "dossier")
				Else
				End If
				
				champ = Dossier.Fields("composition").Value
				
				i = 0
				' The record is read element by element through repeated Extr/ExtrNum calls on
				' champ, each with i reset to 0; the first element is the entry count.
				nb = ExtrNum(champ, i)
				
				For n = 1 To nb
					
					i = 0
					chaine = Extr(champ, i)
					
					' Entry layout: characters 1-2 give the field, 3 the colour, 4-5 the item
					' index and the rest the text; "12305abc" gives field 12, colour "3", index 5,
					' text "abc".
					n_champ = Val(Mid(chaine, 1, 2))
					
					ts(n_champ).couleur = Mid(chaine, 3, 1)
					
					ts(n_champ).iIndex = Val(Mid(chaine, 4, 2))
					
					If ts(n_champ).Type = code_numerique Then
						ts(n_champ).Texte = VerifSepDeci(Mid(chaine, 6))
					Else
						ts(n_champ).Texte = Mid(chaine, 6)
					End If
					
					ts(n_champ).modif = False
				Next 
				
				i = 0
				' After the entries, the next element is the dossier comment.
				chaine = Extr(champ, i)
				ts_com_dossier = chaine
				
				maj_masque("dossier")
				
			Case "feuillet"
				n_page = 0
				
				If num_maq_feuillet_precedent <> Dossier.Fields("num_maquette").Value Then
					num_maq_feuillet_precedent = Dossier.Fields("num_maquette").Value
					decomp_maq(num_maq_feuillet_precedent, "feuillet")
				Else
				End If
				
				' Fields tied to an external variable are blanked first, so values from the
				' previously shown sheet do not remain where this sheet has no entry.
				For n_champ = 9 To num_champ_max
					If ts(n_champ).num_var_ext > 0 Then
						ts(n_champ).couleur = "0"
						ts(n_champ).iIndex = 0
						ts(n_champ).Texte = ""
					End If
				Next 
				
				champ = Feuillet.Fields("composition").Value
				
				i = 0
				nb = ExtrNum(champ, i)
				
				For n = 1 To nb
					
					i = 0
					chaine = Extr(champ, i)
					
					n_champ = Val(Mid(chaine, 1, 2))
					
					ts(n_champ).couleur = Mid(chaine, 3, 1)
					
					ts(n_champ).iIndex = Val(Mid(chaine, 4, 2))
					
					ts(n_champ).Texte = Mid(chaine, 6)
					
					ts(n_champ).modif = False
					
				Next 
				
				For n = 0 To 2
					tete(n).Visible = False
				Next 
				
				i = 0
				' The element after the entries selects which of the three headers tete(0..2) is
				' shown; any other value leaves all hidden.
				n = ExtrNum(champ, i)
				
				If n >= 0 And n <= 2 Then tete(n).Visible = True
				
				maj_masque("feuillet")
			Case "examen"
				
				champ = Feuillet.Fields("examen").Value
				
				i = 0
				nb = ExtrNum(champ, i)
				
				For n = 1 To nb
					
					i = 0
					chaine = Extr(champ, i)
					
					n_champ = Val(Mid(chaine, 1, 2))
					
					' Exam entries hold the field number in characters 1-2, a two-character code
					' in 3-4 and the text from 5 on.
					texamen(n_champ, 0) = Mid(chaine, 3, 2)
					
					texamen(n_champ, 1) = Mid(chaine, 5)
					
				Next 
			Case Else
				sp_arret(1, "decomp")
		End Select
		
	End Sub
	
	''' <summary>
	''' Builds the field definitions of layout num into ts. num is ByRef and is overwritten with the
	''' layout record's num, so the caller's variable follows the record actually selected.
	''' </summary>
	Private Sub decomp_maq(ByRef num As Integer, Optional ByRef s1 As Object = Nothing)
		Dim i, n, nb, n_champ As Short
		Dim chaine, champ As String
		Dim s As String
		If IsNothing(s1) Then
			s = ""
		Else
			s = CStr(s1)
		End If
		
		Select Case s
			Case "" ' decomposition avant impression d'une page choisie par le manipulateur
				decomp_maq(num, "dossier")
				decomp_maq(num, "feuillet")
				
			Case "dossier"
				
				Call SelEnrTb(num, maquette, 0, "")
				
				num = maquette.Fields("num").Value
				
				' Only dossier fields 0 to 8 are reset here; feuillet fields stay as they are.
				For n_champ = 0 To 8
					ts(n_champ).num_var_ext = 0
					ts(n_champ).num = 0
				Next 
				
				champ = maquette.Fields("composition_dossier").Value
				
				i = 0
				nb = ExtrNum(champ, i)
				
				For n = 1 To nb
					i = 0
					' Each entry is read as field number, external variable number,
					' colour-plus-text string, item index, then input flag.
					n_champ = ExtrNum(champ, i)
					
					i = 0
					ts(n_champ).num_var_ext = ExtrNum(champ, i)
					
					' maj_var_ext must run before the following reads, because it resets iIndex
					' and saisie, which the layout values then replace.
					Call maj_var_ext(n_champ)
					
					i = 0
					chaine = Extr(champ, i)
					
					ts(n_champ).couleur = Strings.Left(chaine, 1)
					
					ts(n_champ).Texte = Mid(chaine, 2)
					
					i = 0
					ts(n_champ).iIndex = ExtrNum(champ, i)
					
					i = 0
					ts(n_champ).saisie = ExtrNum(champ, i)
				Next 
				
				i = 0
				ts_com_dossier = Extr(champ, i)
				
				maj_flag()
			Case "feuillet"
				Call SelEnrTb(num, maquette, 0, "")
				
				num = maquette.Fields("num").Value
				
				n_page = 0
				num_page_max = 0
				num_champ_max = 0
				For n_champ = 9 To 89
					ts(n_champ).num_var_ext = 0
					ts(n_champ).num = 0
				Next 
				
				champ = maquette.Fields("composition_feuillet").Value
				
				i = 0
				nb = ExtrNum(champ, i)
				
				For n = 1 To nb
					i = 0
					n_champ = ExtrNum(champ, i)
					
					' num_champ_max keeps the highest field number below nb_var_total and fixes
					' the page count below.
					If n_champ > num_champ_max And n_champ < nb_var_total Then num_champ_max = n_champ
					
					i = 0
					ts(n_champ).num_var_ext = ExtrNum(champ, i)
					
					Call maj_var_ext(n_champ)
					
					i = 0
					chaine = Extr(champ, i)
					
					ts(n_champ).couleur = Strings.Left(chaine, 1)
					
					ts(n_champ).Texte = Mid(chaine, 2)
					
					i = 0
					ts(n_champ).iIndex = ExtrNum(champ, i)
					
					i = 0
					ts(n_champ).saisie = ExtrNum(champ, i)
				Next 
				
				For n = 0 To 2
					tete(n).Visible = False
				Next 
				
				i = 0
				n = ExtrNum(champ, i)
				If n = 0 Or n = 1 Or n = 2 Then tete(n).Visible = True
				
				If flg_creation_maquette Then
					num_page_max = 2
				Else
					' Pages hold 27 fields from field 9: a highest field of 62 gives Int(53 / 27)
					' = 1, i.e. pages 0 and 1. With no entries num_champ_max stays 0, giving
					' Int(-9 / 27) = -1, which the next line raises to 0.
					num_page_max = Int((num_champ_max - 9) / 27)
				End If
				If num_page_max < 0 Then num_page_max = 0
				
				maj_flag()

			Case "examen"
		End Select
		
	End Sub
	
	''' <summary>
	''' Loads the definition of the variable linked to field id into ts(id): type, label, input and
	''' calculation flags and the list of items.
	''' </summary>
	Private Sub maj_var_ext(ByRef id As Short)
		Dim n As Short
		Dim chaine As String
		Dim maq As DAO.Recordset = Nothing
		
		ts(id).iIndex = 0
		
		If ts(id).num_var_ext > 0 Then
			' A variable that selvar cannot find is treated as no variable.
			If Not selvar(ts(id).num_var_ext, maq) Then ts(id).num_var_ext = 0
		End If
		
		If ts(id).num_var_ext = 0 Then
			ts(id).num = 0
			
			ts(id).Type = 0
			' The first character of libelle is the colour code and the rest is the label text, as
			' maj_masque_champ reads it.
			ts(id).libelle = "0- - - - -"
			ts(id).saisie = 0
			ts(id).calcul = 0
		Else
			' A variable record numbered 0 or 1 unlinks the field but its num is still copied.
			If maq.Fields("num").Value <= 1 Then ts(id).num_var_ext = 0
			
			ts(id).num = maq.Fields("num").Value
			
			ts(id).Type = Val(Reduc(maq.Fields("num_forme").Value, 0))
			ts(id).libelle = Reduc(maq.Fields("couleur").Value, 0) & Reduc(maq.Fields("nom").Value, 0)
			
			If ts(id).Type = 5 Then 'critère de code
				ts(id).saisie = -1
			Else
				ts(id).saisie = maq.Fields("saisie").Value
			End If
			
			ts(id).calcul = maq.Fields("calcul").Value
		End If
		
		Select Case ts(id).Type
			Case 0, 1, 5
				ts(id).nbitem = 0
			' Types 2 and 3 take two items from param1. When calcul is -1 the item list is rebuilt
			' from param2 (count, then items) and iIndex is set to -1.
			Case 2, 3
				chaine = Reduc(maq.Fields("param1").Value, 0)
				
				ts(id).nbitem = 2
				ReDim ts(id).Item(2)
				ts(id).Item(1) = Extr(chaine, 0)
				ts(id).Item(2) = Extr(chaine, 0)
				
				If ts(id).calcul = -1 Then
					ts(id).iIndex = -1
					chaine = maq.Fields("param2").Value
					ts(id).nbitem = ExtrNum(chaine, 0)
					If ts(id).nbitem > 2 Then ReDim Preserve ts(id).Item(ts(id).nbitem)
					For n = 1 To ts(id).nbitem
						ts(id).Item(n) = Extr(chaine, 0)
					Next 
				Else
					ts(id).nbitem = 0
				End If
			Case 4
				chaine = Reduc(maq.Fields("param1").Value, 0)
				
				ts(id).nbitem = ExtrNum(chaine, 0)
				' For type 4, param1 holds the item count followed by the items.
				ReDim Preserve ts(id).Item(ts(id).nbitem)
				
				For n = 1 To ts(id).nbitem
					ts(id).Item(n) = Extr(chaine, 0)
				Next 
				
			Case Else
				gestion_arret(System.Windows.Forms.Form.ActiveForm.Name, "decomp_maq_var_ext", CStr(ts(id).Type))
		End Select
		
		If ts(id).saisie = 0 Then ts(id).saisie = 0
		
	End Sub
	
	
#End Region 
#Region "Procedure generales"
	
	''' <summary>
	''' Acts only when a record is loaded. It saves, changes the current record number (n_data or
	''' n_feuillet) to 1, saves again, then refreshes the matching combo on the record's num.
	''' </summary>
	Private Sub duplic_feuillet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles duplic_feuillet.Click
		If n_data > 0 Then
			If flg_creation_maquette Then
				maj_enr()
				
				n_data = 1
				
				maj_enr()
				
				maj_combo(Dossier.Fields("num").Value, "dossier")
				
			Else
				maj_enr()
				
				maj_variables_feuillet()
				
				n_feuillet = 1
				
				maj_enr()
				
				maj_combo(Feuillet.Fields("num").Value, "feuillet")
				
			End If
		End If
	End Sub
	
	
	Public Sub efface_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface.Click
		enregistre.Enabled = False
		commun_efface_click(Me)
	End Sub
	
	Private Sub efface_feuillet_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles efface_feuillet.Click
		If efface_feuillet.Enabled Then
			' Deletion goes through the same handler as pressing Delete in the sheet list.
			cfeuillet_KeyDown(cfeuillet, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Delete))
		End If
	End Sub
	
	Private Sub feuillet_debut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles feuillet_debut.Click
		If cfeuillet.Items.Count > 0 Then
			cfeuillet.SelectedIndex = 0
		Else
			' -1 clears the selection when the list is empty.
			cfeuillet.SelectedIndex = -1
		End If
	End Sub
	
	Private Sub feuillet_fin_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles feuillet_fin.Click
		' With an empty list this gives -1, which clears the selection.
		cfeuillet.SelectedIndex = cfeuillet.Items.Count - 1
	End Sub
	
	Private Sub feuillet_precedent_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles feuillet_precedent.Click
		If cfeuillet.SelectedIndex > 0 Then
			cfeuillet.SelectedIndex = cfeuillet.SelectedIndex - 1
		End If
	End Sub
	
	Private Sub feuillet_suivant_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles feuillet_suivant.Click
		If cfeuillet.SelectedIndex < cfeuillet.Items.Count - 1 Then
			cfeuillet.SelectedIndex = cfeuillet.SelectedIndex + 1
		End If
		
	End Sub
	
	Public Sub frmmaquette_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		'affichage de la fenetre lors du click de l'objet menu
		'ou lors de la sélection par la barre de taches
	End Sub
	
	Public Sub frmmaquette_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Deactivate
		'desactivation de la fenetre lors du passage a une autre fenetre
		
		FinFormDeactivate(Me, CStr(My.Forms.FrmMdi.menu_medical_maquette.Enabled))
		
	End Sub
	
	Private Sub frmmaquette_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Call gestion_clavier(KeyCode, Me)
		
	End Sub
	
	Public Sub frmmaquette_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		DebutFormLoad(Me, False)
		
		Call AjouteJournal("Load " & Me.Name & " " & Me.Left & " " & Me.Top & " " & Me.Height & " " & Me.Width, True)
		
		' Resets the form's record and page state so no earlier case or sheet is taken as loaded.
		mem_session = 0
		ModeForm = 0
		n_data = 0
		n_feuillet = 0
		n_data = 0
		n_feuillet_maq = 0
		
		n_page = 0
		
	End Sub
	
	
#End Region 
#Region "gestion des saisies"
	
	''' <summary>
	''' Copies field calcul_index(j) into label j and input j. Controls go up to 35 (9 dossier plus
	''' 27 page fields), so higher j is ignored.
	''' </summary>
	Private Sub maj_masque_champ(ByRef j As Short)
		Dim n As Short
		
		If j > 35 Then Exit Sub
		
		n = calcul_index(j)
		
		' A control with no variable shows a grey disabled placeholder while a layout is being
		' created, and is hidden otherwise.
		If ts(n).num = 0 Then
			If flg_creation_maquette Then
				libelle(j).Text = "-    "
				libelle(j).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
				
				saisie(j).BackColor = System.Drawing.Color.Silver
				saisie(j).Visible = True
				saisie(j).Enabled = False
				saisie(j).Text = ""
				
			Else
				libelle(j).Text = ""
				
				saisie(j).Visible = False
				
			End If
			
		Else
			
			libelle(j).Text = Mid(ts(n).libelle, 2)
			' The label colour comes from the first character of libelle through color8.
			libelle(j).ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(Strings.Left(ts(n).libelle, 1))))
			
			saisie(j).Visible = True
			
			Select Case ts(n).Type
				
				Case 0
					libelle(j).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
					
					If flg_creation_maquette Then
						libelle(j).Text = "- - - - "
						libelle(j).Enabled = True
					Else
						libelle(j).Text = ""
						libelle(j).Enabled = False
					End If
					
					
					saisie(j).BackColor = System.Drawing.Color.Silver
					saisie(j).Text = ""
					saisie(j).Enabled = False
					
				Case 1 'cas ou le champ ne doit pas etre saisi
					
					If saisie(j).Visible Then saisie(j).Visible = False
					
				Case 2, 3, 4, 5 'saisie possible
					
					If Not saisie(j).Visible Then saisie(j).Visible = True
					
					saisie(j).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
					saisie(j).Enabled = True
					saisie(j).ForeColor = System.Drawing.ColorTranslator.FromOle(0)
					saisie(j).Text = ts(n).Texte
					
				Case Else
					
					If Not saisie(j).Visible Then saisie(j).Visible = True
					
					saisie(j).BackColor = System.Drawing.Color.Silver
					saisie(j).Enabled = False
					saisie(j).Text = ""
					
			End Select
			
		End If
		
	End Sub

	Private Sub libelle_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles libelle.Click
		Dim Index As Short = libelle.GetIndex(eventSender)
		
	End Sub
	
	''' <summary>
	''' When the field has a chosen item (iIndex &gt; 0), takes colour and text from that item:
	''' "2Normal" gives colour "2" and text "Normal". Colour "9" is kept. Calculated lists with
	''' iIndex -1 keep their text.
	''' </summary>
	Private Sub init_saisie(ByRef j As Short)
		Dim n As Short
		Dim chaine As String
		
		n = calcul_index(j)
		
		If ts(n).num > 0 Then
			If ts(n).iIndex > 0 Then
				chaine = ts(n).Item(ts(n).iIndex)
				If ts(n).couleur <> "9" Then ts(n).couleur = Strings.Left(chaine, 1)
				ts(n).Texte = Mid(chaine, 2)
			End If
			
			saisie(j).Text = ts(n).Texte
			saisie(j).ForeColor = System.Drawing.ColorTranslator.FromOle(color8(Val(ts(n).couleur)))
		End If
		
	End Sub
	
#End Region 
#Region "Gestion libellé et de la couleur"
	
	''' <summary>
	''' Fills the layout or dossier combo (cnom) or the sheet combo (cfeuillet), each item carrying
	''' the record's num.
	''' </summary>
	Private Sub init_combo(Optional ByRef s1 As Object = Nothing)
		Dim s As String
		If IsNothing(s1) Then
			s = ""
		Else
			s = CStr(s1)
		End If
		Select Case s
			Case "maquette"
				cnom.Items.Clear()
				
				
				Call IndexEnr(maquette, "num")
				
				Do While Not maquette.EOF
					
					' Cancelled layouts are left out of the list.
					If maquette.Fields("annule").Value = False Then
						cnom.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(item_combo(cnom), maquette.Fields("num").Value))
					End If
					
					maquette.MoveNext()
					
				Loop 
				
				cfeuillet.Items.Clear()
				
			Case "dossier"
				cnom.Items.Clear()
				
				
				
				Call IndexEnr(Dossier, "num_patient")
				
				Call SeekEnr(Dossier, "=", patient.NumPatient)
				
				' The seek lands on the patient's first dossier in num_patient order, and the loop
				' stops at the first record for another patient.
				Do While Not Dossier.EOF And Not Dossier.NoMatch
					
					If Dossier.Fields("num_patient").Value <> patient.NumPatient Then Exit Do
					
					' When preference 30 is set, only dossiers whose titular doctor matches the
					' current titular doctor are listed.
					If Not (bpref(30) And CalculNumMedecinTitulaire(Dossier.Fields("num_medecin").Value) <> Medecin.NumMedecinTitulaire) Then
						cnom.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(item_combo(cnom), Dossier.Fields("num").Value))
					End If
					
					Dossier.MoveNext()
					
				Loop 
				
				cfeuillet.Items.Clear()
				
			Case "feuillet"
				cfeuillet.Items.Clear()
				
				
				Call IndexEnr(Feuillet, "num_dossier-num_patient")
				
				Call SeekEnr(Feuillet, "=", n_data, patient.NumPatient)
				
				Do While Not Feuillet.EOF And Not Feuillet.NoMatch
					
					If Feuillet.Fields("num_dossier").Value <> n_data Or Feuillet.Fields("num_patient").Value <> patient.NumPatient Then Exit Do
					
					' Inserting at position 0 lists the sheets in reverse index order, so the last
					' one read comes first.
					cfeuillet.Items.Insert(0, New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(item_combo(cfeuillet), Feuillet.Fields("num").Value))
					
					Feuillet.MoveNext()
					
				Loop 
				
			Case Else
				sp_arret(1, "init_combo")
		End Select
		
	End Sub
	
#End Region 
End Class
