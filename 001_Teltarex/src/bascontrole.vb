Option Compare Text
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Module bascontrole

	''' <summary>
	''' The checks below repeat these day counts as literals (365, 335, 395, 365), so changing a
	''' constant alone does not change them.
	''' </summary>
	Public Const nb_jours_BaseSemp_ko As Short = 365
	Public Const nb_jours_BaseSemp_av As Short = 30
	Public Const nb_jours_teletrans_ko As Short = 395
	Public Const nb_jours_teletrans_av As Short = 30
	Public teletransmission_bloquee As Boolean
	Public Const lNumMaxConsultDemo As Integer = 500
	Public Const lNumMaxPatientDemo As Integer = 200

	' controle des champs

	' sous programmes generaux
	' controle de la saisie d'un nombre;

	Sub num_keypress(ByRef c As System.Windows.Forms.Control, ByRef KeyAscii As Short, Optional ByRef flg_sep As Object = Nothing)
		Dim iFlgSep As Short
		If IsNothing(flg_sep) Then
			iFlgSep = -1
		Else
			iFlgSep = CShort(flg_sep)
		End If
		' The other decimal sign is turned into the locale one first, so the single-separator
		' test below sees both.
		If KeyAscii = Asc(Teleservices.StringUtil.AutreSepDeci) Then KeyAscii = Asc(Teleservices.StringUtil.SepDeci)
		' Passing flg_sep = 0 forbids decimals; omitting it leaves iFlgSep at -1, which allows
		' them.
		If KeyAscii = Asc(Teleservices.StringUtil.SepDeci) And iFlgSep = 0 Then KeyAscii = 0
		If (KeyAscii >= 48 And KeyAscii <= 57) Then

		ElseIf KeyAscii = Asc(Teleservices.StringUtil.SepDeci) And Not c.Text Like "*" & Teleservices.StringUtil.SepDeci & "*" Then

		Else
			If KeyAscii <> 8 Then KeyAscii = 0 'Sélection et validation saisie défectueuse (cutt/cllu, lors de la sélection, est transformé en chiffre 1)
		End If
	End Sub


	Sub prix_()
	End Sub

	' controle de la saisie d'un prix
	Sub prix_keyup_droite(ByRef c As TextBox, ByRef KeyCode As Short, ByRef n As Short, Optional ByRef f As Object = Nothing)
		Dim sep, position_actuelle As Short
		Dim a As Integer
		If c.ReadOnly Then KeyCode = 0
		sep = InStr(c.Text, Teleservices.StringUtil.SepDeci, CompareMethod.Text)
		' An amount longer than 11 characters that is edited before the separator is replaced
		' by the text saved in Tag, keeping the cursor where it was.
		If Len(Trim(c.Text)) > 11 And sep > 0 And c.SelectionStart < sep Then
			position_actuelle = c.SelectionStart
			c.Text = CStr(c.Tag)
			c.SelectionStart = position_actuelle
		End If
		' a is the cursor offset from the separator, or -1 when there is none. If formatting
		' still yields no separator, the cursor then goes to 0.
		If sep = 0 Then
			a = -1
		Else
			a = c.SelectionStart - sep
		End If
		If c.Text.Length > 0 And IsNumeric(c.Text) Then
			c.Text = BasChaine.ChaineCadreDroite(BasChaine.PrixCadre(c.Text, f, Nothing, Nothing, Nothing, ""), n, " ", 0, 0, False)
		End If
		sep = InStr(c.Text, Teleservices.StringUtil.SepDeci, CompareMethod.Text)
		If sep = 0 And a < 0 Then a = 0
		' Puts the cursor back at the same offset from the decimal separator it had before the
		' reformatting, so decimals already typed keep their place. Example: "12,78" with the
		' cursor after "7" gives a = 1; after right alignment to "   12,78" the separator is
		' at 6, so the cursor goes to 7.
		c.SelectionStart = sep + a 'astuce pour ne pas perdre l'éventuelle valeur des décimales source de bugs 'si la mise en forme des prix est juste le retour à la  position du curseur est pas obligatoire ==>> les décimales tapées sont sauvesequence  recopie 10,98 dans 12,78  ==>> résultat  22,76

	End Sub

	Sub prix_keyup(ByRef c As TextBox, ByRef KeyCode As Short, Optional ByRef DateUnite As Object = Nothing, Optional ByRef sUnite As String = "")
		Dim p, l As Short
		Dim Position As Integer
		Position = c.SelectionStart
		l = Len(c.Text)
		p = InStr(c.Text, Teleservices.StringUtil.SepDeci, CompareMethod.Text)

		BasSysteme.AjouteJournal("PrixCadre(c.Text montant = " & c.Text, True)
		c.Text = PrixCadre(c.Text, Nothing, Nothing, DateUnite, Nothing, sUnite)
		BasSysteme.AjouteJournal("PrixCadre2(c.Text montant = " & c.Text, True)
		If ConvCurrency(c.Text) = 0 Then 'Si montant =0, formatage en 0,00
			If Position > 2 Then Position = 1
		ElseIf l < 3 Then
			Position = Position
		Else
			' Keeps the cursor at the same distance from the separator after PrixCadre changes
			' the text. If formatting adds two characters in front of the separator, the
			' cursor moves right by two.
			Position = InStr(c.Text, Teleservices.StringUtil.SepDeci, CompareMethod.Text) - p + Position
		End If
		' The cursor never goes past the first decimal: in "12,50" (length 5) it stops at 3,
		' just after the comma.
		If Position > Len(c.Text) - 2 Then Position = Len(c.Text) - 2
		If Position < 0 Then Position = 0
		c.SelectionStart = Position
	End Sub

	Sub prix_keypress(ByRef c As TextBox, ByRef KeyAscii As Short)
		If c.ReadOnly Then KeyAscii = 0
		Select Case KeyAscii
			' Control keys and space pass through unchanged and skip the decimal rule below. A
			' read-only box has already turned every key into 0 here.
			Case 0 To 32
				Exit Sub
			Case 48 To 57 'en tete de la sous

			' A separator is accepted only with the cursor at the end of the text. A comma or
			' point is first turned into the locale separator.
			Case 46, 44
				If KeyAscii = Asc(Teleservices.StringUtil.AutreSepDeci) Then KeyAscii = Asc(Teleservices.StringUtil.SepDeci)
				If c.SelectionStart <> Len(c.Text) Then
					KeyAscii = 0
					Exit Sub
				Else
					If Mid(c.Text, c.SelectionStart + 1, 1) = Teleservices.StringUtil.SepDeci Then
						c.SelectionStart = c.SelectionStart + 1
						KeyAscii = 0
						Exit Sub
					End If
				End If
			Case 45 '+-
			Case Else 'toutes les autres entrees sont jetées
				KeyAscii = 0
				Exit Sub
		End Select 'KeyAscii
		' With more than three characters, keys typed in the last three positions are dropped.
		' In "12,50" nothing is accepted with the cursor at 3, 4 or 5.
		If c.SelectionStart > Len(c.Text) - 3 And Len(c.Text) > 3 Then KeyAscii = 0
	End Sub

	Sub prix_keydown(ByRef c As TextBox, ByRef KeyCode As Short)
		If c.ReadOnly Then KeyCode = 0
		Select Case KeyCode
			Case Keys.Back
				' This runs before Backspace is applied. With the separator just left of the
				' cursor, the cursor steps over it, so the digit before it is erased instead.
				' Position 1 is not adjusted.
				If c.SelectionStart > 1 Then
					If Mid(c.Text, c.SelectionStart, 1) = Teleservices.StringUtil.SepDeci Then c.SelectionStart = c.SelectionStart - 1
				End If
			Case Keys.Delete 'delete
				' Delete likewise steps over a separator to the right, so the first decimal is
				' removed.
				If c.SelectionStart < Len(c.Text) Then
					If Mid(c.Text, c.SelectionStart + 1, 1) = Teleservices.StringUtil.SepDeci Then c.SelectionStart = c.SelectionStart + 1
				End If
			Case Else
		End Select
	End Sub

	Sub boite_load(ByRef Controle As Windows.Forms.Control, ByRef NomTable As String)
		Dim ba As DAO.Database = Nothing
		Dim ta As DAO.Recordset = Nothing
		Dim s As String

		'si on connait le nom de la table alors on ouvre la base
		s = BasBase.RechercheNomBase(NomTable)
		If s <> "" Then
			Teleservices.BaseUtil.OuvertureBase(ba, s)

			'on ouvre la table
			Teleservices.BaseUtil.OuvertureTable(ba, ta, NomTable)

			If TypeOf Controle Is ComboBox Then
				bascombo.inicombo(DirectCast(Controle, Windows.Forms.ComboBox), ta, "nom", "num")
			ElseIf TypeOf Controle Is ListBox Then
				bascombo.inilistbox(DirectCast(Controle, Windows.Forms.ListBox), ta, "nom", "num")
			End If
			' Tag keeps the table name, which boite_insert and boite_delete use to reopen the
			' table. When RechercheNomBase finds no base, the list and Tag stay as they were.
			Controle.Tag = NomTable
			ta.Close()
			ta = Nothing
			ba.Close()
			ba = Nothing
		End If
	End Sub

	Sub boite_keydown(ByRef key As Short, ByRef Shift As Short, ByRef c As Windows.Forms.ComboBox)
		Select Case key
			Case Keys.PageUp 'page haut
				If c.DropDownStyle = ComboBoxStyle.DropDown Then c.Height = CInt(Teleservices.ImprimanteUtil._TwipsToPixelsY(380))
			Case Keys.PageDown 'page bas
				c.BringToFront()
				' Heights are given in twips and converted: 300 plus 250 per item when
				' opening, and 220 per item after insert or delete, the latter only while the
				' box is taller than 380.
				If c.DropDownStyle = ComboBoxStyle.DropDown Then c.Height = CInt(Teleservices.ImprimanteUtil._TwipsToPixelsY(300 + (250 * c.Items.Count)))
			Case Keys.Insert 'insert
				If c.SelectedIndex = -1 Then boite_insert(c)
				c.SelectionStart = 9999
				If Teleservices.ImprimanteUtil._PixelsToTwipsY(c.Height) > 380 And c.DropDownStyle = ComboBoxStyle.DropDown Then c.Height = CInt(Teleservices.ImprimanteUtil._TwipsToPixelsY(300 + (220 * c.Items.Count)))
			Case Keys.Delete 'delete
				' The selected row is removed only while Shift is nonzero.
				If c.SelectedIndex > -1 And Shift Then boite_delete(c)
				If Teleservices.ImprimanteUtil._PixelsToTwipsY(c.Height) > 380 And c.DropDownStyle = ComboBoxStyle.DropDown Then c.Height = CInt(Teleservices.ImprimanteUtil._TwipsToPixelsY(300 + (220 * c.Items.Count)))
		End Select
	End Sub

	'ajoute un enr dans la table associee à cette combo
	Sub boite_insert(ByRef Controle As Windows.Forms.ComboBox)
		Dim ba As DAO.Database = Nothing
		Dim ta As DAO.Recordset = Nothing
		Dim s, n As String

		Dim combo As Windows.Forms.ComboBox
		Dim i As Integer
		combo = Controle

		With combo
			If .SelectedIndex = -1 Then 'si la saisie ne correspond pas à un item

				n = .Text
				' Option Compare Text makes this comparison case-insensitive, so text
				' differing from an item only by case selects that item and adds no row.
				For i = 0 To .Items.Count - 1 'on vérifie que la saisie ne correspond pas à un item ne necessitant pas de verif de la casse

					If n = VB6.GetItemString(Controle, i) Then
						Exit For
					End If
				Next

				' The loop ended without a match, which leaves i equal to Items.Count.
				If i >= .Items.Count Then 'il y a une erreur dans la vérif de casse , on rétablit un code d'erreur
					i = -1
				End If

				If i = -1 Then
					'on va inserer la nouvelle valeur

					'si on connait le nom de la table alors on ouvre la base
					s = BasBase.RechercheNomBase(.Tag)
					If s <> "" Then
						Teleservices.BaseUtil.OuvertureBase(ba, s)

						'on ouvre la table
						Teleservices.BaseUtil.OuvertureTable(ba, ta, .Tag)

						'on insert l'enregistrement
						Teleservices.BaseUtil.AddNewEnr(ta)
						ta.Fields("nom").Value = n
						Teleservices.BaseUtil.UpdateEnr(ta)

						'on charge la combo
						i = ta.Fields("num").Value
						ta.Close()
						ta = Nothing
						ba.Close()
						ba = Nothing
						boite_load(Controle, .Tag)
					End If
				End If

				If i > -1 Then 'on se positionne sur cette valeur
					SelItem(i, Controle)
				End If
			End If
		End With
	End Sub

	Sub boite_delete(ByRef Controle As Windows.Forms.ComboBox)
		Dim ba As DAO.Database = Nothing
		Dim ta As DAO.Recordset = Nothing
		Dim s As String
		Dim i As Integer

		With Controle
			If .SelectedIndex > -1 Then
				' ItemData holds the record number. The row is deleted only if SelEnrTb finds
				' it, and the list is reloaded either way.
				i = VB6.GetItemData(Controle, .SelectedIndex)
				'si on connait le nom de la table alors on ouvre la base
				s = BasBase.RechercheNomBase(.Tag)
				If s <> "" Then
					Teleservices.BaseUtil.OuvertureBase(ba, s)

					'on ouvre la table
					Teleservices.BaseUtil.OuvertureTable(ba, ta, .Tag)

					If BasBase.SelEnrTb(i, ta) Then BasBase.DeleteEnr(ta, i)
					ta.Close()
					ta = Nothing
					ba.Close()
					ba = Nothing
					boite_load(Controle, .Tag)
				End If
			End If
		End With
	End Sub

	' controle de la saisie d'une date
	Sub date_()
	End Sub

	Function date_gotfocus(ByRef c As TextBox)
		' Saves the text on entry; date_lostfocus and date_cntl restore it when the date is
		' refused.
		c.Tag = c.Text
		Return Nothing
	End Function

	''' <summary>
	''' An omitted vide means an empty date is accepted. On refusal the previous text is
	''' restored and focus is kept in the box.
	''' </summary>
	Function date_lostfocus(ByRef c As TextBox, Optional ByRef vide As Object = Nothing, Optional ByRef f_part As Object = Nothing, Optional ByRef f_mille As Object = Nothing) As Object
		Dim flg_vide As Boolean
		If IsNothing(vide) Then
			flg_vide = True
		Else
			flg_vide = vide
		End If
		date_lostfocus = date_cntl(c, False, flg_vide, f_part, f_mille, False, False, "")
		If date_lostfocus = False Then
			c.Text = c.Tag
			If c.Visible Then c.Focus()
		Else
			c.Tag = c.Text
		End If
	End Function

	' controle de la saisie d'une date
	Function date_cntl(ByRef ct As TextBox, Optional ByRef part As Boolean = False, Optional ByRef vide As Boolean = False, Optional ByRef ctrl_ante As Object = Nothing, Optional ByRef mille As Object = Nothing, Optional ByRef lunaire As Boolean = False, Optional ByRef ctrl_sct As Boolean = False, Optional ByRef sct As String = "") As Short

		' Returns -1 for an accepted date, otherwise 0 after a message box, with the saved Tag
		' text restored unless ctrl_sct is set. With ctrl_sct, sct is checked instead and the
		' text box is never written.
		Dim an As Integer
		Dim n As Double
		Dim l, p, i, sr As Short
		Dim s, ds As String
		Dim flg_ante, flg_mille, flg_lunaire As Boolean
		Dim t() As Short
		ds = ""

		If IsNothing(ctrl_ante) Then
			flg_ante = False
		Else
			flg_ante = ctrl_ante
		End If
		If IsNothing(mille) Then
			flg_mille = False
		Else
			flg_mille = mille
		End If
		If IsNothing(lunaire) Then
			flg_lunaire = False
		Else
			flg_lunaire = lunaire
		End If

		'on traite l'item en cours de sct ou celle en saisie normale
		If ctrl_sct Then
			s = sct
		Else
			s = ct.Text
		End If

		i = 0
		'controle de la presence d'une date
		'cas d'une date vide
		If Len(s) = 0 Then
			If vide = True Then
				i = -1
			Else
				i = 0
			End If
		Else
			'cas d'une anesth sans date, la date peut avoir été donnée ou non
			If Mid(s, 1, 6) = "??/??/" And part = True Then s = Mid(s, 7)

			'recupere les positions des "/"
			p = 0
			For l = 1 To Len(s)
				If Mid(s, l, 1) = "/" Then
					p = p + 1
					ReDim Preserve t(p)
					t(p) = l
				End If
			Next l

			'recupere les positions des "/" donc recupere le nb de "/"
			'et modifie l'annee sur 4 positions
			If p = 2 Then
				If t(p) < Len(s) Then
					n = Val(Mid(s, t(p) + 1))
					If n < 100 Then
						n = 1800 + n
						Do While True
							If flg_mille Then
								If Math.Abs(n - Year(CDate(sDateJour))) < 100 Then
									Exit Do
								End If
							Else
								If Math.Abs(n - Year(CDate(sDateJour))) <= 50 Then
									Exit Do
								End If
							End If
							n = n + 100
						Loop
						s = Left(s, t(p)) & VB6.Format(n, "0000")
					End If
				End If
			End If

			' Only no slash (a year alone) or two slashes can pass. Any other count leaves i =
			' 0 and the date is refused.
			Select Case p
				'cas d'une date sous la forme yyyy
				Case 0
					' A bare year is accepted only with part set and from 1881 to 2089. It is
					' shown as "??/??/yyyy" and checked as 1 January of that year.
					If Val(s) > 1880 And Val(s) < 2090 And part = True Then
						If ctrl_sct = False Then
							ct.Text = "??/??/" & VB6.Format(Val(s), "####")
						End If
						ds = "1/1/" & s
						If IsDate(ds) Then i = -1
					Else
						i = 0
					End If

					'cas d'une date sous la forme yyyymmdd
				Case 2
					If IsDateyyymmdd(s) = True Then '1ere chance controle d'une date yyyymmdd
						an = DateDiff(Microsoft.VisualBasic.DateInterval.Day, CDate(s), CDate(sDateJour))
						' Dates more than 100000 days (about 273 years) from sDateJour are
						' refused.
						If an > -100000 And an < 100000 Then
							If ctrl_sct = False Then
								ct.Text = VB6.Format(s, "dd/mm/yyyy")
							End If
							ds = s
							i = -1
						End If
					Else
						If flg_lunaire Then
							'cas d'une date sous la forme mmaaaa
							'on retrieve la separation des dates :
							' d/m/a  ou m/d/a  => p = 2  t1 -> "/"  t2 ->"/"
							' et  testees si la date est mmaaaa ds = aaaa (proposé par default si mmaaaa absent)
							If t(1) = 2 Or t(1) = 3 Then
								ds = VB6.Format(Val(Left(s, t(1) - 1)), "00") & "/"
								If t(2) - t(1) = 2 Or t(2) - t(1) = 3 Then
									ds = ds & VB6.Format(Val(Mid(s, t(1) + 1, t(2) - t(1) - 1)), "00") & Mid(s, t(2))
									If ctrl_sct = False Then ct.Text = ds
									i = -1
								End If
							End If
						End If
					End If
			End Select
		End If

		'on affiche un message d'erreur
		If i = -1 Then
			' With ctrl_ante set, dates after sDateJour are refused. A value IsDate rejects,
			' such as an unchecked lunar date, skips this test.
			If Len(ds) > 0 And flg_ante = True Then 'controle date anterieure
				If IsDate(ds) Then 'test validité de la date si saisie d'une seule année => pas de message d'erreur
					If DateDiff(Microsoft.VisualBasic.DateInterval.Day, CDate(ds), CDate(sDateJour)) >= 0 Then
						date_cntl = -1
					Else
						sr = MsgBox("date postérieure à la date de la Consultation", MsgBoxStyle.Critical)
						If ctrl_sct = False Then
							ct.Text = CStr(ct.Tag)
							If ct.Visible Then ct.Focus()
							ct.SelectionLength = 9999 'met en surbrillance la zone de saisie
						End If
						date_cntl = 0
					End If
				Else
					date_cntl = -1
				End If
			Else
				date_cntl = -1
			End If
		Else
			If Len(s) = 0 And vide = False Then
				sr = MsgBox("La saisie de cette date est obligatoire", MsgBoxStyle.Critical, "Erreur de saisie d'une date")
			Else
				sr = MsgBox("Saisir à nouveau la date" & CrLf & CrLf & "( Exemple : 01/01/1999 )", MsgBoxStyle.Critical, "Erreur de saisie d'une date")
			End If
			If ctrl_sct = False Then
				ct.Text = CStr(ct.Tag)
				ct.Focus()
				ct.SelectionLength = 9999 'met en surbrillance la zone de saisie
			End If
			date_cntl = 0
		End If
	End Function

	'control de la date au format yyyymmdd
	Public Function IsDateyyymmdd(ByRef Sdate As Object) As Boolean
		Dim iParc As Short
		Dim sdd As String
		Dim iJour As Short

		' Accepts only text that IsDate takes whose first slash-separated field is 1–31 and
		' second is 1–12. Text with no slash, or any error, returns False.
		IsDateyyymmdd = False
		On Error GoTo Error_Renamed
		sdd = CStr(Sdate)
		If IsDate(sdd) Then 'pour format date française conforme
			iParc = InStr(sdd, "/")
			If iParc > 1 Then
				iJour = Val(Left(sdd, iParc - 1))
				If iJour < 1 Or iJour > 31 Then Exit Function
				sdd = Mid(sdd, iParc + 1)
				iParc = InStr(sdd, "/")
				If iParc > 1 Then
					iJour = Val(Left(sdd, iParc - 1))
					If iJour < 1 Or iJour > 12 Then Exit Function
					IsDateyyymmdd = True
				End If
			End If
		End If
Error_Renamed:
	End Function

	Function CtrlDate(ByRef Sdate As String) As Boolean
		' Returns False only when IsDate rejects the string.
		CtrlDate = False
		If IsDate(Sdate) = False Then
			CtrlDate = False
			Exit Function
		Else
			CtrlDate = (VB6.Format(CDate(Sdate), "dd/mm/yyyy") = VB6.Format(Sdate, "dd/mm/yyyy"))
			CtrlDate = True
		End If
	End Function

	Function ctrl_date_fin_ssv(ByVal sDateFinSsv As String) As Boolean
		Dim bResult As Boolean
		On Error Resume Next
		bResult = True
		' An empty end date or 01/01/1900 means no end. Otherwise the result is False from the
		' end date onward, that day included.
		If sDateFinSsv <> "" And sDateFinSsv <> "01/01/1900" Then
			If CDate(BasSysteme.sDateJour) >= CDate(sDateFinSsv) Then bResult = False
		End If
		Return bResult
	End Function

	Sub ctrl_BaseSemp()
		Dim vs As Date
		If Not BasCommun.FlgVersionAuxiliaire Then
			vs = CType(vidal.interface_vidal.getDateVersion(), Date)
			BasCommun.DateBaseSemp = vs
			BasCommun.VersionBaseSemp = vidal.interface_vidal.getVersion()
			' Days since the drug base version date. At 365 or more the base is marked
			' obsolete, and from 335 (30 days earlier) a warning is shown.
			Dim RetardMAJ As Integer = DateDiff(DateInterval.Day, vs, CDate(sDateJour))
			If RetardMAJ >= 365 Then
				base_med_obselete = True
			Else
				base_med_obselete = False
			End If

			' The warning and update offer apply only to VersionTeltarex 1 or 2, a base file
			' not ending in "red.mdb", and an installation in C:\Teltarex.
			If (VersionTeltarex = 1 Or VersionTeltarex = 2) And Right(NomCompletBaseMed, 7) <> "red.mdb" Then
				If My.Application.Info.DirectoryPath = "C:\Teltarex" Then
					Dim bMAJOk As Boolean
					bMAJOk = False
					Dim pathBaseSemp As String = My.Application.Info.DirectoryPath + "\altybase\BaseSemp.7z.exe"
					' The update is offered only if the installer exists, was created under 10
					' months ago and the licence check passes; otherwise only the warning is
					' shown.
					If RetardMAJ >= 335 Or base_med_obselete Then
						If System.IO.File.Exists(pathBaseSemp) Then
							If DateDiff(DateInterval.Month, System.IO.File.GetCreationTime(pathBaseSemp), Date.Now) < 10 Then
								If Teleservices.mAssistantMaj.licenceOK() Then
									bMAJOk = True
								End If
							End If
						End If
					End If

					If RetardMAJ >= 335 And Not base_med_obselete Then
						If bMAJOk Then
							Dim ret_vb As MsgBoxResult
							' Int(335 / 30) shows 11 months. The days left are 365 −
							' RetardMAJ, e.g. 25 at 340 days.
							ret_vb = MsgBox("Attention, votre base de médicaments n'a pas été mise à jour depuis plus de " & CStr(Int(CStr(335) / 30)) & " mois ! " & CrLf &
							"Il vous reste " & CStr(365 - RetardMAJ) & " jour(s) pour réaliser la mise à jour d'Teltarex" + vbCrLf +
							"Voulez vous mettre à jour maintenant la base médicament?", MsgBoxStyle.YesNo)
							If ret_vb = MsgBoxResult.Yes Then
								majBaseSemp(pathBaseSemp)
							End If
						Else
							MsgBox("Attention, votre base de médicaments n'a pas été mise à jour depuis plus de " & CStr(Int(CStr(335) / 30)) & " mois ! " & CrLf &
							"Il vous reste " & CStr(365 - RetardMAJ) & " jour(s) pour réaliser la mise à jour d'Teltarex", MsgBoxStyle.Exclamation)
						End If

					ElseIf base_med_obselete Then
						If bMAJOk Then
							Dim ret_vb As MsgBoxResult
							ret_vb = MsgBox("Attention votre base médicaments est obsolète" + vbCrLf + vbCrLf + "   - Date de la base :" + BasCommun.DateBaseSemp + vbCrLf +
										"Voulez vous mettre à jour maintenant la base médicament?", MsgBoxStyle.YesNo,
								"Controle de la base Médicaments")
							If ret_vb = MsgBoxResult.Yes Then
								majBaseSemp(pathBaseSemp)
							End If
						Else
							MsgBox("Attention votre base médicaments est obsolète" + vbCrLf + vbCrLf + "   - Date de la base :" + BasCommun.DateBaseSemp, MsgBoxStyle.Critical,
								"Controle de la base Médicaments")
						End If
					End If
				End If
			End If
		End If
	End Sub

	Private Sub majBaseSemp(path As String)
		Dim p As New System.Diagnostics.Process
		p.StartInfo.FileName = path
		If Right(path, 7) = ".7z.exe" Then
			p.StartInfo.Arguments = " -gm2"
		Else
			p.StartInfo.Arguments = ""
		End If

		p.EnableRaisingEvents = False
		p.Start()
		' fermerApplication is called right after starting the installer, without waiting for
		' it.
		Teleservices.Structures_publiques_services.teleservices_librairie.fermerApplication()
	End Sub

	Sub ctrl_module_teletrans()
		' Runs only when flg_ssv_ini and Medecin.flg_cps are both set; otherwise
		' teletransmission_bloquee keeps its previous value.
		If structuresGeneralesTeltarexTranscam.flg_ssv_ini And BasCommun.Medecin.flg_cps Then
			Dim Retard As Integer

			teletransmission_bloquee = False
			Retard = DateDiff(DateInterval.Day, CDate(BasCommun.sDateSoft), CDate(sDateJour))
			' Setups with flg_sherpa or flg_demo never block. From 395 days after sDateSoft,
			' transmission is blocked (the message says 13 months); from 365 days, a warning
			' gives the 395 − Retard days left.
			If flg_sherpa = False And flg_demo = False Then
				If Retard >= 395 Then
					teletransmission_bloquee = True
					MsgBox("Votre dernière mise à jour SESAM VITALE remonte à plus de " & CStr(Int(CStr(395) / 30)) & " mois ! Nous ne pouvons plus garantir la conformité avec le cahier des charges" & CrLf &
						"Veuillez contacter la Hotline d'Teltarex pour vous remettre en conformité", MsgBoxStyle.Critical)
				ElseIf Retard >= 365 Then
					MsgBox("Attention, votre module SESAM VITALE n'a pas été mis à jour depuis plus de " & CStr(Int(CStr(365) / 30)) & " mois ! " & CrLf &
						"Il vous reste " & CStr(395 - Retard) & " jour(s) pour réaliser la mise à jour d'Teltarex", MsgBoxStyle.Exclamation)
				End If

			End If

		End If
	End Sub


	' controle uniquement pour separer les medecins assistants du registre des medecins traitant du centre
	' il s'agit de verifier pour tous les patients de la base dommedic que le medecin_traitant enregistre existe dans
	' la table medecin et ne soit pas radié (personne qui n'exerce plus)
	'La presence de deux lignes avec le même nom et prenom est préjudiciable pour avoir des résultats sur le QBF
	' car QBE ne compare que le nom pour retourner le résultat toujours le 1er acces en ordre croissant trouvé par le moteur de recherche
	Sub ctrl_table_medecin_traitant()
		Dim i As Short
		Dim s_num_rad As String
		Dim n_rad As Short
		Dim ta, rt As DAO.Recordset
		Dim prenom_prec As String
		Dim nom_prec As String
		Dim sNumIdentification As String
		prenom_prec = ""
		nom_prec = ""
		ta = Nothing
		rt = Nothing
		On Error GoTo ctrl_table_medecin_traitant_err
		If BasCommun.db_loc Is Nothing = False Then
			If Teleservices.BaseUtil.TableExistByName(db_loc.Name, "pat_b_traitant") = True Then
				' chargement de la base medicale
				rt = basSQL.SqlSelect(db_com, "medecin_base", "annule=false", "nom,prenom,NumIdentification")
				For i = 0 To rt.RecordCount - 1
					' Only nums that are multiples of 100 are processed, e.g. 300 but not 301.
					If (rt.Fields("num").Value Mod 100) = 0 Then 'il s'agit d'un medecin
						' controle de la présence du medecin traitant dans la base patient
						ta = basSQL.SqlSelect(db_loc, "pat_b_traitant", "nom = '" & Replace(rt.Fields("nom").Value & "", "'", "''") & "' And prenom = '" & Replace(rt.Fields("prenom").Value & "", "'", "''") & "' AND num_identification = '" & Replace(rt.Fields("numidentification").Value & "", "'", "''") & "'", "num")
						If ta.RecordCount = 0 Then
							s_num_rad = rt.Fields("num_radiation").Value
							n_rad = Teleservices.StringUtil.ExtrNum(s_num_rad, 0)
							' A missing entry is added only when num_radiation yields a
							' nonzero number and the name differs from the previous missing
							' doctor. nom_prec is updated only for doctors not found.
							If n_rad <> 0 And (nom_prec <> rt.Fields("nom").Value Or prenom_prec <> rt.Fields("prenom").Value) Then
								basSQL.SqlInit()
								basSQL.SqlAjout("nom", rt.Fields("nom").Value, False)
								basSQL.SqlAjout("prenom", rt.Fields("prenom").Value, False)
								basSQL.SqlAjout("num_identification", rt.Fields("NumIdentification").Value, False)
								basSQL.SqlInsert(db_loc, "pat_b_traitant")
							End If
							nom_prec = rt.Fields("nom").Value
							prenom_prec = rt.Fields("prenom").Value
							sNumIdentification = rt.Fields("NumIdentification").Value
						End If
						ta.Close()
						ta = Nothing
					End If
					rt.MoveNext()
				Next
				rt.Close()
				rt = Nothing
			End If
		Else
		End If


		Exit Sub
ctrl_table_medecin_traitant_err:
		MsgBox(CStr(Err().Number) & " : " & Err().Description, MsgBoxStyle.Exclamation, "ctrl_table_medecin_traitant")
	End Sub

	'
	'     controle de non depassement du nombre de Patients et Consultations en mode de demo a fin du produit vendu

	Function CtrlNbRecordDemo(ByRef lNumMaxRecord As Integer, ByRef sTableName As String) As Boolean
		Dim nbDemoInBase As Integer
		Dim DBRs As DAO.Recordset

		' True means the limit is not reached. Only rows with num above 100 are counted, in
		' db_consult for consult_data and in db_pat for any other table. Any error shows a
		' message and returns False.
		CtrlNbRecordDemo = True
		On Error GoTo err_CtrlNbPatientDemo
		If sTableName = "consult_data" Then
			DBRs = basSQL.SqlSelect(BasCommun.db_consult, sTableName, "WHERE num > 100", , "COUNT(num)")
		Else
			DBRs = basSQL.SqlSelect(BasCommun.db_pat, sTableName, "WHERE num > 100", , "COUNT(num)")
		End If
		If DBRs.RecordCount > 0 Then
			On Error Resume Next
			nbDemoInBase = CInt(DBRs.Fields.Item(0).Value)
		End If
		DBRs.Close()
		If nbDemoInBase >= lNumMaxRecord Then
			CtrlNbRecordDemo = False
		End If
		Exit Function
err_CtrlNbPatientDemo:
		MsgBox(CStr(Err().Number) & " : " & Err().Description, MsgBoxStyle.Critical, "CtrlNbRecordDemo")
		CtrlNbRecordDemo = False
	End Function
End Module
