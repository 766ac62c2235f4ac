' Holds the one care sheet the program builds at a time: the sheet itself (facfse), its entry
' lines (saisiefse) and the formatted SESAM-Vitale blocks (fsessv), all as module-level state. The
' types are structures whose array fields start as Nothing, so each has an Initialize that sizes
' them, and the module constructor calls these in order: facfse.Initialize sizes the header arrays
' and the 202 acts, then every entry line gets its prestfac table. Because arrays are references,
' copying one of these structures copies only the array references, so the copy and the original
' share the same array contents.
Option Compare Text

Imports Teleservices.Structures_publiques_services

Namespace ZenveLio

''' <summary>
''' The care sheet being built (facfse), its entry lines (saisiefse) and the SESAM-Vitale blocks
''' formatted from them (fsessv). Entry line i lists in prestfac the indexes of its acts in
''' facfse.prest; 0 marks the end of the list. Both tables run from 0 to 201.
''' </summary>
Public Module Strfse

    ''' <summary>
    ''' Used as an upper bound, so every table sized with it has 202 elements (0 to 201):
    ''' facfse.prest, saisiefse and each line's prestfac.
    ''' </summary>
    Public Const MAX_LIGNES As Short = 201

    ''' <summary>
    ''' Care pathway of the sheet. nonDefini (the default) and non_precise are the same value.
    ''' </summary>
    Public Enum ParcoursDeSoin
        ''' <summary>
        ''' A new structure starts with this field at 0, so an unset pathway reads as nonDefini, and
        ''' any comparison with non_precise is also true because both names share the value 0.
        ''' </summary>
        nonDefini = 0
        non_precise = 0
        ''' <summary>
        ''' The members without a value count up from the one before: medecinTraitant is 1,
        ''' medecintraitantsubstitution 2 and so on up to sousMedicalisee at 14. Inserting a name in
        ''' this run moves the value of every later unnumbered member, but not the explicit ones
        ''' from 30 on.
        ''' </summary>
        medecinTraitant
        medecintraitantsubstitution
        choixurgence
        accesdirect
        choixnonconcerne
        orienteautre
        orienteparmt
        horsresidence
        medecindesarmees
        nouveautraitant
        horsparcours
        horsaccesdirect
        generalisteNouvellementInstalle
        sousMedicalisee
        ''' <summary>
        ''' Urgence is another name for choixurgence (3), so either name matches the same stored
        ''' pathway.
        ''' </summary>
        Urgence = choixurgence
        ' The host's names (001): the attending doctor himself, and the pathway codes of its
        ' lists (ssv_ecrans.MedecinParcours.vb:288-315, frmiris.MajEcran, Interface_pour_library_transCAM_entree,
        ' interface_generale_TransCAM), which no code of the engine sets.
        jeSuisMedecinTraitant = medecinTraitant
        ''' <summary>
        ''' The explicit values (30 to 32, then 40 to 51) sit apart from the counted run 0 to 14, so
        ''' they cannot collide unless that run grows past 29.
        ''' </summary>
        Coordination = 30
        ACCES_PRIVILEGIE = 31
        DEGAGEMENT_DE_RESPONSABILITE = 32
        PT = 40
        AC = 41
        SP = 42
        PI = 43
        NE = 44
        PC = 45
        AX = 46
        SO = 47
        GB = 48
        F = 49
        CPT = 50
        EX = 51
    End Enum

    ''' <summary>
    ''' Values run 0 to 4 in this order, so a prestaagenerer that was never filled reads as atd with
    ''' both amounts at 0.
    ''' </summary>
    Public Enum typeprestaagenererenum
        atd
        atl
        ddt
        dht
        dlt
    End Enum

    Public Structure couverturefse
        Public ald As String
        Public situation As String
        Public soumisparcours As Boolean
    End Structure

    Public Structure complementairemutuelle
        Public modegestion As Short
        Public typecontrat As String
        Public contrat As String
        Public contratEDI As String
        Public noAdherent As String
        Public identifiantassureAMC As String
        Public indictrt As String
        Public Routage As String
        Public hote As String
        Public domaine As String
        Public aiguillage As String
        Public typeservice As String
        Public service As String
        Public piecejustif As String
        Public nonaccordAMO As String
        Public typeconvention As String
        Public criteresecondaire As String
        Public normeretour As String
        Public desactivationSTS As Boolean
        Public referencejustif As String
        Public operateurreglement As String
        Public numeroAMC As String
        Public origineContexteConventionnel As String
    End Structure

    ''' <summary>
    ''' Header of the care sheet.
    ''' </summary>
    Public Structure identfse
        ''' <summary>
        ''' standard is 0, so dateDeReferencePartComplementaire is standard until something sets it.
        ''' </summary>
        Public Enum typeDateReferenceComplementaire
            standard
            DateDePrestation
        End Enum

        Public fsevalid As String
        ''' <summary>
        ''' Nothing until Initialize runs; Initialize gives nofse and couvfse 11 elements each (0 to
        ''' 10).
        ''' </summary>
        Public nofse() As Integer
        Public couvfse() As couverturefse
        Public nofseann As Integer
        Public datefseann As Date
        Public ACS As Boolean
        Public ACScontratTPI As String
        Public natop As Short
        Public datfse As Date
        Public nbprest As Short
        Public aldfse As String
        Public prevention As String
        Public matfse As String
        Public accfse As String
        Public acctfse As String
        Public dateaccmat As String
        Public noacc As String
        Public cleacct As String
        Public tpamo As String
        Public tpcomp As String
        Public lieuexecfse As Short
        Public carnetm As String
        Public atnbjours As String
        Public atdatefin As String
        Public datpres As String
        Public idprescripteur As String
        Public speciaprescripteur As Short
        Public idprescription As String
        Public idstructure As String
        Public nomprescrip As String
        Public noRPPS As String
        Public origine_prescription As String
        Public mttotal As Double
        Public mtdu As Double
        Public mttotsmg As Double
        Public montanttotalregle As Double
        Public mutuelleforcee As Boolean
        Public fsesansvitale As Boolean
        Public situationsansvitale As String
        Public situationssvitaleXML As String
        Public pourletla As Boolean
        Public patientmedecinreferent As Boolean
        Public topcmu As Boolean
        Public tpcoordonne As Boolean
        Public abandonpatient As Boolean
        Public actenouveaune As Boolean
        Public actionprevention As Boolean
        Public acteexoneranthorsfact As Boolean
        Public cc As complementairemutuelle
        Public justifcomp As String
        Public FormuleSTSfacture As SSVBloc
        Public DescFormuleSTSfacture As SSVBloc
        Public LibFormuleSTSfacture As SSVBloc
        ''' <summary>
        ''' Initialize gives this table one element, as it does forcageFACAMO and forcageFACAMC.
        ''' </summary>
        Public ChoixFormuleSTSfacture() As SSVBloc
        Public nbChoixFormuleSTSfacture As Short
        Public stsFormuleXML As String
        Public STSidentModule As String
        Public STSversionModule As String
        Public forcageFACAMO() As String
        Public nbforcageFACAMO As Short
        Public forcageFACAMC() As String
        Public nbforcageFACAMC As Short
        Public topMT As String
        Public IPS As String
        Public majorationok As Boolean
        Public signalementmaj As Boolean
        Public depassementok As Boolean
        Public signalementdep As Boolean
        Public modulationtaux As Boolean
        Public nomorienteur As String
        Public prenomorienteur As String
        Public nomOriente As String
        Public prenomOriente As String
        Public nom_assure As String
        Public prenom_assure As String
        Public numeroadherentmutuelle As String
        ''' <summary>
        ''' Defaults to nonDefini (0) on a fresh header, which is the same value as non_precise.
        ''' </summary>
        Public parcours_de_soins As ParcoursDeSoin
        Public panelParcoursVisible As Boolean
        Public jeSuisMedecinTraitant As Boolean
        Public autreMedecinTraitant As Boolean
        Public dateDeReferencePartComplementaire As typeDateReferenceComplementaire
        Public regime_accident_de_travail As String
        Public caisse_accident_de_travail As String
        Public centre_accident_de_travail As String
        Public en_accident_de_travail As Boolean
        Public naturePieceJointeAdr As String
        Public code_piece_justificative As Integer
        Public date_piece_justificative As String
        Public origine_piece_justificative As String
        Public montant_prise_en_charge_renseigne As Boolean
        Public codeCouvertureRenseigne As Boolean
        Public alsacemoselle As String
        Public attCmuXML As Boolean
        Public contratCompXML As String
        Public encoursXml As Boolean
        Public en_AME As Boolean
        Public en_CMU As Boolean
        Public en_dreSsFse As Boolean
        Public avec_DRE As Boolean
        Public en_SMG As Boolean
        Public SMGfse As String
        Public SMGSGSU As Boolean
        Public SMGSDNR As Boolean
        Public SMGFNR As Boolean
        Public SMGDATNR As Date
        Public SMGSDR As Boolean
        Public SMGFR As Boolean
        Public SMGDATR As Date
        Public top_m As String
        Public top_m_b As Boolean
        Public tpAmo_b As Boolean
        Public tpAmc_b As Boolean
        Public fseAnonyme As Integer
        Public fseTLA As Boolean
        Public victimeAttentat As Boolean
        Public actes_en_serie As Boolean
        Public autreSituationDeMigrant As Boolean
        Public avance_de_frais As Boolean
        Public benevole As Boolean
        Public salarie As Boolean
        Public _100_medecin_sncf As Boolean
        Public avecAdr As Boolean
        Public avecAdrMutuelle As Boolean
        Public avecAPCV As Boolean
        Public avecOct As Boolean
        Public mode_degrade As Boolean
        Public mode_desynchro As Boolean
        Public mode_sansVitale As Boolean
        Public mode_securisee As Boolean
        Public date_fse_ok As Boolean
        Public croix_a_imprimer() As Boolean
        ''' <summary>
        ''' A reference field: copying the header copies the reference, so both copies point at the
        ''' same timer object.
        ''' </summary>
        Public timerLectureVitale As Windows.Forms.Timer

        ''' <summary>
        ''' Structures get no automatic setup of their arrays, so this must be called before the
        ''' arrays are used; facture.Initialize calls it. ReDim without Preserve discards anything
        ''' already stored, so calling it again clears these tables.
        ''' </summary>
        Public Sub Initialize()
            ReDim nofse(10)
            ReDim couvfse(10)
            ' 16 print marks (0 to 15).
            ReDim croix_a_imprimer(15)
            ReDim ChoixFormuleSTSfacture(0)
            ReDim forcageFACAMO(0)
            ReDim forcageFACAMC(0)
        End Sub
    End Structure

    Public Structure tableaumodificateursCCAM
        Public modAMO() As String
        Public modAMC() As String

        ''' <summary>
        ''' Five modifiers (0 to 4) for each of the AMO and AMC tables.
        ''' </summary>
        Public Sub Initialize()
            ReDim modAMO(4)
            ReDim modAMC(4)
        End Sub
    End Structure

    ''' <summary>
    ''' An act generated by the rules of another act (ATD, ATL, DDT, DHT, DLT supplements).
    ''' </summary>
    Public Structure prestaagenerer
        Public typepresta As typeprestaagenererenum
        Public montantfacture As Double
        Public baseremb As Double
    End Structure

    ''' <summary>
    ''' One billed act. presta and presta_Renamed are one field under two names.
    ''' </summary>
    Public Structure prestation_facturee
        ''' <summary>
        ''' The presta property reads and writes this field, so a value set through either name is
        ''' seen through the other.
        ''' </summary>
        Public presta_Renamed As String
        Public complementp As String
        Public quantite As Double
        Public coefficient As Double
        Public prixunitaire As Double
        Public qualifdep As String
        Public naturemajo As String
        Public montantpaye As Double
        Public tauxremb As Short
        Public tauxabat As Short
        Public codjustif As Short
        Public codjustifCCAM As String
        Public baseremb As Double
        Public rembamo As Double
        Public rembcomp As Double
        Public rembcompforce As Boolean
        Public denombrement As Short
        Public rmo As String
        Public ep As String
        Public datep As String
        Public diviseur As Double
        Public actedetail As String
        Public detaildent As String
        Public ald As String
        Public prestaCCAM As Boolean
        Public extensionCCAM As String
        Public activiteCCAM As String
        Public phasetraitementCCAM As String
        Public associationCCAM As String
        Public remboursementexceptionnelCCAM As String
        Public supplementchargeCCAM As String
        Public DonneesCCAM As String
        Public regroupementCCAM As String
        Public modCCAM As tableaumodificateursCCAM
        Public baserembthAMO As Double
        Public baserembhorsforfait As Double
        Public montantpersonnelpresta As Double
        Public topexofacture As String
        Public forcageCCAM() As String
        Public nbforcageCCAM As Short
        Public forcageAMO() As String
        Public nbforcageAMO As Short
        Public forcageAMC() As String
        Public nbforcageAMC As Short
        Public forcageacteNGAP() As String
        Public nbforcageacteNGAP As Short
        Public FormuleSTSacte As SSVBloc
        Public DescFormuleSTSacte As SSVBloc
        Public LibFormuleSTSacte As SSVBloc
        Public ChoixFormuleSTSacte() As SSVBloc
        Public nbChoixFormuleSTSacte As Short
        ''' <summary>
        ''' Six flags (0 to 5); wdonneeforcee in ligneworkCCAM has the same size.
        ''' </summary>
        Public donneeforcee() As Boolean
        Public forcagePlafondDesHonoraires As Boolean
        Public soumisparcours As Boolean
        Public mtm As Double
        Public rsmg As Boolean
        Public SMGRMT As Double
        ''' <summary>
        ''' One element after Initialize.
        ''' </summary>
        Public prestaauto() As prestaagenerer
        Public num_prestation As Integer

        Public Property presta As String
            Get
                Return presta_Renamed
            End Get
            Set(value As String)
                presta_Renamed = value
            End Set
        End Property

        ''' <summary>
        ''' modCCAM is a structure field, so calling its Initialize here sizes the arrays of this
        ''' act's own copy.
        ''' </summary>
        Public Sub Initialize()
            modCCAM.Initialize()
            ReDim forcageCCAM(0)
            ReDim forcageAMO(0)
            ReDim forcageAMC(0)
            ReDim forcageacteNGAP(0)
            ReDim ChoixFormuleSTSacte(0)
            ReDim donneeforcee(5)
            ReDim prestaauto(0)
        End Sub
    End Structure

    ''' <summary>
    ''' Work line of the NGAP checks (wprest): wnoprestfac is the index of the act in facfse.prest.
    ''' </summary>
    Public Structure lignework
        Public wnoprestfac As Short
        Public wqualifdep As String
        Public wcomplementp As String
        Public wmontantpaye As Double
        Public wrmo As String
        Public wep As String
        Public wcodjustif As Short
        Public wdatep As String
        Public wdetaildent As String
        Public wdenombrement As Short
    End Structure

    ''' <summary>
    ''' Work line of the CCAM checks (wprestCCAM). tControles and tControles_Renamed are one table
    ''' of 43 controls (0 to 42) under two names.
    ''' </summary>
    Public Structure ligneworkCCAM
        Public wnoprestfac As Short
        Public wacteCCAM As String
        Public wactiviteCCAM As String
        Public wphasetraitementCCAM As String
        Public wassociationCCAM As String
        Public wremboursementexceptionnelCCAM As String
        Public wsupplementchargeCCAM As String
        Public wregroupementCCAM As String
        Public wextensionCCAM As String
        Public wDonneesCCAM As String
        Public wmodCCAM As tableaumodificateursCCAM
        Public wcodjustifCCAM As String
        Public wqualifdep As String
        Public wcomplementp As String
        Public wrmo As String
        Public wep As String
        Public wdatep As String
        Public wdetaildent As String
        Public wmontantpaye As Double
        Public wbaseremb As Double
        Public wbaserembthAMO As Double
        Public wbaserembhorsforfait As Double
        Public wmontantpersonnelpresta As Double
        Public wprixunitaire As Double
        Public wtauxremb As Short
        Public wrembamoforce As Double
        Public wdonneeforcee() As Boolean
        Public tControles_Renamed() As Global.ZenveLio.structures_publiques_librairie.tControles

        ''' <summary>
        ''' The getter hands back the same array as tControles_Renamed, not a copy, so changes made
        ''' to its elements through either name reach the same storage; assigning the property
        ''' replaces the whole table.
        ''' </summary>
        Public Property tControles As Global.ZenveLio.structures_publiques_librairie.tControles()
            Get
                Return tControles_Renamed
            End Get
            Set(value As Global.ZenveLio.structures_publiques_librairie.tControles())
                tControles_Renamed = value
            End Set
        End Property

        ''' <summary>
        ''' Sizes the flags and the control table; wmodCCAM is initialised first, as in
        ''' prestation_facturee.
        ''' </summary>
        Public Sub Initialize()
            wmodCCAM.Initialize()
            ReDim wdonneeforcee(5)
            ReDim tControles_Renamed(42)
        End Sub
    End Structure

    ''' <summary>
    ''' The care sheet: header, acts, the two SMG acts and the work lines of the checks.
    ''' </summary>
    Public Structure facture
        Public ident As identfse
        Public prest() As prestation_facturee
        Public prestSMGR As prestation_facturee
        Public prestSMGNR As prestation_facturee
        Public wprest() As lignework
        Public wprestCCAM() As ligneworkCCAM

        ''' <summary>
        ''' Order: the header, then each act with its own arrays, then the two SMG acts, then one
        ''' line in each work table. lignework has no array fields, so wprest(0) needs no
        ''' Initialize, while wprestCCAM(0) does.
        ''' </summary>
        Public Sub Initialize()
            ident.Initialize()
            ReDim prest(MAX_LIGNES)
            ' All 202 acts are initialised; any act left out would keep Nothing in its forcage,
            ' formula and prestaauto tables.
            For i As Integer = 0 To MAX_LIGNES
                prest(i).Initialize()
            Next
            prestSMGR.Initialize()
            prestSMGNR.Initialize()
            ReDim wprest(0)
            ReDim wprestCCAM(0)
            ' Only element 0 gets its arrays; an element added to wprestCCAM later starts with
            ' wmodCCAM, wdonneeforcee and tControles_Renamed set to Nothing until its own
            ' Initialize runs.
            wprestCCAM(0).Initialize()
        End Sub
    End Structure

    Public Structure executant
        Public numident As String
        Public cleident As String
        Public specia As String
        Public zonetarif As String
        Public condexer As String
        Public codeconv As String
        Public RPPS As String
        Public structure_Renamed As String
        Public nomExecutant As String
    End Structure

    ''' <summary>
    ''' One entry line of the sheet (a date, an act text and the acts it gives).
    ''' </summary>
    Public Structure lignesaisie
        Public datesaisie As String
        Public prestasaisie As String
        Public complementp As String
        Public ordo As String
        Public prescri As String
        Public mthono As String
        Public depass As String
        Public fraisid As String
        Public fraisikn As String
        Public fraisikm As String
        Public totaldu As String
        ''' <summary>
        ''' Because 0 ends the list, act 0 of facfse.prest can never be named here, so the listed
        ''' indexes start at 1. With 202 slots, a line can name at most 201 acts and still keep a 0
        ''' after them.
        ''' </summary>
        Public prestfac() As Short
        Public appasaisi As Short
        Public ald As String
        Public wald As String
        ''' <summary>"O" when the line's acts relate to the ALD protocol (001 ssv_ecrans.EnregistrementFse.vb:212).</summary>
        Public aldfse As String
        Public couvertureligne As couverturefse
        Public executantligne As executant
        Public lieuexercice As String
        Public identreseau As String
        Public lieuexec As Short
        Public wlieuexec As Short
        Public preventioncommune As Boolean
        Public cpreventionc As String

        ''' <summary>
        ''' A freshly sized prestfac is all zeros, so a new line lists no acts: its first slot is
        ''' already the end mark.
        ''' </summary>
        Public Sub Initialize()
            ReDim prestfac(MAX_LIGNES)
        End Sub
    End Structure

    ''' <summary>
    ''' The one sheet in progress; its arrays exist only after the module constructor has run
    ''' facfse.Initialize.
    ''' </summary>
    Public facfse As facture
    ''' <summary>
    ''' Declares 202 lines whose prestfac tables are Nothing until the constructor loop sizes them.
    ''' </summary>
    Public saisiefse(MAX_LIGNES) As lignesaisie
    ''' <summary>
    ''' Starts with one block once the constructor has run.
    ''' </summary>
    Public fsessv() As SSVBloc

    ''' <summary>
    ''' Current entry line, and the line and act being stored.
    ''' </summary>
    Public indc As Short
    Public indsto1 As Short
    Public indsto2 As Short
    Public indsto As Short
    Public indpfse As Short

    Public totalcompfac As Double
    Public globtotalao As Double
    Public medecin_sncf As Integer
    Public imprime_1032 As Integer
    Public speciaprescri100 As Integer
    Public speciaprescriRATP As Integer

    ''' <summary>
    ''' The module constructor runs once, before the first use of any member of the module. Nothing
    ''' here runs again, so starting a new sheet needs its own calls to the Initialize methods.
    ''' </summary>
    Sub New()
        facfse.Initialize()
        ' Each of the 202 entry lines gets its prestfac table; a line skipped here would make any
        ' read of prestfac fail on Nothing.
        For i As Integer = 0 To MAX_LIGNES
            saisiefse(i).Initialize()
        Next
        ReDim fsessv(0)
    End Sub

End Module

End Namespace
