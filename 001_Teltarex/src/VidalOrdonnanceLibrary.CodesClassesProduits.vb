' Implements the interface's drug-database operations by translating between the prescription,
' patient and list or tree controls of the application and services fetched on each call through
' vapi.GetService. Covered areas are dose and duration checks per intake, pack pricing, ATC and
' ICD-10 browsing, and conversion between product, pack, CIP and LPP identifiers. Numeric product
' codes carry a leading type digit: getNumProduitParCIP prefixes 4 to a product id,
' getNumProduitParCIP13 prefixes 1 to a pack id, and getCodeClasseMedicamentPourRecherche splits
' that digit off again. Shared state used here includes db_var, which initPatientPhysio opens on
' demand, and ppList, which getNumProduitParLPP fills.
Option Compare Text
Option Strict Off
Option Explicit On


Imports System.IO
Imports DAO
Imports System.Collections.Generic
Imports System.Linq
Imports System.Threading

Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices

Imports DorroRo
Imports DorroRo.Services
Imports DorroRo.Domain

Partial Class VidalOrdonnanceLibrary
    Implements Vidal_interface

    ''' <summary>
    ''' Checks every intake k of every posology i through the posology service, turns known alert
    ''' types into French lines appended to libelle, then wraps them with a heading and an abstract
    ''' reference. The count and text are stored in slot 6 of Interaction_Renamed and
    ''' LibelleInteraction, and the count is returned. Because libelle is ByRef and only appended
    ''' to, text the caller passed in is kept.
    ''' </summary>
    Public Function CalculInteractionPosologie(ByRef Medicament As BBasFrmOrdonnance.TypeMedicament, ByRef patient As BasCommun.TypePatient, Optional ByRef libelle As String = "") As Short Implements Vidal_interface.CalculInteractionPosologie

        Dim k As Short
        Dim i As Short

        Dim nbInter As Short

        nbInter = 0
        For i = 0 To Medicament.Posologie.NbPoso - 1
            For k = 0 To Medicament.Posologie.poso(i).NbPrise - 1

                Dim listCie10Ids As New List(Of Integer)()
                Dim listAtcIds As New List(Of Integer)()

                ' The dot is turned into a comma before CSng, which parses with the current
                ' culture; under a comma-decimal culture an age of "2.5" becomes 2.5.
                Dim _Age As String = patient.age.Replace(".", ",")
                Dim _Age_Number As Single = CSng(_Age)
                ' The dose sent is quantity times frequency: 2 units three times a day gives 6.
                ' The other durations are sent as 0, the ATC and ICD-10 lists are empty, and only
                ' patient.sexe = 1 maps to male, any other value to female.
                Dim alerts As PosologyAlertList = vidal.vapi.GetService(Of PosologyService)().CheckNumberOfDoseForProductIdIndicationIdsRouteIds(Medicament.NumUv, Medicament.Posologie.poso(i).Prise(k).QuantitePrise * Medicament.Posologie.poso(i).Prise(k).FrequencePrise, Medicament.Posologie.poso(i).Prise(k).NumUniteQuantite, False, Medicament.Posologie.poso(i).Prise(k).FrequencePrise, getUniteFrequence(Medicament.Posologie.poso(i).Prise(k).NumUniteFrequence), 0, CType(Medicament.Posologie.poso(i).Duree.DureePosoEnJours, Integer), DurationType.day, 0, DurationType.absoluteday,
                                                                                                                                                                     0, DurationType.absoluteday, CType(IIf(patient.sexe = 1, Gender.male, Gender.female), Integer), _Age_Number, patient.Poids, CInt(patient.taille), patient.ClairanceCreatinine, HepaticInsufficiency.unknown, listAtcIds, listCie10Ids)

                For Each Alert As PosologyAlert In alerts
                    Dim Temp As String = ""

                    ' Alert types not listed leave Temp empty, so they add no text and are not
                    ' counted.
                    Select Case Alert.Type
                        Case PosologyAlertType.numberDoseHighLimit
                            Temp = "   La Posologie: "" " & Medicament.Posologie.poso(i).Prise(k).LibellePrise & """ est supérieure à la Dose Maximum: """ & Alert.NumberOfDoseLimit.Value & " " & Alert.NumberOfDoseLimit.Unit.Name & " " & getLibelleFrequence(Alert.NumberOfDoseLimit.FrequencyType.Type) & """"
                        Case PosologyAlertType.numberDoseLowLimit
                            Temp = "   La Prise: "" " & Medicament.Posologie.poso(i).Prise(k).LibellePrise & """ est inférieure à la Prise Minimum: """ & Alert.NumberOfDoseLimit.Value & " " & Alert.NumberOfDoseLimit.Unit.Name & " " & getLibelleFrequence(Alert.NumberOfDoseLimit.FrequencyType.Type) & """"
                        Case PosologyAlertType.dosageHighLimit
                            Temp = "   La Prise: "" " & Medicament.Posologie.poso(i).Prise(k).LibellePrise & """ est supérieure à la Prise Maximum: """ & Alert.NumberOfDoseLimit.Value & " " & Alert.NumberOfDoseLimit.Unit.Name & " " & getLibelleFrequence(Alert.NumberOfDoseLimit.FrequencyType.Type) & """"
                        Case PosologyAlertType.durationLowLimit
                            Temp = "   La Durée dans la Posologie: "" " & Medicament.Posologie.poso(i).LibellePoso & """ est inférieure à la Durée Minimum: "" " & Alert.DurationLimit.Value & " """
                        Case PosologyAlertType.durationHighLimit
                            Temp = "   La Durée dans la Posologie: "" " & Medicament.Posologie.poso(i).LibellePoso & """ est supérieure à la Durée Maximum: "" " & Alert.DurationLimit.Value & " """
                        Case PosologyAlertType.durationAbsoluteLowLimit
                            Temp = "   La Durée Absolue dans la Posologie: "" " & Medicament.Posologie.poso(i).LibellePoso & """ est inférieure à la Durée Absolue Minimum: "" " & Alert.DurationLimit.Value & " """
                        Case PosologyAlertType.durationAbsoluteHighLimit
                            Temp = "   La Durée Absolue dans la Posologie: "" " & Medicament.Posologie.poso(i).LibellePoso & """ est supérieure à la Durée Absolue Maximum: "" " & Alert.DurationLimit.Value & " """
                        Case PosologyAlertType.treatmentHighLimit
                            Temp = "   La Durée total de la prescription ne peut pas dépasser 1 an"
                    End Select

                    If Temp.Length > 0 Then
                        nbInter = nbInter + 1
                        libelle = libelle & Temp & vbCrLf
                    End If
                Next
            Next
        Next i

        ' The accumulated lines are reformatted by MiseEnFormeChaine with argument 3 before the
        ' heading and the update date are put in front.
        libelle = "Médicament: " & Medicament.LibelleTraitement & "   ( Date Maj: " & Medicament.DateMaj & " )" & CrLf & StringUtil.MiseEnFormeChaine(libelle, 3) & CrLf

        ' The reference has the form "(code - 0 - 6)", where 6 is the same slot index used for the
        ' stored results below.
        libelle = libelle & "      Détails dans les Abstracts (" & Medicament.CodeSpecialiteGlobalPourAbstract & " - 0 - " & 6 & ")   ( Date Maj: " & Medicament.DateMaj & " )" & CrLf & CrLf

        Medicament.Interaction_Renamed(6) = nbInter
        Medicament.LibelleInteraction(6) = libelle


        Return nbInter
    End Function
    ''' <summary>
    ''' Outputs are reset to 0 first, so a non-numeric code or an unknown pack returns zero prices.
    ''' NbBoiteCalcule is left unchanged in those cases.
    ''' </summary>
    Public Sub CalculPrixProduit(ByRef CodeProduit As String, ByRef NbUcd As Single, ByRef prix As Single, ByRef PrixRmbt As Single, ByRef NbBoiteCalcule As Integer) Implements Vidal_interface.CalculPrixProduit

        prix = 0
        PrixRmbt = 0

        If Not IsNumeric(CodeProduit) Then
            Exit Sub
        End If

        Dim pp As Pack = vidal.vapi.GetService(Of PackService)().SearchById(CInt(CodeProduit))
        If Not pp Is Nothing Then
            If CDbl(pp.Dose) > 0 Then
                ' Adding 0.999999 before Floor rounds up to whole boxes: 30 units with a pack dose
                ' of 28 gives floor(2.07) = 2, while exactly 28 gives floor(1.999999) = 1.
                NbBoiteCalcule = Math.Floor(NbUcd / CDbl(pp.Dose) + 0.999999)
            Else
                NbBoiteCalcule = 0
            End If
            ' Both prices use the same figure, UcdPrice multiplied by the box count.
            prix = pp.UcdPrice * NbBoiteCalcule
            PrixRmbt = pp.UcdPrice * NbBoiteCalcule
        End If

    End Sub
    ''' <summary>
    ''' Fills level iClasse of a cascade of list controls with ATC children. Level 0 takes the
    ''' children of the ATC root, and each later level takes the children of the item selected one
    ''' level up, read from that item's data.
    ''' </summary>
    Public Sub InitCClasse(ByRef tcclasse() As Object, ByRef iClasse As Short) Implements Vidal_interface.InitCClasse

        Dim i As Short
        Dim idParent As Integer
        Dim root As Atc
        Dim frames As AtcList
        With tcclasse(iClasse)
            .Items.Clear()
            .text = ""
            If iClasse > 0 Then
                ' The level is cleared before this check, so with nothing selected above it the
                ' level stays empty.
                If tcclasse(iClasse - 1).SelectedIndex = -1 Then Return
                idParent = GetItemData(tcclasse(iClasse - 1), tcclasse(iClasse - 1).SelectedIndex)
            Else
                root = vidal.vapi.GetService(Of AtcService)().GetRootNode()
                ' If no root is returned, idParent stays 0 and the children of id 0 are requested.
                If Not root Is Nothing Then idParent = root.Id
            End If
            frames = vidal.vapi.GetService(Of AtcService)().GetChildren(idParent)
            If Not frames Is Nothing Then
                For i = 0 To frames.Count - 1
                    With frames(i)
                        ' Each entry shows "Code - Name" and keeps the ATC Id as item data, which
                        ' the next level reads back as its parent.
                        tcclasse(iClasse).Items.Add(New Microsoft.VisualBasic.Compatibility.VB6.ListBoxItem(.Code & " - " & .Name, .Id))
                    End With
                Next i
            End If
        End With

    End Sub
    Public Function getIdForAtcClass(ByVal atcName As String) As Integer Implements Vidal_interface.getIdForAtcClass

        Dim atcList As AtcList
        Dim result As Integer

        atcList = vidal.vapi.GetService(Of AtcService)().SearchByName(atcName)
        If Not atcList Is Nothing Then
            ' Only a single exact match yields an id; zero or several matches give -1, and a
            ' Nothing list leaves the result at 0.
            If atcList.Count <> 1 Then
                result = -1
            Else
                result = atcList(0).Id
            End If
        End If

        Return result

    End Function
    ''' <summary>
    ''' Reads the stored physiological variables numbered by NumVarPhysio entries 1, 2, 3, 4 and 7
    ''' into the patient: weight, amenorrhoea date, breastfeeding date, creatinine clearance and
    ''' glomerular filtration rate. Each value string yields a number through ExtrNum and a date
    ''' through Extr.
    ''' </summary>
    Public Sub initPatientPhysio(ByRef patient As BasCommun.TypePatient) Implements Vidal_interface.initPatientPhysio
        Dim i, j As Short
        Dim s As String
        Dim sSexe As String

        If db_var Is Nothing Then
            BaseUtil.OuvertureBase(db_var, NomCompletBaseVar)
        End If

        Dim NumVar As Integer = calcul_num_var_ext(9, NumVarPhysio(1))
        s = RemplaceNull(valeur_variable(NumVar, False), "")
        If s <> "" Then
            ' A failing ExtrNum is ignored here, so Poids keeps its previous value.
            On Error Resume Next
            patient.Poids = StringUtil.ExtrNum(s)
            On Error GoTo 0
            patient.SPoids = patient.Poids
            ' Trailing zeros after the comma are trimmed from the text form: "72,50" is checked
            ' from its last character back, loses the final "0" and stops at "5", leaving "72,5".
            i = InStr(patient.SPoids, ",")
            If i > 0 Then
                For j = Len(patient.SPoids) To i Step -1
                    If Mid(patient.SPoids, j, 1) <> "0" Then Exit For
                    patient.SPoids = Mid(patient.SPoids, 1, j - 1)
                Next j
            End If
            patient.DatePoids = StringUtil.Extr(s)
        End If

        NumVar = calcul_num_var_ext(9, NumVarPhysio(2))
        s = RemplaceNull(valeur_variable(NumVar, False), "")
        ' Amenorrhoea, and breastfeeding below, are only read for femme or femmeEnceinte.
        If s <> "" And (patient.sexe = eSexe.femme Or patient.sexe = eSexe.femmeEnceinte) Then
            patient.DateAmenorrhee = StringUtil.Extr(s)
            ' Weeks are the OLE-date day difference divided by 7. Any result above 1000 weeks is
            ' reset to 0.
            patient.Amenorrhee = (CDate(sDateJour).ToOADate - patient.DateAmenorrhee.ToOADate) / 7
            If patient.Amenorrhee > 1000 Then
                patient.Amenorrhee = 0
            End If
        End If

        NumVar = calcul_num_var_ext(9, NumVarPhysio(3))
        s = RemplaceNull(valeur_variable(NumVar, False), "")
        If s <> "" And (patient.sexe = eSexe.femme Or patient.sexe = eSexe.femmeEnceinte) Then
            patient.DateAllaitement = StringUtil.Extr(s)
            patient.Allaitement = (CDate(sDateJour).ToOADate - patient.DateAllaitement.ToOADate) / 7
            If patient.Allaitement > 1000 Then
                patient.Allaitement = 0
            End If
        End If

        NumVar = calcul_num_var_ext(9, NumVarPhysio(4))
        s = RemplaceNull(valeur_variable(NumVar, False), "")
        If s <> "" Then
            patient.ClairanceCreatinine = StringUtil.ExtrNum(s)
            patient.DateClairanceCreatinine = StringUtil.Extr(s)
        End If

        NumVar = calcul_num_var_ext(9, NumVarPhysio(7))
        s = RemplaceNull(valeur_variable(NumVar, False), "")
        If s <> "" Then
            patient.DebitFiltrationGlomerulaire = StringUtil.ExtrNum(s)
            patient.DateDebitFiltrationGlomerulaire = StringUtil.Extr(s)
        End If

        sSexe = ""
        ' Any sexe value outside the listed enum members goes to fonctionsCommunes.StopDev.
        Select Case patient.sexe
            Case eSexe.undefined
                ' sexe inconnu on ne sait pas
                sSexe = ""
            Case eSexe.homme, eSexe.hermaphrodite
                ' homme
                sSexe = "M"
            Case eSexe.femme, eSexe.femmeEnceinte, eSexe.asexue
                ' femme
                sSexe = "F"
            Case Else
                fonctionsCommunes.StopDev("")
        End Select

    End Sub
    Public Sub ajoutListeProduitsPourLibelle(ByRef eventSender As Object, ByVal s As String) Implements Vidal_interface.ajoutListeProduitsPourLibelle

        RechercheProduitParLibelle(s, eventSender, 0)

    End Sub
    Public Sub ajoutListeSubstancePourLibelle(ByRef eventSender As Object, ByVal s As String) Implements Vidal_interface.ajoutListeSubstancePourLibelle

        RechercheSubstanceParLibelle(s, eventSender)

    End Sub
    Public Sub ajoutListeVoiePourLibelle(ByRef eventSender As Object, ByVal s As String) Implements Vidal_interface.ajoutListeVoiePourLibelle

        ' Loads the first page of routes with a page size of 400 and adds each name with its
        ' numeric Id as item data.
        Dim vl As PagedResultRoute = vidal.vapi.GetService(Of AdministrationRouteService)().GetAllRoutes(1, 400)
        For Each R As Route In vl.Result
            SetItemData(eventSender, eventSender.items.add(R.Name), CInt(CStr(R.Id)))
        Next

    End Sub
    Public Function getCodeClasseUVAllergie(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String Implements Vidal_interface.getCodeClasseUVAllergie

        ' The class number is returned as its decimal text, with no lookup.
        Return numClasse

    End Function
    Public Function getCodeClasseMedicament(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String Implements Vidal_interface.getCodeClasseMedicament

        Return numClasse

    End Function
    ''' <summary>
    ''' numClasse is read as a type digit followed by an id: 41234 gives type 4 and id 1234. Only
    ''' type 4 is resolved, to the id of the first pack of the product's first UCD. Fewer than two
    ''' digits, another type, or no UCD or pack gives "".
    ''' </summary>
    Public Function getCodeClasseMedicamentPourRecherche(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String Implements Vidal_interface.getCodeClasseMedicamentPourRecherche

        Dim SNumMed As String
        Dim NumMed As Integer
        Dim typeNumMed As Short

        SNumMed = numClasse

        If Len(SNumMed) < 2 Then
            Return ""
        End If

        typeNumMed = Left(SNumMed, 1)
        NumMed = Right(SNumMed, Len(SNumMed) - 1)

        If typeNumMed = 4 Then
            Dim produit As Product
            Dim _ucd As Ucd
            Dim pp As Pack
            Dim _ucdList As UcdList
            Dim _cnSynonymList As CommonNameGroupList

            produit = vidal.vapi.GetService(Of ProductService)().SearchById(NumMed)
            _ucdList = vidal.vapi.GetService(Of UcdService)().SearchByProductId(NumMed)
            If _ucdList Is Nothing OrElse _ucdList.Count = 0 Then Return ""
            _ucd = _ucdList(0)
            _cnSynonymList = vidal.vapi.GetService(Of CommonNameGroupService)().SearchByProductId(produit.Id)

            Dim _packList As DorroRo.Domain.PackList = vidal.vapi.GetService(Of PackService)().SearchByUcdId(_ucd.Id)
            If _packList Is Nothing OrElse _packList.Count = 0 Then Return ""
            pp = _packList(0)

            Return pp.id
        Else
            Return ""

        End If

    End Function
    Public Function getCodeClasseSubstance(ByVal numClasse As Integer, ByVal pasEnrAutorise As Boolean) As String Implements Vidal_interface.getCodeClasseSubstance

        Return numClasse

    End Function

    ''' <summary>
    ''' This method has an empty body and does nothing.
    ''' </summary>
    Public Sub ajoutElementCache(ByVal n As Integer, ByVal reqValue As Boolean) Implements Vidal_interface.ajoutElementCache

    End Sub
    ''' <summary>
    ''' Adds the direct children of the ICD-10 root under the node, keyed "r" followed by the Id.
    ''' OpenNodePathologie relies on that form of key.
    ''' </summary>
    Public Sub addNodesPathologie(ByRef no As TreeNode) Implements Vidal_interface.addNodesPathologie

        Dim rootPat As DorroRo.Domain.Cim10
        Dim listPathologie As DorroRo.Domain.Cim10List
        Dim Path As DorroRo.Domain.Cim10

        rootPat = vidal.vapi.GetService(Of Cim10Service)().GetRootNode()

        listPathologie = vidal.vapi.GetService(Of Cim10Service)().GetChildren(rootPat.Id)
        If listPathologie Is Nothing Then Exit Sub
        If listPathologie.Count = 0 Then Exit Sub

        For Each Path In listPathologie
            no.Nodes.Add("r" & Path.Id, Path.Name)
        Next

    End Sub
    Public Sub OpenNodePathologie(ByVal key As String, ByRef patho As TreeView) Implements Vidal_interface.OpenNodePathologie

        Dim listPathologie As DorroRo.Domain.Cim10List
        Dim Path As DorroRo.Domain.Cim10

        ' Mid(key, 2) drops the leading "r" to recover the ICD-10 Id. The node with that key must
        ' already exist in the tree, or the Find(...)(0) below fails.
        listPathologie = vidal.vapi.GetService(Of Cim10Service)().GetChildren(CInt(Mid(key, 2)))
        If listPathologie Is Nothing Then Exit Sub
        If listPathologie.Count = 0 Then Exit Sub

        For Each Path In listPathologie
            patho.Nodes.Find(key, True)(0).Nodes.Add("r" & Path.Id, Path.Name)
        Next

    End Sub
    ''' <summary>
    ''' Searches ICD-10 by name and, for search strings of three or more characters, adds a node
    ''' keyed "s" holding one child per result.
    ''' </summary>
    Public Sub RechercheNodesPathologie(ByRef SRecherche As String, ByRef mems As String, ByRef no As TreeNode, ByRef patho As TreeView) Implements Vidal_interface.RechercheNodesPathologie

        Dim listPathologie As DorroRo.Domain.Cim10List
        Dim Path As DorroRo.Domain.Cim10

        mems = SRecherche

        listPathologie = vidal.vapi.GetService(Of Cim10Service)().SearchByName(SRecherche)

        If listPathologie Is Nothing Then Exit Sub
        If listPathologie.Count = 0 Then Exit Sub

        If mems = SRecherche And Len(SRecherche) >= 3 Then
            no = patho.Nodes.Add("s", "Recherche de la Pathologie avec ' " & SRecherche & " '")
            For Each Path In listPathologie
                ' DoEvents lets other code run during the loop. If that code makes the ByRef mems
                ' differ from SRecherche, the loop stops adding results.
                System.Windows.Forms.Application.DoEvents()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                If mems <> SRecherche Then Exit For
                patho.Nodes.Find(no.Name, True)(0).Nodes.Add("r" & Path.Id, Path.Name)
            Next
        End If

    End Sub

    Public Function getNumProduitParCIP(ByVal cip As String) As Integer Implements Vidal_interface.getNumProduitParCIP

        Dim p As Product

        p = vidal.vapi.GetService(Of ProductService)().SearchByCis(cip)
        If p Is Nothing Then
            Return 0
        Else
            ' The product id is prefixed with 4, so id 1234 gives 41234. CInt raises an overflow
            ' when the joined digits exceed the Integer range.
            Return CInt(CStr(4) & CStr(vidal.vapi.GetService(Of ProductService)().SearchByCis(cip).Id))
        End If

    End Function
    Public Function getNumProduitParCIP13(ByVal cip As String) As Integer Implements Vidal_interface.getNumProduitParCIP13

        Dim pp As Pack

        pp = vidal.vapi.GetService(Of PackService)().SearchByCip(cip)
        If pp Is Nothing Then
            Return 0
        Else
            ' Packs are prefixed with 1, so pack id 567 gives 1567.
            Return CInt(CStr(1) & CStr(pp.id))
        End If

    End Function
    ''' <summary>
    ''' Goes from a product id to its first UCD and then to that UCD's first pack, returning that
    ''' pack's CIP. It returns "" when either list is empty.
    ''' </summary>
    Public Function getCIP13parNumProduit(ByVal numMed As Long) As String Implements Vidal_interface.getCIP13parNumProduit

        Dim _ucdList As UcdList

        _ucdList = vidal.vapi.GetService(Of UcdService)().SearchByProductId(numMed)
        If _ucdList Is Nothing OrElse _ucdList.Count = 0 Then
            Return ""
        Else
            Dim _ucd As Ucd = _ucdList(0)
            Dim _packList As PackList = vidal.vapi.GetService(Of PackService)().SearchByUcdId(_ucd.Id)
            If _packList Is Nothing OrElse _packList.Count = 0 Then Return ""
            Dim pp As Pack = _packList(0)
            Return pp.Cip
        End If

    End Function
    Public Function getNumProduitParLPP(ByVal lpp As Integer) As Integer Implements Vidal_interface.getNumProduitParLPP

        Dim _result As PagedResultPackLpprCouple
        Dim _pint As Product

        Dim idList As New List(Of Integer)()
        Dim limitResult As Integer
        Dim pass As PackageLpprCouple

        ' lpp is added once for each entry of ll, so idList holds repeated copies of the same
        ' value.
        For Each l As Lppr In ll
            idList.Add(lpp)
        Next

        limitResult = 400

        ' Only the first 400 pack and LPPR couples are read, and their pack ids replace the search
        ' list.
        _result = vidal.vapi.GetService(Of PackService)().SearchByLpprIds(idList, 1, limitResult)
        idList.Clear()
        For Each pass In _result.Result
            idList.Add(pass.Pack.Id)
        Next
        If idList.Count = 0 Then Return 0
        ' ppList is declared outside this method, so the fetched packs remain there after the
        ' call. The product of the first pack is returned without a type prefix.
        ppList = vidal.vapi.GetService(Of PackService)().SearchByIds(idList)

        _pint = vidal.vapi.GetService(Of ProductService)().SearchByPackId(ppList(0).Id)

        Return _pint.Id

    End Function
    ''' <summary>
    ''' Navigates the browser and polls with DoEvents until it reaches at least the Interactive
    ''' state. It returns False once more than 5 seconds have passed since navigation started, and
    ''' True otherwise.
    ''' </summary>
    Public Function lancerMonographie(ByRef WebBrowser As WebBrowser, ByVal url As String, ByVal timeout As Short) As Boolean

        WebBrowser.Navigate(New Uri(url))
        WebBrowser.Visible = True
        Dim t As DateTime = DateTime.Now
        While WebBrowser.ReadyState < WebBrowserReadyState.Interactive
            System.Windows.Forms.Application.DoEvents()
            If (DateDiff(DateInterval.Second, t, DateTime.Now) > 5) Then
                Return False
            End If
        End While

        Return True

    End Function
End Class
