' Handles the payments of the receipt being edited in frmrecette. It queues one payment's fields
' for SQL and fills the unpaid-items list according to the filter check boxes. It lists the unpaid
' items already attached to the receipt, rebuilds the payment list with a balancing line, and
' totals the receipt. The routines share the Tmontant payment array, the selected index pt,
' montant_recette and the recette/impaye recordsets. maj_lpaye or maj_montant_recette set
' montant_recette, which maj_lpaiement then splits against the payments. Amounts are held in cents
' and divided by 100 for display.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Math
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices

Partial Friend Class frmrecette
	Inherits System.Windows.Forms.Form

#Region "Contrôles Windows Form"

#End Region

	''' <summary>
	''' Queues the fields of payment Tmontant(pt) through basSQL.SqlAjout, so pt must index a filled
	''' entry. flgRecetteEuro tells whether the stored amount is already in euros.
	''' </summary>
	Public Overloads Sub enr_paiement(ByVal flgRecetteEuro As Boolean)

		basSQL.SqlAjout("num_recette", recette.Fields("num").Value, False)
		basSQL.SqlAjout("num_medecin", recette.Fields("num_medecin").Value, False)
		basSQL.SqlAjout("num_patient", recette.Fields("num_patient").Value, False)

		basSQL.SqlAjout("mode", CByte(Tmontant(pt).mode), False)
		basSQL.SqlAjout("paye", Tmontant(pt).paye, False)
		basSQL.SqlAjout("compta", False, False)

		' Layout of s: sep0, then s(1)..s(5) each followed by sep0, then the cheque number and
		' sep0. Empty values still keep their place between separators.
		Dim s1 As String = StringUtil.sep0
		Dim k As Integer = 1
		Do Until k > 5
			s1 = s1 & Tmontant(pt).s(k) & StringUtil.sep0
			k = k + 1
		Loop

		s1 = s1 & Tmontant(pt).num_cheque & StringUtil.sep0
		basSQL.SqlAjout("s", s1, False)

		Dim s As String
		' Modes 1, 4 and 6 take the receipt date. Other modes use s(3) as the deposit date. A
		' blank value falls back to the receipt date, so CDate always receives a date string.
		Select Case Tmontant(pt).mode
			Case 1, 4, 6
				s = recette.Fields("date").Value
			Case Else
				s = Tmontant(pt).s(3)
		End Select
		If Trim(s) = "" Then
			s = recette.Fields("date").Value
		End If
		basSQL.SqlAjout("date_depot", CDate(s), False)

		' A deposit year of 2002 or later counts as euros. When that disagrees with
		' flgRecetteEuro, the amount is converted. With the flag False and a 2003 deposit,
		' ConvFrancEuro is applied. With the flag True and a 2001 deposit, ConvEuroFranc is
		' applied.
		Dim bRecetteParaitEnEuro As Boolean = (Year(CDate(s)) >= 2002)
		Dim sMontant As String
		If bRecetteParaitEnEuro = flgRecetteEuro Then
			sMontant = CStr(Tmontant(pt).montant)
		Else
			If bRecetteParaitEnEuro Then
				sMontant = CStr(BasCalcul.ConvFrancEuro(Tmontant(pt).montant))
			Else
				sMontant = CStr(BasCalcul.ConvEuroFranc(Tmontant(pt).montant))
			End If
		End If
		' CInt rounds any fraction left by the currency conversion before the amount is stored.
		basSQL.SqlAjout("montant", CInt(sMontant), False)
	End Sub

	''' <summary>
	''' Fills c with unpaid items chosen by the cabinet, day, all and year check boxes. Each line's
	''' item data is set to the impaye record number for the current doctor's items. The wait cursor
	''' is restored on both exits.
	''' </summary>
	Private Sub maj_limpaye(ByRef c As System.Windows.Forms.ListBox)

		Dim n As Short
		Dim iLigne As Integer
		Dim rs As DAO.Recordset = Nothing
		Dim rs2 As DAO.Recordset
		Dim ss, sss, q As String
		Dim vOldCursor As System.Windows.Forms.Cursor = System.Windows.Forms.Cursor.Current

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		Call basBase.OuvertureTableClone(rs, consult)

		montant_recette = 0

		c.Items.Clear()
		c.Font = VB6.FontChangeName(c.Font, Parametres.Ecran.NamePoliceChasseFixe)

		n = 0
		' CheckState And a Boolean (True is -1) is nonzero only when the first box is not
		' unchecked and the year box is unchecked.
		If (Paiement_cabinet.CheckState And (paiement_annee.CheckState = System.Windows.Forms.CheckState.Unchecked)) <> 0 Then

			rs2 = basSQL.SqlRecordset(db_pat, "SELECT impaye_data.num, impaye_data.num_recette,impaye_data.montant,impaye_data.num_Patient, impaye_data.nom, impaye_data.date, patient_data.nom, patient_data.prenom FROM impaye_data INNER JOIN patient_data ON impaye_data.num_patient = patient_data.num WHERE impaye_data.num_recette = 0  ORDER BY patient_data.nom, patient_data.prenom, impaye_data.date DESC;", 0, False)

			If rs2.RecordCount > 0 Then
				Do Until rs2.EOF
					' Rows for patient numbers up to 1 and zero amounts are skipped. Here
					' num_recette = 0 is already applied by the SQL.
					If rs2.Fields("num_patient").Value > 1 And rs2.Fields("montant").Value <> 0 Then
						' SelEnrTb positions impaye on the row, so add_ligne_impaye and the field
						' reads below use that record.
						Call SelEnrTb(rs2.Fields("num").Value, impaye, IdErreurSelEnrTbMessageEtEnr0, "")

						' The header is added once, while n is still 0. n then becomes the line
						' after the header and is passed to additem_tri. iLigne takes n
						' afterwards, so SetItemData targets that line.
						If n = 0 Then iLigne = c.Items.Add("- - - Tous les impayés du cabinet - - -")
						n = iLigne + 1
						Call additem_tri(c, add_ligne_impaye(), n)
						iLigne = n
						' Item data is set only for the current doctor or a doctor whose titular
						' he is; other lines keep the default. A negative number marks an item
						' whose consult has code_consult > 0. maj_montant_recette strips the sign
						' with Abs.
						If Medecin.NumMedecin = impaye.Fields("num_medecin").Value Or CalculNumMedecinTitulaire(impaye.Fields("num_medecin").Value) = Medecin.NumMedecin Then
							Call set_consult(impaye, rs)

							If rs.Fields("code_consult").Value > 0 Then
								VB6.SetItemData(c, iLigne, -impaye.Fields("num").Value)
							Else
								VB6.SetItemData(c, iLigne, impaye.Fields("num").Value)
							End If
						End If
					End If
					rs2.MoveNext()
				Loop
			End If
			rs2.Close()

		ElseIf (paiement_jour.CheckState <> 0) Then
			rs2 = basSQL.SqlRecordset(db_pat, " SELECT impaye_data.num, impaye_data.num_recette,impaye_data.montant,impaye_data.num_Patient, impaye_data.nom, impaye_data.date, patient_data.nom, patient_data.prenom FROM impaye_data INNER JOIN patient_data ON impaye_data.num_patient = patient_data.num WHERE [date] = #" & SqlCtrlDate(sDateJour) & "# ORDER BY patient_data.nom, patient_data.prenom, impaye_data.date DESC;", 0, False)

			If rs2.RecordCount > 0 Then
				Do Until rs2.EOF
					' This query filters only by today's date, so unattached status is checked
					' here.
					If rs2.Fields("num_recette").Value = 0 And rs2.Fields("num_patient").Value > 1 And rs2.Fields("montant").Value <> 0 Then
						Call SelEnrTb(rs2.Fields("num").Value, impaye, IdErreurSelEnrTbMessageEtEnr0, "")

						If n = 0 Then iLigne = c.Items.Add("- - - Tous les impayés du jour - - -")
						n = iLigne + 1
						Call additem_tri(c, add_ligne_impaye(), n)
						iLigne = n
						If Medecin.NumMedecin = impaye.Fields("num_medecin").Value Or CalculNumMedecinTitulaire(impaye.Fields("num_medecin").Value) = Medecin.NumMedecin Then
							Call set_consult(impaye, rs)

							If rs.Fields("code_consult").Value > 0 Then
								VB6.SetItemData(c, iLigne, -impaye.Fields("num").Value)
							Else
								VB6.SetItemData(c, iLigne, impaye.Fields("num").Value)
							End If
						End If
					End If
					rs2.MoveNext()
				Loop
			End If
			rs2.Close()

		ElseIf (paiement_tous.CheckState And (paiement_annee.CheckState = System.Windows.Forms.CheckState.Unchecked)) <> 0 Then

			rs2 = basSQL.SqlRecordset(db_pat, "SELECT impaye_data.num, impaye_data.num_recette,impaye_data.montant,impaye_data.num_Patient, impaye_data.nom, impaye_data.date, patient_data.nom, patient_data.prenom FROM impaye_data INNER JOIN patient_data ON impaye_data.num_patient = patient_data.num WHERE impaye_data.num_medecin = " & CStr(Medecin.NumMedecin) & " ORDER BY patient_data.nom, patient_data.prenom, impaye_data.date DESC;", 0, False)

			If rs2.RecordCount > 0 Then
				Do Until rs2.EOF
					If rs2.Fields("num_recette").Value = 0 And rs2.Fields("num_patient").Value > 1 And rs2.Fields("montant").Value <> 0 Then
						' Only this branch re-indexes impaye on num before positioning it.
						Call BaseUtil.IndexEnr(impaye, "num")

						Call SelEnrTb(rs2.Fields("num").Value, impaye, IdErreurSelEnrTbMessageEtEnr0, "")

						If n = 0 Then iLigne = c.Items.Add("- - - Tous vos impayés ( vous et vos remplaçants ) - - -")
						n = iLigne + 1
						Call additem_tri(c, add_ligne_impaye(), n)
						iLigne = n
						If Medecin.NumMedecin = impaye.Fields("num_medecin").Value Or CalculNumMedecinTitulaire(impaye.Fields("num_medecin").Value) = Medecin.NumMedecin Then
							Call set_consult(impaye, rs)

							If rs.Fields("code_consult").Value > 0 Then
								VB6.SetItemData(c, iLigne, -impaye.Fields("num").Value)
							Else
								VB6.SetItemData(c, iLigne, impaye.Fields("num").Value)
							End If
						End If

					End If

					rs2.MoveNext()
				Loop
			End If
			rs2.Close()

		ElseIf (paiement_annee.CheckState <> 0) Then
			' Year branch: the date must be later than DateRenvoi of today, plus the cabinet or
			' doctor filter. With neither box checked, maj_limpaye_perso is called with True. That
			' early exit closes rs and restores the cursor itself.
			ss = SqlCtrlDate(sDateJour)
			sss = " WHERE [date] > #" & DateRenvoi(ss) & "# "
			If (Paiement_cabinet.CheckState <> 0) Then
				sss = sss & "And impaye_data.num_recette = 0"
				q = "- - - Tous les impayés du cabinet de moins de 3 ans - - -"
			ElseIf (paiement_tous.CheckState <> 0) Then
				sss = sss & "And impaye_data.num_medecin = " & CStr(Medecin.NumMedecin) & ""
				q = "- - - Tous vos impayés ( vous et vos remplaçants ) de moins de 3 ans - - -"
			Else
				Call maj_limpaye_perso(c, True)

				rs.Close()
				System.Windows.Forms.Cursor.Current = vOldCursor

				Exit Sub
			End If

			rs2 = basSQL.SqlRecordset(db_pat, "SELECT impaye_data.num, impaye_data.num_recette,impaye_data.montant,impaye_data.num_Patient, impaye_data.nom, impaye_data.date, patient_data.nom, patient_data.prenom FROM impaye_data INNER JOIN patient_data ON impaye_data.num_patient = patient_data.num" & sss & " ORDER BY patient_data.nom, patient_data.prenom, impaye_data.date DESC;", 0, False)

			If rs2.RecordCount > 0 Then
				Do Until rs2.EOF
					If rs2.Fields("num_recette").Value = 0 And rs2.Fields("num_patient").Value > 1 And rs2.Fields("montant").Value <> 0 Then
						Call SelEnrTb(rs2.Fields("num").Value, impaye, IdErreurSelEnrTbMessageEtEnr0, "")

						If n = 0 Then iLigne = c.Items.Add(q)
						n = iLigne + 1
						Call additem_tri(c, add_ligne_impaye(), n)
						iLigne = n
						If Medecin.NumMedecin = impaye.Fields("num_medecin").Value Or CalculNumMedecinTitulaire(impaye.Fields("num_medecin").Value) = Medecin.NumMedecin Then
							Call set_consult(impaye, rs)

							If rs.Fields("code_consult").Value > 0 Then
								VB6.SetItemData(c, iLigne, -impaye.Fields("num").Value)
							Else
								VB6.SetItemData(c, iLigne, impaye.Fields("num").Value)
							End If
						End If

					End If
					rs2.MoveNext()
				Loop
			Else
				' With no rows, the header is still added so the list shows which filter is
				' active.
				If n = 0 Then iLigne = c.Items.Add(q)
				n = iLigne + 1
			End If
			rs2.Close()

		Else
			' With no filter box checked, the list comes from maj_limpaye_perso with False.
			Call maj_limpaye_perso(c, False)

		End If

		rs.Close()

		System.Windows.Forms.Cursor.Current = vOldCursor

	End Sub

	''' <summary>
	''' Rebuilds lpaiement from Tmontant(1..UBound) and stores the unallocated remainder of
	''' montant_recette in Tmontant(0). Each line's item data is its Tmontant index.
	''' </summary>
	Private Sub maj_lpaiement()

		Dim n, ss As Short
		Dim mt, ivl, i As Integer

		mt = 0
		lpaiement.Items.Clear()

		For n = 1 To UBound(Tmontant)

			' Mode 6 entries from index 1 up are reset to 0, so they are neither listed nor
			' summed. Mode 6 is kept for the balancing entry 0.
			If Tmontant(n).mode = 6 Then Tmontant(n).mode = 0

			If Tmontant(n).mode > 0 Then
				Select Case Tmontant(n).mode
					Case 1
						lpaiement.Items.Add(New VB6.ListBoxItem(_mode_1.Text & "  " & PrixCadre(Tmontant(n).montant / 100, Nothing, Nothing, DateUnite, Nothing, ""), n))
					Case 2
						lpaiement.Items.Add(New VB6.ListBoxItem(_mode_2.Text & "  " & PrixCadre(Tmontant(n).montant / 100, Nothing, Nothing, DateUnite, Nothing, ""), n))
					Case 3
						lpaiement.Items.Add(New VB6.ListBoxItem(_mode_3.Text & "  " & PrixCadre(Tmontant(n).montant / 100, Nothing, Nothing, DateUnite, Nothing, ""), n))
					Case 4
						lpaiement.Items.Add(New VB6.ListBoxItem(_mode_4.Text & "  " & PrixCadre(Tmontant(n).montant / 100, Nothing, Nothing, DateUnite, Nothing, ""), n))
					Case 5
						lpaiement.Items.Add(New VB6.ListBoxItem(_mode_5.Text & "  " & PrixCadre(Tmontant(n).montant / 100, Nothing, Nothing, DateUnite, Nothing, ""), n))
					Case 6
						lpaiement.Items.Add(New VB6.ListBoxItem(_mode_6.Text & "  " & PrixCadre(Tmontant(n).montant / 100, Nothing, Nothing, DateUnite, Nothing, ""), n))
				End Select
				mt = mt + Tmontant(n).montant
			End If
		Next n

		i = montant_recette

		' Example: a receipt of 5000 with payments of 2000 and 2500 leaves 500, shown as 5.00.
		' Payments of 4000 and 1500 give -500, shown as Trop perçu 5.00.
		montant_attente = i - mt

		Tmontant(0).montant = montant_attente

		If Tmontant(0).montant Then
			Tmontant(0).mode = 6

			' For another receipt, the absolute remainder is shown whatever its sign.
			If flg_autre_recette Then
				ivl = lpaiement.Items.Add("Autre recette  " & PrixCadre(Abs(Tmontant(0).montant) / 100, Nothing, Nothing, DateUnite, Nothing, ""))
			Else
				If Tmontant(0).montant > 0 Then
					' The mode was just set to 6, so the _mode_6 label is used.
					Select Case Tmontant(0).mode
						Case 1
							ivl = lpaiement.Items.Add(_mode_1.Text & "  " & PrixCadre(Tmontant(0).montant / 100, Nothing, Nothing, DateUnite, Nothing, ""))
						Case 2
							ivl = lpaiement.Items.Add(_mode_2.Text & "  " & PrixCadre(Tmontant(0).montant / 100, Nothing, Nothing, DateUnite, Nothing, ""))
						Case 3
							ivl = lpaiement.Items.Add(_mode_3.Text & "  " & PrixCadre(Tmontant(0).montant / 100, Nothing, Nothing, DateUnite, Nothing, ""))
						Case 4
							ivl = lpaiement.Items.Add(_mode_4.Text & "  " & PrixCadre(Tmontant(0).montant / 100, Nothing, Nothing, DateUnite, Nothing, ""))
						Case 5
							ivl = lpaiement.Items.Add(_mode_5.Text & "  " & PrixCadre(Tmontant(0).montant / 100, Nothing, Nothing, DateUnite, Nothing, ""))
						Case 6
							ivl = lpaiement.Items.Add(_mode_6.Text & "  " & PrixCadre(Tmontant(0).montant / 100, Nothing, Nothing, DateUnite, Nothing, ""))
					End Select
				Else
					ivl = lpaiement.Items.Add("Trop perçu  " & PrixCadre((-Tmontant(0).montant) / 100, Nothing, Nothing, DateUnite, Nothing, ""))
				End If
			End If

			' Item data 0 ties the balancing line to Tmontant(0).
			VB6.SetItemData(lpaiement, ivl, 0)
		Else
			Tmontant(0).mode = 0
		End If

		total.Text = PrixCadre(montant_recette / 100, Nothing, Nothing, DateUnite, Nothing, "")

		' With a single line, its Tmontant index is selected; otherwise the previous pt is
		' reselected. pt is cleared to -1 before SelItem.
		If lpaiement.Items.Count = 1 Then
			ss = VB6.GetItemData(lpaiement, 0)
		Else
			ss = pt
		End If
		pt = -1
		Call SelItem(ss, lpaiement, 0)

	End Sub

	''' <summary>
	''' Lists in c the unpaid items attached to receipt n_data and sums them into montant_recette.
	''' Francs are converted to euros where needed.
	''' </summary>
	Private Sub maj_lpaye(ByRef c As System.Windows.Forms.ListBox)

		Dim mt, i, ss As Integer

		montant_recette = 0

		c.Items.Clear()

		Call BaseUtil.IndexEnr(impaye, "num_recette")

		Call BaseUtil.SeekEnr(impaye, "=", n_data, Nothing, Nothing, Nothing, Nothing)
		' Stops at EOF, at no match, when n_data is 1 or less, or at the first record with another
		' num_recette. This relies on the num_recette index keeping a receipt's items together.
		Do Until impaye.EOF Or n_data <= 1 Or impaye.NoMatch
			If impaye.Fields("num_recette").Value <> n_data Then
				Exit Do
			Else
				c.Items.Insert(0, add_ligne_impaye())
				i = 0

				VB6.SetItemData(c, i, impaye.Fields("num").Value)
				mt = impaye.Fields("montant").Value
				' An item dated before 2002 on a receipt dated 2002 or later is converted from
				' francs to euros before summing.
				If Year(impaye.Fields("date").Value) < 2002 And Year(recette.Fields("date").Value) >= 2002 Then
					mt = BasCalcul.ConvFrancEuro(mt)
				End If
				montant_recette = montant_recette + mt
				impaye.MoveNext()
			End If
		Loop

		ss = recette.Fields("montant").Value
		' A gap of up to 10 cents is tolerated. A sum of 4500 against a receipt of 5000 adds a
		' 5.00 € adjustment line and takes the receipt amount as montant_recette.
		If System.Math.Abs(montant_recette - ss) > 10 Then
			c.Items.Add("Régularisation recette                            " & VB6.Format((recette.Fields("montant").Value - montant_recette) / 100, "#.00 €"))

			montant_recette = recette.Fields("montant").Value

		End If

	End Sub

	''' <summary>
	''' Recomputes montant_recette as the amounts of every lpaye line plus each selected limpaye
	''' line. Item data serves as the impaye record number.
	''' </summary>
	Private Sub maj_montant_recette()

		Dim i As Short
		Dim i1 As Integer

		montant_recette = 0

		For i = 0 To lpaye.Items.Count - 1
			' Abs removes the negative consult marker set by maj_limpaye.
			i1 = Abs(VB6.GetItemData(lpaye, i))
			Call SelEnrTb(i1, impaye, IdErreurSelEnrTbMessageEtEnr0, "")

			montant_recette = montant_recette + impaye.Fields("montant").Value
		Next i

		For i = 0 To limpaye.Items.Count - 1
			If limpaye.GetSelected(i) Then

				i1 = Abs(VB6.GetItemData(limpaye, i))

				Call SelEnrTb(i1, impaye, IdErreurSelEnrTbMessageEtEnr0, "")

				montant_recette = montant_recette + impaye.Fields("montant").Value
			End If
		Next i

	End Sub


End Class
