' Fills UI lists with search results for products, common-name groups, ATC classes, allergy
' classes, food contra-indications and consultation motives, and loads a unit dictionary. Most
' searches ask a service from the shared vidal.vapi object, walk the returned list and add each
' name to the passed list control, storing an id through SetItemData. Product and common-name
' entries prefix that id with a digit, so the stored value also shows the kind of entry. Motif
' searches instead read table t50 of the local database that initialiserVidal opens. Several
' methods add to nbRecord rather than reset it, so a caller can sum counts over successive
' searches.
Option Compare Text
Option Strict Off
Option Explicit On

Imports DorroRo
Imports DorroRo.Domain
Imports DorroRo.Services
Imports DorroRo.Tools
Imports System.Collections.Generic
Imports DorroRo.Filters.ElementFilters
Imports DorroRo.Filters.TranscodingFilters
Imports Teleservices
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class VidalOrdonnanceLibrary
    Implements Vidal_interface
    Private prpp As PagedResultPack
    ''' <summary>
    ''' Overwritten by each RechercheProduitParLibelle call; pList then holds its Result list.
    ''' </summary>
    Private prp As PagedResultProduct
    Private prpu As PagedResultUcd
    ''' <summary>
    ''' Set by RechercheDcParLibelle to the latest common-name group list.
    ''' </summary>
    Private prpdc As CommonNameGroupList
    Private ppList As PackList
    Private pList As ProductList
    Private ll As LpprList
    Private jeRepondPasEnLocal As Boolean = False

    Public Sub disposeApiVidal()
        ' Releases the API object that every vidal.vapi search in this class goes through.
        vidal.vapi.Dispose()
    End Sub

    Public Sub initialiserVidal() Implements Vidal_interface.initialiserVidal
        ' Opens db_med and then stores the name the database reports back into NomCompletBaseMed.
        ' rRechercheMotif queries db_med.
        Call OuvertureBase(db_med, NomCompletBaseMed, False, False, False, "")
        NomCompletBaseMed = db_med.Name

        Call OuvertureBase(db_med_abs, NomCompletBaseMedAbstract, False, False, False, "")
        NomCompletBaseMedAbstract = db_med_abs.Name

    End Sub

    ''' <summary>
    ''' Keyed by a unit's singular name with accents removed and upper-cased. The first unit seen
    ''' for a key is the one kept.
    ''' </summary>
    Private dictionnaireUnite As New Dictionary(Of String, TypeUnite)()

    Public Sub chargerDictionnaireUnites()

        Dim page As Integer = 1 ' on commence à la page 1

        Dim result As PagedResultUnit

        ' Do...Loop While runs the body at least once. It fetches pages of 1000 units and moves to
        ' the next page until the API returns an empty page, so even an empty catalogue costs one
        ' request.
        Do ' boucle de chargement des pages de l'API
            result = vidal.vapi.GetService(Of PosologyService).GetAllUnits(page, 1000)

            For Each u In result.Result
                Dim t As String = EffaceAccent(u.SingularName).ToUpper()
                ' Names that collide after accent removal and upper-casing are skipped, and
                ' LectureUniteParNum is only called for new keys.
                If Not dictionnaireUnite.ContainsKey(t) Then
                    Dim tu As TypeUnite = LectureUniteParNum(u.Id)

                    dictionnaireUnite.Add(t, tu)
                End If
            Next


            page += 1

        Loop While result.Result.Count <> 0
    End Sub
    Public Sub RechercheProduitParLibelle(ByRef SRecherche As String, ByRef liste As Object, ByRef idproduit As Short, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheProduitParLibelle

        ' Six market statuses are searched, including withdrawn products and products no longer
        ' available, which are flagged later.
        Dim statutsMarche(5) As MarketStatus
        statutsMarche(0) = MarketStatus.AvailableInFrance
        statutsMarche(1) = MarketStatus.NoLongerAvailableInFrance
        statutsMarche(2) = MarketStatus.PreMarketing
        statutsMarche(3) = MarketStatus.Withdrawn
        statutsMarche(4) = MarketStatus.RequestedForNonAssessment
        statutsMarche(5) = MarketStatus.AvailableInEurope

        Dim produittype(0) As ProductType
        ' Slot 0 holds a -1 placeholder so the array is never empty. Each checked FlgClasseSemp
        ' flag from index 0 to 5 appends one type. For example, flags 0 and 2 give {-1, Pharmacy,
        ' Homeopathy}.
        produittype(0) = -1
        If FlgClasseSemp(0) = True Then
            ReDim Preserve produittype(UBound(produittype) + 1)
            produittype(UBound(produittype)) = ProductType.Pharmacy 'Médicament de ville ou Pharmacie
        End If
        If FlgClasseSemp(1) = True Then
            ReDim Preserve produittype(UBound(produittype) + 1)
            produittype(UBound(produittype)) = ProductType.Hospital 'Médicament Hosto ou Beneficiary
        End If
        If FlgClasseSemp(2) = True Then
            ReDim Preserve produittype(UBound(produittype) + 1)
            produittype(UBound(produittype)) = ProductType.Homeopathy
        End If
        If FlgClasseSemp(3) = True Then
            ReDim Preserve produittype(UBound(produittype) + 1)
            produittype(UBound(produittype)) = ProductType.NatureProduct
        End If
        If FlgClasseSemp(4) = True Then
            ReDim Preserve produittype(UBound(produittype) + 1)
            produittype(UBound(produittype)) = ProductType.Varia
        End If
        If FlgClasseSemp(5) = True Then
            ReDim Preserve produittype(UBound(produittype) + 1)
            produittype(UBound(produittype)) = ProductType.MacFrance
        End If

        'Si tous les ProductType sont décochés
        If produittype.Length = 1 Then
            ' A length of 1 means only the placeholder is left, so no class was checked. The list
            ' and nbRecord are then left untouched.
            Exit Sub
        End If

        ' Only the first page of up to 400 results is requested, and no later pages are fetched.
        Dim listCount As Integer = 400

        prp = vidal.vapi.GetService(Of ProductService).SearchByNameWithPagedResult((SRecherche & "$"), produittype, statutsMarche, 1, listCount)
        ' A null or empty result leaves the list and nbRecord unchanged.
        If prp Is Nothing Then Exit Sub
        pList = prp.Result
        If pList.Count = 0 Then Exit Sub

        For Each lp In pList
            Dim cp As String = lp.Name
            ' Products no longer available in France are shown with a leading "   *** NC *** "
            ' marker.
            If lp.MarketStatus = MarketStatus.NoLongerAvailableInFrance Then cp = "   *** NC *** " & cp
            Dim no As Integer = liste.items.add(cp)
            ' ItemData is "4" followed by the product id, so id 1234 is stored as "41234".
            ' Common-name groups use "3" instead.
            SetItemData(liste, no, CStr(4) & CStr(lp.Id))
        Next

        ' Adds the number of products added by this call to whatever nbRecord held.
        nbRecord = nbRecord + pList.Count

    End Sub

    Public Sub RechercheInteractionAlimentaire(ByRef comboInteraction As System.Windows.Forms.ComboBox, s As String) Implements Vidal_interface.RechercheInteractionAlimentaire
        ' Each food contra-indication is listed by name, with its id stored as ItemData without a
        ' prefix.
        Dim interactList As ContraIndicationList = vidal.vapi.GetService(Of ContraIndicationService).SearchByName(s)
        For Each interactionAlim In interactList
            Dim no As Integer = comboInteraction.Items.Add(interactionAlim.Name)
            SetItemData(comboInteraction, no, interactionAlim.Id)

        Next

    End Sub

    Public Sub RechercheClasseAtcParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RechercheClasseAtcParLibelle
        Dim aList As AtcList
        ' The term is matched against the ATC class names.
        aList = vidal.vapi.GetService(Of AtcService).SearchByName(SRecherche)
        ' Here nbRecord is reset to 0 on a null or empty result, unlike the product and
        ' common-name searches, which leave it as it was.
        If aList Is Nothing Then nbRecord = 0 : Exit Sub

        If aList.Count = 0 Then nbRecord = 0 : Exit Sub

        For Each classeAtc As Atc In aList
            ' Each entry is shown as the name with the code in parentheses, so name "X" and code
            ' "A01" give "X(A01)".
            Dim no As Integer = liste.Items.add(classeAtc.Name + "(" + classeAtc.Code + ")")
            SetItemData(liste, no, CStr(classeAtc.Id))
        Next
        ' nbRecord becomes the total item count of the list, which includes any items that were
        ' there before the call.
        nbRecord = liste.Items.Count

    End Sub

    '****************************************************************************************************************************************************************
    '   BRIQUE DE BASE
    '   Recherche par libellé du Motif de consultation (t50)
    '   Rôle : Effectue la recherche des Motifs de consultation à partir d'un label
    '   Entrée : Le Label à rechercher
    '   Sortie : RECORDSET pointant sur t50 si OK, Nothing sinon
    '****************************************************************************************************************************************************************
    Private Function rRechercheMotif(ByRef SRecherche As String) As DAO.Recordset
        ' Queries t50 in db_med with a condition that CalculWhereLibelle builds from the term on
        ' column f1. RechercheMotifParLibelle reads columns f1 and gé from the result.
        rRechercheMotif = SqlSelect(db_med,
                                    "t50",
                                    CalculWhereLibelle(SRecherche, "f1", False),
                                    "f1",
                                    "f1,gé",
                                    "",
                                    "",
                                    0,
                                    False)
    End Function

    '****************************************************************************************************************************************************************
    '   Recherche par libellé des motifs de consultation (t50)
    '   Rôle : recherche dans la BDD des motifs de consultation les chaînes répondant au label de la recherche
    '   Entrée : le label pour les motifs de consultation
    '   Sortie : Liste remplie par les éléments correspondants et le nombre d'éléments remplis
    '   Spec   : charge la liste avec les motifs nommés SRecherche dans la BDD
    '****************************************************************************************************************************************************************
    Public Sub RechercheMotifParLibelle(ByRef SRecherche As String,
                                        ByRef liste As Object,
                                        Optional ByRef nbRecord As Integer = 0,
                                        Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RechercheMotifParLibelle
        Dim r As DAO.Recordset
        Dim l As Integer
        Dim lFrom As Integer = 0
        Dim s As String
        Dim No As Integer

        r = rRechercheMotif(SRecherche)

        ' nbRecord grows by the full record count, even if the loop below stops early or skips
        ' rows.
        nbRecord = nbRecord + r.RecordCount

        For l = 0 To r.RecordCount - 1
            ' DoEvents keeps the window responsive and lets a new search set FlgNewRecherche,
            ' which ends this loop.
            System.Windows.Forms.Application.DoEvents()
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            If FlgNewRecherche = True Then Exit For

            ' A row whose gé equals the previous added row's gé is skipped, so gé values 7, 7, 9
            ' add two entries. Because lFrom starts at 0, a first row with gé 0 is also skipped.
            If lFrom <> r("gé").Value Then
                s = r("f1").Value
                No = liste.items.add(s) 'Remplissage de la liste

                SetItemData(liste, No, CInt(r("gé").Value))
                lFrom = r("gé").Value
            End If

            ' A listCountMax of 0 means no limit. The limit is checked against all items in the
            ' list, including ones added before this call.
            If listCountMax > 0 And liste.items.Count >= listCountMax Then
                Exit For
            End If
            r.MoveNext()
        Next
        ' The recordset is closed and the cursor restored whichever way the loop ended.
        r.Close()
        r = Nothing
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    Public Sub RecherchePathologieParLibelle(ByRef SRecherche As String, ByRef liste As Object, Optional ByRef nbRecord As Integer = 0, Optional ByRef listCountMax As Integer = 0) Implements Vidal_interface.RecherchePathologieParLibelle


        ' Delegates to RechercheIntentionTherapeutique; nbRecord and listCountMax are not passed
        ' on.
        RechercheIntentionTherapeutique(SRecherche, liste)

    End Sub

    Public Function getCim10ParId(id As Integer) As String Implements Vidal_interface.getCim10ParId
        ' Returns the Code of the CIM10 entry that the service finds for this id.
        Dim api = vidal.vapi.GetService(Of Cim10Service)().SearchById(id)
        Return api.Code
    End Function


    Public Sub RechercheSubstancePourAllergie(ByRef SRecherche As String, ByRef liste As Object) Implements Vidal_interface.RechercheSubstancePourAllergie
        ' Reuses the substance search with zero for both nbRecord and listCountMax.
        Call RechercheSubstanceParLibelle(SRecherche, liste, 0, 0)
    End Sub

    Public Sub RechercheClassePourAllergie(ByRef SRecherche As String, ByRef liste As Object) Implements Vidal_interface.RechercheClassePourAllergie
        Dim aList As AllergyList
        aList = vidal.vapi.GetService(Of AllergyService).SearchByName(SRecherche)

        ' Each allergy class is listed by name, with its id stored as ItemData without a prefix.
        For Each allergie In aList
            Dim No As Integer = liste.items.add(allergie.Name)
            SetItemData(liste, No, CStr(allergie.Id))
        Next
    End Sub

    Public Sub RechercheDcParLibelle(ByRef SRecherche As String, ByRef liste As Object, ByRef idproduit As Short, Optional ByRef nbRecord As Integer = 0, Optional ByRef FlgTriPrix As Boolean = False, Optional ByRef FlgRechercheSpecialiteHumaineSeulement As Object = Nothing, Optional ByRef listCountMax As Integer = 0, Optional ByRef FlgAvecHomeo As Boolean = True) Implements Vidal_interface.RechercheDcParLibelle

        ' As in the product search, "$" is appended to the term before it is sent.
        prpdc = vidal.vapi.GetService(Of CommonNameGroupService).SearchByName(SRecherche & "$")
        If prpdc Is Nothing Then Exit Sub
        If prpdc.Count = 0 Then Exit Sub
        For Each dc In prpdc
            Dim no As Integer = liste.items.add(dc.Name)
            ' ItemData is "3" followed by the group id, so id 56 is stored as "356".
            SetItemData(liste, no, CStr(3) & CStr(dc.Id))
        Next

        nbRecord = nbRecord + prpdc.Count

    End Sub

End Class
