' Builds the input blocks of each FSE the invoice is split into, submits them to the Fisisv32 full
' control, and turns the rules it reports back into forcings on the prestations. For each FSE, the
' header is built first. Then each entered line whose ALD and situation match that FSE's coverage
' adds its prestation groups through the mef_ builders, followed by the 1910 totals, a size check,
' the input buffer and a 3500 paying-fund block. Returned 2000 groups add AMO forcings, and 3520
' groups are collected in mControlesCCAM and shown to the user. Rules the user forces are stored
' in forcageCCAM, so the next call emits them as 3530 groups; the call returns 1 on success,
' otherwise a negative value.
Option Compare Text
Option Explicit On
Imports System.Windows.Forms
Imports Teleservices
Imports Teleservices.Structures_publiques_services
Imports vb = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility

Namespace ZenveLio
Partial Public Module ssvfse

    ''' <summary>
    ''' modeCalculSTS is only passed through to mef_3710 and to the NGAP line builder, so its
    ''' meaning is decided there.
    ''' </summary>
    Public Function mise_en_forme_fse_pour_controle_CCAM(ByRef modeCalculSTS As Boolean) As Short

        '---> M.E.F
        Dim i As Integer, j As Integer, l As Short, m As Short

        ' Rows 1 and 2 map a CCAM prestation sequence number (noprest, starting at 1) back to its
        ' saisiefse index and prestfac index; the control results refer to prestations by that
        ' number.
        Dim numeroStringLigneFse(201, 201) As Short

        ' Holds the last builder or control status; any negative value is returned at once, except
        ' for the rule collection, which sets -1 and carries on.
        Dim retour As Short

        ' Kept separate from retour because the next FSE's header call overwrites retour; this
        ' flag still forces a final -1 when any FSE reported a rule.
        Dim regleEnAttente As Boolean = False

        Dim nForcageAMOTrouve As Boolean

        Dim nForcage As Short

        Dim premierPassage As Boolean = False
        ' Called once, with premierPassage False, before the loop over nombrefse.
        calcul_nombre_fse(premierPassage)

        ' Receive buffer of 10000 characters for FISISV_RecupStruct; it is refilled with spaces
        ' before each read.
        Dim ligneFseNarcotest As String = Space(10000)


        ' Each pass builds and controls one FSE completely before moving to the next, so an early
        ' return leaves the later FSEs unprocessed.
        For indicefse = 1 To nombrefse


            '--> M.E.F Initialisations dditives
            nbgroup18xx = 0
            ' The group counters are reset per FSE because their sum is checked against the 499
            ' limit for each FSE separately.
            nbgroup17101720 = 0
            nbgroup1610 = 0
            nbgroup16201630 = 0
            nbgroup2100 = 0
            ' Running count that feeds nbgroup17101720 through the rounding after each entered
            ' line.
            nb17101720 = 0


            Try

                ' Resetting the block index to -1 makes the buffer loop further down send only the
                ' blocks built for the current FSE.
                indfsessv = -1 ' 25/11/02
                ReDim fsessv(0)

                '--> M.E.F Header
                premierPassage = False
                'le premier passage quand il a la valeur false 
                retour = mise_en_forme_debut_fse(premierPassage)


                ' A failed header stops the whole function, not just this FSE.
                If retour < 0 Then Return retour

                ' noprest restarts at 0 for each FSE, so the prestation numbers in the control
                ' results are local to the FSE being controlled.
                noprest = 0
                montantf1910 = 0
                montantr1910 = 0
                montanta1910 = 0
                montantc1910 = 0
                montanttf1910 = 0
                ' The amounts accumulate over every CCAM prestation of this FSE and feed mef_1910.
                cumulforfaitdentaire = 0

                For indfse1 = 0 To MAX_LIGNES

                    ' The first entered line with an empty prestasaisie ends the list.
                    If saisiefse(indfse1).prestasaisie = "" Then Exit For

                    ' Only lines whose ALD flag and situation equal the current FSE's coverage
                    ' belong to it; lines of the other FSEs are skipped here.
                    If saisiefse(indfse1).couvertureligne.ald = facfse.ident.couvfse(indicefse).ald And saisiefse(indfse1).couvertureligne.situation = facfse.ident.couvfse(indicefse).situation Then

                        ' These per-line working totals start at zero for each matching entered
                        ' line.
                        wdenombrement = 0
                        wnombrez080 = 0
                        wmontZ1Z2 = 0
                        wcoefz1z2 = 0
                        wqteZ080 = 0
                        wmontZ080 = 0

                        If saisiefse(indfse1).prestasaisie <> "" Then

                            For indfse2 = 0 To MAX_LIGNES

                                ' A prestfac entry pointing at an empty prestation code ends the
                                ' prestation list of this line.
                                If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "" Then Exit For


                                If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed <> "" Then

                                    '-------- DEBUT CMU ------------
                                    supprimerforcageAMOActe(facfse.prest(saisiefse(indfse1).prestfac(indfse2)), "C")
                                    Dim categorieMedicale As String
                                    Dim panierDent As String
                                    Dim categorieMedicale2 As String
                                    Dim panierDent2 As String
                                    ' Each prestation first loses its "C" AMO forcing, then may
                                    ' get it back below. This applies only when the prestation
                                    ' carries a tooth detail and its category is "PD".
                                    If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent.Length > 0 Then
                                        categorieMedicale = getCategorieMedicaleCCAM(facfse.prest(saisiefse(indfse1).prestfac(indfse2)))
                                        'si c'est une PT ou une PT1_2 on set le panier
                                        If categorieMedicale = "PD" Then
                                            ' The basket comes from the ceiling table, looked up
                                            ' with "so" and the entry date; when no row is found,
                                            ' the basket stays empty.
                                            Dim ligneTablePlafond As mResources.ligneTablePlafonds = mResources.getLignePlafond(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed, "so", saisiefse(indfse1).datesaisie)
                                            panierDent = ""
                                            If ligneTablePlafond IsNot Nothing Then panierDent = ligneTablePlafond.panier
                                            ' Compares with each earlier prestation of the same
                                            ' line on the same tooth. Example: baskets A and B on
                                            ' one tooth give each of the two prestations a "C"
                                            ' forcing, unless it already has AMO forcings. Two
                                            ' "PD" prestations that both lack a ceiling row
                                            ' compare equal (both empty) and get none.
                                            For i = 0 To indfse2 - 1
                                                If facfse.prest(saisiefse(indfse1).prestfac(i)).detaildent = facfse.prest(saisiefse(indfse1).prestfac(indfse2)).detaildent Then
                                                    categorieMedicale2 = getCategorieMedicaleCCAM(facfse.prest(saisiefse(indfse1).prestfac(i)))
                                                    If categorieMedicale2 = "PD" Then
                                                        Dim ligneTablePlafond2 As mResources.ligneTablePlafonds = mResources.getLignePlafond(facfse.prest(saisiefse(indfse1).prestfac(i)).presta_Renamed, "so", saisiefse(indfse1).datesaisie)
                                                        panierDent2 = ""
                                                        If ligneTablePlafond2 IsNot Nothing Then panierDent2 = ligneTablePlafond2.panier
                                                        If panierDent <> panierDent2 Then
                                                            'rajouter un forcage sur la paire de prestas problematique
                                                            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).nbforcageAMO = 0 Then
                                                                ajouteforcageAMOActe(facfse.prest(saisiefse(indfse1).prestfac(indfse2)), "C")
                                                            End If
                                                            If facfse.prest(saisiefse(indfse1).prestfac(i)).nbforcageAMO = 0 Then
                                                                ajouteforcageAMOActe(facfse.prest(saisiefse(indfse1).prestfac(i)), "C")
                                                            End If
                                                            ' This module-level flag is not reset here; it only
                                                            ' triggers the warning message after all FSEs are
                                                            ' built.
                                                            forcagePanachageProtheseDentaire = True
                                                        End If
                                                    End If
                                                End If
                                            Next

                                        End If
                                    End If
                                    '-------- FIN CMU ------------

                                    Dim ACEstSecondaire As Boolean = estActeSecondaireOuComplementaire(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed, facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM)

                                    '--> M.E.F 1910 (boucle)
                                    If ((facfse.prest(saisiefse(indfse1).prestfac(indfse2)).soumisparcours = facfse.ident.couvfse(indicefse).soumisparcours) Or ACEstSecondaire) And saisiefse(indfse1).couvertureligne.ald = facfse.ident.couvfse(indicefse).ald And saisiefse(indfse1).couvertureligne.situation = facfse.ident.couvfse(indicefse).situation Then


                                        ' Reached only when the prestation's parcours flag matches
                                        ' the FSE's, or the act is secondary or complementary, and
                                        ' the coverage still matches.
                                        If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM Then


                                            ' Each amount is rounded with arrondi1 before it is
                                            ' summed. The AMO-free remainder montanta1910 is
                                            ' recomputed from the two totals rather than
                                            ' accumulated.
                                            montantf1910 = montantf1910 + arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).montantpaye)
                                            montantr1910 = montantr1910 + arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembamo)
                                            montanta1910 = montantf1910 - montantr1910

                                            ' The complementary amount is summed only with
                                            ' third-party payment "O" or either DRE flag.
                                            If facfse.ident.tpcomp = "O" Or facfse.ident.avec_DRE Or facfse.ident.en_dreSsFse Then
                                                montantc1910 = montantc1910 + arrondi1(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).rembcomp)

                                            End If

                                            ' Only CCAM prestations get a sequence number, so NGAP
                                            ' prestations can never be targeted by the returned
                                            ' 2000 or 3520 groups.
                                            noprest = noprest + 1

                                            numeroStringLigneFse(1, noprest) = indfse1
                                            numeroStringLigneFse(2, noprest) = indfse2

                                            '--> M.E.F 1610 Actes(boucle)
                                            retour = CShort(mef_1610CCAM())
                                            ' The builders below run in a fixed order; each can
                                            ' abort the whole function with its negative status.
                                            If retour < 0 Then Return retour

                                            '1820 (Boucle)-Actes-date de réalisation
                                            If facfse.ident.matfse <> "O" And facfse.ident.acctfse <> "O" Then
                                                ' The 1820 group is skipped when the FSE is flagged
                                                ' "O" for matfse or for acctfse.
                                                retour = mef_1820CCAM()
                                                If retour < 0 Then Return retour
                                            End If


                                            '1830 (boucle)-Actes-unité de calcul 1.1.
                                            If Val(structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields(13)) = 6 Or Val(structures_publiques_cps.situcps(structures_publiques_cps.situec).Fields(13)) = 76 Then
                                                'Action Besoin 36157 : identification temporaire de la puce non obligatoire
                                            End If

                                            '1840 (boucle)-Actes-Code COP
                                            'Action Besoin 16543 : Supression de l'affectation de l'EP en reprise du CPS si elle existe   
                                            If Trim(facfse.prest(saisiefse(indfse1).prestfac(indfse2)).ep) <> "" Then
                                                ' The 1840 group is emitted only when the prestation
                                                ' has a non-blank ep.
                                                retour = mef_1840()
                                                If retour < 0 Then Return retour

                                            End If


                                            '1855 (Boucle)--Actes-Qualification d'exécutant
                                            If typps = "R" Or typps = "B" Then
                                                ' The executant group is built only for typps "R" or
                                                ' "B", and only when the line names an executant.
                                                If Trim(saisiefse(indfse1).executantligne.numident) <> "" Then
                                                    retour = mef_1870()
                                                    If retour < 0 Then Return retour

                                                End If
                                            End If


                                            '1880 (boucle)--Actes-N° de lieu d'exercice
                                            If Trim(saisiefse(indfse1).lieuexercice) <> "" Then
                                                ' Optional groups 1880 and 1890 depend only on the
                                                ' entered line, so every prestation of that line
                                                ' gets them.
                                                retour = mef_1880()
                                                If retour < 0 Then Return retour

                                            End If


                                            '1890 (boucle)--Actes-Appartenance à un réseau
                                            If Trim(saisiefse(indfse1).identreseau) <> "" Then
                                                retour = mef_1890()
                                                If retour < 0 Then Return retour

                                            End If

                                            '-->M.E.F 2020 (boucle)
                                            retour = mef_2020(indfse1, indfse2)
                                            ' mef_2020 and mef_3710 receive the indices
                                            ' explicitly, while the other builders rely on
                                            ' module-level state.
                                            If retour < 0 Then Return retour

                                            '-->M.E.F 2100 Actes (boucle)
                                            retour = mef_2100()
                                            If retour < 0 Then Return retour

                                            '-->M.E.F 2200
                                            retour = mef_2200()
                                            If retour < 0 Then Return retour

                                            '-->M.E.F 3710
                                            retour = mef_3710(modeCalculSTS, indfse1, indfse2)
                                            If retour < 0 Then Return retour

                                            '-->M.E.F 3470
                                            retour = mef_3470()
                                            If retour < 0 Then Return retour


                                            'le premier passage quand il a la valeur false 
                                            premierPassage = False
                                            ' The IDIK line closes the prestation's act groups
                                            ' before its forced rules are appended.
                                            retour = mise_en_forme_ligne_fse_IDIK(premierPassage)
                                            If retour < 0 Then Return retour

                                            ' Emits one 3530 group per non-empty forced rule.
                                            ' These entries are filled at the end of a previous
                                            ' call, after the user forces a reported rule. The
                                            ' array is 1-based.
                                            For nForcage = 1 To facfse.prest(saisiefse(indfse1).prestfac(indfse2)).nbforcageCCAM
                                                If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).forcageCCAM(nForcage) <> "" Then
                                                    retour = mef_3530(nForcage)
                                                    If retour < 0 Then Return retour
                                                End If
                                            Next


                                        Else


                                            '-->MEF_NGAP
                                            retour = mise_en_forme_ligne_fse_NGAP(modeCalculSTS)
                                            ' Non-CCAM prestations go through the NGAP builder;
                                            ' they are neither numbered nor added to the 1910
                                            ' totals here.
                                            If retour < 0 Then Return retour


                                            'le premier passage quand il a la valeur false 
                                            premierPassage = False
                                            retour = mise_en_forme_ligne_fse_IDIK2(premierPassage)
                                            If retour < 0 Then Return retour

                                        End If ' CCAM
                                    End If
                                End If
                            Next indfse2


                            '---> Arrondi Nb17101720
                            nbgroup17101720 = nbgroup17101720 + Int((nb17101720 + 4) / 5)
                        End If
                    End If

                Next indfse1

                '==== controles FSE ====

                '1910 (Boucle)
                montanttf1910 = totalcompfac
                ' montanttf1910 is taken from totalcompfac rather than from the per-prestation
                ' sums.
                retour = CShort(mef_1910())
                If retour < 0 Then Return retour

                '-------- Contrôle de taille --------
                If nbgroup1610 + nbgroup18xx + nbgroup16201630 + nbgroup17101720 + nbgroup2100 > 499 Then
                    ' The five group counters may total at most 499; at 500 this FSE is rejected
                    ' and the function returns -1 without building the later FSEs.
                    MsgBox(" Trop de données dans la FSE")
                    retour = -1
                    Return retour
                End If

                '-------- Creation du Buffer FSSV --------
                ret = Fisisv32.FISISV_SRT_CommencerZoneEntree()
                ' Appends blocks 0 to indfsessv in build order; with indfsessv still at -1, no
                ' block is sent.
                For i = 0 To indfsessv
                    ret = Fisisv32.FISISV_SRT_CompleterZoneEntree(SSVBloc2Buffer(fsessv(i)), Len(SSVBloc2Buffer(fsessv(i))))
                Next i


                '-------- Contrôle Caisse de paiement --------
                Dim sval As SSVBloc
                ' Single-field block type 3500 holding the paying fund.
                sval.Fields = New String(0) {}
                sval.FieldsCount = 1
                sval.Type = 3500
                ' When the ini key general/tarifOM equals 1, the fund is fixed at 971; otherwise
                ' CaisseExecutant is padded to three digits, e.g. 12 gives "012".
                If declare32.GetPrivateProfileint("general", "tarifOM", 0, tcecini) = 1 Then
                    sval.Fields(0) = 971
                Else
                    sval.Fields(0) = CaisseExecutant.ToString("000")
                End If
                ret = Fisisv32.FISISV_SRT_CompleterZoneEntree(SSVBloc2Buffer(sval), Len(SSVBloc2Buffer(sval)))

                'Exécuter la FSE
                ret = Fisisv32.FISISV_SRT_ControleComplet()

                'Gestion Erreurs
                If ret <> 0 And Not (ret = 53537) And Not (ret = 53538) Then
                    ' Statuses 0, 53537 and 53538 all let processing continue to the result
                    ' reading.
                    Fisisv32.TrapSSVError(ret, -1, "")
                    retour = -1
                    Return retour
                End If

                '-------- Gestion des Forcages --------

                mControlesCCAM.nForcages = 0
                ' The rule list is rebuilt from scratch for each FSE, so only the current FSE's
                ' rules are shown.
                ReDim mControlesCCAM.tForcages_Renamed(0)

                ' Reads at most 99 result groups (indices 0 to 98); a status of -4 ends the list
                ' early.
                For j = 1 To 99
                    ligneFseNarcotest = New String(" "c, 10000)
                    ret = Fisisv32.FISISV_RecupStruct(j - 1, ligneFseNarcotest, 10000)
                    If ret = -4 Then Exit For
                    ' Assigning the raw buffer lets gSVmotcle expose the group type and its fields
                    ' by index.
                    gSVmotcle.Buffer = ligneFseNarcotest
                    Select Case gSVmotcle.TypeDeGroupe
                        Case 2000
                            ' Field 0 is read as the prestation sequence number and mapped back
                            ' through numeroStringLigneFse. Field 1 is the AMO forcing code to
                            ' keep.
                            supprimerforcageAMOActe(facfse.prest(saisiefse(numeroStringLigneFse(1, Val(gSVmotcle(0)))).prestfac(numeroStringLigneFse(2, Val(gSVmotcle(0))))), "C")

                            With facfse.prest(saisiefse(numeroStringLigneFse(1, Val(gSVmotcle(0)))).prestfac(numeroStringLigneFse(2, Val(gSVmotcle(0)))))
                                ' A code already present is not added again, so repeated runs do
                                ' not duplicate it.
                                nForcageAMOTrouve = False
                                For i = 1 To .nbforcageAMO
                                    If .forcageAMO(i) = gSVmotcle(1) Then nForcageAMOTrouve = True
                                Next i
                                If Not nForcageAMOTrouve Then
                                    .nbforcageAMO = .nbforcageAMO + 1

                                    ' The array is 1-based: its first addition creates slots 0 and
                                    ' 1, and later ones grow it with Preserve.
                                    If .nbforcageAMO = 1 Then
                                        ReDim .forcageAMO(.nbforcageAMO)
                                    Else

                                        ReDim Preserve .forcageAMO(.nbforcageAMO)

                                    End If
                                    .forcageAMO(.nbforcageAMO) = gSVmotcle(1)

                                End If
                            End With


                        Case 3520
                            ' Each 3520 group becomes one rule entry, indexed from 1.
                            mControlesCCAM.nForcages = mControlesCCAM.nForcages + 1
                            ReDim Preserve mControlesCCAM.tForcages_Renamed(mControlesCCAM.nForcages)
                            mControlesCCAM.tForcages_Renamed(mControlesCCAM.nForcages).Regle = gSVmotcle(0)
                            ' Example: fields "X", "Y" give the label "X   (Y)".
                            mControlesCCAM.tForcages_Renamed(mControlesCCAM.nForcages).libelle = gSVmotcle(2) + "   (" + gSVmotcle(3) + ")"
                            If gSVmotcle(1) = "O" Then
                                mControlesCCAM.tForcages_Renamed(mControlesCCAM.nForcages).Forcable = True
                            Else
                                mControlesCCAM.tForcages_Renamed(mControlesCCAM.nForcages).Forcable = False
                            End If
                            mControlesCCAM.tForcages_Renamed(mControlesCCAM.nForcages).CC_Force = False
                            ' Field 4 is the number of prestations concerned. Their sequence
                            ' numbers follow in fields 5 onward, so a count of 2 reads fields 5
                            ' and 6.
                            mControlesCCAM.tForcages_Renamed(mControlesCCAM.nForcages).CC_nbPrestas = CShort(Val(gSVmotcle(4)))
                            ReDim mControlesCCAM.tForcages_Renamed(mControlesCCAM.nForcages).CC_Prestas(mControlesCCAM.tForcages_Renamed(mControlesCCAM.nForcages).CC_nbPrestas)

                            For l = 1 To CShort(Val(gSVmotcle(4)))
                                mControlesCCAM.tForcages_Renamed(mControlesCCAM.nForcages).CC_Prestas(l) = CShort(Val(gSVmotcle(l + 4)))
                            Next l
                            ' A reported rule is not returned at once: the remaining groups are
                            ' still read, and the flag keeps the final result at -1.
                            retour = -1
                            regleEnAttente = True
                        Case 3531
                            MsgBox("Pb ICI")
                    End Select
                Next j
                ' The dialog is shown only when at least one 3520 rule was read. The cursor is set
                ' back to normal while it is open.
                If mControlesCCAM.nForcages > 0 Then
                    Cursor.Current = declare32.vbnormal
                    interface_librairie.montrerControleCompletCCAM()
                    ' Only entries with CC_Force set once the dialog returns are applied. Each
                    ' listed prestation gets the rule appended to forcageCCAM, and the 3530 loop
                    ' emits it on the next call.
                    For l = 1 To mControlesCCAM.nForcages
                        If mControlesCCAM.tForcages_Renamed(l).CC_Force Then
                            For m = 1 To mControlesCCAM.tForcages_Renamed(l).CC_nbPrestas
                                With facfse.prest(saisiefse(numeroStringLigneFse(1, mControlesCCAM.tForcages_Renamed(l).CC_Prestas(m))).prestfac(numeroStringLigneFse(2, mControlesCCAM.tForcages_Renamed(l).CC_Prestas(m))))
                                    .nbforcageCCAM += 1
                                    ReDim Preserve .forcageCCAM(.nbforcageCCAM)
                                    .forcageCCAM(.nbforcageCCAM) = mControlesCCAM.tForcages_Renamed(l).Regle
                                End With
                            Next
                        End If
                    Next l
                    ' Restores the wait cursor for the rest of the processing.
                    Cursor.Current = Cursors.WaitCursor
                End If

            Catch ex As Exception

                '-->E.T.S
                'PROBLEME!!!
                If retour >= 0 Then retour = -1
                ' Any exception ends the whole function. It returns the last negative status, or
                ' -1.
                Return retour


            End Try

        Next indicefse

        'Suite a l'incoherence des prestas dentaires dans une meme dent,
        'Un forcage a été ajouté sur chaque prestation, et on affiche un message si on doit sortir du paramètrage des forfaits complémentaires 
        If forcagePanachageProtheseDentaire Then
            ' Shown once after all FSEs, whenever any same-tooth basket mismatch was found. It is
            ' shown even if the function then returns a negative status.
            MsgBox("Attention il y a incohérence des paniers de soins sur une même dent, vérifiez vos prestations (si vous passez outre ce message, un forcage sera ajouté à la facture)")
        End If

        'Fin du Mise_en_forme_FSE
        If regleEnAttente Then retour = -1
        ' Any negative status is returned unchanged; every non-negative one becomes 1.
        If retour < 0 Then
        Else
            retour = 1
        End If
        Return retour

    End Function

End Module
End Namespace
