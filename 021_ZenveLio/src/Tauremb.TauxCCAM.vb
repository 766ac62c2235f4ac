' Computes the reimbursement rate for one CCAM act and reports a status code: 1 when a rate was
' set, 0 when only the base rate was looked up, and a negative value for invalid input or a
' failing lookup. The main function validates its inputs and finds the reference date. It then
' collects candidate rates TM1, TM2, TM3 and tauxtrait from the insurance, individual,
' prescription and auxiliary/pharmacy lookups, checking TC1 and TC2TC3 in between. It keeps the
' highest candidate together with its justificatif code. Option Compare Text makes every string
' comparison case-insensitive, so "a" passes as typresc and "adp" matches a regroupement.
Option Compare Text

Imports ZenveLio.mControlesCCAM
Imports ZenveLio.mControlesNGAP
Imports Fisigrille


Namespace ZenveLio
Partial Module Tauremb

    '-------------------------------------------------------
    Function tauxrembCCAM(ByRef regimepatient As Short, ByRef typresc As String, ByRef specia As String, _
                           ByRef remcc As String, ByVal remald As String, ByVal remacc As String, _
                            ByRef remdatexec As Object, ByRef remdatnai As String, ByRef remdatpresc As Object, _
                            ByRef datfac As Object, ByRef remdatderprest As Object, ByRef acteisole As Object, ByRef prestaremb As String, _
                            ByRef prestaCCAM As Boolean, ByRef baseremb_CCAM As Double, ByRef baserembhorsforfait_CCAM As Double, _
                            ByRef baserembthAMO_CCAM As Double, ByRef remcoeffk As Object, ByRef rembudget As Object, ByRef remactexo As Object, _
                            ByRef remtraitexo As Object, ByRef remtrentej As Object, ByRef taux As Short, ByRef tauxcom As Object, ByRef codjustifCCAM As Object, _
                            ByRef rangacte As Integer, ByRef ligneacte As Short, ByRef codeJustifModifie As Boolean, ByRef regroupementCCAM As String, ByRef baserembforcee As Object) As Short
        '----------------
        'Objet : Calcule le taux de remboursement pour 1 acte CCAM
        'Entree : cf Ci-dessous
        'Sortie: Taux de remboursement (taux) et code retour
        '----------------
        '/!\ A LA FIN DE LA FONCTION codjustifCCAM contient le numéro du ticket modérateur
        Dim tauxtrait As Short, TM1 As Short, TM2 As Short, TM3 As Short, taux1 As Short, tauxTC2TC3 As Short
        ' Each justifTMn holds the justificatif code that goes with rate TMn; whichever rate wins,
        ' its justificatif is copied into codjustifCCAM.
        Dim justifTM1 As Short, justifTM2 As Short, justifTM3 As Short, justiftrait As Short, justifinitial As Short
        ' anneeref is filled by rech_date_AMO and then passed to every later rate lookup.
        Dim anneeref As Date
        Dim codejustifCCAM1 As String, codejustifCCAM2 As String

        ' These receive the justificatif returned by TC1 and TC2TC3; they are copied to
        ' codjustifCCAM only when that check returns True.
        codejustifCCAM1 = ""
        codejustifCCAM2 = ""

        '----------------
        'on utilise Codejustif CCAM pour savoir si on force le taux de remboursement
        If prestaCCAM Then
            ' This branch is taken only when the caller changed the justificatif and the act
            ' exists at the execution date.
            If codeJustifModifie And CCAMmod.CCAM_ActeExiste(remdatexec, prestaremb) Then
                If codjustifCCAM <> "0" Then
                    ' When the base is forced, execution falls through to the full computation
                    ' below; otherwise the caller's taux and justificatif are kept unchanged and 1
                    ' is returned.
                    If baserembforcee Then
                    Else
                        tauxrembCCAM = 1
                        Exit Function
                    End If
                Else
                    'Donc Pas de code justificatif forcé
                    '     donc retrouver le taux de base

                    'Calcul du taux de base en fonction du regroupement (A ou R)
                    structures_publiques_librairie.res = traitt7(regimepatient, typresc, remdatexec, regroupementCCAM, TM3, justifTM3)

                    ' A result of -8 means the regroupement gave no base rate, so the user is
                    ' warned and 70 is used.
                    If structures_publiques_librairie.res = -8 Then
                        MsgBox("Le code regroupement CCAM ne permet pas de déterminer le taux de remboursement de base")
                        taux = 70
                    Else
                        taux = TM3
                        'ajout pour CRP : forcer les taux de base à 80, 85 et 100% pour le CEN
                        If regimepatient = 10 Then
                            ' For regime 10, ajoutetauxCRPCEN adds 70 for regroupements ADP, PFM,
                            ' PFE, PDA and TOR; for example, a base of 30 with ADP becomes 100.
                            taux = ajoutetauxCRPCEN(taux, Trim(regroupementCCAM))
                        End If

                    End If
                    ' False converts to 0, so this base-rate-only path returns 0 rather than 1.
                    tauxrembCCAM = False
                    Exit Function
                End If
            End If
        End If
        ' wregimpat and wcodcouv are not declared locally; the later lookups receive them instead
        ' of the parameters.
        wregimpat = regimepatient
        wcodcouv = remcc
        ' remald and remacc are ByVal, so defaulting them to "N" does not reach the caller.
        If remald = "" Then remald = "N"
        If remacc = "" Then remacc = "N"
        If Not IsNumeric(wregimpat) Then
            tauxrembCCAM = -4
            Exit Function
        End If

        'Controle Regimepatient (==0 ou >99), contrôle de la typresc (A R H D ou B), et contrôle de la specia (non nulle)
        '------------------------------------------------------------------------------------------------------------
        If wregimpat = 0 Or wregimpat > 99 Then
            ' Regime 0 and regimes above 99 are rejected with -4.
            tauxrembCCAM = -4
            Exit Function
        End If
        ' D and B pass here but reach Case Else in the Select below and return -2.
        If typresc <> "A" And typresc <> "R" And typresc <> "H" And typresc <> "D" And typresc <> "B" Then
            tauxrembCCAM = -2
            Exit Function
        End If
        If Not IsNumeric(specia) Then
            tauxrembCCAM = -6
            Exit Function
        End If
        ' A numeric zero such as "00" is rejected like a non-numeric one.
        If CDbl(specia) = 0 Then
            tauxrembCCAM = -6
            Exit Function
        End If
        ' Outputs are reset only after validation, so the earlier error returns leave taux as the
        ' caller passed it.
        taux = 0
        tauxtrait = 0
        TM1 = 0 : TM2 = 0 : TM3 = 0
        tauxrembCCAM = 0

        'Recherche anneeref dans taux de base AMO
        structures_publiques_librairie.res = rech_date_AMO(remdatexec, remdatpresc, datfac, typresc, specia, acteisole, remdatderprest, anneeref, CStr(regimepatient))
        ' Any negative status from a lookup is returned unchanged, so callers see the lookup's own
        ' error code.
        If structures_publiques_librairie.res < 0 Then
            tauxrembCCAM = structures_publiques_librairie.res
            Exit Function
        End If

        'Calcul taux assurance
        wcodcouv = ""
        ' wcodcouv was just emptied, so the coverage code remcc reaches only tauxindiv.
        structures_publiques_librairie.res = tauxassurance(wregimpat, typresc, wcodcouv, remald, remacc, anneeref, remdatnai, remtrentej, prestaremb, remcoeffk, rembudget, remactexo, remtraitexo, TM1, TM2, TM3, justifTM1, justifTM2, justifTM3)
        If structures_publiques_librairie.res < 0 Then
            tauxrembCCAM = structures_publiques_librairie.res
            Exit Function
        End If
        ' A 100% insurance rate ends the search straight away with its own justificatif.
        If TM1 = 100 Then
            taux = TM1
            codjustifCCAM = justifTM1
            tauxrembCCAM = 1
            Exit Function
        End If

        'Puis Controles Ticket Moderateur CCAM
        '------------------------------------------------------------------
        If mControlesCCAM.TC1(remdatexec, prestaremb, taux1, codejustifCCAM1) Then
            taux = taux1
            codjustifCCAM = codejustifCCAM1
            tauxrembCCAM = 1
            Exit Function
        End If
        ' An R justificatif becomes 0 here, so among the letter codes only a caller-supplied C can
        ' reach the 100% branch further down.
        If codjustifCCAM = "R" Then codjustifCCAM = 0

        'Calcul du taux individuel
        structures_publiques_librairie.res = tauxindiv(regimepatient, typresc, remcc, remald, remacc, anneeref, Trim(regroupementCCAM), specia, tauxtrait, tauxcom, justiftrait)
        If structures_publiques_librairie.res < 0 Then
            tauxrembCCAM = structures_publiques_librairie.res
            Exit Function
        End If
        ' A tauxtrait of -1 yields a 0% rate with the individual justificatif.
        If tauxtrait = -1 Then
            taux = 0
            codjustifCCAM = justiftrait
            tauxrembCCAM = 1
            Exit Function
        End If
        ' A 100% individual rate ends the search unless matfse or acctfse is "O"; in that case it
        ' goes on to the comparison, where an equal TM1 wins.
        If tauxtrait = 100 And Strfse.facfse.ident.matfse <> "O" And Strfse.facfse.ident.acctfse <> "O" Then
            taux = tauxtrait
            codjustifCCAM = justiftrait
            tauxrembCCAM = 1
            Exit Function
        End If
        ' TC2TC3 receives the act rank and field 12 of the current CPS situation row; when it
        ' returns True, its rate is used.
        If mControlesCCAM.TC2TC3(rangacte, Teleservices.structures_publiques_cps.situcps(Teleservices.structures_publiques_cps.situec).Fields(12), remdatexec, prestaremb, prestaCCAM, baseremb_CCAM, baserembhorsforfait_CCAM, baserembthAMO_CCAM, tauxTC2TC3, codejustifCCAM2) Then
            taux = tauxTC2TC3
            codjustifCCAM = codejustifCCAM2
            tauxrembCCAM = 1
            Exit Function
        End If

        Select Case typresc
            Case "R"
                structures_publiques_librairie.res = tauxprescrip(wregimpat, typresc, wcodcouv, remald, remacc, anneeref, remdatnai, remtrentej, Trim(regroupementCCAM), remcoeffk, rembudget, remactexo, remtraitexo, TM1, TM2, TM3, justifTM1, justifTM2, justifTM3)
                ' As in the base-rate branch, -8 is not an error here: TM3 is set to 70 with
                ' justificatif 0.
                If structures_publiques_librairie.res = -8 Then
                    structures_publiques_librairie.res = 0
                    TM3 = 70
                    justifTM3 = 0
                End If
                If structures_publiques_librairie.res < 0 Then
                    tauxrembCCAM = structures_publiques_librairie.res
                    Exit Function
                End If
            Case "A", "H"
                'Vérification sur les spécialités : 24, 26, 27, 28, 29 et 50
                Select Case specia
                    ' specia was already checked as numeric; any value outside these six returns
                    ' -6.
                    Case 24, 26, 27, 28, 29, 50
                        structures_publiques_librairie.res = tauxauxphar(wregimpat, typresc, wcodcouv, remacc, anneeref, remdatnai, prestaremb, rembudget, remactexo, remtraitexo, remtrentej, TM1, TM2, TM3, justifTM1, justifTM2, justifTM3)
                        If structures_publiques_librairie.res < 0 Then
                            tauxrembCCAM = structures_publiques_librairie.res
                            Exit Function
                        End If
                    Case Else
                        tauxrembCCAM = -6
                        Exit Function
                End Select
            Case Else
                tauxrembCCAM = -2
                Exit Function
        End Select

        'Choix du taux le plus élevé et du justificatif correspondant
        If codjustifCCAM = "R" Or codjustifCCAM = "C" Then
            taux = 100
        Else
            ' Val gives 0 for a non-numeric caller justificatif.
            justifinitial = Val(codjustifCCAM)
            taux = tauxtrait
            codjustifCCAM = justiftrait
            ' And binds tighter than Or: TM1 wins if it is greater, or if it is equal and matfse
            ' or acctfse is "O". For example, tauxtrait 100 and TM1 100 with matfse "O" gives
            ' justifTM1.
            If TM1 > taux Or TM1 = taux And (Strfse.facfse.ident.matfse = "O" Or Strfse.facfse.ident.acctfse = "O") Then
                taux = TM1
                codjustifCCAM = justifTM1
            End If
            If TM2 > taux Then
                taux = TM2
                codjustifCCAM = justifTM2
            End If
            ' An equal TM3 replaces the current rate only when the FSE is not validated and is not
            ' without Vitale.
            If TM3 > taux Or TM3 = taux And Strfse.facfse.ident.fsevalid <> "O" And Not Strfse.facfse.ident.fsesansvitale Then
                taux = TM3
                If Strfse.facfse.ident.fsevalid <> "O" Then
                    If Strfse.facfse.ident.fsesansvitale Then
                    Else
                        ' When TM3 has justificatif 0, the caller's justificatif is kept if it is
                        ' 1, 3, 4, 5, 6, 7 or 9. For example, TM3 70 with initial justificatif 9
                        ' gives taux 80 and code 9, and with justificatif 4 gives 100.
                        If justifTM3 = 0 And (justifinitial = 1 Or justifinitial = 3 Or justifinitial = 4 Or justifinitial = 5 Or justifinitial = 6 Or justifinitial = 7 Or justifinitial = 9) Then
                            codjustifCCAM = justifinitial
                            If codjustifCCAM = 4 Or codjustifCCAM = 3 Or codjustifCCAM = 1 Or codjustifCCAM = 5 Or justifinitial = 6 Or codjustifCCAM = 7 Then taux = 100
                            If codjustifCCAM = 9 Then taux = 80
                        Else
                            codjustifCCAM = justifTM3
                        End If
                    End If
                Else
                    codjustifCCAM = justifTM3
                End If
            End If
        End If
        'ajout pour CRP
        If regimepatient = 10 Then
            ' This runs after every other choice, including a forced 100, so 100 with ADP becomes
            ' 170.
            taux = ajoutetauxCRPCEN(taux, Trim(regroupementCCAM))
        End If
        tauxrembCCAM = 1
    End Function

    ''' <summary>
    ''' The parameters are untyped, so the +70 is applied to whatever numeric value is passed, and
    ''' the result is converted to Short.
    ''' </summary>
    Function ajoutetauxCRPCEN(ByRef tauxorigine, ByRef regroup) As Short
        Dim temp = regroup
        If temp = "ADP" Or temp = "PFM" Or temp = "PFE" Or temp = "PDA" Or temp = "TOR" Then
            ajoutetauxCRPCEN = tauxorigine + 70
        Else
            ajoutetauxCRPCEN = tauxorigine
        End If
    End Function

    ''' <summary>
    ''' This subtracts 70 only above 100, so 170 with TOR gives 100. A rate of 100 is returned
    ''' unchanged, so ajoutetauxCRPCEN(30, "ADP") = 100 does not map back to 30.
    ''' </summary>
    Function enlevetauxCRPCEN(ByRef tauxorigine, ByRef regroup) As Short
        Dim temp
        If tauxorigine > 100 Then
            temp = regroup
            If temp = "ADP" Or temp = "PFM" Or temp = "PFE" Or temp = "PDA" Or temp = "TOR" Then
                enlevetauxCRPCEN = tauxorigine - 70
            Else
                enlevetauxCRPCEN = tauxorigine
            End If
        Else
            enlevetauxCRPCEN = tauxorigine
        End If
    End Function

End Module
End Namespace
