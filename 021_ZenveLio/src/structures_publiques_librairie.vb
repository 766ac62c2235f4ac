Option Compare Text

Namespace ZenveLio

''' <summary>
''' Types and state the library shares with its host: the host interface, the entry decoding of
''' the acts (DecSP1, SP_TdecSais), the CCAM controls and forcings, the purge kinds, the returns
''' (RSP) and the options the screens exchange.
''' </summary>
Public Module structures_publiques_librairie

    ''' <summary>
    ''' The host program, set by initialiser_librairie.
    ''' </summary>
    Public interface_librairie As Formsoin_interface

    ''' <summary>
    ''' One act decoded from the entry text: its position in the text, quantity, code, price.
    ''' </summary>
    Public Structure SP_decSais
        Public pos As Short
        Public qte As Double
        Public acte_equiv As String
        Public prix_acte As Double
        Public complement_prest As String
        Public qualif_depense As String
        Public acte As String
        Public coef As String
    End Structure

    Public Structure tPosErr
        Public posDeb As Short
        Public posFin As Short
    End Structure

    Public Structure tSP_PrixPresta
        Public presta_Renamed As String
        Public prix As Double
    End Structure

    Public DecSP1() As SP_decSais
    Public NDecSP1 As Short
    Public SP_TdecSais() As SP_decSais
    Public SP_NdecSais As Short
    Public SP_NmaxDecSais As Short
    Public SP_TposErr() As tPosErr
    Public SP_NposErr As Short
    Public SP_NmaxPosErr As Short
    Public SP_NbrErr As Short
    Public SP_PrixPresta() As tSP_PrixPresta

    ''' <summary>
    ''' One CCAM control of a work line: the rule, its text and its state.
    ''' </summary>
    Public Structure tControles
        Public Regle As String
        Public Texte As String
        Public Forcable As Boolean
        Public Force As Boolean
        Public NiveauActe As Boolean
        Public Effectue As Boolean
        Public ok As Boolean
    End Structure

    ''' <summary>
    ''' A control that may be forced: the work line and control it points to.
    ''' </summary>
    Public Structure tForcages
        Public Wligne As Integer
        Public controle As Integer
        Public libelle As String
        Public Regle As String
        Public Forcable As Boolean
        Public CC_Force As Boolean
        Public CC_nbPrestas As Short
        Public CC_Prestas() As Short
    End Structure

    ''' <summary>
    ''' Last lines of the NGAP (wprest) and CCAM (wprestCCAM) work tables.
    ''' </summary>
    Public wmaxlign As Integer
    Public wmaxLignCCAM As Integer

    Public Class CCAM_ActeSelect
        Public Id As String = ""
        Public code As String = ""
        Public activite As String = ""
        Public phase As String = ""
        Public libelle As String = ""
        Public libellelong As String = ""
        Public montant As Double
        Public actePerso As String = ""
        Public frequence As String = ""
    End Class

    ''' <summary>
    ''' Kinds of data the purge removes, in the order of the purge window's list.
    ''' </summary>
    Public Enum PURGEAUTO_TYPE
        PURGEAUTO_FSE_ACC
        PURGEAUTO_FS_IRIS
        PURGEAUTO_FS_SANSVITALE
        PURGEAUTO_LOT_ACC
        PURGEAUTO_FSE_ANN
        PURGEAUTO_FSE_NON_SIGNEES
        PURGEAUTO_ARL_NR
        PURGEAUTO_RSP
        PURGEAUTO_ERREURS_TRAIT
        PURGEAUTO_ANR_SERVICE
        PURGEAUTO_RETOURS_TRAIT
        PURGEAUTO_RETOURS
        PURGEAUTO_TIERS
        PURGEAUTO_ACTES
        PURGEAUTO_MAX
        ' Every SESAM-Vitale purge at once, as the host asks it (001 frmcompta_fse.vb:1176)
        PURGER_SESAM_VITALE = PURGEAUTO_MAX
    End Enum

    Public Enum PURGEAUTO_DUREE
        PURGEAUTO_DUREE_90j
        PURGEAUTO_DUREE_6m
        PURGEAUTO_DUREE_1a
        DUREE_365jours = PURGEAUTO_DUREE_1a
        PURGEAUTO_DUREE_18m
        PURGEAUTO_DUREE_2a
        PURGEAUTO_DUREE_3a
        PURGEAUTO_DUREE_4a
        PURGEAUTO_DUREE_5a
    End Enum

    ''' <summary>
    ''' One payment return (RSP) as handed to the host.
    ''' </summary>
    Public Class RSPInfos
        Public identRsp As Integer
        Public RSPregime As String = ""
        Public RSPcaisse As String = ""
        Public RSPcentre As String = ""
        Public RSPemetteur As String = ""
        Public RSPdestinataire As String = ""
        Public RSParchivage As String = ""
        Public RSPdevise As String = ""
        Public RSPdatecomptable As Date
        Public RSPlibellevir1 As String = ""
        Public RSPlibellevir2 As String = ""
        Public RSPpayeur As String = ""
        Public RSPtyperetour As String = ""
        Public RSPlieuexecution As String = ""
        Public RSPcomplementfacture As String = ""
        Public RSPlot As String = ""
        Public RSPdatecreationlot As String = ""
        Public RSPtypefacturePS As String = ""
        Public RSPdatefacturation As String = ""
        Public RSPtraitementAMC As String = ""
        Public RSPNatureass As String = ""
        Public RSPimmatass As String = ""
        Public RSPcleimmatass As String = ""
        Public RSPnomass As String = ""
        Public RSPnomusageass As String = ""
        Public RSPprenomass As String = ""
        Public RSPNIRindiv As String = ""
        Public RSPcleNIRindiv As String = ""
        Public RSPbendnaiss As String = ""
        Public RSPbenrnaiss As String = ""
        Public RSPbennom As String = ""
        Public RSPbenprenom As String = ""
        Public RSPbenunitegest As String = ""
        Public RSPnompatient As String = ""
        Public RSPprenompatient As String = ""
        Public RSPassure As String = ""
        Public RSPmandataire As String = ""
        Public RSPnumFacture As String = ""
        Public RSPnorme As String = ""
        Public RSPdatedessoins As String = ""
        Public RSPdatefinsoins As String = ""
        Public RSPdateprescription As String = ""
        Public RSPident261 As Integer
        Public RSPident294 As Integer
        Public RSPmontantforfait As Double
        Public RSPtotalMontantAmo As Double
        Public RSPtotalMontantComp As Double
        Public RSPtotalMontantPaye As Double
        Public RSPtabdre() As String
    End Class

    Public Class tPatientInfos
        Public patientOk As Boolean
        Public nom_assure As String = ""
        Public prenom_assure As String = ""
        ''' <summary>The patient's scheme, fund and centre (001 Interface_pour_library_transCAM_entree.vb:915).</summary>
        Public regime As String = ""
        Public caisse As String = ""
        Public centre As String = ""
    End Class

    ''' <summary>
    ''' CPS situation chosen (index), and the wait after the reader, in seconds.
    ''' </summary>
    Public ecccps As Short
    Public tempsattentelongapreslecteur As Integer
    Public res As Short
    Public widentct As Integer

    ''' <summary>
    ''' Grid printing: next page requested, printing cancelled, reprint under way.
    ''' </summary>
    Public mi_pagesuivante As Boolean
    Public mi_abandon As Boolean
    Public reimpression_en_cours As Boolean

    Public Enum imtErreurType
        aucune
        ErreurDeCommunication
    End Enum

    Public erreurIMT As imtErreurType
    Public texteErreurIMT As String = ""

    Public Enum eTypePresta
        modeNGAP
        modeCCAM
    End Enum

    Public Enum eResultatQuestionCOX
        nonPosee
        sansDepassement
        depassement
        ' The host's names (001 frmconsult.TestReseauBoutons.vb:431, ssv_ecrans.DecompNomenFse.vb:45)
        Not_Set = nonPosee
        actionDepassementOK = depassement
    End Enum

    Public resultatQuestionCOXposee As eResultatQuestionCOX

    ''' <summary>
    ''' A payment as the host hands it over to be recorded (and exported to Ag2035).
    ''' </summary>
    Public Class parametresSauvegardeReglement
        Public reference As String = ""
        Public nomCompletPatient As String = ""
        Public dateFeuilleDeSoins As String = ""
        Public regime As String = ""
        Public caisse As String = ""
        Public centre As String = ""
        Public tpAmo As Boolean
        Public tpcomp As Boolean
        Public typeReglement As String = ""
        Public libelleBanque As String = ""
    End Class

    Public Class optionsAg2035
        Public cheminAg2035_Exe As String = ""
        Public cheminLienBanques As String = ""
        Public cheminRecettes As String = ""
        Public cheminRetoursNoemie As String = ""
        Public compteRecettes As String = ""
        Public compteTpAmo As String = ""
        Public compteTpAmc As String = ""
        Public suffixeActes As String = ""
        Public optionExportActesCCAM As Double
        Public exportAutoRSP As Boolean
    End Class

    Public Class infosReglement
        Public identPaiement As String = ""
        Public dateActes As String = ""
        Public devise As String = ""
        Public montantDu As String = ""
        Public montantpaye As String = ""
        Public montantTotal As String = ""
        Public nofse As Double
        Public typeTiersPayant As String = ""
        Public patient As String = ""
    End Class

    Public Class optionsImpression
        Public orientation As Boolean
        Public margeh As String = ""
        Public margeg As String = ""
        Public police As String = ""
        Public taille As Double
    End Class

    ''' <summary>
    ''' General parameters of the base (table parametres), in the order of the parameter grid.
    ''' </summary>
    Public Enum PARAMETRES_GENERAUX
        PMSS
        TAUX_DA
        TAUX_DM
        VAL_CS
        VAL_MPC
        VAL_MCS
        VAL_MCC
        VAL_MPC_HM
        VAL_MCS_HM
        VAL_MCC_HM
        ACTE_HP
        TAUX_UNCAM
    End Enum

    Public Class PARAM_DBGRID_ligne
        Public nom As String = ""
        Public NomDansTable As String = ""
        Public valeurDefaut As String = ""
        Public Type As String = ""
        Public modifiable As Boolean
        Public LongueurMin As Integer
        Public longueurmax As Integer
        Public Obligatoire As Boolean
        Public ForcerMajuscule As Boolean
        Public valeur As String = ""
        Public ValeurInitiale As String = ""
    End Class

    ''' <summary>
    ''' The work accident chosen in the work-accident window.
    ''' </summary>
    Public Class tChoixAt
        Public premiersSoins As String = ""
        Public noacc As String = ""
        Public cleacc As String = ""
        Public dateacc As String = ""
        Public regacc As String = ""
        Public caisseacc As String = ""
        Public centacc As String = ""
    End Class

    ''' <summary>
    ''' One care sheet of a list (getListeFSE).
    ''' </summary>
    Public Class structFSE
        Public facture As String = ""
        Public noLot As String = ""
        Public praticien As String = ""
        Public patient As String = ""
        Public noSS As String = ""
        Public dateFS As String = ""
        Public mode_etat As String = ""
    End Class

    ''' <summary>
    ''' A device (appareil) of the practice, for the acts that name one.
    ''' </summary>
    Public Class tAppareil
        Public ident As String = ""
        Public libelle As String = ""
        Public discipline As String = ""
        Public modetraitement As String = ""
        Public identification As String = ""
        Public dateInstallation As String = ""
        Public Puissance As String = ""
        Public zoneimplantation As String = ""
        Public numeroordre As String = ""
    End Class

    Public apparmt As New tAppareil

    ''' <summary>
    ''' A call of the IMT and rights services: the card data of the tele-services plus the date of
    ''' reference, the callback, whether to wait for the answer and whether to call again.
    ''' </summary>
    Public Class appelAdrStructure
        Inherits Teleservices.Structures_publiques_services.appelTeleserviceStructure
        Public dateReference As Date
        Public callbackSpecifique As Teleservices.Structures_publiques_services.BasicCallbackMethode
        Public synchrone As Boolean
        Public synchronizingObject As System.Windows.Forms.Form
        Public forcerAppelDuService As Boolean
    End Class

End Module

End Namespace
