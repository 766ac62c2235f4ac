' Turns the prescription-analysis service's alerts into per-medication interaction counters and
' texts stored in the prescription's medication entries. CalculInteractionsComplet builds JSON for
' the patient and for the prescription lines. It asks the service for alerts twice, with different
' line sets and alert-type lists, and hands each result to gereAlerte with a map from drug
' identifier to medication index. gereAlerte routes each alert by its type string to a fixed slot
' of the medication's Interaction_Renamed counters and LibelleInteraction texts, and returns how
' many alerts it counted. Option Compare Text makes those type-string comparisons
' case-insensitive.
Option Compare Text

Partial Friend Class VidalOrdonnanceLibrary
    Implements Vidal_interface

#Region "Enumerations"

    ''' <summary>
    ''' Shadows hides any inherited member of the same name; the members carry explicit values 1 to
    ''' 5.
    ''' </summary>
    Public Shadows Enum TypeProduit As Integer
        TYPE_PRODUIT_UV = 1
        TYPE_PRODUIT_SP = 2
        TYPE_PRODUIT_DC = 3
        TYPE_PRODUIT_PR = 4
        TYPE_PRODUIT_PERSO = 5

    End Enum


#End Region

#Region "Fonctions"
    ''' <summary>
    ''' gère 1 objet alerte(VIDAL)
    ''' </summary>
    Public Shadows Function gereAlerte(ByRef pas As DorroRo.Domain.PrescriptionAnalysis, ByRef dictMed As Dictionary(Of Integer, Short)) As Integer

        ' Only some branches add to this total. Food alerts and posology alerts of severity 1
        ' update their medication slot without being counted, and posology alerts of severity 0
        ' are ignored entirely.
        Dim compteurInteractions As Integer = 0
        ' Pairs of (medication index, diagnosis id) already written for a contra-indication, so a
        ' diagnosis is listed once per medication. Being local, it starts empty on each of the two
        ' calls made by CalculInteractionsComplet.
        Dim codeDocListCim10AlrdyLoaded As New List(Of KeyValuePair(Of Short, Integer))
        ' Drug pairs (this drug, other drug) already reported as drug interactions during this
        ' call.
        Dim listCode As New List(Of KeyValuePair(Of Integer, Integer))
        Dim listeInfo As String = ""
        ' A Nothing analysis yields 0 and touches no medication.
        If Not pas Is Nothing Then

            For Each pla As DorroRo.Domain.PrescriptionLineAnalysis In pas.PrescriptionLineAnalysisList
                For Each a As DorroRo.Domain.Alert In pla.AlertList
                    ' Each case writes to a fixed index: 0 drug interaction, 2 contra-indication,
                    ' 6 posology, 7 redundant ingredient, 9 allergy, 10 physico-chemical, 11 food.
                    ' For most types, the same number ends the "Détails dans les Abstracts"
                    ' reference.
                    Select Case a.Type
                        Case "REDUNDANT_ACTIVE_INGREDIENT"
                            ' Alerts whose drug Id is not a key of dictMed are skipped; every case
                            ' repeats this check.
                            If dictMed.ContainsKey(pla.Drug.Id) Then

                                compteurInteractions += 1
                                Dim numMed As Short = dictMed(pla.Drug.Id)
                                OrdonnanceTraitement.Medicament(numMed).Interaction_Renamed(7) += 1
                                Dim debutAssocie As String = ""
                                ' If several related elements are products, the last one found by
                                ' the product search supplies the name. A search returning Nothing
                                ' keeps the previous name.
                                For Each rea As DorroRo.Domain.RelatedElement In a.RelatedElementList
                                    If rea.Type = "PRODUCT" Then
                                        Dim pNew As DorroRo.Domain.Product = vidal.vapi.GetService(Of DorroRo.Services.ProductService).SearchById(rea.Id)
                                        If Not pNew Is Nothing Then
                                            debutAssocie = pNew.Name
                                        End If
                                    End If
                                Next
                                Dim sInteractionTrouve As String = OrdonnanceTraitement.Medicament(numMed).LibelleTraitement
                                ' Produces "<treatment label> <==> <product name> ( <comment> )"
                                ' plus a line break; the product name is empty when no related
                                ' product was found.
                                sInteractionTrouve += " <==> " & debutAssocie & " ( " & BasSysteme.conv_html(a.Comment) & " )"
                                OrdonnanceTraitement.Medicament(numMed).LibelleInteraction(7) += sInteractionTrouve & BasChaine.CrLf
                            End If
                        Case "CONTRA_INDICATION"
                            If dictMed.ContainsKey(pla.Drug.Id) Then

                                Dim numMed As Short = dictMed(pla.Drug.Id)
                                compteurInteractions += 1
                                Dim msg As String = ""
                                Dim tmp1 As String = ""
                                ' The message starts "<type label> <sub-type label> : <drug name>
                                ' <==> " and continues with the related diagnosis names separated
                                ' by ", ".
                                tmp1 = (a.TypeLabel) & " " & (a.SubTypeLabel) & " : "
                                msg = tmp1 & pla.Drug.Name
                                msg += " <==> "
                                Dim firstPass As Boolean = True
                                Dim done As Boolean = True
                                For Each rea As DorroRo.Domain.RelatedElement In a.RelatedElementList
                                    If Not firstPass Then
                                        msg += ", "
                                    Else
                                        firstPass = False
                                    End If
                                    If rea.Type = "CIM10" Then
                                        ' Example: medication index 2 and diagnosis id 500 give
                                        ' key (2, 500). A later alert on the same medication
                                        ' naming diagnosis 500 adds no name for it.
                                        Dim codeDoubleRelation = New KeyValuePair(Of Short, Integer)(numMed, rea.Id)
                                        If Not codeDocListCim10AlrdyLoaded.Contains(codeDoubleRelation) Then
                                            done = False
                                            Dim cim10 As DorroRo.Domain.Cim10 = vidal.vapi.GetService(Of DorroRo.Services.Cim10Service).SearchById(rea.Id)
                                            msg += cim10.Name

                                            codeDocListCim10AlrdyLoaded.Add(codeDoubleRelation)
                                        End If
                                    Else
                                        ' A related element that is not a diagnosis replaces the
                                        ' whole message built so far with the converted alert
                                        ' comment, and later elements are appended after it.
                                        msg = (BasSysteme.conv_html(a.Comment))
                                        done = False
                                    End If
                                Next
                                msg += vbCrLf
                                ' done stays True only when every related element was a diagnosis
                                ' already listed for this medication, or when the list is empty.
                                ' Slot 2 is then left unchanged, although the alert was already
                                ' added to the returned total.
                                If Not done Then
                                    OrdonnanceTraitement.Medicament(numMed).Interaction_Renamed(2) += 1
                                    OrdonnanceTraitement.Medicament(numMed).LibelleInteraction(2) += msg
                                End If
                            End If
                        Case "POSOLOGY"
                            ' Severity 0 drops the alert. Severity 1 still fills slot 6 but is
                            ' left out of the returned total.
                            If a.Severity <> 0 Then
                                If dictMed.ContainsKey(pla.Drug.Id) Then
                                    Dim numMed As Short = dictMed(pla.Drug.Id)
                                    Dim sInteractionTrouve1 As String = ""
                                    If a.Severity <> 1 Then
                                        compteurInteractions += 1
                                    End If
                                    Dim done As Boolean = True

                                    Dim additionalInfoMessage As String = ""

                                    Dim mergedMsg As String = a.Comment

                                    If a.Detail.Length > 0 Then
                                        Dim sTmp As String = a.Detail
                                        ' Cuts the patient birth-date passage out of the detail.
                                        ' Example: the marker is at index 20 and "<br/>" lies 30
                                        ' characters after it. The start moves back to 15,
                                        ' characters 0 to 14 are kept, and the text resumes at 15
                                        ' + 30 + 5 = 50. With the marker at index 5 or less there
                                        ' is no step back. When no "<br/>" follows the marker,
                                        ' everything from the start is dropped.
                                        Dim positionInString = sTmp.IndexOf("Patient: Date de naissance")
                                        If positionInString >= 0 Then
                                            Dim positionInString2 As Integer = sTmp.Substring(positionInString).IndexOf("<br/>")
                                            If positionInString > 5 Then positionInString = positionInString - 5
                                            If positionInString2 > 0 Then
                                                sTmp = sTmp.Substring(0, positionInString) & sTmp.Substring(positionInString).Substring(positionInString2 + 5)
                                            Else
                                                sTmp = sTmp.Substring(0, positionInString)
                                            End If
                                        End If

                                        ' The comment and the remaining detail go on separate
                                        ' lines before the HTML conversion.
                                        mergedMsg += vbCrLf & sTmp

                                    End If
                                    additionalInfoMessage = BasSysteme.conv_html(mergedMsg)
                                    ' The block holds the medication label with its update date,
                                    ' then the formatted message, then a reference line "(global
                                    ' code - 0 - 6)" with the date again and a blank line.
                                    sInteractionTrouve1 = "Médicament: " & OrdonnanceTraitement.Medicament(numMed).LibelleTraitement & "   ( Date Maj: " & OrdonnanceTraitement.Medicament(numMed).DateMaj & " )" & BasChaine.CrLf & Teleservices.StringUtil.MiseEnFormeChaine(additionalInfoMessage, 3) & BasChaine.CrLf
                                    sInteractionTrouve1 += "      Détails dans les Abstracts (" & OrdonnanceTraitement.Medicament(numMed).CodeSpecialiteGlobalPourAbstract & " - 0 - " & 6 & ")" & "   ( Date Maj: " & OrdonnanceTraitement.Medicament(numMed).DateMaj & " )" & BasChaine.CrLf & BasChaine.CrLf
                                    OrdonnanceTraitement.Medicament(numMed).Interaction_Renamed(6) += 1
                                    OrdonnanceTraitement.Medicament(numMed).LibelleInteraction(6) += sInteractionTrouve1

                                End If

                            End If
                        Case "FOOD_INTERACTION"
                            If dictMed.ContainsKey(pla.Drug.Id) Then
                                Dim numMed As Short = dictMed(pla.Drug.Id)
                                Dim debutInteraction As String = ""
                                debutInteraction += OrdonnanceTraitement.Medicament(numMed).LibelleTraitement & " <=> "
                                debutInteraction += BasSysteme.conv_html(a.Comment) & BasChaine.CrLf

                                ' debutInteraction always holds at least " <=> " here, so the
                                ' reference line is always appended.
                                If debutInteraction <> "" Then
                                    debutInteraction += "      Détails dans les Abstracts (" & OrdonnanceTraitement.Medicament(numMed).CodeSpecialiteGlobalPourAbstract & " - 0 - " & 11 & ")" & BasChaine.CrLf & BasChaine.CrLf
                                End If
                                OrdonnanceTraitement.Medicament(numMed).Interaction_Renamed(11) += 1
                                OrdonnanceTraitement.Medicament(numMed).LibelleInteraction(11) += debutInteraction
                            End If
                        Case "DRUG_INTERACTION", "SAME_DRUG"
                            If dictMed.ContainsKey(pla.Drug.Id) Then
                                Dim numMed As Short = dictMed(pla.Drug.Id)
                                Dim numMedOther = 0
                                For Each rel As DorroRo.Domain.RelatedElement In a.RelatedElementList
                                    ' The other drug is the last related element whose Id differs
                                    ' from this line's drug. It stays 0 when the list is empty or
                                    ' every related Id equals the drug's own.
                                    If rel.Id <> pla.Drug.Id Then
                                        numMedOther = rel.Id
                                    End If
                                Next
                                Dim firstCouple As KeyValuePair(Of Integer, Integer) = New KeyValuePair(Of Integer, Integer)(pla.Drug.Id, numMedOther)
                                Dim secondCouple As KeyValuePair(Of Integer, Integer) = New KeyValuePair(Of Integer, Integer)(numMedOther, pla.Drug.Id)

                                ' A pair seen from both sides is reported once. Drug 10's alert
                                ' with drug 20 stores (10, 20). When drug 20's line later reports
                                ' drug 10, its reverse pair (10, 20) is found and the alert is
                                ' skipped, so the interaction appears only under the line
                                ' processed first.
                                If Not listCode.Contains(secondCouple) Then
                                    listCode.Add(firstCouple)

                                    compteurInteractions += 1
                                    Dim mergedLibelle As String = ""
                                    mergedLibelle = (a.Title) & vbNewLine
                                    ' "<span>" tags become line breaks before the HTML conversion,
                                    ' splitting the comment into separate lines.
                                    mergedLibelle += BasSysteme.conv_html(a.Comment.Replace("<span>", vbNewLine)) & vbNewLine
                                    OrdonnanceTraitement.Medicament(numMed).Interaction_Renamed(0) += 1
                                    OrdonnanceTraitement.Medicament(numMed).LibelleInteraction(0) += mergedLibelle
                                    ' Unlike the other slots, this reference uses the two drug
                                    ' ids, not the medication's global code.
                                    OrdonnanceTraitement.Medicament(numMed).LibelleInteraction(0) += "      Détails dans les Abstracts (" & pla.Drug.Id & " - " & numMedOther & " - " & 0 & ")" & BasChaine.CrLf & BasChaine.CrLf

                                End If

                            End If
                        Case "ALLERGY"
                            If dictMed.ContainsKey(pla.Drug.Id) Then
                                Dim numMed As Short = dictMed(pla.Drug.Id)
                                compteurInteractions += 1
                                Dim libelleInteraction As String = ""
                                libelleInteraction += BasSysteme.conv_html(a.Detail) & vbNewLine
                                libelleInteraction += "Cette allergie contre indique la prescription de ce médicament" & BasChaine.CrLf
                                libelleInteraction += BasChaine.CrLf
                                libelleInteraction += "      Détails dans les Abstracts (" & OrdonnanceTraitement.Medicament(numMed).CodeSpecialiteGlobalPourAbstract & " - 0 - " & 9 & ")" & BasChaine.CrLf & BasChaine.CrLf
                                OrdonnanceTraitement.Medicament(numMed).Interaction_Renamed(9) += 1
                                ' The slot text is assigned, not appended, so several allergy
                                ' alerts on one medication leave only the last text while the
                                ' counter keeps adding.
                                OrdonnanceTraitement.Medicament(numMed).LibelleInteraction(9) = libelleInteraction
                            End If
                        Case "PHYSICO_CHEMICAL_INTERACTION"
                            If dictMed.ContainsKey(pla.Drug.Id) Then
                                Dim numMed As Short = dictMed(pla.Drug.Id)
                                compteurInteractions += 1
                                Dim libelleInfoInteraction As String = ""
                                ' Only the converted comment is stored, with no abstracts
                                ' reference line.
                                libelleInfoInteraction += BasSysteme.conv_html(a.Comment) & vbNewLine
                                OrdonnanceTraitement.Medicament(numMed).Interaction_Renamed(10) += 1
                                OrdonnanceTraitement.Medicament(numMed).LibelleInteraction(10) += libelleInfoInteraction
                            End If
                    End Select
                    listeInfo += "Type = " & BasSysteme.conv_html(a.Type) & vbTab & BasSysteme.conv_html(a.Comment) & vbNewLine
                Next
            Next

        End If
        ' Sum of the counted branches over all lines and alerts.
        Return compteurInteractions

    End Function

    ''' <summary>
    ''' calcule les interactions de l'ordonnance (Vidal)
    ''' </summary>
    Public Shadows Function CalculInteractionsComplet(ByRef OrdonnanceTraitement As BBasFrmOrdonnance.TypeOrdonnance, ByRef patient As BasCommun.TypePatient, Optional ByRef libelleParam As String = "") As Short Implements Vidal_interface.CalculInteractionsComplet

        ' Accumulates the counts returned by both gereAlerte calls.
        Dim retour As Short = 0
        ' The patient JSON is built once and reused by both service requests.
        Dim patientAsJson As String = getJSonPatient(patient)
        Dim prescriptions As New List(Of String)
        Dim dictPrescForMed As New Dictionary(Of Integer, Short)
        Dim alertType As List(Of DorroRo.Domain.AlertType)
        Dim pas As DorroRo.Domain.PrescriptionAnalysis

        ' The first pass sends a line only if today's date lies between its start and end dates,
        ' it is valid, it has the interaction flag, and either its own alert flag or the
        ' prescription-wide all-alerts flag is set. Nothing is sent while base_med_obselete is
        ' set.
        For i As Integer = 0 To OrdonnanceTraitement.NbMedicament - 1
            If Not BasCommun.base_med_obselete And
                OrdonnanceTraitement.Medicament(i).Posologie.DateDebut <= BasSysteme.sDateJour And
                OrdonnanceTraitement.Medicament(i).Posologie.DateFin >= BasSysteme.sDateJour And
                OrdonnanceTraitement.Medicament(i).FlgValide And
                (OrdonnanceTraitement.Medicament(i).FlgAlerte Or OrdonnanceTraitement.FlgToutesLesAlertes) And
                OrdonnanceTraitement.Medicament(i).FlgInteraction Then

                prescriptions.Add(getJSonLignePrescription(OrdonnanceTraitement.Medicament(i)))
                ' Maps NumUv to medication index, and gereAlerte matches each alert's drug Id
                ' against these keys. When two lines share a NumUv, the first index wins, so
                ' alerts for that drug reach that line only.
                If Not dictPrescForMed.ContainsKey(OrdonnanceTraitement.Medicament(i).NumUv) Then
                    dictPrescForMed.Add(OrdonnanceTraitement.Medicament(i).NumUv, i)
                End If
            End If

        Next


        ' Alert types are passed as raw numbers cast to the enumeration.
        alertType = New List(Of DorroRo.Domain.AlertType)
        alertType.Add(CType(3, DorroRo.Domain.AlertType))
        alertType.Add(CType(1, DorroRo.Domain.AlertType))
        alertType.Add(CType(15, DorroRo.Domain.AlertType))
        alertType.Add(CType(14, DorroRo.Domain.AlertType))
        alertType.Add(CType(18, DorroRo.Domain.AlertType))
        alertType.Add(CType(2, DorroRo.Domain.AlertType))
        alertType.Add(CType(13, DorroRo.Domain.AlertType))
        alertType.Add(CType(4, DorroRo.Domain.AlertType))
        alertType.Add(CType(16, DorroRo.Domain.AlertType))
        alertType.Add(CType(8, DorroRo.Domain.AlertType))
        alertType.Add(CType(17, DorroRo.Domain.AlertType))
        alertType.Add(CType(9, DorroRo.Domain.AlertType))

        ' One analysis covers all sent lines; gereAlerte resolves its alerts through the map built
        ' for this same line set.
        pas = vidal.vapi.GetService(Of DorroRo.Services.DrugPrescriptionAnalysisService).GetAlertsWithAlertTypes(patientAsJson, prescriptions, alertType)

        retour += gereAlerte(pas, dictPrescForMed)

        ' Both collections are emptied so the second pass holds only its own lines and keys.
        prescriptions.Clear()
        dictPrescForMed.Clear()


        ' The second pass sends every line without the date and flag filters and requests only the
        ' two types below. Value 9 is requested in both passes.
        For i As Integer = 0 To OrdonnanceTraitement.NbMedicament - 1
            prescriptions.Add(getJSonLignePrescription(OrdonnanceTraitement.Medicament(i)))
            If Not dictPrescForMed.ContainsKey(OrdonnanceTraitement.Medicament(i).NumUv) Then
                dictPrescForMed.Add(OrdonnanceTraitement.Medicament(i).NumUv, i)
            End If
        Next
        alertType.Clear()
        alertType.Add(CType(9, DorroRo.Domain.AlertType))
        alertType.Add(CType(12, DorroRo.Domain.AlertType))
        pas = vidal.vapi.GetService(Of DorroRo.Services.DrugPrescriptionAnalysisService).GetAlertsWithAlertTypes(patientAsJson, prescriptions, alertType)
        retour += gereAlerte(pas, dictPrescForMed)
        ' Combined count of both passes.
        Return retour

    End Function

    ''' <summary>
    ''' Searches entries by name and adds each match to the list control as "Name(Code)". Each
    ''' match's numeric Id is stored as item data at the returned index, so a selected row maps back
    ''' to its Id. A Nothing or empty result leaves the list untouched.
    ''' </summary>
    Public Shadows Function RechercheCISP2(ByVal sRecherche As String, ByRef liste As Object) As Integer Implements Vidal_interface.RechercheCISP2

        Dim cisp As DorroRo.Domain.CispList = vidal.vapi.GetService(Of DorroRo.Services.CispService).SearchByName(sRecherche)
        If cisp Is Nothing Then
            Exit Function
        End If

        If cisp.Count = 0 Then
            ' pas de données VIDAL
            Exit Function
        End If

        For Each c As DorroRo.Domain.Cisp In cisp

            Dim index As Integer = liste.Items.Add(c.Name & "(" & c.Code & ")")
            ' The Id goes through CStr and then CInt, so it must convert to an Integer.
            Compatibility.VB6.Support.SetItemData(liste, index, CInt(CStr(c.Id)))

        Next

    End Function

    '********************************************************************************************
    'Objet               : RemplirInfosMedDeNumMed(BBasFrmOrdonnance.TypeMedicament)
    'But                 : procédure inutile pour vidal car interaction sous dotnet<== donc ne sert à rien
    '********************************************************************************************
    Public Shadows Sub remplirInfosMedDeNumMed(ByRef medicament As BBasFrmOrdonnance.TypeMedicament, ByVal NumMed As Integer) Implements Vidal_interface.remplirInfosMedDeNumMed

        'Inutile sous dotnet<== donc ne sert à rien

    End Sub

#End Region

End Class
