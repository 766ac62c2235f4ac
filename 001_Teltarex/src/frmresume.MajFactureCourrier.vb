' Builds the invoice and correspondence sections of a patient summary in a rich text control, with
' one paragraph for each line added. maj_facture walks the consultation records and looks up
' session, series, unpaid and receipt rows to compose one billing line per consultation, followed
' by one line per session. maj_courrier does the same for letters and their replies. Every line
' goes through ajoute_texteRTF, which drops lines that lack the search keyword and advances
' paragraph counters that maj_ldossier uses to tie each paragraph to a document number.
' souligne_motcleRTF highlights the keyword in the control, and pointe_facture_courante selects
' the paragraph of a pending invoice.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Color
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports CTRLTeltarex

Partial Friend Class frmresume
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Loops from the current record to EOF, writing one bold summary line per consultation and
	''' then plain lines for its sessions; on any error it shows the message and closes the
	''' recordsets that are still open through ferme_recordset.
	''' </summary>
	Private Sub maj_facture(ByRef rConsult As DAO.Recordset)
		
		Dim flg_payee As Boolean
		Dim flg_sans_acte As Boolean
		Dim nb_actes As Short
		Dim rSerie As DAO.Recordset
		Dim rSeance As DAO.Recordset
		Dim rMontantActe As DAO.Recordset
		Dim pos_espace As Short
		Dim sItem As String
		Dim sItem1 As String
		Dim sActe As String
		Dim sMontantActe As String
		Dim sPrescripteur As String
		Dim sMontantNomen As String
		Dim sDatePrescription As String
		Dim sPaiement As String
		Dim rRecette As DAO.Recordset
		Dim sNomPat As String
		
		sActe = ""
		sMontantActe = ""
		
		sPrescripteur = ""
		sMontantNomen = ""
		sDatePrescription = ""
		
		On Error GoTo L1
		
		If rConsult.RecordCount > 0 Then
			lDossierRTF.Font = FontChangeBold(lDossierRTF.Font, False)
			sItem = New String("-", 100) & " FACTURES " & New String("-", 100)
			ajoute_texteRTF(lDossierRTF, sItem)
			ajoute_texteRTF(lDossierRTF, "")
			While Not rConsult.EOF
				sItem = Format(rConsult.Fields("date").Value, "dd/mm/yyyy") & " : "
				sItem1 = "fse_data"
				' These flags and prescription fields are reset for each consultation because they
				' are only set on some paths below.
				flg_payee = False
				flg_sans_acte = False
				nb_actes = 0
				sPrescripteur = ""
				sDatePrescription = ""
				' Code -1 is tested before the signature fields, so a paper sheet wins even if
				' signatures are present; its paid state comes from the linked unpaid row and its
				' receipt.
				If rConsult.Fields("code_consult").Value = -1 Then
					rSeance = SqlSelect(db_pat, "seance_data", "where num_consult = " & rConsult.Fields("num").Value)
					If rSeance.RecordCount > 0 Then
						sItem = sItem & "Feuille de soins papier"
						sNomPat = ""
						sPaiement = ""
						rMontantActe = SqlSelect(db_pat, "impaye_data", "where num = " & rConsult.Fields("num_impaye").Value)
						If rMontantActe.RecordCount > 0 Then
							' A positive receipt number marks the sheet as paid even when the
							' receipt row is not found; in that case no payment date is shown.
							If Val(rMontantActe.Fields("num_recette").Value) > 0 Then
								rRecette = SqlSelect(db_pat, "rec_data", "where num = " & rMontantActe.Fields("num_recette").Value)
								If rRecette.RecordCount > 0 Then
									sPaiement = Format(rRecette.Fields("date").Value, "dd/mm/yyyy")
									' The payer's name is added only when the receipt belongs to a
									' different patient than the unpaid row, giving for example
									' "payée le dd/mm/yyyy par <name>, ".
									If rRecette.Fields("num_patient").Value <> rMontantActe.Fields("num_patient").Value Then
										sNomPat = RecupNomPat(rRecette.Fields("num_patient").Value)
									End If
								End If
								rRecette.Close()
								rRecette = Nothing
								flg_payee = True
							End If
						End If
						rMontantActe.Close()
						rMontantActe = Nothing
						If Not flg_payee Then
							sItem = sItem & " non payée,"
						Else
							sItem = sItem & " payée"
							If sPaiement <> "" Then
								
								sItem = sItem & " le " & sPaiement
								
							End If
							If sNomPat <> "" Then
								sItem = sItem & " par " & sNomPat
							End If
							sItem = sItem & ", "
						End If
						If rConsult.Fields("edition_feuille").Value Then
							sItem = sItem & " imprimée"
						Else
							sItem = sItem & " non imprimée"
						End If
					Else
						' With no session rows, flg_sans_acte later suppresses the bold line and
						' the nomenclature lookup.
						flg_sans_acte = True
					End If
					rSeance.Close()
					rSeance = Nothing
				ElseIf rConsult.Fields("fse_signe").Value <> "" And rConsult.Fields("dre_signe").Value <> "" Then 
					sItem = sItem & "FSE + DRE"
				ElseIf rConsult.Fields("fse_signe").Value <> "" Then 
					sItem = sItem & "FSE"
				ElseIf rConsult.Fields("dre_signe").Value <> "" Then 
					sItem1 = "dre_data"
					sItem = sItem & "DRE"
				ElseIf rConsult.Fields("code_consult").Value = -3 Then 
					GoTo suiv
				End If
				
				' The date prefix "dd/mm/yyyy : " is 13 characters, so a length of 13 or less
				' means no label was added above; a code-0 consultation with no signature becomes
				' "dd/mm/yyyy : Facture".
				If Len(sItem) <= 13 Then
					sItem = sItem & "Facture"
				End If
				
				If rConsult.Fields("code_consult").Value > -1 Then
				End If
				' For signed invoices the paid state depends only on the code: 1 means unpaid, and
				' any other code counts as paid, overriding the value set above.
				If InStr(1, sItem, "FSE", CompareMethod.Text) > 0 Or InStr(1, sItem, "DRE", CompareMethod.Text) > 0 Then
					If rConsult.Fields("code_consult").Value = 1 Then
						flg_payee = False
					Else
						flg_payee = True
					End If
				End If
				' Codes 6 and 7 reach their sessions through the consultation's series, or
				' directly when it has none, and count only sessions whose pointage is 'T'. All
				' other codes count every session. In both cases the newest session comes first
				' and supplies num_serie to recup_field_serie.
				If rConsult.Fields("code_consult").Value <> 7 And rConsult.Fields("code_consult").Value <> 6 Then
					
					rSeance = SqlSelect(db_pat, "seance_data", "where num_consult = " & rConsult.Fields("num").Value, "order by date_seance DESC")
					
					If rSeance.RecordCount > 0 Then
						recup_field_serie(rSeance.Fields("num_serie").Value, sActe, sMontantActe, sPrescripteur, sDatePrescription)
						
						nb_actes = rSeance.RecordCount
					End If
				Else
					rSerie = SqlSelect(db_pat, "serie_data", "where num_consult = " & rConsult.Fields("num").Value)
					If rSerie.RecordCount > 0 Then
						rSeance = SqlSelect(db_pat, "seance_data", "where num_serie = " & rSerie.Fields("num").Value & " and pointage ='T'", "order by date_seance DESC")
						
						If rSeance.RecordCount > 0 Then
							recup_field_serie(rSeance.Fields("num_serie").Value, sActe, sMontantActe, sPrescripteur, sDatePrescription)
							
							nb_actes = rSeance.RecordCount
						End If
					Else
						rSeance = SqlSelect(db_pat, "seance_data", "where num_consult = " & rConsult.Fields("num").Value & " and pointage ='T'", "order by date_seance DESC")
						
						If rSeance.RecordCount > 0 Then
							recup_field_serie(rSeance.Fields("num_serie").Value, sActe, sMontantActe, sPrescripteur, sDatePrescription)
							
							nb_actes = rSeance.RecordCount
						End If
					End If
					rSerie.Close()
					rSerie = Nothing
				End If
				If sPrescripteur <> "" Then
					sItem = sItem & ", prescrit par " & sPrescripteur
				End If
				If sDatePrescription <> "" Then
					sItem = sItem & " le " & Format(sDatePrescription, "dd/mm/yyyy")
				End If
				If nb_actes > 0 Then
					' When the series act contains "IK", the label is replaced by the
					' consultation's nomenclature, cut before the first run of eight spaces; for
					' example "ABC 2        XYZ" becomes "ABC 2".
					If InStr(1, sActe, "IK", CompareMethod.Text) > 0 Then
						sActe = rConsult.Fields("nomenclature").Value
						pos_espace = InStr(1, sActe, "        ", CompareMethod.Text)
						If pos_espace > 0 Then
							sActe = Trim(Mid(sActe, 1, pos_espace))
						End If
					End If
					' Amounts are stored in hundredths, so a montant of 2550 is passed to
					' PrixCadre as 25.5; the result reads like " (3 ABC 2 = ...)".
					sItem = sItem & " (" & nb_actes & " " & sActe & " = " & PrixCadre(rConsult.Fields("montant").Value / 100) & ")"
				Else
					sItem = sItem & " (" & PrixCadre(rConsult.Fields("montant").Value / 100) & ")"
				End If
				
				lDossierRTF.Font = FontChangeBold(lDossierRTF.Font, True)
				If Not flg_sans_acte Then
					' The invoice line is linked to document class 21, which
					' pointe_facture_courante searches for, and the pending-payment line to class
					' 24; both appear only in the consultation or complete view.
					If cconsult.ForeColor = id_couleur_resume_actif Or ccomplet.ForeColor = id_couleur_resume_actif Then
						ajoute_texteRTF(lDossierRTF, sItem, calcul_num_doc_ext(21, rConsult.Fields("num").Value))
						If Not flg_payee Then
							ajoute_texteRTF(lDossierRTF, sItemReglementEnAttente, calcul_num_doc_ext(24, rConsult.Fields("num").Value))
						End If
						ajoute_texteRTF(lDossierRTF, "")
					End If
				End If
				lDossierRTF.Font = FontChangeBold(lDossierRTF.Font, False)
				If Not flg_sans_acte Then
					' Looks up the act's unit price in the local nomenclature, matching both the
					' name and the series amount.
					rMontantActe = SqlSelect(db_loc, "nomen_base", "where nom = '" & SqlStr(sActe) & "' and montant = " & Val(sMontantActe))
					If rMontantActe.RecordCount > 0 Then
						
						sMontantNomen = rMontantActe.Fields("montant").Value
					End If
					rMontantActe.Close()
					rMontantActe = Nothing
				End If
				
				lDossierRTF.Font = FontChangeBold(lDossierRTF.Font, False)
				' Each session line shows its date, executor, act with unit price in hundredths
				' divided by 100, and the pointage code in brackets; follow-up notes appear in the
				' complete or document view and carry the date only in the document view.
				If rSeance.RecordCount > 0 Then
					While Not rSeance.EOF
						sItem = "- Séance du " & Format(rSeance.Fields("date_seance").Value, "dd/mm/yyyy")
						If rSeance.Fields("num_exec").Value > 0 Then
							sItem = sItem & " effectuée par " & item_exec(rSeance.Fields("num_exec").Value)
						End If
						sItem = sItem & " (acte " & sActe & " = " & PrixCadre(Val(sMontantNomen) / 100) & ") [" & rSeance.Fields("pointage").Value & "]"
						
						If cmaquette.ForeColor = id_couleur_resume_actif Or ccomplet.ForeColor = id_couleur_resume_actif Then
							ajoute_texteRTF(lDossierRTF, sItem)
						End If
						If ccomplet.ForeColor = id_couleur_resume_actif Or cdocument.ForeColor = id_couleur_resume_actif Then
							If rSeance.Fields("suivi").Value <> "" Then
								If cdocument.ForeColor = id_couleur_resume_actif Then
									ajoute_texteRTF(lDossierRTF, Format(rSeance.Fields("date_seance").Value, "dd/mm/yyyy") & " : " & rSeance.Fields("suivi").Value)
								Else
									ajoute_texteRTF(lDossierRTF, rSeance.Fields("suivi").Value)
								End If
							End If
						End If
						rSeance.MoveNext()
					End While
					If cmaquette.ForeColor = id_couleur_resume_actif Or ccomplet.ForeColor = id_couleur_resume_actif Then
						ajoute_texteRTF(lDossierRTF, "")
					End If
				End If
				rSeance.Close()
				rSeance = Nothing
suiv: 
				rConsult.MoveNext()
			End While
		End If
		Exit Sub
		
L1: 
		MsgBox((CStr(Err.Number) & " : " & Err.Description), MsgBoxStyle.Exclamation, "maj_facture")
		ferme_recordset(rRecette)
		ferme_recordset(rMontantActe)
		ferme_recordset(rSeance)
		ferme_recordset(rSerie)
	End Sub
	
	''' <summary>
	''' Errors are ignored so that an already closed recordset does not stop the cleanup; because
	''' the argument is ByRef, the caller's variable is also set to Nothing.
	''' </summary>
	Private Sub ferme_recordset(ByRef r As DAO.Recordset)
		On Error Resume Next
		If Not r Is Nothing Then r.Close()
		r = Nothing
	End Sub
	
	''' <summary>
	''' Fills the ByRef outputs from the series row. The act, prescriber and prescription date are
	''' cleared first, but sMontantActe is only overwritten when the row exists.
	''' </summary>
	Private Sub recup_field_serie(ByRef lNumSerie As Integer, ByRef sActe As String, ByRef sMontantActe As String, ByRef sPrescripteur As String, ByRef sDatePrescription As String)
		Dim rSerie As DAO.Recordset
		On Error GoTo L0
		
		
		sActe = ""
		sPrescripteur = ""
		sDatePrescription = ""
		
		rSerie = SqlSelect(db_pat, "serie_data", "where num = " & lNumSerie)
		If rSerie.RecordCount > 0 Then
			sActe = rSerie.Fields("acte").Value
			sMontantActe = rSerie.Fields("montant_acte").Value
			sPrescripteur = rSerie.Fields("nom_med").Value
			sDatePrescription = rSerie.Fields("date_prescription").Value
		End If
		rSerie.Close()
		rSerie = Nothing
		
		
		Exit Sub
		
L0: 
		MsgBox((CStr(Err.Number) & " : " & Err.Description), MsgBoxStyle.Exclamation, "recup_field_serie")
		
	End Sub
	
	''' <summary>
	''' The keyword filter ignores case, and empty text always passes, so blank separator lines
	''' remain when filtering. Text is inserted at the current selection, and each accepted line
	''' advances both paragraph counters before maj_ldossier links that paragraph to lNumDoc, with 0
	''' for headers and blank lines.
	''' </summary>
	Private Sub ajoute_texteRTF(ByRef lATX As RichTextBoxPrintCtrl, ByRef sTexte As String, Optional ByRef lNumDoc As Integer = 0)
		
		Dim flg_recherche As Boolean
		flg_recherche = True
		
		If mot_clef.Text <> "" And sTexte <> "" Then
			If InStr(1, UCase(sTexte), UCase(mot_clef.Text), CompareMethod.Text) = 0 Then
				flg_recherche = False
			End If
		End If
		
		If flg_recherche Then
			' Chaque texte ajouté est une ligne (un paragraphe) de la synthèse.
			lATX.SelectedText = sTexte & vbLf
			ldossierrtfnumpar = ldossierrtfnumpar + 1
			ldossierrtfcurpar = ldossierrtfcurpar + 1
			
			maj_ldossier(lNumDoc, ldossierrtfcurpar, ldossierrtfnumpar)
			
		End If
		
	End Sub
	
	''' <summary>
	''' Runs only in auxiliary mode while an invoice number is pending, and clears that number at
	''' the end so the selection happens once per request.
	''' </summary>
	Private Sub pointe_facture_courante()
		
		Dim i As Short
		
		Dim num_doc_classe As Integer
		Dim lClasseDoc As Short
		
		If FlgVersionAuxiliaire And NumFactureCourante > 0 Then
			For i = 0 To UBound(tdossier)
				num_doc_classe = calcul_num_doc(tdossier(i))
				lClasseDoc = calcul_classe_doc(tdossier(i))
				
				If lClasseDoc = 21 Then
					If num_doc_classe = NumFactureCourante Then
						' Marks the entry as selected by mapping v to -v-1, so 0 becomes -1 and 5
						' becomes -6; every marked value is negative, and applying the same
						' formula again restores the original.
						tdossier1(i) = -tdossier1(i) - 1
						
						num_selection = i
						maj_fond_parRTF(i)
						nb_selection = 1
						maj_bouton()
					End If
				End If
				
			Next 
			
			NumFactureCourante = 0
		End If
		
	End Sub
	
	Private Sub maj_document(ByRef rDessin As DAO.Recordset)
	End Sub
	
	''' <summary>
	''' Only shown in the letters or complete view. Records with a nonzero num_question are replies,
	''' so they are not listed on their own and appear instead under the letter they answer.
	''' </summary>
	Private Sub maj_courrier(ByRef rDocu As DAO.Recordset)
		
		Dim sItem As String
		Dim rDocuRep As DAO.Recordset
		
		If ccourrier.ForeColor = id_couleur_resume_actif Or ccomplet.ForeColor = id_couleur_resume_actif Then
			If rDocu.RecordCount > 0 Then
				
				lDossierRTF.Font = FontChangeBold(lDossierRTF.Font, False)
				lDossierRTF.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)
				
				sItem = New String("-", 100) & " COURRIERS " & New String("-", 100)
				ajoute_texteRTF(lDossierRTF, sItem)
				ajoute_texteRTF(lDossierRTF, "")
				
				While Not rDocu.EOF
					If rDocu.Fields("num_question").Value = 0 Then
						SelEnrTb(rDocu.Fields("num_destinataire").Value, repertoire)
						SelEnrTb(rDocu.Fields("num_rubrique").Value, rubrique)
						sItem = Format(rDocu.Fields("date").Value, "dd/mm/yyyy")
						sItem = sItem & " : " & classe_doc(rDocu.Fields("classe").Value)
						' Class 11 is written as sent to the contact ("à"); every other class is
						' written as received from it ("de").
						If rDocu.Fields("classe").Value = 11 Then
							sItem = sItem & " à "
						Else
							sItem = sItem & " de "
						End If
						sItem = sItem & repertoire.Fields("nom").Value
						If rDocu.Fields("nom").Value <> "" Then
							sItem = sItem & " : " & rDocu.Fields("nom").Value
						End If
						
						If rDocu.Fields("classe").Value = 11 Then
							lDossierRTF.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)
						Else
							lDossierRTF.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)
						End If
						
						ajoute_texteRTF(lDossierRTF, sItem, calcul_num_doc_ext(rDocu.Fields("classe").Value, rDocu.Fields("num").Value))
						' SelEnrTb repositions the shared repertoire recordset, so the reply line
						' names the reply's recipient, not the original letter's contact.
						rDocuRep = SqlSelect(db_docu, "docu_data", "where num_question = " & rDocu.Fields("num").Value)
						If rDocuRep.RecordCount > 0 Then
							SelEnrTb(rDocuRep.Fields("num_destinataire").Value, repertoire)
							sItem = "Réponse : " + rDocuRep.Fields("nom").Value + " à " + repertoire.Fields("nom").Value
							ajoute_texteRTF(lDossierRTF, sItem, calcul_num_doc_ext(rDocuRep.Fields("classe").Value, rDocuRep.Fields("num").Value))
						End If
						rDocuRep.Close()
					End If
					ajoute_texteRTF(lDossierRTF, "")
					rDocu.MoveNext()
				End While
				
			End If
			
		End If
		
	End Sub
	
	''' <summary>
	''' Highlights every match in yellow; Find without MatchCase ignores case, and each search
	''' restarts just past the previous match, so a keyword of length 3 found at 10 colours 10 to 12
	''' and the next search starts at 13, until Find returns -1.
	''' </summary>
	Private Sub souligne_motcleRTF()
		
		Dim nDebut As Integer
		
		Dim longueur As Short
		
		On Error GoTo L0
		
		If mot_clef.Text <> "" Then
			nDebut = 0
			longueur = Len(mot_clef.Text)
			Do While nDebut >= 0
				nDebut = lDossierRTF.Find(mot_clef.Text, nDebut, RichTextBoxFinds.None)
				If nDebut >= 0 Then
					lDossierRTF.SelectionStart = nDebut
					lDossierRTF.SelectionLength = longueur
					lDossierRTF.SelectionBackColor = System.Drawing.Color.Yellow
					nDebut = nDebut + longueur
				End If
			Loop
		End If
		Exit Sub
		
L0: 
		MsgBox((CStr(Err.Number) & " : " & Err.Description), MsgBoxStyle.Exclamation, "souligne_motcle")
	End Sub
	
End Class
