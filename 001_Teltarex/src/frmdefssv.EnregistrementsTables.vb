Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports DAO
Imports Microsoft.VisualBasic.Compatibility
Imports Teleservices
Partial Friend Class frmdefssv
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Deletes the grid's selected record after a Yes, then redraws the grid through AfficheTable.
	''' Display-code tables delegate to EffaceEnrPart with the selected row and column. Other tables
	''' delete in db_com the record whose num sits in column 0 of the selected row.
	''' </summary>
	Private Sub EffaceEnregistrementTable(ByRef GridTable As AxMSFlexGridLib.AxMSFlexGrid)
		
		On Error GoTo GestError
		
		Dim rs As DAO.Recordset
		Dim dbs As DAO.Database
		Dim NumDossierModif As Integer
		Dim nuDossier As Integer
		
		rs = Nothing
		dbs = Nothing
		
		Dim sNomTable As String
		
		' Tag holds the name set when the grid was last filled, so the grid must have been
		' displayed before this runs.
		sNomTable = CStr(GridTable.Tag)
		
		If MsgBox("Voulez-vous vraiment effacer cet enregistrement de la table " & sNomTable, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
			
			If IsTableTraitementPart(sNomTable) Then
				
				Dim iNumLigne As Integer
				Dim iNumCol As Integer
				
				iNumLigne = GridTable.Row
				iNumCol = GridTable.Col
				
				If EffaceEnrPart(sNomTable, iNumLigne, iNumCol) Then
					MsgBox("Enregistrement effacé !")
					AfficheTable(sNomTable, GridTable, FrTable)
				End If
				
			Else
				
				' Val gives 0 for an empty or non-numeric cell, so a blank row yields num 0.
				nuDossier = Val(GridTable.get_TextMatrix(GridTable.Row, 0))
				
				Dim sNomBase As String
				Dim FlgCreation As Boolean
				Dim FlgCorrectionAuto As Boolean
				Dim FlgOuvExclusive As Boolean
				Dim sNumPassword As String
				
				' The reference base is opened without creation, repair or exclusive access and
				' with an empty password.
				sNomBase = RepertoireEtalon & "basecom.mdb"
				FlgCreation = False
				FlgCorrectionAuto = False
				FlgOuvExclusive = False
				sNumPassword = ""
				
				If OuvertureBase(dbs, sNomBase, FlgCreation, FlgCorrectionAuto, FlgOuvExclusive, sNumPassword) Then
					
					sNumPassword = ""
					sNomBase = ""
					
					Dim sFieldsListe As String
					Dim sWhereClause As String
					Dim sOrderByClause As String
					Dim sGroupByClause As String
					Dim sHavingClause As String
					
					sFieldsListe = ""
					sWhereClause = ""
					sOrderByClause = ""
					sGroupByClause = ""
					sHavingClause = ""
					
					Dim iTopSelect As Integer
					Dim FlgDistinct As Boolean
					
					iTopSelect = 0
					FlgDistinct = False
					
					rs = SqlSelect(dbs, sNomTable, sFieldsListe, sWhereClause, sOrderByClause, sGroupByClause, sHavingClause, iTopSelect, FlgDistinct)
					
					' A RecordCount above zero only proves a record exists; MoveLast then
					' positions on the last one so its num can be read.
					If rs.RecordCount > 0 Then
						
						rs.MoveLast()
						
						NumDossierModif = rs.Fields.Item("num").Value
						
					End If
					
					rs.Close()
					rs = Nothing
					
					'UPGRADE_NOTE: Object dbs pourrait ne pas être détruit tant que l'objet ayant sa référence n'est pas détruit. Cliquez pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
					dbs.Close()
					'UPGRADE_NOTE: L'objet dbs a été supprimé. Cliquez pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
					dbs = Nothing
					
					' The record is deleted from db_com, the working base, as AjouteEnregistrementTable
					' adds there.
					If OuvertureTable(db_com, rs, sNomTable, 0, FlgCreation, sNumPassword) Then
						
						' DeleteEnr runs only when SelEnrTb returns True for that num, while the
						' message and the grid refresh follow in both cases.
						If SelEnrTb(nuDossier, rs, IdErreurSelEnrTb, "") Then DeleteEnr(rs, nuDossier)
						
						rs.Close()
						rs = Nothing
						
						MsgBox("Enregistrement effacé !")
						
						AfficheTable(sNomTable, GridTable, FrTable)
						
					End If
					
				End If
				
			End If
			
		End If
		
		Exit Sub
		
' Any runtime error above jumps here, and the routine only reports the number and description
' under its own name.
GestError: 
		MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "EffaceEnregistrementTable")
		
	End Sub


	''' <summary>
	''' Adds a record after a Yes. Display-code tables go to AjouteEnrPart. Other tables get a new
	''' db_com row whose num follows the larger of the grid's last num and the reference table's
	''' last num.
	''' </summary>
	Private Sub AjouteEnregistrementTable(ByRef GridTable As AxMSFlexGridLib.AxMSFlexGrid)
		
		On Error GoTo GestError
		
		Dim rs As DAO.Recordset
		Dim rs2 As DAO.Recordset
		Dim dbs As DAO.Database
		Dim NumDossierModif As Integer
		Dim LastNumDossier As Integer
		Dim nuDossier As Integer
		
		rs = Nothing
		rs2 = Nothing
		dbs = Nothing
		
		Dim sNomTable As String
		
		sNomTable = CStr(GridTable.Tag)
		
		If MsgBox("Voulez-vous vraiment ajouter un enregistrement dans la table " & sNomTable, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
			
			If IsTableTraitementPart(sNomTable) Then
				
				If AjouteEnrPart(sNomTable) Then
					MsgBox("Enregistrement ajouté !")
					AfficheTable(sNomTable, GridTable, FrTable)
				End If
				
			Else
				
				' Column 0 of the last grid row gives the num that the reference table's last num
				' is compared with.
				nuDossier = Val(GridTable.get_TextMatrix(GridTable.Rows - 1, 0))
				
				Dim sNomBase As String
				Dim FlgCreation As Boolean
				Dim FlgCorrectionAuto As Boolean
				Dim FlgOuvExclusive As Boolean
				Dim sNumPassword As String
				
				sNomBase = RepertoireEtalon & "basecom.mdb"
				FlgCreation = False
				FlgCorrectionAuto = False
				FlgOuvExclusive = False
				sNumPassword = ""
				
				If OuvertureBase(dbs, sNomBase, FlgCreation, FlgCorrectionAuto, FlgOuvExclusive, sNumPassword) Then
					
					sNumPassword = ""
					sNomBase = ""
					
					Dim sFieldsListe As String
					Dim sWhereClause As String
					Dim sOrderByClause As String
					Dim sGroupByClause As String
					Dim sHavingClause As String
					
					sFieldsListe = ""
					sWhereClause = ""
					sOrderByClause = ""
					sGroupByClause = ""
					sHavingClause = ""
					
					Dim iTopSelect As Integer
					Dim FlgDistinct As Boolean
					
					iTopSelect = 0
					FlgDistinct = False
					
					rs2 = SqlSelect(dbs, sNomTable, sFieldsListe, sWhereClause, sOrderByClause, sGroupByClause, sHavingClause, iTopSelect, FlgDistinct)
					
					If rs2.RecordCount > 0 Then
						
						rs2.MoveLast()
						
						NumDossierModif = rs2.Fields.Item("num").Value
						
					End If
					
					rs2.Close()
					
					' Taking the larger keeps the new num above both last values. For example,
					' grid 12 and reference 15 give 16, and grid 20 and reference 15 give 21. An
					' empty reference table leaves NumDossierModif at 0 and gives grid + 1.
					If NumDossierModif > nuDossier Then
						LastNumDossier = NumDossierModif + 1
					Else
						LastNumDossier = nuDossier + 1
					End If
					
					If OuvertureTable(db_com, rs, sNomTable, 0, FlgCreation, sNumPassword) Then
						
						' Only num is filled on the new record; UpdateEnr then commits it.
						AddNewEnr(rs, 0)
						
						rs.Fields.Item("num").Value = LastNumDossier
						
						FlgCreation = False
						
						UpdateEnr(rs, FlgCreation)
						
						rs.Close()
						rs = Nothing
						
						MsgBox("Enregistrement ajouté !")
						
						AfficheTable(sNomTable, GridTable, FrTable)
						
					End If
					
					'UPGRADE_NOTE: Object dbs pourrait ne pas être détruit tant que l'objet ayant sa référence n'est pas détruit. Cliquez pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
					dbs.Close()
					
				End If
				'UPGRADE_NOTE: L'objet dbs a été supprimé. Cliquez pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6E35BFF6-CD74-4B09-9689-3E1A43DF8969"'
				dbs = Nothing
				
			End If
			
		End If
		
		Exit Sub
		
GestError: 
		MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "AjouteEnregistrementTable")
		
	End Sub
	''' <summary>
	''' Restores a table in db_com from the reference basecom.mdb, dropping forced values, after a
	''' Yes unless FlgNotAfficheMsg is True. sNomTable is ByRef, so a display code passed in is
	''' rewritten in the caller to the physical table name.
	''' </summary>
	Private Sub AnnuleForcageTable(ByRef sNomTable As String, Optional ByRef FlgNotAfficheMsg As Boolean = False)
		
		On Error GoTo GestError
		
		Dim FlgOK As Boolean
		
		If sNomTable <> "" Then
			
			' Display codes map to the physical table holding their lists. "14.1" goes to
			' ssv_taux_hors_parcours, and any 20.x or 21.x code goes to the remboursement base for
			' the current version. Other accepted names, such as ssv_emetteur_confiance, pass
			' unchanged. The two-character prefix test is reached only for codes that
			' IsTableTraitementPart accepts.
			If IsTableTraitementPart(sNomTable) Then
				
				If sNomTable = "14.1" Then
					sNomTable = "ssv_taux_hors_parcours"
				ElseIf VB.Left(sNomTable, 2) = "20" Or VB.Left(sNomTable, 2) = "21" Then 
					If FlgVersionPrescripteur Then
						sNomTable = "ssv_remboursement_base"
					Else
						sNomTable = "ssv_remboursement_base_aux"
					End If
				End If
				
			End If
			
			FlgOK = FlgNotAfficheMsg
			
			If Not FlgOK Then
				If MsgBox("Voulez-vous vraiment annuler tous les forçages effectués dans la table " & sNomTable, MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.Critical) = MsgBoxResult.Yes Then
					FlgOK = True
				End If
			End If
			
			If FlgOK Then
				
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
				
				Dim sNomBase As String
				
				' SqlDelete runs on the working table with no condition before CopieTable copies
				' the same table from the reference file into NomCompletBaseCom, so the copy lands
				' after the forced rows are removed.
				SqlDelete(db_com, sNomTable, "", 0)
				
				sNomBase = RepertoireEtalon & "basecom.mdb"
				
				CopieTable(sNomBase, sNomTable, NomCompletBaseCom, sNomTable, 0, 0, Integer.MaxValue, Nothing, Nothing)
				
				' Clearing the three selectors and hiding FrTable drops the grid view, which would
				' otherwise still show the contents from before the reset.
				cParcours.SelectedIndex = -1
				cRegimePart.SelectedIndex = -1
				cAccident.SelectedIndex = -1
				
				FrTable.Visible = False
				
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Arrow
				
			End If
			
		End If
		
		Exit Sub
		
GestError: 
		MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "AnnuleForcageTable")
		
	End Sub

	''' <summary>
	''' Fills the table selectors. Each item carries a fixed number that does not depend on the
	''' version flags, so code reading a choice must use that number rather than the list index.
	''' </summary>
	Private Sub init_combo_tables()
		
		On Error GoTo GestError
		
		
		cAccident.Items.Clear()
		cAccident.Items.Add(New VB6.ListBoxItem("Régimes autorisant l'envoi d'une FSE AT (Table 11.2)", 1))
		cAccident.Items.Add(New VB6.ListBoxItem("Régimes autorisant l'envoi d'une FSE AT aux premiers soins (Table 11.3)", 2))
		cAccident.Items.Add(New VB6.ListBoxItem("Caisses n'autorisant pas l'envoi d'une FSE en nature AVP (Table 11.4)", 3))
		
		cParcours.Items.Clear()
		cParcours.Items.Add(New VB6.ListBoxItem("Prestations relatives à la permanence des soins (Table 5)", 1))
		cParcours.Items.Add(New VB6.ListBoxItem("Prestations relatives au contexte d'Urgence (Table 5 bis)", 2))
		cParcours.Items.Add(New VB6.ListBoxItem("Détermination de diminution du taux hors parcours de soins (Table 14)", 3))
		cParcours.Items.Add(New VB6.ListBoxItem("Prestations non soumises à la MTM (Table 14.1)", 4))
		cParcours.Items.Add(New VB6.ListBoxItem("Cas d'exclusion du parcours en fonction de la spécialité (Table 15.1)", 5))
		cParcours.Items.Add(New VB6.ListBoxItem("Cas d'exclusion du parcours en fonction du bénéficiaire (Table 15.2)", 6))
		cParcours.Items.Add(New VB6.ListBoxItem("Cas d'exclusion du parcours en fonction des soins (Table 15.3)", 7))
		cParcours.Items.Add(New VB6.ListBoxItem("Spécialités de PS compatibles avec l'Accès Direct Spécifique (Table 16.1)", 8))
		cParcours.Items.Add(New VB6.ListBoxItem("Spécialités PS compatibles avec Hors Accès Direct Spécifique (Table 16.2)", 9))
		cParcours.Items.Add(New VB6.ListBoxItem("Compatibilité majorations suivant parcours et spécialité du PS (Table 17)", 10))
		cParcours.Items.Add(New VB6.ListBoxItem("Compatibilité majorations suivant bénéficiaire et convention (Table 17 bis)", 11))
		cParcours.Items.Add(New VB6.ListBoxItem("Durée de validité de contextes particuliers du parcours de soins  (Table 18)", 12))
		cParcours.Items.Add(New VB6.ListBoxItem("Acte de référence pour le calcul du plafond hors parcours  (Table 19)", 13))

		' For example, with only FlgVersionAuxiliaire set, cRegimePart lists 20.1, 20.5 and 21.8
		' carrying 1, 4 and 10 at indexes 0, 1 and 2.
		cRegimePart.Items.Clear()
		cRegimePart.Items.Add(New VB6.ListBoxItem("Table des codes spécialités pour code situation 0401 (Table 20.1)", 1))
		
		If FlgVersionPrescripteur Then
			cRegimePart.Items.Add(New VB6.ListBoxItem("Table des codes spécialités pour code situation 0402 (Table 20.2)", 2))
			cRegimePart.Items.Add(New VB6.ListBoxItem("Table des codes spécialités pour code situation 0900 (Table 20.3)", 3))
		End If
		
		If FlgVersionAuxiliaire Then
			cRegimePart.Items.Add(New VB6.ListBoxItem("Table des codes spécialités pour code situation 0900 (Table 20.5)", 4))
		End If
		
		If FlgVersionPrescripteur Then
			cRegimePart.Items.Add(New VB6.ListBoxItem("Table des codes prestations pour code situation 0400 (Table 21.1)", 5))
			cRegimePart.Items.Add(New VB6.ListBoxItem("Table des codes prestations pour code situation 0401 (Table 21.2)", 6))
			cRegimePart.Items.Add(New VB6.ListBoxItem("Table des codes prestations pour code situation 0402 (Table 21.3)", 7))
			cRegimePart.Items.Add(New VB6.ListBoxItem("Table des codes prestations pour code situation 0900 (Table 21.4)", 8))
			cRegimePart.Items.Add(New VB6.ListBoxItem("Table des codes prestations pour code situation 0900 (Table 21.7)", 9))
		End If

		If FlgVersionAuxiliaire Then
			cRegimePart.Items.Add(New VB6.ListBoxItem("Table des codes prestations pour situation 0400 & 0900 (Table 21.8)", 10))
		End If

		cAutres.Items.Add(New VB6.ListBoxItem("Table des taux de majoration de la CRPCEN (Table 9)", 1))


		Exit Sub
		
GestError: 
		MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "init_combo_tables")
		
	End Sub


	''' <summary>
	''' Returns True for every table and field: the ssv_taux_hors_parcours case has no body, and the
	''' error path also returns True.
	''' </summary>
	Private Function IsAfficheField(ByRef sTableName As String, ByRef sNomField As String) As Boolean
		
		On Error GoTo GestError
		
		IsAfficheField = True
		
		Select Case sTableName
			
			Case "ssv_taux_hors_parcours"
				
		End Select
		
		Exit Function
		
GestError: 
		MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "IsAfficheField")
		
		IsAfficheField = True
		
	End Function
	
	''' <summary>
	''' Shows a display-code table in GridTable and opens FrTable captioned with the code. Each 20.x
	''' and 21.x code maps to a code_situation value passed to a helper, which sets the result to
	''' True when its query returns rows. The other cases leave the result False.
	''' </summary>
	Private Function AffichePart(ByRef sTableName As String) As Boolean
		
		On Error GoTo GestError
		
		Dim sTable() As String
		
		AffichePart = False
		
		' Column 0 width is applied first for every case; the emetteur case later overrides it
		' with 0.
		GridTable.set_ColWidth(0, 1140)
		
		Select Case sTableName
			
			Case "14.1"
				
				Dim iRow, iNbLines As Integer
				
				GridTable.Clear()
				GridTable.Cols = 1
				
				Dim rs As DAO.Recordset
				Dim valeur As String
				
				' Only the first returned record is used; its acte field holds the whole list as
				' one string separated by "¤".
				rs = SqlSelect(db_com, "ssv_taux_hors_parcours", "where acte <> ''", "", "", "", "", 0, False)
				
				If rs.RecordCount > 0 Then
					
					valeur = rs.Fields.Item("acte").Value
					
					If valeur <> "" Then
						
						StrToTab(valeur, "¤", sTable)
						
						iNbLines = UBound(sTable)
						
						' Rows = UBound + 1 gives a header row plus one row for each element from
						' 1 to UBound, and element 0 is not shown. For example, UBound 3 yields 4
						' rows: the header plus sTable(1) to sTable(3).
						GridTable.Rows = iNbLines + 1
						
						Dim iRow1 As Integer
						
						iRow1 = 1
						
						GridTable.set_TextMatrix(0, 0, "acte")
						
						For iRow = 1 To UBound(sTable)
							GridTable.set_TextMatrix(iRow, 0, sTable(iRow))
							iRow1 = iRow1 + 1
						Next iRow
						
						' Tag is set only when the list has data. EffaceEnregistrementTable and
						' AjouteEnregistrementTable read it later to route to the dedicated
						' routines.
						GridTable.Tag = sTableName
						
					End If
					
				End If
				
				rs.Close()
				rs = Nothing
				
			Case "20.1"
				affiche_table_20(sTableName, 401, sTable, AffichePart)
			Case "20.2"
				affiche_table_20(sTableName, 402, sTable, AffichePart)
			Case "20.3", "20.5"
				affiche_table_20(sTableName, 900, sTable, AffichePart)

			Case "21.1"
				affiche_table_21(sTableName, 400, sTable, AffichePart)
			Case "21.2"
				affiche_table_21(sTableName, 401, sTable, AffichePart)
			Case "21.3"
				affiche_table_21(sTableName, 402, sTable, AffichePart)

			Case "21.4", "21.7"
				affiche_table_21(sTableName, 900, sTable, AffichePart)
			Case "21.8"
				affiche_table_21(sTableName, 900, sTable, AffichePart)
			Case "ssv_emetteur_confiance"
				
				Dim rs As DAO.Recordset
				Dim iRow As Integer
				
				' Entries are limited to the current Medecin.NumMedecin.
				rs = SqlSelect(db_com, "ssv_emetteur_confiance", "where num_medecin = " & Medecin.NumMedecin, "", "", "", "", 0, False)
				
				GridTable.Clear()
				GridTable.Cols = 2
				
				' Column 0 is hidden with width 0 but still holds num, and column 1 takes the
				' whole grid width. Width is in pixels, hence the conversion to the twips that
				' ColWidth expects.
				GridTable.set_ColWidth(0, 0)
				GridTable.set_ColWidth(1, CInt(ImprimanteUtil._PixelsToTwipsX((GridTable.Width))))
				
				GridTable.Rows = rs.RecordCount + 1
				
				iRow = 1
				
				GridTable.set_TextMatrix(0, 0, "num")
				GridTable.set_TextMatrix(0, 1, "Mail")
				
				If rs.RecordCount > 0 Then
					
					Do While Not rs.EOF
						
						GridTable.set_TextMatrix(iRow, 0, rs.Fields.Item("num").Value)
						
						GridTable.set_TextMatrix(iRow, 1, rs.Fields.Item("mail").Value)
						
						rs.MoveNext()
						
						iRow = iRow + 1
						
					Loop 
					
				End If
				
				rs.Close()
				rs = Nothing
				
				GridTable.Tag = sTableName
				
		End Select
		
		' Caption and visibility are set even when no case matched or no data was found, for
		' example for 21.5, which IsTableTraitementPart accepts but no case here handles.
		FrTable.Text = "Contenu de la table " & sTableName
		FrTable.Visible = True
		
		Exit Function
		
GestError: 
		MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "AffichePart")
		
	End Function

	''' <summary>
	''' Fills the grid with the prestations list of the remboursement record for one code_situation,
	''' taken from the base table that matches FlgVersionPrescripteur. Sets affichepart to True
	''' whenever a record matched, even if its list is empty.
	''' </summary>
	Sub affiche_table_21(ByVal stablename As String, ByVal iNumCodeSituation As Short, ByVal stable() As String, ByRef affichepart As Boolean)

		Dim rs As DAO.Recordset
		Dim NomTable As String
		Dim valeur As String
		Dim iNumRow As Integer
		Dim iRow As Integer

		rs = Nothing

		GridTable.Clear()
		GridTable.Cols = 1

		If FlgVersionPrescripteur Then
			NomTable = "ssv_remboursement_base"
		Else
			NomTable = "ssv_remboursement_base_aux"
		End If

		rs = SqlSelect(db_com, NomTable, "where code_situation = " & iNumCodeSituation & " and prestations <> ''", "", "", "", "", 0, False)

		If rs.RecordCount > 0 Then

			' 21.4, 21.7 and 21.8 all query code_situation 900. 21.4 reads the next-to-last
			' matching record, while 21.7 and 21.8 read the first.
			If stablename = "21.4" Then
				rs.MoveLast()
				rs.MovePrevious()
			End If

			valeur = rs.Fields.Item("prestations").Value
			If valeur <> "" Then

				StrToTab(valeur, "¤", stable)

				GridTable.Rows = UBound(stable) + 1

				iNumRow = 1

				GridTable.set_TextMatrix(0, 0, "Prestations")

				' The loop starts at 1 so grid row i shows element i under the header in row 0.
				For iRow = 1 To UBound(stable)
					GridTable.set_TextMatrix(iRow, 0, stable(iRow))
					iNumRow = iNumRow + 1
				Next iRow

				GridTable.Tag = stablename

			End If

		End If

		If rs.RecordCount > 0 Then
			affichepart = True
		End If

		rs.Close()
		rs = Nothing

	End Sub
	
	''' <summary>
	''' Works like affiche_table_21 but for the specialites field, and it always reads the last
	''' matching record. So 20.3 and 20.5, both code 900, differ only through the base table chosen
	''' by FlgVersionPrescripteur.
	''' </summary>
	Sub affiche_table_20(ByVal stablename As String, ByVal iNumCodeSituation As Short, ByVal stable() As String, ByRef affichepart As Boolean)
		
		Dim rs As DAO.Recordset
		Dim NomTable As String
		Dim valeur As String
		Dim iNumRow As Integer
		Dim iRow As Integer
		
		rs = Nothing
		
		GridTable.Clear()
		GridTable.Cols = 1
		
		If FlgVersionPrescripteur Then
			NomTable = "ssv_remboursement_base"
		Else
			NomTable = "ssv_remboursement_base_aux"
		End If
		
		rs = SqlSelect(db_com, NomTable, "where code_situation = " & iNumCodeSituation & " and specialites <> ''", "", "", "", "", 0, False)
		
		If rs.RecordCount > 0 Then
			
			' MoveLast picks the last matching record in the recordset's order.
			rs.MoveLast()
			
			valeur = rs.Fields.Item("specialites").Value
			
			If valeur <> "" Then
				
				StrToTab(valeur, "¤", stable)
				GridTable.Rows = UBound(stable) + 1
				
				iNumRow = 1
				
				GridTable.set_TextMatrix(0, 0, "Spécialités")
				
				For iRow = 1 To UBound(stable)
					GridTable.set_TextMatrix(iRow, 0, stable(iRow))
					iNumRow = iNumRow + 1
				Next iRow
				
				GridTable.Tag = stablename
				
			End If
			
		End If
		
		' affichepart depends on the match count alone, not on whether the specialites list was
		' non-empty.
		If rs.RecordCount > 0 Then
			affichepart = True
		End If
		
		rs.Close()
		rs = Nothing
		
	End Sub
	
	''' <summary>
	''' Tells whether a name is a display code or special table handled by dedicated routines,
	''' rather than by num-based record editing. On error it reports the error and returns False.
	''' </summary>
	Private Function IsTableTraitementPart(ByRef sNomTable As String) As Boolean
		
		On Error GoTo GestError
		
		IsTableTraitementPart = False
		
		Select Case sNomTable
			
			Case "14.1"
				IsTableTraitementPart = True
			Case "20.1", "20.2", "20.3", "20.5"
				IsTableTraitementPart = True
			' 21.5, 21.6, 21.9 and 21.10 are accepted here even though init_combo_tables offers no
			' item for them.
			Case "21.1", "21.2", "21.3", "21.4", "21.5", "21.6", "21.7", "21.8", "21.9", "21.10"
				IsTableTraitementPart = True
			Case "ssv_emetteur_confiance"
				IsTableTraitementPart = True
				
		End Select
		
		Exit Function
		
GestError: 
		MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "IsTableTraitementPart")
		
		IsTableTraitementPart = False
		
	End Function
End Class
