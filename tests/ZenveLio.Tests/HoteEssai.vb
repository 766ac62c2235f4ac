' Stands in for the host window behind Formsoin_interface, so the engine can run its callbacks
' with no user interface while tests see which callbacks it made. Each member appends its own name
' as a literal string to the shared Appels list and then ignores its arguments, so the list is the
' only state the class keeps, and it is never cleared here. Tests read that list after driving the
' engine; FeuilleTests, for instance, checks that recalculMontantsFse reached miseAJourTotal_Fse.
' ByRef arguments are never written, so a caller's values come back exactly as it passed them.
Option Strict Off
Option Explicit On

Imports ZenveLio
Imports ZenveLio.structures_publiques_librairie

''' <summary>
''' The host window (001 Teltarex in the program) as the engine sees it: every call is recorded in
''' Appels and does nothing; functions give the type's default (signalerAvancementPurge True, so the
''' purge needs no progress window). Written from Formsoin_interface.vb, one member per line there.
''' </summary>
Public Class HoteEssai
    Implements Formsoin_interface

    ''' <summary>
    ''' The field is ReadOnly, so the list itself cannot be replaced, but its contents grow with
    ''' every call: one entry per call, in call order, with repeats kept. No arguments are stored,
    ''' so a test can check that a callback happened and how often, but not what it was given. A
    ''' test that needs a clean history must use a fresh instance.
    ''' </summary>
    Public ReadOnly Appels As New List(Of String)

    Public Sub voirenregpartiel() Implements Formsoin_interface.voirenregpartiel
        Appels.Add("voirenregpartiel")
    End Sub

    Public Sub chdonfds() Implements Formsoin_interface.chdonfds
        Appels.Add("chdonfds")
    End Sub

    Public Sub loadrecto() Implements Formsoin_interface.loadrecto
        Appels.Add("loadrecto")
    End Sub

    Public Sub majongpat() Implements Formsoin_interface.majongpat
        Appels.Add("majongpat")
    End Sub

    ''' <summary>
    ''' In Visual Basic, Return Nothing from a function typed Integer gives 0, so every Integer
    ''' function in this class answers 0.
    ''' </summary>
    Public Function reinitparcours() As Integer Implements Formsoin_interface.reinitparcours
        Appels.Add("reinitparcours")
        Return Nothing
    End Function

    Public Sub maj_donnees_patient() Implements Formsoin_interface.maj_donnees_patient
        Appels.Add("maj_donnees_patient")
    End Sub

    Public Sub rechargelistemt() Implements Formsoin_interface.rechargelistemt
        Appels.Add("rechargelistemt")
    End Sub

    Public Function geretopparcours() As Integer Implements Formsoin_interface.geretopparcours
        Appels.Add("geretopparcours")
        Return Nothing
    End Function

    ''' <summary>
    ''' The ByRef reinit is left untouched and the optional flag is ignored, so the caller keeps
    ''' whatever reinit value it already held, and the result is 0.
    ''' </summary>
    Public Function gereaffichageparcours(ByRef reinit As Integer, Optional reInitValeurParcours As Boolean = False) As Integer Implements Formsoin_interface.gereaffichageparcours
        Appels.Add("gereaffichageparcours")
        Return Nothing
    End Function

    ''' <summary>
    ''' The message, title and error arguments are dropped, so nothing is shown. A test can see that
    ''' a message was raised but not its text.
    ''' </summary>
    Public Sub affichemessage(ByRef message As Object, ByRef titre As Object, ByRef erreur As Object, ByVal mi_fichierini As String) Implements Formsoin_interface.affichemessage
        Appels.Add("affichemessage")
    End Sub

    Public Sub charger_sup_assure() Implements Formsoin_interface.charger_sup_assure
        Appels.Add("charger_sup_assure")
    End Sub

    Public Sub recharge_complementaire_de_facture_controlechampsfse() Implements Formsoin_interface.recharge_complementaire_de_facture_controlechampsfse
        Appels.Add("recharge_complementaire_de_facture_controlechampsfse")
    End Sub

    Public Sub demanderCodePinDemarrage() Implements Formsoin_interface.demanderCodePinDemarrage
        Appels.Add("demanderCodePinDemarrage")
    End Sub

    ''' <summary>
    ''' Return Nothing in a Boolean function gives False, so this PIN request always answers False.
    ''' The same holds for every Boolean function below except signalerAvancementPurge.
    ''' </summary>
    Public Function demanderCodePinSimple() As Boolean Implements Formsoin_interface.demanderCodePinSimple
        Appels.Add("demanderCodePinSimple")
        Return Nothing
    End Function

    ''' <summary>
    ''' The log text and the window option are discarded, so nothing reaches a log window.
    ''' </summary>
    Public Sub montrerLogTransmission(ByVal message As String, ByVal logfenoption As Boolean) Implements Formsoin_interface.montrerLogTransmission
        Appels.Add("montrerLogTransmission")
    End Sub

    Public Sub montrerApercu() Implements Formsoin_interface.montrerApercu
        Appels.Add("montrerApercu")
    End Sub

    Public Sub fermerApercu() Implements Formsoin_interface.fermerApercu
        Appels.Add("fermerApercu")
    End Sub

    Public Sub montrerControleCompletCCAM() Implements Formsoin_interface.montrerControleCompletCCAM
        Appels.Add("montrerControleCompletCCAM")
    End Sub

    Public Sub reinitialiserMontant() Implements Formsoin_interface.reinitialiserMontant
        Appels.Add("reinitialiserMontant")
    End Sub

    Public Sub initNouFds_formsoin() Implements Formsoin_interface.initNouFds_formsoin
        Appels.Add("initNouFds_formsoin")
    End Sub

    Public Sub mise_a_jour_ligne_prestation_charger_fse_brouillon(ByVal ligne As Integer) Implements Formsoin_interface.mise_a_jour_ligne_prestation_charger_fse_brouillon
        Appels.Add("mise_a_jour_ligne_prestation_charger_fse_brouillon")
    End Sub

    ''' <summary>
    ''' FeuilleTests asserts that this exact string is in Appels after a recalculation, so renaming
    ''' the literal would break that test even if the interface member kept its name.
    ''' </summary>
    Public Sub miseAJourTotal_Fse() Implements Formsoin_interface.miseAJourTotal_Fse
        Appels.Add("miseAJourTotal_Fse")
    End Sub

    ''' <summary>
    ''' Neither the recordset nor numOc is changed, and the choice returned is 0.
    ''' </summary>
    Public Function afficheChoixConventionOC_Separe(ByRef rscor As DAO.Recordset, ByRef numOc As String) As Integer Implements Formsoin_interface.afficheChoixConventionOC_Separe
        Appels.Add("afficheChoixConventionOC_Separe")
        Return Nothing
    End Function

    ''' <summary>
    ''' Like the separate variant, this leaves rscor, regime_caisse_centre and numOc as passed and
    ''' returns 0.
    ''' </summary>
    Public Function afficheChoixConventionOC_Unique(ByRef rscor As DAO.Recordset, ByRef regime_caisse_centre As String, ByRef numOc As String) As Integer Implements Formsoin_interface.afficheChoixConventionOC_Unique
        Appels.Add("afficheChoixConventionOC_Unique")
        Return Nothing
    End Function

    Public Sub visualiser_ARL() Implements Formsoin_interface.visualiser_ARL
        Appels.Add("visualiser_ARL")
    End Sub

    Public Sub visualiser_alertes() Implements Formsoin_interface.visualiser_alertes
        Appels.Add("visualiser_alertes")
    End Sub

    Public Sub affiche_options_nouveau_praticien() Implements Formsoin_interface.affiche_options_nouveau_praticien
        Appels.Add("affiche_options_nouveau_praticien")
    End Sub

    ''' <summary>
    ''' The file path and the convention flag are ignored, so no import window or file access takes
    ''' place.
    ''' </summary>
    Public Sub fenetre_importation_fichier_complementaire(ByVal fichier As String, ByVal fichier_convention As Boolean) Implements Formsoin_interface.fenetre_importation_fichier_complementaire
        Appels.Add("fenetre_importation_fichier_complementaire")
    End Sub

    ''' <summary>
    ''' The ByRef contract is left as the caller passed it, and the answer is False.
    ''' </summary>
    Public Function gerer_contrat_complementaire_convention_non_trouvee(ByRef contrat As String, ByVal fseEnrichie As Boolean) As Boolean Implements Formsoin_interface.gerer_contrat_complementaire_convention_non_trouvee
        Appels.Add("gerer_contrat_complementaire_convention_non_trouvee")
        Return Nothing
    End Function

    Public Sub affiche_envoi_auto() Implements Formsoin_interface.affiche_envoi_auto
        Appels.Add("affiche_envoi_auto")
    End Sub

    Public Sub affiche_choix_situation_remplacement_praticien() Implements Formsoin_interface.affiche_choix_situation_remplacement_praticien
        Appels.Add("affiche_choix_situation_remplacement_praticien")
    End Sub

    Public Sub STS_OuvrirEcran() Implements Formsoin_interface.STS_OuvrirEcran
        Appels.Add("STS_OuvrirEcran")
    End Sub

    Public Sub AfficherErreursTransmission() Implements Formsoin_interface.AfficherErreursTransmission
        Appels.Add("AfficherErreursTransmission")
    End Sub

    Public Sub demandeCodePinTLA() Implements Formsoin_interface.demandeCodePinTLA
        Appels.Add("demandeCodePinTLA")
    End Sub

    ''' <summary>
    ''' All three optional arguments are ignored, so whether the caller passes them or relies on
    ''' their defaults makes no difference to what is recorded.
    ''' </summary>
    Public Sub affiche_parametres_complementaires(Optional rechargerComplementaire As Boolean = False, Optional contrat As String = "", Optional routage As String = "") Implements Formsoin_interface.affiche_parametres_complementaires
        Appels.Add("affiche_parametres_complementaires")
    End Sub

    Public Sub avant_reimpression_fse() Implements Formsoin_interface.avant_reimpression_fse
        Appels.Add("avant_reimpression_fse")
    End Sub

    ''' <summary>
    ''' A Short function returning Nothing gives 0, so the printer choice is always 0.
    ''' </summary>
    Public Function choix_imprimante() As Short Implements Formsoin_interface.choix_imprimante
        Appels.Add("choix_imprimante")
        Return Nothing
    End Function

    ''' <summary>
    ''' The FSE number and optional file path are ignored, so nothing is printed or written.
    ''' </summary>
    Public Sub imprimerFeuilleDeSoins(ByVal noFse As Integer, Optional cheminFichier As String = "") Implements Formsoin_interface.imprimerFeuilleDeSoins
        Appels.Add("imprimerFeuilleDeSoins")
    End Sub

    ''' <summary>
    ''' This is the one function here that builds a value. Each call constructs a new tPatientInfos
    ''' with default members, so nothing carries over from one call to the next.
    ''' </summary>
    Public Function recupereInfosPatientImpression(ByVal identPatient As Integer, ByVal nomPatient As String, ByVal prenomPatient As String) As tPatientInfos Implements Formsoin_interface.recupereInfosPatientImpression
        Appels.Add("recupereInfosPatientImpression")
        Return New tPatientInfos()
    End Function

    Public Sub TransImpressionFacture(ByVal nofact As Integer) Implements Formsoin_interface.TransImpressionFacture
        Appels.Add("TransImpressionFacture")
    End Sub

    Public Sub afficheRelectureVitale() Implements Formsoin_interface.afficheRelectureVitale
        Appels.Add("afficheRelectureVitale")
    End Sub

    Public Sub setValiditeFse(ByVal fse_valide As Boolean) Implements Formsoin_interface.setValiditeFse
        Appels.Add("setValiditeFse")
    End Sub

    Public Sub lire_carte_ps_interface() Implements Formsoin_interface.lire_carte_ps_interface
        Appels.Add("lire_carte_ps_interface")
    End Sub

    ''' <summary>
    ''' The line count and both XML structures are ignored, and the result is 0.
    ''' </summary>
    Public Function chargerfsexml(ByVal nblignesxml As Short, ByVal patientxml As structures_publiques_xml.patientcartexml, ByVal facxml As structures_publiques_xml.facturexml) As Integer Implements Formsoin_interface.chargerfsexml
        Appels.Add("chargerfsexml")
        Return Nothing
    End Function

    Public Function reglementpartiel() As Integer Implements Formsoin_interface.reglementpartiel
        Appels.Add("reglementpartiel")
        Return Nothing
    End Function

    ''' <summary>
    ''' The purge type, duration and both deletion counts are ignored, so a test cannot check the
    ''' progress figures from here. The answer is True on every call, whatever counts arrive.
    ''' </summary>
    Public Function signalerAvancementPurge(ByVal type As PURGEAUTO_TYPE, ByVal duree As PURGEAUTO_DUREE, ByVal enrDeleted As Integer, ByVal filesDeleted As Integer) As Boolean Implements Formsoin_interface.signalerAvancementPurge
        Appels.Add("signalerAvancementPurge")
        Return True
    End Function

    Public Sub compacterBaseDeDonneePurge() Implements Formsoin_interface.compacterBaseDeDonneePurge
        Appels.Add("compacterBaseDeDonneePurge")
    End Sub

    ''' <summary>
    ''' The ByRef choice is not written, so the caller's ACStypechoix value is unchanged, and the
    ''' answer is False.
    ''' </summary>
    Public Function choixCMU(ByRef ACStypechoix As structures_publiques_sts.ACStypechoixenum) As Boolean Implements Formsoin_interface.choixCMU
        Appels.Add("choixCMU")
        Return Nothing
    End Function

    Public Sub afficheChoixForcage() Implements Formsoin_interface.afficheChoixForcage
        Appels.Add("afficheChoixForcage")
    End Sub

    ''' <summary>
    ''' Neither SP_Value nor indicesaisie is modified, so the entered value and its index pass back
    ''' to the engine exactly as given.
    ''' </summary>
    Public Sub verifierSaisie(ByRef SP_Value As String, ByRef indicesaisie As Short) Implements Formsoin_interface.verifierSaisie
        Appels.Add("verifierSaisie")
    End Sub

    Public Sub montrerMessageAttente(ByVal montrer As Boolean) Implements Formsoin_interface.montrerMessageAttente
        Appels.Add("montrerMessageAttente")
    End Sub

    Public Sub afficherMessageAttente(ByVal message As String) Implements Formsoin_interface.afficherMessageAttente
        Appels.Add("afficherMessageAttente")
    End Sub

    ''' <summary>
    ''' The patient index is ignored, so no patient record is created.
    ''' </summary>
    Public Sub creer_patient(ByVal indp As Integer) Implements Formsoin_interface.creer_patient
        Appels.Add("creer_patient")
    End Sub

    Public Sub misajour_patient(ByVal indp As Object) Implements Formsoin_interface.misajour_patient
        Appels.Add("misajour_patient")
    End Sub

    ''' <summary>
    ''' For a String function Nothing is a null reference, so callers get Nothing as the contract.
    ''' </summary>
    Public Function getContratMutuelleBasePatient() As String Implements Formsoin_interface.getContratMutuelleBasePatient
        Appels.Add("getContratMutuelleBasePatient")
        Return Nothing
    End Function

    Public Sub charger_vitale_manuel(ByVal en_smg As Boolean) Implements Formsoin_interface.charger_vitale_manuel
        Appels.Add("charger_vitale_manuel")
    End Sub

    Public Sub ajout_patient_xml(ByVal patientnvxml As Teleservices.structures_publiques_cartevitale.patientcreationxml) Implements Formsoin_interface.ajout_patient_xml
        Appels.Add("ajout_patient_xml")
    End Sub

    ''' <summary>
    ''' The patient data and both names are ignored, and the default of the return type comes back.
    ''' </summary>
    Public Function exportXmlPatient(ByVal patientxml As structures_publiques_xml.patientcartexml, ByVal nomAssure As String, ByVal nomBeneficiaire As String) As structures_publiques_xml.retourExportXMLStr Implements Formsoin_interface.exportXmlPatient
        Appels.Add("exportXmlPatient")
        Return Nothing
    End Function

    ''' <summary>
    ''' The card index is ignored and the search reports False.
    ''' </summary>
    Public Function rechercher_patient_vitale(ByVal indvitale As Short) As Boolean Implements Formsoin_interface.rechercher_patient_vitale
        Appels.Add("rechercher_patient_vitale")
        Return Nothing
    End Function

    ''' <summary>
    ''' The complementary data blocks and their count are discarded.
    ''' </summary>
    Public Sub TLA_MAJ_DonneesComp(ByVal donneesCompTLA() As Teleservices.Structures_publiques_services.SSVBloc, ByVal nbdonneesCompTLA As Short) Implements Formsoin_interface.TLA_MAJ_DonneesComp
        Appels.Add("TLA_MAJ_DonneesComp")
    End Sub

    ''' <summary>
    ''' infoRetournee keeps the caller's value because it is never assigned, and the function
    ''' reports False.
    ''' </summary>
    Public Function getInfoRtfDeBasePatient(ByVal typeInfoAChercher As String, ByRef infoRetournee As String) As Boolean Implements Formsoin_interface.getInfoRtfDeBasePatient
        Appels.Add("getInfoRtfDeBasePatient")
        Return Nothing
    End Function

    Public Function okPatientBase() As Boolean Implements Formsoin_interface.okPatientBase
        Appels.Add("okPatientBase")
        Return Nothing
    End Function

    Public Sub selectionnerPatientCourantBaseSiPresent(ByVal identPatient As Integer) Implements Formsoin_interface.selectionnerPatientCourantBaseSiPresent
        Appels.Add("selectionnerPatientCourantBaseSiPresent")
    End Sub

    ''' <summary>
    ''' The patient lookups from here down to getInfosPatientBaseSelection all return the default of
    ''' their type. None of them reads a database or its arguments; getInfosPatientBaseTb does not
    ''' use the recordset it receives either.
    ''' </summary>
    Public Function getInfosPatientCourant() As Teleservices.structures_publiques_cartevitale.infosGeneralesPatient Implements Formsoin_interface.getInfosPatientCourant
        Appels.Add("getInfosPatientCourant")
        Return Nothing
    End Function

    Public Sub savprixixranix() Implements Formsoin_interface.savprixixranix
        Appels.Add("savprixixranix")
    End Sub

    ''' <summary>
    ''' The identifier returned is 0.
    ''' </summary>
    Public Function getIdentifiantPatientCourantBase() As Integer Implements Formsoin_interface.getIdentifiantPatientCourantBase
        Appels.Add("getIdentifiantPatientCourantBase")
        Return Nothing
    End Function

    ''' <summary>
    ''' The beneficiary index and the validity flag are both ignored.
    ''' </summary>
    Public Sub SetPeriodesMutuelleDeBasePatient(index_beneficiaire As Integer, ByVal contrat_vitale_sans_date_de_validite As Boolean) Implements Formsoin_interface.SetPeriodesMutuelleDeBasePatient
        Appels.Add("SetPeriodesMutuelleDeBasePatient")
    End Sub

    Public Function getInfosPatientBaseTb(ByRef tbPatientLoc As DAO.Recordset) As Teleservices.structures_publiques_cartevitale.donnpatass Implements Formsoin_interface.getInfosPatientBaseTb
        Appels.Add("getInfosPatientBaseTb")
        Return Nothing
    End Function

    Public Function getInfosPatientBase() As Teleservices.structures_publiques_cartevitale.donnpatass Implements Formsoin_interface.getInfosPatientBase
        Appels.Add("getInfosPatientBase")
        Return Nothing
    End Function

    Public Function getInfosPatientBaseIdent(ByVal identPatient As Integer) As Teleservices.structures_publiques_cartevitale.donnpatass Implements Formsoin_interface.getInfosPatientBaseIdent
        Appels.Add("getInfosPatientBaseIdent")
        Return Nothing
    End Function

    Public Function getInfosPatientBaseSelection(ByVal numSecu As String, ByVal dateNaissance As String, ByVal rang As String) As Teleservices.structures_publiques_cartevitale.donnpatass Implements Formsoin_interface.getInfosPatientBaseSelection
        Appels.Add("getInfosPatientBaseSelection")
        Return Nothing
    End Function

    ''' <summary>
    ''' The regime label is Nothing for any identifier.
    ''' </summary>
    Public Function getLibelleRegimePatient(ByVal identPatient As String) As String Implements Formsoin_interface.getLibelleRegimePatient
        Appels.Add("getLibelleRegimePatient")
        Return Nothing
    End Function

    ''' <summary>
    ''' The received RSP information is dropped after the name is recorded.
    ''' </summary>
    Public Sub receptionRSP(ByVal infosRspRecu As RSPInfos) Implements Formsoin_interface.receptionRSP
        Appels.Add("receptionRSP")
    End Sub

    ''' <summary>
    ''' The transmission result is False.
    ''' </summary>
    Public Function retourTransmission() As Boolean Implements Formsoin_interface.retourTransmission
        Appels.Add("retourTransmission")
        Return Nothing
    End Function

    Public Sub afficherParametresTransmission() Implements Formsoin_interface.afficherParametresTransmission
        Appels.Add("afficherParametresTransmission")
    End Sub

    ''' <summary>
    ''' The cancel flag and the work-accident choice are not kept.
    ''' </summary>
    Public Sub choixAccidentDeTravail(ByVal annule As Boolean, ByVal choixAtV As tChoixAt) Implements Formsoin_interface.choixAccidentDeTravail
        Appels.Add("choixAccidentDeTravail")
    End Sub

    Public Sub afficheChoixPrescripteur(ByVal affiche As Boolean) Implements Formsoin_interface.afficheChoixPrescripteur
        Appels.Add("afficheChoixPrescripteur")
    End Sub

    Public Sub init_interface_parfds() Implements Formsoin_interface.init_interface_parfds
        Appels.Add("init_interface_parfds")
    End Sub

    Public Sub miseAJourOct() Implements Formsoin_interface.miseAJourOct
        Appels.Add("miseAJourOct")
    End Sub

    Public Sub apresModificationConventionContratComplementaire() Implements Formsoin_interface.apresModificationConventionContratComplementaire
        Appels.Add("apresModificationConventionContratComplementaire")
    End Sub

    Public Sub fermerApplication() Implements Formsoin_interface.fermerApplication
        Appels.Add("fermerApplication")
    End Sub

    Public Sub gererFSETLA(ByVal identFse As Integer) Implements Formsoin_interface.gererFSETLA
        Appels.Add("gererFSETLA")
    End Sub

    ''' <summary>
    ''' The serial number is Nothing, a null String reference.
    ''' </summary>
    Public Function getSerialNumber() As String Implements Formsoin_interface.getSerialNumber
        Appels.Add("getSerialNumber")
        Return Nothing
    End Function

    ''' <summary>
    ''' The answer is False for every FSE number.
    ''' </summary>
    Public Function fseValidePourTransmission(ByVal numFse As Integer) As Boolean Implements Formsoin_interface.fseValidePourTransmission
        Appels.Add("fseValidePourTransmission")
        Return Nothing
    End Function

    Public Sub retourIMT() Implements Formsoin_interface.retourIMT
        Appels.Add("retourIMT")
    End Sub

    ''' <summary>
    ''' The answer is always False.
    ''' </summary>
    Public Function jeSuisMedecinTraitant() As Boolean Implements Formsoin_interface.jeSuisMedecinTraitant
        Appels.Add("jeSuisMedecinTraitant")
        Return Nothing
    End Function

    ''' <summary>
    ''' The storage description passed ByRef is not updated.
    ''' </summary>
    Public Sub miseAJourInformationsStockageFSE(ByRef sto_fse As Stockage.descsto) Implements Formsoin_interface.miseAJourInformationsStockageFSE
        Appels.Add("miseAJourInformationsStockageFSE")
    End Sub

    ''' <summary>
    ''' The Ag2035 options come back as the default of optionsAg2035.
    ''' </summary>
    Public Function getOptionsPraticienAg2035() As optionsAg2035 Implements Formsoin_interface.getOptionsPraticienAg2035
        Appels.Add("getOptionsPraticienAg2035")
        Return Nothing
    End Function

    ''' <summary>
    ''' The declaration is discarded and no form is printed.
    ''' </summary>
    Public Sub printDMTCerfa(ByVal declaration As Teleservices.Structures_publiques_services.DeclarationMT) Implements Formsoin_interface.printDMTCerfa
        Appels.Add("printDMTCerfa")
    End Sub

    Public Sub lireVitale_callback() Implements Formsoin_interface.lireVitale_callback
        Appels.Add("lireVitale_callback")
    End Sub

    ''' <summary>
    ''' The current patient's recordset is Nothing, since a DAO.Recordset reference defaults to
    ''' Nothing.
    ''' </summary>
    Public Function getRecordsetPatientCourant() As DAO.Recordset Implements Formsoin_interface.getRecordsetPatientCourant
        Appels.Add("getRecordsetPatientCourant")
        Return Nothing
    End Function

    ''' <summary>
    ''' The log message is not kept, so only the fact that the engine logged something can be seen
    ''' in Appels.
    ''' </summary>
    Public Sub ajouteLogApplication(ByVal message As String) Implements Formsoin_interface.ajouteLogApplication
        Appels.Add("ajouteLogApplication")
    End Sub

    ''' <summary>
    ''' The message and the popup type, erreur by default, are ignored.
    ''' </summary>
    Public Sub afficherPopUp(ByVal message As String, Optional type As Teleservices.popupErreurType = Teleservices.popupErreurType.erreur) Implements Formsoin_interface.afficherPopUp
        Appels.Add("afficherPopUp")
    End Sub

    ''' <summary>
    ''' Whatever the message number, the received message is the default of messageRecuCommun.
    ''' </summary>
    Public Function getMessageRecu(ByVal numMess As Integer) As Teleservices.structures_publiques_generales.messageRecuCommun Implements Formsoin_interface.getMessageRecu
        Appels.Add("getMessageRecu")
        Return Nothing
    End Function
End Class
