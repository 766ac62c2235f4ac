' Fills a prescription medication record from the drug database service. The record's number
' identifies a pack, a UCD, a common-name group or a product, and from it the other three objects
' are looked up. The code then copies into the record its labels, price, interaction classes,
' quantity units, routes, form, flags, composition, allergies, ATC code and SMR entries. Units
' returned by the service are converted by getTypeUnite and added through
' BBasFrmOrdonnance.AjouteUniteQuantiteParUnite. The unit lookup functions search either
' dictionnaireUnite by label or the posology service by number. Option Compare Text makes every
' string "=" in this file a text comparison that ignores case, including the code checks and
' CompareSubstance.
Option Compare Text

Imports DorroRo.Services
Imports DorroRo

Partial Class VidalOrdonnanceLibrary
    Implements Vidal_interface

    ''' <summary>
    ''' Reports True whenever it runs to the end, including when the code is rejected and only the
    ''' reset below has happened. Exceptions from the service calls are not caught here and reach
    ''' the caller.
    ''' </summary>
    Public Function MajSpecialiteDansMedicament(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, Optional ByRef IdType As Short = 0) As Boolean Implements Vidal_interface.MajSpecialiteDansMedicament
        Dim i As Short
        Dim j As Short
        Dim FlgAjoute As Boolean
        Dim tbSave(,) As String = New String(0, 0) {}

        MajSpecialiteDansMedicament = False

        ' Counts, k and units are cleared before the code is checked, so a record with a rejected
        ' code comes back with no units rather than units left from a previous medication. The
        ' later Is Nothing test on UniteQuantite depends on the Nothing set here.
        Medicament.Nbk = 0
        Array.Clear(Medicament.k, 0, Medicament.k.Length)
        Medicament.NbUniteQuantite = 0
        Medicament.UniteQuantite = Nothing

        ' The code must be non-empty and differ from three reserved values before any lookup runs.
        ' "And" does not short-circuit, so all four tests are always evaluated.
        Dim FlgCodeSpecialiteValide As Boolean = Len(Medicament.CodeSpecialiteGlobal) > 0 And Medicament.CodeSpecialiteGlobal <> "000000" And Medicament.CodeSpecialiteGlobal <> "000001" And Medicament.CodeSpecialiteGlobal <> "000002"
        If FlgCodeSpecialiteValide Then

            SqlInit()

            FlgAjoute = False
            Medicament.FlgSpecialiteDCI = False

            ' Drops the first character of NumMed and converts the rest to an Integer, so "312345"
            ' gives 12345. A remainder that is not numeric throws on conversion.
            Dim tempId As Integer = Right(Medicament.NumMed, CStr(Medicament.NumMed).Length - 1)

            Dim recupList As Domain.ProductList = Nothing
            Dim recupPackList As Domain.PackList = Nothing
            Dim recupProduct As Domain.Product = Nothing
            Dim recupPack As Domain.Pack = Nothing
            Dim recupCommonNameGroup As Domain.CommonNameGroup
            Dim recupUcd As Domain.Ucd

            ' TypeBase says what kind of id tempId is: 1 is a pack, 2 a UCD, 3 a common-name group
            ' and 4 a product. Each case derives the other objects from it and, where a list comes
            ' back, takes the first element.
            Select Case Medicament.TypeBase
                Case 1
                    recupPack = vidal.vapi.GetService(Of PackService).SearchById(tempId)
                    recupProduct = vidal.vapi.GetService(Of ProductService).SearchByPackId(recupPack.Id)
                    recupUcd = vidal.vapi.GetService(Of UcdService).SearchByPackId(recupPack.Id)
                    recupCommonNameGroup = vidal.vapi.GetService(Of CommonNameGroupService).SearchByPackId(recupPack.Id)
                ' Takes the group's first product, then requests packs for every product id of the
                ' group with paging arguments 1 and 400. The first pack returned supplies the UCD.
                Case 3
                    recupCommonNameGroup = vidal.vapi.GetService(Of CommonNameGroupService).SearchById(tempId)
                    recupList = vidal.vapi.GetService(Of ProductService).SearchByCommonNameGroupId(recupCommonNameGroup.Id)
                    recupProduct = recupList(0)
                    Dim recupProductList As New List(Of Integer)
                    For i = 0 To recupList.Count - 1
                        recupProductList.Add(recupList(i).Id)
                    Next i
                    Dim pagedPack = vidal.vapi.GetService(Of PackService).SearchByProductIds(recupProductList, 1, 400)
                    recupPackList = pagedPack.Result
                    recupPack = recupPackList(0)
                    recupUcd = vidal.vapi.GetService(Of UcdService).SearchByPackId(recupPack.Id)
                ' This is the only case that sets FlgSpecialiteDCI. The pack is the first one
                ' listed for the UCD.
                Case 2
                    recupUcd = vidal.vapi.GetService(Of UcdService).SearchById(tempId)
                    recupProduct = vidal.vapi.GetService(Of ProductService).SearchByUcdId(recupUcd.Id)
                    recupCommonNameGroup = vidal.vapi.GetService(Of CommonNameGroupService).SearchByProductId(recupProduct.Id)
                    recupPackList = vidal.vapi.GetService(Of PackService).SearchByUcdId(recupUcd.Id)
                    recupPack = recupPackList(0)
                    Medicament.FlgSpecialiteDCI = True
                ' recupList comes from the pList field here, not from a query. The UCD is the
                ' product's first UCD, and the pack is the first pack of that UCD.
                Case 4
                    recupList = pList
                    recupProduct = vidal.vapi.GetService(Of ProductService).SearchById(tempId)
                    Dim recupUcds = vidal.vapi.GetService(Of UcdService).SearchByProductId(tempId)
                    recupUcd = recupUcds(0)
                    recupCommonNameGroup = vidal.vapi.GetService(Of CommonNameGroupService).SearchByProductId(recupProduct.Id)
                    recupPackList = vidal.vapi.GetService(Of PackService).SearchByUcdId(recupUcd.Id)
                    recupPack = recupPackList(0)
            End Select

            ' Index 0 keeps the code the record arrived with, and index 1 holds the resolved
            ' product id, which is also used as the abstract code.
            ReDim Medicament.CodeSpecialiteGlobalSiDci(1)
            Medicament.CodeSpecialiteGlobalSiDci(0) = Medicament.CodeSpecialiteGlobal
            Medicament.CodeSpecialiteGlobalSiDci(1) = recupProduct.Id
            Medicament.CodeSpecialiteGlobalPourAbstract = Medicament.CodeSpecialiteGlobalSiDci(1)

            ' Whatever the record held before, produit ends with exactly one element, labelled
            ' with the pack name.
            Medicament.NbProduit = 0
            ReDim Medicament.produit(0)
            Medicament.NbProduit = Medicament.NbProduit + 1
            ReDim Preserve Medicament.produit(Medicament.NbProduit - 1)

            Medicament.produit(Medicament.NbProduit - 1).LibelleProduit = recupPack.Name
            ' When no common-name group was found, an empty label is stored so that no Nothing
            ' reaches the record.
            If recupCommonNameGroup IsNot Nothing Then
                Medicament.LibelleDci = recupCommonNameGroup.PublicName
            Else
                Medicament.LibelleDci = ""
            End If
            Medicament.LibelleSpecialite = recupProduct.Name
            Medicament.LibelleReduitSpecialite = recupPack.ShortName
            Medicament.LibellePublicSpecialite = recupProduct.PrescriptionName
            Medicament.PrixUcdSpecialite = recupPack.PublicPrice

            Medicament.FlgSurveillanceRenforcee = False

            Dim he As New List(Of Integer)
            Dim recupInteractionsResult As Domain.InteractionResult = vidal.vapi.GetService(Of InteractionService).GetInteractionCouplesForOneProductId(recupProduct.Id, he, Domain.InteractionSeverityType.Absolute)


            Dim recupDrugInteractionClassList As Domain.DrugInteractionClassList = vidal.vapi.GetService(Of DrugInteractionClassService).SearchByProductId(recupProduct.Id)
            ' When the service returns Nothing, the count becomes 0 and the old ClasseInteraction
            ' array is left in place. An empty list gives ReDim(-1), which is an empty array. The
            ' class Id fills both NumClasse and CodeClasse.
            If recupDrugInteractionClassList Is Nothing Then
                Medicament.NbClasseInteractions = 0
            Else
                Medicament.NbClasseInteractions = recupDrugInteractionClassList.Count
                ReDim Medicament.ClasseInteraction(Medicament.NbClasseInteractions - 1)
                For i = 0 To Medicament.NbClasseInteractions - 1
                    With Medicament.ClasseInteraction(i)
                        .NumClasse = recupDrugInteractionClassList.Item(i).Id
                        .CodeClasse = recupDrugInteractionClassList.Item(i).Id
                        .LibelleClasse = recupDrugInteractionClassList.Item(i).Name
                    End With
                Next i
            End If

            ' Unité de quantité de prise
            Dim recupPrescriptionUnitList = vidal.vapi.GetService(Of PosologyService).SearchPrescriptionUnitsByProductId(recupProduct.Id)
            ' Units are merged from four sources in this order: product prescription units,
            ' common-name group units, UCD units, and the UCD units-and-concentrations list. Each
            ' one is added with the flag False.
            Dim typeUnite As BBasFrmOrdonnance.TypeUnite
            For i = 0 To recupPrescriptionUnitList.Count - 1
                typeUnite = getTypeUnite(recupPrescriptionUnitList.Item(i))
                BBasFrmOrdonnance.AjouteUniteQuantiteParUnite(typeUnite, Medicament, False)
            Next i

            ' Unité de quantité de prise
            If Not Medicament.UniteQuantite Is Nothing Then
                If Medicament.UniteQuantite.Length > 0 Then
                    If recupPack IsNot Nothing Then
                        Medicament.NbUnitePrise = recupPack.UcdQuantity
                    End If
                    Medicament.UnitePrise = Medicament.UniteQuantite(0)
                End If
            End If


            ' Queries by the product's CommonNameGroupId rather than recupCommonNameGroup, so this
            ' step does not depend on which case above filled that variable.
            Dim recupCommonNamePosologyUnitList As Domain.CommonNameGroupPosologyUnitList = vidal.vapi.GetService(Of PosologyService).SearchPrescriptionUnitsByCommonNameGroupId(recupProduct.CommonNameGroupId)
            ' Unité de quantité de prise
            For i = 0 To recupCommonNamePosologyUnitList.PosologyUnits.Count - 1
                typeUnite = getTypeUnite(recupCommonNamePosologyUnitList.PosologyUnits(i))
                BBasFrmOrdonnance.AjouteUniteQuantiteParUnite(typeUnite, Medicament, False)
            Next i

            Dim recupIndicationGroupList As Domain.IndicationGroupList = vidal.vapi.GetService(Of IndicationGroupService).SearchByProductId(recupProduct.Id)
            If recupIndicationGroupList IsNot Nothing Then
                For Each indicationGroup As Domain.IndicationGroup In recupIndicationGroupList
                    Dim libelleIndication As String = indicationGroup.Name
                Next
            End If

            ' UCD-level units are added only when a UCD was resolved.
            If recupUcd IsNot Nothing Then
                Dim recupPosologyUnitList As Domain.PosologyUnitList = vidal.vapi.GetService(Of PosologyService).SearchPrescriptionUnitsByUcdId(recupUcd.Id)
                ' Unité de quantité de prise
                Dim typeUnite2 As BBasFrmOrdonnance.TypeUnite
                For i = 0 To recupPosologyUnitList.Count - 1
                    typeUnite2 = getTypeUnite(recupPosologyUnitList.Item(i))
                    BBasFrmOrdonnance.AjouteUniteQuantiteParUnite(typeUnite2, Medicament, False)
                Next i
            End If

            Dim recupDoseUnitList = vidal.vapi.GetService(Of PosologyService).SearchDoseUnitByProductId(recupProduct.Id)
            For i = 0 To recupDoseUnitList.Count - 1
                Dim doseUnite = recupDoseUnitList.Item(i)
            Next i

            recupDoseUnitList = vidal.vapi.GetService(Of PosologyService).SearchDoseUnitByCommonNameGroupId(recupProduct.CommonNameGroupId)
            For i = 0 To recupDoseUnitList.Count - 1
                Dim doseUnite = recupDoseUnitList.Item(i)
            Next i

            If recupUcd IsNot Nothing Then
                Dim recupUcds As New List(Of Integer)
                recupUcds.Add(recupUcd.Id)
                ' The service takes a list, so the single UCD id is wrapped in one. The units of
                ' every returned entry are added in turn.
                Dim recupUcdPosologyUnitsAndItemsConcentrationsList As Domain.UcdPosologyUnitsAndItemsConcentrationsList = vidal.vapi.GetService(Of UcdService).GetUcdsPosologyUnitsAndItemsConcentrationsByUcdIds(recupUcds)
                For i = 0 To recupUcdPosologyUnitsAndItemsConcentrationsList.Count - 1
                    Dim ucdPosologyUnitsAndItemsConcentrations As Domain.UcdPosologyUnitsAndItemsConcentrations = recupUcdPosologyUnitsAndItemsConcentrationsList(i)
                    Dim ucdPosologyUnitList = ucdPosologyUnitsAndItemsConcentrations.UcdPosologyUnits
                    For j = 0 To ucdPosologyUnitList.Count - 1
                        typeUnite = getTypeUnite(ucdPosologyUnitList(j).PosologyUnit)
                        BBasFrmOrdonnance.AjouteUniteQuantiteParUnite(typeUnite, Medicament, False)
                    Next
                Next
            End If

            ' The Voie array is resized only when there is at least one route. With zero routes
            ' the loop below does not run. The route Id fills both NumVoie and CodeVoie.
            Dim recupRoutes As Domain.RouteList = vidal.vapi.GetService(Of ProductService).GetRoute(recupProduct.Id)
            Medicament.NbVoie = recupRoutes.Count
            If Medicament.NbVoie > 0 Then
                ReDim Medicament.Voie(Medicament.NbVoie - 1)
            End If
            For i = 0 To recupRoutes.Count - 1
                With Medicament.Voie(i)
                    .NumVoie = recupRoutes.Item(i).Id
                    .LibelleVoie = recupRoutes.Item(i).Name
                    .CodeVoie = recupRoutes.Item(i).Id
                End With
            Next i

            Dim recupGalenicForm As Domain.GalenicForm = vidal.vapi.GetService(Of ProductService).GetGalenicForm(recupProduct.Id)
            Dim recupAdministrationRouteIds As New List(Of Integer)
            recupAdministrationRouteIds.Add(recupGalenicForm.Id)
            Dim recupAdministrationRouteList As Domain.RouteList = vidal.vapi.GetService(Of AdministrationRouteService).SearchByIds(recupAdministrationRouteIds)

            For i = 0 To recupAdministrationRouteList.Count - 1
                Dim valvoie = recupAdministrationRouteList.Item(i).Name
            Next i

            ' Looks up the local form table by the galenic form's short name, doubling single
            ' quotes so the SQL literal stays well formed: "gel d'eau" becomes 'gel d''eau'.
            ' NumForme takes f0 from the first matching row and keeps its previous value when no
            ' row matches. The recordset is closed in both cases.
            Dim rs = basSQL.SqlSelect(db_med, "t25", "WHERE f4 = '" & Replace(recupGalenicForm.ShortName, "'", "''") & "'", "", "", "", "", 0, False)
            If Not rs.EOF And Not rs.BOF Then
                Medicament.NumForme = rs.Fields("f0").Value
            End If
            rs.Close()
            rs = Nothing

            Dim frm = recupGalenicForm
            ' The narcotic and doping flags come from the pack. FlgPsychotrope copies the record's
            ' own FlgTSO, not a value from the service.
            Medicament.FlgStupefiant = recupPack.NarcoticPrescription
            Medicament.FlgPsychotrope = Medicament.FlgTSO
            Medicament.FlgDopant = recupPack.DrugInSport

            Medicament.FlgPasDonneeTherapeutique = False

            ' Called only after every unit source above has been merged into the record.
            BBasFrmOrdonnance.InitUnitePoso(Medicament)

            Dim recupVigilance As Domain.Vigilance = recupProduct.Vigilance
            ' NumVigilance becomes 1 only for levels 1 to 4, so level 3 sets it to 1. Level 0,
            ' level 5 or above leave it unchanged rather than resetting it.
            Medicament.NiveauVigilance = recupVigilance
            If Medicament.NiveauVigilance > 0 And Medicament.NiveauVigilance < 5 Then
                Medicament.NumVigilance = 1
            End If


            ' Each composition is sorted by type: ActivePrinciple entries go to SubstanceActive
            ' and all other types go to Excipient. The counter is the next index, and ReDim
            ' Preserve grows the array by one slot per entry. For example, [active A, excipient B,
            ' active C] gives SubstanceActive = A, C (count 2) and Excipient = B (count 1).
            ' LibelleUnite is set only when a per-volume unit exists.
            Dim recupItemCompositionsCoupleList As Domain.ItemCompositionsCoupleList = vidal.vapi.GetService(Of CompositionService).SearchCompositionsByProductIdAndSubstanceType(recupProduct.Id, CType(-1, Domain.SubstanceType))
            Medicament.NbSubstanceActive = 0
            Medicament.NbExcipient = 0
            For i = 0 To recupItemCompositionsCoupleList.Count - 1
                Dim theItemCompositions As Domain.ItemCompositionsCouple = recupItemCompositionsCoupleList.Item(i)
                For j = 0 To theItemCompositions.Compositions.Count - 1
                    Dim theComposition As Domain.Composition = theItemCompositions.Compositions.Item(j)
                    If theComposition.Type = Domain.SubstanceType.ActivePrinciple Then
                        ReDim Preserve Medicament.SubstanceActive(Medicament.NbSubstanceActive)
                        With Medicament.SubstanceActive(Medicament.NbSubstanceActive)
                            .LibelleClasse = theComposition.Molecule.Name
                            .CodeClasse = theComposition.Molecule.Id
                            If theComposition.SubstituentPerVolumePosologyUnit IsNot Nothing Then
                                .LibelleUnite = theComposition.SubstituentPerVolumePosologyUnit.SingularName
                            End If
                        End With
                        Medicament.NbSubstanceActive = Medicament.NbSubstanceActive + 1
                    Else
                        ReDim Preserve Medicament.Excipient(Medicament.NbExcipient)
                        With Medicament.Excipient(Medicament.NbExcipient)
                            .LibelleClasse = theComposition.Molecule.Name
                            .CodeClasse = theComposition.Molecule.Id
                            If theComposition.SubstituentPerVolumePosologyUnit IsNot Nothing Then
                                .LibelleUnite = theComposition.SubstituentPerVolumePosologyUnit.SingularName
                            End If
                        End With
                        Medicament.NbExcipient = Medicament.NbExcipient + 1
                    End If
                Next j
            Next i

            ' Called only once both arrays are complete, passing each count with its array.
            BBasFrmOrdonnance.SupprimeClasseIdentique(Medicament.NbSubstanceActive, Medicament.SubstanceActive)
            BBasFrmOrdonnance.SupprimeClasseIdentique(Medicament.NbExcipient, Medicament.Excipient)

            ' Allergy + Molécules liées
            Medicament.NbClasseAllergieMed = 0
            Medicament.NbSubstanceAllergieMed = 0
            Dim recupAllergies As Domain.AllergyList = vidal.vapi.GetService(Of AllergyService).SearchByProductId(recupProduct.Id)
            For Each allergy In recupAllergies
                Dim moleculesAllergies As Domain.MoleculeList = vidal.vapi.GetService(Of MoleculeService).SearchByAllergyId(allergy.Id)
                If moleculesAllergies IsNot Nothing Then
                    For Each molecule In moleculesAllergies
                        BBasFrmOrdonnance.AjouteSubstanceAllergie(molecule.Id, "Substance: " & molecule.Name, 1, Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)
                    Next
                End If
            Next
            BBasFrmOrdonnance.SupprimeClasseIdentique(Medicament.NbClasseAllergieMed, Medicament.ClasseAllergieMed)
            BBasFrmOrdonnance.SupprimeClasseIdentique(Medicament.NbSubstanceAllergieMed, Medicament.SubstanceAllergieMed)

            ' Only the first ATC code is kept, and commonDecompMedicament runs only when such a
            ' code was stored.
            Dim recupAtcList As Domain.AtcList = vidal.vapi.GetService(Of AtcService).SearchByProductId(recupProduct.Id)
            If recupAtcList IsNot Nothing Then
                If recupAtcList.Count > 0 Then
                    Medicament.CodeClasseATC = recupAtcList(0).Code
                    BBasFrmOrdonnance.commonDecompMedicament(Medicament)
                End If
            End If

            ' The Smr array is resized only when entries exist. The Degree is cast to Integer and
            ' stored both as niveau and as LibelleNiveau. Each entry is marked valid, and i
            ' indexes the array in the order the service returns the entries.
            Dim recupSmr As Domain.SmrList = vidal.vapi.GetService(Of SmrService).SearchByProductId(recupProduct.Id)

            If recupSmr IsNot Nothing Then

                If recupSmr.Count > 0 Then
                    ReDim Medicament.Smr(recupSmr.Count - 1)
                End If

                i = 0
                For Each smr In recupSmr
                    With Medicament.Smr(i)
                        .FlgValide = True
                        .NumSmr = smr.Id
                        .niveau = CType(smr.Degree, Integer)
                        .LibelleNiveau = CType(smr.Degree, Integer)
                        .DateSmr = smr.Date
                        .Url = smr.Url
                        .Note = smr.Comment
                    End With
                    i = i + 1
                Next

            End If


        End If

        MajSpecialiteDansMedicament = True
    End Function

    Public Function LectureUniteParSymbole(ByRef LibelleSymbole As String) As BBasFrmOrdonnance.TypeUnite Implements Vidal_interface.LectureUniteParSymbole
        Dim retour = New BBasFrmOrdonnance.TypeUnite()
        retour.FlgValide = False
        Return retour
    End Function

    ''' <summary>
    ''' Converts a service posology unit into the record's unit type. The parent unit becomes the
    ''' reference unit, CoefRef becomes OrdreGrandeur, and feminin is True only for the Feminine
    ''' gender. FlgValide is always True and FlgAvecUnite is always False.
    ''' </summary>
    Private Function getTypeUnite(ByVal poso As Domain.PosologyUnit) As BBasFrmOrdonnance.TypeUnite
        Dim retour = New BBasFrmOrdonnance.TypeUnite()

        With retour
            .libelle = poso.SingularName
            .libellePluriel = poso.PluralName
            .libelleReference = poso.ParentName
            .LibelleReferencePluriel = poso.ParentPluralName
            .NumUnite = poso.Id
            .NumUniteReference = poso.ParentId
            .FlgValide = True
            .FlgAvecUnite = False
            .feminin = IIf(poso.GramaticalGender = Domain.GrammaticalGender.Feminine, True, False)
            .OrdreGrandeur = poso.CoefRef
            .Symbole = poso.ShortName
            .SymboleUniteReference = poso.ParentShortName
        End With
        Return retour

    End Function

    ''' <summary>
    ''' Starts from razUnite marked invalid, so a miss returns an invalid unit. The label is passed
    ''' through BasChaine.EffaceAccent and upper-cased before the dictionary lookup, so "gelule" is
    ''' searched as "GELULE".
    ''' </summary>
    Function LectureUniteParLibelle(ByVal LibelleUnite As String) As BBasFrmOrdonnance.TypeUnite Implements Vidal_interface.LectureUniteParLibelle

        LectureUniteParLibelle = BBasFrmOrdonnance.razUnite()
        LectureUniteParLibelle.FlgValide = False

        Dim u = BasChaine.EffaceAccent(LibelleUnite).ToUpper()

        If dictionnaireUnite.ContainsKey(u) Then
            LectureUniteParLibelle = dictionnaireUnite.Item(u)
        End If

    End Function

    ''' <summary>
    ''' NumUnite is converted to Integer when it is added to the list. A Nothing or empty result
    ''' gives an invalid razUnite record. Otherwise the first returned unit is converted by
    ''' getTypeUnite.
    ''' </summary>
    Public Function LectureUniteParNum(ByVal NumUnite As Object) As BBasFrmOrdonnance.TypeUnite Implements Vidal_interface.LectureUniteParNum
        Dim l = New List(Of Integer)
        l.Add(NumUnite)
        Dim liste As Domain.PosologyUnitList = vidal.vapi.GetService(Of PosologyService).GetPosologyUnitsByIds(l)
        If liste Is Nothing Then
            LectureUniteParNum = BBasFrmOrdonnance.razUnite()
            LectureUniteParNum.FlgValide = False
        Else
            If liste.Count > 0 Then
                Dim poso As Domain.PosologyUnit = liste(0)
                LectureUniteParNum = getTypeUnite(poso)
            Else
                LectureUniteParNum = BBasFrmOrdonnance.razUnite()
                LectureUniteParNum.FlgValide = False
            End If
        End If
    End Function

    Public Sub zzzCalculUniteContenu(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament) Implements Vidal_interface.zzzCalculUniteContenu
    End Sub

    Function molecule_produit(ByRef n As Integer) As String Implements Vidal_interface.molecule_produit
        Return Nothing
    End Function

    Sub MajV8Physio(ByRef tb As DAO.Recordset) Implements Vidal_interface.MajV8Physio
    End Sub

    ''' <summary>
    ''' Under Option Compare Text this comparison ignores case, so "ab12" and "AB12" compare equal.
    ''' </summary>
    Function CompareSubstance(ByRef CodeSubstance1 As String, ByRef CodeSubstance2 As String) As Boolean Implements Vidal_interface.CompareSubstance
        CompareSubstance = (CodeSubstance1 = CodeSubstance2)
    End Function
End Class
