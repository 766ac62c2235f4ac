' Computes the reimbursement base, compulsory-insurance rate and amounts for one billed NGAP
' prestation, then the complementary amount. The prestation is reached through
' facfse.wprest(indicework).wnoprestfac, and its entry in facfse.prest is updated in place. The
' base comes from one of two tariff routines: Rembkilo.rembkilom1 for the mileage and travel
' codes, and Mbaseremb.baseremb for every other code. The rate comes from one or more
' Tauremb.tauxremb calls, and the coverage codes actually used are recorded on the entry window
' line. Option Compare Text makes every string test below case-insensitive, so a code "ik" matches
' "IK" and qualifier "g" matches "G".
Option Compare Text

Imports Teleservices

Namespace ZenveLio
Partial Public Module ssvfse

    ''' <summary>
    ''' indicework selects the working prestation in facfse.wprest, and wwindfse1/wwindfse2 select
    ''' the entry window and its line in saisiefse. Processing only happens when both benec and
    ''' situec are positive; otherwise base and rate are zeroed. Results go into the shared facfse,
    ''' saisiefse and donfds structures rather than into a return value.
    ''' </summary>
    Public Sub CalculBaseTauxRembW_140_NGAP(ByRef indicework As Integer, ByRef wwindfse1 As Integer, ByRef wwindfse2 As Integer)
        Dim wmajornuitferie As Double
        Dim tauxmemo As Double
        Dim tauxmemo1 As Double
        Dim tauxmemo2 As Short
        Dim coderegl As String
        Dim coderegl2 As String
        Dim resultat As Integer
        Dim vtauxrembhorsassure As Short
        Dim wspeci As String = ""
        Dim wzonetarif As String = ""
        Dim BM As String = ""

        ' The prestation's current rembcomp is kept here before anything changes it and is passed
        ' as an argument to each Tauremb.tauxremb call below.
        tauxmemo = facfse.prest(facfse.wprest(indicework).wnoprestfac).rembcomp

        Dim acti_en_serie As String

        If benec > 0 And situec > 0 Then


            ' An index of 0 means the working line points to no billed prestation, so nothing is
            ' computed or zeroed.
            If facfse.wprest(indicework).wnoprestfac = 0 Then Exit Sub

            If saisiefse(wwindfse1).prestfac(wwindfse2) = 0 Then Exit Sub

            ' An empty act code skips all of the base, rate and complementary computation.
            If facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed <> "" Then
                ' An executant identifier that is blank after trimming means the line has no
                ' separate executant. Speciality and tariff zone then come from fields 13 and 14
                ' of the situcps record at situec. Otherwise they come from the executant carried
                ' on the window line.
                If Trim(saisiefse(wwindfse1).executantligne.numident) = "" Then
                    wspeci = situcps(situec).Fields(13)
                    wzonetarif = situcps(situec).Fields(14)
                Else
                    wspeci = saisiefse(wwindfse1).executantligne.specia
                    wzonetarif = saisiefse(wwindfse1).executantligne.zonetarif
                End If

                ' The base is cleared before the tariff routines below are given it to fill. A
                ' code that reaches none of them, or a routine that does not set it, leaves 0.
                facfse.prest(facfse.wprest(indicework).wnoprestfac).baseremb = 0.0#
                Select Case facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed
                    ' Mileage codes take their base from rembkilom1 using the invoice date,
                    ' practitioner type, speciality, zone, quantity and paid amount. The rate is
                    ' then forced to 100, so the AMO amount equals the rounded base. BM is not set
                    ' in this branch and stays empty for the later rate call.
                    Case "IK", "IKM", "IKS"
                        resultat = Rembkilo.rembkilom1(facfse.ident.datfse, typps, situcps(situec).Fields(12), wspeci, facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed, wzonetarif, facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed, facfse.prest(facfse.wprest(indicework).wnoprestfac).quantite, facfse.wprest(indicework).wmontantpaye, facfse.prest(facfse.wprest(indicework).wnoprestfac).baseremb, facfse.wprest(indicework).wdenombrement)
                        If resultat >= 0 Then
                        Else
                        End If
                        facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb = 100
                        ' When the AMO amount is flagged as forced for this prestation, the value
                        ' already in rembamo is kept here and again at the later recomputations.
                        If Not donfds.forcagerembamoacteNGAP(facfse.wprest(indicework).wnoprestfac) Then
                            facfse.prest(facfse.wprest(indicework).wnoprestfac).rembamo = donfds.arrondi1(donfds.arrondi1(facfse.prest(facfse.wprest(indicework).wnoprestfac).baseremb) * facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb / 100)
                        End If

                    ' These travel codes use the same routine as the mileage codes but keep the
                    ' existing tauxremb. For example, a base of 10 and a rate of 70 give an AMO
                    ' amount of about 7.
                    Case "ID", "IF", "IFA", "IFN", "IFO", "IFP", "IFR", "IFS"
                        resultat = Rembkilo.rembkilom1(facfse.ident.datfse, typps, situcps(situec).Fields(12), wspeci, facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed, wzonetarif, facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed, facfse.prest(facfse.wprest(indicework).wnoprestfac).quantite, facfse.wprest(indicework).wmontantpaye, facfse.prest(facfse.wprest(indicework).wnoprestfac).baseremb, facfse.wprest(indicework).wdenombrement)
                        If resultat >= 0 Then
                        Else

                        End If
                        If Not donfds.forcagerembamoacteNGAP(facfse.wprest(indicework).wnoprestfac) Then
                            facfse.prest(facfse.wprest(indicework).wnoprestfac).rembamo = donfds.arrondi1(donfds.arrondi1(facfse.prest(facfse.wprest(indicework).wnoprestfac).baseremb) * facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb / 100)
                        End If
                        ' BM is "O" only when the justification code is 3 and the act is not for a
                        ' newborn. It is forwarded to Tauremb.tauxremb.
                        If facfse.wprest(indicework).wcodjustif = 3 And Not facfse.ident.actenouveaune Then
                            BM = "O"
                        Else
                            BM = "N"
                        End If

                    Case Else
                        If facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed <> "" Then
                            ' An "HN" act is marked qualifier "N". The qualifier check after the
                            ' rate computation then zeroes its base and rate.
                            If facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed = "HN" Then
                                facfse.wprest(indicework).wqualifdep = "N"
                            End If

                            If facfse.wprest(indicework).wcodjustif = 3 And Not facfse.ident.actenouveaune Then
                                BM = "O"
                            Else
                                BM = "N"
                            End If

                            ' Both dates are the line's entry date, and "01/01/1997" is passed as
                            ' a fixed reference date. The rounded coefficient/diviseur ratio,
                            ' complement code, unit price, quantity, paid amount and increase
                            ' nature are also passed. The routine also fills wmajornuitferie,
                            ' which is published to donfds just after the Select.
                            resultat = Mbaseremb.baseremb(CDate(saisiefse(wwindfse1).datesaisie), CDate(saisiefse(wwindfse1).datesaisie), Now, "01/01/1997", typps, wspeci, situcps(situec).Fields(12), _
                              facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed, donfds.arrondi1(facfse.prest(facfse.wprest(indicework).wnoprestfac).coefficient / facfse.prest(facfse.wprest(indicework).wnoprestfac).diviseur), Trim(facfse.wprest(indicework).wcomplementp), "", wzonetarif, _
                              "", "", facfse.prest(facfse.wprest(indicework).wnoprestfac).prixunitaire, facfse.prest(facfse.wprest(indicework).wnoprestfac).quantite, facfse.wprest(indicework).wmontantpaye, facfse.prest(facfse.wprest(indicework).wnoprestfac).naturemajo, wmajornuitferie, facfse.prest(facfse.wprest(indicework).wnoprestfac).baseremb, facfse.wprest(indicework).wdenombrement)
                            facfse.prest(facfse.wprest(indicework).wnoprestfac).baseremb = donfds.arrondi1(facfse.prest(facfse.wprest(indicework).wnoprestfac).baseremb)

                            If resultat >= 0 Then
                            Else

                            End If
                        End If
                End Select

                ' Only the generic-code branch sets wmajornuitferie, so after the mileage and
                ' travel branches it is still 0 here.
                donfds.wmajornuitferie = wmajornuitferie
                ' Two flags are passed to the rate routine. coderegl is "O" only for justification
                ' code 1, and coderegl2 is "O" only for a newborn act.
                If facfse.wprest(indicework).wcodjustif = 1 Then
                    coderegl = "O"
                Else
                    coderegl = "N"
                End If
                If facfse.ident.actenouveaune Then
                    coderegl2 = "O"
                Else
                    coderegl2 = "N"
                End If

                If facfse.ident.actes_en_serie = False Then
                    acti_en_serie = True
                Else
                    acti_en_serie = False
                End If

                ' When the integer key testsituationjc in section general of the tcecini profile
                ' file equals 1 and the card read type is 0, the user can overwrite the card's
                ' regime, ALD and situation fields. Each prompt starts from the current value
                ' before the rates are computed.
                If declare32.GetPrivateProfileint("general", "testsituationjc", 0, tcecini) = 1 Then
                    If VITALE_TYPE_LECTURE = 0 Then
                        VITALE.assure.Fields(VITALE_CODE_REGIME) = InputBox("Test code Régime", "Tests JC", VITALE.assure.Fields(VITALE_CODE_REGIME))
                        VITALE.benef(benec).Fields(VITALE_ALD) = InputBox("Test code ALD", "Tests JC", VITALE.benef(benec).Fields(VITALE_ALD))
                        VITALE.benef(benec).Fields(VITALE_SITUATION) = InputBox("Test situation", "Tests JC", VITALE.benef(benec).Fields(VITALE_SITUATION))
                    End If
                End If

                ' Without a card, either by design or in degraded mode with no card present, the
                ' rate uses the situation entered by hand. The card's regime and the beneficiary's
                ' birth date are still passed.
                If facfse.ident.fsesansvitale Or (facfse.ident.mode_degrade And Not vitale_presente) Then

                    ' The birth date, stored as YYYYMMDD, is rearranged into DD/MM/YYYY; for
                    ' example "20010315" becomes "15/03/2001". The same conversion is repeated in
                    ' every call below.
                    resultat = Tauremb.tauxremb(Val(VITALE.assure.Fields(VITALE_CODE_REGIME)), typps, Val(wspeci), facfse.ident.situationsansvitale, saisiefse(wwindfse1).wald, facfse.ident.accfse, CDate(saisiefse(wwindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & _
                    Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, acti_en_serie, facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed, donfds.arrondi1(facfse.prest(facfse.wprest(indicework).wnoprestfac).coefficient / facfse.prest(facfse.wprest(indicework).wnoprestfac).diviseur), _
                    VITALE.assure.Fields(VITALE_CODE_GESTION), coderegl, BM, coderegl2, facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb, tauxmemo, facfse.prest(facfse.wprest(indicework).wnoprestfac).codjustif)

                    ' The manual situation string is split: its first character becomes the ALD
                    ' code and its last four characters the situation code on the line's coverage.
                    saisiefse(wwindfse1).couvertureligne.ald = Left(facfse.ident.situationsansvitale, 1)
                    saisiefse(wwindfse1).couvertureligne.situation = Right(facfse.ident.situationsansvitale, 4)

                Else

                    ' Outside dental care and regime codes 3 and 4, two sources of ALD and
                    ' situation are compared: voirald with getCodeSituationADate, and voiraldbis
                    ' with getCodeSituationBisADate. When their concatenations differ, the rate is
                    ' computed with both and the higher one is kept. In the remaining cases only
                    ' the first source is used.
                    If Not soinsdentaires And Not Val(VITALE.assure.Fields(VITALE_CODE_REGIME)) = 4 And Not Val(VITALE.assure.Fields(VITALE_CODE_REGIME)) = 3 Then

                        If interface_entree_vitale.voirald(benec, date_de_reference_AMO, saisiefse(wwindfse1).datesaisie) & getCodeSituationADate(CDate(saisiefse(wwindfse1).datesaisie)) <> _
                            voiraldbis(benec, VITALE.benef(benec).Fields(VITALE_ALD), CDate(saisiefse(wwindfse1).datesaisie), CDate(saisiefse(wwindfse1).datesaisie)) & getCodeSituationBisADate(CDate(saisiefse(wwindfse1).datesaisie), CDate(saisiefse(wwindfse1).datesaisie)) Then

                            ' This first call writes into the temporary rate, complement and
                            ' justification variables rather than into the prestation, so the
                            ' second call can be compared against it. If it fails, neither the
                            ' prestation's rate nor the line's coverage is updated by this branch.
                            resultat = Tauremb.tauxremb(Val(VITALE.assure.Fields(VITALE_CODE_REGIME)), typps, Val(wspeci), interface_entree_vitale.voirald(benec, date_de_reference_AMO, saisiefse(wwindfse1).datesaisie) & getCodeSituationADate(CDate(saisiefse(wwindfse1).datesaisie)), saisiefse(wwindfse1).wald, facfse.ident.accfse, CDate(saisiefse(wwindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & _
                                Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, acti_en_serie, facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed, donfds.arrondi1(facfse.prest(facfse.wprest(indicework).wnoprestfac).coefficient / _
                                       facfse.prest(facfse.wprest(indicework).wnoprestfac).diviseur), VITALE.assure.Fields(VITALE_CODE_GESTION), coderegl, BM, coderegl2, vtauxrembhorsassure, tauxmemo1, tauxmemo2)

                            If resultat >= 0 Then
                                ' The first source is recorded as the coverage in use. It is
                                ' replaced only if the second source gives an equal or higher
                                ' rate.
                                saisiefse(wwindfse1).couvertureligne.ald = interface_entree_vitale.voirald(benec, date_de_reference_AMO, saisiefse(wwindfse1).datesaisie)
                                saisiefse(wwindfse1).couvertureligne.situation = getCodeSituationADate(CDate(saisiefse(wwindfse1).datesaisie))

                                ' This second call uses the second source and writes directly into
                                ' the prestation's tauxremb and codjustif.
                                resultat = Tauremb.tauxremb(Val(VITALE.assure.Fields(VITALE_CODE_REGIME)), typps, Val(wspeci), voiraldbis(benec, VITALE.benef(benec).Fields(VITALE_ALD), CDate(saisiefse(wwindfse1).datesaisie), CDate(saisiefse(wwindfse1).datesaisie)) & getCodeSituationBisADate(CDate(saisiefse(wwindfse1).datesaisie), CDate(saisiefse(wwindfse1).datesaisie)), saisiefse(wwindfse1).wald, facfse.ident.accfse, CDate(saisiefse(wwindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & _
                                    Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, acti_en_serie, facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed, donfds.arrondi1(facfse.prest(facfse.wprest(indicework).wnoprestfac).coefficient / _
                                         facfse.prest(facfse.wprest(indicework).wnoprestfac).diviseur), VITALE.assure.Fields(VITALE_CODE_GESTION), coderegl, BM, coderegl2, facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb, tauxmemo, facfse.prest(facfse.wprest(indicework).wnoprestfac).codjustif)


                                ' If the second call fails, the first call's results are restored
                                ' into the prestation. For example, with 70 from the first source
                                ' and 100 from the second, 100 is kept along with the second
                                ' source's coverage. With 100 then 70, the first source's 100 and
                                ' its complement and justification are put back.
                                If resultat < 0 Then
                                    facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb = vtauxrembhorsassure

                                    facfse.prest(facfse.wprest(indicework).wnoprestfac).rembcomp = tauxmemo1

                                    facfse.prest(facfse.wprest(indicework).wnoprestfac).codjustif = tauxmemo2
                                Else
                                    If facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb < vtauxrembhorsassure Then
                                        facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb = vtauxrembhorsassure
                                        facfse.prest(facfse.wprest(indicework).wnoprestfac).rembcomp = tauxmemo1

                                        facfse.prest(facfse.wprest(indicework).wnoprestfac).codjustif = tauxmemo2
                                    Else

                                        saisiefse(wwindfse1).couvertureligne.ald = voiraldbis(benec, VITALE.benef(benec).Fields(VITALE_ALD), CDate(saisiefse(wwindfse1).datesaisie), CDate(saisiefse(wwindfse1).datesaisie))
                                        saisiefse(wwindfse1).couvertureligne.situation = getCodeSituationBisADate(CDate(saisiefse(wwindfse1).datesaisie), CDate(saisiefse(wwindfse1).datesaisie))

                                    End If
                                End If

                            End If
                        Else
                            resultat = Tauremb.tauxremb(Val(VITALE.assure.Fields(VITALE_CODE_REGIME)), typps, Val(wspeci), interface_entree_vitale.voirald(benec, date_de_reference_AMO, saisiefse(wwindfse1).datesaisie) & getCodeSituationADate(CDate(saisiefse(wwindfse1).datesaisie)), saisiefse(wwindfse1).wald, facfse.ident.accfse, CDate(saisiefse(wwindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & _
                            Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, acti_en_serie, facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed, donfds.arrondi1(facfse.prest(facfse.wprest(indicework).wnoprestfac).coefficient / _
                            facfse.prest(facfse.wprest(indicework).wnoprestfac).diviseur), VITALE.assure.Fields(VITALE_CODE_GESTION), coderegl, BM, coderegl2, facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb, tauxmemo, facfse.prest(facfse.wprest(indicework).wnoprestfac).codjustif)
                            saisiefse(wwindfse1).couvertureligne.ald = interface_entree_vitale.voirald(benec, date_de_reference_AMO, saisiefse(wwindfse1).datesaisie)
                            saisiefse(wwindfse1).couvertureligne.situation = getCodeSituationADate(CDate(saisiefse(wwindfse1).datesaisie))

                        End If
                    Else
                        resultat = Tauremb.tauxremb(Val(VITALE.assure.Fields(VITALE_CODE_REGIME)), typps, Val(wspeci), interface_entree_vitale.voirald(benec, date_de_reference_AMO, saisiefse(wwindfse1).datesaisie) & getCodeSituationADate(CDate(saisiefse(wwindfse1).datesaisie)), saisiefse(wwindfse1).wald, facfse.ident.accfse, CDate(saisiefse(wwindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & _
                        Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, acti_en_serie, facfse.prest(facfse.wprest(indicework).wnoprestfac).presta_Renamed, donfds.arrondi1(facfse.prest(facfse.wprest(indicework).wnoprestfac).coefficient / _
                        facfse.prest(facfse.wprest(indicework).wnoprestfac).diviseur), VITALE.assure.Fields(VITALE_CODE_GESTION), coderegl, BM, coderegl2, facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb, tauxmemo, facfse.prest(facfse.wprest(indicework).wnoprestfac).codjustif)
                        saisiefse(wwindfse1).couvertureligne.ald = interface_entree_vitale.voirald(benec, date_de_reference_AMO, saisiefse(wwindfse1).datesaisie)
                        saisiefse(wwindfse1).couvertureligne.situation = getCodeSituationADate(CDate(saisiefse(wwindfse1).datesaisie))


                    End If
                End If

                If resultat >= 0 Then
                Else

                End If

                ' These qualifier rules apply after the rate has been computed and override it.
                ' "G" clears the rate and the complementary value. "N" clears the base and the
                ' rate, so the AMO amount below comes to 0 minus the rounded mtm.
                If facfse.wprest(indicework).wqualifdep = "G" Then
                    facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb = 0
                    facfse.prest(facfse.wprest(indicework).wnoprestfac).rembcomp = 0
                End If

                If facfse.wprest(indicework).wqualifdep = "N" Then
                    facfse.prest(facfse.wprest(indicework).wnoprestfac).baseremb = 0
                    facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb = 0
                End If

                ' Runs before the AMO amount below, which subtracts the prestation's rounded mtm.
                resultat = calculmtmhorsparcours(wwindfse1, wwindfse2)

                ' The AMO amount is the rounded base times the rate, less the rounded mtm, all
                ' rounded again. For example, base 25, rate 70 and mtm 1 give 17.5 − 1 = 16.5
                ' before the final rounding.
                If Not donfds.forcagerembamoacteNGAP(facfse.wprest(indicework).wnoprestfac) Then
                    facfse.prest(facfse.wprest(indicework).wnoprestfac).rembamo = _
                    donfds.arrondi1(donfds.arrondi1(facfse.prest(facfse.wprest(indicework).wnoprestfac).baseremb) * facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb / 100 - donfds.arrondi1(facfse.prest(facfse.wprest(indicework).wnoprestfac).mtm))
                End If

                ' Only a rate above 100 can push the AMO amount past what was paid; in that case
                ' it is capped at the paid amount. For example, base 30 at rate 120 gives 36,
                ' which is cut to a paid amount of 30.
                If facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb > 100 And facfse.prest(facfse.wprest(indicework).wnoprestfac).rembamo > facfse.prest(facfse.wprest(indicework).wnoprestfac).montantpaye Then
                    facfse.prest(facfse.wprest(indicework).wnoprestfac).rembamo = facfse.prest(facfse.wprest(indicework).wnoprestfac).montantpaye
                End If

                ' When STS is in use, the complementary amount is neither computed nor cleared
                ' here.
                If structures_publiques_sts.utilisationSTS Then

                Else
                    ' With third-party complementary payment ("O") and no forced complementary
                    ' value, rembcomp computes it from the mutual record, paid amount, base, rate,
                    ' code, rounded coefficient ratio and quantity. This call reaches the
                    ' prestation through the window line's prestfac index, and its result goes to
                    ' res. Without third-party payment, the complementary value is cleared.
                    If facfse.ident.tpcomp = "O" Then
                        If Not facfse.prest(facfse.wprest(indicework).wnoprestfac).rembcompforce Then

                            res = rembcomp(enrmut, facfse.wprest(indicework).wmontantpaye, facfse.prest(saisiefse(wwindfse1).prestfac(wwindfse2)).baseremb, facfse.prest(saisiefse(wwindfse1).prestfac(wwindfse2)).tauxremb, facfse.prest(saisiefse(wwindfse1).prestfac(wwindfse2)).presta_Renamed, donfds.arrondi1(facfse.prest(saisiefse(wwindfse1).prestfac(wwindfse2)).coefficient / facfse.prest(saisiefse(wwindfse1).prestfac(wwindfse2)).diviseur), facfse.prest(saisiefse(wwindfse1).prestfac(wwindfse2)).quantite, facfse.prest(saisiefse(wwindfse1).prestfac(wwindfse2)).rembcomp)

                        End If
                    Else
                        facfse.prest(facfse.wprest(indicework).wnoprestfac).rembcomp = 0
                    End If

                End If
            End If
        Else
            ' With no selected beneficiary or situation, base and rate are zeroed. The AMO and
            ' complementary amounts are left unchanged.
            facfse.prest(facfse.wprest(indicework).wnoprestfac).baseremb = 0
            facfse.prest(facfse.wprest(indicework).wnoprestfac).tauxremb = 0
        End If

    End Sub


End Module
End Namespace
