Option Compare Text

Imports Teleservices.Structures_publiques_services

Namespace ZenveLio

''' <summary>
''' Stored care sheets and batches: the recordset of the sheets shown by the screens, the batch
''' states (ENVOI_LOT.ENV_ETAT), the selection options and the lists the screens fill.
''' </summary>
Public Module structures_publiques_fse

    ''' <summary>
    ''' Care sheets (stockage_DES) listed by the sheet screens.
    ''' </summary>
    Public rsfse As DAO.Recordset

    ''' <summary>
    ''' State of a batch, as stored in ENVOI_LOT.ENV_ETAT (the SQL of the purge and of the
    ''' transmission names 1, 3, 4, 5 and 7).
    ''' </summary>
    Public Enum EtatLot
        ETATLOT_ENCOURS = 0
        ETATLOT_AENVOYER = 1
        ETATLOT_DIFFERE = 2
        ETATLOT_ENVOYE = 3
        ETATLOT_ARLRECU = 4
        ETATLOT_ENVOIEC = 5
        ETATLOT_ATRAITERMANUELLEMENT = 6
        ETATLOT_TRAITEMANUELLEMENT = 7
        ' The same states under the names of the host's accounting tree (001 frmcompta_fse.vb:554-641):
        ' being built, to send, waiting (deferred), sent, acknowledged, sending, manual handling.
        cps_arl = ETATLOT_ENCOURS
        transf_cps_envoi = ETATLOT_AENVOYER
        cree = ETATLOT_DIFFERE
        acquitte = ETATLOT_ENVOYE
        ar_refus = ETATLOT_ARLRECU
        E_Inconnu = ETATLOT_ENVOIEC
        atraiter_manuel = ETATLOT_ATRAITERMANUELLEMENT
        traite_manuellement = ETATLOT_TRAITEMANUELLEMENT
    End Enum

    ''' <summary>
    ''' Mode of the care sheet being made, as the host sets it (setModeFseEnCours) and tests it
    ''' (001 frmiris.ChargementEcran, frmiris.MajBoutons, communTeltarex.InitGenerale, ssv_ecrans.InitPatient). Indefini (0): no sheet.
    ''' The names come from the host's callers; several of them name the same mode.
    ''' </summary>
    Public Enum eMode_fse
        Indefini = 0
        mode_aucune_FSE = 0
        avantdebut = 0
        Teletransmission = 1
        FSE = 1
        securise = 1
        vitale = 1
        eSesamVitale = 1
        modeFseSesam = 1
        fse_numerique = 1
        mode_facturation_fse = 1
        FSE_Degradee = 2
        degrade = 2
        FSE_Papier = 3
        Papier = 3
        FSE_VISITE = 4
        POSTPAYE = 5
        ACS = 6
        sans_vitale = 7
        sansvitale = 7
        Desynchronise = 8
        eSesamVitale_MT_BlocNote = 9
        eSesamVitale_Securecard = 10
        fseAmoAmc = 11
        iris = 12
        choisieParSecretaire = 13
        MiseEnInstance = 14
        Applicative = 15
        Scan = 16
        destruction = 17
    End Enum

    ''' <summary>
    ''' State of the sheet being made, for its label in the host (001 frmconsult.FseEtCotation.vb:48), on the
    ''' same scale as getModeFseEnCours.
    ''' </summary>
    Public Enum EtatGlobalFSE
        Encours = 0
        Signee = 1
        Degradee = 2
        Papier = 3
        Atransmettre = 4
        FseSv = 7
        eDesynchro = 8
    End Enum

    ''' <summary>
    ''' The CCAM detail lists of getListeChoix.
    ''' </summary>
    Public Enum typeChoixDetails
        REMBOURSEMENT_EXCEPTIONNEL
        SUPLEMENT_DE_CHARGE
        CODE_ACTIVITE
        CODE_PHASE
        MODIFICATEUR1
        MODIFICATEUR2
        MODIFICATEUR3
        MODIFICATEUR4
        JUSTIFICATIF_EXONERATION
        QUALIFICATIF_DEPENSE
        CODE_ENTENTE_PREALABLE
        CODE_REGROUPEMENT
        ASSOCIATION_NON_PREVUE
    End Enum

    Public Enum typeChoixDetailsNGAP
        JUSTIFICATIF_EXONERATION = 20
        COMPLEMENT_PRESTATION = 21
    End Enum

    ''' <summary>
    ''' One entry of a choice list: its label, its code and whether it can be picked.
    ''' </summary>
    Public Class choixDetail
        Public libelle As String = ""
        Public code As String = ""
        Public actif As Boolean

        Public Sub New(ByVal libelle As String, ByVal code As String, ByVal actif As Boolean)
            Me.libelle = libelle
            Me.code = code
            Me.actif = actif
        End Sub
    End Class

    ''' <summary>
    ''' Filters of getFeuillesDeSoins.
    ''' </summary>
    Public Class optionsSelectionFseStr
        Public pour_praticien As Integer
        Public fse_Tla As Boolean
        Public nomPatient As String = ""
        Public numSecSoc As String = ""
        Public numFse As String = ""
        Public numLot As String = ""
        Public modeRechercheLot As Short
        Public dateFse As String = ""
        Public selectionToutesFse As Boolean
        Public selectionSecuriseOuSsVitale As Boolean
        Public selectionNonSecuriseOuDegrades As Boolean
        Public selectionDesynchronisees As Boolean
        Public selectionNonSignees As Boolean
        Public selectionSignees As Boolean
        Public selectionTransEnCours As Boolean
        Public selectionTraitees As Boolean
        Public selectionRefusees As Boolean
    End Class

    ''' <summary>
    ''' A return (RSP) of a sheet, as listed by selectionRetour.
    ''' </summary>
    Public Class infosRetour
        Public identRetour As Integer
        Public dateRetour As String = ""
        Public numFse As String = ""
        Public nomPatient As String = ""
        Public prenomPatient As String = ""
        Public remarques As String = ""
    End Class

    ''' <summary>
    ''' One return line exported to Ag2035.
    ''' </summary>
    Public Structure ligneRetour
        Public idsel As Integer
        Public Type As String
        Public numFse As String
        Public patient As String
        Public prenom As String
        Public dateSoins As String
        Public regleAMO As String
        Public regleAMC As String
    End Structure

    Public Structure tPresta
        Public codePresta As String
        Public dateActe As String
    End Structure

    ''' <summary>
    ''' Extra criteria of the convention 2016 search of the sheets.
    ''' </summary>
    Public Structure parametresAvancesRecherche
        Public nirBenef As String
        Public rangNaissance As Integer
        Public regime As String
        Public caisse As String
        Public centre As String
        Public debutSoins As Date
        Public finSoins As Date
    End Structure

End Module

End Namespace
