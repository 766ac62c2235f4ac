Option Compare Text

Imports Teleservices.fonctionsCommunes

Partial Module BBasFrmOrdonnance

	'UPGRADE_NOTE: Structure Unite a été mis à niveau vers TypeUnite. Cliquez ici pour en savoir plus.
	Public Function zzzInitUnitePoso(ByRef libelle As String, ByRef Medicament As TypeMedicament) As Boolean
		' Reads the intake unit and the quantity per unit from a dosage text and records them on
		' Medicament through AjouteUniteQuantiteParUnite and AjouteK. Without a slash only the
		' last number and unit are used. With slashes, each number and unit pair around a slash is
		' read.
		Dim PositionSlash, PositionDebutNombre, PositionFinTexte As Short
		Dim index As Short
		Dim quantite, QuantiteUnitePoso As Double
		Dim car As String
		Dim strQ As String
		Dim strNombre As String
		Dim LibUnite As String
		Dim Unite As TypeUnite

		strQ = libelle
		If Len(strQ) > 2 Then
			' Option Compare Text makes this test, InStr and the later label tests
			' case-insensitive, so "/H" is stripped as well. A trailing per-hour rate is dropped
			' before any unit is read.
			If Mid(strQ, Len(strQ) - 1) = "/h" Then strQ = Left(strQ, Len(strQ) - 2)
		End If
		If InStr(strQ, "/") = 0 Then
			'Pas de / on prend l'unité par défaut
			PositionFinTexte = Len(strQ)
			For PositionFinTexte = PositionFinTexte To 1 Step -1
				car = Mid(strQ, PositionFinTexte, 1)
				If car = "(" Or car = ")" Or (Asc(car) >= 48 And Asc(car) <= 57) Then Exit For
			Next

			' If there is no digit or parenthesis, the loop ends at 0 and the whole trimmed text
			' becomes the unit, with no number.
			LibUnite = Trim(Mid(strQ, PositionFinTexte + 1))
			Unite = interface_vidal.LectureUniteParSymbole(LibUnite)
			If Unite.FlgValide Then
				QuantiteUnitePoso = 0

				'On lit la quantite prise
				' Recherche le premier car. numérique suivi par du blanc ou
				' du vide à gauche
				PositionDebutNombre = PositionFinTexte
				' Spaces and commas are walked over along with the digits, and CDbl reads the
				' comma according to the current culture. For "comprimé 500 mg" the unit is mg and
				' the number is " 500".
				Do While PositionDebutNombre
					index = Asc(Mid(strQ, PositionDebutNombre, 1))
					If index = Asc(" ") Or index = Asc(",") Or (index >= 48 And index <= 57) Then
					Else
						Exit Do
					End If
					PositionDebutNombre -= 1
				Loop

				strNombre = Mid(strQ, PositionDebutNombre + 1, PositionFinTexte - PositionDebutNombre)

				If strNombre <> "" Then
					'UPGRADE_NOTE: On Error GoTo était ignoré. Cliquez ici pour en savoir plus: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
					On Error Resume Next
					QuantiteUnitePoso = CDbl(strNombre)
					On Error GoTo 0
				End If

				AjouteUniteQuantiteParUnite(Unite, Medicament, False)
				' No factor is added when the intake unit is goutte or cuillère à soupe, or when
				' it is already the unit just read.
				If QuantiteUnitePoso > 0 And Medicament.UnitePrise.libelle <> "goutte" And Medicament.UnitePrise.libelle <> "cuillère à soupe" Then
					' Correction du cas où on a déjà la
					' bonne unité dans la posologie
					If Medicament.UnitePrise.NumUnite <> Unite.NumUnite Then
						AjouteK(Medicament.UnitePrise, QuantiteUnitePoso, Unite, Medicament)
					End If
				End If
			End If
		Else
			'Recherche de la derniere unité
			Do
				' Each slash is taken in turn from left to right, and the function exits when none
				' is left. A slash in first position is skipped.
				PositionSlash = InStr(PositionSlash + 1, strQ, "/")
				If PositionSlash = 0 Then
					Exit Function 'On quitte la fonction
				ElseIf PositionSlash > 1 Then
					'Recherche le blanc precedent le /
					' Recherche le premier car. non blanc suivi par du blanc à
					' gauche
					PositionDebutNombre = PositionSlash
					Do While PositionDebutNombre > 1
						If Mid(strQ, PositionDebutNombre - 1, 1) <> " " Then Exit Do
						PositionDebutNombre = PositionDebutNombre - 1
					Loop

					PositionFinTexte = PositionDebutNombre
					Do While PositionFinTexte > 0
						car = Mid(strQ, PositionFinTexte, 1)
						If car = "(" Or car = ")" Or (Asc(car) >= 48 And Asc(car) <= 57) Then Exit Do
						PositionFinTexte -= 1
					Loop
					' The unit is the text between the last digit or parenthesis and the slash,
					' with trailing blanks removed: "mg" in "5 mg/kg". On a later slash this span
					' can hold an earlier slash, as "mg/kg" does for the second slash of "5
					' mg/kg/x".
					LibUnite = Trim(Mid(strQ, PositionFinTexte + 1, PositionDebutNombre - PositionFinTexte - 1))

					Unite = interface_vidal.LectureUniteParSymbole(LibUnite)
					If Unite.FlgValide Then

						'On lit la quantite prise
						' Recherche le premier car. numérique suivi par du blanc ou
						' du vide à gauche
						quantite = 0
						PositionDebutNombre = PositionFinTexte
						Do While PositionDebutNombre
							index = Asc(Mid(strQ, PositionDebutNombre, 1))
							If index = Asc(" ") Or index = Asc(",") Or (index >= 48 And index <= 57) Then
							Else
								Exit Do
							End If
							PositionDebutNombre -= 1
						Loop

						strNombre = Mid(strQ, PositionDebutNombre + 1, PositionFinTexte - PositionDebutNombre)

						If strNombre <> "" Then
							'UPGRADE_NOTE: On Error GoTo était ignoré. Cliquez ici pour en savoir plus: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
							On Error Resume Next
							quantite = CDbl(strNombre)
							On Error GoTo 0
						End If

						If quantite > 0 Then
							AjouteUniteQuantiteParUnite(Unite, Medicament, False)

							'on lit la dose/kg
							QuantiteUnitePoso = 0
							PositionDebutNombre = PositionSlash + 1
							PositionFinTexte = PositionDebutNombre
							Do While PositionFinTexte <= Len(strQ)
								index = Asc(Mid(strQ, PositionFinTexte, 1))
								If index = Asc(" ") Or index = Asc(",") Or (index >= 48 And index <= 57) Then
								Else
									Exit Do
								End If
								PositionFinTexte += 1
							Loop

							strNombre = Mid(strQ, PositionDebutNombre, PositionFinTexte - PositionDebutNombre)
							' With no number after the slash the divisor is 1, so "5 mg/kg" reads
							' as 5 per 1 kg. A number that CDbl cannot read also leaves 1.
							QuantiteUnitePoso = 1
							If strNombre <> "" Then
								'UPGRADE_NOTE: On Error GoTo était ignoré. Cliquez ici pour en savoir plus: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
								On Error Resume Next
								QuantiteUnitePoso = CDbl(strNombre)
								On Error GoTo 0
							End If


							If QuantiteUnitePoso > 0 Then
								'on recupere l'unite de la quantite: mg/kg on veut le kg
								PositionDebutNombre = PositionFinTexte
								Do While PositionFinTexte <= Len(strQ)
									car = Mid(strQ, PositionFinTexte, 1)
									If car = " " Or car = "(" Or car = ")" Or (Asc(car) >= 48 And Asc(car) <= 57) Then Exit Do
									PositionFinTexte += 1
								Loop
								LibUnite = Trim(Mid(strQ, PositionDebutNombre, PositionFinTexte - PositionDebutNombre))

								Dim Unite2 As TypeUnite
								Unite2 = interface_vidal.LectureUniteParSymbole(LibUnite)
								AjouteUniteQuantiteParUnite(Unite2, Medicament, False)

								If Unite2.FlgValide Then
									If Unite.NumUnite <> Unite2.NumUnite And Unite.NumUniteReference <> Unite2.NumUniteReference Then
										' For "500 mg/5 ml", quantite is 500 and QuantiteUnitePoso
										' is 5, so 0.01 is passed with mg and ml. Units that share
										' a reference unit but have different numbers add no
										' factor.
										AjouteK(Unite, QuantiteUnitePoso / quantite, Unite2, Medicament)
									Else
										If Unite.NumUnite = Unite2.NumUnite Then
											' When both sides have the same unit, the larger of
											' the two quantities, weighted by OrdreGrandeur, is
											' passed for the intake unit.
											If Medicament.UnitePrise.libelle <> "goutte" And Medicament.UnitePrise.libelle <> "cuillère à soupe" And Medicament.UnitePrise.NumUnite <> Unite.NumUnite Then
												'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet Unite2.OrdreGrandeur. Cliquez ici pour en savoir plus: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
												If quantite * CDbl(Unite.OrdreGrandeur) > QuantiteUnitePoso * Unite2.OrdreGrandeur Then
													AjouteK(Medicament.UnitePrise, quantite, Unite, Medicament)
												Else
													AjouteK(Medicament.UnitePrise, QuantiteUnitePoso, Unite, Medicament)
												End If
											End If
										End If
									End If
								End If
							End If

						End If
					End If
				End If
			Loop
		End If

	End Function

	''' <summary>
	''' Removes every " *" marker and uppercases all text before the first one; later markers are
	''' only removed. Nothing replaces the two characters, so "abc *def *ghi" gives "ABCdefghi".
	''' Text without a marker comes back unchanged.
	''' </summary>
	Public Function ModifLibelleDci(ByRef s As String) As String
		' Met en majuscule la première lettre d'une dci :
		' le nom est séparé de la forme galénique par une *
		' on boucle sur toutes les formes galéniques
		Dim s_tmp As String
		Dim Pos_etoile As Short
		Dim n As Short

		s_tmp = s
		n = 0
		Do
			Pos_etoile = InStr(s_tmp, " *")
			If Pos_etoile = 0 Then Exit Do
			s_tmp = Mid(s_tmp, 1, Pos_etoile - 1) & Mid(s_tmp, Pos_etoile + 2)
			' seul, le premier mot de la dci doit être capitalisé
			' car les autres mots peuvent être des noms propres ou des places fortes
			If n = 0 Then s_tmp = UCase(Mid(s_tmp, 1, Pos_etoile - 1)) & Mid(s_tmp, Pos_etoile)
			n = n + 1
		Loop

		ModifLibelleDci = s_tmp
	End Function

	''' <summary>
	''' Clears the list, fills it from the search and returns the count that the search sets. The
	''' parameter hides the module field SRecherche. If FlgNewRecherche is set while DoEvents runs,
	''' the search starts again at sub_retour with the same argument.
	''' </summary>
	Public Function RechercheSubstance(ByVal SRecherche As String, ByRef liste As Object) As Integer
		Dim selectionStart, selectionLength As Short
		Dim text As String
		Dim texteListe As String
		Dim NbSubstances As Integer
		Dim NumStartId As Integer
		Dim Typeliste As String

sub_retour:
		text = SRecherche

		' Reset before each pass, so only a change made during DoEvents below causes a restart.
		FlgNewRecherche = False
		NbSubstances = 0 'compteur de substances

		Typeliste = TypeName(liste)
		Select Case Typeliste
			Case "ComboBox"
				' The typed text and selection are kept across Clear, so refilling the list leaves
				' the user's typing where it was.
				selectionStart = liste.SelectionStart
				selectionLength = liste.SelectionLength
				texteListe = liste.text
				liste.items.Clear()
				liste.text = texteListe
				liste.SelectionLength = selectionLength
				liste.SelectionStart = selectionStart
			Case "ListBox"
				liste.items.Clear()
			Case Else
				Call StopDev("")
		End Select

		liste.Refresh()

		' Empty text leaves the list cleared and returns 0 without searching.
		If SRecherche = "" Then GoTo fin_recherche
		If Len(SRecherche) < 3 Then
			NumStartId = 30
		Else
			NumStartId = 0
		End If
		'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet liste. Cliquez ici pour en savoir plus: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		interface_vidal.RechercheSubstanceParLibelle(text, liste, NbSubstances, NumStartId)

		System.Windows.Forms.Application.DoEvents()
		' The wait cursor shows only while a restarted pass runs; fin_recherche puts the default
		' cursor back.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		If FlgNewRecherche Then GoTo sub_retour

fin_recherche:
		RechercheSubstance = NbSubstances
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Function

	Public Function RechercheUv(ByVal SRecherche As String, ByRef liste As Object) As Integer
		Dim selStart, selLength As Short
		Dim text As String
		Dim texteListe As String
		Dim NbUV As Integer
		Dim NumStartId As Integer
		Dim Typeliste As String
sub_retour:
		text = SRecherche

		FlgNewRecherche = False
		NbUV = 0 'compteur d'Uvs

		Typeliste = TypeName(liste)
		Select Case Typeliste
			Case "ComboBox"
				selStart = liste.SelectionStart
				selLength = liste.SelectionLength
				texteListe = liste.text
				liste.items.Clear()
				liste.text = texteListe
				liste.SelectionLength = selLength
				liste.SelectionStart = selStart
			Case "ListBox"
				liste.items.Clear()
			Case Else
				Call StopDev("")
		End Select

		If SRecherche = "" Then GoTo fin_recherche
		If Len(SRecherche) < 3 Then
			NumStartId = 30
		Else
			NumStartId = 0
		End If
		'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet liste. Cliquez ici pour en savoir plus: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		interface_vidal.RechercheUVParLibelle(text, liste, NbUV, False, vbNullString, NumStartId, True)

		System.Windows.Forms.Application.DoEvents()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		If FlgNewRecherche Then GoTo sub_retour

fin_recherche:
		RechercheUv = NbUV
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Function

	Public Function RechercheClasseAtc(ByVal sRecherche As String, ByRef liste As Object) As Integer
		Dim selectionStart, selectionLength As Short
		Dim Text_Renamed As String
		Dim texteListe As String
		Dim NbClasseAtc As Integer
		Dim NumStartId As Integer
		Dim Typeliste As String
sub_retour:
		Text_Renamed = sRecherche

		FlgNewRecherche = False
		NbClasseAtc = 0 'compteur de classes atc

		Typeliste = TypeName(liste)
		Select Case Typeliste
			Case "ComboBox"
				selectionStart = liste.SelectionStart
				selectionLength = liste.SelectionLength
				texteListe = liste.text
				liste.items.Clear()
				liste.text = texteListe
				liste.SelectionLength = selectionLength
				liste.SelectionStart = selectionStart
			Case "ListBox"
				liste.items.Clear()
			Case Else
				Call StopDev("")
		End Select

		If Text_Renamed = "" Then GoTo fin_recherche
		If Len(Text_Renamed) < 3 Then
			NumStartId = 30
		Else
			NumStartId = 0
		End If
		'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet liste. Cliquez ici pour en savoir plus: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		interface_vidal.RechercheClasseAtcParLibelle(Text_Renamed, liste, NbClasseAtc, NumStartId)

		System.Windows.Forms.Application.DoEvents()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		If FlgNewRecherche Then GoTo sub_retour

fin_recherche:
		RechercheClasseAtc = NbClasseAtc
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Function

	Public Function RechercheMotif(ByVal srecherche As String, ByRef liste As Object) As Integer
		Dim selectionStart, selectionLength As Short
		Dim Text_Renamed As String
		Dim texteListe As String
		Dim NbMotif As Integer
		Dim NumStartId As Integer
		Dim Typeliste As String
sub_retour:
		Text_Renamed = srecherche

		FlgNewRecherche = False
		NbMotif = 0

		Typeliste = TypeName(liste)
		Select Case Typeliste
			Case "ComboBox"
				selectionStart = liste.SelectionStart
				selectionLength = liste.SelectionLength
				texteListe = liste.text
				liste.items.Clear()
				liste.text = texteListe
				liste.SelectionLength = selectionLength
				liste.SelectionStart = selectionStart
			Case "ListBox"
				liste.items.Clear()
			Case Else
				Call StopDev("")
		End Select

		If Text_Renamed = "" Then GoTo fin_recherche
		If Len(Text_Renamed) < 3 Then
			NumStartId = 30
		Else
			NumStartId = 0
		End If
		If bpref(73) Then
			'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet Liste. Cliquez ici pour en savoir plus: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			interface_vidal.RechercheMotifParLibelle(Text_Renamed, liste, NbMotif, NumStartId)
		Else
			' The text is matched as a prefix with the DAO wildcard *. Quotes are doubled so an
			' apostrophe cannot close the SQL literal.
			Dim code_motif As DAO.Recordset = basSQL.SqlSelect(BasCommun.db_loc, "consult_b_code", "where nom LIKE '" & Replace(Text_Renamed, "'", "''") & "*'", "", "num, nom", "", "", 0, False)
			Dim i As Integer
			For i = 0 To code_motif.RecordCount - 1
				'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet liste.AddItem(). Cliquez ici pour en savoir plus: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
				liste.Items.Add(New Compatibility.VB6.ListBoxItem(Trim(code_motif.Fields("nom").Value), code_motif.Fields("num").Value))
				NbMotif = NbMotif + 1
				code_motif.MoveNext()
			Next i
			code_motif.Close()
		End If

		System.Windows.Forms.Application.DoEvents()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		If FlgNewRecherche Then GoTo sub_retour

fin_recherche:
		RechercheMotif = NbMotif
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Function
	Public Function RecherchePathologie(ByVal sRecherche As String, ByRef liste As Object) As Integer
		Dim selectionStart, selectionLength As Short
		Dim Text_Renamed As String
		Dim texteListe As String
		Dim NbPathologie As Integer
		Dim NumStartId As Integer
		Dim Typeliste As String
sub_retour:
		Text_Renamed = sRecherche
		FlgNewRecherche = False
		NbPathologie = 0
		Typeliste = TypeName(liste)

		' AdvancedComboBox is accepted here as well. The text and selection are put back at
		' fin_recherche, after the search, rather than straight after Clear.
		If Typeliste = "ComboBox" OrElse Typeliste = "AdvancedComboBox" Then
			selectionStart = liste.SelectionStart
			selectionLength = liste.SelectionLength
			texteListe = liste.text
			liste.items.Clear()
		ElseIf Typeliste = "ListBox" Then
			liste.items.Clear()
		Else
			Call StopDev("")
		End If

		If Text_Renamed = "" Then GoTo fin_recherche
		If Len(Text_Renamed) < 3 Then
			NumStartId = 30
		Else
			NumStartId = 0
		End If
		'UPGRADE_WARNING: Impossible de résoudre la propriété par défaut de l'objet liste. Cliquez ici pour en savoir plus: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
		interface_vidal.RecherchePathologieParLibelle(Text_Renamed, liste, NbPathologie, NumStartId)

		System.Windows.Forms.Application.DoEvents()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		If FlgNewRecherche Then GoTo sub_retour

fin_recherche:
		If TypeName(liste) = "ComboBox" OrElse TypeName(liste) = "AdvancedComboBox" Then
			liste.text = texteListe
			liste.SelectionStart = selectionStart
			liste.SelectionLength = selectionLength
		End If
		RecherchePathologie = NbPathologie
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Function

End Module
