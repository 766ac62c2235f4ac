' Converts a patient's on-screen allergy entries into class and substance allergy lists, looks up
' display names for packs, products, molecules, routes and allergies, and computes the interaction
' warnings attached to prescription lines. Every lookup goes through a service obtained from the
' shared GetService entry point, and most name getters return an empty string when that service
' finds nothing. Each interaction calculator writes a count into Interaction_Renamed and text into
' LibelleInteraction at a fixed slot of a line: 0 drug pairs, 2 pathologies, 3 physiological
' conditions, 7 redundant substances, 10 physico-chemical, 11 food. Slots 2, 3, 10 and 11 are
' overwritten by each call, while slots 0 and 7 are added to and keep whatever they held before.
' Option Compare Text makes the file's string comparisons case-insensitive.
Option Compare Text

Imports DorroRo.Domain

Partial Class VidalOrdonnanceLibrary
    Implements Vidal_interface

#Region "Classe Allergie"
#Region "Public"
    ''' <summary>
    ''' Rebuilds the patient's class and substance allergy lists from four screen lists, processed
    ''' in a fixed order: pack entries, drug entries, substance entries, then class entries. Each
    ''' molecule is first offered to AjouteClasseAllergieDeSubstance. It is recorded as a substance
    ''' only when that call returns False. The number passed after the label is a level: 2 for
    ''' molecules reached through a product, 1 for a substance entered directly, 0 for a class.
    ''' </summary>
    Public Sub CalculClasseAllergiePatient(ByRef patient As Teltarex.BasCommun.TypePatient) Implements Vidal_interface.CalculClasseAllergiePatient

        ' Both counters start from zero, so the lists are rebuilt from scratch on each call rather
        ' than appended to.
        patient.NbClasseAllergiePatient = 0
        patient.NbSubstanceAllergiePatient = 0

        ' CodeClasse carries one leading character before the pack id. For example, "51234" gives
        ' Mid = "1234" and id 1234. The pack's ProductId then leads to the molecules.
        For i As Int16 = 0 To patient.NbUvAllergieEcran - 1
            Dim package = vidal.vapi.GetService(Of DorroRo.Services.PackService).SearchById(CInt(Mid(patient.UvAllergieEcran(i).CodeClasse, 2)))
            ' A missing pack skips only its own entry. A missing molecule list ends the whole sub,
            ' and the remaining entries and the later lists are then left unprocessed.
            If package Is Nothing Then
                Continue For
            End If
            Dim molecules = vidal.vapi.GetService(Of DorroRo.Services.MoleculeService).SearchByProductId(package.ProductId)
            If molecules Is Nothing Then
                Exit Sub
            End If
            If molecules.Count > 0 Then
                For Each mol In molecules
                    If (Not AjouteClasseAllergieDeSubstance(CStr(mol.Id), "Substance: " & patient.UvAllergieEcran(i).LibelleClasse, 2, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient)) Then
                        AjouteSubstanceAllergie(CStr(mol.Id), "Substance: " & patient.UvAllergieEcran(i).LibelleClasse, 2, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
                    End If
                Next
            End If
        Next

        ' Here the text after the first character is used directly as a product id, with no pack
        ' lookup in between.
        For i As Int16 = 0 To patient.NbMedicamentAllergieEcran - 1
            Dim molecules = vidal.vapi.GetService(Of DorroRo.Services.MoleculeService).SearchByProductId(CInt(Mid(patient.MedicamentAllergieEcran(i).CodeClasse, 2)))
            If molecules Is Nothing Then
                Exit Sub
            End If
            If molecules.Count > 0 Then
                For Each mol In molecules
                    If (Not AjouteClasseAllergieDeSubstance(CStr(mol.Id), "Substance: " & patient.MedicamentAllergieEcran(i).LibelleClasse, 2, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient)) Then
                        AjouteSubstanceAllergie(CStr(mol.Id), "Substance: " & patient.MedicamentAllergieEcran(i).LibelleClasse, 2, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
                    End If
                Next
            End If
        Next i

        ' A directly entered substance is tried at level 1 first. Only if it is not taken as a
        ' class is it stored as a substance and expanded.
        For i As Int16 = 0 To patient.NbSubstanceAllergieEcran - 1
            If (Not AjouteClasseAllergieDeSubstance(patient.SubstanceAllergieEcran(i).CodeClasse, "Substance: " & patient.SubstanceAllergieEcran(i).LibelleClasse, 1, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient)) Then
                AjouteSubstanceAllergie(patient.SubstanceAllergieEcran(i).CodeClasse, "Substance: " & patient.SubstanceAllergieEcran(i).LibelleClasse, 1, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)

                ' The substance code itself is passed as a product id, and the molecules found are
                ' added at level 2 under the same label.
                Dim substances = vidal.vapi.GetService(Of DorroRo.Services.MoleculeService).SearchByProductId(CInt(patient.SubstanceAllergieEcran(i).CodeClasse))
                If substances Is Nothing Then
                    Exit Sub
                End If
                If substances.Count > 0 Then
                    For Each substance In substances
                        If (Not AjouteClasseAllergieDeSubstance(CStr(substance.Id), "Substance: " & patient.SubstanceAllergieEcran(i).LibelleClasse, 2, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient)) Then
                            AjouteSubstanceAllergie(CStr(substance.Id), "Substance: " & patient.SubstanceAllergieEcran(i).LibelleClasse, 2, patient.NbSubstanceAllergiePatient, patient.SubstanceAllergiePatient)
                        End If
                    Next
                End If
            End If
        Next

        ' Class entries go straight to AjouteClasseAllergie at level 0, labelled "Classe: " rather
        ' than "Substance: ". This is the last step, so it runs only if no earlier list ended the
        ' sub.
        For i As Int16 = 0 To patient.NbClasseAllergieEcran - 1
            AjouteClasseAllergie(patient.ClasseAllergieEcran(i).NumClasse, "Classe: " & patient.ClasseAllergieEcran(i).LibelleClasse, 0, patient.NbClasseAllergiePatient, patient.ClasseAllergiePatient)
        Next
    End Sub
    ''' <summary>
    ''' Plain equality of two class numbers. The ByRef parameters are only read.
    ''' </summary>
    Public Function CompareClasseAllergie(ByRef NumClasse1 As Integer, ByRef NumClasse2 As Integer) As Boolean Implements Vidal_interface.CompareClasseAllergie
        CompareClasseAllergie = (NumClasse1 = NumClasse2)
    End Function
    ''' <summary>
    ''' Wraps the single id in a list because the route service searches by a list, then returns the
    ''' first match's name, or "" when the result is Nothing or empty.
    ''' </summary>
    Public Function getLibelleVoie(ByVal NumClasse As Integer) As String Implements Vidal_interface.getLibelleVoie
        Dim list As New List(Of Integer)
        list.Add(NumClasse)
        Dim allergy = vidal.vapi.GetService(Of DorroRo.Services.AdministrationRouteService).SearchByIds(list)
        If allergy Is Nothing OrElse allergy.Count = 0 Then
            Return ""
        End If
        Return allergy(0).Name
    End Function
    Public Function getLibelleClasse(ByVal numClasse As Integer, ByVal flgPasEnr As Boolean) As String Implements Vidal_interface.getLibelleClasse
        ' Returns "" when no allergy has this id. The flag does not take part in the lookup.
        Dim alg = vidal.vapi.GetService(Of DorroRo.Services.AllergyService).SearchById(numClasse)
        If alg Is Nothing Then
            Return ""
        Else
            Return alg.Name
        End If
    End Function

    Public Function getLibelleClasseMedicament(ByVal CodeClasse As String) As String Implements Vidal_interface.getLibelleClasseMedicament
        ' The input is checked before conversion, so a non-numeric code yields "" instead of an
        ' exception from CInt.
        If Not IsNumeric(CodeClasse) Then
            Return ""
        End If
        ' At least two characters are needed because the first is dropped. For example, "7" is
        ' rejected, while "71234" becomes product id 1234.
        If Len(Trim(CodeClasse)) < 2 Then
            Return ""
        End If
        Dim pack = vidal.vapi.GetService(Of DorroRo.Services.ProductService).SearchById(CInt(Mid(CodeClasse, 2)))
        If pack Is Nothing Then
            Return ""
        End If
        Return pack.Name
    End Function

    ''' <summary>
    ''' Same result as getLibelleClasseMedicament for the same string.
    ''' </summary>
    Public Function getLibelleClasseMedicamentDeNum(ByVal numClasse As String) As String Implements Vidal_interface.getLibelleClasseMedicamentDeNum
        Return getLibelleClasseMedicament(numClasse)
    End Function
    Public Function getLibelleAllergieSubstance(ByVal CodeSubstance As String) As String Implements Vidal_interface.getLibelleAllergieSubstance
        ' CInt requires a numeric code. Unlike getLibelleClasseMedicament, there is no prior
        ' check, so a non-numeric code raises a conversion exception.
        Dim molecule = vidal.vapi.GetService(Of DorroRo.Services.MoleculeService).SearchById(CInt(CodeSubstance))
        If molecule Is Nothing Then
            Return ""
        End If
        Return molecule.Name
    End Function
    Public Function getLibelleSubstance(ByVal CodeSubstance As String, ByVal flgPasEnr As Boolean) As String Implements Vidal_interface.getLibelleSubstance
        ' Same lookup and result as getLibelleAllergieSubstance. The flag does not change it.
        Dim molecule = vidal.vapi.GetService(Of DorroRo.Services.MoleculeService).SearchById(CInt(CodeSubstance))
        If molecule Is Nothing Then
            Return ""
        End If
        Return molecule.Name
    End Function
    Public Function getLibelleUnite(ByVal NumUniteQuantite As Integer) As String Implements Vidal_interface.getLibelleUnite
        Return ""
    End Function
    Public Function getLibelleClasseUVAllergie(ByVal NumClasse As Integer) As String Implements Vidal_interface.getLibelleClasseUVAllergie
        ' The number is turned into text and its first digit is dropped. For example, 51234 gives
        ' pack id 1234. The lookup expects the same layout as the pack codes read in
        ' CalculClasseAllergiePatient.
        Dim package = vidal.vapi.GetService(Of DorroRo.Services.PackService).SearchById(CInt(Mid(CStr(NumClasse), 2)))
        If package Is Nothing Then
            Return ""
        End If
        Return package.Name
    End Function
    Public Function getListeLibelleClasseSemp() As List(Of String) Implements Vidal_interface.getListeLibelleClasseSemp
        ' A new list of seven fixed labels is built on each call, always in this order.
        Dim result As New List(Of String)
        result.Add("SPECIALITES HUMAINES")
        result.Add("DIETETIQUES")
        result.Add("HOMEOPATHIE")
        result.Add("PARAPHARMACIE")
        result.Add("ACCESSOIRES")
        result.Add("DIVERS")
        result.Add("MEDICAMENT AJOUTE")
        Return result
    End Function
#End Region
#Region "Spécifique"
    Public Function getLibelleMedicamentDeCIP(ByVal cip As String) As String Implements Vidal_interface.getLibelleMedicamentDeCIP
        ' Searches by the code string as given, without conversion, and returns "" when nothing
        ' matches.
        Dim package = vidal.vapi.GetService(Of DorroRo.Services.PackService).SearchByCip(cip)
        If package Is Nothing Then
            Return ""
        End If
        Return package.Name
    End Function
    Public Function getLibelleMedicamentDeCIS(ByVal cis As String) As String Implements Vidal_interface.getLibelleMedicamentDeCIS
        ' Same pattern as getLibelleMedicamentDeCIP, but the search goes through the product
        ' service instead of the pack service.
        Dim product = vidal.vapi.GetService(Of DorroRo.Services.ProductService).SearchByCis(cis)
        If product Is Nothing Then
            Return ""
        End If
        Return product.Name
    End Function

    ''' <summary>Retourne le libelle d'un medicament à partie d'un code specialite .</summary>
    ''' <param name="codeSpecialite"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getLibelleMedicamentDeCodeSpecialite(ByVal codeSpecialite As String) As String Implements Vidal_interface.getLibelleMedicamentDeCodeSpecialite
        ' The code must convert with CInt, since it is used as a numeric id.
        Dim ucd = vidal.vapi.GetService(Of DorroRo.Services.UcdService).SearchById(CInt(codeSpecialite))
        If ucd Is Nothing Then
            Return ""
        End If
        Return ucd.Name
    End Function
    Public Function getCodeMedicamentVirtuel(ByRef Medicament As Teltarex.BBasFrmOrdonnance.TypeMedicament) As String Implements Vidal_interface.getCodeMedicamentVirtuel
        ' Uses the line's NumUv as the product id and returns the group's MedicaBaseCode, or ""
        ' when there is no group.
        Dim commonNameGroup = vidal.vapi.GetService(Of DorroRo.Services.CommonNameGroupService).SearchByProductId(Medicament.NumUv)
        If commonNameGroup Is Nothing Then
            Return ""
        End If
        Return commonNameGroup.MedicaBaseCode
    End Function

#End Region

#End Region
#Region "Interaction"
#Region "Public"
    Public Function AjouteClasseAllergieDeSubstance(ByVal CodeSubstance As String _
                                                    , ByVal libelle As String _
                                                    , ByVal NiveauClasse As Short _
                                                    , ByRef NbClasseAllergie As Integer _
                                                    , ByRef ClasseAllergie() As Teltarex.BasCommun.TypeClasse _
                                                    ) As Boolean Implements Vidal_interface.AjouteClasseAllergieDeSubstance
    End Function

    ''' <summary>
    ''' Fonction appelée lors des interactions (medi, substante, alim)
    ''' </summary>
    ''' <param name="medicament"></param>
    ''' <param name="n"></param>
    ''' <param name="FlgPassageMedEnVersion8"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getBaseInfosMed(ByRef medicament As Teltarex.BBasFrmOrdonnance.TypeMedicament, ByVal n As Integer, ByVal FlgPassageMedEnVersion8 As Boolean) As Boolean Implements Vidal_interface.getBaseInfosMed
    End Function

    ''' <summary>
    ''' Returns the first unit found for numUnite, or Nothing when the list is empty.
    ''' </summary>
    Private Function getPosologyUnitById(numUnite As Integer) As PosologyUnit
        Dim list As New List(Of Integer)
        list.Add(numUnite)
        Dim posologyUnits = vidal.vapi.GetService(Of DorroRo.Services.PosologyService).GetPosologyUnitsByIds(list)
        ' The result is used without a Nothing check, so the posology service is relied on to
        ' return a list.
        If posologyUnits.Count > 0 Then
            Dim posologyUnit = posologyUnits(0)
            Return posologyUnit
        Else
            Return Nothing
        End If
    End Function

    Public Function getInfosLPP(ByRef CodeRegroupement As String, ByRef prix As Single, ByRef prixBase As Single, ByRef codeLPP As String) As String Implements Vidal_interface.getInfosLPP
        getInfosLPP = ""
    End Function

    Public Function getInfosLppNum(ByVal NumMed As Integer, ByRef prix As Single, ByRef prixBase As Single, ByRef codeLPP As String) As String Implements Vidal_interface.getInfosLppNum
        ' When the pack is missing, the method returns "" before any ByRef output is written, so
        ' prix, prixBase and codeLPP keep the caller's values.
        Dim package = vidal.vapi.GetService(Of DorroRo.Services.PackService).SearchById(NumMed)
        If package Is Nothing Then
            Return ""
        End If
        ' The prices are set before the LPPR lookup, so they are filled even when no LPPR entry
        ' exists and codeLPP comes back empty.
        prix = package.UcdPrice
        prixBase = package.RefundingBase
        Dim lppr = vidal.vapi.GetService(Of DorroRo.Services.LpprService).SearchByPackId(NumMed)
        If lppr Is Nothing OrElse lppr.Count = 0 Then
            codeLPP = ""
            Return ""
        End If
        ' Only the first LPPR entry is used, for both its code and its name.
        codeLPP = lppr(0).Code
        Return lppr(0).Name
    End Function

    Public Function getInfosSemp(ByRef medicament As Teltarex.BBasFrmOrdonnance.TypeMedicament) As Boolean Implements Vidal_interface.getInfosSemp

    End Function

    ''' <summary>
    ''' Fonction appelée lors des interactions (medi, substante, alim)
    ''' </summary>
    ''' <param name="Medicament"></param>
    ''' <param name="patient"></param>
    ''' <param name="libelle"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalculInteractionPatho(ByRef Medicament As Teltarex.BBasFrmOrdonnance.TypeMedicament _
                                           , ByRef patient As Teltarex.BasCommun.TypePatient _
                                           , Optional ByRef libelle As String = "" _
                                           ) As Short Implements Vidal_interface.CalculInteractionPatho
        ' Text and count start empty on each call. Slot 2 of the line is therefore replaced, not
        ' appended to.
        libelle = ""
        Dim Nb As Short

        Dim nummedocs As New List(Of Integer)
        nummedocs.Add(Medicament.NumUv)
        Dim cim10codes As New List(Of Integer)
        ' Collects every pathology class number of the patient, so a single search covers this
        ' product against all of them.
        For i As Short = 0 To patient.NbClassePatho - 1
            cim10codes.Add(patient.ClassePatho(i).NumClasse)
        Next i

        Dim contreIndicationCoupleList = vidal.vapi.GetService(Of DorroRo.Services.ContraIndicationService).SearchContraIndicationCim10CoupleByIds(nummedocs, cim10codes)

        For Each couple In contreIndicationCoupleList
            Nb = Nb + 1
            ' Each couple adds one line in the form "<contraindication> : <public label> <=>
            ' <CIM-10 name>" and raises the count by one.
            libelle = libelle & couple.ContraIndication.Name
            libelle = libelle & " : " & Medicament.LibellePublicMed & " <=> " & couple.Cim10.Name
            libelle = libelle & vbCrLf
        Next

        Medicament.Interaction_Renamed(2) = Nb


        Medicament.LibelleInteraction(2) = libelle

        CalculInteractionPatho = Nb

    End Function
    Public Function CalculInteractionPhysio(ByRef Medicament As Teltarex.BBasFrmOrdonnance.TypeMedicament, ByRef patient As Teltarex.BasCommun.TypePatient, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPhysio
        Dim Nb As Short

        Dim nummedocs As New List(Of Integer)
        nummedocs.Add(Medicament.NumUv)
        ' A value of 1 gives Breastfeeding.I and 2 or more gives II. Zero or less leaves the enum
        ' at its default value.
        Dim typeAllaitement As Breastfeeding
        If patient.Allaitement > 0 Then
            If patient.Allaitement <= 1 Then
                typeAllaitement = Breastfeeding.I
            Else
                typeAllaitement = Breastfeeding.II
            End If
        End If
        libelle = ""

        ' The patient's birth date, weight, breastfeeding type, amenorrhoea, creatinine clearance
        ' and sex are passed as the criteria. A sexe of 1 maps to Male, and any other value to
        ' Female.
        Dim precautionEPPCoupleList = vidal.vapi.GetService(Of DorroRo.Services.PrecautionService).SearchByProductIdsAndEpp(nummedocs, patient.DateNaissance, CInt(patient.Poids), typeAllaitement, CInt(patient.Amenorrhee), patient.ClairanceCreatinine, IIf(patient.sexe = 1, DorroRo.Domain.Gender.Male, DorroRo.Domain.Gender.Female))
        If Not precautionEPPCoupleList Is Nothing Then
            For Each couple In precautionEPPCoupleList.PrecautionEppCouples
                ' Precautions other than IrcClearance are always kept; IrcClearance ones only when
                ' the creatinine clearance is known.
                If couple.Epp <> DorroRo.Domain.Epp.IrcClearance OrElse patient.ClairanceCreatinine > 0 Then
                    Nb = Nb + 1
                    libelle = libelle & Medicament.LibelleTraitement & " <=> " & couple.Precaution.Name
                    libelle = libelle & vbCrLf
                    ' A precaution's comment goes on its own line, and only when it is non-empty.
                    If couple.Precaution.Comment.Length > 0 Then
                        libelle = libelle & couple.Precaution.Comment
                        libelle = libelle & vbCrLf
                    End If
                End If
            Next
        End If

        ' The same criteria are passed again, so precautions and contraindications are counted
        ' together into one total and one text.
        Dim contraIndicationEPPCoupleList = vidal.vapi.GetService(Of DorroRo.Services.ContraIndicationService).SearchByProductsIdsAndEpp(nummedocs, patient.DateNaissance, CInt(patient.Poids), typeAllaitement, CInt(patient.Amenorrhee), patient.ClairanceCreatinine, IIf(patient.sexe = 1, DorroRo.Domain.Gender.Male, DorroRo.Domain.Gender.Female))

        If Not contraIndicationEPPCoupleList Is Nothing Then
            For Each couple In contraIndicationEPPCoupleList.ContraIndicationEPPCoupleList
                Nb = Nb + 1
                libelle = libelle & Medicament.LibelleTraitement & " <=> " & couple.ContraIndication.Name
                libelle = libelle & vbCrLf
            Next
        End If

        ' Slot 3 holds the combined count of precautions and contraindications.
        Medicament.Interaction_Renamed(3) = Nb
        Medicament.LibelleInteraction(3) = libelle

        CalculInteractionPhysio = Nb
    End Function

    Public Function CalculInteractionPhysicoChimique(ByRef Medicament As Teltarex.BBasFrmOrdonnance.TypeMedicament, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPhysicoChimique
        libelle = ""
        Dim Nb As Short
        ' Each physico-chemical couple contributes a heading line, then its comment, then a line
        ' break.
        Dim couplelist = vidal.vapi.GetService(Of DorroRo.Services.PhysicoChemicalInteractionService).SearchCommentByProductId(Medicament.NumUv)
        For Each couple In couplelist
            Nb = Nb + 1
            libelle = libelle & "Interaction Physio-Chimique : " & Medicament.LibelleTraitement & " <=> " & couple.PhysicoChemicalInteraction.Name & CrLf
            libelle = libelle & couple.Comment
            libelle = libelle & vbCrLf
        Next
        ' Slot 10 is overwritten with this call's count and text.
        Medicament.Interaction_Renamed(10) = Nb
        Medicament.LibelleInteraction(10) = libelle
        CalculInteractionPhysicoChimique = Nb
    End Function
    ''' <summary>
    ''' Calcul *UNIQUEMENT* les INTERACTIONS SUBSTANCES (ou Redondants)
    ''' </summary>
    ''' <param name="Ordonnance"></param>
    ''' <param name="iMedicament"></param>
    ''' <param name="FlgComparaisonSuivantSeulement"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CalculInteractionSubstances(ByRef Ordonnance As Teltarex.BBasFrmOrdonnance.TypeOrdonnance, ByRef iMedicament As Short, ByRef FlgComparaisonSuivantSeulement As Boolean) As Short Implements Vidal_interface.CalculInteractionSubstances

        Dim Nb As Short

        Dim listUvSubstances As New List(Of Integer)
        ' All lines' product ids are gathered so the redundancy search can compare the current
        ' line against the whole prescription.
        For ire As Short = 0 To Ordonnance.NbMedicament - 1
            listUvSubstances.Add(Ordonnance.Medicament(ire).NumUv)
        Next

        ' The lookup covers every product on the prescription. A couple is credited to the line
        ' iMedicament only when its ProductA is that line's product, as in
        ' CalculInteractionEntreTousMedicaments.
        Dim redundantInteractionCoupleList = vidal.vapi.GetService(Of DorroRo.Services.RedundantInteractionService).SearchRedundantInteractionByProductIds(listUvSubstances)
        ' With no result, the function ends returning 0, and the line's slot 7 is left as it was.
        If redundantInteractionCoupleList Is Nothing Then
            Nb = 0
            Exit Function
        End If

        For Each couple In redundantInteractionCoupleList
            If couple.ProductA.Id <> Ordonnance.Medicament(iMedicament).NumUv Then Continue For
            Nb = Nb + 1
            ' Count and text are added to the existing values of slot 7 rather than replacing
            ' them.
            Ordonnance.Medicament(iMedicament).Interaction_Renamed(7) = Ordonnance.Medicament(iMedicament).Interaction_Renamed(7) + 1
            Dim msg As String = Ordonnance.Medicament(iMedicament).LibelleTraitement
            ' The message names the other product's prescription name and the shared molecule, for
            ' example "A <==> B   ( Substance Active : X )".
            msg = msg & " <==> " & couple.ProductB.PrescriptionName
            msg = msg & "   ( Substance Active : " & couple.RedundantMolecule.Name & " )"

            Ordonnance.Medicament(iMedicament).LibelleInteraction(7) = Ordonnance.Medicament(iMedicament).LibelleInteraction(7) & msg & BasChaine.CrLf

        Next


        CalculInteractionSubstances = Nb

    End Function
    Public Function CalculInteractionAlimentaire(ByRef Medicament As Teltarex.BBasFrmOrdonnance.TypeMedicament, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionAlimentaire
        Dim Nb As Short = 0

        libelle = ""
        ' Each food interaction adds a heading line, its comment, and a blank line.
        Dim couplelist = vidal.vapi.GetService(Of DorroRo.Services.FoodInteractionService).SearchByProductId(Medicament.NumUv)
        For Each couple In couplelist

            Nb = Nb + 1
            libelle = libelle & "Interaction Alimentaire : " & Medicament.LibelleTraitement & " <=> " & couple.FoodInteraction.Name & CrLf
            libelle = libelle & couple.Comment & BasChaine.CrLf
            libelle = libelle & BasChaine.CrLf
        Next

        ' The abstracts footer is added only when at least one food interaction was found. For
        ' example, with code "C" it reads "(C - 0 - 11)", and 11 matches this slot.
        If libelle <> "" Then
            libelle = libelle & "      Détails dans les Abstracts (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - 0 - " & 11 & ")" & Teltarex.BasChaine.CrLf & Teltarex.BasChaine.CrLf
        End If
        Medicament.Interaction_Renamed(11) = Nb
        Medicament.LibelleInteraction(11) = libelle
        CalculInteractionAlimentaire = Nb

    End Function

    ''' <summary>
    ''' All product ids go into one search at the Precaution severity. Each couple returned is then
    ''' reported on the line of its ProductA only.
    ''' </summary>
    Public Sub CalculInteractionEntreTousMedicaments(ByRef OrdonnanceTotal As BBasFrmOrdonnance.TypeOrdonnance) Implements Vidal_interface.CalculInteractionEntreTousMedicaments
        Dim nummedocs As New List(Of Integer)
        For ire As Int16 = 0 To OrdonnanceTotal.NbMedicament - 1
            nummedocs.Add(OrdonnanceTotal.Medicament(ire).NumUv)
        Next ire
        ' With no result, nothing is changed on any line.
        Dim interactionresult = vidal.vapi.GetService(Of DorroRo.Services.InteractionService).SearchInteractionCouplesForProductIds(nummedocs, DorroRo.Domain.InteractionSeverityType.Precaution)
        If interactionresult Is Nothing Then
            Exit Sub
        End If
        For Each couple In interactionresult.InteractionCoupleList
            Dim LibelleMsg As String = ""
            LibelleMsg = LibelleMsg & couple.ProductA.Name
            LibelleMsg = LibelleMsg & " <==> " & couple.ProductB.Name
            LibelleMsg = LibelleMsg & vbCrLf
            ' Each message holds the product pair, then the precaution comment with both
            ' interaction class names, then the risk comment, then a blank line.
            LibelleMsg = LibelleMsg & "    - " & couple.PrecautionComment & ": "
            LibelleMsg = LibelleMsg & couple.DrugInteractionClassA.Name
            LibelleMsg = LibelleMsg & " + " & couple.DrugInteractionClassB.Name & BasChaine.CrLf
            LibelleMsg = LibelleMsg & "      " & couple.RiskComment & BasChaine.CrLf
            LibelleMsg = LibelleMsg & BasChaine.CrLf
            ' IndexOf returns the first matching position. If the same product appears on two
            ' lines, the first of them receives the message, and jLigne also resolves to the
            ' first.
            Dim iLigne As Integer = nummedocs.IndexOf(couple.ProductA.Id)
            Dim jLigne As Integer = nummedocs.IndexOf(couple.ProductB.Id)

            ' Slot 0 is added to, so counts and text from earlier calls remain unless the caller
            ' clears them.
            OrdonnanceTotal.Medicament(iLigne).Interaction_Renamed(0) = OrdonnanceTotal.Medicament(iLigne).Interaction_Renamed(0) + 1
            OrdonnanceTotal.Medicament(iLigne).LibelleInteraction(0) = OrdonnanceTotal.Medicament(iLigne).LibelleInteraction(0) & LibelleMsg
            ' The footer refers to both lines' abstract codes, with 0 as its third field.
            OrdonnanceTotal.Medicament(iLigne).LibelleInteraction(0) = OrdonnanceTotal.Medicament(iLigne).LibelleInteraction(0) & "      Détails dans les Abstracts (" & OrdonnanceTotal.Medicament(iLigne).CodeSpecialiteGlobalPourAbstract & " - " & OrdonnanceTotal.Medicament(jLigne).CodeSpecialiteGlobalPourAbstract & " - " & 0 & ")" & BasChaine.CrLf & BasChaine.CrLf


        Next

    End Sub

#End Region
#Region "private"
    Private Function getUniteFrequence(ByVal numUniteFrequence As Integer) As PosologyFrequencyType
        Dim unite As PosologyFrequencyType
        Dim codeUniteJour As Double

        ' Reads the stored per-day value for this frequency number from the PosoFrequence table.
        codeUniteJour = basSQL.SelChampAvecNum(db_med, "PosoFrequence", "UniteJour", numUniteFrequence, False, False)
        Select Case codeUniteJour
            ' Cases are tested in order, so 0.0416 must come before Is < 1. Otherwise it would
            ' fall into that branch. A value such as 0.5 gives TwiceAMonth. Values like 3 or 14
            ' match no case and return the enum's default value.
            Case 0.0416
                unite = PosologyFrequencyType.PerHour
            Case Is < 1
                unite = PosologyFrequencyType.TwiceAMonth
            Case 1
                unite = PosologyFrequencyType.PerDay
            Case 2
                unite = PosologyFrequencyType.TwicePerDay
            Case 7
                unite = PosologyFrequencyType.PerWeek
            Case 30.5
                unite = PosologyFrequencyType.PerMonth
        End Select
        Return unite

    End Function
    Private Function getLibelleFrequence(ByVal poso As PosologyFrequencyType) As String
        Dim libelleJour As String = ""

        ' TwiceAMonth, TwicePerDay and any other value not listed produce "".
        Select Case poso
            Case PosologyFrequencyType.PerHour
                libelleJour = "par heure"
            Case PosologyFrequencyType.PerDay
                libelleJour = "par jour"
            Case PosologyFrequencyType.PerWeek
                libelleJour = "par semaine"
            Case PosologyFrequencyType.PerMonth
                libelleJour = "par mois"
            Case PosologyFrequencyType.PerYear
                libelleJour = "par an"
        End Select
        Return libelleJour
    End Function


#End Region

#End Region


End Class
