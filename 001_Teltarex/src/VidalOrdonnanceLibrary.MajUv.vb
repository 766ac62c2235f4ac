' Fills a prescription medicine record, passed by reference, either from the local DAO database or
' from the drug API services, depending on a version flag. The first digit of NumMed selects which
' kind of identifier the remaining digits are. The API path resolves a pack, a product, a UCD and
' a common name group. It then copies names, codes, prices, lab, dispensation place, prescription
' restrictions, news and generic details into the record. Option Compare Text makes the file's
' string comparisons, such as the checks against "", text-based rather than binary.
Option Compare Text
Imports Teltarex.DorroRoUtils
Imports System.Collections.Generic
Imports DorroRo
Imports DorroRo.Domain
Imports DorroRo.Services
Imports DorroRo.Delegates
Imports DorroRo.Exceptions
Partial Class VidalOrdonnanceLibrary
	Implements Vidal_interface

	''' <summary>
	''' Maps the pack's dispensation place to the French label stored in LieuDispensation; any value
	''' outside the three listed cases yields "Inconnu".
	''' </summary>
	Private Function getDispensationPlaceString(ByVal dp As DispensationPlace) As String
		Select Case dp
			Case DispensationPlace.Hospital
				Return "Hopital"
			Case DispensationPlace.Pharmacy
				Return "Pharmacie"
			Case DispensationPlace.Variable
				Return "Variable"
			Case Else
				Return "Inconnu"
		End Select
	End Function

	''' <summary>
	''' Resets the lookup fields of Medicament, then fills them. Returns True only when the API path
	''' reaches its end or a single "cor" row is found; every other exit returns False.
	''' </summary>
	Public Function MajUvDansMedicament(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef IdType As Short = 0) As Boolean Implements Vidal_interface.MajUvDansMedicament
		Dim bResult As Boolean = False
		Dim index As Integer
		Dim trouve As Boolean
		Dim numero As Integer
		Dim productList As ProductList
		Dim packList As PackList
		Dim product As Product
		Dim pack As Pack
		Dim ucd As Ucd
		Dim commonNameGroup As CommonNameGroup
		Dim company As Company
		Dim prescriptionMode As PrescriptionMode
		Dim surveillances As SurveillanceCommentCoupleList
		Dim newsList As NewsList
		Dim rs As DAO.Recordset

		Try
			Medicament.NumUv = 0
			Medicament.CodeSpecialiteGlobal = ""
			Medicament.TypeBase = CShort(Left(CStr(Medicament.NumMed), 1))
			Medicament.Nbk = 0
			' k is reallocated with bounds 0 to 20 in both dimensions and zeroed, so values from
			' an earlier lookup cannot leak into this one.
			ReDim Medicament.k(20, 20)
			Array.Clear(Medicament.k, 0, Medicament.k.Length)
			Medicament.NbUniteQuantite = 0
			Medicament.UniteQuantite = Nothing
			numero = CInt(Right(CStr(Medicament.NumMed), CStr(Medicament.NumMed).Length - 1))
			basSQL.SqlInit()
			trouve = False
			productList = Nothing
			packList = Nothing
			product = Nothing
			pack = Nothing

			' Records not flagged as version 8 are looked up in the "cor" table by NumMed \ 10,
			' which drops the last digit (123456 becomes 12345). Only exactly one row sets the
			' labels and returns True. Zero rows calls StopDev and then falls through to return
			' False.
			If Not Medicament.FlgMedEnVersion8 Then
				rs = basSQL.SelEnrNum(BasCommun.db_med, "cor", Medicament.NumMed \ 10)
				If rs.RecordCount = 0 Then
					Teleservices.fonctionsCommunes.StopDev("")
				End If
				If rs.RecordCount = 1 Then
					If Medicament.NumMed <> 0 Then
						Medicament.LibelleMed = CStr(rs.Fields("nom").Value)
						Medicament.LibellePublicMed = Medicament.LibelleMed
						Medicament.LibelleUv = Medicament.LibelleMed
						Medicament.LibellePublicUv = Medicament.LibelleMed
					End If
					Medicament.FlgValide = True
					bResult = True
				End If
				rs.Close()
				Return bResult
			End If

			' Any exception while resolving through the API is logged and returns False. The
			' copying below therefore runs only after types 1 to 4 have set pack and product.
			Try
				' Norm versions 1 and below are not resolved here and return False.
				If Medicament.numVersionNorme > 1 Then
					If Medicament.TypeBase = 1 Then
						' Type 1: numero is a pack id; product, UCD and common name group all hang
						' off that pack.
						pack = vidal.vapi.GetService(Of PackService)().SearchById(numero)
						If pack Is Nothing Then
							ZenveLio.interface_entree_generale_librairie.Log("Medicament inconnu : " & CStr(numero))
							bResult = False
							Return bResult
						End If
						product = vidal.vapi.GetService(Of ProductService)().SearchByPackId(pack.Id)
						ucd = vidal.vapi.GetService(Of UcdService)().SearchByPackId(pack.Id)
						commonNameGroup = vidal.vapi.GetService(Of CommonNameGroupService)().SearchByPackId(pack.Id)
					ElseIf Medicament.TypeBase = 3 Then
						' Type 3: numero is a common name group id. The first product is used,
						' along with the first pack from one page of at most 400 packs across all
						' the group's products.
						commonNameGroup = vidal.vapi.GetService(Of CommonNameGroupService)().SearchById(numero)
						If commonNameGroup Is Nothing Then
							bResult = False
							Return bResult
						End If
						productList = vidal.vapi.GetService(Of ProductService)().SearchByCommonNameGroupId(commonNameGroup.Id)
						product = productList(0)
						Dim productIds As New List(Of Integer)
						Dim pagedPacks As PagedResultPack
						For index = 0 To productList.Count - 1
							productIds.Add(productList(index).Id)
						Next
						pagedPacks = vidal.vapi.GetService(Of PackService)().SearchByProductIds(productIds, 1, 400)
						packList = pagedPacks.Result
						pack = packList(0)
					ElseIf Medicament.TypeBase = 2 Then
						' Type 2: numero is a UCD id; the product comes from the UCD and the pack
						' is the first one listed for that UCD.
						ucd = vidal.vapi.GetService(Of UcdService)().SearchById(numero)
						If ucd Is Nothing Then
							ZenveLio.interface_entree_generale_librairie.Log("Medicament inconnu : " & CStr(numero))
							bResult = False
							Return bResult
						End If
						product = vidal.vapi.GetService(Of ProductService)().SearchByUcdId(ucd.Id)
						commonNameGroup = vidal.vapi.GetService(Of CommonNameGroupService)().SearchByProductId(product.Id)
						packList = vidal.vapi.GetService(Of PackService)().SearchByUcdId(ucd.Id)
						pack = packList(0)
					ElseIf Medicament.TypeBase = 4 Then
						productList = pList
						' Type 4: numero is a product id; its first UCD supplies the pack list,
						' and the first pack is used.
						product = vidal.vapi.GetService(Of ProductService)().SearchById(numero)
						Dim ucdList As UcdList = vidal.vapi.GetService(Of UcdService)().SearchByProductId(numero)
						ucd = ucdList(0)
						commonNameGroup = vidal.vapi.GetService(Of CommonNameGroupService)().SearchByProductId(product.Id)
						packList = vidal.vapi.GetService(Of PackService)().SearchByUcdId(ucd.Id)
						pack = packList(0)
					ElseIf Medicament.TypeBase = 5 Then
						' Type 5 reads the local med_bis_base table. libelle_ordo loses its first
						' character through Mid(..., 2). The function returns False even when a
						' row is found and FlgValide is set.
						Dim rsBis As DAO.Recordset = basSQL.SelEnrNum(BasCommun.db_com, "med_bis_base", numero)
						If Not rsBis.EOF Then
							Medicament.NumForme = CInt(rsBis.Fields("num_forme").Value)
							Medicament.LibelleMed = Mid(CStr(rsBis.Fields("libelle_ordo").Value), 2)
							Medicament.LibellePublicMed = Medicament.LibelleMed
							Medicament.LibelleUv = Medicament.LibelleMed
							Medicament.LibellePublicUv = Medicament.LibelleMed
							Medicament.FlgValide = True
						End If
						rsBis.Close()
						bResult = False
						Return bResult
					Else
						bResult = False
						Return bResult
					End If
				Else
					bResult = False
					Return bResult
				End If
			Catch ex As Exception
				ZenveLio.interface_entree_generale_librairie.Log(ex.Message)
				bResult = False
				Return bResult
			End Try

			Medicament.NumUv = product.Id
			Medicament.CIP = Teleservices.fonctionsCommunes.zerosivide(pack.Cip)
			Medicament.LibelleReduitUv = pack.ShortName
			Medicament.CIPACL13 = Teleservices.fonctionsCommunes.zerosivide(pack.Cip13)
			Medicament.LibelleUv = pack.Name
			' A non-empty PrescriptionName overrides Name; the four label fields then all carry
			' the same text.
			If pack.PrescriptionName.Length > 0 Then Medicament.LibelleUv = pack.PrescriptionName
			Medicament.LibellePublicUv = Medicament.LibelleUv
			Medicament.LibelleMed = Medicament.LibelleUv
			Medicament.LibellePublicMed = Medicament.LibellePublicUv
			Medicament.CodeSpecialiteGlobal = CStr(pack.Id)
			Medicament.prix = pack.PublicPrice
			' The refund amount is the refund base times the rate percentage divided by 100. For
			' example, a base of 10.0 and "65%" gives 6.5. An empty rate or a zero base gives 0.
			If pack.RefundingRateValue.Length = 0 Or pack.RefundingBase = 0 Then
				Medicament.PrixRmbt = 0
			Else
				Medicament.PrixRmbt = CSng(pack.RefundingBase * CSng(pack.RefundingRateValue.Replace("%", "")) / 100.0)
			End If
			Medicament.PrixUcdUv = pack.UcdPrice

			company = vidal.vapi.GetService(Of CompanyService)().SearchByProductId(product.Id)
			If company IsNot Nothing Then Medicament.LibelleLabo = company.Name

			Medicament.LibelleDisponiblite = getMarketStatusString(pack.MarketStatus)
			Medicament.LieuDispensation = getDispensationPlaceString(pack.DispensationPlace)

			prescriptionMode = vidal.vapi.GetService(Of ProductService)().GetPrescriptionMode(product.Id)
			If prescriptionMode IsNot Nothing Then
				' Any one of the five flags marks the prescription as restricted.
				If prescriptionMode.PrescribedByHospital Or prescriptionMode.PrescribedBySpecialist Or prescriptionMode.InitiallyPrescribedByHospital Or prescriptionMode.SpecificMonitoring Or prescriptionMode.DeliveryRestrictedToHospital Then
					Medicament.FlgPrescriptionRestreinte = True
				Else
					Medicament.FlgPrescriptionRestreinte = False
				End If
				Medicament.LibellePrescriptionRestreinte = ""
				' Each active flag appends one line ending in vbCrLf, so the text lists every
				' restriction that applies.
				If prescriptionMode.PrescribedByHospital Then Medicament.LibellePrescriptionRestreinte = Medicament.LibellePrescriptionRestreinte & "médicament à prescription hospitalière" & vbCrLf
				If prescriptionMode.PrescribedBySpecialist Then Medicament.LibellePrescriptionRestreinte = Medicament.LibellePrescriptionRestreinte & "médicament à prescription réservée à certains médecins spécialistes" & vbCrLf
				If prescriptionMode.InitiallyPrescribedByHospital Then Medicament.LibellePrescriptionRestreinte = Medicament.LibellePrescriptionRestreinte & "médicament à prescription initiale hospitalière" & vbCrLf
				If prescriptionMode.SpecificMonitoring Then Medicament.LibellePrescriptionRestreinte = Medicament.LibellePrescriptionRestreinte & "médicament nécessitant une surveillance particulière pendant le traitement" & vbCrLf
				If prescriptionMode.DeliveryRestrictedToHospital Then Medicament.LibellePrescriptionRestreinte = Medicament.LibellePrescriptionRestreinte & "médicament réservé à l’usage hospitalier" & vbCrLf
				' Removes the trailing two-character vbCrLf from the last appended line. With no
				' flags set, the string stays empty.
				If Medicament.LibellePrescriptionRestreinte.Length > 2 Then Medicament.LibellePrescriptionRestreinte = Medicament.LibellePrescriptionRestreinte.Substring(0, Medicament.LibellePrescriptionRestreinte.Length - 2)
			End If

			' Cleared here because the news loop below appends to it.
			Medicament.LibelleEvenement = ""
			surveillances = vidal.vapi.GetService(Of SurveillanceService)().SearchByProductId(product.Id)
			For Each couple As SurveillanceCommentCouple In surveillances
				Dim nomSurveillance As String = couple.Surveillance.Name
			Next

			newsList = vidal.vapi.GetService(Of NewsService)().SearchNewsByProductId(product.Id)
			For Each news As News In newsList
				' Entries are separated by CrLf and formatted as "- dd/MM/yyyy - title".
				If Medicament.LibelleEvenement <> "" Then Medicament.LibelleEvenement = Medicament.LibelleEvenement & BasChaine.CrLf
				Medicament.LibelleEvenement = Medicament.LibelleEvenement & "- " & news.UpdatedDate.ToString("dd/MM/yyyy") & " - " & news.Title
			Next

			' Products whose GenericType is -1 or Other get no generic label and skip
			' recupereInfosGenerique. Any other value calls it, but only the three listed cases
			' set the label.
			If Not (product.GenericType = -1) And Not (product.GenericType = GenericType.Other) Then
				Select Case product.GenericType
					Case GenericType.Reference
						Medicament.LibelleRelationGenerique = "Princeps"
					Case GenericType.Generic
						Medicament.LibelleRelationGenerique = "Générique"
					Case GenericType.Substitutable
						Medicament.LibelleRelationGenerique = "Substituable"
				End Select
				recupereInfosGenerique(Medicament)
			End If

			' Set in every successful API path, after the generic details have been filled.
			Medicament.NumRelationBiosimilaire = getInfosBiosimilaires(Medicament)
			bResult = True
		Catch ex As Exception
			ZenveLio.interface_entree_generale_librairie.Log(ex.Message)
			Teleservices.fonctionsCommunes.StopDev("")
		End Try
		Return bResult
	End Function

End Class
