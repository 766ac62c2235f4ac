' Packs prescription and patient data into delimited strings and unpacks them again. Covered are
' patient prohibitions and pathologies, simplified posology, administration routes, Epp records,
' the k matrix and a whole medicine. Each encoder starts its output with the separator and a
' format version. Each decoder pulls tokens in order from the front of a local copy with
' StringUtil extractors. Several decoders, when FlgControleDecomp is set, re-encode their result
' with the input's first character as separator and compare it with the input through
' stopdevDifferenceString. Two helpers build a word-by-word LIKE filter and map a Y coordinate to
' a zone of the prescription layout.
Option Compare Text

#Region "Imports"

Imports VBPrintPreview
Imports Teleservices



#End Region

Partial Module BBasFrmOrdonnance

#Region "Fonctions privées"


	''' <summary>
	''' Reads the obsolete-class count (negative clamped to zero) and its class numbers, then the
	''' forbidden medicines, then the forbidden substances, then one trailing string into
	''' SClasseObselete. The read order is the layout. No version token is read and no control check
	''' runs.
	''' </summary>
	Private Sub DecompAncInterdit(ByRef sInterdit As String, ByRef patient As TypePatient)


		Dim i As Short
		Dim s As String
		Dim Sin As String


		s = sInterdit

		patient.NbClasseObselete = StringUtil.ExtrNum(s)

		If patient.NbClasseObselete < 0 Then
			patient.NbClasseObselete = 0
		End If


		If patient.NbClasseObselete > 0 Then
			ReDim patient.ClasseObselete(patient.NbClasseObselete - 1)
			For i = 0 To patient.NbClasseObselete - 1
				With patient.ClasseObselete(i)
					.NumClasse = StringUtil.ExtrNum(s)
				End With
			Next i
		End If

		' No clamp here: a zero or negative count skips the loop and leaves the array as it was.
		patient.NbMedicamentInterdit = StringUtil.ExtrNum(s)

		If patient.NbMedicamentInterdit > 0 Then
			ReDim patient.MedicamentInterdit(patient.NbMedicamentInterdit - 1)
			For i = 0 To patient.NbMedicamentInterdit - 1
				With patient.MedicamentInterdit(i)
					.NumClasse = StringUtil.ExtrNum(s)
				End With
			Next i
		End If
		patient.NbSubstanceInterdit = StringUtil.ExtrNum(s)
		If patient.NbSubstanceInterdit > 0 Then
			ReDim patient.SubstanceInterdit(patient.NbSubstanceInterdit - 1)
			For i = 0 To patient.NbSubstanceInterdit - 1
				With patient.SubstanceInterdit(i)
					.NumClasse = StringUtil.ExtrNum(s)
				End With
			Next i
		End If
		patient.SClasseObselete = StringUtil.Extr(s)


	End Sub
	''' <summary>
	''' Writes version 1, then three sections: forbidden medicines, substances and routes. Each is
	''' Sep2, count, Sep2, then each NumClasse followed by Sep2, closed by sep. With medicines 5 and
	''' 9 the first section is Sep2 2 Sep2 5 Sep2 9 Sep2 sep. Obsolete classes are not written, so
	''' this layout differs from the one DecompAncInterdit reads.
	''' </summary>
	Public Function CompInterditPatient(ByRef patient As TypePatient, ByRef sep As String) As String

		Dim i As Short
		Dim sRet, Sin As String
		Dim Sep2 As String

		Sep2 = SepSuivant(sep)
		sRet = sep & 1 & sep
		Sin = Sep2

		' modif du 30 10 2007

		Sin = Sin & patient.NbMedicamentInterdit & Sep2
		For i = 0 To patient.NbMedicamentInterdit - 1
			Sin = Sin & patient.MedicamentInterdit(i).NumClasse & Sep2
		Next i
		sRet = sRet & Sin & sep

		' Sin restarts at Sep2 for each section so no items carry over.
		Sin = Sep2
		Sin = Sin & patient.NbSubstanceInterdit & Sep2
		For i = 0 To patient.NbSubstanceInterdit - 1
			Sin = Sin & patient.SubstanceInterdit(i).NumClasse & Sep2
		Next i

		sRet = sRet & Sin & sep

		Sin = Sep2
		Sin = Sin & patient.NbVoieInterdit & Sep2
		For i = 0 To patient.NbVoieInterdit - 1
			Sin = Sin & patient.VoieInterdit(i).NumClasse & Sep2
		Next i
		sRet = sRet & Sin & sep

		CompInterditPatient = sRet

	End Function
	''' <summary>
	''' Flat layout with one separator: sep, 1, sep, count, sep, then per class NumClasse,
	''' LibelleClasse, DefinitionClasse, NiveauClasse, each followed by sep. DecompPathoPatient
	''' re-encodes with it for its control check, so both must keep this field order.
	''' </summary>
	Public Function CompPathoPatient(ByVal patient As TypePatient, ByVal sep As String) As String

		Dim sRet As String
		Dim i As Short

		sRet = CStr(sep & 1 & sep & patient.NbClassePatho & sep)

		For i = 0 To patient.NbClassePatho - 1
			With patient.ClassePatho(i)
				sRet = sRet & .NumClasse & sep & .LibelleClasse & sep & .DefinitionClasse & sep & .NiveauClasse & sep
			End With
		Next i

		CompPathoPatient = sRet

	End Function
	''' <summary>
	''' Version 0 empties the list; version 1 reads the count and four fields per class in
	''' CompPathoPatient's order; any other version goes to StopDev.
	''' </summary>
	Public Sub DecompPathoPatient(ByVal SPatho As String, ByRef patient As TypePatient)

		Dim i As Short
		Dim s As String
		Dim SRef As String

		On Error GoTo gestionErreur

		s = SPatho

		' modif du 04 12 2007
		Select Case StringUtil.ExtrNum(s)
			Case 0 ' On efface
				patient.NbClassePatho = 0
			Case 1
				patient.NbClassePatho = StringUtil.ExtrNum(s)

				If patient.NbClassePatho > 0 Then
					' With a zero count the array is not resized and the loop below does not run.
					ReDim patient.ClassePatho(patient.NbClassePatho - 1)
				End If
				For i = 0 To patient.NbClassePatho - 1
					With patient.ClassePatho(i)
						.NumClasse = StringUtil.ExtrNum(s)
						.LibelleClasse = StringUtil.Extr(s)
						.DefinitionClasse = StringUtil.Extr(s)
						.NiveauClasse = StringUtil.ExtrNum(s)
					End With
				Next i
			Case Else
				StopDev("")
		End Select

' Reached both by falling through after decoding and on any error, so the control check runs
' either way.
gestionErreur:


		If FlgControleDecomp Then
			SRef = CompPathoPatient(patient, Left(SPatho, 1))
			stopdevDifferenceString(SPatho, SRef)
		End If
	End Sub
	''' <summary>
	''' Turns a label into one condition per space-separated word. For "para 500" on field Lib,
	''' plain words give "( Lib LIKE 'para*' ) AND ( Lib LIKE '*500*' )": the first word is a
	''' prefix, later words may appear anywhere.
	''' </summary>
	Public Function CalculWhereLibelle(ByRef libelle As String, ByRef NomChamp As String, Optional ByRef FlgSansGestionAccent As Boolean = False) As String

		Dim commande As String
		Dim var As String
		Dim i As Short
		Dim advan As Short
		Dim Sin As String
		Dim NomChampFlgRech As String
		Dim NomChampRech As String
		Dim PosSeparateur As Short

		Sin = LTrim(libelle)

		var = ""

		advan = 1
		i = 0

		While i < Len(Sin)


			' advan is the 1-based position of the next space, or Len+1 at the end, so Mid(Sin,
			' i+1, advan-i-1) is the current word.
			advan = InStr(i + 1, Sin, " ", CompareMethod.Text)
			If advan = 0 Then advan = Len(Sin) + 1

			If var <> "" Then
				var = var & " AND ( " & NomChamp & " LIKE '*"
			Else
				var = var & "( " & NomChamp & " LIKE '"
			End If

			If FlgSansGestionAccent Then
				' Without accent handling, accents are stripped and quotes doubled here; otherwise
				' SqlCtrlLike prepares the word.
				var = var & Replace(EffaceAccent(Mid(Sin, i + 1, advan - i - 1)), "'", "''")
			Else
				var = var & SqlCtrlLike(Mid(Sin, i + 1, advan - i - 1))
			End If

			' Two spaces in a row give an empty word; its term becomes LIKE '*' because no second
			' * is added.
			If Right(var, 1) <> "*" Then
				var = var & "*"
			End If
			var = var & "' )"
			i = advan
		End While

		' An empty or all-blank label tests for an empty field instead of returning no condition.
		If var = "" Then
			var = var & "( " & NomChamp & " = '' )"
		End If

		CalculWhereLibelle = var

	End Function
	''' <summary>
	''' Returns -2 for the title band or above the first medicine, -3 or -4 for the upper or lower
	''' half of the gap below the ALD block, -5 below the last medicine, else a medicine index.
	''' Example: tops 100 and 140, each 40 high, PtAscenseur 0, YPt 150: 150 &gt; 140, then 150
	''' &lt;= 180, so 1.
	''' </summary>
	Public Function CalculPt(ByRef YPt As Single, ByRef Ordonnance As TypeOrdonnance) As Short

		Dim RectTitre As RectangleF
		Dim RectAld As RectangleF
		Dim RectAutre As RectangleF


		If YPt >= Ordonnance.TopTitre And YPt <= Ordonnance.TopTitre + Ordonnance.HauteurTitre Then
			CalculPt = -2
		ElseIf YPt >= Ordonnance.TopAld + Ordonnance.HauteurAld And YPt <= Ordonnance.TopNonAld Then
			If YPt >= Ordonnance.TopAld + Ordonnance.HauteurAld + Ordonnance.hauteurSeparateurAld / 2 Then
				CalculPt = -4
			Else
				CalculPt = -3
			End If
		ElseIf Ordonnance.NbMedicament = 0 Then
			If YPt <= Ordonnance.TopNonAld Then
				CalculPt = -2
			Else
				CalculPt = -5
			End If
		Else
			If YPt < Ordonnance.Medicament(0).Top Then
				CalculPt = -2
			Else
				Dim i As Short
				' The search starts at PtAscenseur, so earlier entries are never returned; if
				' PtAscenseur is at or past NbMedicament the loop does not run and the result is
				' -5.
				For i = Ordonnance.PtAscenseur To Ordonnance.NbMedicament - 1
					If YPt <= Ordonnance.Medicament(i).Top + Ordonnance.Medicament(i).hauteur Then Exit For
				Next

				If i < Ordonnance.NbMedicament Then
					CalculPt = i
				Else
					' hors limite
					CalculPt = -5
				End If
			End If
		End If
	End Function
	''' <summary>
	''' Starts from RazPosoSemp. Version 1 holds full unit records decoded by DecompUniteSemp, whose
	''' NumUnite is copied to the matching Num field. Version 2 holds only unit numbers, leaving the
	''' unit records at their reset values.
	''' </summary>
	Public Sub DeCompPosoSemp(ByRef sPosoSemp As String, ByRef PosoSemp As TypePosoSemp)

		Dim s, SRef As String

		' modif du 04 12 2007

		If Not FlgDev Then
			' The trap is set only outside dev mode, so with FlgDev a malformed string raises its
			' error where it occurs.
			On Error GoTo gestionErreur
		End If

		PosoSemp = RazPosoSemp
		Dim CaseExtret As Short
		s = sPosoSemp
		CaseExtret = StringUtil.ExtrNum(s)

		Select Case CaseExtret
			Case 1
				PosoSemp.FlgValide = StringUtil.ExtrBool(s)
				PosoSemp.QuantitePosoSemp = StringUtil.ExtrNum(s)
				DecompUniteSemp(StringUtil.Extr(s), PosoSemp.UniteQuantite)
				PosoSemp.LibelleFrequenceSemp = StringUtil.Extr(s)
				PosoSemp.FrequencePosoSemp = StringUtil.Extr(s)
				DecompUniteSemp(StringUtil.Extr(s), PosoSemp.UniteFrequence)
				PosoSemp.DureePosoSemp = StringUtil.Extr(s)
				DecompUniteSemp(StringUtil.Extr(s), PosoSemp.UniteDuree)
				PosoSemp.NumUniteQuantite = PosoSemp.UniteQuantite.NumUnite
				PosoSemp.NumUniteFrequence = PosoSemp.UniteFrequence.NumUnite
				PosoSemp.NumUniteDuree = PosoSemp.UniteDuree.NumUnite
			Case 2
				PosoSemp.QuantitePosoSemp = StringUtil.ExtrNum(s)
				PosoSemp.NumUniteQuantite = StringUtil.ExtrNum(s)
				PosoSemp.LibelleFrequenceSemp = StringUtil.Extr(s)
				PosoSemp.FrequencePosoSemp = StringUtil.Extr(s)
				PosoSemp.NumUniteFrequence = StringUtil.ExtrNum(s)
				PosoSemp.DureePosoSemp = StringUtil.Extr(s)
				PosoSemp.NumUniteDuree = StringUtil.ExtrNum(s)
			Case Else
				StopDev("Erreur Case dans DeCompPosoSemp: " & CaseExtret)
		End Select

' Reached after decoding as well as on error; the check compares the input with CompPosoSemp's
' re-encoding.
gestionErreur:

		If FlgControleDecomp Then
			SRef = CompPosoSemp(PosoSemp, Left(sPosoSemp, 1))
			stopdevDifferenceString(sPosoSemp, SRef)
		End If
	End Sub

	''' <summary>
	''' Version 1 carries NumVoie, CodeVoie and LibelleVoie; as in DeCompPosoSemp, no error trap is
	''' set when FlgDev is on.
	''' </summary>
	Public Sub DecompVoie(ByRef sVoie As String, ByRef Voie As TypeVoie)

		Dim CaseExtret As Short
		Dim s, SRef As String

		' modif du 04 12 2007

		If Not FlgDev Then
			On Error GoTo gestionErreur
		End If

		Voie = RazVoie

		s = sVoie
		CaseExtret = StringUtil.ExtrNum(s)

		Select Case CaseExtret
			Case 1
				Voie.NumVoie = StringUtil.ExtrNum(s)
				Voie.CodeVoie = StringUtil.Extr(s)
				Voie.LibelleVoie = StringUtil.Extr(s)
			Case Else
				StopDev("Erreur Case dans DecompVoie: " & CaseExtret)
		End Select

gestionErreur:


		If FlgControleDecomp Then
			SRef = CompVoie(Voie, Left(sVoie, 1))
			stopdevDifferenceString(sVoie, SRef)
		End If


	End Sub
	''' <summary>
	''' Unlike DecompVoie, the error trap is set whether or not FlgDev is on.
	''' </summary>
	Public Sub DecompEpp(ByRef Sepp As String, ByRef Epp As TypeEpp)


		Dim CaseExtret As Short
		Dim s, SRef As String


		' modif du 04 12 2007

		On Error GoTo gestionErreur

		Epp = RazEpp

		s = Sepp
		CaseExtret = StringUtil.ExtrNum(s)

		Select Case CaseExtret
			Case 1
				Epp.Type = StringUtil.ExtrNum(s)
				Epp.LibelleType = StringUtil.Extr(s)
				Epp.BorneInf = StringUtil.ExtrNum(s)
				Epp.BorneSup = StringUtil.ExtrNum(s)
				Epp.CodeUniteBorne = StringUtil.Extr(s)
				Epp.LibelleUniteBorne = StringUtil.Extr(s)
				Epp.TypeDescripteur = StringUtil.Extr(s)
				Epp.LibelleTypeDescripteur = StringUtil.Extr(s)
			Case Else
				StopDev("")
		End Select

gestionErreur:

		If FlgControleDecomp Then
			SRef = CompEpp(Epp, Left(Sepp, 1))
			stopdevDifferenceString(Sepp, SRef)
		End If

	End Sub
	''' <summary>
	''' Writes only what DeCompTableauK cannot rebuild: column 0 for rows 0 to Nbk, then the cells
	''' below the diagonal from row 2. For Nbk = 3: k(0,0), k(1,0), k(2,0), k(3,0), then k(2,1),
	''' k(3,1), k(3,2).
	''' </summary>
	Public Function CompTableauK(ByRef Nbk As Integer, ByRef k(,) As Double, ByRef sep As String) As String


		Dim i, j As Short
		Dim sRet As String

		sRet = sep & 1 & sep & Nbk & sep
		For i = 0 To Nbk
			sRet = sRet & k(i, 0) & sep
		Next

		For i = 2 To Nbk
			For j = 1 To i - 1
				sRet = sRet & k(i, j) & sep
			Next
		Next

		CompTableauK = sRet

	End Function
	''' <summary>
	''' Returns True once decoding completes, or the control check's result when FlgControleDecomp
	''' is set; any error jumps to the handler and leaves False.
	''' </summary>
	Public Function DeCompTableauK(ByRef sTableauK As String, ByRef Nbk As Integer, ByRef k(,) As Double) As Boolean


		Dim i, j As Short
		Dim CaseExtret As Short
		Dim s, SRef As String

		DeCompTableauK = False


		' modif du 04 12 2007
		On Error GoTo gestionErreur

		Nbk = 0
		k = Nothing

		' The matrix is always 21 by 21, so an Nbk above 20 raises an index error and the function
		' returns False.
		ReDim k(20, 20)

		s = sTableauK
		CaseExtret = StringUtil.ExtrNum(s)

		Select Case CaseExtret
			Case 1
				Nbk = StringUtil.ExtrNum(s)
				For i = 0 To Nbk
					' The diagonal is set before k(i,0) is read, so k(0,0) ends up holding the
					' read value, not 1.
					k(i, i) = 1
					k(i, 0) = StringUtil.ExtrNum(s)
					' Column 0 is mirrored into row 0 unchanged, not inverted.
					k(0, i) = k(i, 0)
				Next i

				For i = 2 To Nbk
					For j = 1 To i - 1
						k(i, j) = StringUtil.ExtrNum(s)
						' The upper cell is the reciprocal of the lower: k(2,1) = 4 gives k(1,2) =
						' 0.25. A stored 0 maps to 1 instead of an infinite ratio.
						If k(i, j) = 0 Then
							k(j, i) = 1
						Else
							k(j, i) = 1 / k(i, j)
						End If
					Next j
				Next i
			Case Else
				StopDev("")
		End Select

		DeCompTableauK = True
		If FlgControleDecomp Then
			SRef = CompTableauK(Nbk, k, Left(sTableauK, 1))
			DeCompTableauK = stopdevDifferenceString(sTableauK, SRef)
		End If

		Exit Function

gestionErreur:

		Exit Function

	End Function

	''' <summary>
	''' Version tag 2, then a second field: 2 when vidal.VidalLibrary is set, else FlgMedEnVersion8
	''' as text. That flag alone picks the full layout or the short one.
	''' </summary>
	Public Function CompMedicament(ByRef Medicament As TypeMedicament, ByRef sep As String) As String

		Dim sRet As String
		Dim sSsPart1, Sep2 As String

		Sep2 = SepSuivant(sep)

		sRet = sep & 2 & sep

		If vidal.VidalLibrary Then
			' vidal : toujours version 2
			Dim Version As Object = 2
			sRet = sRet & Version & sep
		Else
			sRet = sRet & Medicament.FlgMedEnVersion8 & sep
		End If

		If Medicament.FlgMedEnVersion8 Then
			' Scalar fields share one sub-part separated by Sep2; fields carry no names, so
			' inserting one mid-list shifts every later field, while fields added at the end keep
			' earlier positions unchanged.
			sSsPart1 = Sep2
			sSsPart1 = sSsPart1 & Medicament.NumMed & Sep2 & Medicament.TypeBase & Sep2 & Medicament.LibellePublicMed & Sep2
			sSsPart1 = sSsPart1 & Medicament.NumUv & Sep2 & Medicament.CodeRegroupement & Sep2 & Medicament.LibelleUv & Sep2 & Medicament.prix & Sep2 & Medicament.NbUcdParUv & Sep2 & Medicament.PrixUcdUv & Sep2
			sSsPart1 = sSsPart1 & Medicament.CodeSpecialiteGlobal & Sep2 & Medicament.LibellePublicSpecialite & Sep2 & Medicament.CodeClasseATC & Sep2 & Medicament.LibelleClasseATC & Sep2
			sSsPart1 = sSsPart1 & Medicament.FlgPsychotrope & Sep2 & Medicament.FlgDopant & Sep2 & Medicament.FlgPasDonneeTherapeutique & Sep2
			sSsPart1 = sSsPart1 & Medicament.NumVigilance & Sep2 & Medicament.LibelleVigilance & Sep2 & Medicament.CommentaireVigilance & Sep2
			sSsPart1 = sSsPart1 & Medicament.PrixUcdSpecialite & Sep2 & Medicament.NbUnitePrise & Sep2 & Medicament.PrixRmbt & Sep2
			sSsPart1 = sSsPart1 & Medicament.LibelleRegimePrix & Sep2 & Medicament.LibelleModeRmbt & Sep2
			' The leading extra Sep2 leaves an empty field between LibelleModeRmbt and LibelleDci,
			' and the doubled Sep2 after DateMaj leaves another; both hold positions.
			sSsPart1 = sSsPart1 & Sep2 & Medicament.LibelleDci & Sep2 & Medicament.LibelleDosage & Sep2
			sSsPart1 = sSsPart1 & Medicament.FlgPrescriptionRestreinte & Sep2 & Medicament.LibellePrescriptionRestreinte & Sep2
			sSsPart1 = sSsPart1 & Medicament.NbBoiteCalcule & Sep2 & Medicament.PrixPosologie & Sep2 & Medicament.PrixRmbtPosologie & Sep2 & Medicament.DateMaj & Sep2 & Sep2
			sSsPart1 = sSsPart1 & Medicament.FlgSpecialiteDCI & Sep2		 ' modif du 22 06 2010
			sSsPart1 = sSsPart1 & Medicament.LibelleMed & Sep2		' Modif du 29 09 2017
			sSsPart1 = sSsPart1 & Medicament.FlgcChronique & Sep2
			sSsPart1 = sSsPart1 & Medicament.CIPACL13 & Sep2
			sSsPart1 = sSsPart1 & Medicament.FlgSurveillanceRenforcee & Sep2	'modif du 20 10 2024
			sSsPart1 = sSsPart1 & Medicament.BaseMed & Sep2
			sSsPart1 = sSsPart1 & Medicament.FlgStupefiant & Sep2	'modif du 13 11 2024

			sRet = sRet & sSsPart1 & sep

			' Each nested structure is built by its own Comp routine with SepSuivant(sep) as
			' separator and closed by sep, so the order of these sections is part of the layout.
			sRet = sRet & CompPosologie(Medicament.Posologie, SepSuivant(sep)) & sep
			sRet = sRet & Medicament.NumForme & sep
			sRet = sRet & CompTableauClasse(Medicament.NbSubstanceActive, Medicament.SubstanceActive, SepSuivant(sep)) & sep
			sRet = sRet & CompTableauClasse(Medicament.NbClasseInteractions, Medicament.ClasseInteraction, SepSuivant(sep)) & sep

			sRet = sRet & CompTableauClasse(Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed, SepSuivant(sep)) & sep
			sRet = sRet & CompTableauUnite(Medicament.NbUniteQuantite, Medicament.UniteQuantite, SepSuivant(sep)) & sep
			sRet = sRet & CompTableauPosologieSemp(Medicament.NbPosologieSemp, Medicament.PosologieSemp, SepSuivant(sep)) & sep

			sRet = sRet & CompTableauVoie(Medicament.NbVoie, Medicament.Voie, SepSuivant(sep)) & sep

			sRet = sRet & CompTableauProduit(Medicament.NbProduit, Medicament.produit, SepSuivant(sep)) & sep

			sRet = sRet & CompTableauClasse(Medicament.NbExcipient, Medicament.Excipient, SepSuivant(sep)) & sep
			sRet = sRet & CompUnite(Medicament.UnitePrise, SepSuivant(sep)) & sep
			sRet = sRet & CompTableauClasse(Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed, SepSuivant(sep)) & sep

			' The k matrix is embedded exactly as CompTableauK writes it, its own version and
			' count included.
			sRet = sRet & CompTableauK(Medicament.Nbk, Medicament.k, SepSuivant(sep)) & sep

			' modif du 08 05 2006
			sRet = sRet & Medicament.TypeMedicamentSpecial & sep
			sRet = sRet & Medicament.CodeRef13 & sep
			sRet = sRet & Medicament.CodeMedicabase & sep
			sRet = sRet & Medicament.FlgLie & sep
			sRet = sRet & Medicament.FlgSuivant & sep
		Else
			' Short layout: only number, base type, public label and the posology.
			Dim SsPart1 As String

			SsPart1 = Sep2
			SsPart1 = SsPart1 & Medicament.NumMed & Sep2 & Medicament.TypeBase & Sep2 & Medicament.LibellePublicMed & Sep2
			sRet = sRet & SsPart1 & sep

			sRet = sRet & CompPosologie(Medicament.Posologie, SepSuivant(sep)) & sep

		End If

		CompMedicament = sRet

	End Function

#End Region


#Region "Fonctions publiques"

#End Region


End Module
