Option Compare Text

''' <summary>
''' Types and state shared by the tele-services and their hosts: the SESAM-Vitale data block, the
''' identity statuses, the host interfaces, the callbacks and the results of the services.
''' </summary>
Public Module Structures_publiques_services

    ''' <summary>
    ''' One data block of the SESAM-Vitale API: its type and its fields, Fields(0) to
    ''' Fields(FieldsCount - 1).
    ''' </summary>
    Public Structure SSVBloc
        Public Type As Integer
        Public FieldsCount As Integer
        Public Fields() As String
    End Structure

    ''' <summary>
    ''' Identity status of a patient (INS). The values are stored in the patient bases; the names
    ''' in the second column are the same statuses under the names other screens use.
    ''' </summary>
    Public Enum statutIdentite
        ProvisoireAssure = 0
        Provisoire = 0
        Recuperee = 1
        RecupereeNonVerifiee = 2
        Qualifiee = 3
        ValideOrdreI = 4
        Validee = 4
        Valide = 4
        DouteuseReq = 5
        Douteuse = 5
        Fictive = 6
        Homonymie = 7
        ID_QUALIFIEE_VALIDEE_INSI = 8
        ID_LIBEREE_SUITE_REPRISE_HISTORIQUE_INS = 9
    End Enum

    ''' <summary>
    ''' One INS of a patient: the active one first, then the former ones.
    ''' </summary>
    Public Class INS
        Public num_identifiant As String = ""
        Public cle As String = ""
        Public OID As String = ""
        Public statut As statutIdentite
        Public dateVerif As Date
    End Class

    ''' <summary>
    ''' An identity as the INSi service returns it (or as the base stores it), with its result code.
    ''' </summary>
    Public Class INDIVIDU_INS
        Public ins_histo As New List(Of INS)
        Public code As String = ""
        Public libelle As String = ""
        Public nom_naissance As String = ""
        Public nom_utilise As String = ""
        Public prenom As String = ""
        Public prenoms As String = ""
        Public sexe As String = ""
        Public DateNaissance As String = ""
        Public LieuNaissance As String = ""
        Public NirIndividu As String = ""
        Public TypeValidation As String = ""
    End Class

    Public Delegate Sub BasicCallbackMethode()
    Public Delegate Sub StringCallbackMethode(ByVal param As String)
    Public Delegate Sub DMTPrintCallBack(ByVal declaration As DeclarationMT)

    ''' <summary>
    ''' The host program, the DMP access and the patient file, set by interface_entree_TLSI.
    ''' </summary>
    Public teleservices_librairie As Teleservices_interface
    Public teleservices_lib_dmp As Teleservice_interface_acces_dmp
    Public teleservices_dossier_patient As Teleservices_interface_dossier_patient

    ''' <summary>
    ''' Document generation for tests: nothing is sent, the date names the documents made.
    ''' </summary>
    Public modeSansEnvoiPourGenerationDeTest As Boolean = False
    Public modeEchecPourGenerationDeTest As Boolean = False
    Public dateModeSansEnvoiPourGenerationDeTest As Date = Date.Now

    ''' <summary>
    ''' Type and addressee of the document being sent (DMP, MSSanté).
    ''' </summary>
    Public typeDocument As String = ""
    Public destinataireDocument As String = ""

    Public Enum statutAdrType
        pasInit
        AttenteUtilisateur
        derouleADR
        valeurs_recuperees_adr
        difference_adr_vitale
        beneficiaire_vitale_introuvable_dans_adr
        une_interrogation_non_faite
        piecejointeAdrelli
        ADRAUTOUVRANTDROIT
        forcerfse
        adrServerDown
        adr_desactivee
        Erreur
    End Enum

    Public Enum adrErreurType
        aucune
        erreur_reponse
        erreur_incoherence_CC
    End Enum

    ''' <summary>
    ''' State of the last rights acquisition (ADR).
    ''' </summary>
    Public statutAdr As statutAdrType = statutAdrType.pasInit
    Public erreurAdr As adrErreurType = adrErreurType.aucune
    Public texteErreurADR As String = ""

    Public Enum statutIMTType
        NonLancé
        EnCoursDExecution
        EnErreur
        Echec
    End Enum

    Public Enum statutIMTResult
        Aucun
        MédecinTrouvé
        MédecinNonTrouvé
        Valide
        Rafraichi
        EnErreur
    End Enum

    ''' <summary>
    ''' State of the last call to the IMT service (whether it ran) and its result.
    ''' </summary>
    Public statutIMT_exec As statutIMTType = statutIMTType.NonLancé
    Public statutIMT_result As statutIMTResult = statutIMTResult.Aucun

    ''' <summary>
    ''' The declared doctor (médecin traitant) of a patient, as the IMT service returns it.
    ''' </summary>
    Public Class MTstructure
        Public nirBeneficiaire As String = ""
        Public cleBeneficiaire As String = ""
        Public dateBeneficiaire As String = ""
        Public rangBeneficiaire As String = ""
        Public idAdeli As String = ""
        Public idPsam As String = ""
        Public idRPPS As String = ""
        Public Nom As String = ""
        Public Prenom As String = ""
        Public complement As String = ""
        Public numAddresse As String = ""
        Public repetition As String = ""
        Public typeVoie As String = ""
        Public nomVoie As String = ""
        Public codePostal As String = ""
        Public commune As String = ""
        Public pays As String = ""
        Public code As String = ""
        Public message As String = ""
        Public temps As Date
    End Class

    ''' <summary>
    ''' A declaration of the doctor (médecin traitant), sent by the service or printed as a CERFA.
    ''' </summary>
    Public Class DeclarationMT
        Public Enum DeclarationType
            TELESERVICE
            CERFA
        End Enum
        Public numDeclaration As String = ""
        Public temps As Date
        Public NIR As String = ""
        Public nom As String = ""
        Public prenom As String = ""
        Public dateNaissance As String = ""
        Public grandRegime As String = ""
        Public codeOrganisme As String = ""
        Public nomOrganisme As String = ""
        Public typeDeclaration As DeclarationType
    End Class

    ''' <summary>
    ''' An invoice to sign with the app card (ApCV): its summary, its acts (code, amount, date) and
    ''' the FSE and DRE data.
    ''' </summary>
    Public Class FactureAPCV
        Public dateFacture As Date
        Public montantFacture As Decimal
        Public montantPaye As Decimal
        Public numeroFacture As String = ""
        Public numeroAMC As String = ""
        Public donneeFSE() As Byte
        Public donneeDRE() As Byte
        Public prest As New List(Of Tuple(Of String, Double, DateTime))
    End Class

    ''' <summary>
    ''' The patient and card data a tele-service call needs, taken from the Vitale card (or the
    ''' patient file) by ServiceCommon.initialiserStructureTeleservice.
    ''' </summary>
    Public Class appelTeleserviceStructure
        Public nirAssure As String = ""
        Public cle_nir_assure As String = ""
        Public regime As String = ""
        Public code_caisse As String = ""
        Public code_centre As String = ""
        Public nir_beneficiaire As String = ""
        Public cle_nir_beneficiaire As String = ""
        Public date_certification As String = ""
        Public dateNaissance As String = ""
        Public rang As String = ""
        Public nom_usuel As String = ""
        Public nom_patronymique As String = ""
        Public prenom_beneficiaire As String = ""
        Public numserie_vitale As String = ""
        Public useVitale As Boolean = True
    End Class

    ''' <summary>
    ''' A document of the patient file, as the host describes it.
    ''' </summary>
    Public Class infosDocument
    End Class

End Module
