' Adds and removes entries in the configuration tables edited on this form. A table number selects
' the database table, the column and the situation code to work on. Most lists are held in one
' text field of codes, each ending in "¤", so adding appends "code¤" and deleting cuts out the
' first "code¤" found. Before a reimbursement row is rewritten, inc_num_forcage sets its forcage
' flag through a WHERE clause on the old list text, so it must run before the update that replaces
' that text. FlgVersionPrescripteur chooses between ssv_remboursement_base and
' ssv_remboursement_base_aux for the 20.x and 21.x tables.
Option Compare Text
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmdefssv
	Inherits System.Windows.Forms.Form

	'=========================================================================
	' Nom        : AjouteEnrPart
	' Objet      :Ajout d'un enreg sur la table part
	'=========================================================================
	Private Function AjouteEnrPart(ByRef sNomTable As String) As Boolean
		
		' Any error is shown with its number and text in a message box titled AjouteEnrPart, and
		' the function then returns whatever result had been set so far.
		On Error GoTo L0
		
		Dim rs As DAO.Recordset
		Dim id_org As String
		Dim id_org_new As String
		Dim mail_new As String
		Dim iForcage As Short
		
		' The result stays False unless a branch completes an update or insert; the add helpers
		' receive it by reference and set it themselves.
		AjouteEnrPart = False
		Select Case sNomTable
			Case "14.1"
				id_org_new = InputBox("Veuillez saisir le nouvel acte", sNomTable)
				If id_org_new <> "" Then
					' Only the first four characters are kept, upper-cased: input "abcde" becomes
					' "ABCD".
					id_org_new = VB.Left(UCase(id_org_new), 4)
					' Every row with a non-empty acte list is selected, but only the first row's
					' list is read.
					rs = basSQL.SqlSelect(BasCommun.db_com, "ssv_taux_hors_parcours", "where acte <> ''")
					If rs.RecordCount > 0 Then
						' The new code is appended with its terminator: "ABCD¤" plus "EFGH" gives
						' "ABCD¤EFGH¤". Nothing checks whether the code is already in the list.
						id_org = rs.Fields("acte").Value & id_org_new & "¤"
						Call basSQL.SqlInit()
						Call basSQL.SqlAjout("acte", id_org)
						' The same WHERE clause updates every non-empty row, so each of them
						' receives the list built from the first row.
						Call basSQL.SqlUpdate(BasCommun.db_com, "ssv_taux_hors_parcours", "where acte <> ''")
						AjouteEnrPart = True
					End If
					Call rs.Close()
				End If
			Case "20.1"
				' Each 20.x and 21.x table number maps to a code_situation value of 400, 401, 402
				' or 900. Tables 20.3 and 20.5 share 900, as do 21.4 and 21.7.
				iForcage = 401
				' Passing the function's own result by reference lets the helper set the return
				' value directly.
				Call add_enr_table_20((sNomTable), iForcage, AjouteEnrPart)
			Case "20.2"
				iForcage = 402
				Call add_enr_table_20((sNomTable), iForcage, AjouteEnrPart)
			Case "20.3", "20.5"
				iForcage = 900
				Call add_enr_table_20((sNomTable), iForcage, AjouteEnrPart)
			Case "21.1"
				iForcage = 400
				Call add_enr_table_21((sNomTable), iForcage, 0, AjouteEnrPart)
			Case "21.2"
				iForcage = 401
				Call add_enr_table_21((sNomTable), iForcage, 0, AjouteEnrPart)
			Case "21.3"
				iForcage = 402
				Call add_enr_table_21((sNomTable), iForcage, 0, AjouteEnrPart)
			Case "21.4", "21.7"
				iForcage = 900
				Call add_enr_table_21((sNomTable), iForcage, 0, AjouteEnrPart)
			Case "21.8"
				iForcage = 900
				' Table 21.8 also passes 400 as a second situation code, so its forcing and its
				' update cover rows coded 900 or 400.
				Call add_enr_table_21((sNomTable), iForcage, 400, AjouteEnrPart)
			Case "ssv_emetteur_confiance"
				mail_new = InputBox("Veuillez saisir le nouvel émetteur de confiance", sNomTable)
				If mail_new <> "" Then
                    Call basSQL.SqlInit()
                    Call basSQL.SqlAjout("mail", mail_new)
                    ' The new trusted sender is inserted as a row tied to the current doctor's
                    ' number, converted to Short.
                    Call basSQL.SqlAjout("num_medecin", CShort(Medecin.NumMedecin))
                    Call basSQL.SqlInsert(BasCommun.db_com, "ssv_emetteur_confiance")
                    AjouteEnrPart = True
                End If
		End Select
		
		Exit Function
		
L0: 
		MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "AjouteEnrPart")
		Exit Function
		
	End Function

    ''' <summary>
    ''' Prompts for a prestation code, appends it to the prestations list of a row with situation
    ''' iCodeSituation, and reports success through AjouteEnrPart. iCodeSituation2 is used only for
    ''' 21.8. An empty answer or no matching row leaves AjouteEnrPart unchanged.
    ''' </summary>
    Public Sub add_enr_table_21(ByVal snomtable As String, ByVal iCodeSituation As Short, ByVal iCodeSituation2 As Short, ByRef AjouteEnrPart As Boolean)
		Dim id_org As String
		Dim id_org_new As String
		Dim new_string As String
		Dim table As String
		Dim rs As DAO.Recordset = Nothing
		
		id_org_new = InputBox("Veuillez saisir la nouvelle prestation", snomtable)
		If id_org_new <> "" Then
			id_org_new = VB.Left(UCase(id_org_new), 4)
			
			' The prescriber flag picks the reimbursement base table by the same rule in all four
			' add and delete helpers.
			If FlgVersionPrescripteur Then
				table = "ssv_remboursement_base"
			Else
				table = "ssv_remboursement_base_aux"
			End If
			rs = basSQL.SqlSelect(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and prestations <> ''")
			If rs.RecordCount > 0 Then
				' For 21.4 the list comes from the second-to-last matching row; all other tables
				' read the first row.
				If snomtable = "21.4" Then
					rs.MoveLast()
					rs.MovePrevious()
				End If
				id_org = rs.Fields("prestations").Value
				new_string = id_org & id_org_new & "¤"
				If snomtable = "21.8" Then
					' Forcing is marked first because its WHERE clause matches the old list text,
					' which the update below replaces.
					Call inc_num_forcage(BasCommun.db_com, table, "where (code_situation = " & iCodeSituation & " or code_situation = " & iCodeSituation2 & ") and (prestations = '" & SqlStr(id_org) & "')")
				Else
					Call inc_num_forcage(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and prestations = '" & SqlStr(id_org) & "'")
				End If
				Call basSQL.SqlInit()
				Call basSQL.SqlAjout("prestations", new_string)
				If snomtable = "21.8" Then
					Call basSQL.SqlUpdate(BasCommun.db_com, table, "where (code_situation = " & iCodeSituation & " or code_situation = " & iCodeSituation2 & ") and (prestations = '" & SqlStr(id_org) & "')")
				Else
					Call basSQL.SqlUpdate(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and prestations = '" & SqlStr(id_org) & "'")
				End If
				
				AjouteEnrPart = True
				
			End If
			Call rs.Close()
			rs = Nothing
		End If

    End Sub
	
    ''' <summary>
    ''' Prompts for a specialty number and appends it, two digits wide, to the specialites list of
    ''' the last matching row. It then applies the same change to the dash-prefixed copy of that
    ''' list.
    ''' </summary>
    Public Sub add_enr_table_20(ByVal snomtable As String, ByVal iCodeSituation As Short, ByRef AjouteEnrPart As Boolean)
		Dim id_org As String
		Dim id_org_new As String
		Dim table As String
		Dim rs As DAO.Recordset = Nothing
		
		id_org_new = InputBox("Veuillez saisir la nouvelle spécialité", snomtable)
		If id_org_new <> "" Then
			' The input must be numeric and below 99. For example, "7" is stored as "07¤", while
			' "120" or "ab" is ignored without a message.
			If IsNumeric(id_org_new) Then
				If Val(id_org_new) < 99 Then
					
					If FlgVersionPrescripteur Then
						table = "ssv_remboursement_base"
					Else
						table = "ssv_remboursement_base_aux"
					End If
					rs = basSQL.SqlSelect(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and specialites <> ''")
					If rs.RecordCount > 0 Then
						rs.MoveLast()
						Dim old_string As String = rs.Fields("specialites").Value
						id_org = old_string & VB6.Format(id_org_new, "00") & "¤"
						' The update runs only if inc_num_forcage found rows holding the old list.
						' AjouteEnrPart is still set True below when it found none.
						If inc_num_forcage(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and specialites = '" & SqlStr(old_string) & "'") = True Then
							Call basSQL.SqlInit()
							Call basSQL.SqlAjout("specialites", id_org)
							Call basSQL.SqlUpdate(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and specialites = '" & SqlStr(old_string) & "'")
							Dim tab() As String
							' Both lists are rebuilt in a second form. Starting from "¤", each
							' element of tab from index 1 up to its upper bound is written as "-"
							' plus the element plus "¤". Elements "01" and "07" at indices 1 and 2
							' give "¤-01¤-07¤".
							Call StrToTab(old_string, "¤", tab)
							old_string = "¤"
							For i As Integer = 1 To UBound(tab)
								old_string = old_string & "-" & tab(i) & "¤"
							Next

							Call StrToTab(id_org, "¤", tab)
							id_org = "¤"
							For i As Integer = 1 To UBound(tab)
								id_org = id_org & "-" & tab(i) & "¤"
							Next
							Call rs.Close()
							' A row holding the dashed old list is looked up, and only if one
							' exists is it forced and given the dashed new list.
							rs = basSQL.SqlSelect(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and specialites = '" & SqlStr(old_string) & "'")
							If rs.RecordCount > 0 Then
								If inc_num_forcage(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and specialites = '" & SqlStr(old_string) & "'") = True Then
									Call basSQL.SqlInit()
									Call basSQL.SqlAjout("specialites", id_org)
									Call basSQL.SqlUpdate(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and specialites = '" & SqlStr(old_string) & "'")
								End If
							End If
						End If
						AjouteEnrPart = True

					End If
					Call rs.Close()
					rs = Nothing
				End If
			End If
		End If

    End Sub
	
    '=========================================================================
    ' Nom        : EffaceEnrPart
    ' Objet      : Effacement d'enregistrement
    '=========================================================================
    Private Function EffaceEnrPart(ByRef sNomTable As String, ByRef lNumRow As Integer, ByRef lNumcol As Integer) As Boolean

        On Error GoTo L0

        Dim rs As DAO.Recordset
        Dim id_org As String
        Dim id_org_new As String
        Dim pos As Short
        Dim iForcage As Short
        Dim table As String

        EffaceEnrPart = False
        Select Case sNomTable
            Case "14.1"
                ' Row 0 of the grid is never treated as an entry. The value to delete is the text
                ' of the selected cell.
                If lNumRow > 0 Then
                    id_org_new = GridTable.get_TextMatrix(lNumRow, lNumcol)
                    If id_org_new <> "" Then
                        rs = basSQL.SqlSelect(BasCommun.db_com, "ssv_taux_hors_parcours", "where acte <> ''")
                        If rs.RecordCount > 0 Then
                            id_org = rs.Fields("acte").Value
                            ' The search ignores case and includes the terminator, so "ABCD"
                            ' matches "abcd¤" in the list.
                            pos = InStr(1, id_org, id_org_new & "¤", CompareMethod.Text)
                            If pos > 0 Then
                                ' The code and its one-character terminator are cut out. For
                                ' "ABCD¤EFGH¤" and "EFGH", pos is 6, which gives "ABCD¤" plus Mid
                                ' from position 11, an empty string.
                                id_org = VB.Left(id_org, pos - 1) & Mid(id_org, pos + Len(id_org_new) + 1)

                                Call basSQL.SqlInit()
                                Call basSQL.SqlAjout("acte", id_org)
                                Call basSQL.SqlUpdate(BasCommun.db_com, "ssv_taux_hors_parcours", "where acte <> ''")
                                EffaceEnrPart = True
                            End If
                        End If
                        Call rs.Close()
                    End If
                End If
            Case "20.1"
                iForcage = 401
                Call del_table_20((sNomTable), lNumRow, lNumcol, iForcage, EffaceEnrPart)
            Case "20.2"
                iForcage = 402
                Call del_table_20((sNomTable), lNumRow, lNumcol, iForcage, EffaceEnrPart)
            Case "20.3", "20.5"
                iForcage = 900
                Call del_table_20((sNomTable), lNumRow, lNumcol, iForcage, EffaceEnrPart)
            Case "21.1"
                iForcage = 400
                Call del_table_21((sNomTable), lNumRow, lNumcol, iForcage, 0, EffaceEnrPart)
            Case "21.2"
                iForcage = 401
                Call del_table_21((sNomTable), lNumRow, lNumcol, iForcage, 0, EffaceEnrPart)
            Case "21.3"
                iForcage = 402
                Call del_table_21((sNomTable), lNumRow, lNumcol, iForcage, 0, EffaceEnrPart)
            Case "21.4", "21.7"
                iForcage = 900
                Call del_table_21((sNomTable), lNumRow, lNumcol, iForcage, 0, EffaceEnrPart)
            Case "21.8"
                iForcage = 900
                Call del_table_21((sNomTable), lNumRow, lNumcol, iForcage, 400, EffaceEnrPart)
            Case "ssv_emetteur_confiance"
                If lNumRow > 0 Then
                    ' Entries are deleted by the num read from column 0 of the selected row,
                    ' whatever column was clicked. Val gives 0 for non-numeric text.
                    Call basSQL.SqlDelete(BasCommun.db_com, "ssv_emetteur_confiance", "where num = " & Val(GridTable.get_TextMatrix(lNumRow, 0)))
                    EffaceEnrPart = True
                End If
        End Select

        Exit Function

L0:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "EffaceEnrPart")
        Exit Function

    End Function

    ''' <summary>
    ''' Removes the selected cell's prestation code from the same row that add_enr_table_21 extends:
    ''' the first row, or the second-to-last row for 21.4. The matching rows are forced before they
    ''' are rewritten. Nothing changes when the code is not in the list.
    ''' </summary>
    Public Sub del_table_21(ByVal snomtable As String, ByVal lNumRow As Integer, ByVal lNumcol As Integer, ByVal iCodeSituation As Short, ByVal iCodeSituation2 As Short, ByRef effaceEnrPart As Boolean)
        Dim id_org As String
        Dim id_org_new As String
        Dim new_string As String
        Dim pos As Integer
        Dim table As String
        Dim rs As DAO.Recordset


        If lNumRow > 0 Then
            id_org_new = GridTable.get_TextMatrix(lNumRow, lNumcol)
            If id_org_new <> "" Then
                If FlgVersionPrescripteur Then
                    table = "ssv_remboursement_base"
                Else
                    table = "ssv_remboursement_base_aux"
                End If
                rs = basSQL.SqlSelect(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and prestations <> ''")
                If rs.RecordCount > 0 Then
                    If snomtable = "21.4" Then
                        rs.MoveLast()
                        rs.MovePrevious()
                    End If
                    id_org = rs.Fields("prestations").Value
                    pos = InStr(1, id_org, id_org_new & "¤", CompareMethod.Text)
                    If pos > 0 Then
                        ' As in the 14.1 branch, the code and its terminator are removed by
                        ' cutting the string around pos.
                        new_string = VB.Left(id_org, pos - 1) & Mid(id_org, pos + Len(id_org_new) + 1)
                        If snomtable = "21.8" Then
                            ' Forcing must come before the update, since both select rows by the
                            ' old prestations text.
                            Call inc_num_forcage(BasCommun.db_com, table, "where (code_situation = " & iCodeSituation & " or code_situation = " & iCodeSituation2 & ") and (prestations = '" & SqlStr(id_org) & "')")
                        Else
                            Call inc_num_forcage(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and prestations = '" & SqlStr(id_org) & "'")
                        End If
                        Call basSQL.SqlInit()
                        Call basSQL.SqlAjout("prestations", new_string)
                        If snomtable = "21.8" Then
                            Call basSQL.SqlUpdate(BasCommun.db_com, table, "where (code_situation = " & iCodeSituation & " or code_situation = " & iCodeSituation2 & ") and (prestations = '" & SqlStr(id_org) & "')")
                        Else
                            Call basSQL.SqlUpdate(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and prestations = '" & SqlStr(id_org) & "'")
                        End If
                        effaceEnrPart = True
                    End If
                End If
                Call rs.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Removes a specialty from the last matching row's specialites list, then from the
    ''' dash-prefixed copy, in the same way add_enr_table_20 adds one. No row lookup comes before
    ''' the second forcing; its True result alone gates the second update.
    ''' </summary>
    Public Sub del_table_20(ByVal snomtable As String, ByVal lNumRow As Integer, ByVal lNumcol As Integer, ByVal iCodeSituation As Short, ByRef effaceEnrPart As Boolean)
        Dim rs As DAO.Recordset
        Dim old_string As String
        Dim id_org_new As String
        Dim table As String
        Dim new_string As String
        Dim pos As Integer

        If lNumRow > 0 Then
            id_org_new = GridTable.get_TextMatrix(lNumRow, lNumcol)
            If id_org_new <> "" Then
                If FlgVersionPrescripteur Then
                    table = "ssv_remboursement_base"
                Else
                    table = "ssv_remboursement_base_aux"
                End If
                rs = basSQL.SqlSelect(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and specialites <> ''")
                If rs.RecordCount > 0 Then
                    rs.MoveLast()
                    old_string = rs.Fields("specialites").Value
                    ' The cell text is searched as given, so it must match the stored two-digit
                    ' form, such as "07".
                    pos = InStr(1, old_string, id_org_new & "¤", CompareMethod.Text)
                    If pos > 0 Then
                        new_string = VB.Left(old_string, pos - 1) & Mid(old_string, pos + Len(id_org_new) + 1)

                        If inc_num_forcage(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and specialites = '" & SqlStr(old_string) & "'") = True Then
                            Call basSQL.SqlInit()
                            Call basSQL.SqlAjout("specialites", new_string)
                            Call basSQL.SqlUpdate(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and specialites = '" & SqlStr(old_string) & "'")
                            Dim tab() As String
                            Call StrToTab(old_string, "¤", tab)
                            old_string = "¤"
                            For i As Integer = 1 To UBound(tab)
                                old_string = old_string & "-" & tab(i) & "¤"
                            Next

                            Call StrToTab(new_string, "¤", tab)
                            new_string = "¤"
                            For i As Integer = 1 To UBound(tab)
                                new_string = new_string & "-" & tab(i) & "¤"
                            Next
                            If inc_num_forcage(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and specialites = '" & SqlStr(old_string) & "'") = True Then
                                Call basSQL.SqlInit()
                                Call basSQL.SqlAjout("specialites", new_string)
                                Call basSQL.SqlUpdate(BasCommun.db_com, table, "where code_situation = " & iCodeSituation & " and specialites = '" & SqlStr(old_string) & "'")
                            End If
                            ' Success is reported once the first list is rewritten, whether or not
                            ' a dashed row existed.
                            effaceEnrPart = True
                        End If
                    End If
                End If
                Call rs.Close()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Sets forcage to True on each row of sNomTable that matches sClauseWhere, updating rows one
    ''' at a time by their num. Returns True when at least one row matched, and False when none
    ''' matched or an error occurred.
    ''' </summary>
    Private Function inc_num_forcage(ByRef db_com As DAO.Database, ByRef sNomTable As String, ByRef sClauseWhere As String) As Boolean

        On Error GoTo L0

        Dim rs As DAO.Recordset

        ' Insère le forçage
        inc_num_forcage = False
        rs = basSQL.SqlSelect(db_com, sNomTable, sClauseWhere)
        If rs.RecordCount > 0 Then
            inc_num_forcage = True
            While Not rs.EOF
                ' Only table names beginning with ssv_remboursement_base, which covers both the
                ' base and _aux tables, get rows flagged. For other names the matching rows are
                ' only counted, and the result is still True.
                If VB.Left(sNomTable, 22) = "ssv_remboursement_base" Then
                    ' Rows that are already forced are skipped, so repeated calls do not rewrite
                    ' them.
                    If rs.Fields("forcage").Value = False Then
                        Call basSQL.SqlInit()
                        Call basSQL.SqlAjout("forcage", True)
                        Call basSQL.SqlUpdate(db_com, sNomTable, "where num = " & rs.Fields("num").Value)
                    End If
                Else

                End If
                rs.MoveNext()
            End While
        End If
        Call rs.Close()
        rs = Nothing


        Exit Function

L0:
        ' Errors here are also captioned EffaceEnrPart, so a message with that title may come from
        ' this function.
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "EffaceEnrPart")
        Exit Function

    End Function

    Private Sub AfficheLegende(ByRef sTableName As String, ByRef sFieldName As String)

        On Error GoTo L0

        ' sLegende starts empty, so the label shows the default text below whatever table and
        ' field are passed.
        Dim sLegende As String = ""

        'Par défaut
        If sLegende = "" Then
            sLegende = "Pas d'informations disponibles pour ce champ"
        End If
        tLegende.Text = sLegende
        ' Refresh repaints the label at once.
        Call tLegende.Refresh()

        Exit Sub

L0:
        MsgBox(Err.Number & " : " & Err.Description, MsgBoxStyle.Exclamation, "AfficheLegende")
        Exit Sub

    End Sub
	
	
	Private Sub AnnuleTousForcage()
		
		' Nothing is reset unless the user answers Yes. Every call below passes True to
		' AnnuleForcageTable.
		If MsgBox("Voulez-vous vraiment annuler tous les forçages sur toutes les tables ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then
			Call AnnuleForcageTable("ssv_regime_AT", True)
			Call AnnuleForcageTable("ssv_regime_AT_premiers_soins", True)
			Call AnnuleForcageTable("ssv_caisse_AVP", True)
			Call AnnuleForcageTable("ssv_prestation_permanence", True)
			Call AnnuleForcageTable("ssv_prestation_urgence", True)
			Call AnnuleForcageTable("ssv_taux_hors_parcours", True)
			Call AnnuleForcageTable("ssv_specialite_exclu_parcours", True)
			Call AnnuleForcageTable("ssv_patient_exclu_parcours", True)
            Call AnnuleForcageTable("ssv_soins_exclu_parcours", True)
            Call AnnuleForcageTable("ssv_specialite_acces_direct", True)
			Call AnnuleForcageTable("ssv_specialite_hors_acces_direct", True)
			Call AnnuleForcageTable("ssv_majoration_contexte_parcours", True)
			Call AnnuleForcageTable("ssv_majoration_patient", True)
			Call AnnuleForcageTable("ssv_duree_options_parcours", True)
			Call AnnuleForcageTable("ssv_acte_ref_hors_parcours", True)
			' Table 20.1 is passed by its number: AnnuleForcageTable turns it into the
			' reimbursement base table of the current version.
			Call AnnuleForcageTable("20.1", True)
            Call AnnuleForcageTable("ssv_taux_majoration_CRPCEN", True)
            ' The screen is refreshed once, after every table has been reset.
            Call maj_ecran()
        End If
		
	End Sub
End Class
