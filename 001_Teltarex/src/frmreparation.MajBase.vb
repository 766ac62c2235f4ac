Option Compare Text
Option Strict Off
Option Explicit On

Imports System.IO
Imports Teleservices

Partial Friend Class frmreparation
	Inherits System.Windows.Forms.Form

	' Cette variable est utilisée pour savoir si la réparation des bases a été annulée par l'utilisateur
	
	' Clé pour warning
	
	Private Sub maj_bouton()
		Dim i As Short
		
		imprime.Enabled = True
		' Chaining is available only when the first base is checked.
		BChainage.Enabled = CBool(r_base(0).CheckState)
		
		' La mise à jour de la structure est possible si au moins une base est concernee
		BStructuration.Enabled = False
		For i = 0 To r_base.Count - 1
			If r_base(i).CheckState Then
				BStructuration.Enabled = True
			End If
		Next 
		' Compaction follows the same rule as structure update: at least one base must be checked.
		BCompactage.Enabled = BStructuration.Enabled
		
	End Sub
	
	Private Sub maj_ecran()
		' ----------------------------------------------------------------------------
		' Routine:      maj_ecran
		'
		' Description:  Mise à jour de l'écran
		'
		' Paramétres:   N/A
		'
		' Retour:       N/A
		' ----------------------------------------------------------------------------
		
		' Mise à jour des boutons
		maj_bouton()
		
	End Sub
	
	' Mise à jour de la structure d'une base à partir de sa base étalon
	' 1-On compacte la base dans un fichier temporaire
	' 2-On supprime de la base temporaire les tables et les champs absents de l'étalon
	' 3-On régénère les champs qui ont changé de caractéristiques (valeur par defaut,taille,required,type)
	' 4-On ajoute les tables et les champs absents de la base
	' 5-La base originale est renommée avec l'extension .old
	' 6-La base temporaire est compactée sous le nom original
	Private Function MajBase(ByRef NomBase As String, ByRef nomBaseEtalon As String) As Short
		Dim i, j, l As Short
		Dim da, dder, dWork As DAO.Database
		Dim td_base, ta_base As DAO.TableDef
		Dim rse, rs As DAO.Recordset
		Dim fd, fe As DAO.Field
		Dim basdif, basalt As String
		Dim valeur_par_defaut As Object
		Dim Temp As String
		Dim flg_differents As Boolean
		Dim NumeroEtape As Short
		Dim SvgFlg_Demo As Boolean
		
		' Les bases demos ne doivent pas être mises à jour par la mise à jour automatisée.
		' la variable flg_demo est positionnée par l'ouverture des bases
		' Se rappeler la valeur initiale de cette variable, la positionner à faux et la recopier à
		' la sortie de la fonction
		SvgFlg_Demo = flg_demo
		' Demo bases are skipped by the automated update, so the flag is cleared while this base
		' is processed. Every exit path goes through L3, which restores the saved value.
		flg_demo = False
		
		On Error GoTo bye
		
		NumeroEtape = "190"
		BaseUtil.MajProgressBar(0, ProgressBar)
		
		NumeroEtape = "191"
		
		' Eviter de créer dans etalon les fichiers temporaires _.tmp qui sont utilisés lors de la mise à jour des bases
		basalt = RepertoireTemp & Path.GetFileNameWithoutExtension(Replace(NomBase, "\", "/")) & "_.tmp"
		' Any work copy left by an earlier run is deleted first, because DAO CompactDatabase fails
		' when the destination file already exists.
		EffaceFichier(basalt)
		
		NumeroEtape = "192"
		entete_warning = "Mise à jour de la base " & NomBase
		ajouTMessage(s_tab1 & entete_warning & CrLf, Nothing)
		
		If flg_sherpa Then
			ajout_warning("Pas de mise à jour  avec ce code d'acces !!!!" & CrLf, Nothing)
			ajout_warning(s_tab1 & "ATTENTION : La base n'est pas mise à jour ! ! ! !" & CrLf & CrLf, Nothing)
			MajBase = -1
			GoTo L3
		End If
		
		' All structural changes go to this compacted copy. The original stays unchanged and is
		' the source for re-copying the values of rebuilt fields.
		UpgradeSupport.DAODBEngine_definst.CompactDatabase(NomBase, basalt)
		UpgradeSupport.DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
		
		' Ouverture de la base originale
		BaseUtil.OuvertureBase(da, NomBase, False, True, False, "")
		
		' Ouverture de la base temporaire
		BaseUtil.OuvertureBase(dWork, basalt, False, True, False, "")
		
		' Ouverture de l'étalon
		BaseUtil.OuvertureBase(dder, nomBaseEtalon, False, False, False, "")
		
		For i = dwork.TableDefs.Count - 1 To 0 Step -1
			If (dwork.TableDefs(i).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then
				td_base = dwork.TableDefs(i)
				
				For j = 0 To dder.TableDefs.Count - 1
					' Option Compare Text makes this table name match case-insensitive. The field
					' name matches below work the same way.
					If td_base.Name = dder.TableDefs(j).Name Then
						Exit For
					End If
				Next
				
				' Si la table n'existe pas dans l'etalon
				If j >= dder.TableDefs.Count Then
					dwork.TableDefs.Delete(td_base.Name)
					
				Else
					
					ta_base = dder.TableDefs(td_base.Name)
					
					For l = td_base.Fields.Count - 1 To 0 Step -1
						fd = td_base.Fields(l)
						For j = 0 To ta_base.Fields.Count - 1
							If fd.Name = ta_base.Fields(j).Name Then
								Exit For
							End If
						Next j
						
						If j >= ta_base.Fields.Count Then
							' Si le champs n'existe pas dans l'etalon, on le supprime (colonne orpheline)
							td_base.Fields.Delete(fd.Name)
							
						Else
							
							fe = ta_base.Fields(fd.Name)
							
							' Test si le champ a été modifié => maj requise
							flg_differents = False
							
							' Reading these two properties can raise an error for some fields.
							' Resume Next keeps that from aborting the whole update, and the
							' normal handler is restored right after.
							On Error Resume Next
							If fd.AllowZeroLength = fe.AllowZeroLength Then
							Else
								flg_differents = True
							End If
							If fd.FieldSize = fe.FieldSize Then
							Else
								flg_differents = True
							End If
							On Error GoTo bye
							
							If fd.DefaultValue = fe.DefaultValue Then
							Else
								flg_differents = True
							End If
							If fd.Required = fe.Required Then
							Else
								flg_differents = True
							End If
							If fd.Size = fe.Size Then
							Else
								flg_differents = True
							End If
							If fd.Type = fe.Type Then
							Else
								flg_differents = True
							End If
							
							' si des caractéristiques different => le champ doit être régénéré
							If flg_differents Then
								
								' 1-Il faut d'abord supprimer le champ réparé
								' 2-Puis le recréer avec les caractéristiques de l'étalon
								td_base.Fields.Delete(fe.Name)
								' Only the standard's type and size are passed when the field is
								' recreated; its default, required and zero-length settings follow
								' once the values are copied.
								AjouteChamp(dwork, ta_base.Name, fe.Name, fe.Type, fe.Size, Nothing)
								
								' mise à jour du champ à partir de la base originale
								BaseUtil.OuvertureTable(da, rse, ta_base.Name, 0, False, "")
								' Both recordsets are read in step, row for row. This relies on
								' the work copy holding the same rows in the same order as the
								' original, since it was just compacted from it.
								BaseUtil.OuvertureTable(dwork, rs, ta_base.Name, 0, False, "")
								BaseUtil.IndexEnr(rse, "")
								BaseUtil.IndexEnr(rs, "")
								
								Do While Not rse.EOF
									BaseUtil.EditEnr(rs, Nothing)
									' A Null in the original becomes "" for text and memo fields,
									' False for booleans and 0 for other types. A Null date is
									' copied as Null.
									If IsDBNull(rse.Fields(fe.Name).Value) And fe.Type <> DAO.DataTypeEnum.dbDate Then
										Select Case fe.Type
											Case DAO.DataTypeEnum.dbText, DAO.DataTypeEnum.dbMemo
												rs.Fields(fe.Name).Value = ""
											Case DAO.DataTypeEnum.dbDate
											Case DAO.DataTypeEnum.dbBoolean
												rs.Fields(fe.Name).Value = False
											Case Else
												rs.Fields(fe.Name).Value = 0
										End Select
									Else
										rs.Fields(fe.Name).Value = rse.Fields(fe.Name).Value
									End If
									BaseUtil.UpdateEnr(rs, False)
									rse.MoveNext()
									rs.MoveNext()
								Loop
								rse.Close()
								rs.Close()
								fd = dWork.TableDefs(ta_base.Name).Fields(fe.Name)
								fd.DefaultValue = fe.DefaultValue
								fd.Required = fe.Required
								If fe.Type = DAO.DataTypeEnum.dbText Or fe.Type = DAO.DataTypeEnum.dbMemo Then fd.AllowZeroLength = fe.AllowZeroLength
							End If
						End If
					Next l
				End If
			End If
		Next i
		
		' ----------------------------------------------------------
		' Ajout des tables non présentes dans la base en cours
		' ----------------------------------------------------------
		For i = 0 To dder.TableDefs.Count - 1
			If (dder.TableDefs(i).Attributes And DAO.TableDefAttributeEnum.dbSystemObject) = 0 Then
				
				ta_base = dder.TableDefs(i)
				
				For j = 0 To dwork.TableDefs.Count - 1
					If ta_base.Name = dwork.TableDefs(j).Name Then
						Exit For
					End If
				Next
				
				If j >= dwork.TableDefs.Count Then
					' A table missing from the base is copied whole from the standard into the
					' work copy.
					DupliqueTable_NomBase(basalt, ta_base.Name, nomBaseEtalon, ta_base.Name, 3)
				Else
					' la table existe déjà : Ajout des champs absents
					td_base = dwork.TableDefs(ta_base.Name)
					
					For l = 0 To ta_base.Fields.Count - 1
						fe = ta_base.Fields(l)
						For j = 0 To td_base.Fields.Count - 1
							If fe.Name = td_base.Fields(j).Name Then
								Exit For
							End If
						Next j
						
						If j >= td_base.Fields.Count Then
							' Si le champs n'existe pas dans la base, on l'ajoute
							' avec la valeur du premier enregistrement de l'etalon
							BaseUtil.OuvertureTable(dder, rs, ta_base.Name, 0, False, "")
							If rs.EOF Then
								valeur_par_defaut = Nothing
							Else
								valeur_par_defaut = rs.Fields(fe.Name).Value
							End If
							rs.Close()
							
							AjouteChamp(dwork, ta_base.Name, fe.Name, fe.Type, fe.Size, valeur_par_defaut)
						End If
					Next l
				End If
			End If
		Next i
		
		' Fermeture des bases
		da.Close()
		dwork.Close()
		dder.Close()
		
		NumeroEtape = "196"
		
		' Suppression de l'ancienne base renommee
		basdif = Microsoft.VisualBasic.Left(NomBase, Len(NomBase) - 3) & "old"
		EffaceFichier(basdif)
		
		' Suppression de la base intermediaire
		Temp = Microsoft.VisualBasic.Left(basdif, Len(basdif) - 4) & "_.xdb"
		EffaceFichier(Temp)
		
		' NomBase contient le chemin complet de la base
		Rename(NomBase, basdif)
		
		NumeroEtape = "97"
		
		' La base temporaire est compactée sous le nom original
		UpgradeSupport.DAODBEngine_definst.Idle(DAO.IdleEnum.dbRefreshCache)
		' The original path now holds the updated structure, and the previous file remains as
		' .old.
		UpgradeSupport.DAODBEngine_definst.CompactDatabase(basalt, NomBase)
		GoTo L3
		
bye: 
		' When ErrDao returns True, the failing statement is retried.
		If BasBase.ErrDao(Err.Number, Err.Description, "MajBase", True, "", "", False) Then
			Resume
		End If
		' The result is 0 on success, -1 when the access code forbids the update, and the DAO
		' error number on failure.
		MajBase = Err.Number
		Call ajout_warning("Erreur pendant la mise à jour de la base: " & NomBase & CrLf & "Erreur: " & Err.Number & "  " & Err.Description & CrLf, Nothing)
		Call ajout_warning(s_tab1 & "ATTENTION : La base n'est pas mise à jour ! ! ! !" & CrLf & CrLf, Nothing)
		
		Resume ferme
ferme: 
		On Error Resume Next
		rse.Close()
		rs.Close()
		da.Close()
		dWork.Close()
		dder.Close()
L3: 
		Call ajouTMessage(" " & CrLf, Nothing)
		flg_demo = SvgFlg_Demo
		
	End Function

	Private Function tst_annule() As Short
		Dim Temp As String
		
		Application.DoEvents()

		' CShort(True) is -1, so this returns -1 when cancelled and 0 otherwise. The flag is reset
		' so each request is reported only once.
		tst_annule = CShort(flg_annule)
		If flg_annule Then
			Temp = "Arret de la réparation des bases demandé par l'opérateur" & CrLf
			Call ajouTMessage(Temp, Nothing)
		End If
		
		flg_annule = False
		
	End Function

	Private Function tst_flg(ByRef NomBase As String) As Boolean
		Dim dBase As DAO.Database
		Dim tb As DAO.Recordset
		
		' Ancienne convention pointé
		tst_flg = True
		
		On Error GoTo bye
		
		' Test true ou false sans message d'erreur
		If BaseUtil.OuvertureBase(dBase, NomBase, False, False, True, "") Then
			Call BaseUtil.OuvertureTable(dBase, tb, "version", 4, False, "")
			
			tb.MoveLast()
			If tb.Fields("flg").Value = 0 Then
				tst_flg = False
			End If
		Else
			' Erreur d'ouverture il y a déjà eu un message
			tst_flg = False
		End If

bye: 
		If tb IsNot Nothing Then tb.Close()
		If dBase IsNot Nothing Then dBase.Close()

	End Function
	
	Private Sub annule_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles annule.Click
		
		maj_ecran()
		
	End Sub
	
	Private Sub BCompresseBase_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BCompresseBase.Click
		Dim n, n2, champ, ftmp As String

		Dim dw, db As DAO.Database
		Dim tb_w, tb_b As DAO.Recordset
		Dim val As String

		' Saisie du code verrouillant la compression
		If InputBox("Confirmez-vous la compression de la basedocu ?" & CrLf & CrLf & "Saisir le code donné par la Hotline", 52) = "9275" Then

			BCompresseBase.Enabled = False
			Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

			' The document base is rewritten in place at the end, so the application's open bases
			' are closed first.
			FermerBasesTeltarex()

			BaseUtil.MajProgressBar(0, ProgressBar)

			n = NomCompletBaseDocu
			n2 = "docu_data"
			champ = "texte"

			ftmp = RepertoireTemp & Path.GetFileNameWithoutExtension(Replace(n, "\", "/")) & "_.tmp"

			t_table.Text = n2
			Call ajouTMessage("Compression de la base: " & n & " => " & ftmp & CrLf, Nothing)

			' Copie de la base étalon dans le fichier temporaire
			CompacteBase(RepertoireEtalon & Path.GetFileNameWithoutExtension(Replace(n, "\", "/")) & ".mdb", ftmp)

			' Vide la table du fichier temporaire
			BaseUtil.OuvertureBase(db, ftmp, True, False, False, "")
			BaseUtil.OuvertureTable(db, tb_b, n2, 0, False, "")
			Do While Not tb_b.EOF
				DeleteEnr(tb_b, Nothing, Nothing)
				tb_b.MoveNext()
			Loop

			' Ouvrir la base de travail et alimenter la table résultat
			BaseUtil.OuvertureBase(dw, n, True, True, False, "")

			BaseUtil.OuvertureTable(dw, tb_w, n2, 0, False, "")

			Call fonctionsCommunes.InitProgressBar(tb_w.RecordCount, ProgressBar, 0)

			Do While Not tb_w.EOF
				BaseUtil.AddNewEnr(tb_b, 0)

				BaseUtil.CopieChamps(tb_w, tb_b)

				If IsDBNull(tb_b.Fields(champ).Value) Then val = "" Else val = tb_b.Fields(champ).Value
				' Chaine vide
				If Len(val) > 0 Then
					' Ne pas compresser une chaine déjà compressée
					If Microsoft.VisualBasic.Left(val, 1) <> StringUtil.Sep1 And Microsoft.VisualBasic.Left(val, 1) <> SepCompress.Value Then
						tb_b.Fields(champ).Value = CompresseChaine(val, True)
					End If
				End If
				BaseUtil.UpdateEnr(tb_b, False)
				tb_w.MoveNext()
				Application.DoEvents()

				Call BaseUtil.IncProgressBar(ProgressBar)
			Loop
			tb_w.Close()
			tb_b.Close()

			'duplique la table version de la base travail vers la base temp
			DupliqueTable(dw, "version", db, "version", 3)

			' Clore les bases
			dw.Close()
			db.Close()

			Call ajouTMessage("Compactage de la base: " & ftmp & " => " & n & CrLf, Nothing)
			' The filled temporary file is compacted back over the document base.
			CompacteBase(ftmp, n)

			Call ajouTMessage("Compression terminée" & CrLf & CrLf, Nothing)
		End If

		' These lines also run when the entered code is refused.
		Cursor.Current = System.Windows.Forms.Cursors.Default
		BCompresseBase.Enabled = True

	End Sub

	Private Sub btn_deverrouiller_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btn_deverrouiller.Click
		
		If MsgBox("Confirmez vous le nettoyage des fichiers ?", MsgBoxStyle.YesNo, "Nettoyage des Fichiers") = MsgBoxResult.Yes Then
			NettoyageRepertoires()
		End If

	End Sub
	
	Private Sub BtnSelectBases_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles BtnSelectBases.Click
		Dim flg As Boolean
		Dim i As Short
		
		' Marche avant: Selectionne tout les bases
		If BtnSelectBases.Text = "Sélectionner tout" Then
			flg = True
			For i = 0 To r_base.Count - 1
				' Hidden bases are never selected.
				r_base(i).Checked = flg And r_base(i).Visible
			Next 
			' Change le texte du bouton pour marche arrière
			BtnSelectBases.Text = "Désélectionner tout"
		Else
			' Marche arrière: désélectionne tout les bases
			For i = 0 To r_base.Count - 1
				r_base(i).Checked = False
			Next 
			' Change le texte du bouton pour marche avant
			BtnSelectBases.Text = "Sélectionner tout"
		End If
	End Sub
	
	Public Sub frmreparation_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated

	End Sub

	'--- Form: frmreparation - Routine: ctrl_memo --- 
	' Fonction controle la longueur du contenu du champ
	Private Function ctrl_memo(ByRef tb As DAO.Recordset, ByRef c As String, ByRef min As Integer, ByRef max As Integer, Optional ByRef vide As Object = Nothing) As String
		Dim tst_vide As Boolean

		ctrl_memo = ""

		If IsNothing(vide) Then
			tst_vide = True
		Else
			tst_vide = vide
		End If

		' When vide is omitted, an empty value is accepted whatever min is.
		If tst_vide And Len(tb.Fields(c).Value) = 0 Then
		Else
			If Len(tb.Fields(c).Value) < min Then
				ctrl_memo = ctrl_memo & "Champ " & c & " trop court = " & Len(tb.Fields(c).Value) & " min=" & min & s_sep
				' A value that is too short is replaced with spaces, not padded. For example, min
				' 5 turns "ab" into five spaces.
				tb.Fields(c).Value = Space(min)
			End If

			If Len(tb.Fields(c).Value) > max Then
				ctrl_memo = ctrl_memo & "Champ " & c & " trop long  = " & Len(tb.Fields(c).Value) & " max=" & max & s_sep
				' A value that is too long is cut to max. For example, a 60-character value with
				' max 50 keeps its first 50.
				tb.Fields(c).Value = Mid(tb.Fields(c).Value, 1, max)
			End If
		End If

	End Function

	'--- Form: frmreparation - Routine: ControleConsult --- 
	' Contrôle les données d'une consultation
	' serr est réinitialisée dans la procedure
	Private Function ControleConsult(ByRef tb As DAO.Recordset, Optional ByRef serr As String = "") As Boolean
		Dim Temp As Object

		' The result is True only when no check added a message.
		serr = ""

		On Error GoTo errctrl

		serr = serr & ctrl_memo(tb, "nom", 0, 60000)

		If Not IsDate(tb.Fields("date").Value) Then
			serr = serr & "Champ date n'est pas une date valide " & tb.Fields("date").Value & s_sep
			' An invalid date is replaced so the record can be saved, and the original value is
			' kept in the message.
			tb.Fields("date").Value = "01/01/1900"
		End If

		If Not SelEnrTb(tb.Fields("num_medecin").Value, tbMedecin, IdErreurSelEnrTbEnr0, "") Then
			serr = serr & "Champ nummedecin erroné: " & tb.Fields("num_medecin").Value & s_sep
			' A doctor number not found in tbMedecin is replaced with 100.
			tb.Fields("num_medecin").Value = 100
		End If

		serr = serr & ctrl_memo(tb, "texte", 0, 60000)
		serr = serr & ctrl_memo(tb, "motif", 0, 60000)
		serr = serr & ctrl_memo(tb, "nomenclature", 0, 50)
		serr = serr & ctrl_memo(tb, "code_feuille", 0, 50)

		Temp = tb.Fields("edition_feuille").Value
		' With Option Strict Off, this compares the Object loosely, and any value other than True
		' or False is reset to False.
		If Temp <> True And Temp <> False Then
			serr = serr & "Champ edition_feuille n'est pas booleen " & Temp & s_sep
			tb.Fields("edition_feuille").Value = False
		End If

		Temp = tb.Fields("edition_ordonnance").Value

		If Temp <> True And Temp <> False Then
			serr = serr & "Champ edition_ordonnance n'est pas booleen " & Temp & s_sep
			tb.Fields("edition_ordonnance").Value = False
		End If

		If Not IsNumeric(tb.Fields("montant").Value) Then
			serr = serr & "Champ montant n'est pas numérique " & tb.Fields("montant").Value & s_sep
			tb.Fields("montant").Value = 0
		End If

		If Not IsNumeric(tb.Fields("num_impaye").Value) Then
			serr = serr & "Champ num_impaye n'est pas numérique " & tb.Fields("num_impaye").Value & s_sep
			tb.Fields("num_impaye").Value = 0
		End If

		serr = serr & ctrl_memo(tb, "fse", 0, 60000)
		serr = serr & ctrl_memo(tb, "detail_nomenclature", 0, 60000)

		GoTo bye

errctrl: 
		If ErrDao(Err.Number, Err.Description, "ControleConsult", True, "", "", False) Then
			Resume
		End If
		serr = serr & "Erreur: " & Err.Number & "  " & Err.Description & s_sep
		' An error is recorded in serr, and the check goes on with the next statement.
		Resume Next

bye: 
		ControleConsult = (serr = "")

	End Function

End Class
