' Builds fixed-width text reports and a payment list for the accounting form from DAO recordsets:
' per-day receipts by payment mode, unpaid and overpaid balances, cheque deposits, and the mode 2
' and mode 5 payments in a date range. Each reporting routine calls IndexEnr to choose a composite
' key, then SeekEnr with values for that key, then walks forward with MoveNext until the key
' changes. Results come back through ByRef arguments: text appended to t, and counters and totals
' the caller accumulates across calls. Records are skipped when their Num is not above the
' recordset's sep_demo property, unless flg_demo is set. decomp unpacks a payment's "s" field into
' the shared array s, which callers read right after calling it.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Teleservices.BaseUtil
Imports Teleservices.StringUtil
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmcompta
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Lists the doctor's impaye records for one date that have num_recette 0, a nonzero amount and
	''' type_origine 2 or 3. A negative amount is an overpayment: it is added to total_trop and
	''' printed in the second column. For example, -15 lowers total_trop by 15 and prints 12 blanks
	''' followed by 15. A positive amount is added to total_impaye and printed in the first column.
	''' </summary>
	Sub reliquat(ByRef t As String, ByRef total_trop As Integer, ByRef total_impaye As Integer, ByRef nb1 As Integer, ByVal n_medecin As Integer, ByVal tdatex As String, ByVal impaye As DAO.Recordset)
		IndexEnr(impaye, "num_medecin-date-num_recette")
		SeekEnr(impaye, "=", n_medecin, CDate(tdatex), 0, Nothing, Nothing)
		Do While Not impaye.EOF And Not impaye.NoMatch
			' The index is ordered by doctor then date, so the first record with a different date
			' or doctor ends the run.
			If impaye.Fields("date").Value <> CDate(tdatex) Or impaye.Fields("num_medecin").Value <> n_medecin Then Exit Do
			If impaye.Fields("num_recette").Value = 0 And impaye.Fields("montant").Value <> 0 And (impaye.Fields("type_origine").Value = 3 Or impaye.Fields("type_origine").Value = 2) And (flg_demo Or impaye.Fields("Num").Value > impaye.Properties("sep_demo").Value) Then
				Dim j As Integer
				j = impaye.Fields("num_patient").Value
				SelEnrTb(j, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")
				' Names go through decode_fisc and are padded with dots to 40 characters, so the
				' amount columns line up.
				t = t & " " & ChaineCadreGauche(tdatex, 12, " ", 0, 0) & ChaineCadreGauche(decode_fisc(tbPatient.Fields("nom").Value) & "  " & decode_fisc(tbPatient.Fields("prenom").Value), 40, ".", 0, 0)
				If impaye.Fields("montant").Value < 0 Then
					total_trop = total_trop + impaye.Fields("montant").Value
					t = t & Space(12)
					t = t & PrixCadreDroite(Math.Abs(impaye.Fields("montant").Value), 10, 0, 0, CDate(tdate.Item(1).Text), Nothing)
				Else
					total_impaye = total_impaye + impaye.Fields("montant").Value
					t = t & PrixCadreDroite(Math.Abs(impaye.Fields("montant").Value), 10, 0, 0, CDate(tdate.Item(1).Text), Nothing)
					t = t & Space(12)
				End If
				t = t & CrLf
				nb1 = nb1 + 1
			End If 
			impaye.MoveNext()
		Loop 
	End Sub
	
	Sub maj_liste_caisse(ByRef t As String, ByRef c(,) As String, ByVal flg_liste_paye As Boolean, ByVal flg_liste_non_paye As Boolean)
		Dim n, i As Integer
		' Column 0 stays empty, so real entries start at column 1. Entries are stored as columns
		' because ReDim Preserve can only grow the last dimension.
		ReDim c(4, 0)
		
		For i = 0 To lmedecin.Items.Count - 1
			If lmedecin.GetSelected(i) Then
				n = VB6.GetItemData(lmedecin, i)
				IndexEnr(paiement, "num_medecin-date_depot-num")
				' The loop stops only when the doctor changes. The end date is tested inside the
				' loop, so every later record for that doctor is still read.
				SeekEnr(paiement, ">=", n, CDate(tdate.Item(0).Text), 0, Nothing, Nothing)
				Do While Not paiement.EOF And Not paiement.NoMatch
					If paiement.Fields("num_medecin").Value <> n Then Exit Do
					If paiement.Fields("date_depot").Value >= CDate(tdate.Item(0).Text) And paiement.Fields("date_depot").Value <= CDate(tdate.Item(1).Text) And (flg_demo Or paiement.Fields("Num").Value > paiement.Properties("sep_demo").Value) Then
						If paiement.Fields("mode").Value = 2 Then
							decomp(CStr(paiement.Fields("s").Value))
							If (paiement.Fields("paye").Value = True And flg_liste_paye) Or (paiement.Fields("paye").Value = False And flg_liste_non_paye) Then
								' t is used as scratch here, so after the call the caller's t
								' holds the last label read.
								t = s(4)
								ReDim Preserve c(4, UBound(c, 2) + 1)
								'UPGRADE_WARNING: Couldn't resolve default property of object IIf(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
								c(0, UBound(c, 2)) = IIf(t.Length > 0, t, "Inconnue")
								c(1, UBound(c, 2)) = paiement.Fields("num_medecin").Value
								c(2, UBound(c, 2)) = paiement.Fields("Num").Value
								c(3, UBound(c, 2)) = paiement.Fields("paye").Value
								c(4, UBound(c, 2)) = paiement.Fields("date_depot").Value
							End If 
						End If 
						If paiement.Fields("mode").Value = 5 Then
							decomp(CStr(paiement.Fields("s").Value))
							If (paiement.Fields("paye").Value = True And flg_liste_paye) Or (paiement.Fields("paye").Value = False And flg_liste_non_paye) Then
								t = s(5)
								ReDim Preserve c(4, UBound(c, 2) + 1)
								'UPGRADE_WARNING: Couldn't resolve default property of object IIf(). Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
								c(0, UBound(c, 2)) = IIf(t.Length > 0, t, "Inconnue")
								c(1, UBound(c, 2)) = paiement.Fields("num_medecin").Value
								c(2, UBound(c, 2)) = paiement.Fields("Num").Value
								c(3, UBound(c, 2)) = paiement.Fields("paye").Value
								c(4, UBound(c, 2)) = paiement.Fields("date_depot").Value
							End If 
						End If 
					End If 
					paiement.MoveNext()
				Loop 
			End If 
		Next 
	End Sub
	
	
	''' <summary>
	''' Rebuilds tt(1..9) for one doctor and date. Slots 1 to 6 hold totals by payment mode, with
	''' slot 6 also collecting unpaid amounts. Slot 7 is the sum of slots 1 to 6, and slots 8 and 9
	''' hold the paid part of modes 5 and 2. When anything was found, one line is appended and all
	''' nine slots are added into ttt.
	''' </summary>
	Sub recette_journaliere(ByRef t As String, ByRef tt() As Integer, ByRef ttt() As Integer, ByRef nb1 As Integer, ByRef nbj As Integer, ByVal n_medecin As Integer, ByVal tdatex As String, ByVal impaye As DAO.Recordset)
		Dim i As Short
		For i = 1 To 9
			tt(i) = 0
		Next 
		nb1 = 0
		Dim tdat As String
		' Right-aligns the date in 9 characters; a 7-character formatted date gets two leading
		' spaces.
		tdat = Space(9 - Len(VB6.Format(tdatex, "d/mm/yy"))) & VB6.Format(tdatex, "d/mm/yy")
		
		IndexEnr(paiement, "num_recette")
		IndexEnr(recette, "num_medecin-date-num")
		SeekEnr(recette, ">=", n_medecin, CDate(tdatex), 1, Nothing, Nothing)
		Do While Not recette.EOF And Not recette.NoMatch
			If recette.Fields("date").Value <> CDate(tdatex) Or recette.Fields("num_medecin").Value <> n_medecin Then Exit Do
			If flg_demo Or recette.Fields("Num").Value > recette.Properties("sep_demo").Value Then
				SeekEnr(paiement, "=", recette.Fields("Num").Value, Nothing, Nothing, Nothing, Nothing)
				Do While Not paiement.EOF And Not paiement.NoMatch
					If paiement.Fields("num_recette").Value <> recette.Fields("Num").Value Then Exit Do
					' The mode value indexes tt directly, so tt must cover every mode stored in
					' paiement.
					tt(paiement.Fields("mode").Value) = tt(paiement.Fields("mode").Value) + paiement.Fields("montant").Value
					If paiement.Fields("mode").Value = 5 And paiement.Fields("paye").Value Then
						tt(8) = tt(8) + paiement.Fields("montant").Value
					End If 
					If paiement.Fields("mode").Value = 2 And paiement.Fields("paye").Value Then
						tt(9) = tt(9) + paiement.Fields("montant").Value
					End If 
					nb1 = nb1 + 1
					paiement.MoveNext()
				Loop 
			End If 
			recette.MoveNext()
		Loop 
		IndexEnr(impaye, "num_medecin-date-num_recette")
		SeekEnr(impaye, "=", n_medecin, CDate(tdatex), 0, Nothing, Nothing)
		Do While Not impaye.EOF And Not impaye.NoMatch
			' Stopping at the first nonzero num_recette limits the sum to the records with
			' num_recette 0, which the seek reaches first.
			If impaye.Fields("date").Value <> CDate(tdatex) Or impaye.Fields("num_medecin").Value <> n_medecin Or impaye.Fields("num_recette").Value <> 0 Then Exit Do
			If flg_demo Or impaye.Fields("Num").Value > impaye.Properties("sep_demo").Value Then
				tt(6) = tt(6) + impaye.Fields("montant").Value
				nb1 = nb1 + 1
			End If 
			impaye.MoveNext()
		Loop 
		If nb1 > 0 Then
			nbj = nbj + 1
			t = t & tdat
			tt(7) = 0
			For i = 1 To 6
				tt(7) = tt(7) + tt(i)
			Next 
			Dim tt_temp As Short
			' The loop prints the slots in the order 1, 3, 4, 5, 2, 6, 7. Slots 8 and 9 are only
			' added to ttt and never printed.
			For i = 1 To 9
				tt_temp = i
				If i = 2 Then tt_temp = 3
				If i = 3 Then tt_temp = 4
				If i = 4 Then tt_temp = 5
				If i = 5 Then tt_temp = 2
				If i <= 7 Then
					If tt_temp < 7 Then
						tdat = PrixCadreDroite(tt(tt_temp), 13, 0, 0, CDate(tdate.Item(1).Text), Nothing)
					Else
						tdat = PrixCadreDroite(tt(tt_temp), 15, 0, 0, CDate(tdate.Item(1).Text), Nothing)
					End If 
					t = t & Strings.Left(tdat, Len(tdat) - 2)
				End If 
				ttt(tt_temp) = ttt(tt_temp) + tt(tt_temp)
			Next 
			t = t & CrLf
		End If 
	End Sub
	
	''' <summary>
	''' Appends one line for each mode 3 payment that this doctor deposited on the given date. Each
	''' line holds the requester and the amount, followed by s(2). The routine also increments nb
	''' and adds the amount to total.
	''' </summary>
	Sub depot_cheque(ByRef t As String, ByRef nb As Integer, ByRef total As Integer, ByVal ttab As String, ByVal n_medecin As Integer, ByVal tdatex As String)
		IndexEnr(paiement, "num_medecin-date_depot-num")
		SeekEnr(paiement, ">=", n_medecin, CDate(tdatex), 1, Nothing, Nothing)
		Do While Not paiement.EOF And Not paiement.NoMatch
			If paiement.Fields("date_depot").Value <> CDate(tdatex) Or paiement.Fields("num_medecin").Value <> n_medecin Then Exit Do
			If paiement.Fields("mode").Value = 3 And (flg_demo Or paiement.Fields("Num").Value > paiement.Properties("sep_demo").Value) Then
				Dim sdemandeur As String
				Dim dem As String
				decomp(CStr(paiement.Fields("s").Value))
				sdemandeur = s(1)
				SelEnrTb(paiement.Fields("num_patient").Value, tbPatient, IdErreurSelEnrTbMessageEtEnr0, "")
				' If the requester equals the patient's surname, the first name is appended. If it
				' matches neither the surname nor "surname firstname", the patient is added in
				' parentheses. For example, requester X with patient Y Z gives "X (Y Z)".
				If tbPatient.Fields("nom").Value = sdemandeur Then
					sdemandeur = sdemandeur & " " + tbPatient.Fields("prenom").Value
				ElseIf tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value <> sdemandeur Then 
					sdemandeur = sdemandeur & " (" + tbPatient.Fields("nom").Value + " " + tbPatient.Fields("prenom").Value + ")"
				End If 
				dem = ttab & ChaineCadreGauche(sdemandeur, 40, ".", 0, 0)
				dem = dem & PrixCadreDroite(paiement.Fields("montant").Value, 10, 0, 0, CDate(tdate.Item(0).Text), Nothing)
				dem = dem & Space(5) & s(2)
				t = t & dem & CrLf
				nb = nb + 1
				total = total + paiement.Fields("montant").Value
			End If 
			paiement.MoveNext()
		Loop 
	End Sub
	''' <summary>
	''' Fills s(1) through s(UBound(s)) by calling Extr repeatedly on the local copy ch; s(0) is
	''' left untouched. An empty s(3) defaults to sDateJour.
	''' </summary>
	Private Sub decomp(ByRef st As String)
		Dim isous_ch As Short
		Dim ch As String
		ch = st
		For isous_ch = 1 To UBound(s)
			s(isous_ch) = Extr(ch, 0)
		Next 
		If s(3) = "" Then s(3) = sDateJour
	End Sub
End Class
