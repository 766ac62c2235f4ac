' Looks up dosage units in the drug database and fills drug pick lists by substance or by
' therapeutic intention. Symbol and label lookups resolve a unit number from table t24 and pass it
' to LectureUniteParNum, which builds the full unit record including its reference unit and a
' quantity label. The two list searches clear the given ListBox, pick a query by idTypeMedLoc, and
' add one VB6.ListBoxItem per row with the row's num as item data. Option Compare Text makes every
' string = and <> comparison here case-insensitive.
Option Compare Text

Imports DMPLibrary
Imports CTRLTeltarex
Imports Microsoft.VisualBasic.Strings
Imports Microsoft.VisualBasic.Compatibility
Imports System.Security.Cryptography
Imports Vidal.ObjMetier
Imports System.Runtime.InteropServices

Partial Friend Class VidalOrdonnanceIntegre
	Implements Vidal_interface


	Public Function LectureUniteParSymbole(ByRef LibelleSymbole As String) As BBasFrmOrdonnance.TypeUnite Implements Vidal_interface.LectureUniteParSymbole
		Dim NumPlace As Integer
		Dim Unite As BBasFrmOrdonnance.TypeUnite
		Dim rs As DAO.Recordset

		' Starts from a cleared unit, so a missing symbol or any exception in the query returns
		' that cleared value.
		Unite = BBasFrmOrdonnance.razUnite()
		Dim LibelleSymbolePlace As String = LibelleSymbole
		' Both spellings resolve to the same t24 row, so "UI anti-Xa" is looked up as plain "UI".
		If LibelleSymbolePlace = "UI anti-Xa" Then LibelleSymbolePlace = "UI"
		' Apostrophes become spaces before the symbol is embedded in the SQL text.
		LibelleSymbolePlace = Teltarex.BasChaine.RemplaceChaine(LibelleSymbolePlace, "'", " ")
		Try
			rs = BasCommun.db_med.OpenRecordset("SELECT f0 FROM t24 where f4 = '" & LibelleSymbolePlace & "'")
			' StopDev is called when the symbol matches several rows; the first row is still used.
			If rs.RecordCount > 1 Then
				Teleservices.fonctionsCommunes.StopDev("")
			End If
			If rs.RecordCount > 0 Then
				Unite = LectureUniteParNum(rs.Fields("f0").Value)
			End If
			rs.Close()
			rs = Nothing
		Catch ex As Exception
			Dim Aquoi As Exception = ex

		End Try

		Return Unite
	End Function

	''' <summary>
	''' Tries the label against t24 columns f1, f5, f6, f7 and then the symbol column f4, stopping
	''' at the first column with a match. Each failed recordset is closed before the next query
	''' replaces it. If nothing matches, a label starting with "seringue" or "comprimé" falls back
	''' to that bare word in f1, so "comprimé pelliculé" resolves to the "comprimé" unit. The first
	''' matching row's f0 is passed to LectureUniteParNum.
	''' </summary>
	Public Function LectureUniteParLibelle(ByVal LibelleUnite As String) As BBasFrmOrdonnance.TypeUnite Implements Vidal_interface.LectureUniteParLibelle
		Dim rs As DAO.Recordset
		Dim Libelle As String

		Libelle = Teltarex.BasChaine.RemplaceChaine(LibelleUnite, "'", " ")
		rs = basSQL.SqlSelect(BasCommun.db_med, "t24", "f1 = '" & Libelle & "'", "", "", "", "", 0, False)
		If rs.RecordCount = 0 Then
			rs.Close()
			rs = Nothing
			rs = basSQL.SqlSelect(BasCommun.db_med, "t24", "f5 = '" & Libelle & "'", "", "", "", "", 0, False)
		End If
		If rs.RecordCount = 0 Then
			rs.Close()
			rs = Nothing
			rs = basSQL.SqlSelect(BasCommun.db_med, "t24", "f6 = '" & Libelle & "'", "", "", "", "", 0, False)
		End If
		If rs.RecordCount = 0 Then
			rs.Close()
			rs = Nothing
			rs = basSQL.SqlSelect(BasCommun.db_med, "t24", "f7 = '" & Libelle & "'", "", "", "", "", 0, False)
		End If
		If rs.RecordCount = 0 Then
			rs.Close()
			rs = Nothing
			rs = basSQL.SqlSelect(BasCommun.db_med, "t24", "f4 = '" & Libelle & "'", "", "", "", "", 0, False)
		End If
		If rs.RecordCount = 0 Then
			' InStr returns 1 only when the label begins with the word; a match further inside the
			' label does not trigger the fallback.
			If InStr(Libelle, "seringue", CompareMethod.Text) = 1 Then
				rs.Close()
				rs = Nothing
				rs = basSQL.SqlSelect(BasCommun.db_med, "t24", "f1 = 'seringue'", "", "", "", "", 0, False)
			End If
			If InStr(Libelle, "comprimé", CompareMethod.Text) = 1 Then
				rs.Close()
				rs = Nothing
				rs = basSQL.SqlSelect(BasCommun.db_med, "t24", "f1 = 'comprimé'", "", "", "", "", 0, False)
			End If
		End If
		If rs.RecordCount > 0 Then
			LectureUniteParLibelle = LectureUniteParNum(rs.Fields("f0").Value)
		Else
			LectureUniteParLibelle = BBasFrmOrdonnance.razUnite()
		End If
		rs.Close()
		rs = Nothing

	End Function

	''' <summary>
	''' Builds a unit record from its number. Numbers below debutUnitesPersonnelles are read from
	''' t24 together with their reference unit. Higher numbers are read from PosoUnite, where the
	''' unit is its own reference.
	''' </summary>
	Public Function LectureUniteParNum(ByVal NumUnite As Object) As BBasFrmOrdonnance.TypeUnite Implements Vidal_interface.LectureUniteParNum

		Dim UniteParam As BBasFrmOrdonnance.TypeUnite
		Dim rs As DAO.Recordset
		Dim Unite As DAO.Recordset
		Dim Place As String

		UniteParam = BBasFrmOrdonnance.razUnite()
		' A null database value is treated as unit 0, and unit 0 returns a cleared record rather
		' than one that keeps the number.
		If IsDBNull(NumUnite) Then NumUnite = 0
		UniteParam.NumUnite = NumUnite
		If UniteParam.NumUnite = 0 Then
			LectureUniteParNum = BBasFrmOrdonnance.razUnite()
			Exit Function
		End If

		If UniteParam.NumUnite < BBasFrmOrdonnance.debutUnitesPersonnelles Then
			rs = basSQL.SqlSelect(BasCommun.db_med, "t24", "WHERE f0 = " & UniteParam.NumUnite & "", "", "", "", "", 0, False)
			If Not rs Is Nothing Then
				' StopDev is called unless exactly one row matches; with zero rows, FlgValide
				' stays False and the labels stay cleared.
				If rs.RecordCount <> 1 Then
					Teleservices.fonctionsCommunes.StopDev("")
				End If
				If rs.RecordCount > 0 Then
					UniteParam.FlgValide = True
					UniteParam.libelle = rs.Fields("f6").Value
					' A null plural label falls back to the singular label, and a null symbol
					' becomes an empty string.
					UniteParam.libellePluriel = BasSysteme.RemplaceNull(rs.Fields("f7").Value, UniteParam.libelle)
					UniteParam.Symbole = BasSysteme.RemplaceNull(rs.Fields("f4").Value, "")
					' Above 10000, f2 is stored as the ratio itself. Otherwise f2 is an exponent
					' of ten, so f2 = -3 gives OrdreGrandeur 0.001.
					If UniteParam.NumUnite > 10000 Then
						UniteParam.OrdreGrandeur = rs.Fields("f2").Value
					Else
						UniteParam.OrdreGrandeur = (10 ^ rs.Fields("f2").Value)
					End If
					UniteParam.NumUniteReference = rs.Fields("f3").Value
					Unite = basSQL.SqlSelect(BasCommun.db_med, "t24", "WHERE f0 = " & UniteParam.NumUniteReference & "", "", "", "", "", 0, False)
					If Not Unite Is Nothing Then
						If Unite.RecordCount <> 1 Then
							Teleservices.fonctionsCommunes.StopDev("")
						End If
						If Unite.RecordCount > 0 Then
							UniteParam.libelleReference = Unite.Fields("f1").Value
							UniteParam.LibelleReferencePluriel = BasSysteme.RemplaceNull(Unite.Fields("f5").Value, UniteParam.libelleReference)
							UniteParam.SymboleUniteReference = BasSysteme.RemplaceNull(Unite.Fields("f4").Value, "")
							' feminin is True only when f8 is "F" (case-insensitive); a null f8
							' counts as not feminine.
							UniteParam.feminin = IIf(BasSysteme.RemplaceNull(Unite.Fields("f8").Value, "") = "F", True, False)
							' StopDev is called if the reference unit itself has a non-zero f2.
							If Unite.Fields("f2").Value <> 0 Then
								Teleservices.fonctionsCommunes.StopDev("")
							End If
							' A capacity label is built only for units that differ from their
							' reference, as the ratio followed by the reference symbol.
							If UniteParam.NumUnite <> UniteParam.NumUniteReference Then
								Place = VB6.Format(UniteParam.OrdreGrandeur, "0.###")
								If Len(Place) > 0 Then
									' A trailing comma left by the "0.###" format is removed.
									If Right(Place, 1) = "," Or Right(Place, 1) = "," Then Place = Left(Place, Len(Place) - 1)
								End If
								If UniteParam.SymboleUniteReference <> "" Then UniteParam.LibelleContenance = Place & " " & UniteParam.SymboleUniteReference
								' Ratios below one litre are shown in millilitres. For example,
								' OrdreGrandeur 0.005 with symbol "l" gives 5, so the label is "5
								' ml".
								If UniteParam.SymboleUniteReference = "l" And UniteParam.OrdreGrandeur < 1 Then
									Place = VB6.Format(UniteParam.OrdreGrandeur * 1000, "0.###")
									If Len(Place) > 0 Then
										If Right(Place, 1) = "," Or Right(Place, 1) = "," Then Place = Left(Place, Len(Place) - 1)
									End If
									UniteParam.LibelleContenance = Place & " ml"
								End If
								' Ratio 0.001 in litres yields "1 ml", which is blanked here.
								' Milligram and microgram units never carry a capacity label.
								If UniteParam.LibelleContenance = "1 ml" Then UniteParam.LibelleContenance = ""
								If UniteParam.libelle = "milligramme" Then UniteParam.LibelleContenance = ""
								If UniteParam.libelle = "microgramme" Then UniteParam.LibelleContenance = ""
							End If
						End If
						Unite.Close()
						Unite = Nothing
					End If
					' StopDev is called when a unit is its own reference but its ratio is not 1.
					If UniteParam.NumUnite = UniteParam.NumUniteReference And UniteParam.OrdreGrandeur <> 1 Then
						Teleservices.fonctionsCommunes.StopDev("")
					End If
				End If

				rs.Close()
				rs = Nothing
			End If

		Else
			rs = basSQL.SelEnrNum(BasCommun.db_med, "PosoUnite", UniteParam.NumUnite)
			If rs.RecordCount > 0 Then
				' Personal units copy num, nom and nompluriel into both the unit and reference
				' fields. Symbol, ratio and FlgValide keep their cleared values.
				UniteParam.NumUnite = rs.Fields("num").Value
				UniteParam.libelle = rs.Fields("nom").Value
				UniteParam.libellePluriel = rs.Fields("nompluriel").Value
				UniteParam.NumUniteReference = rs.Fields("num").Value
				UniteParam.libelleReference = rs.Fields("nom").Value
				UniteParam.LibelleReferencePluriel = rs.Fields("nompluriel").Value
			End If
			rs.Close()
			rs = Nothing


		End If

		LectureUniteParNum = UniteParam

	End Function


	''' <summary>
	''' Returns the t39 rows for one code joined to t5B on t39.f3 = t5B.f0, which adds t5B.f2 to
	''' each row, sorted by t39.f1. Quotes in the code are doubled for the SQL literal.
	''' </summary>
	Private Function rRechercheProduitsDansUv(ByVal codeUv As String) As DAO.Recordset

		Dim Critere As String
		Dim Synthese As String
		Dim jointure As String
		Dim Champs As String
		Dim Tri As String

		Champs = "t39.* , t5b.f2 "
		jointure = "( t39"
		jointure = jointure & " inner JOIN t5B ON ( t39.f3 = t5B.f0 ) ) "

		Critere = "t39.f0 = '" & Replace(codeUv, "'", "''") & "'"
		Tri = "t39.f1"
		rRechercheProduitsDansUv = basSQL.SqlSelect(BasCommun.db_med, jointure, Critere, Tri, Champs, "", "", 0, False)

	End Function


	''' <summary>
	''' Returns t07 rows for one product, joined to t08 on both f0 and f1 and to t27 on f2. The left
	''' join to t1c keeps rows with no t1c match, with t1c.f1 null. Rows are sorted by t07.f1, f2
	''' and f3.
	''' </summary>
	Private Function rRechercheSubstancesDansProduit(ByVal CodeProduit As String) As DAO.Recordset

		Dim Critere As String
		Dim Tablej As String
		Dim Synthese As String
		Dim jointure As String
		Dim Champs As String
		Dim Tri As String

		Champs = "t07.*,t08.*,t1c.f1,t27.*"
		jointure = "( ( t07 inner join t08 on ((t07.f0 = t08.f0) and (t07.f1 = t08.f1)) ) inner join t27 on (t07.f2 = t27.f0) ) left join t1c on (t08.f2 = t1C.f0)  "

		Critere = "t07.f0 = '" & Replace(CodeProduit, "'", "''") & "'"
		Tri = "t07.f1,t07.f2,t07.f3"

		rRechercheSubstancesDansProduit = basSQL.SqlSelect(BasCommun.db_med, jointure, Critere, Tri, Champs, "", "", 0, False)

	End Function

	''' <summary>
	''' Fills the list with medicines containing a substance. The substance string is read from t54
	''' for NumSubstance and passed to the query chosen by idTypeMedLoc. The return value is the
	''' recordset's row count, so rows skipped as foreign or unpriced are still counted. An
	''' idTypeMedLoc outside 1 to 4 leaves the list empty and returns 0.
	''' </summary>
	Public Function RechercheMedicamentParSubstance(ByRef NumSubstance As Integer, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, Optional ByRef FlgTriPrix As Boolean = False) As Integer Implements Vidal_interface.RechercheMedicamentParSubstance
		Dim Indice As Integer
		Dim ChaineSubstance As String
		Dim RSSubstance As DAO.Recordset
		Dim RStypeSubstance As DAO.Recordset
		Dim i As Integer
		Dim TempoC As String
		Dim TempoS As String
		Dim TempoCt As String
		Dim RStypeElect As DAO.Recordset
		Dim RSMedicament As DAO.Recordset
		Dim nomMedoc As String
		Dim nbMedoc As Integer
		Dim Conditionnement As String
		Dim testMedicament As String
		Dim VarAtc As String
		liste.Items.Clear()
		liste.Tag = ""
		RechercheMedicamentParSubstance = 0
		nbMedoc = 0
		ChaineSubstance = basSQL.SelChampAvecNum(BasCommun.db_med, "t54", "f0", NumSubstance, False, False)


		If idTypeMedLoc = 3 Then
			RSMedicament = rRechercheMedicamentParSubstance(ChaineSubstance, 1)
			RechercheMedicamentParSubstance = RechercheMedicamentParSubstance + RSMedicament.RecordCount
			For i = 0 To RSMedicament.RecordCount - 1
				liste.Items.Add(New VB6.ListBoxItem(RSMedicament.Fields("t4b.f2").Value + "   ( DCI )", RSMedicament.Fields("num").Value))
				RSMedicament.MoveNext()
			Next

		ElseIf idTypeMedLoc = 2 Then
			RSMedicament = rRechercheMedicamentParSubstance(ChaineSubstance, 0)
			RechercheMedicamentParSubstance = RechercheMedicamentParSubstance + RSMedicament.RecordCount
			For i = 0 To RSMedicament.RecordCount - 1
				nomMedoc = RSMedicament.Fields("t4b.f2").Value
				' When both flags are set, the HOS prefix is added last, giving "   *** HOS ***
				' *** NC *** name".
				If RSMedicament.Fields("fRetire").Value Then nomMedoc = "   *** NC *** " & nomMedoc
				If RSMedicament.Fields("fHopital").Value Then nomMedoc = "   *** HOS ***" & nomMedoc

				liste.Items.Add(New VB6.ListBoxItem(nomMedoc, RSMedicament.Fields("num").Value))

				RSMedicament.MoveNext()
			Next

		ElseIf idTypeMedLoc = 1 Or idTypeMedLoc = 4 Then
			RSMedicament = rRechercheUVParSubstance(ChaineSubstance, FlgTriPrix, 0)
			RechercheMedicamentParSubstance = RechercheMedicamentParSubstance + RSMedicament.RecordCount
			For i = 0 To RSMedicament.RecordCount - 1
				nomMedoc = RSMedicament.Fields("f3").Value

				If RSMedicament.Fields("fRetire").Value Then nomMedoc = "   *** NC *** " & nomMedoc
				If RSMedicament.Fields("fHopital").Value Then nomMedoc = "   *** HOS ***" & nomMedoc
				' With price sorting, a positive fprixucd is appended with four decimals, e.g.
				' 0.12345 becomes " ( 0.1235 € )". MedicamentEtranger then tests this decorated
				' name.
				If FlgTriPrix And RSMedicament.Fields("fprixucd").Value > 0 Then nomMedoc = nomMedoc & " ( " & VB6.Format(RSMedicament.Fields("fprixucd").Value, "0.0000") & " € )"

				If Not BBasFrmOrdonnance.MedicamentEtranger(nomMedoc) Then
					' The first pass adds only priced rows when FlgTriPrix is set. The second pass
					' below re-reads the recordset from the start and appends the unpriced ones,
					' so priced medicines always come first.
					If Not FlgTriPrix Or RSMedicament.Fields("fprixucd").Value > 0 Then
						liste.Items.Add(New VB6.ListBoxItem(nomMedoc, RSMedicament.Fields("num").Value))
					End If
				End If

				RSMedicament.MoveNext()
			Next
			'Medicaments sans prix
			If FlgTriPrix Then
				If RSMedicament.RecordCount > 0 Then RSMedicament.MoveFirst()
				For i = 0 To RSMedicament.RecordCount - 1
					nomMedoc = RSMedicament.Fields("f3").Value

					If RSMedicament.Fields("fRetire").Value Then nomMedoc = "   *** NC *** " & nomMedoc
					If RSMedicament.Fields("fHopital").Value Then nomMedoc = "   *** HOS ***" & nomMedoc

					If RSMedicament.Fields("fprixucd").Value = 0 And Not BBasFrmOrdonnance.MedicamentEtranger(nomMedoc) Then
						liste.Items.Add(New VB6.ListBoxItem(nomMedoc, RSMedicament.Fields("num").Value))
					End If
					RSMedicament.MoveNext()
				Next
			End If
		End If
		' RSMedicament is Nothing when no branch ran.
		If Not RSMedicament Is Nothing Then RSMedicament.Close()


	End Function

	''' <summary>
	''' Like RechercheMedicamentParSubstance, but the queries can return several rows per medicine.
	''' Rows whose num equals the previous row's are skipped, so only consecutive duplicates are
	''' removed. Unlike the substance search, it returns the number of items actually added.
	''' </summary>
	Public Function RechercheMedicamentParIntentionTherapeutique(ByRef NumIntentionTherapeutique As Integer, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, Optional ByRef FlgTriPrix As Boolean = False) As Integer Implements Vidal_interface.RechercheMedicamentParIntentionTherapeutique
		Dim RSMedicament As DAO.Recordset
		Dim i As Integer
		Dim nbMedoc As Integer
		Dim NumMedoc As Integer
		Dim nomMedoc As String
		liste.Items.Clear()

		nbMedoc = 0
		If idTypeMedLoc = 3 Then
			RSMedicament = rRechercheMedicamentParIntentionTherapeutique(NumIntentionTherapeutique, 1)
			NumMedoc = 0
			For i = 0 To RSMedicament.RecordCount - 1
				If NumMedoc <> RSMedicament.Fields("num").Value Then
					liste.Items.Add(New VB6.ListBoxItem(RSMedicament.Fields("f2").Value + "   ( DCI )", RSMedicament.Fields("num").Value))
					NumMedoc = RSMedicament.Fields("num").Value
					nbMedoc = nbMedoc + 1
				End If
				RSMedicament.MoveNext()
			Next

		ElseIf idTypeMedLoc = 2 Then
			RSMedicament = rRechercheMedicamentParIntentionTherapeutique(NumIntentionTherapeutique, 0)
			NumMedoc = 0
			For i = 0 To RSMedicament.RecordCount - 1
				' In this branch NumMedoc is updated only when an item is added, so every row of a
				' medicine rejected as foreign is checked again.
				If NumMedoc <> RSMedicament.Fields("num").Value Then
					nomMedoc = RSMedicament.Fields("f2").Value
					If RSMedicament.Fields("fRetire").Value Then nomMedoc = "   *** NC *** " & nomMedoc
					If RSMedicament.Fields("fHopital").Value Then nomMedoc = "   *** HOS ***" & nomMedoc

					If Not BBasFrmOrdonnance.MedicamentEtranger(nomMedoc) Then
						liste.Items.Add(New VB6.ListBoxItem(nomMedoc, Val(RSMedicament.Fields("num").Value)))
						NumMedoc = RSMedicament.Fields("num").Value
						nbMedoc = nbMedoc + 1
					End If

				End If
				RSMedicament.MoveNext()
			Next


		ElseIf idTypeMedLoc = 1 Or idTypeMedLoc = 4 Then
			RSMedicament = rRechercheUVParIntentionTherapeutique(NumIntentionTherapeutique, FlgTriPrix)
			NumMedoc = 0
			For i = 0 To RSMedicament.RecordCount - 1
				If NumMedoc <> RSMedicament.Fields("num").Value Then
					nomMedoc = RSMedicament.Fields("f3").Value

					If RSMedicament.Fields("fRetire").Value Then nomMedoc = "   *** NC *** " & nomMedoc
					If RSMedicament.Fields("fHopital").Value Then nomMedoc = "   *** HOS ***" & nomMedoc
					If FlgTriPrix And RSMedicament.Fields("fprixucd").Value > 0 Then nomMedoc = nomMedoc & " ( " & VB6.Format(RSMedicament.Fields("fprixucd").Value, "0.0000") & " € )"
					If Not BBasFrmOrdonnance.MedicamentEtranger(nomMedoc) Then
						If Not FlgTriPrix Or RSMedicament.Fields("fprixucd").Value > 0 Then
							liste.Items.Add(New VB6.ListBoxItem(nomMedoc, RSMedicament.Fields("num").Value))
							nbMedoc = nbMedoc + 1
						End If
					End If
				End If
				' NumMedoc is updated after every row, so a medicine filtered out on its first row
				' is not retried on its following rows.
				NumMedoc = RSMedicament.Fields("num").Value
				RSMedicament.MoveNext()
			Next

			' The second pass appends only unpriced medicines, using the same
			' consecutive-duplicate rule after resetting NumMedoc.
			If FlgTriPrix Then
				If RSMedicament.RecordCount > 0 Then RSMedicament.MoveFirst()
				NumMedoc = 0
				For i = 0 To RSMedicament.RecordCount - 1
					If NumMedoc <> RSMedicament.Fields("num").Value Then
						nomMedoc = RSMedicament.Fields("f3").Value

						If RSMedicament.Fields("fRetire").Value Then nomMedoc = "   *** NC *** " & nomMedoc
						If RSMedicament.Fields("fHopital").Value Then nomMedoc = "   *** HOS ***" & nomMedoc

						If Not BBasFrmOrdonnance.MedicamentEtranger(nomMedoc) Then
							If RSMedicament.Fields("fprixucd").Value = 0 Then
								liste.Items.Add(New VB6.ListBoxItem(nomMedoc, RSMedicament.Fields("num").Value))
								nbMedoc = nbMedoc + 1
							End If
						End If
					End If
					NumMedoc = RSMedicament.Fields("num").Value
					RSMedicament.MoveNext()
				Next
			End If

		End If
		If Not RSMedicament Is Nothing Then RSMedicament.Close()
		RechercheMedicamentParIntentionTherapeutique = nbMedoc

	End Function


End Class
