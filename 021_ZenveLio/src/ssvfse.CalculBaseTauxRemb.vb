' Works out, for every entered care line and each billed service attached to it, the reimbursement
' base, the compulsory-insurance rate and amount, and the complementary share, storing them in the
' shared facfse.prest entries and in the line's coverage fields. Control runs through guard checks
' on the practitioner situation and beneficiary, then a first pass that treats NGAP services
' (kilometre codes, other tariff codes) and CCAM acts separately, then TC4TC5, then a second pass
' that re-derives CCAM amounts, and lastly an optional STS pricing call. All state is shared
' through module-level globals (situec, benec, saisiefse, facfse, VITALE, and the
' trindfse1/trindfse2 indexes that called helpers also receive). Option Compare Text makes every
' string comparison in this file, Select Case included, ignore case, so "pav" matches "PAV" and
' "o" matches "O".
Option Compare Text

Imports Teleservices

Namespace ZenveLio
Partial Public Module ssvfse
    ''' <summary>
    ''' Takes no arguments and returns nothing: results land in facfse.prest,
    ''' saisiefse(...).couvertureligne, res and forcagemontantaindiquer. Each early exit jumps to
    ''' l1, so the wait cursor set below is restored on every normal path out.
    ''' </summary>
    Public Sub calculbasetauxremb()  ' Calcul des bases de remboursement et des taux de remb
        ' i receives the service's rembcomp before any rate is computed and is handed to every
        ' tauxremb and tauxrembCCAM call in the rembcomp position.
        Dim i As Double, topdentaire As Boolean
        ' idem4 holds the calculmtmhorsparcours result and is later reused as a scan index. idem5
        ' is the PAV scan index. rembc is passed to Mbaseremb.baseremb and read nowhere else here.
        Dim idem4%, idem5%, rembc#
        Dim idem3 As Short
        ' code keeps the status of the last pricing call. A negative value counts as failure,
        ' which is how the dual-situation branch decides whether to roll back.
        Dim code As Integer
        ' These three receive the result of the first of two tauxremb calls when the two
        ' ALD/situation sources disagree. They let the routine restore, or prefer, that first
        ' result after the second call.
        Dim tauxSave As Short, rembcSave As Short, codjustifSave As Short    ' Copie du remboursement à 100 %
        Dim c As String = ""
        Dim b As Boolean

        ' situationbis is the ALD/situation entered on the line, or on the service when
        ' aldParPrestation is set. lap is True when the invoice is not a series of acts.
        Dim situationbis As String, lap As Boolean
        ' o ("O" when codjustif is 1) and t ("O" for a newborn act) are set only in the NGAP
        ' branch. A CCAM service therefore receives whatever the last NGAP service left, or "" if
        ' none came before it.
        Dim o As String, t As String
        ' CODESPE and CODEZONE are chosen again for each line, from the line's executant when one
        ' is given, otherwise from fields 13 and 14 of the practitioner situation.
        Dim CODESPE As String = ""
        Dim CODEZONE As String = ""
        ' Cleared at the start of each run. Any service with NGAP forcing code "5", or any CCAM
        ' service with donneeforcee(4), sets it back to True.
        forcagemontantaindiquer = False
        ' A zero situec means no practitioner situation is selected, so nothing is priced. Jumping
        ' to l1 only resets the cursor, which was never changed on this path.
        If situec = 0 Then
            GoTo l1
        End If ' si pas de porteur pas de calcul
        Cursor.Current = Cursors.WaitCursor
        ' Both receive field 12 of the current situation. The same value is later passed to
        ' Rembkilom1, calculbaserembthAMO_NGAP and TC4TC5, and these calls come before any line is
        ' priced.
        BC1(situcps(situec).Fields(12))
        BC99(situcps(situec).Fields(12))

        o = ""
        t = ""
        ' Beneficiary guards. With no beneficiary list, benec past the last valid index (Count -
        ' 1), or an empty beneficiary record, the routine exits through l1 and touches no service.
        If VITALE.benef Is Nothing Then
            GoTo l1
        End If
        If benec >= VITALE.benef.Count Then
            GoTo l1
        End If
        If VITALE.benef(benec).FieldsCount = 0 Then
            GoTo l1
        End If

        ' First pass over the entry lines. The bound is inclusive, so MAX_LIGNES + 1 rows at most.
        trindfse1 = 0
        While trindfse1 <= MAX_LIGNES   ' Ordonnances par actes distincts
            ' The first row with both the service and the date empty ends the pass. A row with
            ' only one of the two filled is skipped but does not stop the loop.
            If saisiefse(trindfse1).prestasaisie = "" And saisiefse(trindfse1).datesaisie = "" Then Exit While
            If saisiefse(trindfse1).prestasaisie <> "" And saisiefse(trindfse1).datesaisie <> "" Then
                ' A row whose date does not parse (for example "31/02/2020") or whose year is
                ' below 1900 jumps to l10 and is left entirely unpriced.
                If Not IsDate(saisiefse(trindfse1).datesaisie) Then GoTo l10
                If CDate(saisiefse(trindfse1).datesaisie).Year < 1900 Then GoTo l10
                ' A blank executant identifier means the practitioner bills the line himself, so
                ' his own specialty and tariff zone apply. Otherwise the line's executant's values
                ' are used for every service on it.
                If Trim(saisiefse(trindfse1).executantligne.numident) = "" Then
                    CODESPE = situcps(situec).Fields(13)    ' Spécialité
                    CODEZONE = situcps(situec).Fields(14)    ' Convention
                Else
                    CODESPE = saisiefse(trindfse1).executantligne.specia
                    CODEZONE = saisiefse(trindfse1).executantligne.zonetarif
                End If
                ' prestfac holds indexes into facfse.prest. A zero value ends the list, so
                ' facfse.prest(0) never stands for a real service in this pass.
                trindfse2 = 0
                While trindfse2 <= MAX_LIGNES   ' Prestations par actes
                    ' situec is already known to be non-zero here. With benec = 0 the inner loop
                    ' still runs to MAX_LIGNES but prices nothing.
                    If benec > 0 And situec > 0 Then
                        If saisiefse(trindfse1).prestfac(trindfse2) = 0 Then Exit While
                        ' Shrinks prestaauto back to one element, dropping anything left from an
                        ' earlier run on the same service.
                        ReDim facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).prestaauto(0) ' au cas ou il ait déjà servi !!!
                        i = facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp
                        ' Three cases follow: a non-CCAM code goes down the NGAP path, a CCAM act
                        ' goes to the ElseIf, and anything else gets a zero base and rate. A CCAM
                        ' flag with an empty code enters the ElseIf but does nothing there.
                        If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed <> "" And facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).prestaCCAM = False Then
                            ' The base is cleared before recomputation for every nomenclature
                            ' except LPP, whose previously held base is kept and used as is.
                            If typenomenclature(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed) <> "LPP" Then
                                facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb = 0
                            End If
                            Select Case facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed
                                Case "IK", "IKM", "IKS"
                                    ' Kilometre codes: Rembkilom1 receives the code twice along
                                    ' with quantity, amount paid, base and count. The base it
                                    ' leaves in baseremb feeds the theoretical AMO base below.
                                    code = Rembkilom1(facfse.ident.datfse, vbcartecps.typps, situcps(situec).Fields(12), Val(CODESPE), facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, CODEZONE, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).quantite, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).denombrement)    ' Base de remb taxi et tauxremb=50%
                                    ' A designated ("G") service or one with a 100% abatement pays
                                    ' nothing, so both the paid amount and the base are zeroed
                                    ' before the theoretical base is derived. For IK that base
                                    ' therefore becomes calculbaserembthAMO_NGAP of 0.
                                    If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).qualifdep = "G" Or facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxabat = 100 Then
                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye = 0
                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb = 0
                                    End If
                                    If code < 0 Then
                                    End If
                                    ' Computed only after the zeroing above, so it reflects the
                                    ' final base for this service.
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baserembthAMO = calculbaserembthAMO_NGAP(situcps(situec).Fields(12), facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, CDate(saisiefse(trindfse1).datesaisie))
                                Case "ID", "IF", "IFA", "IFN", "IFO", "IFP", "IFR", "IFS"
                                    ' Second group of travel codes, priced by the same routine.
                                    ' Unlike the IK group, only the paid amount is zeroed below,
                                    ' and the base computed by Rembkilom1 stays.
                                    code = Rembkilom1(facfse.ident.datfse, vbcartecps.typps, situcps(situec).Fields(12), Val(CODESPE), facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, CODEZONE, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).quantite, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).denombrement)      ' base de remb Idem2 et idem1 50%
                                    If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).qualifdep = "G" Or facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxabat = 100 Then
                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye = 0
                                    End If
                                    If code < 0 Then
                                    End If
                                    ' c is "O" only for justification code 3 on an act that is not
                                    ' for a newborn. tauxremb receives it as a flag.
                                    If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif = 3 And facfse.ident.actenouveaune = False Then
                                        c = "O"
                                    Else
                                        c = "N"
                                    End If
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baserembthAMO = calculbaserembthAMO_NGAP(situcps(situec).Fields(12), facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, CDate(saisiefse(trindfse1).datesaisie))
                                ' Cannot be reached, because the enclosing test already excludes
                                ' an empty code.
                                Case ""
                                Case Else
                                    ' HN services are forced to non-designated, so the "N" rule
                                    ' further down zeroes their base, rate and theoretical base.
                                    If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed = "HN" Then
                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).qualifdep = "N"  ' les non designés
                                    End If
                                    ' Hospital practitioners (typps "H") also get c = "O" with
                                    ' justification 7. The test reads the global typps, while the
                                    ' pricing calls pass vbcartecps.typps.
                                    If (facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif = 3 Or (typps = "H" And facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif = 7)) And facfse.ident.actenouveaune = False Then
                                        c = "O"
                                    Else
                                        c = "N"
                                    End If
                                    ' c was fixed just above from the justification as entered,
                                    ' before this override. A prevention invoice then forces code
                                    ' 7, and outside prevention a leftover 7 is reset to 0, so it
                                    ' does not carry into tauxremb.
                                    If facfse.ident.actionprevention Then
                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif = 7
                                    ElseIf facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif = 7 Then
                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif = 0
                                    End If

                                    ' Mbaseremb.baseremb gets the act date twice, the current time
                                    ' and a fixed reference date, plus the coefficient divided by
                                    ' the divisor and rounded by arrondi1. For example coefficient
                                    ' 3 and divisor 2 pass arrondi1(1.5).
                                    If IsDate(saisiefse(trindfse1).datesaisie) Then
                                        code = Mbaseremb.baseremb(CDate(saisiefse(trindfse1).datesaisie), CDate(saisiefse(trindfse1).datesaisie), Now, "01/01/1997", vbcartecps.typps, Val(CODESPE), situcps(situec).Fields(12), facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient / facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).diviseur), Trim(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).complementp), "", CODEZONE, "", "", facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).prixunitaire, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).quantite, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).naturemajo, rembc, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).denombrement)
                                        ' The returned base is rounded again by arrondi1, so the
                                        ' later rembamo formula starts from a rounded figure.
                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb = arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb)   ' remise à arrondi
                                        If code < 0 Then
                                        End If
                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baserembthAMO = calculbaserembthAMO_NGAP(situcps(situec).Fields(12), facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, CDate(saisiefse(trindfse1).datesaisie))
                                    End If
                            End Select
                            'test cycle de vie alerte 200 
                            If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif = 1 Then o = "O" Else o = "N"
                            If facfse.ident.actenouveaune Then t = "O" Else t = "N"
                            ' lap is recomputed for every NGAP service from the invoice flag.
                            ' Within one run it takes the same value for all services.
                            If facfse.ident.actes_en_serie = False Then lap = True Else lap = False

                            If IsDate(saisiefse(trindfse1).datesaisie) Then
                                ' A diagnostic switch: when key testsituationjc in section general
                                ' of the tcecini file reads 1 and VITALE_TYPE_LECTURE is 0, the
                                ' user may retype regime, ALD and situation. These go straight
                                ' into the shared VITALE record, so the typed values stay in force
                                ' for every later service and line. A cancelled InputBox returns
                                ' "" and writes that.
                                If GetPrivateProfileint("general", "testsituationjc", 0, tcecini) = 1 Then
                                    If VITALE_TYPE_LECTURE = 0 Then
                                        'afficher une zone  pour saisi Code RO erroné , CodeGestion , code situation 
                                        VITALE.assure.Fields(VITALE_CODE_REGIME) = InputBox("Test code Régime", "Tests JC", VITALE.assure.Fields(VITALE_CODE_REGIME))
                                        VITALE.benef(benec).Fields(VITALE_ALD) = InputBox("Test code ALD", "Tests JC", VITALE.benef(benec).Fields(VITALE_ALD))
                                        VITALE.benef(benec).Fields(VITALE_SITUATION) = InputBox("Test situation", "Tests JC", VITALE.benef(benec).Fields(VITALE_SITUATION))
                                    End If
                                End If

                                ' The line's entered ALD is the default. With aldParPrestation
                                ' set, each service's own ALD value replaces it.
                                situationbis = saisiefse(trindfse1).ald    'toujours utiliser la saisie pour les prestas saisies sur entêtes 28/08/09
                                If aldParPrestation Then
                                    situationbis = facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).ald  'sauf la partie exit !!! 28/08/09  on prend la bonne situation sur la bonne ligne ALD 09/06/08
                                End If

                                ' With no card, or in degraded mode with no card present, the rate
                                ' comes from situationsansvitale instead of the card. The birth
                                ' date is rebuilt from YYYYMMDD to DD/MM/YYYY: "19850312" gives
                                ' "12/03/1985".
                                If facfse.ident.fsesansvitale Or (facfse.ident.mode_degrade = True And vitale_presente = False) Then
                                    code = Tauremb.tauxremb(CShort(Val(VITALE.assure.Fields(VITALE_CODE_REGIME))), vbcartecps.typps, CShort(Val(CODESPE)), facfse.ident.situationsansvitale, situationbis, facfse.ident.accfse, CDate(saisiefse(trindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, lap, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient / facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).diviseur), VITALE.assure.Fields(VITALE_CODE_GESTION), o, c, t, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb, i, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif)
                                    ' The code is split as one ALD character followed by a
                                    ' four-character situation: "10100" gives ald "1" and
                                    ' situation "0100". An empty value leaves the line coverage as
                                    ' it was.
                                    If facfse.ident.situationsansvitale <> "" Then
                                        saisiefse(trindfse1).couvertureligne.ald = Left(facfse.ident.situationsansvitale, 1)
                                        saisiefse(trindfse1).couvertureligne.situation = Right(facfse.ident.situationsansvitale, 4)
                                    End If
                                Else
                                    If IsDate(saisiefse(trindfse1).datesaisie) Then
                                    End If
                                    ' And binds tighter than Or, so this reads: typps H, or typps
                                    ' B, or (not a series, not dental care, and regime neither 4
                                    ' nor 3). Only that combined test leads to the two-source
                                    ' comparison below.
                                    If typps = "H" Or typps = "B" Or lap = False And soinsdentaires = False And Val(VITALE.assure.Fields(VITALE_CODE_REGIME)) <> 4 And Val(VITALE.assure.Fields(VITALE_CODE_REGIME)) <> 3 Then
                                        ' The ALD plus situation at the act date from the primary
                                        ' source (voirald, getCodeSituationADate) is compared with
                                        ' the one from the secondary source (voiraldbis,
                                        ' getCodeSituationBisADate). When they differ, the rate is
                                        ' computed for both and the better one kept.
                                        If interface_entree_vitale.voirald(benec, date_de_reference_AMO, CDate(saisiefse(trindfse1).datesaisie)) & getCodeSituationADate(CDate(saisiefse(trindfse1).datesaisie)) <> voiraldbis(benec, VITALE.benef(benec).Fields(VITALE_ALD), CDate(saisiefse(trindfse1).datesaisie), CDate(saisiefse(trindfse1).datesaisie)) & getCodeSituationBisADate(CDate(saisiefse(trindfse1).datesaisie), CDate(saisiefse(trindfse1).datesaisie)) Then
                                            ' The first computation writes into tauxSave,
                                            ' rembcSave and codjustifSave rather than into the
                                            ' service, so the service's own rate fields still hold
                                            ' their earlier values at this point.
                                            code = Tauremb.tauxremb(CShort(Val(VITALE.assure.Fields(VITALE_CODE_REGIME))), vbcartecps.typps, CShort(Val(CODESPE)), interface_entree_vitale.voirald(benec, date_de_reference_AMO, CDate(saisiefse(trindfse1).datesaisie)) & getCodeSituationADate(CDate(saisiefse(trindfse1).datesaisie)), situationbis, facfse.ident.accfse, CDate(saisiefse(trindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, lap, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient / facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).diviseur), VITALE.assure.Fields(VITALE_CODE_GESTION), o, c, t, tauxSave, rembcSave, codjustifSave) ' raz  voir si il faut maintenir
                                            ' If the first computation fails, neither the service
                                            ' nor the line coverage is changed, and the second
                                            ' source is not tried.
                                            If code < 0 Then
                                            Else
                                                ' Coverage is first set from the primary source. It
                                                ' is switched to the secondary one only if that
                                                ' source wins below.
                                                saisiefse(trindfse1).couvertureligne.ald = interface_entree_vitale.voirald(benec, date_de_reference_AMO, CDate(saisiefse(trindfse1).datesaisie))
                                                saisiefse(trindfse1).couvertureligne.situation = getCodeSituationADate(CDate(saisiefse(trindfse1).datesaisie))
                                                ' The second computation uses the secondary source
                                                ' and writes directly into the service's rate,
                                                ' rembcomp and justification fields.
                                                code = Tauremb.tauxremb(CShort(Val(VITALE.assure.Fields(VITALE_CODE_REGIME))), vbcartecps.typps, CShort(Val(CODESPE)), voiraldbis(benec, VITALE.benef(benec).Fields(VITALE_ALD), CDate(saisiefse(trindfse1).datesaisie), CDate(saisiefse(trindfse1).datesaisie)) & getCodeSituationBisADate(CDate(saisiefse(trindfse1).datesaisie), CDate(saisiefse(trindfse1).datesaisie)), situationbis, facfse.ident.accfse, CDate(saisiefse(trindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, lap, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient / facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).diviseur), VITALE.assure.Fields(VITALE_CODE_GESTION), o, c, t, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb, i, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif)
                                                ' If the secondary computation fails, the service
                                                ' takes back the primary result and the coverage
                                                ' stays on the primary source.
                                                If code < 0 Then     ' on revient en arrière
                                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb = tauxSave
                                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp = rembcSave
                                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif = codjustifSave
                                                Else
                                                    ' The higher rate wins. Primary 100 and secondary 70
                                                    ' restores 100 and keeps the primary coverage.
                                                    ' Secondary 100 against primary 70, or a tie, keeps
                                                    ' the secondary result and switches the coverage to
                                                    ' it.
                                                    If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb < tauxSave Then
                                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb = tauxSave
                                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp = rembcSave
                                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif = codjustifSave
                                                    Else
                                                        saisiefse(trindfse1).couvertureligne.ald = voiraldbis(benec, VITALE.benef(benec).Fields(VITALE_ALD), CDate(saisiefse(trindfse1).datesaisie), CDate(saisiefse(trindfse1).datesaisie))
                                                        saisiefse(trindfse1).couvertureligne.situation = getCodeSituationBisADate(CDate(saisiefse(trindfse1).datesaisie), CDate(saisiefse(trindfse1).datesaisie))
                                                    End If
                                                End If
                                            End If
                                        Else
                                            ' Both sources agree, so a single call is enough. Note
                                            ' that the coverage situation below is read with
                                            ' getCodeSituationBisADate at date_de_reference_AMO,
                                            ' while the ALD comes from voirald.
                                            code = Tauremb.tauxremb(CShort(Val(VITALE.assure.Fields(VITALE_CODE_REGIME))), vbcartecps.typps, CShort(Val(CODESPE)), interface_entree_vitale.voirald(benec, date_de_reference_AMO, CDate(saisiefse(trindfse1).datesaisie)) & getCodeSituationADate(CDate(saisiefse(trindfse1).datesaisie)), situationbis, facfse.ident.accfse, CDate(saisiefse(trindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, lap, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient / facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).diviseur), VITALE.assure.Fields(VITALE_CODE_GESTION), o, c, t, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb, i, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif)
                                            saisiefse(trindfse1).couvertureligne.ald = interface_entree_vitale.voirald(benec, date_de_reference_AMO, CDate(saisiefse(trindfse1).datesaisie))
                                            saisiefse(trindfse1).couvertureligne.situation = getCodeSituationBisADate(date_de_reference_AMO, CDate(saisiefse(trindfse1).datesaisie))
                                        End If
                                    Else
                                        ' Outside the comparison branch: unless the invoice is a
                                        ' series of acts under regime 3, the rate uses the
                                        ' situation at the act date. For a regime 3 series it uses
                                        ' the ALD at the reference date and the situation for
                                        ' Date.MinValue.
                                        If Val(VITALE.assure.Fields(VITALE_CODE_REGIME)) <> 3 Or lap Then
                                            code = Tauremb.tauxremb(CShort(Val(VITALE.assure.Fields(VITALE_CODE_REGIME))), vbcartecps.typps, CShort(Val(CODESPE)), interface_entree_vitale.voirald(benec, date_de_reference_AMO, CDate(saisiefse(trindfse1).datesaisie)) & getCodeSituationADate(CDate(saisiefse(trindfse1).datesaisie)), situationbis, facfse.ident.accfse, CDate(saisiefse(trindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, lap, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient / facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).diviseur), VITALE.assure.Fields(VITALE_CODE_GESTION), o, c, t, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb, i, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif)
                                            saisiefse(trindfse1).couvertureligne.ald = interface_entree_vitale.voirald(benec, date_de_reference_AMO, CDate(saisiefse(trindfse1).datesaisie))
                                            saisiefse(trindfse1).couvertureligne.situation = getCodeSituationADate(CDate(saisiefse(trindfse1).datesaisie))
                                        Else
                                            code = Tauremb.tauxremb(CShort(Val(VITALE.assure.Fields(VITALE_CODE_REGIME))), vbcartecps.typps, CShort(Val(CODESPE)), interface_entree_vitale.voirald(benec, date_de_reference_AMO, date_de_reference_AMO) & getCodeSituationADate(Date.MinValue), situationbis, facfse.ident.accfse, CDate(saisiefse(trindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, lap, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient / facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).diviseur), VITALE.assure.Fields(VITALE_CODE_GESTION), o, c, t, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb, i, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif)
                                            saisiefse(trindfse1).couvertureligne.ald = interface_entree_vitale.voirald(benec, date_de_reference_AMO, date_de_reference_AMO)
                                            saisiefse(trindfse1).couvertureligne.situation = getCodeSituationADate(Date.MinValue)
                                        End If
                                    End If
                                End If
                                If code < 0 Then
                                End If
                                ' cas des actes designés NGAP
                                If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).qualifdep = "G" Then
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb = 0
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp = 0
                                End If
                                ' cas des actes non designés NGAP
                                If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).qualifdep = "N" Then          ' Les cas non designés sont 100% AMO 100% 06/02/2010
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb = 0
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb = 0        ' Montant inclu en Baseremb et rembamo
                                    If estforfaitdentaireCMU(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed) = True Then facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustif = 0
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baserembthAMO = 0
                                End If
                                ' The result only overwrites code. The service's mtm is what the
                                ' rembamo formula below subtracts.
                                idem4 = mparcoursdesoins.calculmtmhorsparcours(trindfse1, trindfse2)

                                code = idem4

                                ' forçage de la ligne
                                If forcagerembamoacteNGAP(saisiefse(trindfse1).prestfac(trindfse2)) Then     '*** pour eviter l'ecrasement du codage donné par le module telecodage conventionnel ***
                                Else
                                    ' rembamo = arrondi1(arrondi1(base) × rate / 100) −
                                    ' arrondi1(mtm). For a base of 25.00 at 70% with mtm 0, this
                                    ' gives arrondi1(17.5).
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembamo = arrondi1(arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb) * facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb / 100) - arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).mtm)
                                End If

                                ' Only a rate above 100 can push rembamo past the price, so the
                                ' amount is capped at what was paid. At rate 120, base 30 and paid
                                ' 30, 36 becomes 30.
                                If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb > 100 And facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembamo > facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye Then  'On force le remoursement au montant payé
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembamo = facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye
                                End If
                                ' *** Test du forcage des actes de 100% sans depassement ***
                                If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).nbforcageacteNGAP > 0 Then
                                    For idem3 = 1 To facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).nbforcageacteNGAP
                                        If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).forcageacteNGAP(idem3) = "5" Then forcagemontantaindiquer = True
                                    Next
                                End If
                                ' At PAV level 3 or above, the line's services (index 0 to 100,
                                ' stopping at the first zero) are scanned for a PAV service.
                                If niveaupav >= 3 Then      ' si PAV dentaire (fonctionnalité 370) ajout du PAV dentaire pour ajuster les 300 Euros forfait dentaire
                                    topdentaire = False
                                    idem5 = 0
                                    While idem5 <= 100   '
                                        If saisiefse(trindfse1).prestfac(idem5) = 0 Then Exit While
                                        If facfse.prest(saisiefse(trindfse1).prestfac(idem5)).presta_Renamed = "PAV" Then
                                            topdentaire = True
                                            Exit While
                                        End If
                                        idem5 = idem5 + 1
                                    End While
                                    ' When the line holds a PAV, every other service on it gets
                                    ' codjustifCCAM "C". This runs again for each service of the
                                    ' line, with the same result each time.
                                    If topdentaire = True Then  ' permet de ne pas générer l'erreur du 989 à chaque actes autre que PAV plus d'info sur CP30 présent
                                        'pratique pas correcte  l'acte CP30 doit etre codé à tort à "N" en eviter le controle du 989
                                        idem5 = 0
                                        While idem5 <= 100   '
                                            If saisiefse(trindfse1).prestfac(idem5) = 0 Then Exit While
                                            If facfse.prest(saisiefse(trindfse1).prestfac(idem5)).presta_Renamed <> "PAV" Then
                                                facfse.prest(saisiefse(trindfse1).prestfac(idem5)).codjustifCCAM = "C"  ' on force codage en condensé afin pour que PS ne change pas la valeur , on changera le 19/01/2010
                                            End If
                                            idem5 = idem5 + 1
                                        End While
                                    End If
                                    ' A PAV service triggers genereforcagePAV on the service just
                                    ' before it, whose CCAM flag is passed along. A PAV in the
                                    ' first position has no predecessor and is skipped.
                                    If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed = "PAV" Then

                                        If trindfse2 > 0 Then
                                            genereforcagePAV(trindfse1, trindfse2 - 1, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2 - 1)).prestaCCAM) ' on traite l'acte précedent qui devrait avoir le Montant a indiquer

                                        End If
                                    End If
                                End If
                                ' *** Fin test forçage ***
                                If convention_trouvee = False And fseEnrichie = True Or utilisationSTS = True Then

                                Else
                                    ' Reached unless STS is in use or (no convention found and the
                                    ' invoice is enriched), since And binds before Or. With
                                    ' third-party payment "O" the complementary share is computed
                                    ' here, otherwise it is zeroed.
                                    If facfse.ident.tpcomp = "O" Then       ' Remboursement des AMC
                                        ' A complementary amount already forced from outside is
                                        ' kept as is. Otherwise a forcing of type "1" is recorded
                                        ' before recomputing it.
                                        If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcompforce = False Then      ' on ne modifie pas si déjà forcés par G.i.e
                                            AjouterForcageAMC(saisiefse(trindfse1).prestfac(trindfse2), "1")
                                            ' For the NO_CONTRAT_AME contract the share is worked
                                            ' out here rather than by rembcomp, one way for en_AME
                                            ' insured people and another for the rest.
                                            If enrmut.nocontrat = NO_CONTRAT_AME Then           'Cas des clients de l'Alsace Moselle
                                                If facfse.ident.en_AME Then            'si l'assure est d'AME
                                                    ' The tariff is unit price × quantity × count ×
                                                    ' coefficient, plus the night or holiday supplement
                                                    ' for complement "N" or "F". With unit 25, all
                                                    ' multipliers 1 and "N" with a supplement of 35, the
                                                    ' tariff is 60: paid 80 gives rembcomp 60, paid 50
                                                    ' gives 50.
                                                    If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye > facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).prixunitaire * facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).quantite * facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).denombrement * facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient + IIf(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).complementp = "N", complementprestationnuit, 0) + IIf(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).complementp = "F", complementprestationferie, 0) Then      ' tarif AZERD ou C
                                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp = facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).prixunitaire * facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).quantite * facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).denombrement * facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient + IIf(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).complementp = "N", complementprestationnuit, 0) + IIf(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).complementp = "F", complementprestationferie, 0)
                                                    Else
                                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp = facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye ' Cas de l'AZERD et NVP
                                                    End If
                                                Else          'si l'assure est d'AMG
                                                    ' Non-AME case: the AMO part is taken off the lower
                                                    ' of paid and base. With base 25, rembamo 17.5 and
                                                    ' paid 30 the share is 7.5; with paid 20 it is 2.5.
                                                    If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye > facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb Then
                                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp = facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb - facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembamo
                                                    Else 'PAS OK
                                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp = facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye - facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembamo
                                                    End If
                                                End If
                                            Else               ' cas courant
                                                ' Default case: the contract record and the service
                                                ' amounts go to rembcomp, which receives the
                                                ' service's rembcomp field. Its status is kept in
                                                ' the shared res.
                                                res = rembcomp(enrmut, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient / facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).diviseur), facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).quantite, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp)
                                            End If
                                        End If
                                    Else
                                        ' With no third-party complementary payment the
                                        ' complementary share is zero.
                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp = 0
                                    End If
                                End If
                            End If

                        ElseIf facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).prestaCCAM Then   ' si actes CCAM 
                            If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed <> "" Then
                                ' Asc raises an error on an empty string, hence the empty check
                                ' first. A leading NUL character is turned into a space.
                                If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustifCCAM = "" Then
                                Else
                                    If Asc(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustifCCAM) = 0 Then facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustifCCAM = " "
                                End If
                                ' A beneficiary without fields gets the fixed coverage ALD "0" and
                                ' situation "0100". Otherwise the coverage is read from the card
                                ' at the act date.
                                If VITALE.benef(benec).FieldsCount = 0 Then
                                    saisiefse(trindfse1).couvertureligne.ald = "0"
                                    saisiefse(trindfse1).couvertureligne.situation = "0100"
                                Else
                                    saisiefse(trindfse1).couvertureligne.ald = interface_entree_vitale.voirald(benec, date_de_reference_AMO, CDate(saisiefse(trindfse1).datesaisie))
                                    saisiefse(trindfse1).couvertureligne.situation = getCodeSituationADate(CDate(saisiefse(trindfse1).datesaisie))
                                End If
                                ' Same specialty and zone selection as at the start of the line,
                                ' so the values do not change here.
                                If Trim(saisiefse(trindfse1).executantligne.numident) = "" Then
                                    CODESPE = situcps(situec).Fields(13)    ' Spécialité
                                    CODEZONE = situcps(situec).Fields(14)    ' Convention
                                Else
                                    CODESPE = saisiefse(trindfse1).executantligne.specia
                                    CODEZONE = saisiefse(trindfse1).executantligne.zonetarif
                                End If
                                ' For CCAM acts, c depends only on codjustifCCAM being "3". Unlike
                                ' NGAP, neither the newborn flag nor the hospital rule plays a
                                ' part.
                                If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustifCCAM = "3" Then c = "O" Else c = "N"

                                If facfse.ident.actes_en_serie = False Then lap = True Else lap = False

                                situationbis = saisiefse(trindfse1).ald    'toujours utiliser la saisie pour les prestas dentaires
                                If aldParPrestation Then
                                    situationbis = facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).ald  'sauf la partie exit !!!
                                End If

                                ' tauxrembCCAM receives the specialty as text after Val, so "01"
                                ' becomes "1". It also receives the three bases, the service and
                                ' line indexes, the grouping code, and forced-data flags 0 and 4.
                                If facfse.ident.fsesansvitale Or (facfse.ident.mode_degrade = True And vitale_presente = False) Then
                                    code = Tauremb.tauxrembCCAM(CShort(Val(VITALE.assure.Fields(VITALE_CODE_REGIME))), vbcartecps.typps, CStr(Val(CODESPE)), facfse.ident.situationsansvitale, situationbis, facfse.ident.accfse, CDate(saisiefse(trindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, lap, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).prestaCCAM, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baserembhorsforfait, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baserembthAMO, arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient / facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).diviseur), VITALE.assure.Fields(VITALE_CODE_GESTION), o, c, t, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb, i, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustifCCAM, saisiefse(trindfse1).prestfac(trindfse2), trindfse1, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).donneeforcee(0), facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).regroupementCCAM, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).donneeforcee(4))
                                    If facfse.ident.situationsansvitale <> "" Then
                                        saisiefse(trindfse1).couvertureligne.ald = Left(facfse.ident.situationsansvitale, 1)
                                        saisiefse(trindfse1).couvertureligne.situation = Right(facfse.ident.situationsansvitale, 4)
                                    End If
                                Else
                                    If VITALE.benef(benec).FieldsCount = 0 Then       ' Patient non vitalisé
                                        ' With no beneficiary fields, the situation passed is the
                                        ' five-character "00100", ALD "0" followed by "0100", and
                                        ' the coverage is set to match it.
                                        code = Tauremb.tauxrembCCAM(CShort(Val(VITALE.assure.Fields(VITALE_CODE_REGIME))), vbcartecps.typps, CStr(Val(CODESPE)), "00100", situationbis, facfse.ident.accfse, CDate(saisiefse(trindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, lap, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).prestaCCAM, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baserembhorsforfait, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baserembthAMO, arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient / facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).diviseur), VITALE.assure.Fields(VITALE_CODE_GESTION), o, c, t, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb, i, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustifCCAM, saisiefse(trindfse1).prestfac(trindfse2), trindfse1, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).donneeforcee(0), facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).regroupementCCAM, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).donneeforcee(4))   ' pas de vitale et que 00100 pas 0100
                                        saisiefse(trindfse1).couvertureligne.ald = "0"
                                        saisiefse(trindfse1).couvertureligne.situation = "0100"
                                    Else
                                        code = Tauremb.tauxrembCCAM(CShort(Val(VITALE.assure.Fields(VITALE_CODE_REGIME))), vbcartecps.typps, CStr(Val(CODESPE)), interface_entree_vitale.voirald(benec, date_de_reference_AMO, CDate(saisiefse(trindfse1).datesaisie)) & getCodeSituationADate(CDate(saisiefse(trindfse1).datesaisie)), situationbis, facfse.ident.accfse, CDate(saisiefse(trindfse1).datesaisie), Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid(VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE), 1, 4), facfse.ident.datpres, facfse.ident.datfse, date_de_reference_AMO, lap, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).prestaCCAM, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baserembhorsforfait, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baserembthAMO, arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient / facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).diviseur), VITALE.assure.Fields(VITALE_CODE_GESTION), o, c, t, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb, i, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).codjustifCCAM, saisiefse(trindfse1).prestfac(trindfse2), trindfse1, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).donneeforcee(0), facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).regroupementCCAM, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).donneeforcee(4))
                                        saisiefse(trindfse1).couvertureligne.ald = interface_entree_vitale.voirald(benec, date_de_reference_AMO, CDate(saisiefse(trindfse1).datesaisie))
                                        saisiefse(trindfse1).couvertureligne.situation = getCodeSituationADate(CDate(saisiefse(trindfse1).datesaisie))
                                    End If
                                End If

                                idem4 = mparcoursdesoins.calculmtmhorsparcours(trindfse1, trindfse2)

                                code = idem4
                                ' Forced-data flag 4 keeps an imposed rembamo. Only unforced acts
                                ' get the base × rate − mtm formula, the same one the NGAP path
                                ' uses.
                                If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).donneeforcee(4) = False Then
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembamo = arrondi1(arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb) * facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb / 100) - arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).mtm)
                                End If
                                If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb > 100 And facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembamo > facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye Then  'On force le remoursement au montant payé
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembamo = facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye
                                End If
                                ' *** Test du forcage des actes de 100% sans depassement ***
                                If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).donneeforcee(4) = True Then forcagemontantaindiquer = True

                                ' For CCAM only the PAV-to-previous-service forcing applies. The
                                ' "C" marking of other services is done only in the NGAP path.
                                If niveaupav >= 3 Then      ' si PAV dentaire (fonctionnalité 370) ajout du PAV dentaire pour ajuster les 300 Euros forfait dentaire
                                    If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed = "PAV" Then
                                        If trindfse2 > 0 Then
                                            genereforcagePAV(trindfse1, trindfse2 - 1, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2 - 1)).prestaCCAM) ' on traite l'acte précedent qui devrait avoir le Montant a indiquer
                                        End If
                                    End If
                                End If

                                ' *** Fin test forçage ***
                                If utilisationSTS = True Then

                                Else
                                    ' Unlike the NGAP path, the convention and enrichment test
                                    ' plays no part here: only STS use skips the complementary
                                    ' computation.
                                    If facfse.ident.tpcomp = "O" Then       ' Remboursement des AMC
                                        ' on ne modifie pas si déjà forcés par G.i.e
                                        If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcompforce = False Then
                                            AjouterForcageAMC(saisiefse(trindfse1).prestfac(trindfse2), "1")
                                            res = rembcomp(enrmut, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient / facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).diviseur), facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).quantite, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp)
                                        End If
                                    Else
                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp = 0
                                    End If
                                End If

                                ' cas des actes designés NGAP
                                If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).qualifdep = "G" Then
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb = 0
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp = 0
                                End If
                                ' cas des actes non designés NGAP
                                If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).qualifdep = "N" Then          ' Les cas non designés sont 100% AMO 06/02/2010
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb = 0
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb = 0        ' Montant inclu en Baseremb et rembamo
                                End If
                            End If
                        Else    ' si ni nomenclature ni acte CCAM
                            ' A service that is neither NGAP nor CCAM is left with a zero base and
                            ' zero rate.
                            facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb = 0
                            facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb = 0
                        End If
                        '*****Test trs 1078 forfait brutto Mars 2017******

                        If facfse.ident.acctfse = "O" Or facfse.ident.victimeAttentat Then
                            ' For a work accident or an attack victim, each dental service can
                            ' generate an ATD service. This happens only if ATD is allowed for the
                            ' specialty and the associated-acts check returns zero or more.
                            If prestasoinsdentairesat(trindfse1, trindfse2) Then
                                'ATD
                                If NGAP_acteCompatibleAvecSpecialite("ATD") Then
                                    If controle_actes_obligatoirement_associes_acte("ATD", trindfse1, -1, situcps(situec).Fields(13)) >= 0 Then
                                        atgenereprestaatd(trindfse1, trindfse2)
                                    End If
                                End If
                            End If
                        End If
                        ' Attack victims also get a service covering the remaining amount: DDT for
                        ' dental services, DLT for LPP services only when the line already holds
                        ' an ATL, and DHT for everything else. A dental service can thus generate
                        ' both ATD and DDT.
                        If facfse.ident.victimeAttentat Then
                            'prestation complementaire pour les prises en charge attentat
                            'DDT
                            If prestasoinsdentairesat(trindfse1, trindfse2) Then
                                If NGAP_acteCompatibleAvecSpecialite("DDT") Then
                                    If controle_actes_obligatoirement_associes_acte("DDT", trindfse1, -1, situcps(situec).Fields(13)) >= 0 Then
                                        generePrestaPriseEnChargeMontantRestant(trindfse1, trindfse2, typeprestaagenererenum.ddt)
                                    End If
                                End If
                            ElseIf prestaLPPat(trindfse1, trindfse2) Then
                                'DLT
                                Dim TROUVE As Boolean
                                ' TROUVE is reset explicitly because a Dim without an initializer
                                ' inside a loop keeps its value from the previous iteration in
                                ' VB.NET. idem4 is reused here as the scan index.
                                idem4 = 0
                                TROUVE = False
                                While idem4 <= MAX_LIGNES
                                    If saisiefse(trindfse1).prestfac(idem4) = 0 Then Exit While
                                    If facfse.prest(saisiefse(trindfse1).prestfac(idem4)).presta_Renamed = "ATL" Then
                                        TROUVE = True
                                        Exit While
                                    End If
                                    idem4 = idem4 + 1
                                End While
                                If TROUVE Then
                                    generePrestaPriseEnChargeMontantRestant(trindfse1, trindfse2, typeprestaagenererenum.dlt)
                                End If
                            Else
                                'DHT
                                generePrestaPriseEnChargeMontantRestant(trindfse1, trindfse2, typeprestaagenererenum.dht)
                            End If
                        End If
                    End If

                    ' Moves to the next service slot. Zero slots end the loop earlier through the
                    ' Exit While above.
                    trindfse2 = trindfse2 + 1
                End While
            End If
' Skipped rows (bad date or year below 1900) land here and go straight to the next line.
l10:        trindfse1 = trindfse1 + 1
        End While
        ' Runs once after all lines are priced, before CCAM amounts are derived again in the pass
        ' below.
        TC4TC5(situcps(situec).Fields(12))
        ' Second pass: every row up to MAX_LIGNES with a service, a date and a parsable date is
        ' revisited, with no early stop at an empty row and no year check.
        trindfse1 = 0
        While trindfse1 <= MAX_LIGNES
            If saisiefse(trindfse1).prestasaisie <> "" And saisiefse(trindfse1).datesaisie <> "" And IsDate(saisiefse(trindfse1).datesaisie) Then
                If Trim(saisiefse(trindfse1).executantligne.numident) = "" Then
                    CODESPE = situcps(situec).Fields(13)    ' Spécialité
                    CODEZONE = situcps(situec).Fields(14)    ' Convention
                Else
                    CODESPE = saisiefse(trindfse1).executantligne.specia
                    CODEZONE = saisiefse(trindfse1).executantligne.zonetarif
                End If
                ' Nothing is recomputed when benec is 0.
                If Not benec = 0 Then
                    trindfse2 = 0
                    ' Unlike the first pass, a zero prestfac does not end this loop. Each index up
                    ' to MAX_LIGNES is visited, and a zero index reads facfse.prest(0).
                    While trindfse2 <= MAX_LIGNES
                        If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).prestaCCAM Then   ' si actes CCAM
                            If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed <> "" Then
                                ' Coverage is read again from the card at the act date. This
                                ' replaces what the first pass wrote, including the no-card split
                                ' and the "0"/"0100" defaults.
                                saisiefse(trindfse1).couvertureligne.ald = interface_entree_vitale.voirald(benec, date_de_reference_AMO, CDate(saisiefse(trindfse1).datesaisie))
                                saisiefse(trindfse1).couvertureligne.situation = getCodeSituationADate(CDate(saisiefse(trindfse1).datesaisie))
                                ' mtm is recomputed before rembamo is derived again with the same
                                ' formula and the same forced-data rule as in the first pass.
                                idem4 = mparcoursdesoins.calculmtmhorsparcours(trindfse1, trindfse2)
                                code = idem4
                                If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).donneeforcee(4) = False Then
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembamo = arrondi1(arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb) * facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb / 100) - arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).mtm)
                                End If
                                If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb > 100 And facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembamo > facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye Then  'On force le remoursement au montant payé
                                    facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembamo = facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye
                                End If
                                ' The complementary share is recomputed as in the first pass,
                                ' except that no AMC forcing is recorded this time.
                                If utilisationSTS = True Then

                                Else
                                    If facfse.ident.tpcomp = "O" Then       ' Remboursement des AMC
                                        If facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcompforce = False Then      ' on ne modifie pas si déjà forcés par G.i.e
                                            res = rembcomp(enrmut, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).montantpaye, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).baseremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).tauxremb, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).presta_Renamed, arrondi1(facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).coefficient / facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).diviseur), facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).quantite, facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp)
                                        End If
                                    Else
                                        facfse.prest(saisiefse(trindfse1).prestfac(trindfse2)).rembcomp = 0
                                    End If
                                End If

                            End If
                        End If
                        trindfse2 = trindfse2 + 1
                    End While
                End If
            End If
            trindfse1 = trindfse1 + 1
        End While

        ' With third-party payment and STS in use, STS pricing runs once here after both passes,
        ' in place of the per-service rembcomp calls that were skipped.
        If facfse.ident.tpcomp = "O" And utilisationSTS = True Then
            If b Then initSTSfds()
            STS.STS_Tarification(False, STS.STS_DernierMotifAppel, 0, False)
        End If
' Shared exit for the guard jumps and for the normal end of the routine.
l1:
        Cursor.Current = Cursors.Default
    End Sub

End Module

End Namespace
