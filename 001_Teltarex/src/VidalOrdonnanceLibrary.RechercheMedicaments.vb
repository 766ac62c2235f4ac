' Searches the drug service for packs, LPPR items, molecules, ATC classes and indication groups,
' and fills a caller-supplied list with the results. Each pack search first resolves ids through
' one service call, fetches page 1 of the matching packs, then hands them to AjouterListePacks.
' That helper filters the packs by the prescription form's flags, builds display labels, sorts
' them and writes them to the list. While it works it yields to the UI and checks
' BBasFrmOrdonnance.FlgNewRecherche, so starting a new search abandons the current fill. Text
' comparison mode makes the name sort case-insensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports DorroRo.Domain
Imports DorroRo.Services
Imports System.Linq
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class VidalOrdonnanceLibrary
	Implements Vidal_interface
	
	''' <summary>
	''' Turns a pack list into labelled, sorted entries of liste, which is either a generic List or
	''' a list control, and adds the list's total item count (not only this call's additions) to
	''' nbRecord.
	''' </summary>
	Private Sub AjouterListePacks(ByRef packs As PackList, ByRef liste As Object, ByRef FlgTriPrix As Boolean, ByRef nbRecord As Integer, ByRef FlgRechercheSpecialiteHumaineSeulement As Object, ByRef FlgAvecHomeo As Boolean)
		
		' The four arrays are parallel, one slot per kept pack. They start with one element so
		' index 0 exists even when every pack is filtered out.
		Dim TLibrecherche(0) As String
		Dim TNumCodeCIP7(0) As Integer
		Dim TLibreUnipro(0) As String
		Dim TPrixUCD(0) As Single
		
		Dim i As Integer
		Dim j As Integer
		Dim sSavInvers As String
		Dim SavNumCIP7 As Integer
		Dim SavPrixUCD As Single
		
		Dim nombreMax As Integer
		Dim indiceMax As Integer
		
		Dim iIndice, Compt As Integer
		Dim TypeListe As System.Type

        ' An empty pack list returns at once and leaves nbRecord unchanged.
        If packs.Count = 0 Then
            Exit Sub
		End If
		j = 0
		
		'Mise en forme
		For Each oPack As Pack In packs
			sSavInvers = oPack.Name
			' The empty Then branch skips homeopathic packs unless FlgAvecHomeo is set.
			If oPack.Type = ProductType.Homeopathy And Not FlgAvecHomeo Then
			Else
				' Withdrawn and hospital-only packs are dropped unless the form's matching flag
				' allows them; the kept ones get a marker prefix below.
				If (Not BBasFrmOrdonnance.FlgRetire And oPack.MarketStatus = MarketStatus.RemovedByMarketingAuthorization) Then
					Continue For
				End If
				
				If (Not BBasFrmOrdonnance.FlgHopital And oPack.DispensationPlace = DispensationPlace.Hospital) Then
					Continue For
				End If
				
				' Each kept pack grows the arrays by one slot, so j ends equal to the number of
				' kept packs.
				ReDim Preserve TLibrecherche(j)
				ReDim Preserve TNumCodeCIP7(j)
				ReDim Preserve TLibreUnipro(j)
				ReDim Preserve TPrixUCD(j)
				
				TLibrecherche(j) = oPack.Name
				TNumCodeCIP7(j) = oPack.Id
				TPrixUCD(j) = oPack.UcdPrice
				
				If oPack.MarketStatus = DorroRo.Domain.MarketStatus.RemovedByMarketingAuthorization Then sSavInvers = "   *** NC *** " & sSavInvers
				' This prefix is applied after the NC one, so a pack that is both reads "   ***
				' HOS ***   *** NC *** name".
				If oPack.DispensationPlace = DorroRo.Domain.DispensationPlace.Hospital Then sSavInvers = "   *** HOS ***" & sSavInvers
				' Example: name X, price 1.2345, rate "65%", with price sorting gives "X ( 1.2345
				' € - 65% )". Without price sorting it gives "X- 65%".
				If FlgTriPrix And oPack.UcdPrice > 0 Then sSavInvers = sSavInvers & " ( " & VB6.Format(oPack.UcdPrice, "0.0000") & " € "
				If oPack.RefundingRateValue.Length > 0 Then sSavInvers = sSavInvers & "- " & oPack.RefundingRateValue
				If FlgTriPrix And oPack.UcdPrice > 0 Then sSavInvers = sSavInvers & " )"
				If Teleservices.fonctionsCommunes.FlgDev Then
					sSavInvers = sSavInvers & " ( " & oPack.Id & " ) (CIP=" & oPack.Cip13 & ")"
				End If
				
				TLibreUnipro(j) = sSavInvers
				j = j + 1
			End If
		Next oPack
		'On tri par ordre de prix
		i = 1
		' Gnome sort: on a swap, i steps back one place (never below 1); otherwise it advances.
		' Zero prices count as unknown and sink to the end. Example: prices [0,3,2] end as
		' [2,3,0].
		If FlgTriPrix Then
			Do While i <= UBound(TLibrecherche)
				System.Windows.Forms.Application.DoEvents()
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
				
				' A new search jumps past the list fill and the nbRecord update.
				If BBasFrmOrdonnance.FlgNewRecherche Then GoTo LIBSORTIEAJOUT
				If TPrixUCD(i) > 0 Then
					If TPrixUCD(i) < TPrixUCD(i - 1) Or TPrixUCD(i - 1) = 0 Then
						sSavInvers = TLibrecherche(i)
						TLibrecherche(i) = TLibrecherche(i - 1)
						TLibrecherche(i - 1) = sSavInvers
						SavNumCIP7 = TNumCodeCIP7(i)
						TNumCodeCIP7(i) = TNumCodeCIP7(i - 1)
						TNumCodeCIP7(i - 1) = SavNumCIP7
						sSavInvers = TLibreUnipro(i)
						TLibreUnipro(i) = TLibreUnipro(i - 1)
						TLibreUnipro(i - 1) = sSavInvers
						SavPrixUCD = TPrixUCD(i)
						TPrixUCD(i) = TPrixUCD(i - 1)
						TPrixUCD(i - 1) = SavPrixUCD
						If i > 1 Then i = i - 1
					Else
						i = i + 1
					End If
				Else
					i = i + 1
				End If
			Loop 
		Else
			Do While i <= UBound(TLibrecherche)
				System.Windows.Forms.Application.DoEvents()
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
				If BBasFrmOrdonnance.FlgNewRecherche Then GoTo LIBSORTIEAJOUT
				' Under Option Compare Text this name comparison ignores case.
				If TLibrecherche(i) < TLibrecherche(i - 1) Then
					sSavInvers = TLibrecherche(i)
					TLibrecherche(i) = TLibrecherche(i - 1)
					TLibrecherche(i - 1) = sSavInvers
					SavNumCIP7 = TNumCodeCIP7(i)
					TNumCodeCIP7(i) = TNumCodeCIP7(i - 1)
					TNumCodeCIP7(i - 1) = SavNumCIP7
					sSavInvers = TLibreUnipro(i)
					TLibreUnipro(i) = TLibreUnipro(i - 1)
					TLibreUnipro(i - 1) = sSavInvers
					SavPrixUCD = TPrixUCD(i)
					TPrixUCD(i) = TPrixUCD(i - 1)
					TPrixUCD(i - 1) = SavPrixUCD
					If i > 1 Then i = i - 1
				Else
					i = i + 1
				End If
			Loop 
		End If
		
		
		'on ajoute les résultats obtenus à la liste
		TypeListe = liste.GetType
		' Indices 0 to 500 are written, so at most 501 entries are added.
		nombreMax = 500
		indiceMax = UBound(TLibrecherche)
		If indiceMax > nombreMax Then
			indiceMax = nombreMax
		End If
		
		' An id of zero at index 0 is the default value, meaning no pack was kept, so nothing is
		' added.
		If TNumCodeCIP7(0) > 0 Then
			For j = 0 To indiceMax
				
				' A generic List only receives the label. A control also gets item data.
				If TypeListe.Name = "List`1" Then
					liste.add(TLibreUnipro(j))
				Else
					iIndice = liste.Items.add(TLibreUnipro(j))
					' The item data is the digit 1 followed by the id, e.g. id 12345 gives 112345.
					' Entries from the local database use the prefix 5 instead.
					VB6.SetItemData(liste, iIndice, 1 & TNumCodeCIP7(j))
				End If
				System.Windows.Forms.Application.DoEvents()
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
				If BBasFrmOrdonnance.FlgNewRecherche Then GoTo LIBSORTIEAJOUT
			Next j
		End If
		Compt = 0
		' The count covers the whole list, including items that were there before this call.
		If TypeListe.Name = "List`1" Then
			Compt = liste.count
		Else
			Compt = liste.items.count
		End If
		nbRecord = nbRecord + Compt
LIBSORTIEAJOUT: 
	End Sub
	
	''' <summary>
	''' Finds LPPR items by name, then the packs linked to them, and lists those packs.
	''' </summary>
	Public Sub RechercheLPPParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheLPPParLibelle
        ' ll, ppList, prpp and pList are not locals, so each search overwrites them and the last
        ' results stay on the instance.
        ll = vidal.vapi.GetService(Of LpprService).SearchByName(SRecherche)
        Dim lppIds As New List(Of Integer)
		
		For Each lpp As Lppr In ll
			lppIds.Add(lpp.Id)
		Next 
		
		If lppIds.Count > 0 Then
			Dim lppTeste As DorroRo.Domain.Lppr = Vidal.vapi.GetService(Of LpprService).SearchById(lppIds.Item(0))
		End If
		
		'recherche de packages par identifiants
		Dim itemsPerPage As Integer = 400 '// nombre d'items par page, maximum 1000
		' Only page 1 is requested, so at most 400 pack/LPPR couples are used.
		Dim rrpl As DorroRo.Domain.PagedResultPackLpprCouple = Vidal.vapi.GetService(Of PackService).SearchByLpprIds(lppIds, 1, itemsPerPage)
		'// extraction de la liste des pack
		
		lppIds.Clear()
		For Each oL As PackageLpprCouple In rrpl.Result
			lppIds.Add(oL.Pack.Id)
		Next 
		ppList = Vidal.vapi.GetService(Of PackService).SearchByIds(lppIds)
		AjouterListePacks(ppList, liste, FlgTriPrix, nbRecord, FlgRechercheSpecialiteHumaineSeulement, FlgAvecHomeo)
    End Sub
	
	Public Sub RechercheUVParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheUVParLibelle
		Dim statuses() As DorroRo.Domain.MarketStatus
		Dim types() As DorroRo.Domain.ProductType
		Dim nbItems As Integer
		Dim rdochandler As DAO.Recordset
		Dim qdfRecherche As DAO.QueryDef
		Dim TypeListe As System.Type
		
		' 09/2011 on ajoute les stupéfiants sans délivrance automatique
		If BBasFrmOrdonnance.FlgClasseSemp(6) Then
			TypeListe = liste.GetType
			If Teleservices.BaseUtil.IsNothing_Renamed(BasCommun.db_com) Then Teleservices.BaseUtil.OuvertureBase(BasCommun.db_com, BasCommun.NomCompletBaseCom, False, False, False, "")
			
			' The name is passed as a parameter and matched as a prefix with the Access wildcard
			' '*'.
			qdfRecherche = BasCommun.db_com.CreateQueryDef("", "PARAMETERS pNom Text; SELECT * from med_bis_base WHERE annule = false AND nom LIKE pNom & '*'")
			qdfRecherche.Parameters("pNom").Value = SRecherche
			rdochandler = qdfRecherche.OpenRecordset()
			
			Do While Not rdochandler.EOF
				'ajoute le produit
				If TypeListe.Name = "List`1" Then
					liste.add(rdochandler.Fields("nom").Value)
				Else
					nbItems = liste.Items.add(rdochandler.Fields("nom").Value)
					VB6.SetItemData(liste, nbItems, 5 & CStr(rdochandler.Fields("num").Value))
				End If
				rdochandler.MoveNext()
			Loop 
			rdochandler.Close()
		End If
		
		' Every listed market status is requested. AjouterListePacks then drops withdrawn packs
		' depending on the form flag.
		statuses = New DorroRo.Domain.MarketStatus() {MarketStatus.Available, MarketStatus.RemovedByMarketingAuthorization, MarketStatus.RemovedByPharmacovigilance, MarketStatus.NewlyMarketed, MarketStatus.Deleted, MarketStatus.DeletedByPharmacovigilance}
		ReDim types(0)
		' Flags 0 to 5 each append one product type after the -1 entry.
		types(0) = -1 'tous types confondus
		
		If BBasFrmOrdonnance.FlgClasseSemp(0) Then
			ReDim Preserve types(types.Length)
			types(types.Length - 1) = ProductType.Dmi
		End If
		If BBasFrmOrdonnance.FlgClasseSemp(1) Then
			ReDim Preserve types(types.Length)
			types(types.Length - 1) = ProductType.Biologic
		End If
		If BBasFrmOrdonnance.FlgClasseSemp(2) Then
			ReDim Preserve types(types.Length)
			types(types.Length - 1) = ProductType.Homeopathy
		End If
		If BBasFrmOrdonnance.FlgClasseSemp(3) Then
			ReDim Preserve types(types.Length)
			types(types.Length - 1) = ProductType.Placebo
		End If
		If BBasFrmOrdonnance.FlgClasseSemp(4) Then
			ReDim Preserve types(types.Length)
			types(types.Length - 1) = ProductType.Cosmetic
		End If
		If BBasFrmOrdonnance.FlgClasseSemp(5) Then
			ReDim Preserve types(types.Length)
			types(types.Length - 1) = ProductType.SubstanceInPreparation
		End If
		
		' 09/2011 si on recherche que les stups comme dans le cas ci-dessus, il faut sortir maintenant
		If types.Length = 1 Then Exit Sub
		
		Dim itemsPerPage As Integer = 400 '// nombre d'items par page, maximum 1000
		prpp = Vidal.vapi.GetService(Of PackService).SearchByNameWithPagedResult(SRecherche & "$", types, statuses, 1, itemsPerPage) '// '*' utilisable uniquement en fin de mot-clé
		
		If prpp Is Nothing Then Exit Sub
		
		ppList = prpp.Result
		
		AjouterListePacks(ppList, liste, FlgTriPrix, nbRecord, FlgRechercheSpecialiteHumaineSeulement, FlgAvecHomeo)
		' The helper sets the wait cursor on each step, and this method restores it. The early
		' exits above skip this reset.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	''' <summary>
	''' Lists molecules matching the name, with the molecule id as item data. liste must expose
	''' Items.
	''' </summary>
	Public Sub RechercheSubstanceParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RechercheSubstanceParLibelle
		Dim molList As MoleculeList
		Dim oMol As Molecule
		Dim nbItems As Integer
		
		molList = vidal.vapi.GetService(Of MoleculeService).SearchByName(SRecherche)
		
		If molList Is Nothing Then Exit Sub
		
		If molList.Count > 0 Then
			For Each oMol In molList
				nbItems = liste.items.add(oMol.Name)
				VB6.SetItemData(liste, nbItems, oMol.Id)
				
				' When listCountMax is positive, adding stops once the list, counting prior items,
				' reaches it.
				If listCountMax > 0 And liste.items.Count >= listCountMax Then
					Exit For
				End If
			Next oMol
		End If
		
		' nbRecord grows by every match, even those cut off. Example: 50 matches with a cap of 20
		' on an empty list shows 20 items and adds 50.
		nbRecord = nbRecord + molList.Count
		
	End Sub
	
	''' <summary>
	''' Clears the list, lists packs of products in the ATC class classeId, and returns how many
	''' were added.
	''' </summary>
	Function RechercheMedicamentParClasseId(ByRef classeId As Integer, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, ByVal triParPrixUCD As Boolean) As Integer Implements Vidal_interface.RechercheMedicamentParClasseId
		Dim tId As Collections.Generic.List(Of Integer)
		Dim oProd As Product
		
		liste.Items.Clear()
		pList = Vidal.vapi.GetService(Of ProductService).SearchByAtcId(classeId)
		
		If pList Is Nothing Then
			Return 0
		End If
		
		tId = New List(Of Integer)
		For Each oProd In pList
			tId.Add(oProd.Id)
		Next 
		
		'recherche de packages par identifiants
		Dim itemsPerPage As Integer = 400 '// nombre d'items par page, maximum 1000
		ppList = Vidal.vapi.GetService(Of PackService).SearchByProductIds(tId, 1, itemsPerPage).Result
		
		Dim cntItem As Integer = 0
		' Homeopathy is excluded here. The list was cleared first, so cntItem equals the entries
		' added, or stays 0 if a new search interrupted the fill.
		AjouterListePacks(ppList, liste, triParPrixUCD, cntItem, False, False)
		
		Return cntItem
	End Function
	
	''' <summary>
	''' Only the first ATC class matching the name is used.
	''' </summary>
	Public Function RechercheMedicamentParClasse(ByRef classe As String, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, ByVal triParPrixUCD As Boolean) As Integer Implements Vidal_interface.RechercheMedicamentParClasse
		Dim atc As AtcList
		Dim atcid As Integer
		
		atc = vidal.vapi.GetService(Of AtcService).SearchByName(classe)
		
		If atc Is Nothing Then
			Return 0
		End If
		
		If atc.Count = 0 Then
			Return 0
		End If
		
		atcid = atc.Item(0).Id
		
        Return RechercheMedicamentParClasseId(atcid, liste, idTypeMedLoc, triParPrixUCD)
        
	End Function
	
	
	''' <summary>
	''' Same flow as the class search, starting from products containing molecule NumSubstance.
	''' </summary>
	Public Function RechercheMedicamentParSubstance(ByRef NumSubstance As Integer, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, Optional ByRef FlgTriPrix As Boolean = False) As Integer Implements Vidal_interface.RechercheMedicamentParSubstance
		Dim oProd As Product
		Dim prodByMol As System.Collections.Generic.List(Of Integer)
		
		liste.Items.Clear()
		
		pList = Vidal.vapi.GetService(Of ProductService).SearchByMoleculeId(NumSubstance)
		
		If pList Is Nothing Then
			Return 0
		End If
		
		prodByMol = New System.Collections.Generic.List(Of Integer)
		For Each oProd In pList
			
			prodByMol.Add(oProd.Id)
		Next 
		
		'recherche de packages par identifiants
		Dim itemsPerPage As Integer = 400 '// nombre d'items par page, maximum 1000
		ppList = Vidal.vapi.GetService(Of PackService).SearchByProductIds(prodByMol, 1, itemsPerPage).Result
		
		Dim cntItem As Integer = 0
		AjouterListePacks(ppList, liste, FlgTriPrix, cntItem, False, False)
		
		Return cntItem
		
	End Function
	
	''' <summary>
	''' Same flow as the class search, starting from products in indication group
	''' NumIntentionTherapeutique.
	''' </summary>
	Function RechercheMedicamentParIntentionTherapeutique(ByRef NumIntentionTherapeutique As Integer, ByRef liste As System.Windows.Forms.ListBox, ByVal idTypeMedLoc As Short, Optional ByRef FlgTriPrix As Boolean = False) As Integer Implements Vidal_interface.RechercheMedicamentParIntentionTherapeutique
		Dim oProd As Product
		
		liste.Items.Clear()
		pList = Vidal.vapi.GetService(Of ProductService).SearchByIndicationsGroupId(NumIntentionTherapeutique)
		
		If pList Is Nothing Then
			Return 0
		End If
		
		Dim prodId As System.Collections.Generic.List(Of Integer) = New System.Collections.Generic.List(Of Integer)
		For Each oProd In pList
			prodId.Add(oProd.Id)
		Next 
		
		'recherche de packages par identifiants
		Dim itemsPerPage As Integer = 400 '// nombre d'items par page, maximum 1000
		ppList = Vidal.vapi.GetService(Of PackService).SearchByProductIds(prodId, 1, itemsPerPage).Result
		
		Dim cntitem As Integer = 0
		AjouterListePacks(ppList, liste, FlgTriPrix, cntitem, False, False)
		
		Return cntitem
	End Function
	
	''' <summary>
	''' Clears the list and fills it with matching indication groups. It returns their count, or 0
	''' when the service returns nothing.
	''' </summary>
	Public Function RechercheIntentionTherapeutique(ByVal SRecherche As String, ByRef liste As Object) As Integer Implements Vidal_interface.RechercheIntentionTherapeutique
		Dim tList As IndicationGroupList
		Dim oInd As IndicationGroup
		Dim nbItems As Integer
		liste.items.Clear()
		tList = Vidal.vapi.GetService(Of IndicationGroupService).SearchByName(SRecherche)
		If tList Is Nothing Then
			Return 0
		End If
		
		If tList.Count = 0 Then
			Return 0
		End If
		
		For Each oInd In tList
			nbItems = liste.Items.Add(oInd.Name)
			' Unlike the pack entries, the item data here is the plain group id with no prefix.
			VB6.SetItemData(liste, nbItems, CStr(oInd.Id))
		Next 
		
		Return liste.Items.Count
	End Function
	
	''' <summary>
	''' Maps a market status to a French label. Two pairs of statuses share a label, and unlisted
	''' values give "Inconnu".
	''' </summary>
	Private Function getMarketStatusString(ByVal ms As DorroRo.Domain.MarketStatus) As String
		
		Dim res As String
		
		Select Case ms
			Case DorroRo.Domain.MarketStatus.Available
				res = "Disponible"
			Case DorroRo.Domain.MarketStatus.RemovedByMarketingAuthorization, DorroRo.Domain.MarketStatus.Deleted
				res = "Supprimé"
			Case DorroRo.Domain.MarketStatus.NewlyMarketed
				res = "Nouveau"
			Case DorroRo.Domain.MarketStatus.RemovedByPharmacovigilance, DorroRo.Domain.MarketStatus.DeletedByPharmacovigilance
				res = "Supprimé par la pharmacovigilance"
			Case Else
				res = "Inconnu"
		End Select
		
		Return res
		
	End Function
End Class
