' Searches medicine data held in two DAO databases, fills a list control with matching labels, and
' maps codes to product numbers and back. initialiserVidal must run before anything else, because
' every query here goes through BasCommun.db_med. The private r* functions build a table name, a
' filter, a sort order and a field list, then pass them to SqlSelect. The public search routines
' walk the recordset that comes back and drop rows according to shared flags. They sort what
' remains, add each label with its product number as item data, and then call
' RechercheHomeopatieParLibelle on three more tables while the list still has room. The lookup
' functions return product numbers, some of them with a digit glued on in front by string
' concatenation.
Option Compare Text
Option Strict Off
Option Explicit On

Partial Friend Class VidalOrdonnanceIntegre
	Implements Teltarex.Vidal_interface
	
	Private Abstract As DAO.Recordset
	
	Public Sub initialiserVidal() Implements Teltarex.Vidal_interface.initialiserVidal
		' db_med is opened before db_med_abs, and each stored name is then replaced by the Name
		' the opened database reports, so later code sees the name actually in use.
		Call Teleservices.BaseUtil.OuvertureBase(Teltarex.BasCommun.db_med, Teltarex.BasCommun.NomCompletBaseMed)
		Teltarex.BasCommun.NomCompletBaseMed = Teltarex.BasCommun.db_med.Name
		Call Teleservices.BaseUtil.OuvertureBase(Teltarex.BasCommun.db_med_abs, Teltarex.BasCommun.NomCompletBaseMedAbstract)
		Teltarex.BasCommun.NomCompletBaseMedAbstract = Teltarex.BasCommun.db_med_abs.Name
	End Sub
	
	
	''' <summary>
	''' Queries t4b on f2 through CalculWhereLibelle, whose third argument is True for every
	''' idproduit except 1. The field list holds exactly the columns RechercheProduitParLibelle
	''' reads, plus f8.
	''' </summary>
	Private Function rRechercheProduitParLibelle(ByRef libelle As String, ByRef idproduit As Short, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Boolean = False) As DAO.Recordset
		Dim SChamps, SWhere, SOrderBy, STable As String
		Dim rContreIndication As DAO.Recordset
		
		SOrderBy = ""
		STable = "t4b"
		SChamps = "num,f2,f8,fp,fRetire,fClasseSemp,fHopital," & Teltarex.BasCommun.f_cache
		SWhere = CalculWhereLibelle(libelle, "f2", idproduit <> 1)

		
		rContreIndication = SqlSelect(Teltarex.BasCommun.db_med, STable, SWhere, SOrderBy, SChamps, "", "", 0, False)
		rRechercheProduitParLibelle = rContreIndication
	End Function
	
	
	''' <summary>
	''' Queries t4b for DCI rows: fLibelleDci must match the text and fFlgDci serves as a boolean
	''' condition. Rows come back sorted by fLibelleDci, so callers do not sort them again.
	''' </summary>
	Private Function rRechercheDcParLibelle(ByRef libelle As String, ByRef idproduit As Short, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Boolean = False) As DAO.Recordset
		Dim SChamps, SWhere, SOrderBy, STable As String
		Dim rRecordset As DAO.Recordset
		
		SOrderBy = ""
		SChamps = "t4b.fLibelleDci , t4b.num"
		STable = " t4b"
		SWhere = CalculWhereLibelle(libelle, "t4b.fLibelleDci", False)
		SWhere = SWhere & " and t4b.fFlgDci "
		SOrderBy = "t4b.fLibelleDci"

		rRecordset = SqlSelect(Teltarex.BasCommun.db_med, STable, SWhere, SOrderBy, SChamps, "", "", 0, False)
		rRechercheDcParLibelle = rRecordset
	End Function
	
	
	'UPGRADE_WARNING: La structure Nothing n'est pas complètement identique à la structure Null dans VB6. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
	Public Sub RechercheProduitParLibelle(ByRef SRecherche As String, ByRef liste As Object, ByRef idproduit As Short, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheProduitParLibelle
		Dim rMoleculeAssociee As DAO.Recordset
		Dim STmp As String
		Dim sELementRecherche, [lib] As String
		Dim ijkl As String()
		Dim ijklNumProduit As Integer()
		Dim ijklPrix As String()
		Dim idhtml As Integer

		Dim Num As Integer
		Dim Indexelement As Integer
		Dim index As Integer
		Dim tmpNumProduit As Integer

		
		rMoleculeAssociee = rRechercheProduitParLibelle(SRecherche, idproduit)
		' Each array starts with a single slot. The sort below and the test on ijklNumProduit(0)
		' always have an element 0 to read, and when no row is kept that slot still holds 0.
		ReDim ijkl(0)
		ReDim ijklNumProduit(0)
		ReDim ijklPrix(0)


		index = 0
		Do While Not rMoleculeAssociee.EOF
			' FlgNewRecherche is checked on every row. When it is set, the jump to fin skips the
			' sort, the list fill and the homeopathy searches, and only closes the recordset and
			' resets the cursor.
			If FlgNewRecherche Then
				GoTo fin
			End If
			' A row is dropped when the human-only flag is set and fClasseSemp does not start with
			' "1", or when MedicamentEtranger reports f2 as foreign.
			If FlgRechercheSpecialiteHumaineSeulement And (Left(rMoleculeAssociee.Fields("fClasseSemp").Value, 1) <> "1") Then
				
			ElseIf MedicamentEtranger(rMoleculeAssociee.Fields("f2").Value) Then
				
			Else
				tmpNumProduit = rMoleculeAssociee.Fields("fp").Value
				' For idproduit 0, only fp values 0, 1, 2 and 4 are kept. Withdrawn and hospital
				' rows are dropped unless FlgRetire or FlgHopital is set. For idproduit 1, only fp
				' 8 is kept. Any other idproduit calls StopDev and then keeps the row anyway.
				If idproduit = 0 Then
					If tmpNumProduit <> 0 And tmpNumProduit <> 4 And tmpNumProduit <> 2 And tmpNumProduit <> 1 Then
						GoTo next_
					End If
					If Not FlgRetire And rMoleculeAssociee.Fields("fretire").Value Then
						GoTo next_
					End If
					If Not FlgHopital And rMoleculeAssociee.Fields("fhopital").Value Then
						GoTo next_
					End If
					' An empty fClasseSemp skips the class check. Otherwise FlgClasseSemp is
					' indexed by the first character's code minus 49, so "1" reads index 0 and "3"
					' reads index 2.
					If rMoleculeAssociee.Fields("fClasseSemp").Value.length > 0 Then
						If Not FlgClasseSemp(Asc(rMoleculeAssociee.Fields("fClasseSemp").Value) - 49) Then
							GoTo next_
						End If
					End If
				ElseIf idproduit = 1 Then
					If tmpNumProduit <> 8 Then
						GoTo next_
					End If
				Else
					Teleservices.fonctionsCommunes.StopDev("")
				End If

				' The three arrays grow together by one slot per kept row. The first kept row
				' lands in the slot created at the start, because index is still 0.
				ReDim Preserve ijkl(index)
				ReDim Preserve ijklNumProduit(index)
				ReDim Preserve ijklPrix(index)
				ijkl(index) = rMoleculeAssociee.Fields("f2").Value
				ijklNumProduit(index) = rMoleculeAssociee.Fields("num").Value
				' ijklPrix holds the display text, not a price. A row that is both withdrawn and
				' hospital-only shows "*** HOS ***" ahead of "*** NC ***", because the hospital
				' prefix is added last. In dev mode the num is appended, and f_cache rows get five
				' leading spaces.
				If idproduit = 1 Then
					STmp = ModifLibelleDci(rMoleculeAssociee.Fields("f2").Value)
					sELementRecherche = STmp & "   ( DCI ) "
				Else
					sELementRecherche = rMoleculeAssociee.Fields("f2").Value
					If rMoleculeAssociee.Fields("fRetire").Value Then
						
						sELementRecherche = "   *** NC *** " & sELementRecherche
					End If
					If rMoleculeAssociee.Fields("fHopital").Value Then
						
						sELementRecherche = "   *** HOS ***" & sELementRecherche
					End If
				End If

				If Teleservices.fonctionsCommunes.FlgDev Then
					
					sELementRecherche = sELementRecherche & " ( " & rMoleculeAssociee.Fields("num").Value & " )"
				End If
				If rMoleculeAssociee.Fields(Teltarex.BasCommun.f_cache).Value Then
					
					sELementRecherche = "     " & sELementRecherche
				End If
				ijklPrix(index) = sELementRecherche
				index = index + 1
			End If
next_: 
			' The cap counts only kept rows, so a skipped row leaves index unchanged. Exit Do
			' leaves before MoveNext.
			If listCountMax > 0 And index >= listCountMax Then Exit Do

			rMoleculeAssociee.MoveNext()
		Loop 
		
		' A gnome sort on the raw f2 labels, so the display prefixes do not affect the order. The
		' label, the number and the display text are swapped together so they stay aligned. Under
		' Option Compare Text the comparison ignores case. For example, with labels ["b","a"],
		' position 1 swaps them to ["a","b"] and stays at 1 because it cannot step below 1; the
		' next pass finds them in order and moves on to 2, which ends the loop.
		Indexelement = 1
		Do While Indexelement <= UBound(ijkl)
			If ijkl(Indexelement) < ijkl(Indexelement - 1) Then
				[lib] = ijkl(Indexelement)
				ijkl(Indexelement) = ijkl(Indexelement - 1)
				ijkl(Indexelement - 1) = [lib]
				
				Num = ijklNumProduit(Indexelement)
				ijklNumProduit(Indexelement) = ijklNumProduit(Indexelement - 1)
				ijklNumProduit(Indexelement - 1) = Num
				
				[lib] = ijklPrix(Indexelement)
				ijklPrix(Indexelement) = ijklPrix(Indexelement - 1)
				ijklPrix(Indexelement - 1) = [lib]
				If Indexelement > 1 Then
					Indexelement = Indexelement - 1
				End If
			Else
				Indexelement = Indexelement + 1
			End If
		Loop

		' A 0 in slot 0 means no row was kept, so nothing is added.
		If ijklNumProduit(0) > 0 Then
			For Indexelement = 0 To UBound(ijkl)
				
				' Add returns the new item's index. SetItemData attaches the product num to that
				' item so a selection can be mapped back to the product.
				idhtml = liste.items.add(ijklPrix(Indexelement))
				
				Microsoft.VisualBasic.Compatibility.VB6.Support.SetItemData(liste, idhtml, ijklNumProduit(Indexelement))
			Next Indexelement
		End If
		' nbRecord grows by the whole list count, which includes items that were already in liste
		' before this call.
		nbRecord = nbRecord + liste.items.Count
		'DO NOT CONTINUE TO LOOK IF LISTE IS FULL
		If FlgAvecHomeo And Not idproduit = 1 Then
			If listCountMax > 0 And liste.items.Count >= listCountMax Then GoTo fin
			Call RechercheHomeopatieParLibelle(SRecherche, "t0G", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
			If listCountMax > 0 And liste.items.Count >= listCountMax Then GoTo fin
			Call RechercheHomeopatieParLibelle(SRecherche, "t0H", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
			If listCountMax > 0 And liste.items.Count >= listCountMax Then GoTo fin
			Call RechercheHomeopatieParLibelle(SRecherche, "t0I", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
		End If
fin:
		rMoleculeAssociee.Close()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	
	'UPGRADE_WARNING: La structure Nothing n'est pas complètement identique à la structure Null dans VB6. Cliquez ici pour plus d'informations : 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
	Public Sub RechercheDcParLibelle(ByRef SRecherche As String, ByRef liste As Object, ByRef idproduit As Short, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheDcParLibelle
		Dim rMoleculeAssociee As DAO.Recordset
		Dim i As Integer
		Dim idhtml As Integer
		
		rMoleculeAssociee = rRechercheDcParLibelle(SRecherche, idproduit)
		' Every DCI row is added with no flag filtering. The rows keep the order returned by
		' rRechercheDcParLibelle.
		For i = 0 To rMoleculeAssociee.RecordCount - 1
			idhtml = liste.items.add(rMoleculeAssociee.Fields("fLibelleDci").Value)
			Microsoft.VisualBasic.Compatibility.VB6.Support.SetItemData(liste, idhtml, rMoleculeAssociee.Fields("num").Value)
			rMoleculeAssociee.MoveNext()
		Next 
		
		rMoleculeAssociee.Close()
		nbRecord = nbRecord + liste.items.Count
		'DO NOT CONTINUE TO LOOK IF LISTE IS FULL
		If FlgAvecHomeo And Not idproduit = 1 Then
			If listCountMax > 0 And liste.items.Count >= listCountMax Then Exit Sub
			Call RechercheHomeopatieParLibelle(SRecherche, "t0G", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
			If listCountMax > 0 And liste.items.Count >= listCountMax Then Exit Sub
			Call RechercheHomeopatieParLibelle(SRecherche, "t0H", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
			If listCountMax > 0 And liste.items.Count >= listCountMax Then Exit Sub
			Call RechercheHomeopatieParLibelle(SRecherche, "t0I", liste, nbRecord, FlgTriPrix, FlgRechercheSpecialiteHumaineSeulement, listCountMax)
		End If
	End Sub
	
	Private Function rRechercheLPPParLibelle(ByRef libelle As String, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef TempsExecuteSql As Integer = 0) As DAO.Recordset
		Dim STable, SChamps, SWhere, SOrderBy As String
		Dim rRecordset As DAO.Recordset
		
		SOrderBy = ""
		STable = "t4E"
		SChamps = "f0,f1,f3,f5,f6"
		' A prefix match on f1 using the "*" wildcard. Quotes are doubled after accent handling,
		' so "l'eau" becomes 'l''eau*'.
		SWhere = "t4E.f1 LIKE '" & Replace(ZenveLio.accesbd32.trtaccentforlike(libelle), "'", "''") & "*'"
		
		rRecordset = SqlSelect(Teltarex.BasCommun.db_med, STable, SWhere, SOrderBy, SChamps,TempsExecuteSql:=TempsExecuteSql)
		rRechercheLPPParLibelle = rRecordset
	End Function
	
	Public Sub RechercheLPPParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheLPPParLibelle
		Dim rrecordset As DAO.Recordset
		
		' The shared RechercheUVLPPParLibelle routine does the listing, with True as its first
		' argument. This method owns the recordset and closes it afterwards.
		rrecordset = rRechercheLPPParLibelle(SRecherche, FlgTriPrix)
		RechercheUVLPPParLibelle(True, liste, FlgTriPrix, nbRecord, FlgRechercheSpecialiteHumaineSeulement, FlgAvecHomeo, rrecordset, SRecherche, listCountMax)
		rrecordset.Close()
		rrecordset = Nothing
	End Sub
	
	''' <summary>
	''' Follows a chain of three lookups. t4E.f4 = lpp gives f0; t4k.f1 equals that value, without
	''' quotes, and gives f0; t00.f1 equals that value, quoted, and gives num. If any step finds
	''' nothing, the function returns the Integer default, 0.
	''' </summary>
	Public Function getNumProduitParLPP(ByVal lpp As Integer) As Integer Implements Vidal_interface.getNumProduitParLPP
		Dim rLpp, rLl As DAO.Recordset
		Dim SChamps, SWhere, SOrderBy, STable As String
		Dim lpp_tmp As Long
		
		SOrderBy = ""
		STable = "t4E"
		SChamps = "f0,f1,f3,f5"
		SWhere = "t4E.f4 = '" & lpp & "'"
		rLpp = SqlSelect(Teltarex.BasCommun.db_med, STable, SWhere, SOrderBy, SChamps)
		If rLpp.EOF Then
			rLpp.Close()
			Exit Function
		End If
		
		STable = "t4k"
		SChamps = "f0"
		SWhere = "t4k.f1 = " & rLpp.Fields("f0").Value
		lpp_tmp = rLpp.Fields("f0").Value
		rLl = SqlSelect(Teltarex.BasCommun.db_med, STable, SWhere, SOrderBy, SChamps, bFirstSolo:=True)
		
		If rLl.EOF Then
			rLpp.Close()
			rLl.Close()
			Exit Function
		End If
		
		STable = "t00"
		If Teleservices.fonctionsCommunes.FlgDev Then
			SChamps = "num , f3, fd, fg, fs, fprixucd, fRetire, fClasseSemp, fHopital, " & Teltarex.BasCommun.f_cache
		Else
			SChamps = "num , f3, fg, fs, fprixucd, fRetire, fClasseSemp, fHopital, " & Teltarex.BasCommun.f_cache
		End If
		
		SWhere = "t00.f1 = '" & rLl.Fields("f0").Value & "'"
		rLl.Close()
		rLl = Nothing
		rLl = SqlSelect(Teltarex.BasCommun.db_med, STable, SWhere, SOrderBy, SChamps, bFirstSolo:=True)
		
		If rLl.EOF Then
			rLpp.Close()
			rLl.Close()
			Exit Function
		End If
		
		' The digit "4" is concatenated in front of num and the text is converted back to Integer,
		' so num 123 returns 4123. Digits beyond the Integer range raise an overflow on that
		' conversion.
		getNumProduitParLPP = CShort(4) & rLl.Fields("num").Value
		
		rLpp.Close()
		rLl.Close()
		rLpp = Nothing
		rLl = Nothing
	End Function
	
	
	Public Function getNumProduitParCIP(ByVal cip As String) As Integer Implements Vidal_interface.getNumProduitParCIP
        Dim reponse As DAO.Recordset
        Dim SChamps, SWhere, SOrderBy, STable As String

        SOrderBy = ""
        STable = "t4b"
        SChamps = "num , f0,f2,fs,fg,fLibelleDci," & Teltarex.BasCommun.f_cache
        ' Matches t4b.f3 exactly, with quotes in the input doubled.
        SWhere = "t4b.f3 = '" & Replace(cip, "'", "''") & "'"

        reponse = SqlSelect(Teltarex.BasCommun.db_med, STable, SWhere, SOrderBy, SChamps, "", "", 0, False)

        ' An empty result is closed and set to Nothing, so the Nothing test below alone decides
        ' between 0 and a number.
        If Not reponse Is Nothing Then
            If reponse.EOF Then
                reponse.Close()
                reponse = Nothing
            End If
        End If

        getNumProduitParCIP = 0

        If Not reponse Is Nothing Then
            ' The digit "1" is prefixed to num, so num 57 returns 157.
            getNumProduitParCIP = CShort(1) & reponse.Fields("num").Value
            reponse.Close()
            reponse = Nothing
        End If
    End Function

    Public Function getNumProduitParCIP13(ByVal cip As String) As Integer Implements Vidal_interface.getNumProduitParCIP13
        AjouteJournal("getNumProduitParCIP13 : " & cip, True)

        Dim reponse As DAO.Recordset

        ' The same code is tried against fd, fr and f4 in t00. The first row's num is returned
        ' with no prefix, and 0 is returned when no row matches.
        reponse = SqlSelect(Teltarex.BasCommun.db_med, "t00", "fd = '" & Replace(cip, "'", "''") & "' OR fr = '" & Replace(cip, "'", "''") & "' OR f4 = '" & Replace(cip, "'", "''") & "'", "", "", "", "", 0, True)
        If reponse.RecordCount = 0 Then
            AjouteJournal("getNumProduitnon trouvé", True)
            reponse.Close()
            Return 0
        Else
            AjouteJournal("trouvé : " & reponse.Fields("num").Value, True)
            getNumProduitParCIP13 = reponse.Fields("num").Value
            reponse.Close()
            Return getNumProduitParCIP13
        End If
    End Function

    ''' <summary>
    ''' The reverse of getNumProduitParCIP13. It returns the first non-blank value among fd, fr and
    ''' f4, trimmed, in that order, and returns an empty string when num matches no row.
    ''' </summary>
    Function getCIP13parNumProduit(ByVal numMed As Long) As String Implements Vidal_interface.getCIP13parNumProduit

        Dim repprod As DAO.Recordset
        Dim cip As String

        repprod = SqlSelect(Teltarex.BasCommun.db_med, "t00", "num = " & numMed, "", "", "", "", 0, True)
        If repprod.RecordCount = 0 Then
            repprod.Close()
            getCIP13parNumProduit = ""
        Else
            cip = Trim(Teleservices.fonctionsCommunes.videsinull(repprod.Fields("fd")))
            If cip.Length = 0 Then
                cip = Trim(Teleservices.fonctionsCommunes.videsinull(repprod.Fields("fr")))
            End If
            If cip.Length = 0 Then
                cip = Trim(Teleservices.fonctionsCommunes.videsinull(repprod.Fields("f4")))
            End If
            repprod.Close()
            getCIP13parNumProduit = cip
        End If

    End Function

    Private Function rRechercheUVParCIP(ByRef cip As String, Optional ByRef TempsExecuteSql As Integer = 0) As DAO.Recordset
        Dim SChamps, SWhere, SOrderBy, STable As String

        SOrderBy = ""
        STable = "t00"
        If Teleservices.fonctionsCommunes.FlgDev Then
            SChamps = "num , f3,fd,fg,fs , fprixucd , fRetire ,fClasseSemp,fHopital," & Teltarex.BasCommun.f_cache
        Else
            SChamps = "num , f3,fg,fs , fprixucd , fRetire ,fClasseSemp,fHopital," & Teltarex.BasCommun.f_cache
        End If
        ' Only fd and f2 are compared here, unlike getNumProduitParCIP13. fd is fetched only in
        ' dev mode, although the filter always uses it.
        SWhere = "t00.fd = '" & Replace(cip, "'", "''") & "' or t00.f2 = '" & Replace(cip, "'", "''") & "'"
        rRechercheUVParCIP = SqlSelect(Teltarex.BasCommun.db_med, STable, SWhere, SOrderBy, SChamps,TempsExecuteSql:=TempsExecuteSql)
    End Function

End Class
