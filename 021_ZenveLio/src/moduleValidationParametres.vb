Option Compare Text

Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices

Namespace ZenveLio
Module moduleValidationParametres
    ''' <summary>
    ''' Forces the third-party payment flags from the beneficiary's situation and never lowers them.
    ''' tpAMO and tpAMC are only ever set to True here, so the caller's choices can only be widened.
    ''' DRE is the exception: it is cleared for modegestion 1, and every later assignment of DRE
    ''' sits inside a modegestion = 2 test. The rules run in a fixed order: CMU rights, contract 140
    ''' errors, a prompt, referring doctor, enriched FSE, the mandatory AMC case, then the
    ''' benec-dependent rules.
    ''' </summary>
    Public Sub positionnement_tiers_payant(ByVal paramsTiersPayant As parametresPositionnementTiersPayant,
                                            ByRef tpAMO As Boolean,
                                            ByRef tpAMC As Boolean,
                                            ByRef DRE As Boolean)
        ' w_en_erreur is never assigned in this procedure except through the contratCMU140 call
        ' below, so it stays 0 unless that call changes it.
        Dim w_en_erreur As Integer, wnocontratcomp As String
        ' Vérification de la situation, on force la PEC si tiers payant présent et non ALD
        wnocontratcomp = vbcartevitale.nocontratcomp(paramsTiersPayant.index_beneficiaire, paramsTiersPayant.wdref, facfse.ident.en_AME)
        ' VB's And binds tighter than Or, so inside the parentheses the last alternative is (Not
        ' cmuabandon And CMU type). And and Or do not short-circuit, so voirdroitscomp and
        ' getTypeCMU are always called. The whole test needs complementary rights "O" plus a CMU
        ' contract number, the literal seven-spaces-then-R contract, or an active CMU.
        If voirdroitscomp(paramsTiersPayant.index_beneficiaire, paramsTiersPayant.wdref, facfse.ident.en_AME, Nothing) = "O" And
            (wnocontratcomp = NO_CONTRAT_CMU Or wnocontratcomp = NO_CONTRAT_CMU_BIS Or wnocontratcomp = "       R" Or
            Not cmuabandon And getTypeCMU() = typeComplementaireEnum.codeCmu) Then
            tpAMO = True
            ' topcmu and majongpat are only touched when AMC was not already requested. For
            ' example, with tpAMC False on entry, both flags end True and topcmu is set; with
            ' tpAMC True on entry, only tpAMO changes.
            If Not tpAMC Then
                facfse.ident.topcmu = True
                interface_librairie.majongpat()
                tpAMC = True
            End If
        End If
        ' This is the same contract number that valider_parametres_complementaires_manuels refuses
        ' unless en_AME is set; here it forces both parts into third-party payment.
        If wnocontratcomp = "75500017" Then
            tpAMO = True
            tpAMC = True
        End If
        ' A complementary contract must be present and not cancelled for the contract 140 check to
        ' run at all.
        If paramsTiersPayant.complementaire_indiquee And Not paramsTiersPayant.mutuelleAnnulee Then
            Dim wmut As String = ""
            Dim w_ald As String = ""
            ' Or does not short-circuit, so contratCMU140 always runs and fills its arguments even
            ' when cbvforcagecmu alone would satisfy the test.
            If interface_entree_vitale.contratCMU140(paramsTiersPayant.index_beneficiaire, w_en_erreur, facfse.ident.cc.modegestion, w_ald, wmut, paramsTiersPayant.wdref, "") Or cbvforcagecmu Then
                ' Error codes 10 and 11 force only the mandatory part. They are also excluded from
                ' the next test, so they never force AMC.
                If (w_en_erreur = 10 Or w_en_erreur = 11) Then
                    tpAMO = True
                End If
                ' Code 30 changes nothing. Code 31 forces both parts only when
                ' repcomplementaireseparee is 6 or the contract is in modegestion 1. Any other
                ' code, including 0, forces both parts and sets topcmu.
                If (Not (w_en_erreur = 10) And Not (w_en_erreur = 11) And Not (w_en_erreur = 30)) Then
                    If w_en_erreur = 31 Then
                        If repcomplementaireseparee = 6 Or facfse.ident.cc.modegestion = 1 Then
                            tpAMO = True
                            facfse.ident.topcmu = True

                            tpAMC = True
                        End If
                    Else
                        tpAMO = True
                        facfse.ident.topcmu = True

                        tpAMC = True
                    End If
                End If
                interface_librairie.majongpat()
            End If
        End If
        ' In modegestion 1 no DRE is produced. The later DRE assignments all require modegestion
        ' 2, so this value is final for that mode.
        If facfse.ident.cc.modegestion = 1 Then
            DRE = False
        End If
        ' The prompt is only offered when the contract was not modified by hand, the contract is
        ' in modegestion 1, no processing indicator is set, a contract is given, AMC is still off
        ' and estcontratcompACS returns an empty string. Answering Yes turns on both parts.
        If Not cbvcontratmodifie Then
            If facfse.ident.cc.modegestion = 1 Then
                If Trim(facfse.ident.cc.indictrt) = "" And paramsTiersPayant.complementaire_indiquee And tpAMC = False Then
                    If estcontratcompACS(paramsTiersPayant.index_beneficiaire, facfse.ident.en_AME) = "" Then
                        Dim w_rep_TPcomp As MsgBoxResult = MsgBox("Un tiers payant sur la part complémentaire est possible." & Chr(10) + Chr(13) + "Voulez-vous faire du tiers payant sur la part complémentaire ?", MsgBoxStyle.YesNo, "Choix patient")
                        If w_rep_TPcomp = MsgBoxResult.Yes Then
                            tpAMO = True
                            tpAMC = True
                        End If
                    End If
                End If
            End If
        End If
        ' A referring-doctor patient gets full third-party payment only when widentct is positive.
        If paramsTiersPayant.medecin_referent Then
            If widentct > 0 Then
                tpAMO = True
                tpAMC = True
            End If
        End If
        ' A negative widentct combined with an enriched FSE also forces both parts.
        If paramsTiersPayant.complementaire_indiquee And widentct < 0 And ssvfse.fseEnrichie Then
            tpAMO = True
            tpAMC = True
        End If
        ' la suite vérifie s'il y a un tiers payant obligatoire sur la part mutuelle
        If paramsTiersPayant.complementaire_indiquee And widentct >= 0 And (paramsTiersPayant.wsnapmut IsNot Nothing Or facfse.ident.cc.origineContexteConventionnel = "A") Then
            ' on est en gestion unique avec un tiers payant obligatoire
            Dim w_gestion_unique_TP_obligatoire As String = ""
            ' With origin "A" the agreement type is not read from the table. It is "HT" when the
            ' patient refused AMC third-party payment or the ini option [options] tpmut is 0 or
            ' absent, and "T" otherwise.
            If facfse.ident.cc.origineContexteConventionnel = "A" Then
                If paramsTiersPayant.pas_de_tiers_payant_complementaire Or GetPrivateProfileint("options", "tpmut", 0, tcecini) = 0 Then
                    w_gestion_unique_TP_obligatoire = "HT"
                Else
                    w_gestion_unique_TP_obligatoire = "T"
                End If
            Else
                ' For other origins the agreement type comes from the typeaccord field of the
                ' mutual recordset. It is empty when there is no recordset or it is at end of
                ' file.
                If paramsTiersPayant.wsnapmut Is Nothing Then
                    w_gestion_unique_TP_obligatoire = ""
                Else
                    If paramsTiersPayant.wsnapmut.EOF Then
                        w_gestion_unique_TP_obligatoire = ""
                    Else
                        w_gestion_unique_TP_obligatoire = videsinull(paramsTiersPayant.wsnapmut.Fields("typeaccord"))
                    End If
                End If
            End If
            ' Origin "A" with AMC refused still enters here although its type is "HT". DRE is then
            ' only set in modegestion 2, when not already on and when the enriched FSE is not in
            ' use, from the ini option [options] avecDRE; any non-zero value converts to True.
            If w_gestion_unique_TP_obligatoire = "T" Or (facfse.ident.cc.origineContexteConventionnel = "A" And paramsTiersPayant.pas_de_tiers_payant_complementaire) Then
                If facfse.ident.cc.modegestion = 2 Then
                    If Not DRE Then
                        If Not ssvfse.utiliserFseEnrichie Then
                            DRE = GetPrivateProfileint("options", "avecDRE", 0, tcecini)
                        End If
                    End If
                End If
            End If
        End If


        ' The remaining rules depend on benec, the global beneficiary index that
        ' valider_parametres_vitale sets from its argument before calling this procedure.
        If benec > 0 Then
            ' GetPrivateProfileint returns an Integer that is converted to Boolean: 0 gives False
            ' and any other value gives True.
            Dim tiersPayantAMO As Boolean = GetPrivateProfileint("options", "tiersPayantAMO", 0, tcecini)

            Dim tiersPayantAMOInvalidite As Boolean = GetPrivateProfileint("options", "tiersPayantAMOInvalidite", 0, tcecini)


            ' With a card and the tiersPayantAMO option on, AMO is forced. For the migrant
            ' situation (regime 01 with gestion 70, or regime 17, decided in
            ' valider_parametres_vitale) it is forced only when referencehorsdroitsAMO returns
            ' False.
            If paramsTiersPayant.avecVitale And tiersPayantAMO Then
                If facfse.ident.autreSituationDeMigrant Then
                    If Not vbcartevitale.referencehorsdroitsAMO(paramsTiersPayant.wdref, True, -1) Then
                        tpAMO = True
                    End If
                Else
                    tpAMO = True
                End If
            End If
            ' situec must be positive before situcps(situec) is read. The rule forces AMO for
            ' typps "R" whose field 13 is not "21", for ACS patients outside work accidents.
            If situec > 0 Then
                If typps = "R" And situcps(situec).Fields(13) <> "21" Then
                    If facfse.ident.ACS Then
                        If paramsTiersPayant.accidentDeTravail = False Then
                            tpAMO = True
                        End If
                    End If
                End If
            End If
            ' A non-empty ACScontratTPI forces AMO except for a work accident, and AMC unless the
            ' patient refused complementary third-party payment.
            If facfse.ident.ACScontratTPI <> "" Then
                If paramsTiersPayant.accidentDeTravail = False Then
                    tpAMO = True
                End If
                If paramsTiersPayant.pas_de_tiers_payant_complementaire = False Then
                    tpAMC = True
                End If
            End If
            If paramsTiersPayant.ald Then
                tpAMO = True
            End If
        End If
        ' In modegestion 2, with AMC on and the first entry line still without an act, DRE is
        ' switched on unless the enriched FSE is used.
        If facfse.ident.cc.modegestion = 2 Then
            If saisiefse(0).prestasaisie = "" And tpAMC = True Then
                If Not ssvfse.utiliserFseEnrichie Then
                    DRE = True
                End If
            End If
        End If
        ' fseAnonyme counts as set for any value of 0 or more, so only negative values leave AMO
        ' untouched here.
        If facfse.ident.victimeAttentat Or facfse.ident.fseAnonyme >= 0 Then
            tpAMO = True
        End If

    End Sub
    ''' <summary>
    ''' Declared without As, so it returns Object holding True or False. The flow removes the card,
    ''' rejects an invalid patient or regime 09, resets any AMC or DRE request and derives the
    ''' referring-doctor flag. When an ADR query has run, it then copies the ADR answers into
    ''' beneficiary 1 of VITALE and validates the resulting contract through
    ''' gererContratsComplementaires.
    ''' </summary>
    Public Function valider_parametres_degrade(ByVal parametresDegrade As parametresDegradeStructure)

        Dim titre_message As String, donnees_patient As donnpatass

        titre_message = "Attention!"
        enleve_vitale()
        ' Only a benec of exactly 0 is rejected here; the message box has no title.
        If benec = 0 Then
            MsgBox("Données patient invalides pour une feuille de soins")
            Return False
        End If
        interface_librairie.chdonfds()
        donnees_patient = interface_librairie.getInfosPatientBase()
        ' This is the same regime 09 refusal as the card path, applied to the patient data loaded
        ' from the base.
        If donnees_patient.regime = "09" Then
            MsgBox("Les spécificités du régime 09 (Banque de France) ont disparu" & vbCrLf & _
                    "(bénéficiaires rattachés au régime des fonctionnaires)" & vbCrLf & _
                    "Vous ne pouvez pas facturer avec cette carte")
            Return False
        End If


        interface_librairie.majongpat()

        razdonnesspatient()
        ' Degraded mode does not keep complementary third-party payment or DRE requests. When
        ' either was asked for, the user is told, initSTSfds runs and both flags end False.
        If parametresDegrade.tpAmc Or parametresDegrade.DRE Then
            MsgBox("Les demandes de tiers payant complémentaire sont réinitialisées")
            initSTSfds()
            If parametresDegrade.tpAmc Then
                parametresDegrade.tpAmc = False
            End If
            If parametresDegrade.DRE Then
                parametresDegrade.DRE = False
            End If
        End If

        ' le test qui suit détecte si le médecin traitant désigné correspond au médecin même de l'assuré

        If bloc1cps.Fields IsNot Nothing Then
            ' The patient flag and conventionMedecinReferent are always set together. Both are
            ' True only when the patient's referring doctor equals field 2 of bloc1cps and the
            ' global medecinreferent is on, and both are False when bloc1cps has no fields.
            If donnees_patient.medecinReferent = bloc1cps.Fields(2) And medecinreferent = True Then
                facfse.ident.patientmedecinreferent = True
                parametresDegrade.conventionMedecinReferent = True
            Else
                facfse.ident.patientmedecinreferent = False
                parametresDegrade.conventionMedecinReferent = False
            End If
        Else
            facfse.ident.patientmedecinreferent = False
            parametresDegrade.conventionMedecinReferent = False
        End If
        identpatient = interface_librairie.getIdentifiantPatientCourantBase()
        VITALE.assure.FieldsCount = 14
        VITALE.benef(1).FieldsCount = 18
        chargerconstcompunquarante()
        ' ADR data is only used after an ADR query has run. w_SSVcpt is fixed at 1, so degraded
        ' mode only fills the first beneficiary.
        If statutAdr = Structures_publiques_services.statutAdrType.derouleADR Then
            ' useDifferencesGenerales gates the accident flag, AMO service, family and both period
            ' lists; useDifferencesMutuelle gates only the mutual data.
            If parametresDegrade.useDifferencesGenerales Then
                VITALE.accidenttravail = accesAdr.ADR_accidentTravail
            End If
            Dim w_SSVcpt As Integer
            w_SSVcpt = 1
            If parametresDegrade.useDifferencesGenerales Then
                VITALE.benef(w_SSVcpt).Fields(VITALE_SERVICE_AMO) = accesAdr.ADR_beneficiaire.Fields(VITALE_SERVICE_AMO)
                VITALE.benef(w_SSVcpt).Fields(VITALE_DEBUT_SERVICE_AMO) = accesAdr.ADR_beneficiaire.Fields(VITALE_DEBUT_SERVICE_AMO)
                VITALE.benef(w_SSVcpt).Fields(VITALE_FIN_SERVICE_AMO) = accesAdr.ADR_beneficiaire.Fields(VITALE_FIN_SERVICE_AMO)
                VITALE.amofamille = accesAdr.ADR_amoFamille
                VITALE.cbenef(w_SSVcpt).nbperdamo = accesAdr.ADR_nbPerAmo
                VITALE.cbenef(w_SSVcpt).perdamo = accesAdr.ADR_perdAmo
            End If
            If parametresDegrade.useDifferencesGenerales Then
                VITALE.cbenef(w_SSVcpt).nbpercc = accesAdr.ADR_nbPerCc
                VITALE.cbenef(w_SSVcpt).percc = accesAdr.ADR_percc
            End If
            If parametresDegrade.useDifferencesMutuelle Then
                ' Both the mutual count and the mutual period count take the ADR period count.
                ' CType to Short throws OverflowException if that count exceeds the Short range.
                VITALE.cbenef(w_SSVcpt).nbmutuelle = CType(ADR_infosComplementaires.nbPerMutuelle, Short)
                VITALE.cbenef(w_SSVcpt).nbpermutuelle = CType(ADR_infosComplementaires.nbPerMutuelle, Short)
                VITALE.cbenef(w_SSVcpt).mutuelle = ADR_infosComplementaires.mutuelles
                VITALE.cbenef(w_SSVcpt).perdmut = ADR_infosComplementaires.permuts
                VITALE.cbenef(w_SSVcpt).nbrufcomp = accesAdr.ADR_nbrufcomp
                VITALE.cbenef(w_SSVcpt).rufcomp = accesAdr.ADR_rufcomp
                ' Or does not short-circuit, so estcontratcompACS runs even when ADR returned
                ' periods. Either at least one period or an ACS contract marks the FSE as carrying
                ' ADR mutual data with the ADR proof document.
                If ((ADR_infosComplementaires.nbPerMutuelle > 0) Or (estcontratcompACS(w_SSVcpt, parametresDegrade.AME) <> "")) Then
                    facfse.ident.avecAdrMutuelle = True
                    facfse.ident.cc.piecejustif = ADR_infosComplementaires.PieceJustificative
                End If
                ' That organisation number only switches the parameters to AME and skips the
                ' complementary contract validation below.
                If ADR_infosComplementaires.Num_OrganismeComplementaire = "75500025" Then
                    parametresDegrade.AME = True
                Else
                    ' The flags are copied into facfse.ident, both as Booleans and as "O"/"N"
                    ' strings, before gererContratsComplementaires runs because that routine works
                    ' on facfse.ident. The same copy-in and read-back pattern is used in
                    ' valider_parametres_vitale.
                    interface_librairie.majongpat()
                    facfse.ident.tpAmo_b = parametresDegrade.tpAmo
                    facfse.ident.tpamo = IIf(facfse.ident.tpAmo_b, "O", "N")
                    facfse.ident.tpAmc_b = parametresDegrade.tpAmc
                    facfse.ident.tpcomp = IIf(facfse.ident.tpAmc_b, "O", "N")
                    facfse.ident.en_AME = parametresDegrade.AME
                    ' The contract is rebuilt from the ADR answer as a single-management ("RO")
                    ' contract for beneficiary 1. Every manual-entry field is left empty or False.
                    Dim w_parametres As New parametresComplementaireStructure
                    ' CType to Date throws InvalidCastException when the ADR reference date cannot
                    ' be converted.
                    w_parametres.dateDeReference = CType(accesAdr.ADR_refDate, Date)
                    w_parametres.forcageTopM = False
                    w_parametres.index_beneficiaire = 1
                    w_parametres.noAdherent = ""
                    w_parametres.contrat = ADR_infosComplementaires.Num_OrganismeComplementaire
                    w_parametres.domaine = ""
                    w_parametres.routage = "RO"
                    w_parametres.indicateurDeTraitement = ADR_infosComplementaires.IndicateurDeTraitement
                    w_parametres.hote = ""
                    w_parametres.codeSTS = ADR_infosComplementaires.AiguillageSTS
                    w_parametres.noAssureAMC = ""
                    w_parametres.numeroAMC = ADR_infosComplementaires.ServiceSTS
                    w_parametres.type = ADR_infosComplementaires.Type_AMC
                    w_parametres.critSec = ""
                    ' The start date is only copied when ADR supplied one; the end date is always
                    ' copied.
                    If Not IsNothing(ADR_infosComplementaires.Debut) Then w_parametres.debutValidite = ADR_infosComplementaires.Debut
                    w_parametres.finValidite = ADR_infosComplementaires.fin
                    w_parametres.tagDonneesFiches = False
                    w_parametres.attestationPresentee = False
                    w_parametres.priseEnCharge = False
                    w_parametres.reponseDevaforableAccordAMO = False
                    ' The flags are read back even on failure, so the caller sees any change
                    ' gererContratsComplementaires made before it returned False.
                    If Not gererContratsComplementaires(parametresDegrade.droits_mutuelle, w_parametres) Then
                        parametresDegrade.tpAmo = facfse.ident.tpAmo_b
                        parametresDegrade.tpAmc = facfse.ident.tpAmc_b
                        Return False
                    End If
                    parametresDegrade.tpAmo = facfse.ident.tpAmo_b
                    parametresDegrade.tpAmc = facfse.ident.tpAmc_b
                End If
            End If
        End If
        ' True is also returned when no ADR query ran, leaving only the patient and doctor checks
        ' above applied.
        Return True


    End Function

    ''' <summary>
    ''' Forces an answer to the accident question and records it in accfse. Only accidentDuTravail
    ''' gives "O"; every other state, including a value already set by the caller, gives "N".
    ''' </summary>
    Public Function validerAccident(ByVal parametresVitale As parametresVitaleStructure) As Boolean
        Dim Msg As String
        Dim titre As String
        If parametresVitale.etat_accident = etatAccident.nonSaisie Then
            titre = "Attention "
            Msg = "Réponse à la question ACCIDENT Obligatoire" + vbCrLf + vbCrLf
            Msg = Msg + "S'agit-il d'un accident de droit commun causé par un tiers ?"
            ' IsDate fails on an empty accident date as well, so the reminder is shown whenever no
            ' usable date is stored.
            If IsDate(facfse.ident.dateaccmat) = False Then Msg = Msg & vbCrLf & "Dans ce cas vous devez entrer la date de l'accident"

            ' OkCancel (1) plus AbortRetryIgnore (2) sum to 3, the YesNoCancel style, which is why
            ' Yes, No and Cancel are handled. DefaultButton3 makes Cancel the default, so pressing
            ' Enter aborts validation.
            Select Case MsgBox(Msg, MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore, titre)
                Case MsgBoxResult.Cancel
                    Return False
                Case MsgBoxResult.Yes
                    parametresVitale.etat_accident = etatAccident.accidentDuTravail
                Case MsgBoxResult.No
                    parametresVitale.etat_accident = etatAccident.nonAccident
            End Select
        End If
        If parametresVitale.etat_accident = etatAccident.accidentDuTravail Then
            facfse.ident.accfse = "O"
        Else
            facfse.ident.accfse = "N"
        End If
        Return True
    End Function
    ''' <summary>
    ''' The ALD question is only asked when the patient has an ALD contract and no answer was given.
    ''' The box uses the same YesNoCancel construction as validerAccident. aldfse is "O" only for
    ''' alDSaisi.
    ''' </summary>
    Public Function validerAld(ByVal parametresVitale As parametresVitaleStructure) As Boolean
        Dim Msg As String
        Dim titre As String
        If parametresVitale.contrat_ald And parametresVitale.etat_ald = etatAld.alDPasSaisi Then
            titre = "Attention "
            Msg = "Réponse à la question soins en rapport avec le protocole ALD Obligatoire" + vbCrLf + vbCrLf
            Msg = Msg + "Les soins sont-ils en rapport avec le protocole ALD ?" + vbCrLf
            Select Case MsgBox(Msg, MsgBoxStyle.ApplicationModal + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton3 + MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore, titre)
                Case MsgBoxResult.Cancel
                    Return False
                Case MsgBoxResult.Yes
                    parametresVitale.etat_ald = etatAld.alDSaisi
                Case MsgBoxResult.No
                    parametresVitale.etat_ald = etatAld.alDPasENRapport
            End Select
        End If
        If parametresVitale.etat_ald = etatAld.alDSaisi Then
            facfse.ident.aldfse = "O"
        Else
            facfse.ident.aldfse = "N"
        End If
        Return True
    End Function
    ''' <summary>
    ''' Runs the accident question, then the ALD question. When ALD is confirmed and acts are
    ''' already entered, it spreads the ALD answer onto the entry lines and, if aldParActe is set,
    ''' onto the invoice prestations.
    ''' </summary>
    Public Function valider_parametres_obligatoires(index_beneficiaire As Short, ByRef parametresVitale As parametresVitaleStructure) As Boolean
        Dim w_aiguillage_sts As Boolean
        Dim cpt As Short
        Dim toppassageald As Boolean
        Dim cptprest As Integer
        Dim waldautorisealamultiple As Boolean
        If Not validerAccident(parametresVitale) Then
            Return False
        End If
        toppassageald = IIf(parametresVitale.etat_ald = etatAld.alDPasSaisi, True, False)
        If Not validerAld(parametresVitale) Then
            Return False
        Else
            ' Lines are only updated when the first entry line has a valid date and an act, and
            ' the ALD answer is Yes.
            If IsDate(saisiefse(0).datesaisie) Then
                If parametresVitale.etat_ald = etatAld.alDSaisi And saisiefse(0).prestasaisie <> "" Then
                    waldautorisealamultiple = True
                    For cpt = 0 To MAX_LIGNES
                        If (saisiefse(cpt).prestasaisie = "") Then Exit For
                        saisiefse(cpt).ald = facfse.ident.aldfse
                        If parametresVitale.aldParActe Then
                            saisiefse(cpt).wald = facfse.ident.aldfse
                        End If

                    Next
                    If parametresVitale.aldParActe Then
                        Dim nbLigneTraitees As Integer = getNbPrestationsLigne(0)
                        For cptprest = 1 To nbLigneTraitees
                            facfse.prest(cptprest).ald = facfse.ident.aldfse
                        Next
                    End If
                End If
            End If
        End If
        Return True

    End Function
    ''' <summary>
    ''' Main card path. It checks coordinated third-party payment, the regime, routage and
    ''' attestation, resolves the AMO reference date and checks the contract dates against it, then
    ''' validates the contract through gererContratsComplementaires. After that it loads the patient
    ''' and any draft, recomputes rates and totals, and finally calls positionnement_tiers_payant to
    ''' force the mandatory flags. Each refusal returns False after showing a message, and the ByRef
    ''' structures keep whatever was written before it.
    ''' </summary>
    Public Function valider_parametres_vitale(index_beneficiaire As Short,
                                                ByRef parametresVitale As parametresVitaleStructure,
                                                ByRef parametresComplementaire As parametresComplementaireStructure,
                                                ByRef medecin_sncf As Boolean, cmuAbandon As Boolean) As Boolean

        Dim donnees_patient As Teleservices.structures_publiques_cartevitale.donnpatass
        Dim top_SNCF As Boolean
        Dim w_DRE As Boolean
        Dim w_routage As String, w_contrat As String
        Dim vitale_module As Boolean
        Dim choixreponsevalide As MsgBoxResult
        Dim numContratComplementaire As String
        Dim titre_message As String
        Dim msg As String
        Dim cpt As Short
        Dim query As String
        Dim requete As String
        Dim valid_conv_compl As Boolean
        Dim totSM As Double, cumtot As Double, paramstot As String
        Dim wval As Double
        Dim idx1 As Integer
        Dim cptz As Short
        Dim test_contratcomp As Boolean
        Dim datdebut As Date
        Dim adherent As Boolean
        Dim typenota As String
        Dim w_exist As Short
        Dim wtagadhNCN As Boolean
        Dim idx As Short, w_en_CMU As Boolean
        Dim w_sts As Short
        Dim w_ecr_impr As String
        Dim w_ald As String
        Dim wos As DAO.Recordset
        Dim wsnapmut As DAO.Recordset
        Dim w_en_ald As Boolean
        Dim TP_pharma_gratuit As Boolean
        Dim isMediatiqueApci As Boolean
        Dim w_parametres_TP As parametresPositionnementTiersPayant
        Dim miseAJourBase As Boolean
        Dim droitACS_EN_CMU As Boolean
        Dim w_en_TP_Social_AMO As Boolean
        Dim valeur As Boolean

        Dim regimeAccordAME As String

        ' benec must be set first; positionnement_tiers_payant and the contract routines read it
        ' instead of taking the index as an argument.
        benec = index_beneficiaire
        ' And binds tighter than Or: the migrant situation is (regime 01 And gestion 70) Or regime
        ' 17.
        If VITALE.assure.Fields(VITALE_CODE_REGIME) = "01" And VITALE.assure.Fields(VITALE_CODE_GESTION) = "70" Or VITALE.assure.Fields(VITALE_CODE_REGIME) = "17" Then
            facfse.ident.autreSituationDeMigrant = True
        Else
            facfse.ident.autreSituationDeMigrant = False
        End If
        w_DRE = False
        w_contrat = parametresComplementaire.contrat
        w_routage = parametresComplementaire.routage
        valeur = parametresComplementaire.modifAutoContrat


        ' The contract, routage and auto-modify flag go through locals. On failure the caller's
        ' contract and routage are cleared; on success they take the values the call left. w_DRE
        ' later becomes forcageTopM.
        If Not gererLeTiersPayantCoordonne(index_beneficiaire, w_DRE, w_contrat, valeur, w_routage, facfse.ident.en_AME) Then
            parametresComplementaire.contrat = ""
            parametresComplementaire.routage = ""
            Return False
        Else
            parametresComplementaire.contrat = w_contrat
            parametresComplementaire.routage = w_routage
            parametresComplementaire.modifAutoContrat = valeur
        End If
        interface_librairie.reinitparcours()
        If VITALE.assure.Fields(VITALE_CODE_REGIME) = "09" Then
            MsgBox("Les spécificités du régime 09 (Banque de France) ont disparu" & vbCrLf & _
                    "(bénéficiaires rattachés au régime des fonctionnaires)" & vbCrLf & _
                    "Vous ne pouvez pas facturer avec cette carte")
            Return False
        End If

        ' A contract without routage asks whether it is single management. Yes sets "RO"; No
        ' leaves the routage empty and continues.
        If parametresVitale.complementaire_indiquee And parametresComplementaire.contrat <> "" And parametresComplementaire.routage = "" Then
            choixreponsevalide = MsgBox("Le code routage n'a pas été spécifié : le contrat indiqué est-il en gestion unique ?", MsgBoxStyle.YesNo)
            If choixreponsevalide = MsgBoxResult.Yes Then
                parametresComplementaire.routage = "RO"
            End If
        End If

        ' A manually modified contract with a contract or routage value clears the STS service
        ' type and service of every mutual entry (1-based) of the beneficiary. Unless the data
        ' came from fiches, the user must then confirm an attestation; answering No stops
        ' validation.
        If cbvcontratmodifie And Not (parametresComplementaire.contrat = "" And parametresComplementaire.routage = "") Then

            If VITALE.cbenef(index_beneficiaire).nbmutuelle > 0 Then
                For idx1 = 1 To VITALE.cbenef(index_beneficiaire).nbmutuelle
                    VITALE.cbenef(index_beneficiaire).mutuelle(idx1).Fields(VITALE_MUT_TYPSERVSTS) = ""
                    VITALE.cbenef(index_beneficiaire).mutuelle(idx1).Fields(VITALE_MUT_SERVICESSTS) = ""
                Next
            End If
            If Not parametresComplementaire.tagDonneesFiches Then
                If Not parametresComplementaire.attestationPresentee Then
                    ' l'assurance sociale ayant demandé l'obtention d'une attestation, contrôle de sa présence
                    choixreponsevalide = MsgBox("Le contrat a été modifié, vous devez confirmer qu'une attestation de droits a été présentée" & Chr(13) + Chr(10) & "Confirmez-vous la présence de l'attestation ?", MsgBoxStyle.YesNo)
                    If choixreponsevalide = MsgBoxResult.Yes Then
                        parametresComplementaire.attestationPresentee = True
                    Else
                        Return False
                    End If
                End If
            End If
        End If
        ' rech_date_AMO receives local copies. When it does not return 1, the stored
        ' date_de_reference_AMO is used. w_actesEnSerie holds the negation of actes_en_serie,
        ' matching the Not acteEnSerie passed in the manual path.
        Dim w_date_de_reference_AMO As String = CType(date_de_reference_AMO, String)

        Dim w_datpres As String = facfse.ident.datpres

        Dim w_datfse As String = CType(facfse.ident.datfse, String)

        Dim w_typps As String = typps
        Dim w_situcps As String = situcps(situec).Fields(13)
        Dim w_actesEnSerie As Boolean = Not facfse.ident.actes_en_serie

        Dim w_date_de_reference_AMO2 As String = CType(date_de_reference_AMO, String)

        Dim wDateAMO As Date
        If rech_date_AMO(w_date_de_reference_AMO, w_datpres, w_datfse, w_typps, w_situcps, w_actesEnSerie, w_date_de_reference_AMO2, wDateAMO,
                         VITALE.assure.Fields(VITALE_CODE_REGIME)) <> 1 Then
            wDateAMO = date_de_reference_AMO
        End If
        ' Checks run in order: valid start date, valid end date, then indicator "01" refused with
        ' any routage other than RO. Each failure stops validation.
        If parametresVitale.complementaire_indiquee Then
            If parametresComplementaire.contrat <> "" Then
                If Not IsDate(parametresComplementaire.debutValidite) Then
                    MsgBox("Date de début de validité invalide")
                    Return False
                Else
                    If Not IsDate(parametresComplementaire.finValidite) Then
                        MsgBox("Date de fin de validité invalide")
                        Return False
                    Else
                        If UCase(parametresComplementaire.routage) <> "RO" Then
                            If parametresComplementaire.indicateurDeTraitement = "01" Then
                                MsgBox("Code traitement 01 et type de convention (routage) différent de RO")
                                Return False
                            End If
                        End If
                    End If
                End If
            End If
            If parametresComplementaire.contrat <> "" Then
                facfse.ident.abandonpatient = True
            End If
            Dim date_de_reference_AMClocal As Date
            ' Single-management contracts (RO) are dated against the resolved AMO date, and all
            ' others against date_de_reference_AMC.
            If parametresComplementaire.routage = "RO" Then
                date_de_reference_AMClocal = wDateAMO
            Else
                date_de_reference_AMClocal = date_de_reference_AMC
            End If
            If IsDate(parametresComplementaire.debutValidite) Then
                ' DateDiff counts days from the reference date to the contract date. A start one
                ' day after the reference gives 1 and is refused; an end one day before gives -1
                ' and is refused; equal dates pass both tests.
                If DateDiff(DateInterval.Day, date_de_reference_AMClocal, CType(parametresComplementaire.debutValidite, Date)) > 0 Then
                    MsgBox("Contrat complémentaire et date de début postérieure à la date de référence")
                    Return False
                End If
            End If
            If IsDate(parametresComplementaire.finValidite) Then
                If DateDiff(DateInterval.Day, date_de_reference_AMClocal, CType(parametresComplementaire.finValidite, Date)) < 0 Then
                    MsgBox("Contrat complémentaire et date de fin antérieure à la date de référence")
                    Return False
                End If
            End If
            If parametresComplementaire.contrat <> "" Then
                If IsDate(parametresComplementaire.debutValidite) Then
                    If IsDate(parametresComplementaire.debutValidite) Then
                        If Not cbvcontratmodifie Then
                            ' When the card lists mutuals but no mutual period, one period is
                            ' built from the entered dates. ReDim gives indices 0 to 1 and the
                            ' period is stored at 1, with its dates written as yyyyMMdd followed
                            ' by 0000.
                            If VITALE.cbenef(index_beneficiaire).nbmutuelle > 0 Then
                                If VITALE.cbenef(index_beneficiaire).nbpermutuelle = 0 Then
                                    VITALE.cbenef(index_beneficiaire).nbpermutuelle = 1
                                    ReDim VITALE.cbenef(index_beneficiaire).perdmut(VITALE.cbenef(index_beneficiaire).nbpermutuelle)
                                    ReDim VITALE.cbenef(index_beneficiaire).perdmut(VITALE.cbenef(index_beneficiaire).nbpermutuelle).Fields(1)
                                    VITALE.cbenef(index_beneficiaire).perdmut(VITALE.cbenef(index_beneficiaire).nbpermutuelle).FieldsCount = 2
                                    VITALE.cbenef(index_beneficiaire).perdmut(VITALE.cbenef(index_beneficiaire).nbpermutuelle).Type = PERIODE_MUTUELLE_TYPE
                                    VITALE.cbenef(index_beneficiaire).perdmut(VITALE.cbenef(index_beneficiaire).nbpermutuelle).Fields(VITALE_MUT_DEBUTDROITS) = CType(parametresComplementaire.debutValidite, Date).ToString("yyyyMMdd0000")
                                    VITALE.cbenef(index_beneficiaire).perdmut(VITALE.cbenef(index_beneficiaire).nbpermutuelle).Fields(VITALE_MUT_FINDROITS) = CType(parametresComplementaire.finValidite, Date).ToString("yyyyMMdd0000")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        determinecontratACS(index_beneficiaire, parametresVitale.AME, parametresVitale.contratACS_TP_SOCIAL_AMO)
        parametresComplementaire.noAdherent = UCase(parametresComplementaire.noAdherent)
        parametresComplementaire.routage = UCase(parametresComplementaire.routage)
        ' wsnapmut starts as Nothing before being passed to gererContratsComplementaires. Whatever
        ' it holds afterwards is handed to positionnement_tiers_payant, which uses it to read the
        ' agreement type.
        wsnapmut = Nothing

        parametresComplementaire.dateDeReference = wDateAMO
        parametresComplementaire.forcageTopM = w_DRE
        parametresComplementaire.index_beneficiaire = index_beneficiaire
        parametresComplementaire.horsTP = parametresVitale.pas_de_tiers_payant_part_complementaire

        interface_librairie.majongpat()

        ' The flags are copied into facfse.ident in both Boolean and "O"/"N" form because
        ' gererContratsComplementaires works on facfse.ident. They are read back on both outcomes.
        facfse.ident.tpAmo_b = parametresVitale.tpAmo
        facfse.ident.tpamo = IIf(facfse.ident.tpAmo_b, "O", "N")
        facfse.ident.tpAmc_b = parametresVitale.tpAmc
        facfse.ident.tpcomp = IIf(facfse.ident.tpAmc_b, "O", "N")
        facfse.ident.en_AME = parametresVitale.AME
        If Not gererContratsComplementaires(wsnapmut, parametresComplementaire) Then
            parametresVitale.tpAmo = facfse.ident.tpAmo_b
            parametresVitale.tpAmc = facfse.ident.tpAmc_b
            Return False
        Else

            ' Une fois les droits vérifiés et les places réservées, le contrat PEC part AMC est remis à sa vraie valeur
            parametresVitale.tpAmo = facfse.ident.tpAmo_b
            parametresVitale.tpAmc = facfse.ident.tpAmc_b
            ' on met à jour la piece justificative
            If facfse.ident.avecAdr And (parametresVitale.utiliseAdrPourMutuelle Or estcontratcompACS(index_beneficiaire, parametresVitale.AME) <> "") Then
                facfse.ident.cc.piecejustif = ADR_infosComplementaires.PieceJustificative
                facfse.ident.avecAdrMutuelle = True
            End If
            ' vitale_presente is set before the index check, so an index below 1 still leaves the
            ' card marked present while returning False.
            vitale_presente = True
            If index_beneficiaire < 1 Then
                Return False
            End If
            ' test de présence d'une convention médecin référent si activée
            If typps = "A" Or typps = "B" Then
                ' The situation code is left-padded with zeros to four characters, so "401"
                ' becomes "0401" and triggers the question. The answer is returned through the
                ' ByRef medecin_sncf.
                If voirsitu(index_beneficiaire, VITALE.benef(index_beneficiaire).Fields(VITALE_SITUATION), date_de_reference_AMO, date_de_reference_AMO).PadLeft(4, "0"c) = "0401" Then
                    choixreponsevalide = MsgBox(" Attention Situation 401 hors ALD" & Chr(10) & Chr(13) & "La prescription a-t-elle été établie par un médecin SNCF ?", MsgBoxStyle.YesNo)
                    If choixreponsevalide = MsgBoxResult.Yes Then
                        medecin_sncf = True
                    Else
                        medecin_sncf = False
                    End If
                End If
            End If
            If parametresVitale.conventionMedecinReferent Then
                facfse.ident.patientmedecinreferent = True
            Else
                facfse.ident.patientmedecinreferent = False
            End If

            charger_donnees_vitale(index_beneficiaire)
            ' Or does not short-circuit, so okPatientBase always runs. Drafts are only consulted
            ' when the patient base is available and gestionbrouillon is non-zero.
            If Not interface_librairie.okPatientBase() Or gestionbrouillon = 0 Then
                miseAJourBase = False
            Else
                miseAJourBase = True
            End If
            ' A new patient is created, or an existing one is updated when asked; neither happens
            ' when both flags are off.
            If parametresVitale.creationPatient Then
                interface_librairie.creer_patient(index_beneficiaire)
            Else
                If parametresVitale.miseAJourPatient Then
                    interface_librairie.misajour_patient(index_beneficiaire)
                End If
            End If

            ' chdonfds runs on every branch below. A draft is only loaded when a current patient
            ' id exists, a brouillon_des row matches the practitioner and patient, and
            ' gestionbrouillon is exactly 1.
            If miseAJourBase Then
                Dim w_identifiant_patient_courant As Integer
                w_identifiant_patient_courant = interface_librairie.getIdentifiantPatientCourantBase()
                If w_identifiant_patient_courant < 0 Then
                    interface_librairie.chdonfds()
                Else
                    ' Str puts a leading space before positive numbers (Str(12) gives " 12"),
                    ' hence the Trim. The patient id is an Integer, so both values are plain
                    ' numbers in the SQL text.
                    query = "select * from brouillon_des " & _
                                                  "where sdes_code_praticien=" & Trim(Str(structures_publiques_cps.identtableprat)) & " and " & _
                                                  "sdes_nopatient=" & w_identifiant_patient_courant
                    If query Is Nothing Then query = ""
                    requete = query
                    wos = accesbd32.base_brouillon.OpenRecordset(requete,
                                                    DAO.RecordsetTypeEnum.dbOpenSnapshot,
                                                    dbOptions)
                    ' EOF and BOF together mean the snapshot returned no row.
                    If wos.EOF And wos.BOF Then
                        interface_librairie.chdonfds()
                    Else
                        If gestionbrouillon = 1 Then
                            Dim w_field_sdes_code As DAO.Field = wos.Fields("sdes_code")
                            Dim w_sdes_code As Integer = w_field_sdes_code.Value
                            charger_brouillon(w_sdes_code)
                            w_field_sdes_code.Value = w_sdes_code
                        End If
                        interface_librairie.chdonfds()
                    End If
                    wos.Close()
                End If
            Else
                interface_librairie.chdonfds()
            End If

            ' topcmu is reset before the recomputation; positionnement_tiers_payant may set it
            ' again.
            facfse.ident.topcmu = False
            interface_librairie.majongpat()

            ' DoEvents is called ten times to process pending window messages before rates and
            ' totals are recomputed.
            For cptz = 1 To 10
                System.Windows.Forms.Application.DoEvents()
            Next cptz
            interface_librairie.majongpat()
            ssvfse.calculbasetauxremb()
            ' Totals are computed with the flags as they stand now, before
            ' positionnement_tiers_payant forces any of them.
            calcultotfds(parametresVitale.tpAmo, parametresVitale.tpAmc, parametresVitale.regimeAt08)
            If GetPrivateProfileint("vivarais", "actif", 0, tcecini) = 1 Then
                exporterDossierVivarais()
            End If
            ' Only a contract that is non-empty after trimming counts as a complementary contract
            ' for the positioning rules.
            test_contratcomp = False
            If Trim(parametresComplementaire.contrat) <> "" Then
                test_contratcomp = True
            End If
            w_en_ald = False
            If parametresVitale.etat_ald = etatAld.alDSaisi Then
                w_en_ald = True
            End If
            ' test si forcage de la situation en erreur 140 ==> convention vitale sans intérêt
            If voirdroitscomp(benec, date_de_reference_AMC, parametresVitale.AME, Nothing) = "O" And parametresVitale.tpAmo Then
                ' The Integer ini value is combined bitwise with a Boolean (True is -1). With
                ' tpmut 1 and AMC not refused, 1 And -1 gives 1, so True; with AMC refused, 1 And
                ' 0 gives 0, so False. Any non-zero tpmut behaves like 1.
                parametresVitale.tpAmc = GetPrivateProfileint("options", "tpmut", 0, tcecini) And Not parametresVitale.pas_de_tiers_payant_part_complementaire
                facfse.ident.tpAmo_b = parametresVitale.tpAmo
                facfse.ident.tpamo = IIf(facfse.ident.tpAmo_b, "O", "N")
                facfse.ident.tpAmc_b = parametresVitale.tpAmc
                facfse.ident.tpcomp = IIf(facfse.ident.tpAmc_b, "O", "N")
                facfse.ident.avec_DRE = parametresVitale.DRE
                facfse.ident.en_AME = parametresVitale.AME
                ' voircompmutuelle140 reads the flags from facfse.ident, and AMC is read back from
                ' there afterwards.
                valid_conv_compl = Mutuelles.voircompmutuelle140(False, False)
                parametresVitale.tpAmc = facfse.ident.tpAmc_b
            End If
            facfse.ident.en_AME = parametresVitale.AME
            Dim parametresTraitementTiersPayantComplementaire As parametresPositionnementTiersPayant
            parametresTraitementTiersPayantComplementaire = New parametresPositionnementTiersPayant
            parametresTraitementTiersPayantComplementaire.avecVitale = True
            parametresTraitementTiersPayantComplementaire.index_beneficiaire = index_beneficiaire
            parametresTraitementTiersPayantComplementaire.wdref = wDateAMO
            parametresTraitementTiersPayantComplementaire.wsnapmut = wsnapmut
            parametresTraitementTiersPayantComplementaire.complementaire_indiquee = test_contratcomp
            parametresTraitementTiersPayantComplementaire.pas_de_tiers_payant_complementaire = parametresVitale.pas_de_tiers_payant_part_complementaire
            parametresTraitementTiersPayantComplementaire.ald = w_en_ald
            parametresTraitementTiersPayantComplementaire.medecin_referent = facfse.ident.patientmedecinreferent
            parametresTraitementTiersPayantComplementaire.mutuelleAnnulee = parametresComplementaire.mutuelleAnnulee
            parametresTraitementTiersPayantComplementaire.accidentDeTravail = parametresVitale.accident_de_travail

            ' Determination des tiers payant obligatoires
            positionnement_tiers_payant(parametresTraitementTiersPayantComplementaire, parametresVitale.tpAmo, parametresVitale.tpAmc, parametresVitale.DRE)
            ' The caller's AME flag is cleared once the positioning is done, while
            ' facfse.ident.en_AME keeps the value set before the call.
            parametresVitale.AME = False
            If parametresVitale.contratACS_TP_SOCIAL_AMO Then
                ajouteforcageAMO("S")
            End If
            ' The card counter is only read when the [general] teleservices ini option is 1.
            If GetPrivateProfileint("general", "teleservices", 0, tcecini) = 1 Then
                cumtot = LireCompteurCarte(G_resVitale, 2, CVcompteur, CVetatpresence, CVetattension)
            End If


            Return True
        End If
    End Function
    ''' <summary>
    ''' Checks a complementary contract typed by hand. The result's enErreur starts as
    ''' contratIncorrect and only becomes 0 at the end, so every early return reports failure. The
    ''' routage, processing indicator and STS code chosen on the way are echoed in the result. The
    ''' contract is looked up with recherche_OC, then either in the mutuelles4 table (origin "C") or
    ''' from the directory answer.
    ''' </summary>
    Public Function valider_parametres_complementaires_manuels(
                                                    gestionUnique As Boolean,
                                                    en_CMU As Boolean,
                                                    en_AME As Boolean,
                                                    acteEnSerie As Boolean,
                                                    dreSsFse As Boolean,
                                                    parametresComplementaire As parametresComplementaireStructure) _
                                                    As retour_valider_parametres_complementaires_manuels_str
        Dim w_date_reference_AMClocal As Date, datenaissance As Date
        Dim wsqlstr As String
        Dim w_forfait As Short, nomos As String, nomos2 As String
        Dim wrequete As String
        Dim wnums As String
        Dim resultat As retour_valider_parametres_complementaires_manuels_str
        Dim wssv As DAO.Recordset, w_situ As String
        Dim cpt As Integer
        Dim wDateAMO As Date
        resultat = New retour_valider_parametres_complementaires_manuels_str
        resultat.enErreur = ErreurComplementaire.contratIncorrect
        resultat.indicateurDeTraitement = parametresComplementaire.indicateurDeTraitement
        resultat.routage = parametresComplementaire.routage
        resultat.codeSTS = parametresComplementaire.codeSTS
        ' Only blank, "4", "8", "M", "R" and "U" are accepted. Under Option Compare Text,
        ' lower-case "m", "r" and "u" also match.
        Select Case parametresComplementaire.codeSTS
            Case "", " ", "4", "8", "M", "R"
            Case "U"
            Case Else
                MsgBox("Code aiguillage STS invalide")
                Return resultat
        End Select
        ' Contrôle du contrat :
        ' Il n'y a pas de vérification du vitale
        If Not facfse.ident.tpcoordonne Then
            ' Without coordinated third-party payment, the three ACS contract numbers cannot carry
            ' a complementary part.
            If parametresComplementaire.contrat = NO_CONTRAT_ACS_A Or
                parametresComplementaire.contrat = NO_CONTRAT_ACS_B Or
                parametresComplementaire.contrat = NO_CONTRAT_ACS_C Then
                MsgBox("Vous ne pouvez pas facturer de part complémentaire" + _
                      " avec ce contrat mutuelle" + vbCrLf + _
                      "Forcez un contrat ACS/CMU ou entrez un contrat valide")
                Return resultat
            End If
        End If
        If parametresComplementaire.contrat = "75500017" And Not en_AME Then
            MsgBox("Vous ne pouvez pas facturer de part complémentaire" + _
                  " avec ce contrat mutuelle : le contrat AME complémentaire a été supprimé" + _
                  " depuis le 01/01/2016. " + vbCrLf + _
                  "Si vous souhaitez une AME de base, cochez la case AME")
            Return resultat
        End If
        ' Each character must be a digit or "M" (also "m" under text comparison). For example
        ' "12M4" passes and "12-4" is refused. An empty contract skips the loop.
        For cpt = 0 To parametresComplementaire.contrat.Length - 1
            If Not (IsNumeric(parametresComplementaire.contrat(cpt)) Or CType(parametresComplementaire.contrat(cpt), String) = "M") Then
                MsgBox("Contrat complémentaire invalide")
                Return resultat
            End If
        Next
        ' An empty routage is only filled in single management; otherwise it stays empty.
        If parametresComplementaire.routage = "" Then
            If gestionUnique Then
                parametresComplementaire.routage = "RO"
                resultat.routage = "RO"
            End If
        End If
        ' An empty processing indicator becomes "62" for CMU and "01" otherwise. The value is
        ' echoed in the result.
        If parametresComplementaire.indicateurDeTraitement = "" Then
            If en_CMU Then
                parametresComplementaire.indicateurDeTraitement = "62"
            Else
                parametresComplementaire.indicateurDeTraitement = "01"
            End If
            resultat.indicateurDeTraitement = parametresComplementaire.indicateurDeTraitement
        End If
        ' A start date, if given, must parse. With no start date, a contract still fails (with a
        ' message unless AME), and an empty contract returns contratIncorrect before any other
        ' check.
        If parametresComplementaire.debutValidite <> "" Then
            If Not IsDate(parametresComplementaire.debutValidite) Then
                MsgBox("Date de début de validité invalide")
                Return resultat
            End If

        ElseIf parametresComplementaire.contrat.Length > 0 Then
            If Not en_AME Then
                MsgBox("Saisissez une date de début de validité pour le contrat complémentaire")
            End If
            Return resultat
        Else
            resultat.enErreur = ErreurComplementaire.contratIncorrect
            Return resultat
        End If
        ' An invalid end date shows a message when a contract is given, and otherwise returns
        ' numeroContrat.
        If Not IsDate(parametresComplementaire.finValidite) Then
            If parametresComplementaire.contrat.Length > 0 Then
                MsgBox("Date de fin de validité invalide")
            Else
                resultat.enErreur = ErreurComplementaire.numeroContrat
            End If
            Return resultat
        End If
        facfse.ident.cc.numeroAMC = parametresComplementaire.numeroAMC

        ' The AMO date is resolved the same way as in the card path, falling back to
        ' date_de_reference_AMO when the lookup does not return 1.
        If rech_date_AMO(date_de_reference_AMO, facfse.ident.datpres, facfse.ident.datfse, typps, situcps(situec).Fields(13), Not acteEnSerie, date_de_reference_AMO, wDateAMO, VITALE.assure.Fields(VITALE_CODE_REGIME)) <> 1 Then
            wDateAMO = date_de_reference_AMO
        End If
        If parametresComplementaire.contrat <> "" Then
            facfse.ident.abandonpatient = True
        End If
        ' In single management the contract dates are checked against the AMO date, otherwise
        ' against the AMC reference date.
        If gestionUnique Then
            w_date_reference_AMClocal = wDateAMO
        Else
            w_date_reference_AMClocal = date_de_reference_AMC
        End If
        If parametresComplementaire.contrat <> "" Then
            If IsDate(parametresComplementaire.debutValidite) Then
                ' Same day-difference rules as in the card path: a start after the reference or an
                ' end before it is refused, and equal dates pass.
                If DateDiff(DateInterval.Day, w_date_reference_AMClocal, CType(parametresComplementaire.debutValidite, Date)) > 0 Then
                    MsgBox("Contrat complémentaire et date de début postérieure à la date de référence")
                    Return resultat
                End If
            End If
            If IsDate(parametresComplementaire.finValidite) Then
                If DateDiff(DateInterval.Day, w_date_reference_AMClocal, CType(parametresComplementaire.finValidite, Date)) < 0 Then
                    MsgBox("Contrat complémentaire et date de fin antérieure à la date de référence")
                    Return resultat
                End If
            End If
            If Not parametresComplementaire.attestationPresentee Then
                ' The attestation is only demanded when fsevalid is "O", no DRE is requested, the
                ' data do not come from fiches and choixcmucaisse is off.
                If facfse.ident.fsevalid = "O" And Not dreSsFse And parametresComplementaire.tagDonneesFiches = "0" And Not choixcmucaisse Then
                    MsgBox("Vous devez valider qu'une attestation a été présentée pour faire un tiers payant sur la part complémentaire")
                    Return resultat
                End If
            End If

        End If
        Dim numContratComplementaire As String = parametresComplementaire.numeroAMC
        Dim numContratComplementaireACS As String = ""
        Dim origine As String = ""
        Dim pjustif As String = ""
        ' pjustif is always empty at this point, so it always becomes "1" followed by the contract
        ' type and secondary criterion.
        If pjustif = "" Then
            pjustif = "1" + parametresComplementaire.type + parametresComplementaire.critSec
        End If
        facfse.ident.cc.numeroAMC = parametresComplementaire.numeroAMC
        Dim valid_conv_compl As Boolean
        valid_conv_compl = False
        ' The cancel flag is cleared before the search so that a cancellation during this search
        ' can be told apart from a contract that was not found.
        AnnuaireAMCService.annuaireAnnulerRecherche = False
        If gestionUnique Then
            ' widentct, w_forfait, origine and numContratComplementaire as they stand after this
            ' call drive the rest of the function: modegestion, the lookup branch and numeroAMC.
            valid_conv_compl =
                recherche_OC(benec, wDateAMO, parametresComplementaire.contrat,
                             VITALE.assure.Fields(VITALE_CODE_REGIME),
                             VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE),
                            VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE),
                            parametresComplementaire.routage,
                            numContratComplementaireACS, pjustif, numContratComplementaire, widentct, w_forfait, origine, parametresComplementaire.horsTP)
        Else
            valid_conv_compl =
                recherche_OC(benec, date_de_reference_AMC, parametresComplementaire.contrat,
                VITALE.assure.Fields(VITALE_CODE_REGIME),
                VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE),
                VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE),
                parametresComplementaire.routage,
                numContratComplementaireACS, pjustif, numContratComplementaire, widentct, w_forfait, origine, parametresComplementaire.horsTP)
        End If
        ' A directory search cancelled by the user returns at once with contratIncorrect.
        If Not valid_conv_compl Then
            If AnnuaireAMCService.annuaireAnnulerRecherche Then
                Return resultat
            End If
            If ssvfse.fseEnrichie Then
                ' The style sums to YesNoCancel with No as default. In enriched mode only Yes
                ' returns, asking the caller to update the contract table; No and Cancel carry on
                ' without the convention.
                Select Case MsgBox("Attention : Le numéro de contrat complémentaire n'est pas connu dans la table des conventions." & vbCrLf & _
                       "Vous devez vérifier les critères d’accès à la table des conventions (N°AMC, CSR et type de convention)" & vbCrLf & _
                       "Voulez-vous accéder à la table des conventions pour créer ce contrat ?", _
                       MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore)
                    Case MsgBoxResult.Yes
                        resultat.miseAJourContratComplementaire = True
                        Return resultat
                    Case Else
                End Select
            Else
                ' Outside enriched mode every answer returns. Yes asks for a contract table
                ' update, Cancel gives contratIncorrect and No gives numeroContrat.
                Select Case MsgBox("Attention : Le numéro de contrat complémentaire n'est pas connu dans la table des conventions." & vbCrLf & _
                          "Pas de tiers payant sur part AMC ni de DRE possible" & vbCrLf & _
                          "Vous devez vérifier les critères d’accès à la table des conventions (N°AMC, CSR et type de convention)" & vbCrLf & _
                          "Voulez-vous accéder à la table des conventions pour créer ce contrat ?", _
                          MsgBoxStyle.DefaultButton2 + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore)
                    Case MsgBoxResult.Yes
                        resultat.miseAJourContratComplementaire = True
                        Return resultat
                    Case MsgBoxResult.Cancel
                        resultat.enErreur = ErreurComplementaire.contratIncorrect
                        Return resultat
                    Case Else
                        resultat.enErreur = ErreurComplementaire.numeroContrat
                        Return resultat
                End Select
            End If
        End If
        facfse.ident.cc.numeroAMC = numContratComplementaire
        ' An empty origin is treated as "C", which selects the mutuelles4 table lookup below.
        If origine = "" Then origine = "C"
        facfse.ident.cc.origineContexteConventionnel = origine
        facfse.ident.avecAdrMutuelle = False
        ' The proof document is "4" when a card is present, choixcmucaisse is on and no
        ' attestation was shown, and "2" otherwise. The same rule is applied again inside the
        ' table branch and in the directory loader.
        If vitale_presente And choixcmucaisse And Not parametresComplementaire.attestationPresentee Then
            facfse.ident.cc.piecejustif = "4"
            'PJ 2 = TP.NON ; 0 = Fse Annulee 
        Else
            'PJ 0 = Fse Annulee 
            facfse.ident.cc.piecejustif = "2"
        End If
        ' recherche identifiant mutuelle dans base Tcam 

        Dim w_nbr_enreg As Short = 1
        ' Origin "C" reads the convention from mutuelles4 by widentct; any other origin takes it
        ' from the last directory answer.
        If origine = "C" Then
            Dim Nb_assures As Short = 2
            Dim numidentmutuellecomp As Long

            wsqlstr = "select * from mutuelles4 " & _
                      "where numero=" & Trim(Str(widentct))
            If wsqlstr Is Nothing Then wsqlstr = ""
            majcsv.sqlstr = wsqlstr
            Dim wssv1_mutuelle As DAO.Recordset
            wssv1_mutuelle = bdd.OpenRecordset(majcsv.sqlstr,
                                                       DAO.RecordsetTypeEnum.dbOpenSnapshot,
                                                       dbOptions)
            ' convention_trouvee is False only when the table has no row and a contract was
            ' entered.
            convention_trouvee = Not (wssv1_mutuelle.EOF And wssv1_mutuelle.BOF And parametresComplementaire.contrat <> "")
            ' With no matching row, OK continues without convention details and Cancel returns
            ' contratIncorrect.
            If wssv1_mutuelle.EOF And wssv1_mutuelle.BOF Then
                majcsv.rep = MsgBox("Attention : Le numéro de contrat complémentaire n'est pas connu dans la table des conventions." & vbCrLf & _
                                    "Pas de tiers payant sur part AMC possible", MsgBoxStyle.OkCancel)
                If majcsv.rep = MsgBoxResult.Cancel Then
                    wssv1_mutuelle.Close()
                    Return resultat
                End If
            Else
                facfse.ident.cc.criteresecondaire = videsinull(wssv1_mutuelle.Fields("criteresecondaire"))
                facfse.ident.cc.typeconvention = videsinull(wssv1_mutuelle.Fields("typeconvention"))
                ' typecontrat is forced to "01" when encoursagrement is 1 and choixcmusortant is
                ' on; otherwise it comes from the table.
                If encoursagrement = 1 And choixcmusortant Then
                    facfse.ident.cc.typecontrat = "01"
                Else
                    facfse.ident.cc.typecontrat = videsinull(wssv1_mutuelle.Fields("typecontrat"))
                End If

                If videsinull(wssv1_mutuelle.Fields("oper")) <> "" Then
                    facfse.ident.cc.operateurreglement = wssv1_mutuelle.Fields("oper").Value
                End If

                ' STS is off when the practitioner disabled it, the row has activationsts "N" or
                ' the contract is the AME one. Otherwise it is on when no card is present or the
                ' card was read with VITALE_TYPE_LECTURE above 0. For example, a card read with
                ' VITALE_TYPE_LECTURE 0 gives False.
                If Not PSutilisationSTS Then
                    utilisationSTS = False
                Else
                    If videsinull(wssv1_mutuelle.Fields("activationsts")) = "N" Then
                        utilisationSTS = False
                    Else
                        If parametresComplementaire.contrat = NO_CONTRAT_AME Then
                            utilisationSTS = False
                        Else
                            If (vitale_presente And VITALE_TYPE_LECTURE > 0) Or Not vitale_presente Then
                                utilisationSTS = True
                            Else
                                utilisationSTS = False
                            End If
                        End If
                    End If
                End If
            End If
            wcontratcompm = parametresComplementaire.contrat
            ' Convention fields are only filled for a positive widentct; an empty table result
            ' with a positive widentct still reaches the field reads below.
            If widentct > 0 Then
                facfse.ident.cc.contrat = parametresComplementaire.contrat
                ' The STS code settled in facfse.ident.cc.aiguillage after this call becomes the
                ' contract's code and is echoed in the result.
                w_sts = traiteaiguillagests(4, False, True, CShort(widentct), "", parametresComplementaire.codeSTS, videsinull(wssv1_mutuelle.Fields("aiguillageSTS")), CType(zerosinull(wssv1_mutuelle.Fields("attestationpapier")), Short), facfse.ident.cc.aiguillage, wssv1_mutuelle)

                parametresComplementaire.codeSTS = facfse.ident.cc.aiguillage
                resultat.codeSTS = parametresComplementaire.codeSTS
                facfse.ident.cc.contratEDI = ""


                facfse.ident.cc.modegestion = w_forfait
                facfse.ident.cc.domaine = traitedomaine(wssv1_mutuelle, UCase(parametresComplementaire.routage), parametresComplementaire.hote, UCase(parametresComplementaire.domaine), parametresComplementaire.attestationPresentee)

                facfse.ident.cc.hote = traitehote(wssv1_mutuelle, UCase(parametresComplementaire.routage), parametresComplementaire.hote, UCase(parametresComplementaire.domaine), parametresComplementaire.attestationPresentee)
                facfse.ident.en_AME = en_AME
                facfse.ident.cc.indictrt = traiteindictrt(facfse.ident.cc.modegestion, facfse.ident.avecAdr Or vitale_presente, benec, parametresComplementaire.attestationPresentee, parametresComplementaire.tagDonneesFiches, parametresComplementaire.indicateurDeTraitement, zerosinull(wssv1_mutuelle.Fields("attestationpapier")))
                ' The indicator is left-padded with zeros to two characters, so "1" becomes "01".
                parametresComplementaire.indicateurDeTraitement = facfse.ident.cc.indictrt.PadLeft(2, "0"c)
                resultat.indicateurDeTraitement = parametresComplementaire.indicateurDeTraitement
                facfse.ident.cc.noadherent = UCase(parametresComplementaire.noAdherent)
                facfse.ident.cc.Routage = traiteroutage(wssv1_mutuelle, UCase(parametresComplementaire.routage), parametresComplementaire.hote, UCase(parametresComplementaire.domaine), parametresComplementaire.attestationPresentee)
                If vitale_presente And choixcmucaisse And Not parametresComplementaire.attestationPresentee Then
                    facfse.ident.cc.piecejustif = "4"
                    'PJ 2 = TP.NON ; 0 = Fse Annulee
                Else
                    'PJ 0 = Fse Annulee
                    facfse.ident.cc.piecejustif = "2"
                End If

                facfse.ident.cc.service = ""
                facfse.ident.cc.typeservice = ""
                facfse.ident.cc.identifiantassureAMC = UCase(parametresComplementaire.noAssureAMC)
            End If
            wssv1_mutuelle.Close()
        Else
            ' The directory branch fills the same facfse.ident.cc fields as the table branch, from
            ' the directory answer.
            chargerParametresComplementairesDeResultatsAnnuaire(w_forfait, en_AME, parametresComplementaire)
            resultat.codeSTS = parametresComplementaire.codeSTS
            resultat.indicateurDeTraitement = parametresComplementaire.indicateurDeTraitement
        End If


        ' The empty Then branch means ajouteforcageAMO("N") runs only in modegestion 1, and not
        ' when no card is present with one of the six ACS or CMU contract numbers.
        If Not (vitale_presente) And ((facfse.ident.cc.contrat = NO_CONTRAT_ACS_A Or _
                facfse.ident.cc.contrat = NO_CONTRAT_ACS_B Or _
                facfse.ident.cc.contrat = NO_CONTRAT_ACS_C Or _
                facfse.ident.cc.contrat = NO_CONTRAT_CMU Or _
                facfse.ident.cc.contrat = NO_CONTRAT_CMU_BIS Or _
                facfse.ident.cc.contrat = NO_CONTRAT_CMU_TER)) Then
        Else
            If facfse.ident.cc.modegestion = 1 Then
                ajouteforcageAMO("N")
            End If
        End If
        parametresComplementaire.index_beneficiaire = benec
        ' forcecontratcomp receives the beneficiary index taken from benec and the AMC reference
        ' date.
        forcecontratcomp(parametresComplementaire, date_de_reference_AMC, "")
        ' With a patient base available, a missing attestation overrides the proof document to
        ' "0", except when a card is present and choixcmucaisse is on.
        If Not interface_librairie.okPatientBase() Then
        Else
            If Not parametresComplementaire.attestationPresentee Then
                If Not (vitale_presente And choixcmucaisse) Then
                    facfse.ident.cc.piecejustif = "0"
                    'PJ 0 = Fse Annulee ou antérieure
                End If
            End If
        End If
        If parametresComplementaire.priseEnCharge Then
            If parametresComplementaire.referencePriseEnChargeAmc = "" Then
                ' InputBox returns an empty string on Cancel, so the reference can stay empty. The
                ' answer is upper-cased.
                facfse.ident.cc.referencejustif = UCase(InputBox("Saisissez la référence de prise en charge par l'Assurance complémentaire", "TransCAM", ""))
            Else
                facfse.ident.cc.referencejustif = parametresComplementaire.referencePriseEnChargeAmc
            End If

        End If
        ' nonaccordAMO is "D" for an unfavourable AMO answer and a single space otherwise.
        If parametresComplementaire.reponseDevaforableAccordAMO Then
            facfse.ident.cc.nonaccordAMO = "D"
        Else
            facfse.ident.cc.nonaccordAMO = " "
        End If

        interface_librairie.majongpat()

        ' This follows the same rule as the DRE step of positionnement_tiers_payant (modegestion
        ' 2, no act on the first line, no enriched FSE), but here it is reported through the
        ' result instead of setting a flag.
        If facfse.ident.cc.modegestion = 2 Then
            If saisiefse(0).prestasaisie = "" Then
                If Not ssvfse.utiliserFseEnrichie Then
                    resultat.forcageDRE = True
                End If
            End If
        End If

        ' enErreur 0 is the only success value; every earlier return leaves the error set above.
        resultat.enErreur = 0
        Return resultat
    End Function

    ''' <summary>
    ''' Fills facfse.ident.cc from the last directory answer, mirroring the mutuelles4 branch of the
    ''' manual contract path. The answer string is split on "/" into operator, routage, host, domain
    ''' and STS code (positions 0 to 4). It must contain at least four separators, or reading
    ''' position 4 throws IndexOutOfRangeException.
    ''' </summary>
    Public Sub chargerParametresComplementairesDeResultatsAnnuaire(wmodgest As Short,
                                                                    en_AME As Boolean,
                                                                    ByRef parametresComplementaire As parametresComplementaireStructure)
        Dim w_nbr_enreg As Integer
        Dim pjustif As String
        w_nbr_enreg = 1


        facfse.ident.cc.criteresecondaire = AnnuaireAMCService.resultat_annuaire.code_csr
        facfse.ident.cc.typeconvention = AnnuaireAMCService.resultat_annuaire.code_type_convention
        Dim wdata() As String
        ' Both branches give "01", so typecontrat does not depend on the agreement flags here.
        If encoursagrement = 1 And choixcmusortant Then
            facfse.ident.cc.typecontrat = "01"
        Else
            facfse.ident.cc.typecontrat = "01"
        End If
        wdata = AnnuaireAMCService.resultat_annuaire.resultat.Split("/"c)
        ' The settlement operator is only overwritten when the first part is non-empty.
        If wdata(0) <> "" Then
            facfse.ident.cc.operateurreglement = wdata(0)
        End If
        pjustif = ""
        facfse.ident.cc.contrat = parametresComplementaire.contrat
        facfse.ident.cc.aiguillage = wdata(4)
        parametresComplementaire.codeSTS = facfse.ident.cc.aiguillage
        facfse.ident.cc.contratEDI = ""
        facfse.ident.cc.modegestion = wmodgest
        facfse.ident.cc.domaine = wdata(3)
        facfse.ident.cc.hote = wdata(2)
        facfse.ident.en_AME = en_AME
        ' The paper attestation argument is fixed at 1 here, where the table branch passes the
        ' row's attestationpapier value.
        facfse.ident.cc.indictrt = traiteindictrt(facfse.ident.cc.modegestion, facfse.ident.avecAdr Or vitale_presente, benec, parametresComplementaire.attestationPresentee, parametresComplementaire.tagDonneesFiches, parametresComplementaire.indicateurDeTraitement, 1)
        ' As in the table branch, the indicator is zero-padded to two characters so that "1"
        ' becomes "01".
        parametresComplementaire.indicateurDeTraitement = facfse.ident.cc.indictrt.PadLeft(2, "0"c)
        facfse.ident.cc.noadherent = UCase(parametresComplementaire.noAdherent)
        facfse.ident.cc.Routage = wdata(1)
        If vitale_presente And choixcmucaisse And Not parametresComplementaire.attestationPresentee Then
            facfse.ident.cc.piecejustif = "4"
            'PJ 2 = TP.NON ; 0 = Fse Annulee 
        Else
            'PJ 0 = Fse Annulee
            facfse.ident.cc.piecejustif = "2"
        End If

        facfse.ident.cc.service = ""
        facfse.ident.cc.typeservice = ""
        facfse.ident.cc.identifiantassureAMC = UCase(parametresComplementaire.noAssureAMC)
    End Sub
End Module
End Namespace
