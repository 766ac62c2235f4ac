' Applies billing rules to the acts on an electronic care sheet: it classifies act codes, checks a
' line's acts against the prestations table, derives a reimbursement base, forces the
' mandatory-insurance amount after deducting montantPAV, resets complementary amounts and picks a
' T2Bis rule value. The routines share module state: each entry in saisiefse has a prestfac list
' of indices into facfse.prest, and a zero index ends that list. Option Compare Text makes every
' string comparison here case-insensitive, so "crd" matches "CRD" and "id" matches "ID".
Option Compare Text

#Region "Imports"

Imports Teleservices.facture_dll
Imports Teleservices.fonctionsCommunes
Imports Teleservices.structures_publiques_cps
Imports TLSi_AssertionLibrary2.Action
Imports System.Math

#End Region

Namespace ZenveLio
Partial Public Module ssvfse


#Region "            majorationpermanence"
    '========================        majorationpermanence       ==============================
    Public Function majorationpermanence(ByRef acte As Object) As Boolean
        ' acte is compared as text, so only these six codes in any letter case give True, and
        ' anything else gives False.
        Select Case acte
            Case "CRD", "CRM", "CRN", "VRD", "VRM", "VRN"
                Return True
            Case Else
                Return False
        End Select
    End Function

#End Region

#Region "      controle_actes_secondaires"
    '===================   controle_actes_secondaires     ===============================
    Public Function controle_actes_secondaires(ByRef noligne As Short) As Boolean
        ' Returns True when an act on the line has no matching prestations row, or when its Type
        ' is "A" or blank. A line whose first act has Type "S" passes without the later acts being
        ' checked.
        Dim rsx As DAO.Recordset
        Dim requete As String
        Dim erreur As Boolean
        Dim chaine_cot1, chaine_cot2 As String
        Dim ind As Integer
        erreur = False
        ind = 0
          Do While (True)
            ' The walk stops at the first zero index in prestfac or the first prestation with an
            ' empty code. ind has no upper bound of its own.
            If saisiefse(noligne).prestfac(ind) = 0 Then Exit Do
            If facfse.prest(saisiefse(noligne).prestfac(ind)).presta = "" Then Exit Do
            ' Single quotes in the code are doubled so they stay inside the SQL string literal.
            requete = "select * from prestations where code='" & Replace(Trim(facfse.prest(saisiefse(noligne).prestfac(ind)).presta), "'", "''") & "'"
            rsx = bdd.OpenRecordset(requete, DAO.RecordsetTypeEnum.dbOpenSnapshot)
            ' A missing row sets erreur but does not leave the loop. erreur is never set back to
            ' False, so one unknown code makes the whole line fail.
            If rsx.EOF And rsx.BOF Then
                erreur = True
            Else
                If videsinull(rsx.Fields("Type")) = "A" Or Trim(videsinull(rsx.Fields("Type"))) = "" Then
                    erreur = True
                    rsx.Close()
                    rsx = Nothing
                    Exit Do
                End If
                ' Only the first act is tested for "S". An "S" act in a later position is simply
                ' skipped over.
                If ind = 0 And (videsinull(rsx.Fields("Type")) = "S" Or videsinull(rsx.Fields("Type")) = "S") Then
                    rsx.Close()
                    rsx = Nothing
                    Exit Do
                End If
            End If
            rsx.Close()
            rsx = Nothing
            ind = ind + 1
          Loop
        Return erreur
    End Function

#End Region

#Region "       calculbaserembthAMO_NGAP"
    '============================== calculbaserembthAMO_NGAP ==============================

    Function calculbaserembthAMO_NGAP(ByVal convention As Object, ByVal baseremb As Double,
                                           ByVal acte As String, ByVal datact As Object) As Double
        Dim temp As String
        Dim nbu As Short
        Dim mb As Double
        ' The function value starts as baseremb, so an early Exit Function returns the base
        ' unchanged. This covers every convention other than "0" and also "IF" acts.
        calculbaserembthAMO_NGAP = baseremb
        If convention = "0" Then
            temp = Left(acte, 2)
            ' Under convention "0", acts starting with ID or IK get a base of 0. For any other
            ' act, the base is whatever traitB2 leaves in mb, using fields 13 and 14 of the
            ' current situcps entry.
            If temp <> "ID" And temp <> "IK" Then
                If temp = "IF" Then Exit Function
                nbu = traitB2(datact, situcps(situec).Fields(13), "1", acte, situcps(situec).Fields(14), mb)
                Return mb
            Else : Return 0
            End If
        End If

    End Function

#End Region

#Region "       forcageMtPAV"
    '============================== forcageMtPAV ==============================


    Public Sub genereforcagePAV(ByVal ind1 As Integer, ByVal ind2 As Integer, ByVal acteCCAM As Boolean)
        Dim codesituationasur As String
        Dim ind3 As Integer
        codesituationasur = Space(1)

        ' The amount to force is arrondi1(arrondi1(baseremb) × tauxremb / 100) − arrondi1(MTM) −
        ' montantPAV. For example, if arrondi1 leaves the values unchanged, a base of 25 at 70 %
        ' with MTM 0 and montantPAV 2 gives 17.5 − 0 − 2 = 15.5. Nothing happens when the result
        ' is negative.
        If arrondi1(arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb) * facfse.prest(saisiefse(ind1).prestfac(ind2)).tauxremb / 100) - arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).MTM) - montantPAV >= 0 Then
            ' NGAP acts are forced only when codjustif is 0, 1 or 3. CCAM acts are forced whatever
            ' their codjustif.
            If acteCCAM Or (Not acteCCAM And (facfse.prest(saisiefse(ind1).prestfac(ind2)).codjustif = 1 _
           Or facfse.prest(saisiefse(ind1).prestfac(ind2)).codjustif = 0 _
               Or facfse.prest(saisiefse(ind1).prestfac(ind2)).codjustif = 3)) Then
                codesituationasur = Right(getCodeSituationADate(saisiefse(ind1).datesaisie), 1)
                ' The last character of the situation code at the entry date must not be 5, 6 or
                ' 8, or nothing is forced.
                If Not (codesituationasur = "5" Or codesituationasur = "6" Or codesituationasur = "8") Then
                    If acteCCAM Then
                        ' For CCAM, the forced-data flag at slot 4 is set only once, so the
                        ' message appears only the first time. The amount update below still runs
                        ' every time.
                        If Not facfse.prest(saisiefse(ind1).prestfac(ind2)).donneeforcee(4) Then
                            facfse.prest(saisiefse(ind1).prestfac(ind2)).donneeforcee(4) = True
                            If niveaupav < 4 Then
                                MsgBox("PAV : Acte " & facfse.prest(saisiefse(ind1).prestfac(ind2)).presta & " forcage du montant remboursable par l'assurance maladie obligatoire à : " + vbCrLf & (arrondi1(arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb) * facfse.prest(saisiefse(ind1).prestfac(ind2)).tauxremb / 100) - arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).MTM)).ToString("0.00") & " moins " & montantPAV.ToString("0.00") & " égale " & (arrondi1(arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb) * facfse.prest(saisiefse(ind1).prestfac(ind2)).tauxremb / 100) - arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).MTM) - montantPAV).ToString("0.00"))
                            End If
                        End If
                    Else
                        ' This looks for an existing "5" forcing code. If the loop runs to the end
                        ' without finding one, ind3 ends at nbforcageacteNGAP + 1. With zero
                        ' forcings that is 1 > 0, so rmp5forcageacteNGAP is called.
                        For ind3 = 1 To facfse.prest(saisiefse(ind1).prestfac(ind2)).nbforcageacteNGAP
                            If facfse.prest(saisiefse(ind1).prestfac(ind2)).forcageacteNGAP(ind3) = "5" Then Exit For
                        Next
                        If ind3 > facfse.prest(saisiefse(ind1).prestfac(ind2)).nbforcageacteNGAP Then
                            rmp5forcageacteNGAP(saisiefse(ind1).prestfac(ind2))
                            If niveaupav < 4 Then
                                MsgBox("PAV : Acte " & facfse.prest(saisiefse(ind1).prestfac(ind2)).presta & " forcage du montant remboursable par l'assurance maladie obligatoire à : " + vbCrLf & (arrondi1(arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb) * facfse.prest(saisiefse(ind1).prestfac(ind2)).tauxremb / 100) - arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).MTM)).ToString("0.00") & " moins " & montantPAV.ToString("0.00") & " égale " & (arrondi1(arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb) * facfse.prest(saisiefse(ind1).prestfac(ind2)).tauxremb / 100) - arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).MTM) - montantPAV).ToString("0.00"))
                            End If
                        Else
                        End If
                    End If
                    ' rembamo is written only when it differs from the computed amount. This means
                    ' the montantpaye cap below is applied only on that write.
                    If facfse.prest(saisiefse(ind1).prestfac(ind2)).rembamo = arrondi1(arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb) * facfse.prest(saisiefse(ind1).prestfac(ind2)).tauxremb / 100) - arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).MTM) - montantPAV Then
                    Else
                        facfse.prest(saisiefse(ind1).prestfac(ind2)).rembamo = arrondi1(arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).baseremb) * facfse.prest(saisiefse(ind1).prestfac(ind2)).tauxremb / 100) - arrondi1(facfse.prest(saisiefse(ind1).prestfac(ind2)).MTM) - montantPAV
                        ' When tauxremb is above 100, the forced amount is capped at montantpaye.
                        ' For example, a computed 40 with montantpaye 30 stores 30.
                        If facfse.prest(saisiefse(ind1).prestfac(ind2)).tauxremb > 100 And
                               facfse.prest(saisiefse(ind1).prestfac(ind2)).rembamo > facfse.prest(saisiefse(ind1).prestfac(ind2)).montantpaye Then facfse.prest(saisiefse(ind1).prestfac(ind2)).rembamo = facfse.prest(saisiefse(ind1).prestfac(ind2)).montantpaye
                    End If
                End If
            End If
        End If
    End Sub
#End Region

#Region "       reinitmontantscomp"
    '============================== reinitmontantscomp ==============================
    Public Sub reinitmontantscomp(ByVal complementaireChoisie As Boolean)
        Dim intrep As Integer
        ' Nothing is reset unless STS is in use and a complementary has been chosen.
        If utilisationSTS And complementaireChoisie Then
            For indfse1 = 0 To MAX_LIGNES
                ' Only lines with both an act code and a date are visited. Rows are scanned from 0
                ' through MAX_LIGNES inclusive.
                If saisiefse(indfse1).prestasaisie <> "" And saisiefse(indfse1).datesaisie <> "" Then
                    For indfse2 = 0 To MAX_LIGNES
                        If saisiefse(indfse1).prestfac(indfse2) = 0 Then Exit For
                        ' Amounts that were forced by hand are cleared only if the user answers
                        ' Yes, and the rembcompforce flag is left as it is. Unforced amounts are
                        ' cleared without asking.
                        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembcompforce Then
                            intrep = MsgBox("Réinitialisation montant complémentaire forcé ? " + facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembcomp.ToString("0.00"), MsgBoxStyle.YesNo)
                            If intrep = MsgBoxResult.Yes Then
                                facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembcomp = 0.0#
                            End If
                        Else
                            facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembcomp = 0.0#
                        End If
                    Next
                End If
            Next
        End If
        Exit Sub
    End Sub
#End Region

#Region "        VerifierRegleT2Bis"
    '============================== Verifier règle T2Bis ==============================

    ' Codes des erreurs 10
    ' 1Ssp/NC non valide : code (0=N 1=C)
    ' 2Sans PEC/1Ssp. non valide
    ' 3 Sans PEC/CMU non valide

    Public Function VerifierRegleT2Bis(ByVal codeConvention As Integer, _
                                       ByVal contratTarifaire As Integer, _
                                       ByVal typeBeneficiaireDeSoins As Integer) As Integer

        ' Convention 0 splits only on beneficiary type, where 0 and any other value give different
        ' results. The tariff contract is ignored.
        If codeConvention = 0 Then
            If typeBeneficiaireDeSoins = 0 Then
                Return prescont.T2Bis_NC_BS_CMU_ACS
            Else
                Return prescont.T2Bis_NC_BS_Autres
            End If

        ElseIf codeConvention = 1 Then
            ' Under convention 1, any contract value other than 0 is treated as Optam.
            If contratTarifaire = 0 Then
                Return prescont.T2Bis_S1_Contrat_Aucun
            Else
                Return prescont.T2Bis_S1_Contrat_Optam
            End If

        Else
            ' Every other convention value lands here, and only contract 1 counts as Optam. For
            ' example, convention 2, contract 2 and beneficiary type 0 return
            ' T2Bis_S2_Contrat_Aucun_BS_CMU_ACS.
            If contratTarifaire = 1 Then
                Return prescont.T2Bis_S2_Contrat_Optam
            Else
                If typeBeneficiaireDeSoins = 0 Then
                    Return prescont.T2Bis_S2_Contrat_Aucun_BS_CMU_ACS
                Else
                    Return prescont.T2Bis_S2_Contrat_Aucun_BS_Autres
                End If
            End If
        End If

    End Function

#End Region


End Module
End Namespace
