''' <summary>
''' Holds the shared state and record shapes for reading a Vitale card and turning it into patient
''' and complementary-cover data. Card blocks live in the VITALE structure, whose benef and cbenef
''' arrays have 20 slots. The many VITALE_* Short variables are not card data but field positions
''' inside those blocks. They are not constants: one of the two loader subs must run before any
''' block is read, and whichever ran last decides the layout every reader sees. The rest of the
''' module is enums with several aliased naming sets and plain field bundles with defaults, plus
''' module-level variables that any code in the project can read and change.
''' </summary>
Public Module structures_publiques_cartevitale

    ''' <summary>
    ''' Field counts per block type. In the layout set by chargerconstcommedroitsvitaleunquarante,
    ''' beneficiary positions run 0 to 17 (18 fields) and insured positions 0 to 13 (14 fields), so
    ''' each count is the highest index plus one.
    ''' </summary>
    Public Const BENEFICIAIRE_FIELDS_COUNT As Integer = 18
    Public Const ASSURE_FIELDS_COUNT As Integer = 14

    Public Const PERCC_FIELDS_COUNT As Integer = 4

    Public Const AT_FIELDS_COUNT As Integer = 9

    ''' <summary>
    ''' PERMUT (2), MUTUELLE (6) and DONNEES_COMP (12) likewise match the period positions 0–1, the
    ''' VITALE_MUT_* positions 0–5 and the VITALE_COMPL_* positions 0–11 of the 1.40 layout.
    ''' </summary>
    Public Const PERMUT_FIELDS_COUNT As Integer = 2

    Public Const MUTUELLE_FIELDS_COUNT As Integer = 6
    Public Const DONNEES_COMP_FIELDS_COUNT As Integer = 12

    ''' <summary>
    ''' The 1.40 loader copies ASSURE_TYPE (101) and BENEFICIAIRE_TYPE (104) into
    ''' VITALE_NO_BLOC_ASSURE and VITALE_NO_BLOC_BENEFICIAIRE. The other loader sets those two to
    ''' the plain block numbers 4 and 5 instead.
    ''' </summary>
    Public Const ASSURE_TYPE As Integer = 101
    Public Const AMO_FAMILLE_TYPE As Integer = 102

    'RUF 1.30

    Public Const AT_TYPE As Integer = 103
    Public Const BENEFICIAIRE_TYPE As Integer = 104
    Public Const PER_AMO_TYPE As Integer = 105
    Public Const PER_CC_TYPE As Integer = 106
    Public Const MUTUELLE_TYPE As Integer = 107
    Public Const PERIODE_MUTUELLE_TYPE As Integer = 108
    Public Const DONNEES_COMP_TYPE As Integer = 109
    Public Const RUF_TYPE As Integer = 111

    ''' <summary>
    ''' Values run 0, 1 and 2 implicitly, then 3 and 4 explicitly, so the explicit ones simply
    ''' continue the sequence; retourMiseAJourBeneficiaireStr starts at typeCarteVitale_Normal (0).
    ''' </summary>
    Public Enum typeCarteVitaleEnum
        typeCarteVitale_Normal
        typeCarteVitale_Demo
        typeCarteVitale_Test
        provisoire = 3
        MSA = 4
    End Enum

    ''' <summary>
    ''' These Shorts hold positions of fields inside card blocks and stay 0 until a loader assigns
    ''' them. Those declared from here to VITALE_RUF_DONNEESBENEF are set only by
    ''' chargerconstcommedroitsvitaleunquarante, so under the other layout they keep whatever value
    ''' they last had.
    ''' </summary>
    Public VITALE_DATE_FIN_VALIDITE As Short
    Public VITALE_DONNEES_RUF1 As Short
    Public VITALE_DONNEES_RUF2 As Short
    Public VITALE_DONNEES_RUF As Short
    Public VITALE_ADRESSE2 As Short
    Public VITALE_ADRESSE3 As Short
    Public VITALE_ADRESSE4 As Short
    Public VITALE_ADRESSE5 As Short
    Public VITALE_NIR_CERTIFIE As Short
    Public VITALE_CLE_NIR_CERTIFIE As Short
    Public VITALE_DATE_NIR_CERTIFIE As Short
    Public VITALE_RUF_FAMILLE As Short
    Public VITALE_SERVICE_AMO As Short
    Public VITALE_DEBUT_SERVICE_AMO As Short
    Public VITALE_FIN_SERVICE_AMO As Short
    Public VITALE_RUF_AMO As Short
    Public VITALE_MUT_IDENT As Short
    Public VITALE_MUT_GARANTIES As Short
    Public VITALE_MUT_INDICTRT As Short
    Public VITALE_MUT_TYPSERVSTS As Short
    Public VITALE_MUT_SERVICESSTS As Short
    Public VITALE_MUT_AIGUILLAGESTS As Short
    Public VITALE_MUT_DEBUTDROITS As Short
    Public VITALE_MUT_FINDROITS As Short
    Public VITALE_COMPL_COMPB2 As Short
    Public VITALE_COMPL_COMPEDI As Short
    Public VITALE_COMPL_ADHERENT As Short
    Public VITALE_COMPL_INDICTRT As Short
    Public VITALE_COMPL_DEBUTVALID As Short
    Public VITALE_COMPL_FINVALID As Short
    Public VITALE_COMPL_ROUTAGE As Short
    Public VITALE_COMPL_IDENTHOTE As Short
    Public VITALE_COMPL_DOMAINE As Short
    Public VITALE_COMPL_AIGUILLAGESTS As Short
    Public VITALE_COMPL_TYPSERVSTS As Short
    Public VITALE_COMPL_SERVICESSTS As Short
    Public VITALE_RUF_DONNEESBENEF As Short

    ''' <summary>
    ''' Three naming sets share this enum: implicit 0 to 11 from Aucune to AME, explicit 20 to 28,
    ''' then 29 counting up to 53 for QuatrSpedidale. ACS equals ACS_A (8) and Aucun equals Aucune
    ''' (0), so a comparison or Select Case cannot tell those pairs apart, and ToString on such a
    ''' value may return either name.
    ''' </summary>
    Public Enum typeComplementaireEnum
        Aucune
        CMU_Non140
        CMU_Caisse
        CMU_Complementaire
        SortantDeCMU
        CMU_Complementaire_Autre
        CMU_Complementaire_TiersPayantCoordonne
        'Complémentaire santé solidaire
        BeneficiaireACS 'non utilisé
        ACS_A
        ACS_B
        ACS_C
        AME 'Bénéficiaire État étranger
        ' Names of the care-sheet engine (021)
        CMU = 20
        CMU_CAISSE_140 = 21
        CMU_140_BIS = 22
        CMU_140_SORTANTE = 23
        CMU_REFERENCEE_140 = 24
        CMU_AUTRE = 25
        ''' <summary>
        ''' ACS aliases ACS_A (8), which is why SANS_COMP needs its explicit 26. Without it,
        ''' SANS_COMP would follow ACS and take 9, the same value as ACS_B.
        ''' </summary>
        ACS = ACS_A
        SANS_COMP = 26
        RENOUV_MUT = 27
        codeCmu = 28
        ' Names Teltarex (001) uses
        aucunTypeCMU_ACS = 29
        cmuBase
        cmuComplementaire
        acsA
        acsB
        acsC
        acsBase
        ltd
        Complementaire_non_renseigne
        CMU_C_Sans_renouvellement_D13_21
        CMU_C_Sans_renouvellement_D13_25
        CMU_C_Avec_renouvellement_D13_21
        CMU_C_Avec_renouvellement_D13_25
        Sortant_CMU_C_D20_88
        Beneficiaire_ACS_Sans_Renouvellement_D13_25
        Contrat_A
        Contrat_B
        Contrat_C
        interruptionTravail
        ALD
        AT
        SousMarinsPauvres
        LPP
        RegimeLocalAlasace
        QuatrSpedidale
        ''' <summary>
        ''' Declared last so that it shifts none of the implicit values above; it reuses Aucune's 0,
        ''' the default of infosComplementaireStr.typeComplementaire.
        ''' </summary>
        Aucun = Aucune
    End Enum

    ''' <summary>
    ''' Most of these positions are set by both loaders, with different values: VITALE_NUMERO_IMMAT
    ''' is 1 after chargerconstcommelirevitale but 7 after chargerconstcommedroitsvitaleunquarante.
    ''' Code reading a block must therefore index through these variables, not literals.
    ''' </summary>
    Public VITALE_TYPE_CARTE As Short
    Public VITALE_NUMERO_SERIE As Short
    Public VITALE_NO_BLOC_ASSURE As Short
    Public VITALE_NO_BLOC_BENEFICIAIRE As Short
    Public VITALE_TYPE_LECTURE As Short
    ''' <summary>
    ''' Unlike its neighbours, this is a flag rather than a position, and neither loader sub touches
    ''' it.
    ''' </summary>
    Public VITALE_MODE_TLA As Boolean
    Public VITALE_TYPE_IDENTIFICATION As Short
    Public VITALE_NUMERO_IMMAT As Short
    Public VITALE_CLE_MATRICULE As Short
    Public VITALE_CODE_REGIME As Short
    Public VITALE_CAISSE_GESTIONNAIRE As Short
    Public VITALE_CENTRE_GESTIONNAIRE As Short
    Public VITALE_CODE_GESTION As Short
    Public VITALE_NOM_PATRO As Short
    Public VITALE_NOM_USUEL As Short
    Public VITALE_PRENOM As Short
    Public VITALE_ADRESSE As Short
    Public VITALE_DATE_NAISSANCE As Short
    Public VITALE_RANG_GEMELLAIRE As Short
    Public VITALE_QUALITE As Short
    Public VITALE_OUVERTURE_DROITS As Short
    Public VITALE_ALD As Short
    Public VITALE_SITUATION As Short
    Public VITALE_COMPL_MUTUELLE As Short
    Public VITALE_COMPL_OUVERTURE_DROITS As Short
    Public VITALE_COMPL_GARANTIES As Short

    ''' <summary>
    ''' Only the 1.40 loader assigns this, setting it to 999, well above every field position that
    ''' loader hands out (0 to 17).
    ''' </summary>
    Public VITALE_NOMBRE_PERIODES_DROITS_AMO As Short

    ''' <summary>
    ''' Neither loader sub assigns these two, so they stay 0 unless other code sets them.
    ''' </summary>
    Public VITALE_NOMBRE_PERIODES_DROITS_AMC As Short
    Public VITALE_NOMBRE_PERIODES_COUVERTURE As Short
    ''' <summary>
    ''' Values 0 to 2 are implicit and 3 and 4 explicit;
    ''' retour_valider_parametres_complementaires_manuels_str.enErreur starts at
    ''' ErreurComplementaire_OK (0).
    ''' </summary>
    Public Enum ErreurComplementaire
        ErreurComplementaire_OK
        ErreurComplementaire_Annuler
        ErreurComplementaire_NePasMettreAJour
        contratIncorrect = 3
        numeroContrat = 4
    End Enum


    ''' <summary>
    ''' ADR_infos and ADR_infosComplementaires are declared without New, so they are Nothing until
    ''' assigned, and reading a member before then raises NullReferenceException.
    ''' </summary>
    Public ADR_infos As infosGeneralesPatient
    Public ADR_codePresentationSupportAmo As String = ""
    Public ADR_existenceDeclarationMedecinTraitant As Boolean = False

    ' Récupèrer
    Public useDifferencesAt As Boolean
    Public ADR_infosComplementaires As infosComplementairesBase

    Public indpat As Short
    Public benec As Short
    Public windcomp As Integer

    ''' <summary>
    ''' A Structure, so assigning VITALE to another variable copies its fields, but both copies then
    ''' point at the same benef and cbenef arrays. Those arrays are Nothing until
    ''' VITALE.Initialize() runs.
    ''' </summary>
    Public VITALE As cartevitale

    Public cbvcontratmodifie As Boolean
    Public cbvforcagecmu As Boolean
    Public cmuabandon As Boolean

    Public vitale_presente As Boolean
    Public enlecturevit As Boolean

    'etat de la vitale
    Public CVcompteur As Integer
    Public CVetatpresence As Integer
    Public CVetattension As Integer
    Public gestionbrouillon As Short

    ''' <summary>
    ''' Declaring patient(20) allocates 21 entries, indexes 0 to 20, but each entry is Nothing until
    ''' a donnpatass instance is stored in it.
    ''' </summary>
    Public patient(20) As donnpatass
    Public currentAdrBeneficiaire As Integer = 0

    ''' <summary>
    ''' Date fields start at Date.MinValue until assigned.
    ''' </summary>
    Public date_de_reference_AMO As Date
    Public date_de_reference_AMC As Date

    ''' <summary>
    ''' A Declare with no Ansi or Unicode modifier marshals NomRessourceLecteur as an ANSI string.
    ''' The Integer result is returned directly, while pValueCompteur, pEtatPresence and
    ''' pEtatTension come back through ByRef.
    ''' </summary>
    Public Declare Function LireCompteurCarte Lib "lcc.DLL" (ByVal NomRessourceLecteur As String, ByVal NumCoupleur As Short, ByRef pValueCompteur As Integer, ByRef pEtatPresence As Integer, ByRef pEtatTension As Integer) As Integer

    Public Sub chargerconstcommelirevitale()
        VITALE_TYPE_IDENTIFICATION = 0
        VITALE_NUMERO_IMMAT = 1
        VITALE_CLE_MATRICULE = 2
        VITALE_CODE_REGIME = 3
        VITALE_CAISSE_GESTIONNAIRE = 4
        VITALE_CENTRE_GESTIONNAIRE = 5
        VITALE_CODE_GESTION = 6
        VITALE_NOM_PATRO = 0
        VITALE_NOM_USUEL = 1
        VITALE_PRENOM = 2
        VITALE_ADRESSE = 3
        VITALE_DATE_NAISSANCE = 4
        VITALE_RANG_GEMELLAIRE = 5
        VITALE_QUALITE = 6
        VITALE_OUVERTURE_DROITS = 7
        VITALE_ALD = 8
        VITALE_SITUATION = 9
        VITALE_COMPL_MUTUELLE = 10
        VITALE_COMPL_OUVERTURE_DROITS = 11
        ' DONNEES_COMP_FIELDS_COUNT is 12, which is the next position after
        ' VITALE_COMPL_OUVERTURE_DROITS (11).
        VITALE_COMPL_GARANTIES = DONNEES_COMP_FIELDS_COUNT
        VITALE_NO_BLOC_ASSURE = 4
        VITALE_NO_BLOC_BENEFICIAIRE = 5
        VITALE_TYPE_LECTURE = 0
    End Sub

    ''' <summary>
    ''' Sets up the 1.40 layout: insured positions 0 to 13, beneficiary positions 0 to 17, mutual
    ''' positions 0 to 5 with period positions 0 and 1, complementary-data positions 0 to 11, block
    ''' identifiers from the *_TYPE codes, and read type 2. It assigns every position the other
    ''' loader sets except VITALE_COMPL_MUTUELLE, which keeps its previous value.
    ''' </summary>
    Public Sub chargerconstcommedroitsvitaleunquarante()
        VITALE_TYPE_CARTE = 0
        VITALE_NUMERO_SERIE = 1
        VITALE_DATE_FIN_VALIDITE = 2
        VITALE_DONNEES_RUF1 = 3
        VITALE_DONNEES_RUF2 = 4
        VITALE_DONNEES_RUF = 5
        VITALE_TYPE_IDENTIFICATION = 6
        VITALE_NUMERO_IMMAT = 7
        VITALE_CLE_MATRICULE = 8
        VITALE_CODE_REGIME = 9
        VITALE_CAISSE_GESTIONNAIRE = 10
        VITALE_CENTRE_GESTIONNAIRE = 11
        ' DONNEES_COMP_FIELDS_COUNT evaluates to 12, which sits between CENTRE_GESTIONNAIRE (11)
        ' and RUF_FAMILLE (13).
        VITALE_CODE_GESTION = DONNEES_COMP_FIELDS_COUNT
        VITALE_RUF_FAMILLE = 13
        VITALE_NOM_PATRO = 0
        VITALE_NOM_USUEL = 1
        VITALE_PRENOM = 2
        VITALE_ADRESSE = 3
        VITALE_ADRESSE2 = 4
        VITALE_ADRESSE3 = 5
        VITALE_ADRESSE4 = 6
        VITALE_ADRESSE5 = 7
        VITALE_NIR_CERTIFIE = 8
        VITALE_CLE_NIR_CERTIFIE = 9
        VITALE_DATE_NIR_CERTIFIE = 10
        VITALE_DATE_NAISSANCE = 11
        ' This resolves to 12, and ASSURE_FIELDS_COUNT two lines below resolves to 14, keeping the
        ' beneficiary sequence 11, 12, 13, 14, 15 unbroken.
        VITALE_RANG_GEMELLAIRE = DONNEES_COMP_FIELDS_COUNT
        VITALE_QUALITE = 13
        VITALE_SERVICE_AMO = ASSURE_FIELDS_COUNT
        VITALE_DEBUT_SERVICE_AMO = 15
        VITALE_FIN_SERVICE_AMO = 16
        VITALE_RUF_AMO = 17
        ' Here VITALE_COMPL_GARANTIES, VITALE_ALD, VITALE_SITUATION and
        ' VITALE_COMPL_OUVERTURE_DROITS all get 0. The other loader gives them 12, 8, 9 and 11.
        VITALE_COMPL_GARANTIES = 0
        ' Both this and VITALE_OUVERTURE_DROITS become 999, whereas the other layout gives
        ' VITALE_OUVERTURE_DROITS position 7.
        VITALE_NOMBRE_PERIODES_DROITS_AMO = 999
        VITALE_OUVERTURE_DROITS = 999
        VITALE_ALD = 0
        VITALE_SITUATION = 0
        VITALE_COMPL_OUVERTURE_DROITS = 0
        ' Block identifiers become the group codes 101 and 104 instead of 4 and 5, and the read
        ' type becomes 2 instead of 0.
        VITALE_NO_BLOC_ASSURE = ASSURE_TYPE
        VITALE_NO_BLOC_BENEFICIAIRE = BENEFICIAIRE_TYPE
        VITALE_TYPE_LECTURE = 2
        VITALE_MUT_IDENT = 0
        VITALE_MUT_GARANTIES = 1
        VITALE_MUT_INDICTRT = 2
        VITALE_MUT_TYPSERVSTS = 3
        VITALE_MUT_SERVICESSTS = 4
        VITALE_MUT_AIGUILLAGESTS = 5
        ' These are positions inside a mutual period block (PERMUT_FIELDS_COUNT is 2), so they
        ' restart at 0 rather than continuing after VITALE_MUT_AIGUILLAGESTS (5).
        VITALE_MUT_DEBUTDROITS = 0
        VITALE_MUT_FINDROITS = 1
        VITALE_COMPL_COMPB2 = 0
        VITALE_COMPL_COMPEDI = 1
        VITALE_COMPL_ADHERENT = 2
        VITALE_COMPL_INDICTRT = 3
        VITALE_COMPL_DEBUTVALID = 4
        VITALE_COMPL_FINVALID = 5
        VITALE_COMPL_ROUTAGE = 6
        VITALE_COMPL_IDENTHOTE = 7
        VITALE_COMPL_DOMAINE = 8
        VITALE_COMPL_AIGUILLAGESTS = 9
        VITALE_COMPL_TYPSERVSTS = 10
        VITALE_COMPL_SERVICESSTS = 11
        VITALE_RUF_DONNEESBENEF = 0
    End Sub

    ''' <summary>
    ''' Booleans without an initializer start False just like the initialised ones.
    ''' index_beneficiaire here is a Short starting at 0.
    ''' </summary>
    Public Class parametresMiseAJourBeneficiaire
        Public index_beneficiaire As Short
        Public tpAmc As Boolean = False
        Public DRE As Boolean = False
        Public acte_en_serie As Boolean
        Public AME As Boolean = False
        Public forcageFinMut As Boolean
    End Class

    ''' <summary>
    ''' Here index_beneficiaire is an Integer that starts at 1. Every string starts as "", so none
    ''' is Nothing on a fresh instance, and dateDeReference starts at Date.MinValue.
    ''' </summary>
    Public Class parametresComplementaireStructure
        Public dateDeReference As Date
        Public forcageTopM As Boolean = False
        Public index_beneficiaire As Integer = 1
        Public noAdherent As String = ""
        Public contrat As String = ""
        Public routage As String = ""
        Public domaine As String = ""
        Public indicateurDeTraitement As String = ""
        Public hote As String = ""
        Public codeSTS As String = ""
        Public noAssureAMC As String = ""
        Public numeroAMC As String = ""
        Public type As String = ""
        Public critSec As String = ""
        Public debutValidite As String = ""
        Public finValidite As String = ""
        Public tagDonneesFiches As Boolean = False
        Public attestationPresentee As Boolean = False
        Public priseEnCharge As Boolean = False
        Public referencePriseEnChargeAmc As String = ""
        Public reponseDevaforableAccordAMO As Boolean = False
        Public mutuelleAnnulee As Boolean = False
        Public modifAutoContrat As Boolean
        Public horsTP As Boolean = False
    End Class

    ''' <summary>
    ''' The three strings have no initializer and start as Nothing, which VB's = and &lt;&gt;
    ''' operators treat as equal to "".
    ''' </summary>
    Public Class retour_valider_parametres_complementaires_manuels_str
        Public enErreur As ErreurComplementaire = ErreurComplementaire.ErreurComplementaire_OK
        Public indicateurDeTraitement As String
        Public routage As String
        Public codeSTS As String
        Public miseAJourContratComplementaire As Boolean = False
        Public forcageDRE As Boolean = False
    End Class

    ''' <summary>
    ''' typeComplementaire defaults to Aucune, but parametres is not instantiated and stays Nothing
    ''' until assigned.
    ''' </summary>
    Public Class infosComplementaireStr
        Public typeComplementaire As typeComplementaireEnum = typeComplementaireEnum.Aucune
        Public possedeDesDroitsComplementairesADateRefAMCb As Boolean = False
        Public parametres As parametresComplementaireStructure
    End Class

    ''' <summary>
    ''' immatriculationNIR and referencehorsdroitsAMO start True, the other flags False.
    ''' infosComplementaire is Nothing until assigned.
    ''' </summary>
    Public Class retourMiseAJourBeneficiaireStr
        Public enfant As Boolean = False
        Public immatriculationNIR As Boolean = True
        Public carteEnOppositon As Boolean = False
        Public typeCarteVitale As typeCarteVitaleEnum = typeCarteVitaleEnum.typeCarteVitale_Normal
        Public referencehorsdroitsAMO As Boolean = True
        Public dateDebutDroits As String = ""
        Public dateFinDroits As String = ""
        Public infosComplementaire As infosComplementaireStr
        Public dateDeReferenceAMO As Date
        Public estContratCMU_140 As Boolean = False
    End Class

    ''' <summary>
    ''' wsnapmut is only a DAO.Recordset reference: this class neither opens nor closes it, so its
    ''' lifetime belongs to whoever assigns it.
    ''' </summary>
    Public Class parametresPositionnementTiersPayant
        Public avecVitale As Boolean
        Public index_beneficiaire As Short
        Public wdref As Date
        Public wsnapmut As DAO.Recordset
        Public complementaire_indiquee As Boolean
        Public pas_de_tiers_payant_complementaire As Boolean
        Public ald As Boolean
        Public medecin_referent As Boolean
        Public mutuelleAnnulee As Boolean
        Public accidentDeTravail As Boolean
    End Class

    ''' <summary>
    ''' ancienIndexAmo starts at -1, below any array index, and ancienMedecinTraitant starts True,
    ''' unlike the other flags.
    ''' </summary>
    Public Class parametresDifferencesADRStructure
        Public recupereDonnnesDeCarteVitale As Boolean = False
        Public forcerComparaisonOk As Boolean = False
        Public nomDeFamille As String = ""
        Public nomUsuel As String = ""
        Public prenom As String = ""
        Public qualite As String = ""
        Public ancienMedecinTraitant As Boolean = True
        Public regime As String = ""
        Public caisse As String = ""
        Public centre As String = ""
        Public codeGestion As String = ""
        Public situationParticuliere As String = ""
        Public identAncienneMut As String = ""
        Public ancienIndexAmo As Integer = -1
        Public ancienAld As String = ""
        Public ancienneSituation As String = ""
    End Class

    ''' <summary>
    ''' Every field is a string initialised to "", including period values such as debutMutuelle,
    ''' finMutuelle and finDroits, which are therefore kept as text.
    ''' </summary>
    Public Class parametresADRStructure
        Public nomDeFamille As String = ""
        Public nomUsuel As String = ""
        Public prenom As String = ""
        Public qualite As String = ""
        Public regime As String = ""
        Public caisse As String = ""
        Public centre As String = ""
        Public adresseLigne1 As String = ""
        Public adresseLigne2 As String = ""
        Public contratMutuelle As String = ""
        Public garantiesMutuelle As String = ""
        Public indicateur_de_traitement_mutuelle As String = ""
        Public aiguillageSTS As String = ""
        Public debutMutuelle As String = ""
        Public finMutuelle As String = ""
        Public finDroits As String = ""
        Public libelleVitale As String = ""
    End Class

    ''' <summary>
    ''' etat_accident and etat_ald have no initializer, so they start at 0, which is Non_defini in
    ''' both enums. Flags without an initializer start False.
    ''' </summary>
    Public Class parametresVitaleStructure
        Public utiliseAdrPourMutuelle As Boolean
        Public contratACS_TP_SOCIAL_AMO As Boolean
        Public pas_de_tiers_payant_part_complementaire As Boolean
        Public contrat_ald As Boolean
        Public complementaire_indiquee As Boolean
        Public conventionMedecinReferent As Boolean
        Public creationPatient As Boolean
        Public miseAJourPatient As Boolean
        Public etat_accident As etatAccident
        Public etat_ald As etatAld
        Public aldParActe As Boolean = False
        Public tpAmo As Boolean = False
        Public tpAmc As Boolean = False
        Public AME As Boolean = False
        Public DRE As Boolean = False
        Public accident_de_travail As Boolean = False
        Public regimeAt08 As Boolean
    End Class

    ''' <summary>
    ''' droits_mutuelle starts as Nothing, and etat_accident is explicitly Non_defini (0).
    ''' </summary>
    Public Class parametresDegradeStructure
        Public conventionMedecinReferent As Boolean
        Public etat_accident As etatAccident = etatAccident.Non_defini
        Public useDifferencesGenerales As Boolean
        Public useDifferencesMutuelle As Boolean
        Public droits_mutuelle As DAO.Recordset = Nothing
        Public tpAmo As Boolean = False
        Public tpAmc As Boolean = False
        Public AME As Boolean = False
        Public DRE As Boolean = False
        Public TLA As Boolean = False
        Public SMG As Boolean = False
        Public dechargement_TLA_fait As Boolean = False
    End Class

    ''' <summary>
    ''' VBFixedArray(19) fixes the size only for VB file I/O and allocates nothing, so benef and
    ''' cbenef stay Nothing until Initialize runs.
    ''' </summary>
    Public Structure cartevitale
        Dim assure As Structures_publiques_services.SSVBloc
        Dim amofamille As Structures_publiques_services.SSVBloc
        Dim accidenttravail As Structures_publiques_services.SSVBloc
        <VBFixedArray(19)> Dim benef() As Structures_publiques_services.SSVBloc
        <VBFixedArray(19)> Dim cbenef() As complementbeneficiaire140
        Dim orgadest As String
        Dim centreinfo As String
        ''' <summary>
        ''' ReDim to upper bound 19 gives 20 slots, matching VBFixedArray(19). Calling it again
        ''' discards the existing entries, because ReDim without Preserve reallocates.
        ''' </summary>
        Public Sub Initialize()
            ReDim benef(19)
            ReDim cbenef(19)
        End Sub
    End Structure

    ''' <summary>
    ''' nomUsuel is the only string here without an initializer, so it starts as Nothing while the
    ''' others start as "".
    ''' </summary>
    Public Class infosGeneralesPatient
        Public nomFamille As String = ""
        Public nomUsuel As String
        Public prenom As String = ""
        Public adresse_ligne1 As String = ""
        Public intituleAdresse As String = ""
        Public rue As String = ""
        Public adresse_ligne4 As String = ""
        Public adresse_ligne5 As String = ""
        Public codePostal As String = ""
        Public ville As String = ""
        Public dateDeNaissance As String = ""
        Public rang As String = ""
        Public qualite As String = ""
        Public regime As String = ""
        Public caisse As String = ""
        Public centre As String = ""
        Public code_gestion As String = ""
        Public type_identification As String = ""
        Public num_ss As String = ""
        Public codeAld As String = ""
        Public codeSituation As String = ""

        'M306-FA2
        Public type_carte_vitale As String = ""
        Public numeroSerieVitale As String = ""
        Public codeSituationParticuliere As String = ""

        Public DroitsAMO As Boolean = False
        Public dateFinDroitsAMO As String = ""
    End Class

    ''' <summary>
    ''' mutuelles and permuts are unallocated (Nothing) and nbPerMutuelle starts at 0. numAdherent
    ''' and every string declared after it also start as Nothing.
    ''' </summary>
    Public Class infosComplementairesBase
        Public Num_OrganismeComplementaire As String = ""
        Public ServiceSTS As String = ""
        Public Mode_AMC As String = ""
        Public PieceJustificative As String = ""
        Public Garanties As String = ""
        Public Type_AMC As String = ""
        Public IndicateurDeTraitement As String = ""
        Public AiguillageSTS As String = ""
        Public Debut As String = ""
        Public Fin As String = ""
        Public nbPerMutuelle As Integer = 0
        Public mutuelles As Structures_publiques_services.SSVBloc()
        Public permuts As Structures_publiques_services.SSVBloc()
        Public numAdherent As String

        'Infos AMC
        Public noAssureAMC As String
        Public domaineAMC As String
        Public routageAMC As String
        Public hotegestionnaireAMC As String

        Public conventionreferent As String
        Public num_complementaire_EDI As String
    End Class

    ''' <summary>
    ''' Every string field starts as Nothing and identPatient as 0; the module's patient array holds
    ''' instances of this class.
    ''' </summary>
    Public Class donnpatass
        Public identPatient As Integer
        Public nom As String
        Public prenom As String
        Public nomUtilise As String
        Public nomNaissance As String
        Public prenomUtilise As String
        Public nomass As String
        Public prenomass As String
        Public sexe As String
        Public adresse As String
        Public cp As String
        Public ville As String
        Public datenais As String
        Public numeroimm As String
        Public qualite As String
        Public typident As String
        Public datefindroits As String
        Public datefincentpcent As String
        Public libellecv As String
        Public regime As String
        Public patient_tla As Boolean
        Public medecinReferent As String
        Public auto_trans_MSS_pat As Boolean
        Public auto_trans_MSS_med As Boolean
    End Class

    ''' <summary>
    ''' Each SSVBloc array is declared without a size and is Nothing until sized, with a Short count
    ''' next to each. rufcomp is a single block, not an array.
    ''' </summary>
    Public Structure complementbeneficiaire140
        Dim presencegroupe105 As Boolean ''ce bool est a false dans la detection de la carte
        'maintenant permettant de savoir que daans le benficcaire il avait une erreur
        'mais ce group est maintenant toujours géré po comme avant
        Dim nbperdamo As Short
        Dim perdamo() As Structures_publiques_services.SSVBloc
        Dim nbpercc As Short
        Dim percc() As Structures_publiques_services.SSVBloc
        Dim nbmutuelle As Short
        Dim mutuelle() As Structures_publiques_services.SSVBloc
        Dim nbpermutuelle As Short
        Dim perdmut() As Structures_publiques_services.SSVBloc
        Dim nbdonneescomp As Short
        Dim donneescomp() As Structures_publiques_services.SSVBloc
        Dim nbrufcomp As Short
        Dim rufcomp As Structures_publiques_services.SSVBloc
    End Structure

    Public Enum etatCarteVitale
        CarteVitale_Ok
        CarteVitale_NonPresente
        CarteVitale_Relue
    End Enum

    ''' <summary>
    ''' Aliases share 0, 1 and 2, while manquant (3) and enAttente (4) are new explicit values.
    ''' Because several names map to each of 0 to 2, ToString may return any of them.
    ''' </summary>
    Public Enum etatAccident
        Non_defini
        Non_accident
        En_accident
        ' Names of the care-sheet engine (021)
        nonSaisie = Non_defini
        non_renseigne = Non_defini
        accidentDuTravail = En_accident
        accident_du_travail = En_accident
        nonAccident = Non_accident
        pas_un_accident_du_travail = Non_accident
        ' Names Teltarex (001) uses
        manquant = 3
        enAttente = 4
    End Enum

    ''' <summary>
    ''' Follows the same scheme as etatAccident: 0 Non_defini, 1 Non_ald, 2 En_ald, aliases on those
    ''' three, then 3 and 4 explicit.
    ''' </summary>
    Public Enum etatAld
        Non_defini
        Non_ald
        En_ald
        ' Names of the care-sheet engine (021): not answered, yes, no
        alDPasSaisi = Non_defini
        pas_renseigne = Non_defini
        alDSaisi = En_ald
        aldCritereDetresse = En_ald
        alDPasENRapport = Non_ald
        pasEnAld = Non_ald
        ' Names Teltarex (001) uses
        manquant = 3
        enAttente = 4
    End Enum

    ''' <summary>
    ''' Structure fields cannot have initializers, so every string in a default instance is Nothing.
    ''' </summary>
    Public Structure patientcreationxml
        Dim assurenom As String
        Dim assureprenom As String
        Dim assureadresse As String
        Dim assurecp As String
        Dim assureville As String
        Dim assuresecu As String
        Dim assureclesecu As String
        Dim assureregime As String
        Dim assurecaisse As String
        Dim assurecentre As String
        Dim assuregestion As String
        Dim assuremutuelle As String
        Dim assureadherent As String
        Dim assurefindroits As String

        Dim beneficiairenom As String
        Dim beneficiaireprenom As String
        Dim beneficiaireadresse As String
        Dim beneficiairecp As String
        Dim beneficiaireville As String
        Dim beneficiairedatenaissance As String
        Dim beneficiairequalite As String
        Dim beneficiairetypeimmat As String
        Dim beneficiaireranggem As String
        Dim beneficiairelibellevitale As String
    End Structure

    Public Structure organismeAt
        Dim numeroOrganisme As String
        Dim cleNumeroOrganisme As String
        Dim numeroAt As String
        Dim dateAt As String
    End Structure

End Module
