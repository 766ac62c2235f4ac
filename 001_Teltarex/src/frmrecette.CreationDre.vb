' Part of the receipts form that turns a selected unpaid item back into the consultation it came
' from and asks the user to confirm cancelling that consultation's DRE. Renvoi_Num_Consult finds
' the consultation number from the unpaid record, and Create_DRE_Annule uses it to ask for
' confirmation and run the cancellation. factivate resets and reloads the form each time it is
' shown, driven by the shared tampon array and n_data. The remaining handlers forward events from
' the numbered controls to shared routines, and a nested field holder is declared at the end.
Option Compare Text

Imports Microsoft.VisualBasic.Compatibility
Imports ZenveLio.interface_entree_Transmission

Partial Friend Class frmrecette
	Inherits System.Windows.Forms.Form
	
	' lance le process de creation de dre a annuler a partir d'un impaye ( partie du programme ajoutee par rapport au code de frmImpaye)
Private Function Renvoi_Num_Consult() As Integer
 ' cette fonction recapte le numéro de consult a annuler
' la consult a annuler par rapport au paiement impaye
' l'impaye est choisi avec le combo de gauche
	
	Dim num_consult As Integer
	
	Dim rsImp As DAO.Recordset
    Dim rs As DAO.Recordset
	' traitement vers fse annulatrice
	Dim i As Short
	
	' Zero is the "nothing found" result; Create_DRE_Annule ignores any number that is not
	' positive, so returning 0 cancels nothing.
	num_consult = 0
	
	' Only a single selected payment line is handled; with none or several selected, the function
	' returns 0 at once.
	If lpaiement.SelectedItems.Count <> 1 Then
		Exit Function
	End If
	
	For i = 0 To lpaiement.Items.Count - 1
		
		' The unpaid record is looked up by the item data of the entry selected in cnom, so a
		' person must also be selected there.
		If lpaiement.GetSelected(lpaiement.SelectedIndex) = True And cnom.SelectedIndex > - 1 Then
			
			' renvoyé le num_origine
			
			rsImp = SqlSelect(db_pat, "impaye_data", "where num_recette = " & VB6.GetItemData(cnom, cnom.SelectedIndex), "", "", "", "", 0, False)
			
			If rsImp.RecordCount > 0 Then
				
				' Only origin type 1 leads to consult_data; other origin types give no
				' consultation number.
				If rsImp.Fields("type_origine").Value = 1 Then
					
					' rechercher le numero de la consult à annuler
					
					rs = SqlSelect(db_consult, "consult_data", "where num = " & rsImp.Fields("num_origine").Value, "", "", "", "", 0, False)
					
					If rs.RecordCount > 0 Then
						num_consult = rs.Fields("num").Value
					End If
					
					rs.Close()
					
					rsImp.Close()
					' Both recordsets are closed before leaving the loop, so the close after the
					' inner If is skipped for this path.
					Exit For
				End If
			End If
			rsImp.Close()
		End If
		
	Next 
    Return num_consult

End Function

Private Function Creation_Fse_Dre(ByRef listImpaye As System.Windows.Forms.ListBox) As Short
	
	Const sRoutine As String = "Creation_Fse_Dre"
	
	Dim rsImpaye As DAO.Recordset
	Dim rsConsult As DAO.Recordset
	Dim i As Short ' , on traite les lignes selectionnees de l'impaye
	Dim sMsg As String
	
	Dim j As Short
	Dim lRowSelectedJ() As Integer
	
	
	On Error GoTo ErrorHandler
	
	sMsg = ""
	
	' j is then reset to 0 and the array is erased, so neither value affects the loop below.
	j = listImpaye.SelectedItems.Count - 1
	
	
	Erase lRowSelectedJ
	
	j = 0
	
	' A single clone of the consult table stays open for the whole loop and is passed to each
	' set_consult call; it is closed at the exit label.
	Call OuvertureTableClone(rsConsult, consult)
	
	' on parcourt les lignes de l'impaye de la derniere a la premiere
    For i = listImpaye.Items.Count - 1 To 0 Step -1

        ' Entries whose item data is 0 are skipped; the sign of the item data is dropped (Abs) to
        ' get the impaye_data number.
        If VB6.GetItemData(listImpaye, i) <> 0 And listImpaye.GetSelected(i) = True Then
            rsImpaye = SqlSelect(db_pat, "impaye_data", "where num = " & System.Math.Abs(VB6.GetItemData(listImpaye, i)), "", "", "", "", 0, False)


            If rsImpaye.RecordCount > 0 Then


                ' As in Renvoi_Num_Consult, only origin type 1 rows are written to the
                ' consultation table.
                If rsImpaye.Fields("type_origine").Value = 1 Then


                    Call bascommun.set_consult(rsImpaye, rsConsult)

                End If
            End If
            rsImpaye.Close()
        End If

    Next
	
Exit_Creation_Fse_Dre: 
	
	
	
	rsConsult.Close()
	
	' The function returns -1 only when sMsg is non-empty; otherwise it keeps its default of 0.
	If sMsg <> "" Then
		Call MsgDefaut(sMsg, "", "Erreur à la création de la FSE", True, True, True, True)
		Creation_Fse_Dre = -1
	End If
	
	
	Exit Function
	
ErrorHandler: 
	
	
	' Any runtime error shows the error number and text, then FinPgm is called, so no recovery is
	' attempted.
	Call MsgDefaut("Erreur: " & Err.Number & "  " & Err.Description, "", "Erreur " & sRoutine, True, True, True, True)
	
	' quoiqu'il arrive le process s'arrete la
	Call FinPgm()
	
	
End Function

Private Function DateRenvoi(ByRef sDateIn As String) As String
' renvoi la date -3 ans
	
	Dim StrDateJours As String
	Dim StrAnnee As String
	
	' Expects a date with the year at characters 7 to 10, for example "15/03/2024" gives "15/03/"
	' plus "2021", which is "15/03/2021".
	StrDateJours = Mid(sDateIn, 1, 6)
	StrAnnee = Mid(sDateIn, 7, 4)
	' Val of a non-numeric year gives 0, so the result year would then be "-3".
	StrAnnee = CStr(Val(StrAnnee) - 3)
	
	DateRenvoi = StrDateJours & StrAnnee
	
End Function

Private Function CompareDatePlus3Ans(ByRef Sdate As String, ByRef sdateRef As String) As Boolean
	Dim StrAnnee As Integer
	Dim rAnneeRef As Integer
	'
	'   compare l'annee de la date avec l'annee de reference -3 ans
	StrAnnee = Val(Mid(Sdate, 7, 4))
	' Example: Sdate "01/01/2022" against reference "15/03/2024" compares 2022 with 2021 and
	' returns True; a 2021 date returns False because the test is strictly greater.
	rAnneeRef = CInt(Val(Mid(sdateRef, 7, 4)) - 3)
	CompareDatePlus3Ans = StrAnnee > rAnneeRef
	
End Function
Public Sub frmrecette_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
	Call FinFormUnload(CType(Me, System.Windows.Forms.Form))
	
End Sub




Private Sub _paye_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _paye_0.Click
	Call paye_ClickEvent((sender), e)
End Sub
Private Sub _paye_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _paye_1.Click
	Call paye_ClickEvent((sender), e)
End Sub

Private Sub _paye_2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _paye_2.Click
	Call paye_ClickEvent((sender), e)
End Sub
Private Sub _paye_3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _paye_3.Click
	Call paye_ClickEvent((sender), e)
End Sub
Private Sub _paye_4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _paye_4.Click
	Call paye_ClickEvent((sender), e)
End Sub

Private Sub _paye_5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _paye_5.Click
	Call paye_ClickEvent((sender), e)
End Sub
Private Sub _paye_6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _paye_6.Click
	Call paye_ClickEvent((sender), e)
End Sub


Private Sub _paye_0_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _paye_0.MouseDown
	Call paye_MouseDownEvent((sender), e)
End Sub

Private Sub _paye_0_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _paye_0.MouseUp
	Call paye_MouseUpEvent((sender), e)
End Sub
Private Sub _mode_1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _mode_1.Enter
	Call mode_Enter((sender), e)
	
End Sub
Private Sub _mode_1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _mode_1.MouseUp
	Call mode_MouseUpEvent((sender), e)
End Sub
Public Sub Create_DRE_Annule(ByRef lNumconsult As Integer)
	
    Dim rs As DAO.Recordset
	Dim rsImpaye As DAO.Recordset
	
	' This clone of the unpaid table is opened and closed without being read in this method.
	Call OuvertureTableClone(rsImpaye, impaye)
	If lNumconsult > 0 Then
		
		
		' message de confirmation d'annulation de la dre associee
		
		rs = SqlSelect(db_consult, "consult_data", "where num = " & lNumconsult, "", "", "", "", 0, False)
		If rs.RecordCount > 0 Then
			' The DRE number is read from the consultation; the cancellation runs only when the
			' user answers Yes.
			If MsgBox("Confirmez-vous l'annulation de la DRE n° " & rs.Fields("num_dre").Value & " ? Attention, cette opération est irréversible !", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
				' effectuer l'annulation de la dre
				genererDREannulation(CInt(rs.Fields("num_dre").Value))
			End If
		End If
		rs.Close()
		
	End If
	
	rsImpaye.Close()
End Sub
Private Sub _bcreateDRE_0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _bcreateDRE_0.Click
	' cree l'annulation de la DRE pour le paiement a annuler
	' ici on choisit l'impaye de gauche. Seul ce cas est traité
	
	Dim num_consult As Integer
	' Returns 0 when no matching consultation exists, in which case Create_DRE_Annule does
	' nothing.
	num_consult = Renvoi_Num_Consult()

    ' lance evenement annulation de la dre
	Call Create_DRE_Annule(num_consult)
	
End Sub
Private Sub _bcreateDRE_1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _bcreateDRE_1.Click
	
	
End Sub



Public Sub factivate()
	Dim i As Short
	Dim num_select As Integer
	Dim iSel As Integer

    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized


    ' All payment mode options and two payment type options are cleared, along with the entry
    ' fields, before the activation routine runs.
    _mode_1.Checked = False
	_mode_3.Checked = False
	_mode_4.Checked = False
	_mode_5.Checked = False
	_mode_2.Checked = False
	_mode_6.Checked = False
    
	_paye_5.Checked = False
	
	_paye_2.Checked = False
	
	montant.Text = ""
	caisse_amo.Text = ""
	num_cheque.Text = ""
	banque.Text = ""
	date_depot.Text = ""
	payeur.Text = ""
    Call DebutFormActivate((Me))
	
	' The current n_data is kept in num_select, and n_data is set to -2 while the combo is
	' rebuilt, then to -1 afterwards.
	num_select = n_data
	n_data = - 2
	' A session change with no pending request forces the "init" path, which highlights record 1.
	If mem_session <> session Then
		mem_session = session
		If tampon(0) = "" Then tampon(0) = "init"
	End If
	
	' on affiche la liste des fiches avec focus
	'==========================================
	
	init_combo()
	
	n_data = - 1
	
	' tampon(0) picks the form mode; for "modif" and "edit", tampon(1) gives the record to
	' highlight.
	Select Case tampon(0)
		Case ""
			' appel normal sans parametre
			ModeForm = IdModeFormInit
		Case "init"
			' appel de la creation d'une fiche
			' on recupere le numero de la fiche
			' a mettre en evidence en premier
			num_select = 1
			ModeForm = IdModeFormInit
		Case "modif"
			num_select = tampon(1)
			ModeForm = IdModeFormModif
		Case "edit"
			' appel de la lecture des data
			num_select = tampon(1)
			ModeForm = IdModeFormEdit
		Case Else
			' neutralise l'init du mode
			ModeForm = IdModeFormInit
	End Select
	
    NumFrmRetour = FrmMdi.maj_frm(Me, -1, CStr(My.Forms.FrmMdi.menu_administratif_recette.Enabled), True)
	
	maj_variables()
	
	
	' on met en avant-plan
	' le premier element
	
	
	n_data = - 1
	' If SelItemNew finds no entry (returns -1), n_data becomes 0 rather than a record number.
	iSel = SelItemNew(num_select, cnom, 0)
	If iSel > - 1 Then
		n_data = VB6.GetItemData(cnom, iSel)
	Else
		n_data = 0
	End If
	
	paiement_jour.CheckState = System.Windows.Forms.CheckState.Unchecked
	paiement_tous.CheckState = System.Windows.Forms.CheckState.Unchecked
	
	' With a positive tampon(2) in the auxiliary setup, the first cnom entry is selected and the
	' limpaye line whose absolute item data equals tampon(2) is selected; the search starts at
	' index 1, and tampon(2) is then cleared so the selection is not repeated on the next
	' activation.
	If Val(tampon(2)) > 0 And FlgVersionAuxiliaire Then
		cnom.SelectedIndex = 0
        For i = 1 To limpaye.Items.Count - 1
            If Math.Abs(Val(CStr(VB6.GetItemData(limpaye, i)))) = Val(tampon(2)) Then
                limpaye.SetSelected(i, True)
                Exit For
            End If
        Next 
		tampon(2) = ""
	End If
	
	
	Call FinFormActivate(Me, False)
	
	lmessage.Visible = False
	
	Call setMode(0)
    cnom.Focus()


End Sub

Private Sub frmrecette_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
    ' The form is reinitialised through factivate every time it is shown.
    factivate()
End Sub
Public Sub Protection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles protection.Click
	
	Call maj_bouton()
	
End Sub

Private Sub _mode_2_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _mode_2.MouseUp
	Call mode_MouseUpEvent((sender), e)
End Sub

Private Sub _mode_3_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _mode_3.MouseUp
	Call mode_MouseUpEvent((sender), e)
End Sub

Private Sub _mode_4_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _mode_4.MouseUp
	Call mode_MouseUpEvent((sender), e)
End Sub

Private Sub _mode_5_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _mode_5.MouseUp
	Call mode_MouseUpEvent((sender), e)
End Sub

Private Sub _mode_6_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles _mode_6.MouseUp
	Call mode_MouseUpEvent((sender), e)
End Sub

''' <summary>
''' Nested field holder with one public field per AG_ value; all fields are strings defaulting to
''' empty except AG_INDP, which is a Short, and the values marked DECIMAL are kept as text.
''' </summary>
Public Class parametresSauvegardeReglementAg2035
	Public AG_CTP As String = ""
	
	Public AG_TYP As String = ""
	Public AG_GRP As String = ""
	Public AG_PNT As String = ""
	Public AG_FLA As String = ""
	Public AG_RUB As String = ""
	Public AG_PCT As String = "" '  DECIMAL(7,4)
	Public AG_TIE As String = ""
	Public AG_CPT As String = ""
	Public AG_COE As String = "" '  DECIMAL(7,3)
	
	Public AG_DAT As String = ""
	Public AG_REF As String = ""
	Public AG_ACT As String = ""
	Public AG_BQE As String = ""
	Public AG_MTE As String = "" '  DECIMAL(15,3)
	Public AG_MTEA As String = "" '  DECIMAL(15,3)
	Public AG_AUT As String = "" '  DECIMAL(15,3)
    Public AG_LIB As String = ""
    Public AG_INDP As Short 'integer
	Public AG_FREU As String = ""
	Public AG_ENC As String = ""
	
End Class
End Class
