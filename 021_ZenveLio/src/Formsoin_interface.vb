' Declares the members an implementing class must supply so other code can call it through this
' interface rather than through its concrete type. The members are independent Subs and Functions,
' separated only by blank lines. The interface holds no state and sets no call order. Types come
' unqualified through the structures_publiques_librairie import, or qualified through the
' Teleservices, structures_publiques_xml, Stockage and DAO namespaces.
Imports ZenveLio.structures_publiques_librairie

Namespace ZenveLio
Public Interface Formsoin_interface

    Sub voirenregpartiel()

    Sub chdonfds()
    Sub loadrecto()
    Sub majongpat()
    Function reinitparcours() As Integer

    Sub maj_donnees_patient()

    Sub rechargelistemt()
    Function geretopparcours() As Integer
    ''' <summary>
    ''' Because reinit is ByRef, an implementation can overwrite the caller's variable as well as
    ''' return an Integer; callers that omit reInitValeurParcours pass False.
    ''' </summary>
    Function gereaffichageparcours(ByRef reinit As Integer, Optional reInitValeurParcours As Boolean = False) As Integer
    ''' <summary>
    ''' The first three parameters are ByRef Object, so they accept any value late-bound and can be
    ''' reassigned for the caller, while mi_fichierini is passed by value.
    ''' </summary>
    Sub affichemessage(ByRef message As Object, ByRef titre As Object, ByRef erreur As Object, ByVal mi_fichierini As String)

    Sub charger_sup_assure()
    Sub recharge_complementaire_de_facture_controlechampsfse()

    Sub demanderCodePinDemarrage()
    Function demanderCodePinSimple() As Boolean

    Sub montrerLogTransmission(ByVal message As String, ByVal logfenoption As Boolean)
    Sub montrerApercu()
    Sub fermerApercu()
    Sub montrerControleCompletCCAM()

    Sub reinitialiserMontant()
    Sub initNouFds_formsoin()
    Sub mise_a_jour_ligne_prestation_charger_fse_brouillon(ByVal ligne As Integer)
    Sub miseAJourTotal_Fse()
    ''' <summary>
    ''' rscor and numOc are ByRef, so the implementation may move or replace the caller's recordset
    ''' reference and write back numOc alongside the Integer result.
    ''' </summary>
    Function afficheChoixConventionOC_Separe(ByRef rscor As DAO.Recordset, ByRef numOc As String) As Integer
    ''' <summary>
    ''' Same ByRef pattern as afficheChoixConventionOC_Separe, with regime_caisse_centre also
    ''' writable by the implementation.
    ''' </summary>
    Function afficheChoixConventionOC_Unique(ByRef rscor As DAO.Recordset, ByRef regime_caisse_centre As String, ByRef numOc As String) As Integer
    Sub visualiser_ARL()
    Sub visualiser_alertes()
    Sub affiche_options_nouveau_praticien()
    Sub fenetre_importation_fichier_complementaire(ByVal fichier As String, ByVal fichier_convention As Boolean)
    ''' <summary>
    ''' contrat is ByRef, so the caller's contract string may be changed before the Boolean result
    ''' is returned.
    ''' </summary>
    Function gerer_contrat_complementaire_convention_non_trouvee(ByRef contrat As String, ByVal fseEnrichie As Boolean) As Boolean

    Sub affiche_envoi_auto()
    Sub affiche_choix_situation_remplacement_praticien()

    Sub STS_OuvrirEcran()
    Sub AfficherErreursTransmission()
    Sub demandeCodePinTLA()

    ''' <summary>
    ''' All three parameters are optional, so a plain call with no arguments is valid and passes
    ''' False and two default strings.
    ''' </summary>
    Sub affiche_parametres_complementaires(Optional rechargerComplementaire As Boolean = False, Optional contrat As String = "", Optional routage As String = "")
    Sub avant_reimpression_fse()
    Function choix_imprimante() As Short
    ''' <summary>
    ''' cheminFichier is optional, so callers may pass only the number.
    ''' </summary>
    Sub imprimerFeuilleDeSoins(ByVal noFse As Integer, Optional cheminFichier As String = "")
    ''' <summary>
    ''' Identity and names arrive by value, and the result is a tPatientInfos value.
    ''' </summary>
    Function recupereInfosPatientImpression(ByVal identPatient As Integer, ByVal nomPatient As String, ByVal prenomPatient As String) As tPatientInfos
    Sub TransImpressionFacture(ByVal nofact As Integer)
    Sub afficheRelectureVitale()
    Sub setValiditeFse(ByVal fse_valide As Boolean)
    Sub lire_carte_ps_interface()
    Function chargerfsexml(ByVal nblignesxml As Short, ByVal patientxml As structures_publiques_xml.patientcartexml, ByVal facxml As structures_publiques_xml.facturexml) As Integer
    Function reglementpartiel() As Integer
    ''' <summary>
    ''' Receives the enum type and duration plus the running counts of deleted records and files,
    ''' and returns a Boolean to the caller.
    ''' </summary>
    Function signalerAvancementPurge(ByVal type As PURGEAUTO_TYPE, ByVal duree As PURGEAUTO_DUREE, ByVal enrDeleted As Integer, ByVal filesDeleted As Integer) As Boolean
    Sub compacterBaseDeDonneePurge()
    Function choixCMU(ByRef ACStypechoix As structures_publiques_sts.ACStypechoixenum) As Boolean
    Sub afficheChoixForcage()
    ''' <summary>
    ''' Both arguments are ByRef, so the implementation can rewrite the entered value and its index
    ''' in the caller's variables.
    ''' </summary>
    Sub verifierSaisie(ByRef SP_Value As String, ByRef indicesaisie As Short)

    Sub montrerMessageAttente(ByVal montrer As Boolean)
    Sub afficherMessageAttente(ByVal message As String)

    Sub creer_patient(ByVal indp As Integer)
    ''' <summary>
    ''' Takes Object, unlike creer_patient's Integer, so any value can be passed here.
    ''' </summary>
    Sub misajour_patient(ByVal indp As Object)

    Function getContratMutuelleBasePatient() As String

    Sub charger_vitale_manuel(ByVal en_smg As Boolean)
    Sub ajout_patient_xml(ByVal patientnvxml As Teleservices.structures_publiques_cartevitale.patientcreationxml)
    Function exportXmlPatient(ByVal patientxml As structures_publiques_xml.patientcartexml, ByVal nomAssure As String, ByVal nomBeneficiaire As String) As structures_publiques_xml.retourExportXMLStr
    Function rechercher_patient_vitale(ByVal indvitale As Short) As Boolean
    Sub TLA_MAJ_DonneesComp(ByVal donneesCompTLA() As Teleservices.Structures_publiques_services.SSVBloc, ByVal nbdonneesCompTLA As Short)

    Function getInfoRtfDeBasePatient(ByVal typeInfoAChercher As String, ByRef infoRetournee As String) As Boolean
    Function okPatientBase() As Boolean
    Sub selectionnerPatientCourantBaseSiPresent(ByVal identPatient As Integer)
    Function getInfosPatientCourant() As Teleservices.structures_publiques_cartevitale.infosGeneralesPatient
    Sub savprixixranix()
    Function getIdentifiantPatientCourantBase() As Integer
    ''' <summary>
    ''' index_beneficiaire has no modifier, which in Visual Basic .NET means ByVal.
    ''' </summary>
    Sub SetPeriodesMutuelleDeBasePatient(index_beneficiaire As Integer, ByVal contrat_vitale_sans_date_de_validite As Boolean)
    ''' <summary>
    ''' This and the next three functions return the same donnpatass type; this one reads from a
    ''' caller-supplied recordset passed ByRef, which the implementation may replace.
    ''' </summary>
    Function getInfosPatientBaseTb(ByRef tbPatientLoc As DAO.Recordset) As Teleservices.structures_publiques_cartevitale.donnpatass
    Function getInfosPatientBase() As Teleservices.structures_publiques_cartevitale.donnpatass
    Function getInfosPatientBaseIdent(ByVal identPatient As Integer) As Teleservices.structures_publiques_cartevitale.donnpatass
    Function getInfosPatientBaseSelection(ByVal numSecu As String, ByVal dateNaissance As String, ByVal rang As String) As Teleservices.structures_publiques_cartevitale.donnpatass
    Function getLibelleRegimePatient(ByVal identPatient As String) As String
    Sub receptionRSP(ByVal infosRspRecu As RSPInfos)
    Function retourTransmission() As Boolean
    Sub afficherParametresTransmission()
    Sub choixAccidentDeTravail(ByVal annule As Boolean, ByVal choixAtV As tChoixAt)

    Sub afficheChoixPrescripteur(ByVal affiche As Boolean)
    Sub init_interface_parfds()
    Sub miseAJourOct()
    Sub apresModificationConventionContratComplementaire()
    Sub fermerApplication()
    Sub gererFSETLA(ByVal identFse As Integer)
    Function getSerialNumber() As String
    Function fseValidePourTransmission(ByVal numFse As Integer) As Boolean
    Sub retourIMT()
    Function jeSuisMedecinTraitant() As Boolean

    ''' <summary>
    ''' sto_fse is ByRef, so the caller's storage descriptor variable can be updated by the
    ''' implementation.
    ''' </summary>
    Sub miseAJourInformationsStockageFSE(ByRef sto_fse As Stockage.descsto)
    Function getOptionsPraticienAg2035() As optionsAg2035
    Sub printDMTCerfa(ByVal declaration As Teleservices.Structures_publiques_services.DeclarationMT)
    Sub lireVitale_callback()

    Function getRecordsetPatientCourant() As DAO.Recordset

    Sub ajouteLogApplication(ByVal message As String)
    ''' <summary>
    ''' type defaults to erreur when omitted, as in Teleservices_interface and in the host (001).
    ''' </summary>
    Sub afficherPopUp(ByVal message As String, Optional type As Teleservices.popupErreurType = Teleservices.popupErreurType.erreur)
    ''' <summary>
    ''' Looks up by an Integer message number and returns a messageRecuCommun value.
    ''' </summary>
    Function getMessageRecu(ByVal numMess As Integer) As Teleservices.structures_publiques_generales.messageRecuCommun

End Interface
End Namespace
