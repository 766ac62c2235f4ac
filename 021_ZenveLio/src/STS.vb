' Builds the input groups for the STS complementary-tarification service from the practitioner
' card, the beneficiary's card data and the invoice being keyed, calls the service once per
' coverage and gathers the returned groups into STS_Resultats, splitting 3750 codes into blocking
' errors and warnings. Depending on the caller, the results either open the assistance screen or
' are written back into facfse and VITALE.cbenef(benec) by STS_SauvegarderResultatsDansFacture.
' STS_Entrees keeps a copy of every group sent, and STS_NbResultatsAvantModif marks where the
' service's groups end and locally appended groups begin. Later steps rely on both: formula
' choice, the rebuild in InsererStructuresManquantesEntree, and archiving by STS_ArchiverGroupes.
' All these arrays are 1-based, with slot 0 left unused. Option Compare Text makes every string
' comparison in the module case-insensitive, including formula numbers and AMC forcing values.
Option Compare Text
Imports Teleservices
Namespace ZenveLio
Module STS
    '==========================================================================================================
    Public Const DEFAUT_PMSS As String = "294600"
    Public Const DEFAUT_DA As String = "1750"
    Public Const DEFAUT_DM As String = "1500"
    Public Const DEFAUT_CS As String = "2300"
    Public Const DEFAUT_MPC As String = "200"
    Public Const DEFAUT_MCS As String = "300"
    Public Const DEFAUT_MCC As String = "327"
    ''' <summary>
    ''' These three defaults are empty. Unless the matching database parameter is set, the last
    ''' three 3740 fields are sent empty, because padding is only applied to non-empty values.
    ''' </summary>
    Public Const DEFAUT_MPC_HM As String = ""
    Public Const DEFAUT_MCS_HM As String = ""
    Public Const DEFAUT_MCC_HM As String = ""
    Public Const DEFAUT_ACTE_HP As String = "CS+MPC"
    ''' <summary>
    ''' Copy of each group sent to the service during the last STS_Tarification run, across all
    ''' coverages, indexed 1..STS_NbEntrees. It is read back by STS_ArchiverGroupes and
    ''' InsererStructuresManquantesEntree.
    ''' </summary>
    Public STS_Entrees() As SSVBloc
    Public STS_NbEntrees As Integer
    ''' <summary>
    ''' Number of result groups that came back from the service, or were rebuilt by
    ''' InsererStructuresManquantesEntree. Groups past this index were appended locally by
    ''' StockerOuRemplacerFormule and get a separate pass when saving.
    ''' </summary>
    Public STS_NbResultatsAvantModif As Integer
    ''' <summary>
    ''' Kept so that InsererStructuresManquantesEntree can re-run the tarification with the same
    ''' call reason.
    ''' </summary>
    Public STS_DernierMotifAppel As String
    ''' <summary>
    ''' The flags and texts build up over every result of a run and are reset only at the start of
    ''' STS_Tarification. Each message line reads "code : label" followed by a newline.
    ''' </summary>
    Public STS_WarningRencontre As Boolean
    Public STS_ErreurRencontree As Boolean
    Public STS_LibelleWarningRencontre As String
    Public STS_LibelleErreurRencontree As String
    Public STS_AfficherChampFacultatifs As Boolean
    ''' <summary>
    ''' When True, EffacerTousForcagesAMC returns without touching any forcing.
    ''' </summary>
    Public b_test629_fonc_rev25 As Boolean
    '================================================================================================================================
    '22/08/2024, n° 2301-04746 DEBUT : mise en place de la formule de calcul STS
    Public Sub STS_ConserverEntree(ByRef p As GroupeSV)
        STS_NbEntrees = STS_NbEntrees + 1
        ReDim Preserve STS_Entrees(STS_NbEntrees)
        STS_Entrees(STS_NbEntrees) = SSVBuffer2Bloc(p.Buffer)
    End Sub
    ''' <summary>
    ''' Returns a negative value when a formatting step fails or the group limit is exceeded (-1), 0
    ''' when no beneficiary is chosen, and 1 otherwise. MotifAppel and nopresta are ByRef, so values
    ''' forced through the debug prompts reach the caller. AvecEcranAssistance chooses between
    ''' opening the assistance screen and saving straight into the invoice.
    ''' </summary>
    Public Function STS_Tarification(ByRef AssistanceUniquement As Boolean, ByRef MotifAppel As String, ByRef nopresta As Integer, ByRef AvecEcranAssistance As Boolean) As Short
        Dim buffer1, buffer As String
        Dim toto1, ico, I As Integer
        Dim grp As New GroupeSV
        Dim fse_eclair As Boolean
        ' Results, entries and messages are cleared before any check. An early exit therefore
        ' leaves only the diagnostic it adds, and nothing from a previous call.
        STS_NbResultats = 0
        ReDim STS_Resultats(STS_NbResultats)
        STS_NbEntrees = 0
        ReDim STS_Entrees(STS_NbEntrees)
        STS_DernierMotifAppel = MotifAppel
        STS_DernierNoPresta = nopresta
        STS_ErreurRencontree = False
        STS_WarningRencontre = False
        STS_LibelleErreurRencontree = ""
        STS_LibelleWarningRencontre = ""
        'Reprise récupération valeurs stockées
        nbgroup18xx = 0
        nbgroup17101720 = 0
        nbgroup1610 = 0
        nbgroup16201630 = 0
        nbgroup2100 = 0
        nb17101720 = 0
        nbgroup18xx = 0
        controleprov = False
        controledef = True

        STS_Tarification = 0
        ' nombrefse, read straight after, bounds the loop over facfse.ident.couvfse. Zero means
        ' there is nothing to price, and the function returns 1 with a diagnostic.
        calcul_nombre_fse(False)
        If nombrefse = 0 Then
            STS_AjouterDiagnostic("9TC2", "Vous devez saisir au moins un acte avant d'appeler l'assistance à la tarification de la part complémentaire.", "")
            STS_Tarification = 1
            GoTo fin
        End If

        ' No beneficiary chosen: the return value stays 0 from the line above. The screen is
        ' opened only so the user can see the diagnostic just added.
        If benec = 0 Then
            STS_AjouterDiagnostic("9TC2", "Vous devez lire une carte Vitale ou choisir un patient avant d'appeler l'assistance à la tarification de la part complémentaire.", "")
            If AvecEcranAssistance Then
                interface_librairie.STS_OuvrirEcran()
            End If
            GoTo fin
        End If

        ' Clears AMC forcings before the service returns new ones. Forcings on prestations with a
        ' forced amount are kept (see EffacerTousForcagesAMC).
        EffacerTousForcagesAMC()
        ' Each coverage gets its own input zone and its own service call. Results, entries and the
        ' error texts are not reset between iterations, so they pile up across coverages.
        ' STS_NbResultatsAvantModif is updated after each one.
        For indicefse = 1 To nombrefse
            ' The loop that sends FSE groups runs over fsessv(0..indfsessv). Starting at -1 means
            ' no group is sent until the formatting calls below add some.
            indfsessv = -1
            ReDim fsessv(0)

            ' The zone must be opened before any group is added. Every
            ' FISISV_STS_CompleterZoneEntree call below appends to it in the order shown. Their
            ' return codes are held in toto1, but only the final service call's code decides the
            ' outcome.
            toto1 = FISISV_STS_CommencerZoneEntree()

            '   ***********************
            '   Carte CPS professionnel
            '   ***********************
            If bloc1cps.FieldsCount > 0 Then
                grp.SupprimerChamps()
                grp.Buffer = SSVBloc2Buffer(bloc1cps)
                toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                STS_ConserverEntree(grp)
            End If

            '   ***************************************
            '   Situation régulière Carte CPS paramétrée
            '   ***************************************
            If situcps(situec).FieldsCount > 0 Then
                grp.SupprimerChamps()
                grp.Buffer = SSVBloc2Buffer(situcps(situec))
                toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                STS_ConserverEntree(grp)
            End If

            '   ***********************
            '   Assuré de la carte vitale
            '   ***********************
            If VITALE.assure.FieldsCount > 0 And VITALE_NO_BLOC_ASSURE <> 4 Then
                grp.SupprimerChamps()
                grp.Buffer = SSVBloc2Buffer(VITALE.assure)
                ' Field 3 of the assured-person group is trimmed on grp after loading and before
                ' the buffer is handed to the zone.
                grp.Fields(3) = Trim$(grp.Fields(3))
                toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                STS_ConserverEntree(grp)
            End If
            'Identifiant groupe technique 131 provenant de la lecture des données complémentaires.
            If VITALE.assure.FieldsCount > 0 And (VITALE_NO_BLOC_ASSURE = 40 And Not lecteurunquarante Or VITALE_NO_BLOC_ASSURE = 4) Then
                grp.SupprimerChamps()
                grp.Buffer = SSVBloc2Buffer(assurecomp131)
                toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                STS_ConserverEntree(grp)
            End If

            '   ***************************************
            '   Autres membres de la famille carte vitale
            '   ***************************************
            If VITALE.amofamille.FieldsCount > 0 Then
                grp.SupprimerChamps()
                grp.Buffer = SSVBloc2Buffer(VITALE.amofamille)
                toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                STS_ConserverEntree(grp)
            End If

            '   ***********************
            '   Accident du travail carte vitale
            '   ***********************
            If VITALE.accidenttravail.FieldsCount > 0 Then
                grp.SupprimerChamps()
                grp.Buffer = SSVBloc2Buffer(VITALE.accidenttravail)
                toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                STS_ConserverEntree(grp)
            End If

            '   *************************************
            '   Bénéficiaire de la carte vitale choisi
            '   *************************************
            If VITALE.benef(benec).FieldsCount > 0 Then
                grp.SupprimerChamps()
                grp.Buffer = SSVBloc2Buffer(VITALE.benef(benec))
                toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                STS_ConserverEntree(grp)
            End If

            '   **********************************************
            '   Perte des Droits AMO pour le bénéficiaire choisi
            '   **********************************************
            ico = VITALE.cbenef(benec).nbperdamo
            ' The counts come from the beneficiary's card data. A count of 0 makes each of these
            ' loops run zero times, and empty blocks inside the range are skipped.
            For I = 1 To ico
                If VITALE.cbenef(benec).perdamo(I).FieldsCount > 0 Then
                    grp.SupprimerChamps()
                    grp.Buffer = SSVBloc2Buffer(VITALE.cbenef(benec).perdamo(I))
                    toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                    STS_ConserverEntree(grp)
                End If
            Next I

            '   **********************************************
            '   Perte des Droits Complémentaires pour le bénéficiaire choisi
            '   **********************************************
            ico = VITALE.cbenef(benec).nbpercc
            For I = 1 To ico
                If VITALE.cbenef(benec).percc(I).FieldsCount > 0 Then
                    grp.SupprimerChamps()
                    grp.Buffer = SSVBloc2Buffer(VITALE.cbenef(benec).percc(I))
                    toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                    STS_ConserverEntree(grp)
                End If
            Next I

            '   ***********************************************
            '   Droits Mutuelle sur carte vitale pour le bénéficiaire choisi
            '   ***********************************************
            ico = VITALE.cbenef(benec).nbmutuelle
            For I = 1 To ico
                If VITALE.cbenef(benec).mutuelle(I).FieldsCount > 0 Then
                    grp.SupprimerChamps()
                    grp.Buffer = SSVBloc2Buffer(VITALE.cbenef(benec).mutuelle(I))
                    toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                    STS_ConserverEntree(grp)
                End If
            Next I

            '   ******************************************************************************************
            '   Droits Mutuelle bénéficiaire choisi, provenant de l'OCintégré de la facture en cours de saisie
            '   ******************************************************************************************
            If Not facfse.ident.avecAdr Or Not facfse.ident.avecAdrMutuelle Then
                ico = VITALE.cbenef(benec).nbdonneescomp
                For I = 1 To ico
                    If VITALE.cbenef(benec).donneescomp(I).FieldsCount > 0 Then
                        grp.SupprimerChamps()
                        grp.Buffer = SSVBloc2Buffer(VITALE.cbenef(benec).donneescomp(I))
                        toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                        STS_ConserverEntree(grp)
                    End If
                Next I
            End If

            '   ******************************************************************************************
            '   Droits Mutuelles aux prestations, provenant de l'OCintégré de la facture en cours de saisie
            '   ******************************************************************************************
            ico = VITALE.cbenef(benec).nbpermutuelle
            For I = 1 To ico
                If VITALE.cbenef(benec).perdmut(I).FieldsCount > 0 Then
                    grp.SupprimerChamps()
                    grp.Buffer = SSVBloc2Buffer(VITALE.cbenef(benec).perdmut(I))
                    toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                    STS_ConserverEntree(grp)
                End If
            Next I

            '   *****************************************************************
            '   Données sur le RUF issues de la lecture des données complémentaires
            '   *****************************************************************
            If VITALE.cbenef(benec).rufcomp.FieldsCount > 0 Then
                grp.SupprimerChamps()
                grp.Buffer = SSVBloc2Buffer(VITALE.cbenef(benec).rufcomp)
                toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                STS_ConserverEntree(grp)
            End If

            '   ******************************************
            '   avis identifiant 131 - 17/06/2015
            '   fonction FSE
            '   ******************************************
            fse_eclair = True
            STS_Tarification = mise_en_forme_debut_fse(fse_eclair)
            If STS_Tarification < 0 Then
                GoTo fin
            End If


            ' Per-coverage totals are cleared before the lines are formatted. montanttf1910 is
            ' later taken from totalcompfac just before mef_1910.
            noprest = 0
            montantf1910 = 0
            montantr1910 = 0
            montanta1910 = 0
            montantc1910 = 0
            montanttf1910 = 0
            cumulforfaitdentaire = 0

            '   *****************************************************
            '   avis identifiant 131 - 17/06/2015
            '   fonction MLF *** contrôle pour une seule couverture
            '   *****************************************************
            For indfse1 = 0 To MAX_LIGNES
                If saisiefse(indfse1).couvertureligne.ald = facfse.ident.couvfse(indicefse).ald _
                                And saisiefse(indfse1).couvertureligne.situation = facfse.ident.couvfse(indicefse).situation _
                                Then 'chercher les prestations de la couverture traitée
                    wdenombrement = 0
                    wnombrez080 = 0
                    wmontZ1Z2 = 0
                    wcoefz1z2 = 0
                    wqteZ080 = 0
                    wmontZ080 = 0

                    ' Lines with no keyed prestation are skipped. Within a line, the prestfac list
                    ' is read in order up to the first prestation with an empty code.
                    If saisiefse(indfse1).prestasaisie <> "" Then
                        For indfse2 = 0 To MAX_LIGNES
                            If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed = "" Then
                                Exit For
                            Else
                                If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).presta_Renamed <> "" Then
                                    ' A prestation gets either CCAM or NGAP formatting, then IDIK
                                    ' formatting in all cases. Any negative return aborts the
                                    ' whole call.
                                    If facfse.prest(saisiefse(indfse1).prestfac(indfse2)).prestaCCAM Then
                                        fse_eclair = True
                                        STS_Tarification = mise_en_forme_ligne_fse_CCAM(fse_eclair)
                                        If STS_Tarification < 0 Then
                                            GoTo fin
                                        End If
                                    Else
                                        '   ************************************************************************************
                                        '   avis identifiant 131 - 17/06/2015
                                        '   fonction LFNGAP - regroupement des actes par acte identiques ou par module d'aide
                                        '   ************************************************************************************
                                        fse_eclair = True
                                        STS_Tarification = mise_en_forme_ligne_fse_NGAP(fse_eclair)
                                        If STS_Tarification < 0 Then
                                            GoTo fin
                                        End If
                                    End If
                                    '   *****************************************************
                                    '   avis identifiant 131 - 17/06/2015
                                    '   fonction LFIDIK - Regroupement des indemnités kilométriques identiques
                                    '   *****************************************************
                                    fse_eclair = True
                                    STS_Tarification = mise_en_forme_ligne_fse_IDIK(fse_eclair)
                                    If STS_Tarification < 0 Then
                                        GoTo fin
                                    End If
                                End If
                            End If
                        Next 'prestation traiter dans la couverture site NGAP ou CCAM
                        ' Adds the ceiling of nb17101720 / 5. For example, 7 gives Int(11 / 5) =
                        ' 2, 5 gives 1, and 0 gives 0.
                        nbgroup17101720 = nbgroup17101720 + (Int((nb17101720 + 4) / 5))
                    End If

                End If

            Next 'traitement des ald et situations possibles
            montanttf1910 = totalcompfac

            STS_Tarification = mef_1910()
            If STS_Tarification < 0 Then
                GoTo fin
            End If
            fse_eclair = True
            STS_Tarification = mef_3720(fse_eclair)
            If STS_Tarification < 0 Then
                GoTo fin
            End If
            'contrôle
            If nbgroup1610 + nbgroup18xx + nbgroup16201630 + nbgroup17101720 + nbgroup2100 > 500 Then
                MsgBox(" Trop de données dans la FSE")
                STS_Tarification = -1
                GoTo fin
            End If
            '====================================================
            '22/08/2024, n° 2301-04746 DEBUT : mise en place de la formule de calcul STS
            For I = 0 To indfsessv
                '   ******************************************
                '   Traitement des groupes de la FSE
                '   ******************************************
                grp.Buffer = SSVBloc2Buffer(fsessv(I))
                toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                STS_ConserverEntree(grp)
            Next
            '22/08/2024, n° 2301-04746 FIN : mise en place de la formule de calcul STS
            '==============================================
            If Configuration1.Type = 60 Then
                grp.SupprimerChamps()
                grp.Buffer = SSVBloc2Buffer(Configuration1)
                toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
                STS_ConserverEntree(grp)
            End If
            '   *************************************************
            '   Groupe 3500 - Information générale sur l'appel
            '   *************************************************
            grp.SupprimerChamps()
            grp.TypeDeGroupe = 3500

            ' When the ini flag tarifOM equals 1, the literal "971" is sent. Otherwise
            ' CaisseExecutant is formatted on three digits, so 75 becomes "075".
            If GetPrivateProfileint("general", "tarifOM", 0, tcecini) = 1 Then
                grp.AjouterChamp("971")
            Else
                grp.AjouterChamp(CaisseExecutant.ToString("000"))
            End If
            toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
            STS_ConserverEntree(grp)

            '   *************************************************
            '   Groupe 3700 - Information sur la facture
            '   *************************************************
            grp.SupprimerChamps()
            grp.TypeDeGroupe = 3700
            ' And binds tighter than Or, so this reads: topcmu, or module "U", or (a non-empty
            ' ACScontratTPI together with tpcoordonne). For example, tpcoordonne True with an
            ' empty ACScontratTPI and neither of the other conditions gives "0".
            If facfse.ident.topcmu Or facfse.ident.STSidentModule = "U" Or facfse.ident.ACScontratTPI <> "" And facfse.ident.tpcoordonne Then
                grp.AjouterChamp("1")
            Else
                grp.AjouterChamp("0")
            End If

            If facfse.ident.patientmedecinreferent Then
                grp.AjouterChamp("O")
            Else
                grp.AjouterChamp("N")
            End If
            toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
            STS_ConserverEntree(grp)

            '   *************************************************
            '   Groupe 3730 - Valeur de la PMSS
            '   *************************************************
            grp.SupprimerChamps()
            grp.TypeDeGroupe = 3730
            '04/05/2020 N° 2002-04229 : permettre de modifier la PMSS
            buffer = LireParametre(bdd, "PMSS", "")
            If Len(buffer) = 0 Then buffer = DEFAUT_PMSS
            grp.AjouterChamp(buffer)
            toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
            STS_ConserverEntree(grp)

            '   *************************************************
            '   Groupe 3740 - Valeurs de la DA et de la DM
            '   *************************************************
            grp.SupprimerChamps()
            grp.TypeDeGroupe = 3740
            '17/08/2020 N°2002-04228 TECH TRANSCAM : effet de bord de passage en sims : exemple de la modif de la DM
            buffer = LireParametre(bdd, "TAUX_DA", DEFAUT_DA)
            If buffer <> "" Then buffer = buffer.PadLeft(3, "0"c)
            grp.AjouterChamp(buffer)
            buffer = LireParametre(bdd, "TAUX_DM", DEFAUT_DM)
            If buffer <> "" Then buffer = buffer.PadLeft(3, "0"c)
            grp.AjouterChamp(buffer)
            '18/09/2019 N° 823 - permettre de modifier la valeur des lettres clés pour certains contrats
            buffer = LireParametre(bdd, "VAL_CS", LireTarifStandard("CS", DEFAUT_CS))
            If buffer <> "" Then buffer = buffer.PadLeft(7, "0"c)
            grp.AjouterChamp(buffer)

            'Gestion des patients de médecine polyvalente dans le cadre de la telemedecine 
            buffer = LireParametre(bdd, "VAL_MPC", LireTarifStandard("MPC", DEFAUT_MPC))
            If buffer <> "" Then buffer = buffer.PadLeft(7, "0"c)
            grp.AjouterChamp(buffer)
            '18/09/2019 N° 823 - permettre de modifier la valeur des lettres clés pour certains contrats
            buffer = LireParametre(bdd, "VAL_MCS", LireTarifStandard("MCS", DEFAUT_MCS))
            If buffer <> "" Then buffer = buffer.PadLeft(7, "0"c)
            grp.AjouterChamp(buffer)
            '18/09/2019 N° 823 - permettre de modifier la valeur des lettres clés pour certains contrats
            buffer = LireParametre(bdd, "VAL_MCC", DEFAUT_MCC)
            If buffer <> "" Then buffer = buffer.PadLeft(7, "0"c)
            grp.AjouterChamp(buffer)

            'Gestion des patients de médecine polyvalente dans le cadre de la telemedecine 
            buffer = LireParametre(bdd, "VAL_MPC_HM", DEFAUT_MPC_HM)
            If buffer <> "" Then buffer = buffer.PadLeft(7, "0"c)
            grp.AjouterChamp(buffer)
            buffer = LireParametre(bdd, "VAL_MCS_HM", DEFAUT_MCS_HM)
            If buffer <> "" Then buffer = buffer.PadLeft(7, "0"c)
            grp.AjouterChamp(buffer)
            buffer = LireParametre(bdd, "VAL_MCC_HM", DEFAUT_MCC_HM)
            If buffer <> "" Then buffer = buffer.PadLeft(7, "0"c)
            grp.AjouterChamp(buffer)
            toto1 = FISISV_STS_CompleterZoneEntree(grp.Buffer, grp.Taillebuffer)
            STS_ConserverEntree(grp)

            '================================================================================================================================
            '   ******************************************
            '   Forcage du motif d'appel
            '   ******************************************
            If GetPrivateProfileint("FORCAGE_DEBUG", "STSMotifAppel", 0, tcecini) Then
                '07/02/2025 N° 2407-05113 DEBUT TRANSCAM : adapter TransCAM au protocole STS nouvelle version 24.15
                If AssistanceUniquement Then
                    MotifAppel = InputBox("Entrez le motif d'appel de la fonction STS_Assistance : ", "TransCAM", MotifAppel)
                Else
                    MotifAppel = InputBox("Entrez le motif d'appel de la fonction STS_Tarification : ", "TransCAM", MotifAppel)
                End If
                '07/02/2025 N° 2407-05113 FIN TRANSCAM : adapter TransCAM au protocole STS nouvelle version 24.15
            End If
            '07/02/2025 N° 2407-05113 DEBUT TRANSCAM : adapter TransCAM au protocole STS nouvelle version 24.15
            If GetPrivateProfileint("FORCAGE_DEBUG", "STSNoPresta", 0, tcecini) Then
                If AssistanceUniquement Then
                    nopresta = Val(InputBox("Entrez le numéro de prestation de la fonction STS_Assistance : ", "TransCAM", CStr(nopresta)))
                Else
                    nopresta = Val(InputBox("Entrez le numéro de prestation de la fonction STS_Tarification : ", "TransCAM", CStr(nopresta)))
                End If
            End If
            '07/02/2025 N° 2407-05113 FIN TRANSCAM : adapter TransCAM au protocole STS nouvelle version 24.15
            '   ******************************************
            '   Lancement du contrôle STS
            '   ******************************************
            '07/02/2025 N° 2407-05113 DEBUT TRANSCAM : adapter TransCAM au protocole STS nouvelle version 24.15
            If AssistanceUniquement Then
                toto1 = FISISV_STS_Assistance(MotifAppel, nopresta)
                TrapSSVError(toto1, 0, "STS_Assistance")
            Else
                toto1 = FISISV_STS_Tarification(MotifAppel)
                TrapSSVError(toto1, 0, "STS_Tarification")
            End If
            '07/02/2025 N° 2407-05113 FIN TRANSCAM : adapter TransCAM au protocole STS nouvelle version 24.15

            '   ******************************************
            '   Récupération des résultats
            '   ******************************************

            If toto1 = 0 Then
                I = 0
                Do

                    buffer1 = Space(10000)
                    toto1 = FISISV_RecupStruct(I, buffer1, 10000)
                    I = I + 1

                    If toto1 = -4 Then
                        'pas de bloc à récupérer
                        Exit Do
                    End If

                    STS_NbResultats = STS_NbResultats + 1
                    ReDim Preserve STS_Resultats(STS_NbResultats)
                    STS_Resultats(STS_NbResultats) = SSVBuffer2Bloc(buffer1)
                    ' A code in field 0 whose first character is 3 or 4 is blocking, and any other
                    ' code is a warning. An empty field 2 means the message concerns the whole
                    ' file. Otherwise the prestation number is added through Val, so "007" prints
                    ' as "(Prestation 7)".
                    If STS_Resultats(STS_NbResultats).Type = 3750 Then
                        If Left$(STS_Resultats(STS_NbResultats).Fields(0), 1) = 3 Or Left$(STS_Resultats(STS_NbResultats).Fields(0), 1) = 4 Then
                            'Erreur qui bloque
                            STS_ErreurRencontree = True
                            '22/06/2021, n° 2106-03393 : distinguer les codes d'erreurs provenant d'un ou plusieurs actes et du dossier globalement
                            If STS_Resultats(STS_NbResultats).Fields(2) = "" Then
                                STS_LibelleErreurRencontree = STS_LibelleErreurRencontree & STS_Resultats(STS_NbResultats).Fields(0) & " : " & STS_Resultats(STS_NbResultats).Fields(1) & vbNewLine
                            Else
                                STS_LibelleErreurRencontree = STS_LibelleErreurRencontree & STS_Resultats(STS_NbResultats).Fields(0) & " : " & STS_Resultats(STS_NbResultats).Fields(1) & " (Prestation " & Val(STS_Resultats(STS_NbResultats).Fields(2)) & ")" & vbNewLine
                            End If
                        Else
                            'Erreur qui ne bloque pas
                            STS_WarningRencontre = True
                            '22/06/2021, n° 2106-03393 FIN : distinguer les codes d'erreurs provenant d'un ou plusieurs actes et du dossier globalement
                            If STS_Resultats(STS_NbResultats).Fields(2) = "" Then
                                STS_LibelleWarningRencontre = STS_LibelleWarningRencontre & STS_Resultats(STS_NbResultats).Fields(0) & " : " & STS_Resultats(STS_NbResultats).Fields(1) & vbNewLine
                            Else
                                STS_LibelleWarningRencontre = STS_LibelleWarningRencontre & STS_Resultats(STS_NbResultats).Fields(0) & " : " & STS_Resultats(STS_NbResultats).Fields(1) & " (Prestation " & Val(STS_Resultats(STS_NbResultats).Fields(2)) & ")" & vbNewLine
                            End If
                        End If
                    End If
                Loop
            Else
                ' A non-zero service code becomes a 9TC3 diagnostic carrying the library's last
                ' error text, and no result blocks are read.
                STS_AjouterDiagnostic("9TC3", SSV_LibelleDerniereErreur, "")
            End If
            ' Updated after every coverage, so the save pass treats everything held so far as
            ' service results.
            STS_NbResultatsAvantModif = STS_NbResultats

            ' The screen or the save into the invoice happens once per coverage, each time over
            ' all results accumulated so far.
            If AvecEcranAssistance Then
                interface_librairie.STS_OuvrirEcran()
            Else
                STS_SauvegarderResultatsDansFacture()
            End If
        Next
        ' Reached only when every coverage completed. This overwrites the non-negative codes
        ' returned by the formatting calls.
        STS_Tarification = 1
fin:
        Return STS_Tarification
    End Function

    ''' <summary>
    ''' Records a message as a blocking error whatever its code. It goes both into the error text
    ''' and into a synthetic 3750 group with fields code, label and prestation. This lets the
    ''' screen, the archive and STS_RecupFormule see it like a service error. The group is appended
    ''' after existing results, and STS_NbResultatsAvantModif is not moved.
    ''' </summary>
    Public Sub STS_AjouterDiagnostic(ByRef Cod As String, ByRef lib_Renamed As String, ByRef nopresta As String)
        Dim grp As New GroupeSV

        STS_ErreurRencontree = True
        STS_LibelleErreurRencontree = STS_LibelleErreurRencontree & Cod & " : " & lib_Renamed & vbNewLine

        STS_NbResultats = STS_NbResultats + 1
        ReDim Preserve STS_Resultats(STS_NbResultats)
        grp.TypeDeGroupe = 3750
        grp.AjouterChamp(Cod)
        grp.AjouterChamp(lib_Renamed)
        grp.AjouterChamp(nopresta)
        STS_Resultats(STS_NbResultats) = SSVBuffer2Bloc(grp.Buffer)
    End Sub

    ''' <summary>
    ''' Makes three passes. The first dispatches the service's groups (1..STS_NbResultatsAvantModif)
    ''' by type into VITALE.cbenef(benec) and facfse. The second handles formula groups appended
    ''' later. The third stores every 3760 choice on the invoice or the act.
    ''' </summary>
    Public Sub STS_SauvegarderResultatsDansFacture()
        Dim I, KK1, j, toto2 As Integer
        Dim noformule As String
        Dim grp As New GroupeSV
        Dim toto4, boucle As Integer
        Dim rac As Boolean
        Dim codtmp As String

        ' nb0, nb1 and nb2 count the 107, 108 and 109 groups in arrival order. The nth group of a
        ' type overwrites the nth slot of the matching beneficiary array. Only non-empty fields
        ' are copied, so an empty result field keeps the value already held.
        Dim nb0 As Short = 0
        Dim nb1 As Short = 0
        Dim nb2 As Short = 0

        For I = 1 To STS_NbResultatsAvantModif
            '   ******************************************
            '   Groupe indiquant les AMC prestataires
            '   ******************************************
            Select Case STS_Resultats(I).Type
                Case 107
                    nb0 = nb0 + 1
                    'Mutuelles 
                    For j = 0 To STS_Resultats(I).FieldsCount - 1
                        If Len(STS_Resultats(I).Fields(j)) > 0 Then
                            VITALE.cbenef(benec).mutuelle(nb0).Fields(j) = STS_Resultats(I).Fields(j)
                        End If
                    Next j
                    'fin 107
                Case 108
                    nb1 = nb1 + 1
                    '   ******************************************
                    '   Groupe Droits de la mutuelle sur un nir de la carte vitale
                    '   ******************************************

                    For j = 0 To STS_Resultats(I).FieldsCount - 1
                        If Len(STS_Resultats(I).Fields(j)) > 0 Then
                            VITALE.cbenef(benec).perdmut(nb1).Fields(j) = STS_Resultats(I).Fields(j)
                        End If
                    Next j
                    'Fin 108
                Case 109
                    nb2 = nb2 + 1
                    '   ******************************************
                    '   Groupe Remboursement de l'AMO, de l'ALD, cas dentaire et cas optique
                    '   ******************************************
                    For j = 0 To STS_Resultats(I).FieldsCount - 1
                        If Len(STS_Resultats(I).Fields(j)) > 0 Then
                            VITALE.cbenef(benec).donneescomp(nb2).Fields(j) = STS_Resultats(I).Fields(j)
                        End If
                    Next j
                    'fin 109
                Case 111
                    '   ******************************************
                    '   avis identifiant 131 : groupe qui n'existe pas
                    '   ******************************************
                    For j = 0 To STS_Resultats(I).FieldsCount - 1
                        If Len(STS_Resultats(I).Fields(j)) > 0 Then
                            VITALE.cbenef(benec).rufcomp.Fields(j) = STS_Resultats(I).Fields(j)
                        End If
                    Next j
                ' Only field 4 of a 1321 group is used. Its first character replaces piecejustif
                ' when it is a digit from "0" to "4" and differs from the current value. For
                ' example, "3…" sets "3", and "7…" is ignored.
                Case 1321
                    For j = 0 To STS_Resultats(I).FieldsCount - 1
                        If Len(STS_Resultats(I).Fields(j)) > 0 Then
                            Select Case j
                                Case 4
                                    codtmp = Left$(STS_Resultats(I).Fields(j), 1)
                                    If codtmp >= "0" And codtmp <= "4" And facfse.ident.cc.piecejustif <> codtmp Then
                                        facfse.ident.cc.piecejustif = codtmp
                                    End If
                            End Select
                        End If
                    Next j
                    '   *************************************************
                    '   Groupe 1330 - Erreur sur un champ d'attribut
                    '   *************************************************
                Case 1330
                    ' For each non-empty field, the whole group is shown through the debug display
                    ' with the field's 1-based position. Nothing is written to the invoice.
                    For j = 0 To STS_Resultats(I).FieldsCount - 1
                        If Len(STS_Resultats(I).Fields(j)) > 0 Then
                            grp.Buffer = SSVBloc2Buffer(STS_Resultats(I))
                            grp.AfficherPourDebug("STS - Champ " & j + 1 & " à mettre a jour dans la facture", 0, "", 0)
                        End If
                    Next j

                Case 1440
                    grp.Buffer = SSVBloc2Buffer(STS_Resultats(I))
                    '   *************************************************
                    '   Groupe 1450 - Version STS du module
                    '   *************************************************
                Case 1450
                    If STS_Resultats(I).Fields(0) <> "" Then facfse.ident.STSidentModule = STS_Resultats(I).Fields(0)
                    If STS_Resultats(I).Fields(1) <> "" Then facfse.ident.STSversionModule = STS_Resultats(I).Fields(1)

                ' Field 0 holds the prestation number. The empty Case 0 means it is never acted on
                ' by itself. When field 14 is set, corr_prest(1, n) gives the input line and
                ' corr_prest(2, n) the position in its prestfac list. rembcomp receives field 14
                ' divided by 100, so "1250" gives 12.5.
                Case 1610
                    For j = 0 To STS_Resultats(I).FieldsCount - 1
                        If Len(STS_Resultats(I).Fields(j)) > 0 Then
                            Select Case j
                                Case 0
                                Case 14
                                    'Resultats des calculs
                                    toto2 = CInt(STS_Resultats(I).Fields(0))
                                    toto4 = corr_prest(1, toto2)
                                    boucle = corr_prest(2, toto2)
                                    facfse.prest(saisiefse(corr_prest(1, toto2)).prestfac(corr_prest(2, toto2))).rembcomp = Val(STS_Resultats(I).Fields(14)) / 100
                            End Select
                        End If
                    Next j
                ' Same mapping as 1610, but the amount sits in field 9.
                Case 1620
                    For j = 0 To STS_Resultats(I).FieldsCount - 1
                        If Len(STS_Resultats(I).Fields(j)) > 0 Then
                            Select Case j
                                Case 0
                                Case 9
                                    'Resultats des calculs
                                    toto2 = CInt(STS_Resultats(I).Fields(0))
                                    toto4 = corr_prest(1, toto2)
                                    boucle = corr_prest(2, toto2)
                                    facfse.prest(saisiefse(corr_prest(1, toto2)).prestfac(corr_prest(2, toto2))).rembcomp = Val(STS_Resultats(I).Fields(9)) / 100
                            End Select
                        End If
                    Next j
                ' Same as 1620: field 9, divided by 100, goes to the prestation's rembcomp.
                Case 1630
                    For j = 0 To STS_Resultats(I).FieldsCount - 1
                        If Len(STS_Resultats(I).Fields(j)) > 0 Then
                            Select Case j
                                Case 0
                                Case 9
                                    'Resultats des calculs
                                    toto2 = CInt(STS_Resultats(I).Fields(0))
                                    toto4 = corr_prest(1, toto2)
                                    boucle = corr_prest(2, toto2)
                                    facfse.prest(saisiefse(corr_prest(1, toto2)).prestfac(corr_prest(2, toto2))).rembcomp = Val(STS_Resultats(I).Fields(9)) / 100
                            End Select
                        End If
                    Next j
                Case 1910
                    'Resultats des calculs
                Case 2010
                    ' A non-empty field 1 is added to the prestation's AMC forcing list unless an
                    ' equal value, compared case-insensitively, is already there. The list keeps
                    ' at most one copy of each value.
                    If Trim$(STS_Resultats(I).Fields(1)) <> "" Then
                        toto2 = CInt(STS_Resultats(I).Fields(0))
                        toto4 = corr_prest(1, toto2)
                        boucle = corr_prest(2, toto2)
                        With facfse.prest(saisiefse(corr_prest(1, toto2)).prestfac(corr_prest(2, toto2)))
                            rac = False
                            For KK1 = 1 To .nbforcageAMC
                                If .forcageAMC(KK1) = STS_Resultats(I).Fields(1) Then
                                    rac = True
                                End If
                            Next
                            If Not rac Then
                                .nbforcageAMC = .nbforcageAMC + 1
                                ReDim Preserve .forcageAMC(.nbforcageAMC)
                                .forcageAMC(.nbforcageAMC) = STS_Resultats(I).Fields(1)
                            End If
                        End With
                    End If
                ' The act's retained formula group is stored as returned. Its description and
                ' label are only filled in by the second pass, for groups appended after the
                ' service call.
                Case 3710
                    'Formule STS prestation
                    toto2 = CInt(STS_Resultats(I).Fields(0))
                    With facfse.prest(saisiefse(corr_prest(1, toto2)).prestfac(corr_prest(2, toto2)))
                        .FormuleSTSacte = STS_Resultats(I)
                    End With
                Case 3715
                    'Libellé formule STS prestation
                Case 3720
                    'Formule STS facture
                    facfse.ident.FormuleSTSfacture = STS_Resultats(I)
                ' The types listed with empty branches are received but need no invoice update.
                Case 3750
                    'Erreur
                Case 3760
                    'Choix admissibles programme STS
                Case 3790
                    'Identifiant de ligne
                Case 0
                    'Il se passe quelque chose qui n'est pas prevu
                Case Else
                    grp.Buffer = SSVBloc2Buffer(STS_Resultats(I))
            End Select
        Next

        '   **********************************************************************
        '   Récupérer le libellé associé à la formule de calcul et conversion drepar
        '   **********************************************************************

        For I = STS_NbResultatsAvantModif + 1 To STS_NbResultats
            Select Case STS_Resultats(I).Type
                Case 3710
                    '-------------------------------------------------
                    'gestion de la formule prestation retenue
                    toto2 = Val(STS_Resultats(I).Fields(0))
                    noformule = STS_Resultats(I).Fields(1)
                    With facfse.prest(saisiefse(corr_prest(1, toto2)).prestfac(corr_prest(2, toto2)))
                        .FormuleSTSacte = STS_Resultats(I)
                        .DescFormuleSTSacte = STS_RecupFormule(toto2, noformule)
                        If .DescFormuleSTSacte.Type = 3760 Then
                            'Creation du groupe spécifique
                            grp.SupprimerChamps()
                            grp.TypeDeGroupe = 3715
                            grp.AjouterChamp(.DescFormuleSTSacte.Fields(0))
                            grp.AjouterChamp(.DescFormuleSTSacte.Fields(2))
                            .LibFormuleSTSacte = SSVBuffer2Bloc(grp.Buffer)
                        End If
                    End With
                ' For the invoice, the formula number is in field 0 of the 3720 group. The 3725
                ' label carries only field 2 of the description, with no prestation field.
                Case 3720
                    '-------------------------------------------------
                    'Gestion de la formule facture retenue
                    noformule = STS_Resultats(I).Fields(0)
                    facfse.ident.FormuleSTSfacture = STS_Resultats(I)
                    facfse.ident.DescFormuleSTSfacture = STS_RecupFormule(0, noformule)
                    If facfse.ident.DescFormuleSTSfacture.Type = 3760 Then
                        'Creation du groupe spécifique
                        grp.SupprimerChamps()
                        grp.TypeDeGroupe = 3725
                        grp.AjouterChamp(facfse.ident.DescFormuleSTSfacture.Fields(2))
                        facfse.ident.LibFormuleSTSfacture = SSVBuffer2Bloc(grp.Buffer)
                    End If
            End Select
        Next

        ' Runs over all results, including locally appended ones. Duplicates are filtered by
        ' STS_SauverChoixFormuleDansFacture.
        For I = 1 To STS_NbResultats
            If STS_Resultats(I).Type = 3760 Then
                STS_SauverChoixFormuleDansFacture(STS_Resultats(I))
            End If
        Next
    End Sub


    ''' <summary>
    ''' An empty field 0 makes the choice invoice-level. Otherwise its Val selects the act through
    ''' corr_prest. The group is appended only if the same formula number is not already stored at
    ''' that level, so repeated saves do not duplicate choices.
    ''' </summary>
    Public Sub STS_SauverChoixFormuleDansFacture(ByRef grp As SSVBloc)
        Dim NoPresta As Integer
        Dim NoFormule As String

        NoFormule = grp.Fields(1)
        If grp.Fields(0) = "" Then
            NoPresta = 0
        Else
            NoPresta = Val(grp.Fields(0))
        End If

        If Not STS_RechercherChoixFormuleDansFacture(NoPresta, NoFormule) Then
            If NoPresta = 0 Then
                With facfse.ident
                    .nbChoixFormuleSTSfacture = .nbChoixFormuleSTSfacture + 1
                    ReDim Preserve .ChoixFormuleSTSfacture(.nbChoixFormuleSTSfacture)
                    .ChoixFormuleSTSfacture(.nbChoixFormuleSTSfacture) = grp
                End With
            Else
                With facfse.prest(saisiefse(corr_prest(1, NoPresta)).prestfac(corr_prest(2, NoPresta)))
                    .nbChoixFormuleSTSacte = .nbChoixFormuleSTSacte + 1
                    ReDim Preserve .ChoixFormuleSTSacte(.nbChoixFormuleSTSacte)
                    .ChoixFormuleSTSacte(.nbChoixFormuleSTSacte) = grp
                End With
            End If
        End If

    End Sub

    ''' <summary>
    ''' Returns True on the first stored 3760 choice whose field 1 equals noformule, compared
    ''' case-insensitively. nopresta 0 searches the invoice-level list, and any other value searches
    ''' that act's list.
    ''' </summary>
    Public Function STS_RechercherChoixFormuleDansFacture(ByRef nopresta As Integer, ByRef noformule As String) As Boolean
        Dim I As Integer

        If nopresta = 0 Then
            With facfse.ident
                For I = 1 To .nbChoixFormuleSTSfacture
                    If .ChoixFormuleSTSfacture(I).Type = 3760 Then
                        If .ChoixFormuleSTSfacture(I).Fields(1) = noformule Then
                            Return True
                        End If
                    End If
                Next
            End With
        Else
            With facfse.prest(saisiefse(corr_prest(1, nopresta)).prestfac(corr_prest(2, nopresta)))
                For I = 1 To .nbChoixFormuleSTSacte
                    If .ChoixFormuleSTSacte(I).Type = 3760 Then
                        If .ChoixFormuleSTSacte(I).Fields(1) = noformule Then
                            Return True
                        End If
                    End If
                Next
            End With
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the last 3760 result matching the prestation and formula number, because later
    ''' matches overwrite earlier ones. When none matches, it returns a new block with Type 0, which
    ''' callers detect by testing for 3760. Val("") is 0, so with nopresta 0 an empty field 0
    ''' matches through either clause.
    ''' </summary>
    Public Function STS_RecupFormule(ByRef nopresta As Integer, ByRef noformule As String) As SSVBloc
        Dim sts_tmp As SSVBloc
        Dim i As Integer

        sts_tmp = New SSVBloc
        sts_tmp.Type = 0

        For i = 1 To STS_NbResultats
            Select Case STS_Resultats(i).Type
                Case 3760
                    'Choix admissibles programme STS
                    If (STS_Resultats(i).Fields(0) = "" And nopresta = 0) Or Val(STS_Resultats(i).Fields(0)) = nopresta Then
                        If STS_Resultats(i).Fields(1) = noformule Then
                            sts_tmp = STS_Resultats(i)
                        End If
                    End If
            End Select
        Next
        Return sts_tmp
    End Function

    ''' <summary>
    ''' Builds a cancelling copy of a stored DRE. It asks for confirmation that the invoice being
    ''' keyed will be cleared, then asks for the number, checks the stored record, and asks for
    ''' degraded or secure mode. It then checks every referenced AMC convention, duplicates the
    ''' record, resets its status, rewrites its 1321 groups and signs it. Every exit path, success
    ''' included, passes through abandon to close the recordsets.
    ''' </summary>
    Public Sub DRE_RectifAnnul()

        Dim codedre As String
        Dim nodre As Integer
        Dim flag As String
        Dim choix As String
        Dim rs1, rs2, rs3 As DAO.Recordset
        Dim acceptation, OK, tr_carte As Boolean
        Dim rs4 As DAO.Recordset
        Dim codretour As Integer
        Dim grp As New GroupeSV
        Dim nummut, compte As Integer
        Dim comptemut As Short

        ' The practitioner record is used to compare the DRE's author (sdes_ident_ps) with
        ' noidentfac.
        rs4 = bdd.OpenRecordset("select * from praticien where idps =" & identtableprat, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
        flag = ""
        If MsgBox("ATTENTION : l'accès à cette fonction va effacer la facture en cours de saisie..." & vbNewLine & "Etes-vous sûr de vouloir continuer ?", CType(MsgBoxStyle.Exclamation + vbYesNo + vbDefaultButton2, MsgBoxStyle), "TransCAM") <> MsgBoxResult.Yes Then
            GoTo abandon
        End If

        initnoufds()
        OK = False
        Do
            codedre = InputBox("Indiquez le numéro de DRE que vous souhaitez Annuler :", "TransCAM", "")
            If codedre = "" Then
                GoTo abandon
            End If
            ' A non-numeric or zero number ends the whole procedure through Exit Do. A number that
            ' is not found, not a DRE or not transmitted asks again through Continue Do.
            If Val(codedre) = 0 Then
                MsgBox("ERREUR : Le numéro de DRE indiqué est incorrect...", MsgBoxStyle.Exclamation, "TransCAM")
                Exit Do
            End If

            FermerRecordset(rs1)
            rs1 = bdd.OpenRecordset("select * from stockage_des where sdes_code = " & Val(codedre), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
            If rs1.EOF Then
                MsgBox("ERREUR : La DRE numéro " & Val(codedre) & " n'a pas été trouvée.", MsgBoxStyle.Exclamation, "TransCAM")
                Continue Do
            End If
            If NullDonneZero(rs1.Fields("SDES_NO_FSE_ASSOCIEE")) <> 0 Then
                nodre = NullDonneZero(rs1.Fields("SDES_NO_FSE_ASSOCIEE"))
            Else
                nodre = CInt(codedre)
            End If

            tr_carte = False
            ' A DRE made by another practitioner can still be cancelled in desynchronised mode.
            ' tr_carte then forces SDES_TYPE_FSE to "D" on the copy.
            If rs1.Fields("sdes_ident_ps").Value <> rs4.Fields("noidentfac").Value Then
                If MsgBox("ATTENTION : Cette DRE a été créée par le praticien " & rs1.Fields("sdes_ident_ps").Value & " (" & rs1.Fields("sdes_nom_prat").Value & ")" & vbNewLine & vbNewLine & "Voulez-vous créer la DRE d'annulation en mode désynchronisé ?", CType(MsgBoxStyle.YesNo + MsgBoxStyle.Exclamation, MsgBoxStyle), "TransCAM") = MsgBoxResult.No Then
                    GoTo abandon
                End If
                tr_carte = True
            End If

            If rs1.Fields("sdes_type_facture").Value <> 2 Then
                MsgBox("ERREUR : La facture numéro " & Val(codedre) & " n'est pas une DRE.", MsgBoxStyle.Exclamation, "TransCAM")
                Continue Do
            End If
            '------------------------------------30/04/13---------------------------------------
            If rs1.Fields("sdes_transmise").Value = False And GetPrivateProfileint("FORCAGE_DEBUG", "DRE_RA_NE", 0, tcecini) = 0 Then
                MsgBox("ERREUR : La DRE numéro " & Val(codedre) & " n'a pas été transmise.", MsgBoxStyle.Exclamation, "TransCAM")
                Continue Do
            End If
            '---------------------------------------------------------------------------------
            choix = UCase$(InputBox("Voulez-vous générer cette DRE en dégradée (D) ou en sécurisée avec la carte patient (S) ?", "TransCAM", ""))

            Select Case choix
                Case "D", "S"
                    FermerRecordset(rs3)
                    ' Scans the unsigned stored groups of the DRE. For each 1321 group, field 1
                    ' identifies the AMC; a leading "00" is stripped before the lookup, so "00123"
                    ' is looked up as "123". A failed lookup, nummut 0, or a mutuelles4 row whose
                    ' DREannul is "N" in either case abandons before any copy is made.
                    rs3 = bdd.OpenRecordset("select * from stockage_fse where SFSE_SIGNEE = FALSe and SFSE_CODE_STOCK = " & Val(codedre), DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    acceptation = False
                    Do Until rs3.EOF
                        grp.Buffer = rs3.Fields("SFSE_SSVBLOC").Value
                        If grp.TypeDeGroupe = 1321 Then
                            Dim msgrien As String = ""
                            If Left$(grp.Fields(1), 2) = "00" Then
                                If Not recherche_OC_separee(Right$(grp.Fields(1), Len(grp.Fields(1)) - 2), "", "", "", "", "", "", flag, nummut, comptemut, msgrien, False) Then
                                    MsgBox("ERREUR : La convention PS-AMC n'a pas été trouvée, génération d'une DRE d'annulation impossible.", MsgBoxStyle.Exclamation, "TransCAM")
                                    GoTo abandon
                                End If

                            Else
                                If Not recherche_OC_separee(grp.Fields(1), "", "", "", "", "", "", flag, nummut, comptemut, msgrien, False) Then
                                    MsgBox("ERREUR : La convention PS-AMC n'a pas été trouvée, génération d'une DRE d'annulation impossible.", MsgBoxStyle.Exclamation, "TransCAM")
                                    GoTo abandon
                                End If
                            End If
                            If nummut = 0 Then
                                MsgBox("ERREUR : La convention PS-AMC n'a pas été trouvée, génération d'une DRE d'annulation impossible.", MsgBoxStyle.Exclamation, "TransCAM")
                                GoTo abandon
                            End If
                            FermerRecordset(rs2)
                            rs2 = bdd.OpenRecordset("select * from mutuelles4 where numero = " & nummut & "", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

                            If UCase(rs2.Fields("DREannul").Value) = "N" Then
                                MsgBox("ERREUR : La convention PS-AMC de l'organisme complémentaire '" & grp.Fields(1) & "'" & vbNewLine & " n'autorise pas la création d'une DRE d'annulation.", MsgBoxStyle.Exclamation, "TransCAM")
                                GoTo abandon
                            End If
                        End If
                        rs3.MoveNext()
                    Loop

                    '   ******************************
                    '   Dupliquer la facture originale
                    '   ******************************
                    If choix = "D" Then
                        codretour = DupliquerStockageversdegrade(bdd, "stockage", Val(codedre), True, False)
                    Else
                        codretour = DupliquerStockage(bdd, "stockage", Val(codedre), True, False)
                    End If
                    compte = codretour
                    If compte = 0 Then GoTo abandon
                    If MsgBox("Confirmez-vous la création d'une DRE d'annulation de la DRE numéro " & Val(codedre) & " ?", CType(MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, MsgBoxStyle), "TransCAM") = MsgBoxResult.No Then
                        SupprimerStockage(bdd, "stockage", compte)
                        GoTo abandon
                    End If

                    ' The copy inherits the original's status. It is reset to unsigned, outside
                    ' any lot, not transmitted, without ARL, not accepted, not cancelled and with
                    ' no associated DRE or invoice, so it is handled as a new DRE.
                    FermerRecordset(rs1)
                    rs1 = bdd.OpenRecordset("select * from stockage_des where sdes_code = " & compte, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    rs1.Edit()
                    rs1.Fields("sdes_fse_signee").Value = False
                    rs1.Fields("sdes_regroup_lot").Value = ""
                    rs1.Fields("sdes_no_lot").Value = 0
                    rs1.Fields("sdes_trans_en_cours").Value = False
                    rs1.Fields("sdes_trans_demandee").Value = False
                    rs1.Fields("sdes_date_demande").Value = DBNull.Value
                    rs1.Fields("sdes_transmise").Value = False
                    rs1.Fields("sdes_date_trans").Value = DBNull.Value
                    rs1.Fields("sdes_arl").Value = False
                    rs1.Fields("sdes_date_arl").Value = DBNull.Value
                    rs1.Fields("sdes_acceptee").Value = False
                    rs1.Fields("sdes_transmise").Value = False
                    rs1.Fields("sdes_annulee").Value = False
                    rs1.Fields("sdes_ancien_no_lot").Value = DBNull.Value
                    rs1.Fields("sdes_no_dre_associee").Value = 0
                    rs1.Fields("sdes_no_facture_associee").Value = 0
                    If tr_carte = True Then
                        rs1.Fields("SDES_TYPE_FSE").Value = "D"
                    End If
                    rs1.Update()
                    '   **************************
                    '   Modifier la zone générale
                    '   **************************
                    '   ****************************************
                    '   Supprimer la signature électronique assurée
                    '   puis
                    '   Modifier les lignes de FSE assurées et contrôler les montants 2120
                    '   ****************************************
                    FermerRecordset(rs1)
                    rs1 = bdd.OpenRecordset("select * from stockage_fse where SFSE_CODE_STOCK = " & compte, DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)
                    ' In each 1321 group of the copy, field 3 becomes 16 spaces. Field 4 keeps its
                    ' first three characters followed by "2", so "1011" becomes "1012". The
                    ' trimmed buffer is written back.
                    Do Until rs1.EOF
                        grp.Buffer = rs1.Fields("SFSE_SSVBLOC").Value
                        If grp.TypeDeGroupe = 1321 Then
                            grp.Fields(3) = New String(CChar(" "), CInt(16))
                            grp.Fields(4) = Left$(grp.Fields(4), 3) & "2"
                            rs1.Edit()
                            rs1.Fields("SFSE_SSVBLOC").Value = Trim$(grp.Buffer)
                            rs1.Update()
                        End If
                        rs1.MoveNext()
                    Loop

                    ' Mettre le bloc encours en signature
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    System.Windows.Forms.Application.DoEvents()

                    codretour = SignerFSEStockee(bdd, "stockage", compte, False, True)
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

                    If codretour <> 0 Then
                        MsgBox("La DRE d'annulation numéro " & compte & " a été générée, mais elle n'a pas pu être signée.", MsgBoxStyle.Information, "TransCAM")
                    Else
                        MsgBox("La DRE d'annulation numéro " & compte & " a été générée.", MsgBoxStyle.Information, "TransCAM")
                    End If

                    OK = True

                Case ""
                    GoTo abandon
                Case Else
                    MsgBox("ERREUR : Vous devez saisir D pour dégradée ou S pour sécurisée.", MsgBoxStyle.Exclamation, "TransCAM")
            End Select
        Loop Until OK
' Reached both on abandon and after success, so all four recordsets are always closed.
abandon:
        FermerRecordset(rs1)
        FermerRecordset(rs2)
        FermerRecordset(rs3)
        FermerRecordset(rs4)
    End Sub
    ''' <summary>
    ''' Returns the first 1-based index whose type is nogroupe, or 0 when there is none. With
    ''' nopresta 0, any group of that type matches. Otherwise the Val of field nochamp must equal
    ''' nopresta, so an empty field matches only nopresta 0.
    ''' </summary>
    Public Function STS_RechercherPosition(ByRef tableau() As SSVBloc, ByRef nbtableau As Integer, ByRef nogroupe As Short, ByRef nopresta As Integer, ByRef nochamp As Short) As Integer
        Dim I As Integer

        For I = 1 To nbtableau
            If tableau(I).Type = nogroupe Then
                If nopresta = 0 Then
                    Return I
                Else
                    If Val(tableau(I).Fields(nochamp)) = nopresta Then
                        Return I
                    End If
                End If
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Looks only at 3760 groups. With nopresta 0, only the formula field (nochampformule) is
    ''' compared. Otherwise the prestation field (nochamp, via Val) and the formula must both match.
    ''' Returns the first index, or 0.
    ''' </summary>
    Public Function STS_RechercherPositionFormule(ByRef tableau() As SSVBloc, ByRef nbtableau As Integer, ByRef nopresta As Integer, ByRef nochamp As Short, ByRef noformule As String, ByRef nochampformule As Short) As Integer
        Dim I As Integer
        '22/08/2024, n° 2301-04746 DEBUT : mise en place de la formule de calcul STS
        For I = 1 To nbtableau
            If tableau(I).Type = 3760 Then
                If nopresta = 0 And tableau(I).Fields(nochampformule) = noformule Then
                    '22/08/2024, n° 2301-04746 FIN : mise en place de la formule de calcul STS
                    Return I
                Else
                    If Val(tableau(I).Fields(nochamp)) = nopresta And tableau(I).Fields(nochampformule) = noformule Then
                        Return I
                    End If
                End If
            End If
        Next
        Return 0
    End Function

    ''' <summary>
    ''' Builds the companion 3790 group. Field 0 is the field count produced by Str, which carries a
    ''' leading space for positive numbers, followed by one "ON" per field. A 3-field block gives "
    ''' 3", "ON", "ON", "ON", so 3790 field k + 1 describes field k of the group it follows.
    ''' </summary>
    Public Function STS_Generer3790(ByRef bloc As SSVBloc) As SSVBloc
        Dim grp As GroupeSV
        Dim I As Integer

        grp = New GroupeSV

        grp.TypeDeGroupe = 3790
        grp.AjouterChamp(Str(bloc.FieldsCount))
        For I = 1 To bloc.FieldsCount
            grp.AjouterChamp("ON")
        Next
        Return SSVBuffer2Bloc(grp.Buffer)
    End Function

    ''' <summary>
    ''' With the ini key STS/stockergroupes, non-zero by default, rows are appended to stockage_STS
    ''' for idfacture. Formulas and selected entries are marked "E", and every non-zero-type result
    ''' is marked "S". On Error Resume Next makes a failing step continue with the next statement
    ''' rather than stop the archive. The query on SSTS_CODE = 0 is opened only to add rows.
    ''' </summary>
    Public Sub STS_ArchiverGroupes(ByRef idfacture As Integer)
        Dim grp As New GroupeSV
        On Error Resume Next
        Dim boucle As Integer
        Dim itt As Integer
        Dim rs As DAO.Recordset

        If GetPrivateProfileint("STS", "stockergroupes", 1, tcecini) Then
            rs = bdd.OpenRecordset("select * from stockage_STS where SSTS_CODE = 0", DAO.RecordsetTypeEnum.dbOpenDynaset, dbOptions)

            If facfse.ident.FormuleSTSfacture.Type <> 0 Then
                rs.AddNew()
                rs.Fields("SSTS_CODE_STOCK").Value = idfacture
                rs.Fields("SSTS_TYPE").Value = "E"
                rs.Fields("SSTS_SSVBLOC").Value = SSVBloc2Buffer(facfse.ident.FormuleSTSfacture)
                rs.Update()
            End If

            'archivage des formules retenues
            itt = 0
            Do
                If saisiefse(itt).prestasaisie = "" Then
                    Exit Do
                Else
                    boucle = 0
                    Do
                        If saisiefse(itt).prestfac(boucle) = 0 Then
                            Exit Do
                        Else
                            If facfse.prest(saisiefse(itt).prestfac(boucle)).FormuleSTSacte.Type <> 0 Then
                                rs.AddNew()
                                rs.Fields("SSTS_CODE_STOCK").Value = idfacture
                                rs.Fields("SSTS_TYPE").Value = "E"
                                rs.Fields("SSTS_SSVBLOC").Value = SSVBloc2Buffer(facfse.prest(saisiefse(itt).prestfac(boucle)).FormuleSTSacte)
                                rs.Update()
                            End If
                        End If
                        boucle = boucle + 1
                    Loop Until boucle > 200
                End If
                itt = itt + 1
            Loop Until itt > 200

            '   *************************************************
            '   Parcours du tableau Entrees
            '   *************************************************

            For itt = 1 To STS_NbEntrees

                ' Of the entries sent, only the configuration, general-information, invoice, 3730
                ' value and 3770 groups are archived. Card and FSE groups are not.
                Select Case STS_Entrees(itt).Type
                    Case 60, 3500, 3700, 3730, 3770
                        If STS_Entrees(itt).Type <> 0 Then
                            rs.AddNew()
                            rs.Fields("SSTS_CODE_STOCK").Value = idfacture
                            rs.Fields("SSTS_TYPE").Value = "E"
                            rs.Fields("SSTS_SSVBLOC").Value = SSVBloc2Buffer(STS_Entrees(itt))
                            rs.Update()
                        End If
                End Select
            Next

            '   *************************************************
            '   Parcours du tableau Resultats
            '   *************************************************
            If STS_NbResultats > 0 Then
                For itt = 1 To STS_NbResultats
                    If STS_Resultats(itt).Type <> 0 Then
                        rs.AddNew()
                        rs.Fields("SSTS_CODE_STOCK").Value = idfacture
                        rs.Fields("SSTS_TYPE").Value = "S"
                        rs.Fields("SSTS_SSVBLOC").Value = SSVBloc2Buffer(STS_Resultats(itt))
                        rs.Update()
                    End If

                Next
            End If
            rs.Close()
        End If
    End Sub
    ''' <summary>
    ''' Visits prestations 1 to 201 through corr_prest. It empties the AMC forcing list of each one
    ''' that has no forced amount (rembcompforce), so forcings tied to a forced amount survive a new
    ''' tarification.
    ''' </summary>
    Public Sub EffacerTousForcagesAMC()
        Dim I As Integer
        If b_test629_fonc_rev25 = True Then
            Exit Sub
        End If
        For I = 1 To 201
            With facfse.prest(saisiefse(corr_prest(1, I)).prestfac(corr_prest(2, I)))
                If .rembcompforce Then
                    '22/06/2021, n° 2106-03393 : dans ce cas-là on garde le forcage AMC et on ne le supprime pas
                    'il n'y a pas de code erreur pour un montant forcé et un forcage AMC supprimé dans le dossier
                Else
                    .nbforcageAMC = 0
                    ReDim .forcageAMC(0)
                End If
            End With
        Next
    End Sub

    ''' <summary>
    ''' Indexes facfse.prest directly by nopresta, without the corr_prest mapping used elsewhere in
    ''' this module. It appends ValeurForcage only when no equal value, compared case-insensitively,
    ''' is already listed.
    ''' </summary>
    Public Sub AjouterForcageAMC(ByRef nopresta As Short, ByRef ValeurForcage As String)
        Dim rac As Boolean
        Dim I As Integer

        With facfse.prest(nopresta)
            rac = False
            For I = 1 To .nbforcageAMC
                If .forcageAMC(I) = ValeurForcage Then
                    rac = True
                End If
            Next
            If Not rac Then
                .nbforcageAMC = .nbforcageAMC + 1
                ReDim Preserve .forcageAMC(.nbforcageAMC)
                .forcageAMC(.nbforcageAMC) = ValeurForcage
            End If
        End With
    End Sub
    '================================================================================================================================
    '22/08/2024, n° 2301-04746 DEBUT : mise en place de la formule de calcul STS
    Public Sub InsererStructuresManquantesEntree(ByVal nbActes As Integer)
        Dim grp As New GroupeSV
        Dim BufferTmp() As SSVBloc
        Dim NbBufferTmp As Integer
        Dim y, x, ijk As Integer
        Dim PasDeRetourDuModuleAssistance As Boolean

        NbBufferTmp = 0
        ReDim BufferTmp(0)

        For y = 1 To structures_publiques_sts.STS_NbResultats
            NbBufferTmp = NbBufferTmp + 1
            ReDim Preserve BufferTmp(NbBufferTmp)
            BufferTmp(NbBufferTmp) = structures_publiques_sts.STS_Resultats(y)
        Next y

        '   ******************************************
        '   Préparation du résultat STS
        '   ******************************************
        structures_publiques_sts.STS_NbResultats = 0
        ReDim structures_publiques_sts.STS_Resultats(0)
        PasDeRetourDuModuleAssistance = False
        If STS_RechercherPosition(BufferTmp, NbBufferTmp, 1450, 0, 0) = 0 Then
            STS_Tarification(False, STS_DernierMotifAppel, 0, False)
            PasDeRetourDuModuleAssistance = True
        End If

        ' When the re-run happened, saved 3750 error groups are left out. Every other saved group
        ' is copied back in its original order.
        For y = 1 To NbBufferTmp
            If PasDeRetourDuModuleAssistance And BufferTmp(y).Type = 3750 Then
            Else
                structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = BufferTmp(y)
            End If
        Next

        '   ******************************************
        '   Compléter par les groupes retournés par le scénario, mais pas suite à un appel au module assistance.
        '   ******************************************
        For y = 1 To STS_NbEntrees
            Select Case STS_Entrees(y).Type
                Case 1610, 1620, 1630
                    If STS_RechercherPosition(structures_publiques_sts.STS_Resultats, structures_publiques_sts.STS_NbResultats, STS_Entrees(y).Type, Val(STS_Entrees(y).Fields(0)), 0) = 0 Then
                        structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                        ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                        structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = STS_Entrees(y)
                        grp.SupprimerChamps()
                        grp.TypeDeGroupe = 3790
                        grp.AjouterChamp(Str(STS_Entrees(y).FieldsCount))
                        For x = 1 To STS_Entrees(y).FieldsCount
                            grp.AjouterChamp("NN")
                        Next
                        Select Case STS_Entrees(y).Type
                            Case 1610
                                grp.Fields(15) = "OF"
                            Case 1620
                                grp.Fields(11) = "OF"
                            Case 1630
                                grp.Fields(11) = "OF"
                        End Select
                        structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                        ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                        structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = SSVBuffer2Bloc(grp.Buffer)
                    End If
                ' A 1910 entry is added only if no 1910 result exists at all. 3790 fields 5 and 6,
                ' describing entry fields 4 and 5, become "OF".
                Case 1910
                    If STS_RechercherPosition(structures_publiques_sts.STS_Resultats, structures_publiques_sts.STS_NbResultats, STS_Entrees(y).Type, 0, 0) = 0 Then
                        structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                        ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                        structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = STS_Entrees(y)
                        grp.SupprimerChamps()
                        grp.TypeDeGroupe = 3790
                        grp.AjouterChamp(Str(STS_Entrees(y).FieldsCount))
                        For x = 1 To STS_Entrees(y).FieldsCount
                            grp.AjouterChamp("NN")
                        Next
                        grp.Fields(5) = "OF"
                        grp.Fields(6) = "OF"
                        structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                        ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                        structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = SSVBuffer2Bloc(grp.Buffer)
                    End If
            End Select
        Next

        '   **********************************************************************
        '   Mettre en place les choix admissibles pour actes. 
        '   **********************************************************************
        For ijk = 1 To nbActes - 1
            x = ijk
            With facfse.prest(saisiefse(corr_prest(1, x)).prestfac(corr_prest(2, x)))
                For y = 1 To .nbChoixFormuleSTSacte
                    If STS_RechercherPositionFormule(structures_publiques_sts.STS_Resultats, structures_publiques_sts.STS_NbResultats, x, 0, .ChoixFormuleSTSacte(y).Fields(1), 1) = 0 Then
                        structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                        ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                        structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = .ChoixFormuleSTSacte(y)
                        structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                        ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                        structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = STS_Generer3790(.ChoixFormuleSTSacte(y))
                    End If
                Next
            End With
        Next
        '   **********************************************************************
        '   Mettre en place les groupes 3710 et 3715 pour l'acte. 
        '   **********************************************************************
        For ijk = 1 To nbActes - 1
            x = ijk
            With facfse.prest(saisiefse(corr_prest(1, x)).prestfac(corr_prest(2, x)))
                ' The act's description (3760), retained formula (3710) and label (3715) are each
                ' added only when no group of that type exists yet for this prestation, matched on
                ' field 0.
                If .DescFormuleSTSacte.Type = 3760 Then
                    If STS_RechercherPosition(structures_publiques_sts.STS_Resultats, structures_publiques_sts.STS_NbResultats, 3760, x, 0) = 0 Then
                        structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                        ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                        structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = .DescFormuleSTSacte
                        structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                        ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                        structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = STS_Generer3790(.DescFormuleSTSacte)
                    End If
                End If
                If .FormuleSTSacte.Type = 3710 Then
                    If STS_RechercherPosition(structures_publiques_sts.STS_Resultats, structures_publiques_sts.STS_NbResultats, 3710, x, 0) = 0 Then
                        structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                        ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                        structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = .FormuleSTSacte
                        structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                        ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                        structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = STS_Generer3790(.FormuleSTSacte)
                    End If
                End If
                If .LibFormuleSTSacte.Type = 3715 Then
                    If STS_RechercherPosition(structures_publiques_sts.STS_Resultats, structures_publiques_sts.STS_NbResultats, 3715, x, 0) = 0 Then
                        structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                        ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                        structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = .LibFormuleSTSacte
                        structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                        ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                        structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = STS_Generer3790(.LibFormuleSTSacte)
                    End If
                End If
            End With
        Next
        '   **********************************************************************
        '   Mettre en place les groupes 3720 et 3725 pour la facture. 
        '   **********************************************************************
        With facfse.ident
            For y = 1 To .nbChoixFormuleSTSfacture
                If STS_RechercherPositionFormule(structures_publiques_sts.STS_Resultats, structures_publiques_sts.STS_NbResultats, 0, 0, .ChoixFormuleSTSfacture(y).Fields(1), 1) = 0 Then
                    structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                    ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                    structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = .ChoixFormuleSTSfacture(y)
                    structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                    ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                    structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = STS_Generer3790(.ChoixFormuleSTSfacture(y))
                End If
            Next

            If .DescFormuleSTSfacture.Type = 3760 Then
                If STS_RechercherPosition(structures_publiques_sts.STS_Resultats, structures_publiques_sts.STS_NbResultats, 3760, 0, 0) = 0 Then
                    structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                    ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                    structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = .DescFormuleSTSfacture
                    structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                    ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                    structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = STS_Generer3790(.DescFormuleSTSfacture)
                End If
            End If

            If .FormuleSTSfacture.Type = 3720 Then
                If STS_RechercherPosition(structures_publiques_sts.STS_Resultats, structures_publiques_sts.STS_NbResultats, 3720, 0, 0) = 0 Then
                    structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                    ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                    structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = .FormuleSTSfacture
                    structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                    ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                    structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = STS_Generer3790(.FormuleSTSfacture)
                End If
            End If

            If .LibFormuleSTSfacture.Type = 3725 Then
                If STS_RechercherPosition(structures_publiques_sts.STS_Resultats, structures_publiques_sts.STS_NbResultats, 3725, 0, 0) = 0 Then
                    structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                    ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                    structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = .LibFormuleSTSfacture
                    structures_publiques_sts.STS_NbResultats = structures_publiques_sts.STS_NbResultats + 1
                    ReDim Preserve structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats)
                    structures_publiques_sts.STS_Resultats(structures_publiques_sts.STS_NbResultats) = STS_Generer3790(.LibFormuleSTSfacture)
                End If
            End If
        End With
        '   *********************************************************************************************************
        '   Effacer les groupes REQ suite au remplacement de la liste initiale des groupes par le tableau Resultats
        '   *********************************************************************************************************
        STS_NbResultatsAvantModif = structures_publiques_sts.STS_NbResultats
    End Sub

    '========================================================================
    Public Function StockerOuRemplacerFormule(ByVal nopresta As Integer, ByVal noformule As String) As Integer
        Dim idxform As Integer
        Dim idxtarifprin As Integer
        Dim timp As Integer
        Dim ipg As Short
        Dim grp1 As New GroupeSV
        Dim grp2 As New GroupeSV
        Dim nbcar As Short
        Dim ndbb As Short
        Dim insert_grp3790 As Boolean

        StockerOuRemplacerFormule = 0

        idxtarifprin = 0
        idxform = 0

        For timp = 1 To STS_NbResultats
            Select Case STS_Resultats(timp).Type

                Case 3760
                    If STS_Resultats(timp).Fields(1) = noformule Then
                        ' An empty field 0 marks an invoice-level choice and always matches. A
                        ' prestation-level choice matches only a positive nopresta with the same
                        ' number.
                        If STS_Resultats(timp).Fields(0) = "" Or (nopresta > 0 And Val(STS_Resultats(timp).Fields(0)) = nopresta) Then
                            idxform = timp
                        End If
                    End If

                Case 3710
                    If nopresta > 0 And Val(STS_Resultats(timp).Fields(0)) = nopresta Then
                        idxtarifprin = timp
                    End If

                Case 3720
                    If nopresta = 0 Then
                        idxtarifprin = timp
                    End If

            End Select
        Next

        ' Formula not offered for this prestation: nothing is changed and 0 is returned.
        If idxform = 0 Then Exit Function

        insert_grp3790 = False
        ' No tariff group yet: two slots are appended, the tariff group at the first and its 3790
        ' at the second. These lie past STS_NbResultatsAvantModif, so the save pass reads them in
        ' its second loop.
        If idxtarifprin = 0 Then
            '   ***********************************
            '   3710 ou 3720 par encore tarifé
            '   ***********************************
            STS_NbResultats = STS_NbResultats + 2
            ReDim Preserve STS_Resultats(STS_NbResultats)
            idxtarifprin = STS_NbResultats - 1
            insert_grp3790 = True
        Else
            ' Same formula already retained: nothing is rewritten and only the index is returned.
            If STS_Resultats(idxtarifprin).Fields(1) <> noformule Then
                '   ***********************************
                '   Changement de formule
                '   ***********************************
                insert_grp3790 = True
            End If
        End If
        If insert_grp3790 Then

            Call EffacerMontantComplementaire(nopresta)
            Call EffacerForcagesAMC(nopresta)

            ' grp2 field 0 is a placeholder for nbcar, which counts grp1's fields, so the 3790
            ' carries one flag per tariff field. The prestation field is flagged "NN" and the
            ' formula "ON".
            If nopresta = 0 Then
                grp1.TypeDeGroupe = 3720
                grp2.TypeDeGroupe = 3790
                grp2.AjouterChamp("")
                nbcar = 0
            Else
                grp1.TypeDeGroupe = 3710
                grp2.TypeDeGroupe = 3790
                grp2.AjouterChamp("")
                nbcar = 0
                grp1.AjouterChamp(Trim$(nopresta))
                grp2.AjouterChamp("NN")
                nbcar = nbcar + 1
            End If
            grp1.AjouterChamp(Trim$(noformule))
            grp2.AjouterChamp("ON")
            nbcar = nbcar + 1

            '   ****************************
            '   Récupération du tarif principal
            '   ****************************

            grp1.AjouterChamp(Val(STS_Resultats(idxform).Fields(4)))
            grp2.AjouterChamp("ON")
            nbcar = nbcar + 1

            '   ****************************
            '   Récupération des erreurs 
            '   ****************************
            ndbb = 4 + (Val(STS_Resultats(idxform).Fields(4)) * 4)
            ' ipg is advanced by 3 inside the loop and then by 1 at Next, so each pass takes the
            ' first and fourth field of a 4-field block. With ndbb = 12 it reads fields 5, 8, 9
            ' and 12, and stops when ipg reaches 13.
            For ipg = 5 To ndbb
                grp1.AjouterChamp(STS_Resultats(idxform).Fields(ipg))
                grp2.AjouterChamp("NN")
                nbcar = nbcar + 1

                ipg = ipg + 3
                grp1.AjouterChamp(STS_Resultats(idxform).Fields(ipg))
                grp2.AjouterChamp("OF")
                nbcar = nbcar + 1
            Next ipg

            ' The tariff group and its 3790 go into idxtarifprin and the slot after it. For a
            ' formula change, that slot is overwritten in place.
            STS_Resultats(idxtarifprin) = SSVBuffer2Bloc(grp1.Buffer)
            STS_Resultats(idxtarifprin + 1) = SSVBuffer2Bloc(grp2.Buffer)
            ' For a prestation with Fields(4) = 2, nbcar = 1 (prestation) + 1 (formula) + 1
            ' (count) + 4 = 7, stored as "7".
            STS_Resultats(idxtarifprin + 1).Fields(0) = Trim$(nbcar)
        End If

        StockerOuRemplacerFormule = idxform
    End Function
    '========================================================================
    Private Sub EffacerMontantComplementaire(ByRef nopresta As Integer)
        Dim velmp As Integer

        velmp = STS_RechercherPosition(STS_Resultats, STS_NbResultats, 1610, nopresta, 0)
        If velmp > 0 Then STS_Resultats(velmp).Fields(14) = 0

        velmp = STS_RechercherPosition(STS_Resultats, STS_NbResultats, 1620, nopresta, 0)
        If velmp > 0 Then STS_Resultats(velmp).Fields(9) = 0

        velmp = STS_RechercherPosition(STS_Resultats, STS_NbResultats, 1630, nopresta, 0)
        If velmp > 0 Then STS_Resultats(velmp).Fields(9) = 0

    End Sub
    ''' <summary>
    ''' Invalidates a retained formula by setting Type to 0. The save pass does nothing for type 0,
    ''' and the archive skips it. At act level it also clears forcings, the amount and
    ''' rembcompforce, so EffacerTousForcagesAMC will no longer keep that act's forcings.
    ''' </summary>
    Public Sub EffacerAvantRecalcul(ByRef nopresta As Integer)
        Dim idxtmp As Integer

        If nopresta = 0 Then
            facfse.ident.FormuleSTSfacture.Type = 0
            facfse.ident.DescFormuleSTSfacture.Type = 0
            facfse.ident.LibFormuleSTSfacture.Type = 0
            idxtmp = STS_RechercherPosition(STS_Resultats, STS_NbResultats, 3720, 0, 0)
            If idxtmp > 0 Then STS_Resultats(idxtmp).Type = 0
        Else
            With facfse.prest(saisiefse(corr_prest(1, nopresta)).prestfac(corr_prest(2, nopresta)))
                .FormuleSTSacte.Type = 0
                .DescFormuleSTSacte.Type = 0
                .LibFormuleSTSacte.Type = 0
                .nbforcageAMC = 0
                ReDim .forcageAMC(0)
                .rembcomp = 0
                .rembcompforce = False
                Call EffacerMontantComplementaire(nopresta)
                idxtmp = STS_RechercherPosition(STS_Resultats, STS_NbResultats, 3710, nopresta, 0)
                If idxtmp > 0 Then STS_Resultats(idxtmp).Type = 0
            End With
        End If

    End Sub
    ''' <summary>
    ''' Empties the prestation's forcing list without checking rembcompforce, unlike
    ''' EffacerTousForcagesAMC.
    ''' </summary>
    Private Sub EffacerForcagesAMC(ByRef nopresta As Integer)
        With facfse.prest(saisiefse(corr_prest(1, nopresta)).prestfac(corr_prest(2, nopresta)))
            .nbforcageAMC = 0
            ReDim .forcageAMC(0)
        End With
    End Sub
    '22/08/2024, n° 2301-04746 FIN : mise en place de la formule de calcul STS
    '================================================================================================================================
End Module
End Namespace
