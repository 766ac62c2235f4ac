' Bridges Teltarex and the TransCAM billing library: it reads CPS and Vitale card blocks into
' practitioner, beneficiary and insured structures, builds the parameter structures the library
' expects, and runs the CPS reading dialog. comp_patient flattens the card data in VITALE, the
' complementary parameters kept in ssv_ecrans, and the module's preferencesPatient and InfosAssure
' into one string, with each value followed by sep0. decomp_patient reads such a string back field
' by field in the same order, so any change to one function needs the same change to the other.
' Most state is shared through globals (Strfse.facfse.ident, VITALE, benec, ssv_ecrans), so each
' result depends on what earlier calls left there. initialiserLibrairieTransCAMPourTeltarex runs
' once before billing, and initialisationNouvelleFeuilleDeSoins_Teltarex resets the sheet for each
' new one; Option Compare Text makes every string = in this file case-insensitive.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports ZenveLio
Imports ZenveLio.interface_entree_cps
Imports ZenveLio.Declarat
Imports ZenveLio.structures_publiques_librairie
Imports ZenveLio.interface_entree_vitale
Imports ZenveLio.interface_entree_CCAM
Imports ZenveLio.Interface_entree_librairie
Imports ZenveLio.accesbd32
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.structures_publiques_cps
Imports Teleservices.Vitale_declaration
Imports Teleservices.StringUtil
Imports Teleservices.Vitale_function
Imports Teleservices.fonctionsCommunes
Imports Teleservices.declare32
Imports Teleservices.structures_publiques_generales
Imports Teleservices.BaseUtil


Friend Module interface_generale_TransCAM


    Public lectureVitaleOk As Boolean = False

    Public WithEvents PrintDialog1 As New PrintDialog

    ''' <summary>
    ''' Names of the insured stored alongside the card data; decomp_patient fills all four from the
    ''' stored string, then replaces the surname and first name with those of the card's first
    ''' beneficiary when a Vitale card is present.
    ''' </summary>
    Public Class infosAssureStr
        Public nom_assure As String = ""
        Public nom_usuel_assure As String = ""
        Public prenom_assure As String = ""
        Public date_naissance_assure As String = ""
    End Class

    ''' <summary>
    ''' Per-patient billing choices carried in the stored patient string. decomp_patient fills
    ''' whichever instance it is given, but comp_patient always writes from the module's
    ''' preferencesPatient, so a round trip keeps them only when that instance is the one passed in.
    ''' code_ald and code_situation are read from the slots where comp_patient writes fresh values
    ''' from voirald and getCodeSituationADate, not from these fields.
    ''' </summary>
    Public Class preferencesFacturation
        Public chargeAMC As String
        Public IndicateurOuvertureDroitsMutuelleCarte As String
        Public IndicateurOuvertureDroitsMutuellePapier As String
        Public nature_piece As String
        Public date_validite As String
        Public origine_piece_justificative As String
        Public code_exo_iris As String
        Public indicateur_regime_alsace_moselle As String
        Public LireDroitsVitale As Boolean
        Public date_accident_droit_commun As String
        Public date_maternite As String
        Public date_accident_travail As String
        Public pieceAMC As String
        Public num_mutuelle As Integer
        Public num_accident_travail_cle As String
        Public num_caisse_feuillet_AT As String
        Public nombre_jours_at As String
        ''' <summary>
        ''' decomp_patient always resets this to False at the end, so it never survives a reload
        ''' from the string.
        ''' </summary>
        Public force_fse As Boolean
        Public code_ald As String
        Public code_situation As String
    End Class

    Public InfosAssure As New infosAssureStr

    ''' <summary>
    ''' The instance comp_patient serialises; decomp_patient updates it only when the caller passes
    ''' it as preferencesPatientLoc.
    ''' </summary>
    Public preferencesPatient As New preferencesFacturation

    ''' <summary>
    ''' Set by gereTopParcours after its first call to decomp_traitant; nothing in this module sets
    ''' it back to False, so later calls skip decomp_traitant.
    ''' </summary>
    Public decompTraitantFait As Boolean = False

#Region ""

    ''' <summary>
    ''' Appel de la fonction qui permet d'initialiser les informations nécessaires à la bibliothèque TransCAM
    ''' Elle doit juste être appelée une fois, elle initialise un ensemble de valeur pour une utilisation tout au long de la facturation du patient
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub initialiserLibrairieTransCAMPourTeltarex()

        ' The two ident flags and aldParPrestation are set only here and not in the per-sheet
        ' reset below, so repeated calls to initialisationNouvelleFeuilleDeSoins_Teltarex do not
        ' set them again.
        initialiserCCAM()

        Strfse.facfse.ident.panelParcoursVisible = True
        Strfse.facfse.ident.date_fse_ok = True

        aldParPrestation = True

        ' Prepares the first sheet so billing can start straight after initialisation.
        initialisationNouvelleFeuilleDeSoins_Teltarex()

    End Sub


    Public Sub initialisationNouvelleFeuilleDeSoins_Teltarex()

        ' The special-case flags on casParticuliersFrm are cleared before the shared
        ' initialisation runs.
        ssv_ecrans.casParticuliersFrm.victimeAttentat = False
        ssv_ecrans.casParticuliersFrm.OriginePrescription = ""
        initialisationNouvelleFeuilleDeSoins()
        ' These steps follow the shared reset. The price array shrinks to a single element, STS
        ' data is reset, and the sheet takes today's date from sDateJour. The prescription origin
        ' and the DRE flags are cleared on both the sheet and ssv_ecrans, so a new sheet never
        ' inherits them from the previous patient.
        ReDim SP_PrixPresta(0)
        initSTSfse()
        Strfse.facfse.ident.datfse = sDateJour
        Strfse.facfse.ident.origine_prescription = ""
        Strfse.facfse.ident.avec_DRE = False
        ssv_ecrans.forcerDRE = False

    End Sub


    ''' <summary>
    ''' initialisation des donnees issues d'une carte vitale
    '''     creation des parametres de fonctionnement disponibles en fonction de l'etat de la carte
    ''' </summary>
    ''' <param name="nbSitu"></param>
    ''' <remarks>
    ''' parametres de sortie:
    ''' medecinReferent: infos du praticien declare referent,
    ''' parametresVitale: donnees communes disponibles a priori, (peu precises, mais consensuelles parmi les teletransmetteurs)
    ''' parametresComplementaire: plus precises, dans les dac (accompagnement-complements) figurent des formules EDI, 
    '''     que chaque offreur interprete pour en dégager les parametres
    ''' </remarks>
    Public Function getMedecinDeTransCAM(ByVal nbSitu As Integer) As BasCommun.TypeMedecin

        ' Starts from RazMedecin, so any field not copied below keeps its reset value.
        Dim Med As BasCommun.TypeMedecin = BasCommun.RazMedecin

        With Med
            ' Identity comes from bloc1cps: fields 5 and 6 for the names, and fields 1 to 3 for
            ' the national identification type, number and key. The specialty always comes from
            ' field 13 of situation 1, whatever nbSitu is, formatted with "00".
            .nom_titulaire = bloc1cps.Fields(5)
            .prenom_titulaire = bloc1cps.Fields(6)
            .code_specialite = Support.Format(situcps(1).Fields(13), "00")
            .type_identification_national = bloc1cps.Fields(1)
            .num_identification_national = bloc1cps.Fields(2)
            .cle_num_identification_national = bloc1cps.Fields(3)
            ' The array gets indices 0 to nbSitu, but the loop fills only 1 to nbSitu - 1. With
            ' nbSitu = 3, Situations(1) and (2) are filled and 0 and 3 keep default values.
            ' situcps must hold entries 1 to nbSitu - 1, each with fields 1 to 20 copied in order,
            ' and num_situation_ps is the loop index itself.
            ReDim .Situations(nbSitu)
            For i As Integer = 1 To nbSitu - 1
                .Situations(i).num_situation_ps = i
                .Situations(i).mode_exercice = situcps(i).Fields(1)
                .Situations(i).statut_exercice = situcps(i).Fields(2)
                .Situations(i).secteur_activite = situcps(i).Fields(3)
                .Situations(i).type_identification_structure = situcps(i).Fields(4)
                .Situations(i).num_identification_structure = situcps(i).Fields(5)
                .Situations(i).cle_num_identification_structure = situcps(i).Fields(6)
                .Situations(i).raison_sociale_structure = situcps(i).Fields(7)
                .Situations(i).num_identification_ps = situcps(i).Fields(8)
                .Situations(i).cle_num_identification_ps = situcps(i).Fields(9)
                .Situations(i).num_identification_ps_remplacant = situcps(i).Fields(10)
                .Situations(i).cle_num_identification_remplacant = situcps(i).Fields(11)
                .Situations(i).code_convention = situcps(i).Fields(12)
                .Situations(i).code_specialite = situcps(i).Fields(13)
                .Situations(i).code_zone_tarif = situcps(i).Fields(14)
                .Situations(i).code_zone_ik = situcps(i).Fields(15)
                .Situations(i).code_agrement_1 = situcps(i).Fields(16)
                .Situations(i).code_agrement_2 = situcps(i).Fields(17)
                .Situations(i).code_agrement_3 = situcps(i).Fields(18)
                .Situations(i).habilitation_signer_fse = situcps(i).Fields(19)
                .Situations(i).habilitation_signer_lot = situcps(i).Fields(20)
            Next i
        End With

        getMedecinDeTransCAM = Med

    End Function

    Public Function getBeneficiaireDeTransCAM(ByVal index As Integer) As structuresGeneralesTeltarexTranscam.ssv_beneficiaire

        ' Reads beneficiary index of VITALE, which need not be benec. Adresse and Adresse1 both
        ' receive the VITALE_ADRESSE field, the birth date goes through cvdatejjmmaaaa, and the
        ' other fields are copied as they are.
        getBeneficiaireDeTransCAM = New structuresGeneralesTeltarexTranscam.ssv_beneficiaire With {
            .nom_usuel = VITALE.benef(index).Fields(VITALE_NOM_USUEL),
            .nom_patro = VITALE.benef(index).Fields(VITALE_NOM_PATRO),
            .prenom = VITALE.benef(index).Fields(VITALE_PRENOM),
            .date_naissance = cvdatejjmmaaaa(VITALE.benef(index).Fields(VITALE_DATE_NAISSANCE)),
            .Adresse = VITALE.benef(index).Fields(VITALE_ADRESSE),
            .Adresse1 = VITALE.benef(index).Fields(VITALE_ADRESSE),
            .Adresse2 = VITALE.benef(index).Fields(VITALE_ADRESSE2),
            .Adresse3 = VITALE.benef(index).Fields(VITALE_ADRESSE3),
            .Adresse4 = VITALE.benef(index).Fields(VITALE_ADRESSE4),
            .Adresse5 = VITALE.benef(index).Fields(VITALE_ADRESSE5),
            .rang_gemellaire = VITALE.benef(index).Fields(VITALE_RANG_GEMELLAIRE),
            .qualite = VITALE.benef(index).Fields(VITALE_QUALITE)
            }

    End Function

    Public Function getAssureDeTransCAM() As structuresGeneralesTeltarexTranscam.ssv_assure

        getAssureDeTransCAM = New structuresGeneralesTeltarexTranscam.ssv_assure

        ' Initialize runs before the AT arrays below are filled by index.
        getAssureDeTransCAM.Initialize()

        getAssureDeTransCAM.num_serie_carte_vitale = VITALE.assure.Fields(VITALE_NUMERO_SERIE)
        getAssureDeTransCAM.type_identification = VITALE.assure.Fields(VITALE_TYPE_IDENTIFICATION)
        getAssureDeTransCAM.num_national_immatriculation = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
        getAssureDeTransCAM.cle_num_national_immatriculation = VITALE.assure.Fields(VITALE_CLE_MATRICULE)
        getAssureDeTransCAM.Code_regime = VITALE.assure.Fields(VITALE_CODE_REGIME)
        getAssureDeTransCAM.Caisse_gestionnaire = VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)
        getAssureDeTransCAM.Centre_gestionnaire = VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)
        getAssureDeTransCAM.code_gestion = VITALE.assure.Fields(VITALE_CODE_GESTION)

        ' The accident-of-work block holds three triplets laid out flat. For i = 1, the
        ' organisation, code and identifier come from fields 3, 4 and 5, so a filled block is read
        ' up to field 8. An empty block (FieldsCount 0) gives three blank triplets instead.
        For i As Integer = 0 To 2
            If VITALE.accidenttravail.FieldsCount = 0 Then
                getAssureDeTransCAM.organisme_destinataire_AT(i) = ""
                getAssureDeTransCAM.code_AT_BGDH(i) = ""
                getAssureDeTransCAM.identifiant_AT(i) = ""
            Else
                getAssureDeTransCAM.organisme_destinataire_AT(i) = VITALE.accidenttravail.Fields(i * 3)
                getAssureDeTransCAM.code_AT_BGDH(i) = VITALE.accidenttravail.Fields(i * 3 + 1)
                getAssureDeTransCAM.identifiant_AT(i) = VITALE.accidenttravail.Fields(i * 3 + 2)
            End If
        Next

    End Function
#End Region

#Region "gestion fse et cps"

    ''' <summary>
    ''' Capitalises the first character and lowercases the rest, e.g. "dUPONT" gives "Dupont"; an
    ''' empty string gives "". s is untyped and passed ByRef but is not changed.
    ''' </summary>
    Function ULCase(ByRef s) As String

        ULCase = ""
        If Len(s) > 0 Then ULCase = UCase(Left(s, 1)) + LCase(Mid(s, 2))

    End Function

    ''' <summary>
    ''' Built fresh on each call from the current sheet in Strfse.facfse.ident plus fixed defaults,
    ''' so it must be called after the sheet flags are set.
    ''' </summary>
    Public Function charger_parametres_vitale() As parametresVitaleStructure

        charger_parametres_vitale = New parametresVitaleStructure
        With charger_parametres_vitale
            .tpAmo = Strfse.facfse.ident.tpAmo_b
            .tpAmc = Strfse.facfse.ident.tpAmc_b
            .AME = Strfse.facfse.ident.en_AME
            .DRE = Strfse.facfse.ident.avec_DRE
            .accident_de_travail = Strfse.facfse.ident.en_accident_de_travail
            ' regimeAt08 is True only for the exact code "08"; any other value, including an empty
            ' one, gives False.
            If Strfse.facfse.ident.regime_accident_de_travail = "08" Then
                .regimeAt08 = True
            Else
                .regimeAt08 = False
            End If
            ' These flags have no source on this path and always get the same values; aldParActe
            ' is the only one forced to True.
            .conventionMedecinReferent = False
            .utiliseAdrPourMutuelle = False
            .pas_de_tiers_payant_part_complementaire = False
            .contratACS_TP_SOCIAL_AMO = False
            .complementaire_indiquee = False
            .creationPatient = False
            .miseAJourPatient = False
            .aldParActe = True
            .etat_accident = getEtatAccident()
            .etat_ald = getEtatAld()
            ' voirald receives benec and date_de_reference_AMO as both bounds; if it throws, the
            ' exception is swallowed and contrat_ald keeps the structure's default.
            Try
                .contrat_ald = ZenveLio.interface_entree_vitale.voirald(benec, date_de_reference_AMO, date_de_reference_AMO)
            Catch ex As Exception
            End Try
        End With

    End Function

    ''' <summary>
    ''' Returns a structure with every field blank or False and reads no card or sheet data, unlike
    ''' chargerParametresComplementairesBase, which fills the copy kept in ssv_ecrans.
    ''' </summary>
    Public Function charger_parametres_complementaire() As parametresComplementaireStructure

        charger_parametres_complementaire = New parametresComplementaireStructure
        With charger_parametres_complementaire
            .noAdherent = ""
            .contrat = ""
            .domaine = ""
            .routage = ""
            .indicateurDeTraitement = ""
            .hote = ""
            .codeSTS = ""

            .noAssureAMC = ""
            .numeroAMC = ""
            .type = ""
            .critSec = ""
            .debutValidite = ""
            .finValidite = ""
            .tagDonneesFiches = False
            .attestationPresentee = False
            .priseEnCharge = False
            .reponseDevaforableAccordAMO = False
            .modifAutoContrat = False
        End With

    End Function

    ''' <summary>
    ''' Parameters for the degraded path. conventionMedecinReferent is True whenever a row is
    ''' selected in frmiris.medecin_carnet (SelectedIndex 0 or more). tpAmc and DRE are forced
    ''' False, and the rest is copied from the current sheet.
    ''' </summary>
    Public Function charger_parametres_degrade() As parametresDegradeStructure

        charger_parametres_degrade = New parametresDegradeStructure
        With charger_parametres_degrade
            .conventionMedecinReferent = Not frmiris.medecin_carnet.SelectedIndex < 0
            .etat_accident = getEtatAccident()
            .tpAmo = Strfse.facfse.ident.tpAmo_b
            .tpAmc = False
            .AME = Strfse.facfse.ident.en_AME
            .DRE = False
            .TLA = Strfse.facfse.ident.fseTLA
            .SMG = Strfse.facfse.ident.en_SMG
        End With

    End Function

    ''' <summary>
    ''' Reads the CPS card. It returns at once when no reader is configured or a card read is
    ''' already running, and asks for the PIN unless the ini setting says otherwise. It then reads
    ''' the card and, when indbcps is at least 3, lets the user choose a situation.
    ''' </summary>
    Public Sub demande_lire_cps2(Optional pourRemplacant As Boolean = False)

        Dim affiche As Boolean

        ' A nonzero pasdelecteur means no reader, and the user is told so before anything else.
        If Teleservices.Vitale_declaration.pasdelecteur <> 0 Then
            MsgBox("Mais il n'y a pas de lecteur installé sur ce poste !")
            Exit Sub
        End If

        ' Any Vitale or CPS read already under way stops this call, so two reads never overlap.
        If enlecturevit Or enlecturecps Or pasdelecteur Or enlecturecps2 Then
            Exit Sub
        End If

        ' codepinlecteur comes from the general section of tcecini and defaults to 0; only the
        ' value 1 skips the PIN dialog.
        codepinlecteur = GetPrivateProfileint("general", "codepinlecteur", 0, tcecini)

        If codepinlecteur <> 1 And Not pasdelecteur Then
            ' tampon(0) starts False and tampon(1) names the card type before the dialog opens;
            ' the form reference is cleared once the dialog closes.
            tampon(0) = False
            tampon(1) = "CPS"
            frmcodecps.ShowDialog()
            frmcodecps = Nothing
        End If

        ' The PIN is whatever tampon(0) holds now: the dialog's result, or the value left from an
        ' earlier use when the dialog was skipped.
        codepin2 = tampon(0)
        Dim timer As Timer = Nothing

        ' The read runs without a timer; affiche, tested next, starts False.
        lire_carte_ps2(timer, affiche)

        ' The choice form opens only when the read asks for display and indbcps is at least 3.
        ' enregcps2 stores situec only when the form was validated, so a cancel saves nothing
        ' here.
        If affiche And indbcps >= 3 Then
            Dim FormCps = New Teleservices.choixsitucps2
            FormCps.pourRemplacant = pourRemplacant
            FormCps.ShowDialog()
            If FormCps.valide Then enregcps2(situec)
        End If

    End Sub

    ''' <summary>
    ''' Copies the first complementary block of beneficiary benec into
    ''' ssv_ecrans.parametresComplementaireBase.parametres, creating that structure if it is
    ''' missing; parametresComplementaireBase itself must already exist. Validity dates go through
    ''' cvdatejjmmaaaa, and the other fields are copied as they are.
    ''' </summary>
    Public Sub chargerParametresComplementairesBase(ByRef infosPatient As cartevitale)


        If IsNothing(ssv_ecrans.parametresComplementaireBase.parametres) Then

            ssv_ecrans.parametresComplementaireBase.parametres = New parametresComplementaireStructure

        End If

        With ssv_ecrans.parametresComplementaireBase.parametres

            .contrat = infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_COMPB2)
            .codeSTS = infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_AIGUILLAGESTS)
            .routage = infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_ROUTAGE)
            .debutValidite = cvdatejjmmaaaa(infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_DEBUTVALID))
            .finValidite = cvdatejjmmaaaa(infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_FINVALID))
            .hote = infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_IDENTHOTE)
            .indicateurDeTraitement = infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_INDICTRT)
            .domaine = infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_DOMAINE)
            .noAdherent = infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_ADHERENT)
            .type = infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_TYPSERVSTS)

            ' critSec is set only when the EDI field is exactly 6 characters long and its
            ' characters 1 and 2 (zero-based) match .type. It then takes characters 3 to 5: with
            ' type "AB", the string "1ABXYZ" written by comp_patient gives critSec "XYZ".
            ' Otherwise critSec keeps its previous value.
            If infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_COMPEDI).Length = 6 Then
                If infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_COMPEDI).Substring(1, 2) = .type Then
                    .critSec = infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_COMPEDI).Substring(3, 3)
                End If
            End If

        End With

    End Sub

#End Region


#Region "gestion marshall"

    ''' <summary>
    ''' Rebuilds card data and billing preferences from a string produced by comp_patient. Each
    ''' Extr(origine_s, 0) call yields the next field, so these reads match comp_patient's writes
    ''' one for one. That includes the slots read into reponse, carcleSerie, carsupAMC, carNumSerie
    ''' or grang_gemell, which are not kept.
    ''' </summary>
    Public Sub decomp_patient(ByVal s As String, ByRef infosPatient As cartevitale, ByRef preferencesPatientLoc As preferencesFacturation)

        Dim grang_gemell As Short
        Dim reponse, carvit, carsupAMC, carNumSerie, carcleSerie As String
        Dim i As Short
        Dim origine_s As String = s

        ' The justificative piece kept in ssv_ecrans is cleared before parsing.
        ssv_ecrans.sauvePieceJusitifcative = ""

        ' Called before any VITALE_ index is used, as in comp_patient.
        chargerconstcommedroitsvitaleunquarante()

        infosPatient.Initialize()

        ' assure and benef(benec) get fresh blocks with indices 0 to 14 and 0 to 18 and fixed
        ' block type codes, replacing what Initialize left.
        infosPatient.assure = New Teleservices.Structures_publiques_services.SSVBloc
        ReDim infosPatient.assure.Fields(14)
        infosPatient.assure.FieldsCount = 14
        infosPatient.assure.Type = 101

        infosPatient.benef(benec) = New Teleservices.Structures_publiques_services.SSVBloc
        ReDim infosPatient.benef(benec).Fields(18)
        infosPatient.benef(benec).FieldsCount = 18
        infosPatient.benef(benec).Type = 104

        infosPatient.assure.Fields(VITALE_TYPE_IDENTIFICATION) = Extr(origine_s, 0)
        ' num et cle : on vire l'espace separateur.
        reponse = Extr(origine_s, 0)
        ' carvit holds the key; a single character is left-padded with "0", so "7" becomes "07".
        carvit = Extr(origine_s, 0) : If Len(carvit) = 1 Then carvit = "0" & carvit
        infosPatient.assure.Fields(VITALE_NUMERO_IMMAT) = reponse
        infosPatient.assure.Fields(VITALE_CLE_MATRICULE) = carvit

        ' Regime, caisse and centre go through ChaineCadreDroite with widths 2, 3 and 4.
        infosPatient.assure.Fields(VITALE_CODE_REGIME) = ChaineCadreDroite(Extr(origine_s, 0), 2, "0", 0, 0, False)
        infosPatient.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) = ChaineCadreDroite(Extr(origine_s, 0), 3, "0", 0, 0, False)
        infosPatient.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) = ChaineCadreDroite(Extr(origine_s, 0), 4, "0", 0, 0, False)
        infosPatient.assure.Fields(VITALE_CODE_GESTION) = Extr(origine_s, 0)

        infosPatient.benef(benec).Fields(VITALE_NOM_PATRO) = Extr(origine_s, 0)
        infosPatient.benef(benec).Fields(VITALE_NOM_USUEL) = Extr(origine_s, 0)
        infosPatient.benef(benec).Fields(VITALE_PRENOM) = Extr(origine_s, 0)
        infosPatient.benef(benec).Fields(VITALE_ADRESSE) = Extr(origine_s, 0)
        infosPatient.benef(benec).Fields(VITALE_DATE_NAISSANCE) = Extr(origine_s, 0)
        infosPatient.benef(benec).Fields(VITALE_RANG_GEMELLAIRE) = Extr(origine_s, 0)
        infosPatient.benef(benec).Fields(VITALE_QUALITE) = Extr(origine_s, 0)

        ' The first reponse consumes the empty slot comp_patient writes after qualite. code_ald
        ' and code_situation then receive what comp_patient wrote from voirald and
        ' getCodeSituationADate. The second reponse drops the contract written first in the
        ' complementary group, which is read again later into VITALE_COMPL_COMPB2.
        reponse = Extr(origine_s, 0)
        preferencesPatientLoc.code_ald = Extr(origine_s, 0)
        preferencesPatientLoc.code_situation = Extr(origine_s, 0)
        reponse = Extr(origine_s, 0)

        ' One complementary block is rebuilt at index 1 of an array sized 0 to 2, with fields 0 to
        ' 12 and a fixed block type code.
        infosPatient.cbenef(benec).nbdonneescomp = 1
        ReDim infosPatient.cbenef(benec).donneescomp(2)
        infosPatient.cbenef(benec).donneescomp(1) = New Teleservices.Structures_publiques_services.SSVBloc
        ReDim infosPatient.cbenef(benec).donneescomp(1).Fields(12)
        infosPatient.cbenef(benec).donneescomp(1).FieldsCount = 12
        infosPatient.cbenef(benec).donneescomp(1).Type = 109

        infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_AIGUILLAGESTS) = Extr(origine_s, 0)
        infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_ROUTAGE) = Extr(origine_s, 0)
        infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_DEBUTVALID) = Extr(origine_s, 0)
        infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_FINVALID) = Extr(origine_s, 0)

        ' Consumes the fixed literal that comp_patient writes between the validity end and the
        ' host.
        carcleSerie = Extr(origine_s, 0)

        infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_IDENTHOTE) = Extr(origine_s, 0)
        infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_INDICTRT) = Extr(origine_s, 0)
        infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_DOMAINE) = Extr(origine_s, 0)
        infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_ADHERENT) = Extr(origine_s, 0)
        infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_COMPB2) = Extr(origine_s, 0)
        infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_COMPEDI) = Extr(origine_s, 0)
        infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_SERVICESSTS) = Extr(origine_s, 0)
        infosPatient.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_TYPSERVSTS) = Extr(origine_s, 0)

        ' Must come after the complementary fields above are set, because it copies them into
        ' ssv_ecrans.parametresComplementaireBase, which comp_patient reads back; critSec is
        ' recovered there from the EDI field.
        chargerParametresComplementairesBase(infosPatient)

        preferencesPatientLoc.chargeAMC = Extr(origine_s, 0)
        preferencesPatientLoc.IndicateurOuvertureDroitsMutuelleCarte = Extr(origine_s, 0)
        preferencesPatientLoc.nature_piece = Extr(origine_s, 0)
        preferencesPatientLoc.date_validite = Extr(origine_s, 0)
        preferencesPatientLoc.origine_piece_justificative = Extr(origine_s, 0)
        preferencesPatientLoc.code_exo_iris = Extr(origine_s, 0)
        preferencesPatientLoc.indicateur_regime_alsace_moselle = Extr(origine_s, 0)

        ' All four names are read even when a card is present, so the following fields stay
        ' aligned before the overwrite below.
        InfosAssure.nom_assure = Extr(origine_s, 0)
        InfosAssure.nom_usuel_assure = Extr(origine_s, 0)
        InfosAssure.prenom_assure = Extr(origine_s, 0)
        InfosAssure.date_naissance_assure = Extr(origine_s, 0)

        ' With a Vitale card present, the stored surname and first name are replaced by those of
        ' the card's beneficiary 1, not benec; the usual name and birth date keep their stored
        ' values.
        If Teleservices.structures_publiques_cartevitale.vitale_presente Then
            InfosAssure.nom_assure = Teleservices.structures_publiques_cartevitale.VITALE.benef(1).Fields(VITALE_NOM_PATRO)
            InfosAssure.prenom_assure = Teleservices.structures_publiques_cartevitale.VITALE.benef(1).Fields(VITALE_PRENOM)
        End If

        ' carsupAMC and carNumSerie take the immatriculation number and key that comp_patient
        ' repeats in these two slots; the card type and serial number follow.
        carsupAMC = Extr(origine_s, 0)

        ' nature de la piece justificative.
        carNumSerie = Extr(origine_s, 0) : If Len(carNumSerie) = 1 Then carNumSerie = "0" & carvit
        infosPatient.assure.Fields(VITALE_TYPE_CARTE) = Extr(origine_s, 0)
        infosPatient.assure.Fields(VITALE_NUMERO_SERIE) = Extr(origine_s, 0)

        ' For each counted group, the count is read through zerosivide and the array is sized
        ' count + 1. Entries 1 to count are filled in write order, and entry 0 stays unset. With a
        ' count of 2, perdamo gets indices 0 to 3, and entries 1 and 2 each read two fields.
        infosPatient.cbenef(benec).nbperdamo = zerosivide(Extr(origine_s, 0))
        ReDim infosPatient.cbenef(benec).perdamo(infosPatient.cbenef(benec).nbperdamo + 1)
        For i = 0 To infosPatient.cbenef(benec).nbperdamo - 1
            infosPatient.cbenef(benec).perdamo(i + 1) = New Teleservices.Structures_publiques_services.SSVBloc
            ReDim infosPatient.cbenef(benec).perdamo(i + 1).Fields(2)
            infosPatient.cbenef(benec).perdamo(i + 1).FieldsCount = 2
            infosPatient.cbenef(benec).perdamo(i + 1).Type = 105
            infosPatient.cbenef(benec).perdamo(i + 1).Fields(0) = Extr(origine_s, 0)
            infosPatient.cbenef(benec).perdamo(i + 1).Fields(1) = Extr(origine_s, 0)
        Next i
        ' perennite mutuelle
        infosPatient.cbenef(benec).nbpermutuelle = zerosivide(Extr(origine_s, 0))
        ' The mutual periods use the same layout, with their two fields placed by the VITALE_MUT_
        ' start and end indices.
        ReDim infosPatient.cbenef(benec).perdmut(infosPatient.cbenef(benec).nbpermutuelle + 1)
        For i = 0 To infosPatient.cbenef(benec).nbpermutuelle - 1
            infosPatient.cbenef(benec).perdmut(i + 1) = New Teleservices.Structures_publiques_services.SSVBloc
            ReDim infosPatient.cbenef(benec).perdmut(i + 1).Fields(2)
            infosPatient.cbenef(benec).perdmut(i + 1).FieldsCount = 2
            infosPatient.cbenef(benec).perdmut(i + 1).Type = 108
            infosPatient.cbenef(benec).perdmut(i + 1).Fields(VITALE_MUT_DEBUTDROITS) = Extr(origine_s, 0)
            infosPatient.cbenef(benec).perdmut(i + 1).Fields(VITALE_MUT_FINDROITS) = Extr(origine_s, 0)
        Next i

        ' ont de traitement de longue duree
        infosPatient.cbenef(benec).nbpercc = zerosivide(Extr(origine_s, 0))
        ' Unlike the two groups above, percc is sized to the count exactly, and entry 0 gets an
        ' empty four-field block. With a count of 2, entries 1 and 2 are read and index 2 is the
        ' last; with a count of 0, only the empty entry 0 exists.
        ReDim infosPatient.cbenef(benec).percc(infosPatient.cbenef(benec).nbpercc)
        infosPatient.cbenef(benec).percc(0) = New Teleservices.Structures_publiques_services.SSVBloc
        ReDim infosPatient.cbenef(benec).percc(0).Fields(4)
        infosPatient.cbenef(benec).percc(0).FieldsCount = 4
        infosPatient.cbenef(benec).percc(0).Type = 106
        For i = 0 To infosPatient.cbenef(benec).nbpercc - 1
            infosPatient.cbenef(benec).percc(i + 1) = New Teleservices.Structures_publiques_services.SSVBloc
            ReDim infosPatient.cbenef(benec).percc(i + 1).Fields(4)
            infosPatient.cbenef(benec).percc(i + 1).FieldsCount = 4
            infosPatient.cbenef(benec).percc(i + 1).Type = 106
            infosPatient.cbenef(benec).percc(i + 1).Fields(0) = Extr(origine_s, 0)
            infosPatient.cbenef(benec).percc(i + 1).Fields(1) = Extr(origine_s, 0)
            infosPatient.cbenef(benec).percc(i + 1).Fields(2) = Extr(origine_s, 0)
            infosPatient.cbenef(benec).percc(i + 1).Fields(3) = Extr(origine_s, 0)
        Next i


        ' Each of the three dates is blanked when cvdatejjmmaaaa of it is not a valid date, so an
        ' empty or malformed value becomes "".
        preferencesPatientLoc.LireDroitsVitale = ExtrBool(origine_s, 0)
        preferencesPatientLoc.date_accident_droit_commun = Extr(origine_s, 0)
        If Not IsDate(cvdatejjmmaaaa(preferencesPatientLoc.date_accident_droit_commun)) Then preferencesPatientLoc.date_accident_droit_commun = ""

        preferencesPatientLoc.date_maternite = Extr(origine_s, 0)
        If Not IsDate(cvdatejjmmaaaa(preferencesPatientLoc.date_maternite)) Then preferencesPatientLoc.date_maternite = ""

        preferencesPatientLoc.date_accident_travail = Extr(origine_s, 0)
        If Not IsDate(cvdatejjmmaaaa(preferencesPatientLoc.date_accident_travail)) Then preferencesPatientLoc.date_accident_travail = ""

        preferencesPatientLoc.pieceAMC = Extr(origine_s, 0)

        ' An empty piece AMC defaults to "1", with the Integer 1 converted to text.
        If preferencesPatientLoc.pieceAMC = "" Then preferencesPatientLoc.pieceAMC = 1

        preferencesPatientLoc.num_mutuelle = ExtrNum(origine_s, 0)
        ' grang_gemell consumes the empty slot comp_patient writes after num_mutuelle.
        grang_gemell = ExtrNum(origine_s, 0)
        preferencesPatientLoc.num_accident_travail_cle = Extr(origine_s, 0)

        preferencesPatientLoc.num_caisse_feuillet_AT = Extr(origine_s, 0)
        ' The field after the AT caisse is the fixed "0" written by comp_patient, so
        ' nombre_jours_at holds "0" after a round trip.
        preferencesPatientLoc.nombre_jours_at = Extr(origine_s, 0)

        ' Only rewritten when it is set and not already a date: an 8-character year-month-day string
        ' becomes day/month/year, taken from the last 2, middle 2 and first 4 characters. Unset, it
        ' stays Nothing, the "no date" CriterePatient looks for.
        If date_prescription <> "" And Not IsDate(date_prescription) Then date_prescription = Right(date_prescription, 2) & "/" & Mid(date_prescription, 5, 2) & "/" & Left(date_prescription, 4)

        ' force_fse is never restored from the string and is always reset here.
        preferencesPatientLoc.force_fse = False

    End Sub

    ''' <summary>
    ''' Gives VITALE a complementary block built from the given parameters, but only when
    ''' beneficiary benec has no mutual (nbmutuelle = 0); otherwise the card data is left as it is.
    ''' The block mirrors the one decomp_patient builds, except that the EDI and STS service fields
    ''' are not set.
    ''' </summary>
    Public Sub setContratComplementaireCarte(ByVal parametresComplementaire As infosComplementaireStr)

        If Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).nbmutuelle = 0 Then

            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).nbdonneescomp = 1
            ReDim Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(2)
            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1) = New Teleservices.Structures_publiques_services.SSVBloc
            ReDim Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1).Fields(12)
            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1).FieldsCount = 12
            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1).Type = 109
            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_COMPB2) = parametresComplementaire.parametres.contrat
            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_AIGUILLAGESTS) = parametresComplementaire.parametres.codeSTS
            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_ROUTAGE) = parametresComplementaire.parametres.routage
            ' Validity dates are formatted as a four-digit year, month and day followed by "0000",
            ' twelve characters in all.
            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_DEBUTVALID) = Support.Format(parametresComplementaire.parametres.debutValidite, "yyyymmdd0000")
            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_FINVALID) = Support.Format(parametresComplementaire.parametres.finValidite, "yyyymmdd0000")
            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_IDENTHOTE) = parametresComplementaire.parametres.hote
            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_INDICTRT) = parametresComplementaire.parametres.indicateurDeTraitement
            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_DOMAINE) = parametresComplementaire.parametres.domaine
            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_ADHERENT) = parametresComplementaire.parametres.noAdherent
            Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp(1).Fields(VITALE_COMPL_TYPSERVSTS) = parametresComplementaire.parametres.type

        End If

    End Sub

    ''' <summary>
    ''' Serialises the current card data, complementary parameters and module preferences into one
    ''' string, in the exact order decomp_patient reads them back. Card values come from the global
    ''' VITALE for beneficiary benec, so the card data must be loaded or rebuilt before this is
    ''' called.
    ''' </summary>
    Public Function comp_patient() As String

        Dim c As String
        Dim i As Short

        chargerconstcommedroitsvitaleunquarante()

        c = sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_TYPE_IDENTIFICATION) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_NUMERO_IMMAT) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_CLE_MATRICULE) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_CODE_REGIME) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_CAISSE_GESTIONNAIRE) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_CENTRE_GESTIONNAIRE) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_CODE_GESTION) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.benef(benec).Fields(VITALE_NOM_PATRO) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.benef(benec).Fields(VITALE_NOM_USUEL) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.benef(benec).Fields(VITALE_PRENOM) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.benef(benec).Fields(VITALE_ADRESSE) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.benef(benec).Fields(VITALE_DATE_NAISSANCE) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.benef(benec).Fields(VITALE_RANG_GEMELLAIRE) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.benef(benec).Fields(VITALE_QUALITE) & sep0
        ' An empty slot, then the ALD contract from voirald and the situation code at
        ' Date.MinValue; decomp_patient reads these as code_ald and code_situation.
        c = c & sep0

        c = c & ZenveLio.interface_entree_vitale.voirald(benec, date_de_reference_AMO, date_de_reference_AMO) & sep0
        c = c & ZenveLio.interface_entree_vitale.getCodeSituationADate(Date.MinValue) & sep0

        Dim complementaire_presente As Boolean = True

        If Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp Is Nothing Then
            complementaire_presente = False
        Else
            If Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).donneescomp.Length < 2 Then
                complementaire_presente = False
            End If
        End If

        '------ ajout -------
        If IsNothing(ssv_ecrans.parametresComplementaireBase) Then ssv_ecrans.parametresComplementaireBase = New infosComplementaireStr
        ' Both objects are created when missing, so the reads below never hit Nothing; an empty
        ' structure then gives empty fields.
        If IsNothing(ssv_ecrans.parametresComplementaireBase.parametres) Then ssv_ecrans.parametresComplementaireBase.parametres = New parametresComplementaireStructure

        c = c & ssv_ecrans.parametresComplementaireBase.parametres.contrat & sep0
        c = c & ssv_ecrans.parametresComplementaireBase.parametres.codeSTS & sep0
        c = c & ssv_ecrans.parametresComplementaireBase.parametres.routage & sep0
        c = c & ssv_ecrans.parametresComplementaireBase.parametres.debutValidite & sep0
        c = c & ssv_ecrans.parametresComplementaireBase.parametres.finValidite & sep0
        ' A fixed literal fills the slot that decomp_patient consumes into carcleSerie.
        c = c & "OOOOOOOO" & sep0
        c = c & ssv_ecrans.parametresComplementaireBase.parametres.hote & sep0
        c = c & ssv_ecrans.parametresComplementaireBase.parametres.indicateurDeTraitement & sep0
        c = c & ssv_ecrans.parametresComplementaireBase.parametres.domaine & sep0
        c = c & ssv_ecrans.parametresComplementaireBase.parametres.noAdherent & sep0
        ' The contract is written a second time; this copy is the one decomp_patient keeps as
        ' VITALE_COMPL_COMPB2.
        c = c & ssv_ecrans.parametresComplementaireBase.parametres.contrat & sep0

        ' When the sheet has no EDI contract, the slot gets "1" followed by type and critSec. That
        ' is the six-character form chargerParametresComplementairesBase parses back when type has
        ' 2 characters and critSec has 3. Otherwise the sheet's contratEDI is written as is.
        If videsinothing(ZenveLio.Strfse.facfse.ident.cc.contratEDI).Length = 0 Then
            If IsNothing(ssv_ecrans.parametresComplementaireBase.parametres) Then
                c = c & sep0
            Else
                c = c & "1" & ssv_ecrans.parametresComplementaireBase.parametres.type & ssv_ecrans.parametresComplementaireBase.parametres.critSec & sep0
            End If
        Else
            c = c & ZenveLio.Strfse.facfse.ident.cc.contratEDI & sep0
        End If

        c = c & ZenveLio.Strfse.facfse.ident.cc.service & sep0

        ' The type of service falls back the same way, to the base type, when videsinothing of the
        ' sheet's value has length 0.
        If videsinothing(ZenveLio.Strfse.facfse.ident.cc.typeservice).Length = 0 Then
            If IsNothing(ssv_ecrans.parametresComplementaireBase.parametres) Then
                c = c & sep0
            Else
                c = c & ssv_ecrans.parametresComplementaireBase.parametres.type & sep0
            End If
        Else
            c = c & ZenveLio.Strfse.facfse.ident.cc.typeservice & sep0
        End If

        '---- fin ajout ----

        c = c & preferencesPatient.chargeAMC & sep0
        c = c & preferencesPatient.IndicateurOuvertureDroitsMutuelleCarte & sep0
        c = c & preferencesPatient.nature_piece & sep0
        c = c & preferencesPatient.date_validite & sep0
        c = c & preferencesPatient.origine_piece_justificative & sep0
        c = c & preferencesPatient.code_exo_iris & sep0
        c = c & preferencesPatient.indicateur_regime_alsace_moselle & sep0

        '---- nom patients ----
        c = c & InfosAssure.nom_assure & sep0
        c = c & InfosAssure.nom_usuel_assure & sep0
        c = c & InfosAssure.prenom_assure & sep0
        c = c & InfosAssure.date_naissance_assure & sep0

        ' Immatriculation number and key are repeated here; decomp_patient reads these two slots
        ' into carsupAMC and carNumSerie and then takes the card type and serial number that
        ' follow.
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_NUMERO_IMMAT) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_CLE_MATRICULE) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_TYPE_CARTE) & sep0
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.assure.Fields(VITALE_NUMERO_SERIE) & sep0

        ' Each group is written as its count followed by the fields of entries 1 to count; with
        ' nbperdamo = 2 this adds five values, "2" and two pairs.
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).nbperdamo & sep0
        For i = 0 To Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).nbperdamo - 1
            c = c & Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).perdamo(i + 1).Fields(0) & sep0
            c = c & Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).perdamo(i + 1).Fields(1) & sep0
        Next i
        ' perennite mutuelle
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).nbpermutuelle & sep0
        For i = 0 To Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).nbpermutuelle - 1
            c = c & Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).perdmut(i + 1).Fields(VITALE_MUT_DEBUTDROITS) & sep0
            c = c & Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).perdmut(i + 1).Fields(VITALE_MUT_FINDROITS) & sep0
        Next i
        ' ont de traitement de longue duree
        c = c & Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).nbpercc & sep0
        For i = 0 To Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).nbpercc - 1
            c = c & Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).percc(i + 1).Fields(0) & sep0
            c = c & Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).percc(i + 1).Fields(1) & sep0
            c = c & Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).percc(i + 1).Fields(2) & sep0
            c = c & Teleservices.structures_publiques_cartevitale.VITALE.cbenef(benec).percc(i + 1).Fields(3) & sep0
        Next i

        ' LireDroitsVitale is written as its Boolean text through &.
        c = c & preferencesPatient.LireDroitsVitale & sep0
        c = c & preferencesPatient.date_accident_droit_commun & sep0
        c = c & preferencesPatient.date_maternite & sep0
        c = c & preferencesPatient.date_accident_travail & sep0
        c = c & preferencesPatient.pieceAMC & sep0
        c = c & preferencesPatient.num_mutuelle & sep0
        ' An empty slot read back into grang_gemell, then the AT key and caisse, then a fixed "0"
        ' in the slot read as nombre_jours_at.
        c = c & sep0
        c = c & preferencesPatient.num_accident_travail_cle & sep0
        c = c & preferencesPatient.num_caisse_feuillet_AT & sep0
        c = c & "0" & sep0

        comp_patient = c

    End Function

    ''' <summary>
    ''' Works out the care-pathway top for the current sheet. The referring-doctor state comes from
    ''' decomp_traitant, on the first call only. gere_top_parcours is then told whether the state is
    ''' a new or existing treating doctor, plus the declaration flags, AME, the AT regime and the
    ''' sheet date.
    ''' </summary>
    Public Function gereTopParcours() As Integer

        Dim localiteOrigineLun As String = ""
        Dim specialiteLun As String = ""
        Dim nomSpeciPresc As String = ""
        Dim estDeclare As Short
        Dim EstReferant As Short

        ' On later calls decomp_traitant is skipped, EstReferant stays 0, and iEtatParcours keeps
        ' the value set earlier.
        If Not decompTraitantFait Then
            ssv_ecrans.decomp_traitant(nomSpeciPresc, specialiteLun, localiteOrigineLun, EstReferant, estDeclare)
            decompTraitantFait = True
        End If

        ' Only a positive EstReferant replaces iEtatParcours.
        If EstReferant > 0 Then
            iEtatParcours = EstReferant
        End If

        If gere_top_parcours(iEtatParcours = iEtatNouveauMedTraitant Or iEtatParcours = iEtatMedTraitant, iDeclareTraitant = 2, iDeclareTraitant = 1, Strfse.facfse.ident.en_AME, Strfse.facfse.ident.regime_accident_de_travail, Strfse.facfse.ident.datfse) Then

            If Strfse.facfse.ident.parcours_de_soins = Strfse.ParcoursDeSoin.DEGAGEMENT_DE_RESPONSABILITE Then
            End If

        Else
            ' On failure, the message appears only when afficheerreurparcours in the general
            ' section of tcecini is nonzero (default 0). In every failure case topMT is set to "O"
            ' and IPS to a single space.
            If GetPrivateProfileint("general", "afficheerreurparcours", 0, tcecini) Then
                MsgBox("Cas d'erreur de gestion du parcours de soins")
            End If
            Strfse.facfse.ident.topMT = "O"
            Strfse.facfse.ident.IPS = " "
        End If

    End Function

    ''' <summary>
    ''' Reads nom, prenom and NumIdFacture from the recordset's current row, so tb must be
    ''' positioned on a record.
    ''' </summary>
    Public Function getOptionsPraticienLoc(tb As DAO.Recordset) As optionsPraticien

        getOptionsPraticienLoc = getOptionsPraticien(tb.Fields("nom").Value, tb.Fields("prenom").Value, tb.Fields("NumIdFacture").Value)

    End Function


    '>>
    ' fonctions deportees de Teltarex

    Public Function getInfosPatientBaseIdent(ByVal identPatient As Integer) As donnpatass

        Dim sql As String = ""
        Dim tb As DAO.Recordset

        ' Loads patient num identPatient from patient_data and converts the recordset with
        ' getInfosPatientBaseTb, opening db_pat first when it is Nothing. Any exception is logged
        ' with the query text and stack trace, and the function then returns Nothing.
        Try
            sql = "SELECT * FROM patient_data WHERE num=" & identPatient
            If IsNothing(db_pat) Then OuvertureBase(db_pat, NomCompletBasePat, False, False, False, "")
            tb = db_pat.OpenRecordset(sql)
            getInfosPatientBaseIdent = interface_librairie.getInfosPatientBaseTb(tb)
            ' The recordset is closed only after the conversion has read from it.
            tb.Close()
        Catch ex As Exception
            AjouteJournal("erreur getInfosPatientBaseSelection requete =  " & sql & vbNewLine & " : " & ex.Message & vbNewLine & ex.StackTrace, True)
            Return Nothing
        End Try

    End Function

#End Region

End Module
