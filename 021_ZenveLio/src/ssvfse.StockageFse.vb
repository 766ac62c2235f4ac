' Builds and stores fse records from module-level billing state: holiday checks, classing an act
' as secondary, a CCAM lookup through the FISISV calls, counting how many fse a billing splits
' into, and writing one stored record. The routines share state instead of passing it: facfse
' holds the billing, saisiefse the entered lines, and indfse1, indfse2 and indicefse are cursors
' one routine leaves set for another. calcul_nombre_fse fills nombrefse and the couvfse groups,
' and creation_stockage_fse writes its record into the nofse slot picked by indicefse.
' estActeSecondaireOuComplementaire uses RechercherValeurCCAMLocal for CCAM codes and the
' prestations table otherwise.
Option Compare Text
Option Strict Off
Option Explicit On

Imports Teleservices.structures_publiques_generales
Imports Teleservices.declare32
Imports Teleservices.structures_publiques_cps
Imports Teleservices.Formatage
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.Fisisv32
Imports Teleservices.Vitale_declaration

Namespace ZenveLio
Partial Public Module ssvfse
	''' <summary>
	''' Returns 0 when the date is not a holiday; otherwise a non-zero Short, either RC11's value or
	''' -1 (CShort(True)) when the date is in the jourferies table.
	''' </summary>
	Function isferie(ByRef datefer As Date) As Short
		Dim rs As DAO.Recordset
		Dim sqlstr2 As String
		
		isferie = 0
		' The string literal is converted to a date for the comparison, since Option Strict is
		' Off.
		If gestionCCAM And datefer >= "01/01/2003" Then
			isferie = CShort(RC11(datefer, vbcartecps.CaisseExecutant))
			' A non-zero RC11 result is returned as is, and the table is not read.
			If isferie Then Exit Function
		End If
		
		' The #MM/dd/yyyy# form is the date literal DAO/Jet SQL expects, whatever the local date
		' format.
		sqlstr2 = "select * from jourferies where dateferie=#" & datefer.ToString("MM/dd/yyyy") & "#"
		rs = bdd.OpenRecordset(sqlstr2, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
		' Both EOF and BOF true means no row, so the result stays 0.
		If rs.EOF And rs.BOF Then
			
		Else
			isferie = CShort(True)
		End If
		rs.Close()
		rs = Nothing
	End Function
	
	'vérifie si l'acte est secondaire ou complémentaire
	Public Function estActeSecondaireOuComplementaire(ByVal presta As String, ByVal estCCAM As Boolean) As Boolean
		estActeSecondaireOuComplementaire = False
		
		' CCAM codes go through the CCAM data lookup; other codes go through the local prestations
		' table.
		If estCCAM Then
			Dim groupe_entree As New groupesv
			Dim groupe_entree2 As New groupesv
			Dim groupe_trouve As groupesv
			' A single-field 3100 entry group carries the act code to RechercherValeurCCAMLocal,
			' which returns the first group found.
			groupe_entree.TypeDeGroupe = 3100
			groupe_entree.NombreDeChamps = 1
			groupe_entree.Champ(0) = presta
			groupe_trouve = RechercherValeurCCAMLocal("CCAM-9", "Type d'acte", False, groupe_entree)
			' The lookup returns a type-0 group rather than Nothing when it finds nothing, so this
			' test passes and the 3118 check does the filtering.
			If Not groupe_trouve Is Nothing Then
				If groupe_trouve.TypeDeGroupe = 3118 Then
					If groupe_trouve.Champ(0) = "2" Then
						' type d'acte secondaire => on n'applique pas la dérogation tiers payant et le parcours
						estActeSecondaireOuComplementaire = True
					End If
				End If
			End If
		Else
			Dim rs As DAO.Recordset
			' Quotes are doubled so a code containing an apostrophe stays inside the SQL string
			' literal; the query text goes into the module-level sqlstr.
			sqlstr = "select * from prestations where code='" & Replace(Trim(presta), "'", "''") & "'"
			rs = bdd.OpenRecordset(sqlstr, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
			If rs.EOF And rs.BOF Then
				estActeSecondaireOuComplementaire = False
			Else
				' A non-CCAM row whose Type is anything but "A" counts as secondary; an unknown
				' code or a CCAM row gives False.
				If rs.Fields.Item("Typenomenclature").Value <> "CCAM" Then
					If rs.Fields.Item("Type").Value <> "A" Then
						estActeSecondaireOuComplementaire = True
					End If
				End If
			End If
			rs.Close()
			rs = Nothing
		End If
	End Function
	
	Function actepatientsoumisparcours(ByRef wi As Object, ByRef wj As Object) As Boolean
		actepatientsoumisparcours = False
		' Only wi picks the line whose date is checked, while the returned flag is read at the
		' module cursors indfse1 and indfse2, so those must point at the wanted prestation first.
		If patientconcerne(facfse.ident.en_AME, saisiefse(wi).datesaisie, saisiefse(wi).datesaisie) = True Then
			actepatientsoumisparcours = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).soumisparcours
		End If
	End Function
	
	Public Function RechercherValeurCCAMLocal(ByRef codeccam As String, ByRef libelleccam As String, ByRef ccam_modifiable As Boolean, ByRef groupe_entree1 As groupesv) As groupesv
		Dim retcode As Integer
		Dim chaine2 As String
		Dim i As Integer
		Dim groupe_trouve As groupesv
		Dim groupe_courant As groupesv
		Dim date_du_jour As String
		' Lance une consultation des données CCAM
		groupe_trouve = New groupesv
		groupe_trouve.TypeDeGroupe = 0
		' Each FISISV step treats both 0 and -99 as success; any other code skips the remaining
		' steps and returns the empty type-0 group.
		retcode = FISISV_SRT_CommencerZoneEntree
		If retcode <> 0 And retcode <> -99 Then
		Else
			retcode = FISISV_SRT_CompleterZoneEntree(groupe_entree1.Buffer, groupe_entree1.Taillebuffer)
			If retcode <> 0 And retcode <> -99 Then
			Else
				' The lookup is made for today's date in yyyyMMdd form.
				date_du_jour = System.DateTime.Now.ToString("yyyyMMdd")
				retcode = FISISV_SRT_ConsulterDonnee(codeccam, date_du_jour)
				If retcode <> 0 And retcode <> -99 Then
				Else
					groupe_courant = New groupesv
					' Structures are read by index i from 0 until the call returns 0 or less, each
					' into a fresh 30000-character buffer.
					Do 
						chaine2 = New String(" "c, 30000)
						retcode = FISISV_RecupStruct(i, chaine2, 30000)
						If retcode > 0 Then
							groupe_courant = New groupesv
							groupe_courant.Buffer = chaine2
							' The held group is replaced while its type is still 0, so the result
							' is the first retrieved group with a non-zero type, or a type-0 group
							' if none.
							If groupe_trouve.TypeDeGroupe = 0 Then
								groupe_trouve = groupe_courant
							End If
							If groupe_courant.TypeDeGroupe = 3118 Then
							End If
						End If
						i = i + 1
					Loop While retcode > 0
				End If
			End If
		End If
		RechercherValeurCCAMLocal = groupe_trouve
	End Function
	
	Sub calcul_nombre_fse(ByRef message As Boolean)
		Dim k As Short
		Dim test_prest_secondaire As Boolean
		' Groups 1 to 10 are cleared so slot nombrefse+1 is blank when a new group is opened
		' there.
		For k = 1 To 10
			facfse.ident.couvfse(k).ald = ""
			facfse.ident.couvfse(k).situation = ""
			facfse.ident.couvfse(k).soumisparcours = False
		Next k
		indicefse = 1
		nombrefse = 0
		indfse1 = 0
		Do 
			If saisiefse(indfse1).prestasaisie = "" Then
				Exit Do
			End If
			indfse2 = 0
			Do 
				If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "" Then
					Exit Do
				End If
				test_prest_secondaire = estActeSecondaireOuComplementaire(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed, facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM)
				' When no group matches, the For leaves indicefse at nombrefse+1, the next free
				' slot; with nombrefse 0 it is 1.
				For indicefse = 1 To nombrefse
					' si l'acte secondaire ou compl, on ne tient pas compte de l'acte soumis parcours
					If (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).soumisparcours = facfse.ident.couvfse(indicefse).soumisparcours Or test_prest_secondaire) And saisiefse(indfse1).couvertureligne.ald = facfse.ident.couvfse(indicefse).ald And saisiefse(indfse1).couvertureligne.situation = facfse.ident.couvfse(indicefse).situation Then
						Exit For
					End If
				Next 
				' si l'acte secondaire ou compl, on ne tient pas compte de l'acte soumis parcours
				If (facfse.prest(saisiefse(indfse1).prestfac(indfse2)).soumisparcours = facfse.ident.couvfse(indicefse).soumisparcours Or test_prest_secondaire) And saisiefse(indfse1).couvertureligne.ald = facfse.ident.couvfse(indicefse).ald And saisiefse(indfse1).couvertureligne.situation = facfse.ident.couvfse(indicefse).situation And nombrefse > 0 Then
				Else
					nombrefse = nombrefse + 1
					facfse.ident.couvfse(indicefse).ald = saisiefse(indfse1).couvertureligne.ald
					facfse.ident.couvfse(indicefse).situation = saisiefse(indfse1).couvertureligne.situation
					facfse.ident.couvfse(indicefse).soumisparcours = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).soumisparcours
				End If
				indfse2 = indfse2 + 1
			Loop Until indfse2 > MAX_LIGNES
			indfse1 = indfse1 + 1
		Loop Until indfse1 > MAX_LIGNES
		
		' With several fse the prescription date is filled from the first entered line when it is
		' not a valid date.
		If nombrefse > 1 Then
			If Not IsDate(facfse.ident.datpres) Then
				' LA DATE DES PRESCRIPTIONS EST OBLIGATOIRE POUR LA CMU ET DEPUIS 2012 POUR AME
				
				facfse.ident.datpres = saisiefse(0).datesaisie
			End If
			If message = True Then
				MsgBox("Le nombre de fse à générer est :" & Str(nombrefse))
			End If
		End If
	End Sub
	
	Public Sub creation_stockage_fse()
		
		sto_fse.datfse = facfse.ident.datfse
		sto_fse.nopatient = identpatient
		sto_fse.nompatient = VITALE.benef(benec).Fields(VITALE_NOM_PATRO)
		sto_fse.prenompatient = VITALE.benef(benec).Fields(VITALE_PRENOM)
		sto_fse.nosecu = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
		sto_fse.aldfse = facfse.ident.aldfse
		sto_fse.accfse = facfse.ident.accfse
		sto_fse.tpamo = facfse.ident.tpamo
		sto_fse.tpcomp = facfse.ident.tpcomp
		sto_fse.lieuexec = facfse.ident.lieuexecfse
		sto_fse.carnetm = facfse.ident.carnetm
		sto_fse.atnbjours = facfse.ident.atnbjours
		sto_fse.atdatefin = facfse.ident.atdatefin
		sto_fse.datpres = facfse.ident.datpres
		sto_fse.idprescripteur = facfse.ident.idprescripteur
		sto_fse.idprescription = facfse.ident.idprescription
		sto_fse.nofseann = 0
		' No cancelled fse yet: number 0 and the OLE Automation zero date.
		sto_fse.datefseann = Date.FromOADate(0)
		sto_fse.nomprescrip = facfse.ident.nomprescrip
		sto_fse.codepraticien = identtableprat
		sto_fse.fsesignee = 0
		' Order sets priority: a desynchronised and degraded sheet skips "D" and, unless secured,
		' without Vitale or TLA, gets "G".
		If facfse.ident.mode_desynchro And Not facfse.ident.mode_degrade Then
			sto_fse.typefs = "D"
		ElseIf facfse.ident.mode_securisee Then 
			sto_fse.typefs = "E"
		ElseIf facfse.ident.mode_sansVitale Then 
			sto_fse.typefs = "S"
		ElseIf facfse.ident.fseTLA Then 
			sto_fse.typefs = "T"
		ElseIf facfse.ident.mode_degrade Then 
			sto_fse.typefs = "G"
		Else
			sto_fse.typefs = "I"
		End If
		
		If facfse.ident.mode_desynchro Then
		End If
		sto_fse.identps = situcps(situec).Fields(8)
		sto_fse.cleidentps = Val(situcps(situec).Fields(9))
		
		sto_fse.nomprat = bloc1cps.Fields(5)
		
		' nositu stores the character code of the first character of situation field 0.
		sto_fse.nositu = Asc(situcps(situec).Fields(0))
		sto_fse.noemetteur = Trim(situcps(situec).Fields(8)) & Trim(situcps(situec).Fields(9))
		sto_fse.raisonsoc = situcps(situec).Fields(7)
		sto_fse.centreinfo = VITALE.centreinfo
		' In replacement mode the emitter number comes from the replaced practitioner, and the
		' current practitioner's id is kept in idremplacant.
		If moderemplacement = 1 Then
			sto_fse.idremplacant = CStr(identtableprat)
			sto_fse.noemetteur = Trim(identremplace) & cleidentremplace
		End If
		sto_fse.type_ident_structure = situcps(situec).Fields(4) 'champ(4)
		sto_fse.ident_structure = situcps(situec).Fields(5) 'champ(5)
		sto_fse.cle_ident_structure = situcps(situec).Fields(6) 'champ(6)
		' With the transfertversoct ini option at 1 every invoice type is "1"; otherwise DRE
		' without fse gives "2", with DRE "3", else "1".
		If GetPrivateProfileint("options", "transfertversoct", 0, tcecini) = 1 Then
			If facfse.ident.en_dreSsFse Then
				sto_fse.type_facture = "1"
			ElseIf facfse.ident.avec_DRE Then 
				sto_fse.type_facture = "1"
			Else
				sto_fse.type_facture = "1"
			End If
		Else
			If facfse.ident.en_dreSsFse Then
				sto_fse.type_facture = "2"
			ElseIf facfse.ident.avec_DRE Then 
				sto_fse.type_facture = "3"
			Else
				sto_fse.type_facture = "1"
			End If
		End If
		
		
		' Flux "D" needs regime 01, caisse 999 and centre 9999 together; caisse 349 or centre 0349
		' gives "T"; anything else gives "R".
		If VITALE.assure.Fields(VITALE_CODE_REGIME) = "01" And VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "999" And VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "9999" Then
			sto_fse.type_de_flux = "D"
		Else
			If VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = "349" Or VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = "0349" Then
				sto_fse.type_de_flux = "T"
			Else
				sto_fse.type_de_flux = "R"
			End If
		End If
		
		sto_fse.TRIBORDEREAU = codetribordereau(VITALE.assure.Fields(VITALE_CODE_REGIME))
		' Reorders an eight-character yyyyMMdd birth date into dd/MM/yyyy, e.g. "19850312" becomes
		' "12/03/1985".
		sto_fse.NAISSBENEF = Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4)
		' The library update runs on sto_fse before the record is written.
		structures_publiques_librairie.interface_librairie.miseAJourInformationsStockageFSE(sto_fse)
		' The new stored record's id goes into the nofse slot of the current indicefse group.
		facfse.ident.nofse(indicefse) = CreerStockage(bdd, "stockage", sto_fse)
	End Sub
	
	Public Function codetribordereau(ByRef regime As Object) As String
		' Strings compare under Option Compare Text, so "91" To "99" is a text range. Examples:
		' "02" gives "G02", "95" gives "W95", "10" gives "Z10".
		Select Case regime
			Case "01"
				codetribordereau = "A" & regime
			Case "02"
				codetribordereau = "G" & regime
			Case "03"
				codetribordereau = "I" & regime
			Case "91" To "99"
				codetribordereau = "W" & regime
			Case Else
				codetribordereau = "Z" & regime
		End Select
	End Function
End Module
End Namespace
