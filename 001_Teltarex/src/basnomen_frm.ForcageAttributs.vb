' Option Compare Text makes every string comparison below case-insensitive, including the
' detail/service value checks. Save_Attribut reconciles an edited detail value with the current
' service value by override type, asking confirm_forcage before applying a global
' (per-consultation) or specific (permanent) override. maj_montants_ecran grows the CCAM grid,
' styles a total row through formate_total_row and writes four amounts into it. The other routines
' switch between two nomenclature combos, clear exoneration codes on CCAM services, and check that
' a nomenclature name is unused.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Module basnomen_frm
	
	Public Sub Save_Attribut(ByVal sLibValue As String, ByVal Typeforcage As Short, ByRef sDetailValue As String, ByRef sPrestaValue As String, ByRef sForcageValue As String, ByVal sSansForcageValue As String, Optional ByVal sMotCle As String = "", Optional ByVal iNumPresta As Short = 0, Optional ByRef sForcageValueRef As Boolean = False, Optional ByVal sCodeActe As String = "", Optional ByVal sCodeActivite As String = "", Optional ByVal sCodePhase As String = "", Optional ByVal TypeNum As Boolean = False, Optional ByRef sCaisse As String = "", Optional ByRef sAssociation As String = "", Optional ByRef sCoeff As String = "", Optional ByRef sModif As String = "", Optional ByRef sLibModif As String = "")
		
		' Numeric values are normalised through Val so "007" and "7" compare equal; text that is
		' not numeric becomes "0".
		If TypeNum = True Then
			sDetailValue = CStr(Val(sDetailValue))
			sPrestaValue = CStr(Val(sPrestaValue))
		End If
		
		' With no keyword, a differing specific override is downgraded to type 0 and copied
		' straight through without confirmation, so Case 1 only acts on a difference when sMotCle
		' is set.
		If sMotCle = "" And Typeforcage = 1 Then
			If sDetailValue <> sPrestaValue Then
				Typeforcage = 0
			End If
		End If
		
		Select Case Typeforcage
			
			Case 2 'forcage global
				If sDetailValue <> sPrestaValue Then
					' Clearing a global override restores the value computed without any override.
					If sDetailValue = "" Then 'suppression du forcage global -> reaffichage du sans forcage
						sForcageValue = ""
						sPrestaValue = sSansForcageValue
					Else
						' If the user declines, nothing changes: the service value, the override
						' value and the flag all keep their previous values.
						If confirm_forcage(Typeforcage, sLibValue) = True Then 'forcage
							sPrestaValue = sDetailValue
							sForcageValue = sDetailValue
							basnomen.flg_forcage = True
						End If
					End If
				End If
				
			Case 1 'forcage specifique
				If sDetailValue <> sPrestaValue Then
					If TypeNum = True Then
						' For numeric fields, zero counts as empty, so entering 0 removes the
						' specific override.
						If Val(sDetailValue) = 0 Then sDetailValue = ""
					End If
					If sDetailValue = "" Then 'suppression du forcage specifique
						sForcageValueRef = False
						sPrestaValue = ""
						Dim remonte As Boolean
						remonte = True
						If sMotCle = "del_regroupe" Then
							remonte = False
						End If
					Else
						If confirm_forcage(Typeforcage, sLibValue) = True Then
							sForcageValueRef = True
							sPrestaValue = sDetailValue
							' With add_regroupe, the override flag is set but the displayed
							' service value is left blank.
							If sMotCle = "add_regroupe" Then sPrestaValue = ""
							flg_modif = True
						End If
					End If
				End If
				
			Case Else 'pas de forcage, pour l'historique ou la consultation
				sPrestaValue = sDetailValue
		End Select
		
	End Sub
	Private Sub maj_montants_ecran(ByRef f1 As Object)
		
		' The total row goes right after the count held in nb_presta(4); Rows is set one higher so
		' that index iTotalRow exists.
		iTotalRow = ssv_ecrans.nb_presta(4) + 1
		If iTotalRow > 0 Then
			f1.GridCCAM.Rows = iTotalRow + 1
			Call formate_total_row(f1, iTotalRow)
			
			Dim dmontantTotal As Double
			dmontantTotal = ZenveLio.Interface_entree_librairie.getBaseRembTotale
			
			'montant cadré à droite sur 6 cht sans décimale
			
			Call f1.GridCCAM.set_TextMatrix(iTotalRow, CShort(1), BasChaine.PrixCadreDroite(ZenveLio.Strfse.facfse.ident.mttotal * 100, CShort(6), CShort(0)))
			
			
			Call f1.GridCCAM.set_TextMatrix(iTotalRow, CShort(3), BasChaine.PrixCadreDroite(dmontantTotal * 100, CShort(6), CShort(0)))
			
			Call f1.GridCCAM.set_TextMatrix(iTotalRow, CShort(4), BasChaine.PrixCadreDroite(ZenveLio.Strfse.totalcompfac * 100, CShort(6), CShort(0)))
			
			Call f1.GridCCAM.set_TextMatrix(iTotalRow, CShort(5), BasChaine.PrixCadreDroite(ZenveLio.Strfse.facfse.ident.montanttotalregle * 100, CShort(6), CShort(0)))
		End If
		
	End Sub
	''' <summary>
	''' Setting row and col selects each cell before CellFontBold and CellFontSize apply, so columns
	''' 0 to 28 are bolded and shrunk by two points.
	''' </summary>
	Private Sub formate_total_row(ByRef f1 As Object, ByRef iNumRow As Short)
		f1.GridCCAM.row = iNumRow
		Call f1.GridCCAM.set_TextMatrix(iNumRow, CShort(0), "Total : ")
		Dim i As Short
		
		For i = 0 To 28
			f1.GridCCAM.col = i
			f1.GridCCAM.CellFontBold = True
			f1.GridCCAM.CellFontSize = f1.GridCCAM.FontSize - 2
		Next 
	End Sub
	
    Public Function confirm_forcage(ByVal iTypeforcage As Short, ByVal stype As String) As Boolean

        Dim bRet As Boolean
        bRet = False
        ' Type 2 asks about this consultation only; type 1 warns that the override is permanent.
        ' Any other type returns False without a prompt.
        If iTypeforcage = 2 Then
            If MsgBox("Confirmez-vous le forçage du " & stype & " pour cette consultation ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question) = MsgBoxResult.Yes Then bRet = True
        ElseIf iTypeforcage = 1 Then
            If MsgBox("Attention, le forçage du " & stype & " que vous avez demandé est permanent ! Confirmez-vous ?", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical) = MsgBoxResult.Yes Then bRet = True
        End If
        confirm_forcage = bRet

    End Function

    Public Sub affiche_combo_nomen(ByRef f1 As Object, ByRef bCCAM As Boolean)
        If bCCAM = True Then
            f1.cnomenCCAM.Visible = True
            f1.cnomenclature.Visible = False
        Else
            f1.cnomenCCAM.Visible = False
            f1.cnomenclature.Visible = True
        End If

    End Sub
    Public Sub init_force_justif()
        Dim i As Short
        ' Scans up to 100 services and clears the code only on CCAM ones. It stops after the entry
        ' that ctrl_dernier_acte reports as the last act.
        For i = 0 To 99
            If ZenveLio.Strfse.facfse.prest(i).prestaCCAM = True Then
                ssv_ecrans.Forcage(i).force_Code_Exo_TM = ""
                If basnomen.ctrl_dernier_acte(i) = True Then Exit For
            End If
        Next i
    End Sub
    Public Function ExistNomenCCAM(ByRef sNomNomenCCAM As String) As Boolean

        Dim rs As DAO.Recordset
        Dim bTrouve As Boolean
        On Error GoTo ERR_

        ' The name goes through SqlStr before it is embedded in the where clause.
        rs = basSQL.SqlSelect(BasCommun.db_loc, "nomen_base", "where nom = '" & basSQL.SqlStr(sNomNomenCCAM) & "'")
        bTrouve = rs.RecordCount > 0
        rs.Close()
        If bTrouve Then
            MsgBox("Cette nomenclature existe déjà, veuillez choisir un autre nom !", MsgBoxStyle.Critical)
        End If

        Return bTrouve

' Any error returns True with no message, so callers treat the name as taken.
ERR_:
        Return True

    End Function
	
End Module
