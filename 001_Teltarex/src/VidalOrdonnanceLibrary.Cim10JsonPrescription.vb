' Implements Vidal_interface by forwarding each call to a service obtained from
' vidal.vapi.GetService and turning the answer into WinForms control content, plain values, fields
' of a medication record or JSON strings. The methods cover monograph display, CIM-10 lookups,
' generic and biosimilar groups, ALD coverage, side effects, database versions and
' prescription-analysis JSON. Shared state sits outside these methods: jeRepondPasEnLocal switches
' every later monograph load to the short URL, and listeCIM and FrmChoixAldConsult.codeCim10Ald
' feed the ALD check. getInfosBiosimilaires must fill NumGroupBiosimilaire before
' getListeMedicamentsBiosimilaires can use it. Option Compare Text makes the = and <> string tests
' below case-insensitive, but not String.Contains.
Option Compare Text

Imports System.Windows.Forms
Imports System.IO
Imports DorroRo.Domain
Imports DorroRo.Services
Imports DorroRo.Json
Imports DorroRo
Imports Microsoft.Win32
Imports Teleservices
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class VidalOrdonnanceLibrary
    Implements Vidal_interface

    ''' <summary>
    ''' Hides the browser, sizes it, then loads the product's monograph through lancerMonographie.
    ''' The result is True only when a document exists for a non-empty product code. The browser is
    ''' then made visible whatever lancerMonographie returned.
    ''' </summary>
    Function InitWebBrowser(ByRef CodeProduitGlobal As String, ByRef WebBrowser As WebBrowser, Optional ByRef id As Short = -1) As Boolean Implements Vidal_interface.InitWebBrowser
        Dim res As Boolean = False
        WebBrowser.Visible = False

        ' Tag holds a height in twips, as a String or as a Double or Single. An empty string, a
        ' zero or any other Tag type leaves the height unchanged.
        If (TypeOf WebBrowser.Tag Is String) Then
            If WebBrowser.Tag <> "" Then
                WebBrowser.Height = ImprimanteUtil._TwipsToPixelsY(CSng(WebBrowser.Tag))
            End If
        ElseIf (TypeOf WebBrowser.Tag Is Double Or TypeOf WebBrowser.Tag Is Single) Then
            If WebBrowser.Tag <> 0 Then
                WebBrowser.Height = ImprimanteUtil._TwipsToPixelsY(CSng(WebBrowser.Tag))
            End If
        End If
        If (CodeProduitGlobal.Length > 0) Then
            Dim doc As Document = vidal.vapi.GetService(Of DocumentService).GetMonoForProductId(CodeProduitGlobal)

            If doc IsNot Nothing Then

                ' Once a full-URL load has failed, the flag stays set, and every later call goes
                ' straight to the suffix form. For example, ".../a/b/mono.htm" becomes
                ' "/mono.htm", keeping its slash. A URL without "/" makes Substring(-1) throw.
                If (jeRepondPasEnLocal) Then
                    lancerMonographie(WebBrowser, doc.UrlAsString.Substring(doc.UrlAsString.LastIndexOf("/")), 5)
                Else
                    ' The full URL is tried first with 10 as the third argument. Only a False
                    ' return sets the flag and retries with the suffix and 5.
                    If (Not lancerMonographie(WebBrowser, doc.UrlAsString, 10)) Then
                        jeRepondPasEnLocal = True
                        lancerMonographie(WebBrowser, doc.UrlAsString.Substring(doc.UrlAsString.LastIndexOf("/")), 5)
                    End If

                End If

                WebBrowser.Visible = True
                res = True
            End If
        End If
        Return res
    End Function

    ''' <returns>Retourne le codeUcd</returns>
    Public Function getCodeCIS_CodeSpecialiteGlobale(ByVal codeSpecialiteGlobale As String) As Integer Implements Vidal_interface.getCodeCIS_CodeSpecialiteGlobale
        Dim ucdProduit As Ucd = vidal.vapi.GetService(Of UcdService).SearchById(codeSpecialiteGlobale)
        Return ucdProduit.Code
    End Function

    Public Function getCim10ParCode(ByVal code As String) As String Implements Vidal_interface.getCim10ParCode
        ' Only the first match is read, so the code must match at least one entry.
        Dim listcim10 As Cim10List = vidal.vapi.GetService(Of Cim10Service).SearchByCode(code)

        Return listcim10(0).name
    End Function

    ''' <summary>
    ''' Flattens one level of the hierarchy. A matched entry with children is replaced by those
    ''' children, and a childless entry is kept itself. In both cases any code containing "-" is
    ''' dropped. For example, children "A01.0" and "A01-A02" yield only "A01.0". Each pair is (Code,
    ''' Name), and the list is empty when nothing matches.
    ''' </summary>
    Public Function getAllCim10ParCode(ByVal code As String) As ArrayList Implements Vidal_interface.getAllCim10ParCode
        Dim listcim10 As Cim10List = vidal.vapi.GetService(Of Cim10Service).SearchByCode(code)

        Dim tab As New ArrayList
        If (listcim10 IsNot Nothing) Then
            For Each c As DorroRo.Domain.Cim10 In listcim10
                If vidal.vapi.GetService(Of Cim10Service).GetChildren(c.Id).Count > 0 Then
                    For Each enfant As DorroRo.Domain.Cim10 In vidal.vapi.GetService(Of Cim10Service).GetChildren(c.Id)
                        If (Not enfant.Code.Contains("-")) Then
                            tab.Add(New KeyValuePair(Of String, String)(enfant.Code, enfant.Name))
                        End If
                    Next
                Else
                    If (Not c.Code.Contains("-")) Then
                        tab.Add(New KeyValuePair(Of String, String)(c.Code, c.Name))
                    End If
                End If


            Next
        End If

        Return tab
    End Function

    Public Function getCim10Id(ByVal code As String) As Integer Implements Vidal_interface.getCim10Id
        Dim listcim10 As Cim10List = vidal.vapi.GetService(Of Cim10Service).SearchByCode(code)

        Return listcim10(0).Id
    End Function

    ''' <summary>
    ''' Appends to the combo without clearing it and stores each entry's Cim10 Id as item data. The
    ''' search runs for any length, but items are added only for terms of three or more characters.
    ''' </summary>
    Public Sub rechercheCimParNom(ByRef SRecherche As String, ByRef patho As ComboBox) Implements Vidal_interface.rechercheCimParNom

        Dim listcim10 As Cim10List = vidal.vapi.GetService(Of Cim10Service).SearchByName(SRecherche)
        If listcim10 Is Nothing Then Return
        If listcim10.Count = 0 Then Return
        Dim idItem As Integer
        Dim c As Cim10
        If (Len(SRecherche) >= 3) Then
            For Each c In listcim10
                ' DoEvents keeps the form responsive while many items are added. The wait cursor
                ' is set inside the loop and restored after it, but not on the early returns.
                Application.DoEvents()
                Cursor.Current = Cursors.WaitCursor

                idItem = patho.Items.Add(c.name)
                VB6.SetItemData(patho, idItem, c.Id)
            Next c


        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Returns 0 as the not-found value, where getCim10Id reads the first entry without checking.
    ''' </summary>
    Public Function getIdParCim10(ByVal cim10 As String) As Integer Implements Vidal_interface.getIdParCim10
        Dim listcim10 As Cim10List = vidal.vapi.GetService(Of Cim10Service).SearchByCode(cim10)
        If listcim10 Is Nothing Then Return 0
        If listcim10.Count = 0 Then Return 0

        Return listcim10(0).Id
    End Function


    ''' <summary>
    ''' Reads NumGroupBiosimilaire, which getInfosBiosimilaires sets. A single request is made with
    ''' take = 400 and page 1, and no further pages are fetched. Each pair maps the product's
    ''' biosimilar type to its name.
    ''' </summary>
    Public Function getListeMedicamentsBiosimilaires(ByRef medicament As BBasFrmOrdonnance.TypeMedicament) As List(Of KeyValuePair(Of Integer, String)) Implements Vidal_interface.getListeMedicamentsBiosimilaires
        Dim res As New List(Of KeyValuePair(Of Integer, String))

        Dim take = 400
        Dim medicaments As DorroRo.Domain.PagedResultProductBiosimilarTypeCouple = vidal.vapi.GetService(Of ProductService).SearchByBiosimilarGroupId(medicament.NumGroupBiosimilaire, 1, take)

        For Each m As ProductBiosimilarTypeCouple In medicaments.Result
            Dim kv As New KeyValuePair(Of Integer, String)(m.ProductBiosimilarType, m.Product.Name)
            res.Add(kv)
        Next

        Return res
    End Function

    Function getInfosBiosimilaires(ByRef medicament As BBasFrmOrdonnance.TypeMedicament) As Short Implements Vidal_interface.getInfosBiosimilaires
        ' Groupe de biosimilaires du produit (NumUv), comme recupereInfosGenerique pour les génériques
        Dim groupe As BiosimilarGroupProductTypeCouple = vidal.vapi.GetService(Of BiosimilarGroupService).SearchByProductId(medicament.NumUv)
        ' With no group, 0 is returned and the record's group fields keep their previous values.
        If groupe Is Nothing OrElse groupe.BiosimilarGroup Is Nothing Then
            Return 0
        End If
        ' ByRef lets these assignments reach the caller's record.
        medicament.NumGroupBiosimilaire = groupe.BiosimilarGroup.Id
        medicament.LibelleGroupeBiosimilaire = groupe.BiosimilarGroup.Name
        Return groupe.ProductBiosimilarType
    End Function

    Public Sub recupereInfosGenerique(ByRef medicament As BBasFrmOrdonnance.TypeMedicament) Implements Vidal_interface.recupereInfosGenerique
        'Vidal Acces
        'si on a un element, toujours declaré à nothing ??? sinon pas de generique
        Dim medicamentGenerique As ProductGenericGroupList = vidal.vapi.GetService(Of GenericGroupService).SearchByProductId(medicament.NumUv)

        'A voir si on récupère que le premier!
        If medicamentGenerique.Count > 0 Then
            ' Every group overwrites the same fields, so with several groups the last one wins.
            ' Both commentary fields are reset to empty each time.
            For Each medGen As ProductGenericGroup In medicamentGenerique
                medicament.LibelleGroupeGenerique = medGen.GenericGroup.Name
                medicament.CodeGroupeGenerique = medGen.GenericGroup.Id
                medicament.CommentaireEquivalenceGenerique = ""
                medicament.CommentaireParticipationGenerique = ""
            Next
        End If
    End Sub
    Public Function estMedicamentPrisEnChargeAld(ByVal NumMed As Integer) As Boolean Implements Vidal_interface.estMedicamentPrisEnChargeAld
        ' Any exception from chargeald_cim is ignored, and the check goes on with whatever
        ' listeCIM already holds.
        Try
            chargeald_cim()
        Catch ex As Exception

        End Try
        If (FrmChoixAldConsult.codeCim10Ald.Length = 0) Then
            Return False
        End If
        ' Field 0 holds a code and field 1 its kind. A value without the separator has no field 1,
        ' so the index below throws.
        Dim listeLibelleCode As String() = FrmChoixAldConsult.codeCim10Ald.Split(StringUtil.sep0)
        Dim codeCim10 As String = ""
        If (listeLibelleCode(1) = "CIM") Then
            If Not listeCIM.ContainsKey(listeLibelleCode(0)) Then
                ' A dotted code absent from listeCIM falls back to its part before the first dot.
                ' For example, "E10.9" is looked up as "E10" when only "E10" is a key.
                If listeLibelleCode(0).Contains(".") Then
                    listeLibelleCode(0) = listeLibelleCode(0).Split(".")(0)
                End If
            End If
            If listeCIM.ContainsKey(listeLibelleCode(0)) Then
                codeCim10 = listeCIM(listeLibelleCode(0))
            End If

        Else
            codeCim10 = listeLibelleCode(0)
        End If
        If (codeCim10 <> "") Then
            ' Every ".0" is turned into "." before the comparison, so "A12.03" becomes "A12.3".
            ' The result must then equal one of the product's ALD codes, compared without regard
            ' to case.
            codeCim10 = codeCim10.Replace(".0", ".")
            Dim liste As AldList = vidal.vapi.GetService(Of AldService).SearchByProductId(NumMed)
            For Each aldProduit As Ald In liste
                If (aldProduit.Code = codeCim10) Then
                    Return True
                End If
            Next
        End If
        Return False
    End Function

    Public Function getCodeSpecialiteUVAllergie(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String Implements Vidal_interface.getCodeSpecialiteUVAllergie
        ' numClasse is converted implicitly to its decimal text, so 42 gives "42".
        Return numClasse
    End Function

    Public Function getVersion() As String Implements Vidal_interface.getVersion
        ' getVersion and getDateVersion each call GetAllVersions separately.
        Dim version As DorroRo.Domain.Versions = vidal.vapi.GetService(Of DatabaseInfoService).GetAllVersions()
        Return version.PackagingVersion

    End Function

    Public Function getDateVersion() As Date Implements Vidal_interface.getDateVersion
        Dim version As DorroRo.Domain.Versions = vidal.vapi.GetService(Of DatabaseInfoService).GetAllVersions()
        Return version.LastUpdateDate
    End Function
    Function getEffetIndesirable(ByVal numEffet As Integer) As String Implements Vidal_interface.getEffetIndesirable
        Dim effet As SideEffect = vidal.vapi.GetService(Of SideEffectService).SearchById(numEffet)
        If (effet Is Nothing) Then
            ' An empty string stands for an unknown effect id.
            Return ""
        End If
        Return effet.Name
    End Function
    Function getEffetsIndesirablesPourProduits(ByVal numEffetIndesirable As Integer, ByVal NumMed As List(Of Integer)) As List(Of String) Implements Vidal_interface.getEffetsIndesirablesPourProduits
        Dim liste As List(Of String) = New List(Of String)()

        ' New Integer(-1) {} has length zero, so each array is empty.
        Dim patientsIds = New Integer(-1) {}.ToArray()
        Dim productsIds = New Integer(-1) {}.ToArray()
        Dim discardedProductsIds = New Integer(-1) {}.ToArray()

        ' The drug ids and the effect id are passed with three empty arrays. Names are returned in
        ' the order the service lists them, and the list is empty when the service gives Nothing.
        Dim interactionResult As OrderedDrugsSideEffect = vidal.vapi.GetService(Of SideEffectService).SortDrugsBySideEffectFrequency(NumMed.ToArray(), patientsIds, productsIds, discardedProductsIds, numEffetIndesirable)
        If interactionResult Is Nothing Then
            Return liste
        End If
        For Each drug In interactionResult.Drugs
            liste.Add(drug.Name)
        Next
        Return liste
    End Function

    Public Function RechercheEffetsIndesirable(ByVal sRecherche As String, ByRef liste As ComboBox) As Integer Implements Vidal_interface.RechercheEffetsIndesirable
        ' Unlike rechercheCimParNom, earlier items are cleared first, and each Id is stored as
        ' text.
        liste.Items.Clear()

        Dim listeEffets As SideEffectList = vidal.vapi.GetService(Of SideEffectService).SearchByName(sRecherche)
        Dim idItem As Integer
        For Each effet As SideEffect In listeEffets
            idItem = liste.Items.Add(effet.Name)
            VB6.SetItemData(liste, idItem, CStr(effet.Id))
        Next
        ' The caret moves to the end of the typed text so typing can continue. The return value is
        ' the number of matches.
        liste.SelectionStart = liste.Text.Length
        Return liste.Items.Count
    End Function

    Function getJSonPatient(ByRef patient As BasCommun.TypePatient) As String

        '''Birthday
        Dim birthdate As Date = patient.DateNaissance
        ' Only sexe = 1 maps to Male, and any other value, including 0, gives Female.
        Dim genre As Gender = IIf(patient.sexe = 1, Gender.Male, Gender.Female)

        Dim weight As Integer = patient.Poids
        Dim height As Integer = patient.taille
        Dim amenorrhea As Integer = patient.Amenorrhee

        Dim creatineClearance As Integer = patient.ClairanceCreatinine
        Dim allaitementType As Breastfeeding
        ' 0 is None, values below 31 (including negatives) are Partial, and 31 or more is Total.
        ' For example, 15 gives Partial and 45 gives Total.
        If (patient.Allaitement = 0) Then
            allaitementType = Breastfeeding.None
        ElseIf (patient.Allaitement < 31) Then
            allaitementType = Breastfeeding.Partial
        Else
            allaitementType = Breastfeeding.Total
        End If
        ''HepaticInsufficiency
        ' The patient's record holds no liver function (the filtration rate is a renal one).
        Dim insuffisanceHepatique As DorroRo.Domain.HepaticInsufficiency = DorroRo.Domain.HepaticInsufficiency.Undefined
        Dim i As Integer
        ''allergic Classes
        Dim allergicClass As New List(Of Integer)
        ' Each Nb count must not exceed the length of its array. Substances take CodeClasse and
        ' pathologies take NumClasse.
        For i = 0 To patient.NbClasseAllergiePatient - 1
            allergicClass.Add(patient.ClasseAllergiePatient(i).CodeClasse)
        Next
        ''allergic Substances
        Dim allergicsubstances As New List(Of Integer)
        For i = 0 To patient.NbSubstanceAllergiePatient - 1
            allergicsubstances.Add(patient.SubstanceAllergiePatient(i).CodeClasse)
        Next
        ''allergic Patho
        Dim allergicPathoes As New List(Of Integer)
        For i = 0 To patient.NbClassePatho - 1
            allergicPathoes.Add(patient.ClassePatho(i).NumClasse)
        Next
        Return vidal.vapi.GetService(Of DrugPrescriptionAnalysisService).PatientFromObjToJson2018(birthdate, genre, weight, height, amenorrhea, patient.DateAllaitement, creatineClearance, insuffisanceHepatique, allergicClass, allergicsubstances, allergicPathoes)
    End Function
    ''' <summary>
    ''' Only the first posology block is used, and its first intake sets the frequency and the
    ''' quantity unit for every dose.
    ''' </summary>
    Function getJSonLignePrescription(medicament As BBasFrmOrdonnance.TypeMedicament) As String
        Dim multiplFrequency As Double = 0
        ' A zero interval in days means the factor comes from column UniteJour of PosoFrequence
        ' for the unit. Otherwise it is per-day, so an intake every 2 days gives 0.5.
        If (medicament.Posologie.poso(0).Prise(0).FrequencePriseEnJours = 0) Then
            multiplFrequency = SelChampAvecNum(db_med, "PosoFrequence", "UniteJour", medicament.Posologie.poso(0).Prise(0).NumUniteFrequence, False, False)
        Else
            multiplFrequency = 1 / medicament.Posologie.poso(0).Prise(0).FrequencePriseEnJours
        End If

        ' Total quantity is divided by the factor and rounded to one decimal, so 30 with a factor
        ' of 0.5 gives 60.0. This is Double division, so a factor of 0 gives Infinity or NaN, not
        ' an exception.
        Dim quantityProducts As Double = Math.Round(medicament.Posologie.poso(0).QuantiteTotaleAbsolu / multiplFrequency, 1)
        Dim quantityUnitId As Integer
        Dim frequencyType As PosologyFrequencyType
        Dim frequencyDayWeek = New Integer(-1) {}
        Dim routeAdministrationIds = New Integer() {medicament.Posologie.NuumVoie}
        Dim productId As String
        Dim durationDays As Integer
        Dim dureeType As DurationType
        Dim doses As List(Of String)
        Dim dose As String
        quantityUnitId = medicament.Posologie.poso(0).Prise(0).NumUniteQuantite
        frequencyType = PosologyFrequencyType.PerDay
        productId = medicament.NumUv
        durationDays = medicament.Posologie.poso(0).Duree.DureePosoEnJours
        dureeType = DurationType.Days


        doses = New List(Of String)
        For i = 0 To medicament.Posologie.poso(0).NbPrise - 1
            ' Each intake's quantity uses the shared unit, and 24 times the factor is passed
            ' twice, giving 12 for a factor of 0.5.
            dose = vidal.vapi.GetService(Of DrugPrescriptionAnalysisService).DosageFromObjToJson(medicament.Posologie.poso(0).Prise(i).QuantitePrise, quantityUnitId, 24 * multiplFrequency, 24 * multiplFrequency, 41)
            doses.Add(dose)
        Next

        ' The frequency is always per day, the duration is in days and there is one administration
        ' route. NumUv is converted to the String productId.
        Dim lineJson As String = vidal.vapi.GetService(Of DrugPrescriptionAnalysisService).PrescriptionLineFromObjToJson2018(quantityProducts, quantityUnitId, frequencyType, frequencyDayWeek, routeAdministrationIds, productId, DrugType.Medicine, durationDays, dureeType, doses, False, "0", medicament.Posologie.DateDebut, medicament.Posologie.DateFin, LineStatus.Valid, 1, LineGroupType.Composition)


        Return lineJson

    End Function

End Class
