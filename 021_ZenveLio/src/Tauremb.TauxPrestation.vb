' Computes the reimbursement rate of one billed service line and the justification code that goes
' with it. tauxremb validates the patient regime, prescription type, specialty and service code,
' then fixes a reference date and collects candidate rates from the assurance, individual and
' either prescription or auxiliary/pharmacy routines, and keeps the highest. tauxprescrip is the
' prescription path: it chains regime- and date-dependent rate routines and stops at the first one
' yielding 100. Both functions share the module variables wregimpat, wcodcouv and res, so
' wregimpat must be set before tauxprescrip runs. Option Compare Text makes every string test
' below case-insensitive, so "o" matches "O".
Option Compare Text
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms
Imports Teleservices.structures_publiques_fse
Imports Teleservices.structures_publiques_generales
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.fonctions_generales
Imports Teleservices.Table_Prestations
Imports Fisigrille.Table_Prestations
Imports System.Math

Namespace ZenveLio
Partial Module Tauremb

    ''' <summary>
    ''' The three rate/justification pairs are output slots: the assurance pair is set by
    ''' traitt3/traitt43, the service pair by traitt4 and the exemption or young-patient routines,
    ''' and the base pair by traitt37/traitt7. Returns -20 for a non-numeric coefficient and 1 once
    ''' a rate of 100 is found. Otherwise it returns the return value of the last routine that
    ''' returned zero or less, or 0 if none did.
    ''' </summary>
    Function tauxprescrip(ByRef preregimepat, ByRef pretypeprofs, ByRef precc, ByRef preALD, ByRef preacc, ByRef predate, ByRef predatnai, ByRef pretrentej, ByRef prepresta, ByRef precoeffk, ByRef prebudget, ByRef preactexo, ByRef pretraitexo, ByRef tauxassurp, ByRef tauxprestap, ByRef tauxbasep, ByRef justassurp, ByRef justprestap, ByRef justbasep) As Short
        'renvoie le taux d'une prestation, quand le code est hors nomenclature
        'actexo='O' teste l'exonération du ticket modérateur
        Dim result As Short
        'initialisation valeurs ressortantes
        preregimepat = wregimpat
        ' Routines returning a positive value leave result unchanged, so an earlier zero or
        ' negative status survives later calls.
        result = 0
        ' The coefficient is checked before any routine runs, so a bad value stops the whole chain
        ' with only the base pair cleared.
        If VB.IsNumeric(precoeffk) = False Then
            tauxbasep = 0 : justbasep = 0
            result = -20
            GoTo fin_tauxprescrip
        End If
        ' The assurance rate is only looked up when the invoice is flagged matfse or acctfse;
        ' otherwise tauxassurp keeps whatever the caller passed in.
        If facfse.ident.matfse = "O" Or facfse.ident.acctfse = "O" Then
            If preregimepat <> 4 Then
                res = traitt3(preregimepat, pretypeprofs, precc, predate, prepresta, tauxassurp, justassurp)
            Else
                res = traitt43(preregimepat, pretypeprofs, precc, predate, prepresta, tauxassurp, justassurp)
            End If
            If res <= 0 Then
                result = res
                If tauxassurp = 100 Then
                    result = 1
                    GoTo fin_tauxprescrip
                End If
            End If
        End If
        ' Only these service codes get a coefficient-dependent rate from traitt4; any other code
        ' skips straight to the exemption checks.
        Select Case prepresta
            Case "D", "DC", "K", "KC", "KCC", "KE", "Z", "ZN", "ORT", "TO", "SF"
                res = traitt4(preregimepat, pretypeprofs, precc, predate, prepresta, precoeffk, tauxprestap, justprestap)
                If res <= 0 Then
                    result = res
                    If tauxprestap = 100 Then
                        result = 1
                        GoTo fin_tauxprescrip
                    End If
                End If
        End Select
        If preactexo = "O" Or pretraitexo = "O" Then
            Select Case preregimepat
                Case 3
                    ' For regime 3 the routine depends on the AMO reference date: from
                    ' datealignementampi on it uses the same traitt5 as most regimes, before that
                    ' the regime-specific traitt35.
                    If date_de_reference_AMO >= datealignementampi Then
                        res = traitt5(preregimepat, pretypeprofs, precc, predate, prepresta, preactexo, pretraitexo, tauxprestap, justprestap)
                    Else
                        res = traitt35(preregimepat, pretypeprofs, precc, predate, prepresta, preactexo, pretraitexo, tauxprestap, justprestap)
                    End If
                Case 4
                    res = traitt45(preregimepat, pretypeprofs, precc, predate, prepresta, preactexo, pretraitexo, tauxprestap, justprestap)
                Case 5
                    res = traitt55(preregimepat, pretypeprofs, precc, predate, prepresta, preactexo, pretraitexo, tauxprestap, justprestap)
                Case 7
                    res = traitt55(preregimepat, pretypeprofs, precc, predate, prepresta, preactexo, pretraitexo, tauxprestap, justprestap)
                Case Else
                    res = traitt5(preregimepat, pretypeprofs, precc, predate, prepresta, preactexo, pretraitexo, tauxprestap, justprestap)
            End Select
        End If
        ' res is tested only when an exemption routine actually ran, because without the flags res
        ' would still hold an earlier call's status.
        If (preactexo = "O" Or pretraitexo = "O") And res <= 0 Then
            result = res
            If tauxprestap = 100 Then
                result = 1
                GoTo fin_tauxprescrip
            End If
        End If
        If pretrentej = "O" Then
            Select Case preregimepat
                Case 3
                    If date_de_reference_AMO >= datealignementampi Then
                        res = traitt6(preregimepat, pretypeprofs, precc, predate, predatnai, prepresta, pretrentej, tauxprestap, justprestap)
                    Else
                        res = traitt36(preregimepat, pretypeprofs, precc, predate, predatnai, prepresta, pretrentej, tauxprestap, justprestap)
                    End If
                Case 7
                    res = traitt36(preregimepat, pretypeprofs, precc, predate, predatnai, prepresta, pretrentej, tauxprestap, justprestap)
                ' Regimes 4 and 10 share traitt46, regime 7 always uses traitt36, and regime 3
                ' switches on the same alignment date as above.
                Case 4, 10
                    res = traitt46(preregimepat, pretypeprofs, precc, predate, predatnai, prepresta, pretrentej, tauxprestap, justprestap)
                Case Else
                    res = traitt6(preregimepat, pretypeprofs, precc, predate, predatnai, prepresta, pretrentej, tauxprestap, justprestap)
            End Select
            If res <= 0 Then
                result = res
                If tauxprestap = 100 Then
                    result = 1
                    GoTo fin_tauxprescrip
                End If
            End If
        End If
        ' The base rate is always computed when no earlier step reached 100; a base rate of 100
        ' returns 1 but, being last, needs no jump.
        If preregimepat = 3 And date_de_reference_AMO < datealignementampi Then
            res = traitt37(preregimepat, pretypeprofs, precc, predate, prepresta, prebudget, tauxbasep, justbasep)
        Else
            res = traitt7(preregimepat, pretypeprofs, predate, prepresta, tauxbasep, justbasep)
        End If
        If res <= 0 Then
            result = res
            If tauxbasep = 100 Then
                result = 1
            End If
        End If
fin_tauxprescrip:
        tauxprescrip = result
    End Function

    ''' <summary>
    ''' Returns 1 with taux and codjustif set, or a negative error: -4 regime outside 1..99, -2
    ''' unknown or unsupported prescription type, -6 specialty outside 1..80 or not allowed for A/H,
    ''' -9 unknown service, or a status passed on from a callee.
    ''' </summary>
    Function tauxremb(ByRef regimepatient As Short, ByRef typresc As String, ByRef specia As Short, ByRef remcc As String, ByVal remald As Object, _
                      ByVal remacc As Object, ByRef remdatexec As Object, ByRef remdatnai As Object, ByRef remdatpresc As Object, ByRef datfac As Object, _
                      ByRef remdatderprest As Object, ByRef acteisole As Object, ByRef prestaremb As Object, ByRef remcoeffk As Object, ByRef rembudget As Object, _
                      ByRef remactexo As Object, ByRef remtraitexo As Object, ByRef remtrentej As Object, _
                      ByRef taux As Short, ByRef tauxcom As Object, ByRef codjustif As Short) As Short
        Dim datesoins As String, datpres As String
        Dim tmpdate As Date, req As String
        Dim codjustifexo As Short
        'initialisations
        wregimpat = regimepatient
        ' wcodcouv is set here for the checks below but cleared before tauxassurance, so
        ' tauxassurance, tauxprescrip and tauxauxphar all receive an empty coverage code while
        ' tauxindiv gets remcc.
        wcodcouv = remcc
        ' remald and remacc are ByVal, so defaulting them to "N" only affects this call.
        If remald = "" Then remald = "N"
        If remacc = "" Then remacc = "N"
        'controles
        If IsNumeric(wregimpat) = False Then
            tauxremb = -4 : GoTo fin_tauxremb
        End If
        If wregimpat = 0 Or wregimpat > 99 Then
            tauxremb = -4 : GoTo fin_tauxremb
        End If
        ' D and B pass this check but fall into the Case Else of the rate selection further down
        ' and still return -2.
        If typresc <> "A" And typresc <> "R" And typresc <> "H" And typresc <> "D" And typresc <> "B" Then
            tauxremb = -2 : GoTo fin_tauxremb
        End If
        If IsNumeric(specia) = False Then
            tauxremb = -6 : GoTo fin_tauxremb
        End If
        If specia = 0 Or specia > 80 Then
            tauxremb = -6 : GoTo fin_tauxremb
        End If
        'controle existence de la prestation
        req = " select * from prestations where code = '" & Replace(Trim(prestaremb), "'", "''") & "'"
        snapspec = bdd.OpenRecordset(req, DAO.RecordsetTypeEnum.dbOpenSnapshot, dbOptions)
        ' Doubling single quotes keeps a code such as O'X inside the SQL literal; an empty
        ' recordset clears taux and codjustif and returns -9.
        If Not (snapspec.EOF And snapspec.BOF) Then snapspec.MoveFirst() Else taux = 0 : codjustif = 0 : tauxremb = -9 : snapspec.Close() : snapspec = Nothing : GoTo fin_tauxremb
        snapspec.Close() : snapspec = Nothing
        'initialisations
        taux = 0
        Dim indiv As Short, tauxamc As Short
        Dim tauxacum As Short
        Dim tauxam0 As Short, justam0 As Short
        Dim justam As Short, justamc As Short, justindiv As Short
        tauxremb = 0
        datesoins = remdatexec
        datpres = remdatpresc
        'recherche de date de RAMO, [moins de 3 mois] 
        res = rech_date_AMO(datesoins, datpres, datfac, typresc, specia, acteisole, remdatderprest, tmpdate, regimepatient)
        ' tmpdate, computed from execution, prescription and invoice dates, is the date every
        ' later rate routine works with.
        If res < 0 Then tauxremb = res : GoTo fin_tauxremb
        'recup du taux AMO
        wcodcouv = ""
        res = tauxassurance(wregimpat, typresc, wcodcouv, remald, remacc, tmpdate, remdatnai, remtrentej, prestaremb, remcoeffk, rembudget, remactexo, remtraitexo, tauxam0, tauxamc, _
                            tauxacum, justam0, justam, justamc)
        If res < 0 Then tauxremb = res : GoTo fin_tauxremb
        ' An AMO rate of 100 wins outright with justam0, before the individual rate is looked up.
        If tauxam0 = 100 Then
            taux = tauxam0 : codjustif = justam0 : tauxremb = 1 : GoTo fin_tauxremb
        End If
        'recup du taux individuel
        res = tauxindiv(regimepatient, typresc, remcc, remald, remacc, tmpdate, prestaremb, specia, indiv, tauxcom, justindiv)
        If res < 0 Then tauxremb = res : GoTo fin_tauxremb
        ' An individual rate of -1 forces a 0 rate, whatever the other rates are.
        If indiv = -1 Then
            'non convention ou cas generaux ambulatoires uniquement
            taux = 0 : codjustif = justindiv : tauxremb = 1 : GoTo fin_tauxremb
        End If
        'test assimilation AMO pour HN sans individuel (hospitalisation AMO et HO, AMO=AMC sauf attestation)
        If (Trim(prestaremb) = "HN" Or Trim(prestaremb) = "PHN") Then
            taux = 0 : codjustif = justindiv : tauxremb = 1 : GoTo fin_tauxremb
        End If
        'traitement forfait hospitalier
        If Trim(prestaremb) = "MM" Then
            ' The hospital fee takes the rate already stored on the invoice service referenced by
            ' the first prestfac entry of the current entry line.
            taux = facfse.prest(saisiefse(ssvfse.trindfse1).prestfac(0)).tauxremb : codjustif = justindiv : tauxremb = 1 : GoTo fin_tauxremb
        End If
        'test justif PEC AMO = 7 ou FSE.taux=100 nonAMO
        If codjustif = 7 Then taux = 100 : tauxremb = 1 : GoTo fin_tauxremb
        'test rachat "TM du ttj"
        If (Trim(prestaremb) = "PAV") Then
            taux = 0 : codjustif = justindiv : tauxremb = 1 : GoTo fin_tauxremb
        End If
        'test en a-t-on fini avec l'individuel ?
        If (indiv = 100 And (facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O")) Then
            taux = indiv : codjustif = justindiv : tauxremb = 1 : GoTo fin_tauxremb
        End If
        'test justif PEC AMO = 999 ou FSE.taux=100 AMO ( CCI, demandes ROC ) 
        If codjustif = 999 Then taux = 100 : tauxremb = 1 : GoTo fin_tauxremb
        'Calcul du taux assurance prescrip hors nomenclature pour les fse papier
        '       uniquement pour visualiser les taux sur les prestas
        Select Case typresc
            Case "R"
                ' Outputs map by position: tauxam0, tauxamc and tauxacum receive the assurance,
                ' service and base rates; justam0, justam and justamc their justifications. Only
                ' negative returns are errors, so a 0 status continues.
                res = tauxprescrip(wregimpat, typresc, wcodcouv, remald, remacc, tmpdate, _
                                remdatnai, remtrentej, prestaremb, remcoeffk, rembudget, remactexo, remtraitexo, _
                                tauxam0, tauxamc, tauxacum, justam0, justam, justamc)
                If res < 0 Then tauxremb = res : GoTo fin_tauxremb
            Case "A", "H"
                'calcul du taux assurance des prestations en TP
                Select Case specia
                    ' A and H are accepted only for specialties 24, 26 to 29 and 50.
                    Case 24, 26 To 29, 50
                    Case Else
                        tauxremb = -6 : GoTo fin_tauxremb
                End Select
                'recup du taux auxiliaire medical, pharmacie ou transport pour prorata
                res = tauxauxphar(wregimpat, typresc, wcodcouv, remacc, tmpdate, remdatnai, prestaremb, rembudget, remactexo, remtraitexo, remtrentej, tauxam0, tauxamc, tauxacum, justam0, justam, justamc)
                If res < 0 Then tauxremb = res : GoTo fin_tauxremb
            Case Else
                tauxremb = -2 : GoTo fin_tauxremb
        End Select
        'traitement code sup
        If (specia = 1 Or specia = 22 Or specia = 23) Then
            If wregimpat = 4 Then
                If facfse.ident._100_medecin_sncf Then
                    If justam = 0 Then justam = 6 : tauxamc = 100
                End If
            End If
        End If
        'prorata - arrivee dans le neuf du systeme
        codjustifexo = codjustif
        taux = indiv : codjustif = justindiv
        ' Each candidate replaces the current rate only when strictly higher. Example: indiv 70,
        ' tauxam0 60, tauxamc 80 gives 80 with justam.
        If tauxam0 > taux Or (tauxam0 = taux And (facfse.ident.matfse = "O" Or facfse.ident.acctfse = "O")) Then
            'acctfse hopital non 100% AMO
            taux = tauxam0 : codjustif = justam0
        End If
        If tauxamc > taux Then
            taux = tauxamc : codjustif = justam
        End If
        ' On a tie, tauxacum still replaces the current rate when the invoice is not validated,
        ' has a card and is not in degraded mode without a card present.
        If tauxacum > taux Or (tauxacum = taux And (facfse.ident.fsevalid <> "O" And facfse.ident.fsesansvitale = False And (facfse.ident.mode_degrade = False Or vitale_presente))) Then
            taux = tauxacum
            If facfse.ident.fsevalid <> "O" Then
                If facfse.ident.fsesansvitale Then
                    'causes graves AMO dans la pile ne sont pas controlees comme prise en charge AMO = 7
                Else
                    ' With no base justification and an incoming code of 1, 3, 5, 6, 7, 9 or 4
                    ' with ALD, the incoming code is kept and the rate forced.
                    If justamc = 0 And (codjustifexo = 1 Or codjustifexo = 3 Or (codjustifexo = 4 And remald = "O") Or codjustifexo = 5 Or codjustifexo = 6 Or codjustifexo = 7 Or codjustifexo = 9) Then 'controle carte invalide avec piece
                        codjustif = codjustifexo
                        ' And binds tighter than Or, so code 4 forces 100 only with ALD "O".
                        ' Example: incoming code 9 with tauxacum 90 ends as rate 80, justification
                        ' 9.
                        If codjustif = 4 And remald = "O" Or codjustif = 3 Or codjustif = 1 Or codjustif = 5 Or codjustifexo = 6 Or codjustif = 7 Then taux = 100
                        If codjustif = 9 Then taux = 80
                    Else
                        codjustif = justamc
                    End If
                End If
            Else
                ' On a validated invoice the base justification always applies.
                codjustif = justamc
            End If
        End If
        tauxremb = 1
' Each GoTo here has already set the return value; a normal run ends with 1.
fin_tauxremb:
    End Function

End Module
End Namespace
