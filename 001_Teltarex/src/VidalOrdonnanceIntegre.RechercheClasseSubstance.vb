' Turns database queries into list-box entries for the prescription screen, each entry holding the
' row's num key as item data. The public searches by class label, class id and therapeutic
' intention pick a query by product type, walk the DAO recordset with RecordCount-bounded loops
' and MoveNext, and return a count. The private r functions assemble FROM, WHERE and ORDER BY
' strings for basSQL.SqlSelect on db_med. Where they insert a text argument they double its
' apostrophes, and they append shared filters from CalculswProduit or AjouteTablesw with swChoix.
' ModifieHomeophatie rewrites class codes in a given database. Option Compare Text makes string
' comparisons here, such as the empty-search test, case-insensitive.
Option Compare Text

#Region "Imports"
Imports BBasFrmOrdonnance
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
#End Region ' Imports

Partial Friend Class VidalOrdonnanceIntegre
	Implements Vidal_interface
	'Recherche des specialites rattachees a une classe VIDAL
	Public Function RechercheMedicamentParClasse(ByRef classe As String, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, ByVal triParPrixUCD As Boolean) As Integer Implements Vidal_interface.RechercheMedicamentParClasse
		
		' Only the three handled product types assign rs; any other idTypeMedLoc leaves it
		' Nothing, which the check before Close relies on.
		Dim rs As DAO.Recordset
		Dim iRc As Integer
		Dim i As Integer
		Dim sMedicOK As String
		' Clearing first means every call replaces earlier results, even when the type matches no
		' branch and 0 is returned.
		liste.Items.Clear()
		
		iRc = 0
		
		'Mode medicament
		If idTypeMedLoc = BasCommun.DotnetTYPEMEDICAMENT Then
			
			' Medication mode passes 1 and syringe mode passes 0 as the second argument; both
			' modes read f2, fa and num from the result.
			rs = rRechercheMedicamentParClasse(classe, 1)
			' The count returned is the number of recordset rows, not of items added; in
			' price-sorted GA mode a row is added in at most one of the two passes, but every row
			' is still counted.
			iRc = iRc + rs.RecordCount
			For i = 0 To rs.RecordCount - 1
				' With f2 "A" and fa "B" the entry reads "A ( B )   ( DCI )"; num becomes the item
				' data used to identify the selection.
				liste.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(rs.Fields("f2").Value + " ( " + rs.Fields("fa").Value + " )   ( DCI )", rs.Fields("num").Value))
				rs.MoveNext()
			Next i
			
		ElseIf idTypeMedLoc = BasCommun.DotnetTYPESERINGUE Then 
			'Mode seringue
			rs = rRechercheMedicamentParClasse(classe, 0)
			iRc = iRc + rs.RecordCount
			For i = 0 To rs.RecordCount - 1
				sMedicOK = rs.Fields("f2").Value
				' The NC marker is prefixed first and HOS second, so a row with both flags reads "
				' *** HOS ***   *** NC *** name"; the HOS marker has no trailing space of its own.
				If rs.Fields("fRetire").Value Then
					sMedicOK = "   *** NC *** " & sMedicOK
				End If
				If rs.Fields("fHopital").Value Then
					sMedicOK = "   *** HOS ***" & sMedicOK
				End If
				liste.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sMedicOK & " ( " + rs.Fields("fa").Value + " )", rs.Fields("num").Value))
				rs.MoveNext()
			Next i
			
		Else
			'Mode GA,
			If ((idTypeMedLoc = BasCommun.DotnetTYPEGENERALEANESTHESIE) Or (idTypeMedLoc = BasCommun.DotnetTYPEGENERALEANALGESIE)) Then
				
				' The query sorts by fPrixUcd then fg when triParPrixUCD is set, so zero-priced
				' rows come first in the recordset.
				rs = rRechercheUVParClasse(classe, triParPrixUCD)
				iRc = iRc + rs.RecordCount
				
				'Boucle 1 pour parcourir les uv à prix renseigné
				For i = 0 To rs.RecordCount - 1
					' When sorting by price, this first pass keeps only rows with a price above
					' zero; zero-priced rows are held back for the second pass so the list shows
					' priced units cheapest first. Prices 0, 1.2 and 3.5 give the order 1.2, 3.5,
					' then 0. Without sorting, every row is added here.
					If ((Not triParPrixUCD) Or (rs.Fields("fprixucd").Value > 0)) Then
						
						sMedicOK = rs.Fields("fg").Value
						If rs.Fields("fRetire").Value Then
							sMedicOK = "   *** NC *** " & sMedicOK
						End If
						If rs.Fields("fHopital").Value Then
							sMedicOK = "   *** HOS ***" & sMedicOK
						End If
						If triParPrixUCD Then
							' A price of 1.5 shows as " ( 1.5000 € )".
							sMedicOK = sMedicOK & " ( " & VB6.Format(rs.Fields("fprixucd").Value, "0.0000") & " € )"
						End If
						' Under FlgDev the num key is also shown in the label.
						If Teleservices.fonctionsCommunes.FlgDev Then
							sMedicOK = sMedicOK & "   (" & CStr(rs.Fields("num").Value) & ")"
						End If
						
						liste.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sMedicOK, rs.Fields("num").Value))
					End If
					rs.MoveNext()
				Next i
				'Si tri par prix, alors on ajoute à la fin les UV sans prix renseigné
				If triParPrixUCD Then
					' MoveFirst raises an error on an empty DAO recordset, hence the guard before
					' rewinding for the second pass.
					If rs.RecordCount > 0 Then
						rs.MoveFirst()
					End If
					For i = 0 To rs.RecordCount - 1
						' Second pass: zero-priced rows go at the end with no price suffix.
						If rs.Fields("fprixucd").Value = 0 Then
							sMedicOK = rs.Fields("fg").Value
							If rs.Fields("fRetire").Value Then
								sMedicOK = "   *** NC *** " & sMedicOK
							End If
							If rs.Fields("fHopital").Value Then
								sMedicOK = "   *** HOS ***" & sMedicOK
							End If
							If Teleservices.fonctionsCommunes.FlgDev Then
								sMedicOK = sMedicOK & "   (" & CStr(rs.Fields("num").Value) & ")"
							End If
							liste.Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(sMedicOK, rs.Fields("num").Value))
						End If
						rs.MoveNext()
					Next i
				End If
			End If
		End If
		' rs is Nothing when no branch ran, so it is closed only if a query was made.
		If rs IsNot Nothing Then rs.Close()
		RechercheMedicamentParClasse = iRc
	End Function
	
	''' <summary>
	''' Resolves the class id to its label in t42, then runs the label-based search with the same
	''' arguments.
	''' </summary>
	Public Function RechercheMedicamentParClasseId(ByRef classeId As Integer, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, ByVal triParPrixUCD As Boolean) As Integer Implements Vidal_interface.RechercheMedicamentParClasseId
		Dim iRc As Integer
		Dim rsClasse As DAO.Recordset
		Dim libelleClasse As String
		iRc = 0
		'Recherche de l'intitulé de la classe thérapeutique à partir de son identifiant
		rsClasse = basSQL.SqlSelect(db_med, "t42", "Where num = " & CStr(classeId), "", "f0")
		' Only a single matching row is used; with zero or several matches the result is 0 and the
		' list is left as it was, uncleared.
		If rsClasse.RecordCount = 1 Then
			libelleClasse = rsClasse.Fields(0).Value
			'Lancement de la recherche de médicament à partir du libellé de la classe thérapeutique
			iRc = RechercheMedicamentParClasse(libelleClasse, liste, idTypeMedLoc, triParPrixUCD)
		End If
		rsClasse.Close()
		rsClasse = Nothing
		
		RechercheMedicamentParClasseId = iRc
	End Function
	
	''' <summary>
	''' Fills liste, bound late as Object, with each matching intention followed by its evocations,
	''' storing f0 as item data. Every added line counts toward the result.
	''' </summary>
	Public Function RechercheIntentionTherapeutique(ByVal sRecherche As String, ByRef liste As Object) As Integer Implements Vidal_interface.RechercheIntentionTherapeutique
		Dim rs, rsEvoc As DAO.Recordset
		Dim i, j As Short
		Dim iPos As Integer
		Dim iRc As Integer
		
		' The pass repeats whenever FlgNewRecherche is found set after DoEvents, each time
		' clearing the list and searching again with sRecherche.
		Do While True
			FlgNewRecherche = False
			
			liste.items.Clear()
			iRc = 0
			
			' An empty search leaves the list cleared and returns 0.
			If sRecherche = "" Then
				Exit Do
			End If
			
			rs = rRechercheIntentionTherapeutique(sRecherche)
			For j = 0 To rs.RecordCount - 1
				' The loops stop early once FlgNewRecherche is set, abandoning a search that has
				' been superseded.
				If FlgNewRecherche Then
					Exit For
				End If
				iPos = liste.items.add(rs.fields("f1").value)
				VB6.SetItemData(liste, iPos, rs.Fields("f0").Value)
				iRc = iRc + 1
				
				' A separate evocation recordset is opened and closed for each intention row, so
				' nested items follow their parent in the list.
				rsEvoc = rRechercheEvocationIntentionTherapeutique(rs.Fields("f0").Value)
				For i = 0 To rsEvoc.RecordCount - 1
					If FlgNewRecherche Then
						Exit For
					End If
					iPos = liste.items.add(rsEvoc.fields("f1").value)
					VB6.SetItemData(liste, iPos, rsEvoc.Fields("f0").Value)
					rsEvoc.MoveNext()
					iRc = iRc + 1
				Next i
				rsEvoc.Close()
				rsEvoc = Nothing
				rs.MoveNext()
			Next j
			rs.Close()
			rs = Nothing
			System.Windows.Forms.Application.DoEvents()
			' The wait cursor stays set across a restarted pass and is reset to the default only
			' after the loop ends.
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			If Not FlgNewRecherche Then Exit Do
		Loop 
		RechercheIntentionTherapeutique = iRc
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Function
	
	''' <summary>
	''' Order matters: existing rows coded with a leading 3 are cleared first, then 1X codes are
	''' rewritten to 3. Reversing the steps would delete the rewritten rows.
	''' </summary>
	Private Sub ModifieHomeophatie(ByRef db As DAO.Database)
		'Remplacement de la classe d'AMM des produits homéo 1X par 3
		Dim rs As DAO.Recordset
		Dim j As Short
		
		' In the Jet LIKE pattern '3*', * matches any trailing characters, so codes 3, 31 and 3A
		' all match.
		rs = basSQL.SqlSelect(db, "t00", "fk like '3*'", "", "f1")
		For j = 0 To rs.RecordCount - 1
			basSQL.SqlDelete(db, "t00", "f1 = '" + rs.Fields("f1").Value + "'")
			rs.MoveNext()
		Next j
		rs.Close()
		rs = basSQL.SqlSelect(db, "t4b", "f7 like '3*'", "", "f0")
		For j = 0 To rs.RecordCount - 1
			basSQL.SqlDelete(db, "t4b", "f0 = '" + rs.Fields("f0").Value + "'")
			rs.MoveNext()
		Next j
		rs.Close()
		rs = basSQL.SqlSelect(db, "t14", "f0 like '3*'", "", "f0")
		For j = 0 To rs.RecordCount - 1
			' Within t14, the row coded exactly 3 is kept and relabeled HOMEOPATHIE, while others
			' such as 31 are deleted.
			If rs.Fields("f0").Value = "3" Then
				' Each SqlUpdate or SqlInsert here is preceded by SqlInit and then SqlAjout calls
				' naming a field and its value.
				basSQL.SqlInit()
				basSQL.SqlAjout("f1", "HOMEOPATHIE")
				basSQL.SqlUpdate(db, "t14", "f0 = '3'")
			Else
				basSQL.SqlDelete(db, "t14", "f0 = '" + rs.Fields("f0").Value + "'")
			End If
			rs.MoveNext()
		Next j
		rs.Close()
		rs = basSQL.SqlSelect(db, "t00", "fk = '1X'", "", "f1")
		For j = 0 To rs.RecordCount - 1
			basSQL.SqlInit()
			basSQL.SqlAjout("fk", "3")
			basSQL.SqlUpdate(db, "t00", "f1 = '" + rs.Fields("f1").Value + "'")
			rs.MoveNext()
		Next j
		rs.Close()
		rs = basSQL.SqlSelect(db, "t4b", "f7 = '1X'", "", "f0")
		For j = 0 To rs.RecordCount - 1
			basSQL.SqlInit()
			basSQL.SqlAjout("f7", "3")
			basSQL.SqlUpdate(db, "t4b", "f0 = '" + rs.Fields("f0").Value + "'")
			rs.MoveNext()
		Next j
		rs.Close()
		' Adds the t14 row with code 7 after the recoding.
		basSQL.SqlInit()
		basSQL.SqlAjout("f1", "MEDICAMENT AJOUTE")
		basSQL.SqlAjout("f0", "7")
		basSQL.SqlInsert(db, "t14")
	End Sub
	
	''' <summary>
	''' Finds t00 units whose t4b row has a fa value starting with the class label, joined on f0. A
	''' label O'X yields t4b.fa LIKE 'O''X*'.
	''' </summary>
	Private Function rRechercheUVParClasse(ByRef classe As String, Optional ByRef FlgTriPrix As Boolean = False) As DAO.Recordset
		Dim FromTable, WhereClasse, StrSort, SelectChamps As String
		SelectChamps = " t00.num,t00.fg,t00.fPrixUcd,t00.fRetire,t00.fhopital,t00." & f_cache
		FromTable = " t4b inner join t00 on t00.f0 = t4b.f0 "
		WhereClasse = "t4b.fa LIKE '" & Replace(classe, "'", "''") & "*' "
		WhereClasse = WhereClasse & AjouteTablesw(swChoix, "t00")
		' Price-then-name ordering is what the two-pass listing in RechercheMedicamentParClasse
		' depends on.
		If FlgTriPrix Then
			StrSort = "t00.fPrixUcd,t00.fg"
		Else
			StrSort = "t00.fg"
		End If
		rRechercheUVParClasse = basSQL.SqlSelect(db_med, FromTable, WhereClasse, StrSort, SelectChamps)
	End Function
	
	
	''' <summary>
	''' The string from rRechercheTousLesCodeSubstance is placed inside IN ( ), so it must be a
	''' comma-separated list of SQL values.
	''' </summary>
	Private Function rRechercheMedicamentParSubstance(ByRef CodeSubstance As String, ByRef idproduit As Short) As DAO.Recordset
		Dim StrSelectDistinct, StrFrom, StrSort, StrWhere As String
		Dim SubstanceWhere As String
		SubstanceWhere = rRechercheTousLesCodeSubstance(CodeSubstance)
		StrSelectDistinct = "t4b.num , t4b.f1 , t4b.f2 ,  t4b.fRetire , t4b.fHopital , t27.f0 , t27.f2 , t4b." & f_cache
		StrFrom = "t27 RIGHT JOIN ( ( t08 RIGHT JOIN t07 ON ( t08.f1 = t07.f1 ) AND ( t08.f0 = t07.f0 ) ) INNER JOIN t4B ON t07.f0 = t4B.f0 ) ON t27.f0 = t07.f2"
		' Although t08 is right-joined, t08.fB=0 rejects rows with no matching t08 row, because a
		' Null fB is never equal to 0.
		StrWhere = "( t07.f2 IN ( " & SubstanceWhere & " ) ) AND ( t08.fB=0 )"
		StrWhere = StrWhere & CalculswProduit(idproduit)
		StrSort = "t4b.f2"
		rRechercheMedicamentParSubstance = basSQL.SqlSelect(db_med, StrFrom, StrWhere, StrSort, StrSelectDistinct)
	End Function
	
	Private Function rRechercheMedicamentParTableauSubstance(ByRef CodeSubstance() As BasCommun.TypeClasse, ByRef idproduit As Short) As DAO.Recordset
		Dim WhereClasse, FromTable, StrSort, Champs As String
		Dim i As Short
		Champs = "t4b.f0,t4b.f1,t4b.f2,t4b.num"
		FromTable = "( ( t07 "
		FromTable = FromTable & " inner JOIN  t08 ON ( t08.f1 = t07.f1 ) AND ( t08.f0 = t07.f0 ) )"
		FromTable = FromTable & " INNER JOIN t4B ON t07.f0 = t4B.f0 ) "
		WhereClasse = ""
		
		For i = 0 To UBound(CodeSubstance)
			If i > 0 Then
				WhereClasse = WhereClasse & " or "
			End If
			WhereClasse = WhereClasse & "( t07.f2 IN ( " & rRechercheTousLesCodeSubstance(CodeSubstance(i).CodeClasse) & " ) )"
		Next i
		
		' The final condition merges every element's code list into one IN list: lists L1 and L2
		' give t07.f2 IN ( L1 , L2 ). The loop runs from 0 to UBound, so the array is read as
		' zero-based.
		WhereClasse = "t07.f2 IN ( "
		For i = 0 To UBound(CodeSubstance)
			If i > 0 Then
				WhereClasse = WhereClasse & " , "
			End If
			WhereClasse = WhereClasse & rRechercheTousLesCodeSubstance(CodeSubstance(i).CodeClasse)
		Next i
		WhereClasse = WhereClasse & " )"
		WhereClasse = WhereClasse & " AND ( t08.fB=0 )"
		WhereClasse = WhereClasse & CalculswProduit(idproduit)
		StrSort = "t4b.f0"
		rRechercheMedicamentParTableauSubstance = basSQL.SqlSelect(db_med, FromTable, WhereClasse, StrSort, Champs)
	End Function
	
	Private Function rRechercheMedicamentParSubstanceDirect(ByRef CodeSubstance As String, ByRef idproduit As Short) As DAO.Recordset
		Dim StrSelectDistinct, StrFrom, StrSort, StrWhere As String
		StrSelectDistinct = "t4b.f0 , t4b.f8 , t27_1.f2 , t4b.num"
		' t27 is joined to itself through t28, and t07 is matched on the alias t27_1, so products
		' are found through the codes linked to CodeSubstance in t28.
		StrFrom = "(((t27 inner JOIN t28 ON  t27.f0 = t28.f1 )  INNER JOIN t27 as t27_1 ON t28.f0 = t27_1.f0 ) INNER JOIN t07 ON t27_1.f0 = t07.f2) INNER JOIN t4B ON t07.f0 = t4B.f0"
		StrWhere = "( t27.f0 = '" & Replace(CodeSubstance, "'", "''") & "' )"
		StrWhere = StrWhere & CalculswProduit(idproduit)
		StrSort = "t4b.f8"
		rRechercheMedicamentParSubstanceDirect = basSQL.SqlSelect(db_med, StrFrom, StrWhere, StrSort, StrSelectDistinct)
	End Function
	
	Private Function rRechercheMedicamentParIntentionTherapeutique(ByRef NumIntentionTherapeutique As Integer, ByRef idproduit As Short) As DAO.Recordset
		
		Dim StrWhere As String
		Dim StrSelect As String = "t4B.f0, t4B.f2, t50.f1 , t4b.fRetire , t4b.fHopital,t4b.num,t4b." & BasCommun.f_cache
		Dim fromTable As String = "( t50 INNER JOIN ( t4B INNER JOIN t52 ON t4B.f0 = t52.f1 ) ON t50.f0 = t52.f0 ) INNER JOIN t51 ON t50.f0 = t51.f0"

		' The intention number is concatenated unquoted; the fixed codes on t52.f2 and t51.f2 are
		' repeated in the other intention queries.
		StrWhere = "( t51.f1 = " & NumIntentionTherapeutique & " ) AND ( t52.f2 = 2994 ) And ( t51.f2 = 2993 )"
		StrWhere = StrWhere & CalculswProduit(idproduit)
		Dim OrderFields As String = "t4B.f2"
		rRechercheMedicamentParIntentionTherapeutique = basSQL.SqlSelect(db_med, fromTable, StrWhere, OrderFields, StrSelect)
	End Function
	
	''' <summary>
	''' TempsExecuteSql is passed by reference as SqlSelect's eighth argument.
	''' </summary>
	Private Function rRechercheUVParSubstance(ByRef CodeSubstance As String, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef TempsExecuteSql As Integer = 0) As DAO.Recordset
		Dim FromTable, StrSort, StrWhere, StrSelect As String
		
		Dim SubstanceWhere As String
		
		SubstanceWhere = rRechercheTousLesCodeSubstance(CodeSubstance)
		
		StrSelect = "t00.num , t00.f2 , t00.f3 , t27.f2 , t00.fRetire , t00.fHopital , t00.fprixucd , t00." & f_cache
		FromTable = " ( t27 RIGHT JOIN ( ( t08 RIGHT JOIN t07 ON ( t08.f1 = t07.f1 ) AND ( t08.f0 = t07.f0 ) ) INNER JOIN t4B ON t07.f0 = t4B.f0 ) ON t27.f0 = t07.f2) INNER JOIN t00 ON t4B.f0 = t00.f0"
		StrWhere = "( t07.f2 IN ( " & SubstanceWhere & " ) )"
		StrWhere = StrWhere & " AND ( t08.fB=0 )"
		StrWhere = StrWhere & AjouteTablesw(swChoix, "t00")
		' Sorts by unit price or by f3; unlike the class query, there is no secondary key.
		If FlgTriPrix Then
			StrSort = "t00.fprixucd"
		Else
			StrSort = "t00.f3"
		End If
		rRechercheUVParSubstance = basSQL.SqlSelect(db_med, FromTable, StrWhere, StrSort, StrSelect, , , TempsExecuteSql)
		
	End Function
	
	Private Function rRechercheUVParIntentionTherapeutique(ByRef NumIntentionTherapeutique As Integer, Optional ByRef FlgTriPrix As Boolean = False) As DAO.Recordset
		Dim FromTable, StrSort, strWheree, StrSelect As String
		StrSelect = "t00.num, t00.f3, t50.f1 , t00.fRetire , t00.fHopital, t00.fprixucd , t00." & f_cache
		FromTable = " ( ( t50  INNER JOIN ( t4B INNER JOIN t52 ON  t4B.f0 = t52.f1 ) ON  t50.f0 = t52.f0) INNER JOIN t51 ON  t50.f0 = t51.f0)  INNER JOIN t00 ON t4B.f0 = t00.f0"
		strWheree = "( ( t51.f1 = " & NumIntentionTherapeutique & " ) AND ( t52.f2 = 2994 ) And ( t51.f2 = 2993 ) )"
		
		strWheree = strWheree & AjouteTablesw(swChoix, "t00")
		If FlgTriPrix Then
			StrSort = "t00.fprixucd"
		Else
			StrSort = "t00.f3"
		End If
		rRechercheUVParIntentionTherapeutique = basSQL.SqlSelect(db_med, FromTable, strWheree, StrSort, StrSelect)
	End Function
	
	Private Function rRechercheProduitParDci(ByRef CodeDci As String) As DAO.Recordset
		Dim WhereDci, StrSort, FromTable, StrSelect, StrGroup As String
		
		StrGroup = ""
		' First(t1C.f1) reduces the rows left-joined from t1C to one value per group.
		StrSelect = "t4D.f2 ,t4B.f0 ,t4B.f2 ,First(t1C.f1),t4b.num"
		FromTable = "( ( t4D INNER JOIN t00 ON t4D.f0 = t00.f1 ) INNER JOIN t4B ON t00.f0 = t4B.f0 ) LEFT JOIN t1C ON t4D.f3 = t1C.f0"
		StrGroup = "t4D.f1, t4D.f2, t4B.f0, t4B.f2, t4b.f7, t4b.fp, t4b.num"
		WhereDci = "( t4D.f1 = '" & Replace(CodeDci, "'", "''") & "' )"
		' swChoix is appended directly after the closing parenthesis, so it must be empty or begin
		' with its own operator.
		WhereDci = WhereDci & swChoix
		StrSort = "t4d.f2,t4B.f2"
		
		' The DCI condition goes in the seventh argument with the WHERE argument left empty,
		' alongside the GROUP BY list.
		rRechercheProduitParDci = basSQL.SqlSelect(db_med, FromTable, "", StrSort, StrSelect, StrGroup, WhereDci)
	End Function
	
	Private Function rRechercheMedicamentParIntention(ByRef CodeGI As Integer, ByRef idproduit As Short) As DAO.Recordset
		Dim StrSelect, StrFrom, StrWhere, StrSort As String
		
		' With an empty sort string, rows come back in whatever order the database returns them.
		StrSort = ""
		StrSelect = "t4B.f0, t4B.f2, t50.f1"
		StrFrom = " (t50 INNER JOIN (t4B INNER JOIN t52 ON t4B.f0 = t52.f1) ON t50.f0 = t52.f0) INNER JOIN t51 ON t50.f0 = t51.f0"
		StrWhere = " ((t52.f2 = 2994) And (t51.f2 = 2993) And (t51.f1 = " & CodeGI & "))"
		StrWhere = StrWhere & CalculswProduit(idproduit)
		rRechercheMedicamentParIntention = basSQL.SqlSelect(db_med, StrFrom, StrWhere, StrSort, StrSelect)
	End Function
	
	' Recherche des medicaments rattaches a une substance composante
	Private Function rRechercheMedicamentParComposantSubstance(ByRef NumSubstance As Integer, ByRef idproduit As Short) As DAO.Recordset
		
		Dim NumClasseString As String = ""
		Dim StrSelect As String = ""
		Dim StrFrom As String = ""
		Dim StrSort As String = ""
		Dim StrWhere As String = ""
		
		' The substance num is first turned into its t54 f0 value, which is then matched as the
		' t27 code through the same t28 path as the direct substance search.
		NumClasseString = basSQL.SelChampAvecNum(db_med, "t54", "f0", NumSubstance)
		StrSelect = "t4B.f0 ,t4B.f2 , t4B.f8 , t27.f2"
		StrFrom = ""
		
		StrFrom = StrFrom & " (((t27 INNER JOIN t28 ON t27.f0 = t28.f1)"
		StrFrom = StrFrom & " INNER JOIN t27 AS t27_1 ON t28.f0 = t27_1.f0)"
		StrFrom = StrFrom & " INNER JOIN t07 ON t27_1.f0 = t07.f2)"
		StrFrom = StrFrom & " INNER JOIN t4B ON t07.f0 = t4B.f0"
		StrWhere = " (t27.f0='" & Replace(NumClasseString, "'", "''") & "') "
		StrWhere = StrWhere & CalculswProduit(idproduit)
		StrSort = "t4b.f2"
		rRechercheMedicamentParComposantSubstance = basSQL.SqlSelect(db_med, StrFrom, StrWhere, StrSort, StrSelect)
	End Function
	
	Private Function rRechercheSubstanceParLibelle(ByRef SRecherche As String) As DAO.Recordset
		Dim StrSelect, StrFrom, StrWhere As String
		
		' The condition on t54.f2 comes from CalculWhereLibelle applied to the search text.
		StrWhere = CalculWhereLibelle(SRecherche, "t54.f2")
		StrFrom = "t54"
		StrSelect = "t54.f2"
		rRechercheSubstanceParLibelle = basSQL.SqlSelect(db_med, StrFrom, StrWhere, StrSelect)
	End Function
End Class
