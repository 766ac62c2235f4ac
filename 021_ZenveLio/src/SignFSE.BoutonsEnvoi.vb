' Button handlers of the SignFSE form that mark, sign, delete and send the invoices listed in the
' ListeFS grid, plus the shared helpers that prepare marked invoices for transmission. The grid
' and the shared DAO recordset rsfse are read side by side. Column 0 holds a row's SDES_CODE and
' column 7 holds "Oui" when the row is marked, and several handlers assume grid row i matches the
' i-th record after rsfse.MoveFirst. Sending runs bEnvoi_Click, then EnvoyerFseSelection, then
' preparation_factures_selectionnees, which calls selectionneFSETransmission for each marked row;
' a query then picks the flagged records and passes them to creationLot.EnvoyerFSE. Most handlers
' end by reloading with LoadFS, clearing the selection and calling PositionnerBoutons(False).
Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports DAO
Imports System.IO.Compression
Imports Teleservices
Namespace ZenveLio
Partial Public Class SignFSE
	Inherits System.Windows.Forms.Form

	Private Sub bARL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bARL.Click
		' Uses the code in column 0 of the first selected row; Val turns a non-numeric cell into
		' 0.
		TransVisuARL(Val(ListeFS.Rows(ListeFS.SelectedRows.Item(0).Index).Cells(0).Value))
	End Sub
	
	''' <summary>
	''' Auto-marks sendable invoices by walking rsfse in order and writing "Oui" on a green
	''' background into column 7 of the grid row with the same index.
	''' </summary>
	Private Sub bAuto_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bAuto.Click
		
		' Any failure, such as the grid having fewer rows than the recordset, jumps to sortieAuto,
		' which keeps the marks already made and only resets selection and buttons.
		On Error GoTo sortieAuto
		
		Dim i As Short
		' EOF and BOF both true means the recordset is empty, so there is nothing to mark.
		If rsfse.EOF And rsfse.BOF Then
			PositionnerBoutons(False)
			Exit Sub
		End If
		
		rsfse.MoveFirst()
		i = 0
		While rsfse.EOF = False
			' A record qualifies only if it is signed (non-zero) and is not yet transmitted, not
			' already requested for transmission and not cancelled.
			If rsfse.Fields("SDES_FSE_SIGNEE").Value <> 0 And Not rsfse.Fields("SDES_TRANSMISE").Value And Not rsfse.Fields("SDES_TRANS_DEMANDEE").Value And Not rsfse.Fields("SDES_ANNULEE").Value Then
				' Only types E, I, S and G can be sent, and the library's
				' fseValidePourTransmission makes the final decision for each code.
				If rsfse.Fields("SDES_TYPE_FSE").Value = "E" Or rsfse.Fields("SDES_TYPE_FSE").Value = "I" Or rsfse.Fields("SDES_TYPE_FSE").Value = "S" Or rsfse.Fields("SDES_TYPE_FSE").Value = "G" Then
					If (interface_librairie.fseValidePourTransmission(rsfse.Fields("SDES_CODE").Value)) Then
						ListeFS.Rows(i).Cells(7).Value = "Oui"
						ListeFS.Rows(i).Cells(7).Style.BackColor = System.Drawing.Color.LightGreen
					End If
				End If
			End If
			rsfse.MoveNext()
			' i advances for every record, marked or not, so grid row i must stay aligned with
			' record i.
			i = i + 1
		End While
		
		ListeFS.ClearSelection()
		PositionnerBoutons(False)
		Exit Sub
sortieAuto: 
		ListeFS.ClearSelection()
		PositionnerBoutons(False)
	End Sub
	
	''' <summary>
	''' Deletes the selected invoice, or hands a cancelled one to restaurerOuTraitementManuelFSE,
	''' and reloads the grid only when that step reports success.
	''' </summary>
	Private Sub bDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bDelete.Click
		Dim noFse As Integer
		Dim restaure As Boolean
		' ceder starts False and is passed only on the restore path; if it is True after that
		' call, the grid reloads without resetting bSelectChange.
		Dim ceder As Boolean = False

		On Error GoTo erreurDeleteFse
		noFse = CInt(Val(ListeFS.Rows(ListeFS.SelectedRows.Item(0).Index).Cells(0).Value))

		If (fseAnnulee(noFse) = True) Then
			restaure = restaurerOuTraitementManuelFSE(noFse, ceder)
		Else
			restaure = mGestionFse.supprimerFSE(noFse)
		End If

		If restaure Then
			If ceder Then
				LoadFS()
				PositionnerBoutons(True)
			Else
				bSelectChange = 0
				LoadFS()
				ListeFS.ClearSelection()
				PositionnerBoutons(False)
			End If
		End If
		' Runs after every path that did not fail, so the buttons end in the unselected state even
		' after PositionnerBoutons(True) above.
		ListeFS.ClearSelection()
		PositionnerBoutons(False)
		Exit Sub
erreurDeleteFse: 
		' noFse is still 0 in the log if the failure came from reading the selected row.
		interface_entree_generale_librairie.Log("Erreur durant la suppression d'une facture : " & Trim(Str(noFse)))
		ListeFS.ClearSelection()
		PositionnerBoutons(False)
	End Sub
	
	''' <summary>The button whose click closes the form once done ([signfse] BoutonDef).</summary>
	Private boutonFermeture As System.Windows.Forms.Button

	Private Sub bEnvoi_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bEnvoi.Click
		
		Dim retour As Short
		Cursor.Current = Cursors.WaitCursor
		bEnvoi.Enabled = False
		Timer1.Enabled = False

		' The debuglog option in the tcecini ini file (default 0) turns on step logging.
		If (GetPrivateProfileint("options", "debuglog", 0, tcecini) = 1) Then
			interface_entree_generale_librairie.Log("Vérification de la CPS en cours")
		End If
		' Sending goes ahead only once TLAmod.CPSCS_EstOK returns True.
		If (TLAmod.CPSCS_EstOK() = False) Then
			Exit Sub
		End If

		If (GetPrivateProfileint("options", "debuglog", 0, tcecini) = 1) Then
			interface_entree_generale_librairie.Log("Appel Envoyerfseselection")
		End If

		retour = EnvoyerFseSelection()

		' The grid is reloaded and Timer1 restarted whatever EnvoyerFseSelection returned.
		bSelectChange = 0
		LoadFS()
		ListeFS.ClearSelection()
		PositionnerBoutons(False)
		Timer1.Enabled = True
		bEnvoi.Enabled = True
		Cursor.Current = System.Windows.Forms.Cursors.Default
		If bEnvoi Is boutonFermeture Then Me.DialogResult = System.Windows.Forms.DialogResult.Yes
	End Sub
	
	Private Sub bImpARL_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bImpARL.Click
		
		If rsfse.EOF And rsfse.BOF Then
			Exit Sub
		End If
		' Moves rsfse onto the record whose SDES_CODE matches column 0 of the selected row,
		' formatted with no decimals, so the print uses that record.
		rsfse.FindFirst("SDES_CODE = " & Format(Val(ListeFS.Rows(ListeFS.SelectedRows.Item(0).Index).Cells(0).Value), "0"))
		ImprimerARL(rsfse.Fields("SDES_CODE").Value)
		
	End Sub
	
	''' <summary>
	''' Clears every mark in column 7 and resets its background to grey; bTLA2 reuses this handler.
	''' </summary>
	Private Sub bRien_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bRien.Click
		Dim i As Short
		For i = 0 To ListeFS.Rows.Count - 1
			ListeFS.Rows(i).Cells(7).Value = ""
			ListeFS.Rows(i).Cells(7).Style.BackColor = System.Drawing.Color.LightGray
		Next 
		ListeFS.ClearSelection()
		PositionnerBoutons(False)
	End Sub
	
	Private Sub bSigner_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bSigner.Click
		Cursor = System.Windows.Forms.Cursors.WaitCursor
		If mGestionFse.SignerFSEUnique(Val(ListeFS.Rows(ListeFS.SelectedRows.Item(0).Index).Cells(0).Value), True) = True Then
			bSelectChange = True 'recharger la page
		End If
		Cursor = System.Windows.Forms.Cursors.Default
		If bSigner Is boutonFermeture Then Me.DialogResult = System.Windows.Forms.DialogResult.Yes
	End Sub
	
	Private Sub bTLA1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bTLA1.Click
		Dim indexes As List(Of Integer)
		Dim i As Short
		' Each index returned is used directly as a ListeFS row, so it must be a valid row number.
		indexes = Interface_entree_cps.getListeFseTLA_Auto()
		If indexes.Count > 0 Then
			For i = 0 To indexes.Count - 1
				ListeFS.Rows(indexes(i)).Cells(7).Value = "Oui"
				ListeFS.Rows(indexes(i)).Cells(7).Style.BackColor = System.Drawing.Color.LightGreen
			Next i
			ListeFS.ClearSelection()
		End If
		PositionnerBoutons(False)

	End Sub
	
	Private Sub bTLA2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bTLA2.Click
		bRien_Click(bRien, New System.EventArgs())
	End Sub
	
	Private Sub bTLA3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bTLA3.Click
		' PositionnerBoutons(False) at the end runs on both branches after these buttons are
		' disabled.
		bTLA1.Enabled = False
		bTLA2.Enabled = False
		bTLA3.Enabled = False
		bTLA5.Enabled = False
		bTLA7.Enabled = False
		' Index 0 of comboPrat is not a practitioner entry, so a real one must be chosen.
		If comboPrat.SelectedIndex > 0 Then
			Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			If retour_de_visite(identtableprat, comboPrat.GetItemText(comboPrat.SelectedItem), regimePatient, caissePatient, centrePatient) = True Then
				bSelectChange = 0
				LoadFS()
				ListeFS.ClearSelection()
			End If
			Cursor.Current = System.Windows.Forms.Cursors.Default
		Else
			Cursor.Current = System.Windows.Forms.Cursors.Default
		End If
		PositionnerBoutons(False)
	End Sub
	
	''' <summary>
	''' rsfse is rewound so that toSend, which holds one flag per grid row, lines up with it record
	''' by record.
	''' </summary>
	Private Sub bTLA4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bTLA4.Click
		Dim rowIndex As Integer
		
		If rsfse.EOF And rsfse.BOF Then
			Exit Sub
		End If
		
		bTLA4.Enabled = False
		bTLA6.Enabled = False
		
		Application.DoEvents()
		rsfse.MoveFirst()
		
		' comboPrat entries are offset by one from the practitioner list: SelectedIndex 3 gives
		' getIdentPraticien(2).
		If comboPrat.SelectedIndex > 0 Then
			Dim toSend As New List(Of Boolean)
			For rowIndex = 0 To ListeFS.Rows.Count - 1
				If ListeFS.Rows(rowIndex).Cells(7).Value = "Oui" Then
					toSend.Add(True)
				Else
					toSend.Add(False)
				End If
			Next rowIndex
			
			TLAmod.chargerLesFacturesTLA(rsfse, getIdentPraticien(comboPrat.SelectedIndex - 1), toSend)
			bSelectChange = True
		End If
	End Sub
	
	Private Sub bTLA5_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bTLA5.Click
		bTLA1.Enabled = False
		bTLA2.Enabled = False
		bTLA3.Enabled = False
		bTLA5.Enabled = False
		bTLA7.Enabled = False
		If comboPrat.SelectedIndex > 0 Then
			' Uses the same offset-by-one practitioner index as bTLA4, and the grid is reloaded
			' only when the call returns True.
			If decharger_beneficiaires(comboPrat.SelectedIndex - 1) = True Then
				bSelectChange = 0
				LoadFS()
				ListeFS.ClearSelection()
				PositionnerBoutons(False)
				Cursor.Current = System.Windows.Forms.Cursors.Default
			End If
			
		End If
	End Sub
	
	Private Sub bTLA6_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bTLA6.Click
		Dim i As Integer
		
		If rsfse.EOF And rsfse.BOF Then
			Exit Sub
		End If
		
		' The simulator load runs only when the operator answers OK; the answer to the second
		' prompt afterwards is not used.
		If MsgBox("Passez le simulateur de TLA en mode 'Chargement FSE TLA' et appuyez sur OK pour continuer...", vbOKCancel Or vbInformation, "Chargement FSE TLA (Simulateur)") = MsgBoxResult.Ok Then
			rsfse.MoveFirst()
			
			If comboPrat.SelectedIndex > 0 Then
				Cursor = System.Windows.Forms.Cursors.WaitCursor
				Dim toSend As New List(Of Boolean)
				For i = 0 To ListeFS.Rows.Count - 1
					If ListeFS.Rows.Item(i).Cells(7).Value = "Oui" Then
						toSend.Add(True)
					Else
						toSend.Add(False)
					End If
				Next i
				
				chargerDansSimulateurTLA(rsfse, toSend)
				
				bSelectChange = True
			End If
			
			MsgBox("Repassez le simulateur de TLA en mode 'Connecté 1.40' et appuyez sur OK pour continuer...", vbOKCancel Or vbInformation, "Chargement FSE TLA (Simulateur)")
		End If
	End Sub
	
	Private Sub bTLA7_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bTLA7.Click
		Dim texte As String
		
		texte = TLA_AfficherInfo()
		
		' An empty text from TLA_AfficherInfo means there is nothing to show, so no dialog opens.
		If texte.Length > 0 Then
			Dim frm As New frmInfo
			frm.Text = "Informations sur le TLA connecté"
			frm.Texte.Text = texte
			frm.ShowDialog()
			frm = Nothing
		End If
	End Sub
	
	Private Sub bTLA8_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles bTLA8.Click
		
		bDelete_Click(bDelete, New System.EventArgs())
		
	End Sub

	Private Sub btok_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btok.Click
		tla_sauve = False
		pdt_sauve = False
		Me.Close()
	End Sub

	Public Sub test_nettoyage()

	End Sub
	
	''' <summary>
	''' Returns True as soon as one unsigned stored block of the invoice has an act date more than
	''' 912.5 days (365 × 2.5) before now; no rows, or no such block, give False.
	''' </summary>
	Public Shared Function acteDePlusDe2AnsEtDemis(ByVal noFse As Integer) As Boolean
		Dim rs As DAO.Recordset
		Dim cSV As GroupeSV
		Dim dateActe As Date
		Dim delaiTrans As Double
		Dim annee As Integer
		Dim mois As Integer
		Dim jour As Integer
		
		rs = bdd.OpenRecordset("select * from stockage_FSE where SFSE_CODE_STOCK = " & noFse & " and SFSE_SIGNEE = false order by sfse_code", DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
		If rs.EOF = True Or rs.BOF = True Then
			acteDePlusDe2AnsEtDemis = False
			Exit Function
		End If
		 
		cSV = New GroupeSV
		rs.MoveFirst()
		Do
			If rs.EOF = True Then
				Exit Do
			End If
			
			' Each SFSE_SSVBLOC is loaded into a GroupeSV buffer so its group type and identifiers
			' can be read.
			cSV.Buffer = rs.Fields("SFSE_SSVBLOC").Value
			
			' Only group types 1610, 1620 and 1630 are checked. Idents(1) is read as four digits
			' of year, two of month and two of day, and a non-numeric or impossible date throws
			' out of this function.
			If cSV.TypeDeGroupe = 1610 Or cSV.TypeDeGroupe = 1620 Or cSV.TypeDeGroupe = 1630 Then
				annee = Convert.ToInt32(Microsoft.VisualBasic.Left(cSV.Idents(1), 4))
				mois = Convert.ToInt32(Mid(cSV.Idents(1), 5, 2))
				jour = Convert.ToInt32(Mid(cSV.Idents(1), 7, 2))
				
				dateActe = New Date(annee, mois, jour)
				' Example: an act dated 1000 days ago gives delaiTrans 1000, which is above 912.5,
				' so the invoice counts as too old.
				delaiTrans = (Date.Now - dateActe).TotalDays
				
				If delaiTrans > (365 * 2.5) Then
					rs.Close()
					acteDePlusDe2AnsEtDemis = True
					Exit Function
				End If
			End If
			rs.MoveNext()
		Loop
		rs.Close()
		acteDePlusDe2AnsEtDemis = False
		
	End Function
	
	' Cette fonction selectionne les reglements des factures selectionnees par
	' l'operateur
	'
	' Arguments
	' codeFse : code de la fse concernée
	'
	' Return False si l'acte est trop ancien ou si la facture est deja transmise
	' ou annulée
	Public Shared Function selectionneFSETransmission(ByVal codeFse As Integer) As Boolean
		' The edit below applies to whatever record FindFirst leaves current.
		rsfse.FindFirst("SDES_CODE=" & codeFse)

		' Unsigned invoices and other types are left untouched and still return True.
		If rsfse.Fields("SDES_FSE_SIGNEE").Value <> 0 And (rsfse.Fields("SDES_TYPE_FSE").Value = "E" Or rsfse.Fields("SDES_TYPE_FSE").Value = "I" Or rsfse.Fields("SDES_TYPE_FSE").Value = "S" Or rsfse.Fields("SDES_TYPE_FSE").Value = "G") Then
			rsfse.Edit()
			' A too-old act sets SDES_ANNULEE and SDES_ATRAITERMAN and clears SDES_ACCEPTEE
			' instead of flagging the invoice in progress, and False removes its mark in the grid.
			If acteDePlusDe2AnsEtDemis(codeFse) Then
				rsfse.Fields("SDES_ANNULEE").Value = True
				rsfse.Fields("SDES_ACCEPTEE").Value = False
				rsfse.Fields("SDES_ATRAITERMAN").Value = True
				selectionneFSETransmission = False
			Else
				rsfse.Fields("SDES_TRANS_EN_COURS").Value = True
				selectionneFSETransmission = True
			End If
			rsfse.Update(DAO.UpdateTypeEnum.dbUpdateRegular, False)
		Else
			selectionneFSETransmission = True
		End If
		' Rewinds rsfse so later callers start from the first record.
		rsfse.MoveFirst()
		
	End Function
	
	''' <summary>
	''' Runs selectionneFSETransmission on each row marked "Oui"; a row it rejects loses its mark.
	''' </summary>
	Public Sub preparation_factures_selectionnees()
		Dim i As Short
		Dim indexFS As Integer
		
		rsfse.MoveFirst()

		If (GetPrivateProfileint("options", "debuglog", 0, tcecini) = 1) Then
			interface_entree_generale_librairie.Log("Envoyerfseselection : préparation des fse sélectionnées")
		End If
		For i = 0 To ListeFS.Rows.Count - 1
			If ListeFS.Rows(i).Cells(7).Value = "Oui" Then
				indexFS = Val(ListeFS.Rows(i).Cells(0).Value)
				If selectionneFSETransmission(indexFS) = False Then
					ListeFS.Rows(i).Cells(7).Value = Nothing
				End If
			End If
		Next i
		
	End Sub
	
	''' <summary>
	''' Returns False if the PIN step stops the send or if any preparation step throws; otherwise it
	''' returns the result of creationLot.EnvoyerFSE.
	''' </summary>
	Public Function EnvoyerFseSelection() As Boolean
		
		Dim rs_stockage_res_selection As DAO.Recordset
		Dim retour As Boolean
		
		Dim erreur As String
		Dim sql As String

		erreur = ""
		
		Try

			' Forcing left on in creationLot is switched off with a notice before the lot is
			' built; switching off the identifier forcing also clears the situation forcing, so
			' only one message appears.
			If (creationLot.forcerIdentifiantFacturation) Then
				creationLot.forcerIdentifiantFacturation = False
				creationLot.forcerCodeSituation = False
				MsgBox("Desactivation du forcage de l'identifiant de facturation")
			End If

			If (creationLot.forcerCodeSituation) Then
				creationLot.forcerCodeSituation = False
				MsgBox("Desactivation du forcage de la situation")
			End If

			' erreur records the last step reached and goes into the log if an exception occurs.
			erreur = "Début Envoyerfseselection"
			'Il faut des timeout plus longs pour gérer les grosses FSE.

			bdd.QueryTimeout = 600
			erreur = "Envoyerfseselection : AVANT UPDATE TRANS EN COURS, apres set querytimeout"
			' Called before the PIN dialog and before preparation flags new rows.
			interface_entree_Transmission.miseAJourTransEnCours()
				
			erreur = "AVANT CODE PIN 2"
			Dim code As New fcodepinFSE
			code.ShowDialog()
			code = Nothing
			' When codepinFSE equals the value compared here after the dialog, sending stops and
			' returns False.
			If codepinFSE = "" & Chr(0) Then
				Cursor.Current = System.Windows.Forms.Cursors.Default
				Return False
			End If
				
			erreur = "APRES CODE PIN AVANT FORMATTENTE"
			interface_librairie.montrerMessageAttente(True)
			interface_librairie.afficherMessageAttente("Préparation des factures")
			Application.DoEvents()
			Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
				
			erreur = "Envoyerfseselection : fin demande du code pin"
			Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
				
			preparation_factures_selectionnees()

			erreur = "Envoyerfseselection : fin selection envoi lot selection stockage"

			' Selects records with no lot yet (SDES_NO_LOT 0), flagged in progress by the
			' preparation step and joined to signed stored blocks, ordered by regrouping key, then
			' former lot number, then code.
			sql = "SELECT DISTINCTROW * FROM stockage_DES LEFT JOIN stockage_FSE ON stockage_DES.SDES_CODE = stockage_FSE.SFSE_CODE_STOCK Where (((stockage_DES.SDES_NO_LOT) = 0) And ((stockage_DES.SDES_TRANS_EN_COURS) = Yes) And ((stockage_FSE.SFSE_SIGNEE) = Yes)) ORDER BY stockage_DES.SDES_REGROUP_LOT, SDES_ANCIEN_NO_LOT, stockage_DES.SDES_CODE;"
			rs_stockage_res_selection = bdd.OpenRecordset(sql, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
			test_nettoyage()
			erreur = "Envoyerfseselection : fin selection stockage"
			erreur = "Envoyerfseselection : demande du code pin"

		Catch t As Exception
			Dim interiorExceptionMess As String

			If (t.InnerException Is Nothing) Then
				interiorExceptionMess = t.Message & " " & t.StackTrace
			Else
				interiorExceptionMess = t.Message & " " & t.InnerException.Message & " " & t.StackTrace
			End If

			' The wait message and cursor are reset before logging so the form does not stay in
			' the waiting state.
			interface_librairie.montrerMessageAttente(False)
			Cursor.Current = System.Windows.Forms.Cursors.Default
				
			interface_entree_generale_librairie.Log("Erreur EnvoyerfseSelection : " & erreur & "   " & interiorExceptionMess)
			Return False
		End Try

		retour = creationLot.EnvoyerFSE(rs_stockage_res_selection)

		interface_librairie.montrerMessageAttente(False)
		Cursor.Current = System.Windows.Forms.Cursors.Default

		Return retour

	End Function
End Class
End Namespace
