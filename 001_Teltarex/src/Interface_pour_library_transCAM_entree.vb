' Supplies the screen and patient-database callbacks that a shared billing library calls through
' Formsoin_interface while it reads cards, builds sheets and handles transmission returns. Many
' members are empty or return fixed values; the active ones open modal dialogs, read and write DAO
' recordsets, and pass the user's answers back through shared state such as tbPatient, benec,
' tampon, notcps and facfse. rechercher_patient_vitale, creer_patient and
' getInfosPatientBaseSelection each replace the shared tbPatient. getInfosPatientBase,
' misajour_patient, getIdentifiantPatientCourantBase and getMedecinReferent then work on whatever
' row tbPatient is on, so their results depend on which of those ran last. receptionRSP matches a
' payment return to a stored consultation and marks its payment lines as paid. Option Compare Text
' makes every string comparison here case-insensitive, including checks such as medecinIMT.code =
' "00", premiersSoins = "O" and the identifier prefix test in receptionRSP.
Option Compare Text
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.InteropServices
Imports System.Security.AccessControl
Imports ZenveLio.structures_publiques_librairie
Imports ZenveLio.structures_publiques_xml
Imports Teleservices.structures_publiques_cartevitale
Imports Teleservices.structures_publiques_generales
Imports Teleservices.structures_publiques_cps
Imports Teleservices.Structures_publiques_services
Imports ZenveLio.Strfse
Imports System.Windows.Forms
Imports System.IO

Public Class Interface_pour_library_transCAM_entree
    Implements Formsoin_interface


    Public Sub visualiser_ARL() Implements Formsoin_interface.visualiser_ARL
        ' The ARL of sheet lFSEvisuARL is shown by the report of Etat des FSE/DRE; a sheet with no ARL
        ' gets a box instead, since that report would call it accepted.
        Dim q As DAO.QueryDef = ZenveLio.accesbd32.bdd.CreateQueryDef("", "PARAMETERS pCode Long; SELECT SDES_CODE FROM stockage_DES WHERE SDES_CODE = pCode AND SDES_ARL = 0")
        q.Parameters("pCode").Value = Vitale_declaration.lFSEvisuARL
        If Not q.OpenRecordset().EOF Then
            MsgBox("La facture numéro " & Vitale_declaration.lFSEvisuARL & " n'a pas d'accusé de réception (ARL).", MsgBoxStyle.Information, "TransCAM")
            Exit Sub
        End If
        ' SignFSE is never shown here. It is created only to call ImprimerARL and is disposed
        ' straight after.
        Dim f As New SignFSE
        f.ImprimerARL(Vitale_declaration.lFSEvisuARL)
        f.Dispose()
    End Sub

    Public Sub visualiser_alertes() Implements Formsoin_interface.visualiser_alertes
    End Sub

#Region "gestion_droits_utilisateurs"


    ''' <summary>
    ''' affiche l'ecran des options dans le cas ou l'utilisateur n'a pas encore choisi ses options(nouveau praticien)
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub affiche_options_nouveau_praticien() Implements Formsoin_interface.affiche_options_nouveau_praticien
        ' The options form is modal. The practitioner options are read back from tbMedecin only
        ' after it closes, so whatever the dialog left there is what gets copied into option_coord
        ' and parcours.
        Dim topts As New Formoptps1
        topts.ShowDialog()
        topts = Nothing
        Dim optionsLoc As optionsPraticien

        optionsLoc = getOptionsPraticienLoc(tbMedecin)

        ' tbMedecin must already be on the current practitioner's row. option_coord becomes True
        ' for any coordination option other than GENERAL.
        tbMedecin.Edit()
        tbMedecin.Fields("option_coord").Value = (optionsLoc.optionCoordination <> etypeOptionCoordination.GENERAL)
        ' comp_parcours gets two presence flags plus one date. The new-general-practitioner date
        ' wins whenever it is non-empty; otherwise the under-served-zone date is used. For
        ' example, an empty first date and a zone date d give the call False, True, d. IIf
        ' evaluates both branches, which does no harm here because both are plain strings.
        tbMedecin.Fields("parcours").Value = comp_parcours((optionsLoc.dateGeneralisteNouveau.Length > 0), (optionsLoc.dateZoneSousMedicalisee.Length > 0), IIf(optionsLoc.dateGeneralisteNouveau.Length > 0, optionsLoc.dateGeneralisteNouveau, optionsLoc.dateZoneSousMedicalisee))

        tbMedecin.Update()


    End Sub
#End Region


#Region "gestion_complementaires"


    Public Sub fenetre_importation_fichier_complementaire(ByVal fichier As String, ByVal fichier_convention As Boolean) Implements Formsoin_interface.fenetre_importation_fichier_complementaire
        ' The form's Tag carries the file kind: "1" for a convention file, "2" for anything else.
        Dim fimpfic As New frmimptab

        If fichier_convention = True Then
            fimpfic.Tag = "1"
        Else
            fimpfic.Tag = "2"
        End If

        fimpfic.fichier = fichier
        ' The timer is enabled before the modal call. A WinForms timer ticks through the dialog's
        ' own message loop, so the form can act on the file while it is showing.
        fimpfic.Timer1.Enabled = True
        fimpfic.ShowDialog()


    End Sub

    ''' <summary>
    ''' Gere le cas ou une convention n'est pas trouvée dans le fichier des conventions ou celui ci a un format qui ne supporte pas les conventions (uniquement enrichi)
    ''' Si la facture ne contient que des actes non conventionnés, on laisse partir avec le message de l'avertisseur. 
    ''' 1 pour contrinuer la transmission avec l'OC et 0 pour annuler.
    ''' </summary>
    ''' <param name="contrat"></param>
    ''' <returns>Doit on arrêter la transmission ?</returns>
    ''' <remarks></remarks>
    Public Function gerer_contrat_complementaire_convention_non_trouvee(ByRef contrat As String, fseEnrichie As Boolean) As Boolean Implements Formsoin_interface.gerer_contrat_complementaire_convention_non_trouvee
        ' Enriched sheets get True and keep their contract. Every other sheet has its ByRef
        ' contrat emptied, which the caller sees, and gets False.
        If fseEnrichie Then
            Return True
        Else
            contrat = ""
            Return False
        End If
    End Function
#End Region

    Public Sub TransImpressionFacture(ByVal nofact As Integer) Implements Formsoin_interface.TransImpressionFacture
        


    End Sub

    Sub affiche_envoi_auto() Implements Formsoin_interface.affiche_envoi_auto


    End Sub

    Public Sub affiche_choix_situation_remplacement_praticien() Implements Formsoin_interface.affiche_choix_situation_remplacement_praticien
        ' The replacement-situation dialog is modal. Its result is not read here, so any choice
        ' has to be stored by the form itself.
        Dim fcr As New choixremplace
        fcr.ShowDialog()
        fcr = Nothing
    End Sub

    Public Sub STS_OuvrirEcran() Implements Formsoin_interface.STS_OuvrirEcran
        ' The same fixed text is shown whatever state the complementary data is in.
        MessageBox.Show("erreur dans les données de la complementaire, veuillez vérifier les formules choisies")
    End Sub

    Public Sub AfficherErreursTransmission() Implements Formsoin_interface.AfficherErreursTransmission
        Dim f As New ErreursTrans
        f.ShowDialog()
        f = Nothing
    End Sub

    Public Sub demandeCodePinTLA() Implements Formsoin_interface.demandeCodePinTLA
        ' fcodepin2 is used without New, and the reference is released as soon as the modal dialog
        ' closes.
        fcodepin2.ShowDialog()
        fcodepin2 = Nothing
    End Sub

    Public Sub affiche_parametres_complementaires(Optional rechargerComplementaire As Boolean = False, Optional contrat As String = "", Optional routage As String = "") Implements Formsoin_interface.affiche_parametres_complementaires

    End Sub

    Public Sub avant_reimpression_fse() Implements Formsoin_interface.avant_reimpression_fse

    End Sub

    Public Function choix_imprimante() As Short Implements Formsoin_interface.choix_imprimante
        ' Any runtime error, whether in the dialog or in passing the settings on, jumps to L0 and
        ' returns 0. The caller therefore gets 0 both for cancel and for failure, and -1 only on
        ' success.
        On Error GoTo L0
        ' The cursor is set to normal only while the printer dialog is open, then put back to the
        ' wait cursor for the rest of the caller's work.
        Cursor.Current = declare32.vbnormal
        Dim d As DialogResult = PrintDialog1.ShowDialog()
        Cursor.Current = Cursors.WaitCursor
        If d = DialogResult.Cancel Then
            Return 0
        End If
        ' The result is set to -1 before the settings are passed on. If setPrinterSettings raises
        ' an error, the handler still turns the result into 0.
        choix_imprimante = -1
        ' The chosen PrinterSettings are stored through interface_entree_Transmission, which uses
        ' them for later printing.
        interface_entree_Transmission.setPrinterSettings(PrintDialog1.PrinterSettings)
        Exit Function
L0:
        Return 0
    End Function

    Sub afficheRelectureVitale() Implements Formsoin_interface.afficheRelectureVitale
        ' No re-read screen is shown. The flag is simply set, so the caller treats the card read
        ' as successful.
        lectureVitaleOk = True
    End Sub

    Sub setValiditeFse(fse_valide As Boolean) Implements Formsoin_interface.setValiditeFse

    End Sub


    Public Sub majongpat() Implements Formsoin_interface.majongpat


    End Sub
    Public Sub charger_sup_assure() Implements Formsoin_interface.charger_sup_assure

    End Sub

    Public Sub affichemessage(ByRef message As Object, ByRef titre As Object, ByRef erreur As Object, ByVal mi_fichierini As String) Implements Formsoin_interface.affichemessage
        ' erreur is an Object and is converted to Boolean late-bound. Nothing converts to False,
        ' which hides the error button.
        Dim f As New frmmessage
        f.Text = titre
        f.Text1.Text = message
        f.mi_fichierini = mi_fichierini
        If erreur Then
            f.Cmderreur.Visible = True
        Else
            f.Cmderreur.Visible = False
        End If

        f.ShowDialog()
        f = Nothing
    End Sub

    Public Sub loadrecto() Implements Formsoin_interface.loadrecto


    End Sub

    Public Sub chdonfds() Implements Formsoin_interface.chdonfds


    End Sub

    Public Sub miseAJourTotal_Fse() Implements Formsoin_interface.miseAJourTotal_Fse

    End Sub


    Public Sub recharge_complementaire_de_facture_controlechampsfse() Implements Formsoin_interface.recharge_complementaire_de_facture_controlechampsfse

    End Sub

    Public Sub voirenregpartiel() Implements Formsoin_interface.voirenregpartiel
    End Sub

    Public Function reinitparcours() As Integer Implements Formsoin_interface.reinitparcours

    End Function

    Public Sub rechargelistemt() Implements Formsoin_interface.rechargelistemt
    End Sub


    Public Function gereaffichageparcours(ByRef reinit As Integer, Optional reInitValeurParcours As Boolean = False) As Integer Implements Formsoin_interface.gereaffichageparcours

    End Function


    Public Function geretopparcours() As Integer Implements Formsoin_interface.geretopparcours

    End Function

    ''' <summary>
    ''' Demande le code pin au démarrage
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub demanderCodePinDemarrage() Implements Formsoin_interface.demanderCodePinDemarrage
        ' The validation_ssv key in the ssv section decides whether a code is requested at all.
        ' Before the dialog opens, tampon(0) and tampon(1) are set as its input.
        If LecIniBool("ssv", "validation_ssv", Nothing, Nothing) Then
            tampon(0) = False
            tampon(1) = "CPS"
            frmcodecps.ShowDialog()
            ' When tampon(0) comes back empty, no code was entered. The session then continues
            ' without a PIN, and notcps = 1 stops the professional-code prompt.
            If tampon(0) = "" Then
                structuresGeneralesTeltarexTranscam.entreeSansCodePin = True
                notcps = 1 'en consultation on ne demande pas le code PS
            Else
                structuresGeneralesTeltarexTranscam.entreeSansCodePin = False
            End If
            frmcodecps = Nothing
        Else
            ' Without validation_ssv, the state is the same as when the user skips the code: no
            ' dialog and no PIN.
            structuresGeneralesTeltarexTranscam.entreeSansCodePin = True
            notcps = 1
        End If

        If LecIniBool("logiciel", "PSC", False, Nothing) Then

        End If
    End Sub
    ''' <summary>
    ''' demande le code pin et renvoi vrai si il a été entré
    ''' </summary>
    ''' <remarks></remarks>
    Public Function demanderCodePinSimple() As Boolean Implements Formsoin_interface.demanderCodePinSimple
        ' The dialog gets the same tampon input as at startup. Here, though, the outcome is read
        ' from the form's annule flag rather than from tampon.
        tampon(0) = False
        tampon(1) = "CPS"
        frmcodecps.ShowDialog()
        ' The flag is read before the reference is cleared. True means the dialog was closed
        ' without cancelling.
        Dim retour = frmcodecps.annule = False
        frmcodecps = Nothing
        Return retour
    End Function

    Public Sub montrerLogTransmission(ByVal message As String, logfenoption As Boolean) Implements Formsoin_interface.montrerLogTransmission
    End Sub
#Region "fenetre message"

    Public Sub montrerApercu() Implements Formsoin_interface.montrerApercu


    End Sub

    Public Sub fermerApercu() Implements Formsoin_interface.fermerApercu

    End Sub

    Public Sub montrerControleCompletCCAM() Implements Formsoin_interface.montrerControleCompletCCAM
        Dim fnoid As New frmControleComplet
        fnoid.ShowDialog()
        fnoid = Nothing
    End Sub


#End Region


    Public Sub maj_donnees_patient() Implements Formsoin_interface.maj_donnees_patient


    End Sub

    Public Sub reinitialiserMontant() Implements Formsoin_interface.reinitialiserMontant


    End Sub

    Public Sub initNouFds_formsoin() Implements Formsoin_interface.initNouFds_formsoin

    End Sub

    Sub mise_a_jour_ligne_prestation_charger_fse_brouillon(ByVal ligne As Integer) Implements Formsoin_interface.mise_a_jour_ligne_prestation_charger_fse_brouillon


    End Sub

    Public Function afficheChoixConventionOC_Unique(ByRef rscor As DAO.Recordset, ByRef regime_caisse_centre As String, ByRef numOc As String) As Integer Implements Formsoin_interface.afficheChoixConventionOC_Unique
        ''retourne l'indice de la convention choisie plus 1,        0 si pas de convention, ou si l'utilisateur a annulé
        Dim fc As New choixconvention
        ' The selection fields are reset before the list is filled. remplirlistecomp returns the
        ' number of conventions it loaded into the shared res.
        fc.windicechoixcomp = 0
        fc.wcontchoixcomp = ""
        res = fc.remplirlistecomp(rscor, fc, fc.lv1, regime_caisse_centre)
        ' When no convention was loaded, the method returns 0 without showing anything.
        If res = 0 Then
            afficheChoixConventionOC_Unique = 0
            fc.wcontchoixcomp = ""
        Else
            ' With exactly one convention and afficheconventionunique at 0, the form is closed
            ' unseen and the index left by remplirlistecomp is returned. A missing key counts as
            ' 0, so one convention and no key means no dialog. And does not short-circuit, so the
            ' ini file is read whenever res is non-zero.
            If res = 1 And declare32.GetPrivateProfileint("general", "afficheconventionunique", 0, tcecini) = 0 Then
                'pas d'affichage de la fenetre de choix
                'on retourne l'indice 1 pour utiliser la premiere convention
                afficheChoixConventionOC_Unique = fc.windicechoixcomp
                fc.Close()
            Else
                ' Otherwise the user chooses in the modal dialog. A result of 0 (cancel) also
                ' clears the caller's ByRef numOc.
                fc.ShowDialog()
                afficheChoixConventionOC_Unique = fc.windicechoixcomp
                If afficheChoixConventionOC_Unique = 0 Then numOc = ""
            End If

        End If


        fc = Nothing
    End Function

    Public Sub lire_carte_ps_interface() Implements Formsoin_interface.lire_carte_ps_interface


    End Sub

    Public Function chargerfsexml(ByVal nblignesxml As Short, ByVal patientxml As ZenveLio.structures_publiques_xml.patientcartexml, ByVal facxml As ZenveLio.structures_publiques_xml.facturexml) As Integer Implements Formsoin_interface.chargerfsexml
    End Function

    Public Function reglementpartiel() As Integer Implements Formsoin_interface.reglementpartiel


    End Function

#Region "choix CMU / ALD / ACS"

    Public Function choixCMU(ByRef ACStypechoix2 As ZenveLio.structures_publiques_sts.ACStypechoixenum) As Boolean Implements Formsoin_interface.choixCMU

        ' No dialog is shown. The choice already held in ssv_ecrans is copied to the caller, and
        ' the result is always True.
        ACStypechoix2 = ssv_ecrans.ACStypechoix
        Return True

    End Function

#End Region

    Public Sub afficheChoixForcage() Implements Formsoin_interface.afficheChoixForcage
        Dim f As New frmForcage
        f.ShowDialog()
        f = Nothing
    End Sub

    Sub verifierSaisie(ByRef SP_Value As String, ByRef indicesaisie As Short) Implements Formsoin_interface.verifierSaisie

    End Sub



    Public Sub montrerMessageAttente(ByVal montrer As Boolean) Implements Formsoin_interface.montrerMessageAttente
        If montrer Then
            ' The waiting form is shown modeless and set up for sheet display. Hide keeps the same
            ' instance for the next call.
            frmvide1.Show()
            frmvide1.configPourAffichageFSE()
        Else
            frmvide1.Hide()
        End If
    End Sub

    Public Sub afficherMessageAttente(ByVal message As String) Implements Formsoin_interface.afficherMessageAttente
        ' The text goes into frmvide1.TMessage, so it is visible only after
        ' montrerMessageAttente(True) has shown the form.
        MajTMessage(frmvide1.TMessage, message)
    End Sub

    Public Function afficheChoixConventionOC_Separe(ByRef rscor As DAO.Recordset, ByRef nomContrat As String) As Integer Implements Formsoin_interface.afficheChoixConventionOC_Separe
        ''retourne l'indice de la convention choisie plus 1,        0 si pas de convention, ou si l'utilisateur a annulé
        Dim fc As New choixconvention
        ' The form is shown modeless while the list is filled, then hidden. ShowDialog raises an
        ' exception on a form that is already visible, so hiding it first is required.
        fc.Show()

        fc.windicechoixcomp = 0
        fc.wcontchoixcomp = ""
        ' No regime filter is passed, and res is not checked. The dialog is shown even when zero
        ' or one convention was loaded, unlike afficheChoixConventionOC_Unique.
        res = fc.remplirlistecomp(rscor, fc, fc.lv1, "")
        fc.Visible = False


        'affichage de la fenetre des conventions
        fc.ShowDialog()

        'on retourne l'indice de la comp convention
        nomContrat = fc.wcontchoixcomp
        ' nomContrat receives whatever wcontchoixcomp holds after the dialog, starting from the ""
        ' set above. numOc is not touched in this variant.
        afficheChoixConventionOC_Separe = fc.windicechoixcomp
    End Function



    Function getInfosPatientBaseTb(ByRef tbPatientLoc As DAO.Recordset) As donnpatass Implements Formsoin_interface.getInfosPatientBaseTb

        ' A Nothing recordset or one at EOF returns Nothing, so callers must test the result
        ' before using it.
        If tbPatientLoc Is Nothing Then Return Nothing
        If tbPatientLoc.EOF Then Return Nothing
        Dim carteVLoc As New cartevitale
        Dim preferencesFactCalc As New preferencesFacturation
        ' benec is forced to 1 while the ssv field is decoded and restored afterwards. The card
        ' data is always that of the first beneficiary, and the shared benec is left unchanged for
        ' other code.
        Dim benecSAuv = benec
        'toujours retourner le patient du chargement
        benec = 1
        ' The ssv field is decoded into the local carteVLoc rather than the shared VITALE. All
        ' card-derived fields below come from this local copy.
        decomp_patient(tbPatientLoc.Fields("ssv").Value, carteVLoc, preferencesFactCalc)
        benec = benecSAuv
        Dim patientCourantLoc As New donnpatass

        patientCourantLoc.identPatient = tbPatientLoc.Fields("num").Value
        patientCourantLoc.nom = tbPatientLoc.Fields("nom").Value
        patientCourantLoc.prenom = tbPatientLoc.Fields("prenom").Value
        patientCourantLoc.nomUtilise = patientCourantLoc.nom
        patientCourantLoc.nomNaissance = tbPatientLoc.Fields("nom_fille").Value
        ' Sex codes 2, 3 and 5 give "F". Any other value gives "H".
        If tbPatientLoc.Fields("sexe").Value = 2 Or tbPatientLoc.Fields("sexe").Value = 3 Or tbPatientLoc.Fields("sexe").Value = 5 Then
            patientCourantLoc.sexe = "F"
        Else
            patientCourantLoc.sexe = "H"
        End If

        ' The insured person's names come from the shared InfosAssure, not from the tbPatientLoc
        ' row.
        patientCourantLoc.nomass = InfosAssure.nom_assure
        patientCourantLoc.prenomass = InfosAssure.prenom_assure
        ' The address joins adr1 and adr_rue with one space. Postcode and town are copied
        ' separately.
        patientCourantLoc.adresse = tbPatientLoc.Fields("adr1").Value & " " & tbPatientLoc.Fields("adr_rue").Value
        patientCourantLoc.cp = tbPatientLoc.Fields("cp").Value
        patientCourantLoc.ville = tbPatientLoc.Fields("ville").Value
        ' The birth date is converted from beneficiary 1's card field by cvdatejjmmaaaa.
        patientCourantLoc.datenais = cvdatejjmmaaaa(carteVLoc.benef(1).Fields(VITALE_DATE_NAISSANCE))
        ' A file without card data has its birth date in the civil status only.
        If patientCourantLoc.datenais = "" Then patientCourantLoc.datenais = videsinull(tbPatientLoc.Fields("date_nais"))

        patientCourantLoc.numeroimm = carteVLoc.assure.Fields(VITALE_NUMERO_IMMAT)
        ' qualite is fixed at "1". The rights dates and card label are left empty.
        patientCourantLoc.qualite = "1"
        patientCourantLoc.typident = carteVLoc.assure.Fields(VITALE_TYPE_IDENTIFICATION)

        patientCourantLoc.datefindroits = ""
        patientCourantLoc.datefincentpcent = ""
        patientCourantLoc.libellecv = ""
        patientCourantLoc.regime = carteVLoc.assure.Fields(VITALE_CODE_REGIME)

        ' patient_tla is True only when contexte_tla is longer than one character.
        patientCourantLoc.patient_tla = Len(tbPatientLoc.Fields("contexte_tla").Value) > 1
        ' getMedecinReferent reads the shared tbPatient, not tbPatientLoc, so this value follows
        ' tbPatient's current row. Every caller in this file passes tbPatient itself.
        patientCourantLoc.medecinReferent = getMedecinReferent()
        ' The MSS flags go through truesinull and the used first name through videsinull, so null
        ' columns get those helpers' defaults.
        patientCourantLoc.auto_trans_MSS_pat = truesinull(tbPatientLoc.Fields("auto_trans_MSS_pat"))
        patientCourantLoc.auto_trans_MSS_med = truesinull(tbPatientLoc.Fields("auto_trans_MSS_med"))
        patientCourantLoc.prenomUtilise = videsinull(tbPatientLoc.Fields("prenomUtilise"))
        Return patientCourantLoc
    End Function


    Public Function getInfosPatientBase() As donnpatass Implements Formsoin_interface.getInfosPatientBase


        ' Builds the result from the shared tbPatient's current row.
        Return getInfosPatientBaseTb(tbPatient)


    End Function

    Function getInfosPatientBaseSelection(numSecu As String, dateNaissance As String, rang As String) As donnpatass Implements Formsoin_interface.getInfosPatientBaseSelection
        Dim requete As String = ""


        Try
            ' dateNaissance is read as YYYYMMDD and rearranged to DD/MM/YYYY, the text form stored
            ' in date_nais.
            Dim dateNaisFormate = Mid(dateNaissance, 7, 2) & "/" & Mid(dateNaissance, 5, 2) & "/" & Left(dateNaissance, 4)
            ' Single quotes are doubled so the SQL literals stay intact. The match uses the social
            ' security number and the birth date only.
            requete = "SELECT * FROM patient_data WHERE num_ss='" & Replace(numSecu, "'", "''") & "' and date_nais='" & Replace(dateNaisFormate, "'", "''") & "'"
            ' db_pat is opened lazily on first use.
            If db_pat Is Nothing Then OuvertureBase(db_pat, NomCompletBasePat)
            ' tbPatient is replaced by the query result, so later calls that read tbPatient see
            ' this selection.
            tbPatient = db_pat.OpenRecordset(requete)

            Return getInfosPatientBaseTb(tbPatient)
        Catch ex As Exception
            Dim msgerr = "erreur getInfosPatientBaseSelection requete =  " & requete & vbNewLine & " : " & ex.Message & vbNewLine & ex.StackTrace
            AjouteJournal(msgerr, True)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Copies the shared VITALE card data for beneficiary indpati into the current tbPatient row.
    ''' The caller must call AddNew or Edit before this and Update after it.
    ''' </summary>
    Private Sub mise_a_jour_champs_patient(ByVal indpati As Integer)
        Dim num_ss As String
        num_ss = VITALE.assure.Fields(VITALE_NUMERO_IMMAT)
        tbPatient.Fields("num_ss").Value = num_ss
        ' The card's YYYYMMDD birth date is stored as DD/MM/YYYY, the same form the lookups in
        ' this file query.
        Dim date_nais = Mid$(VITALE.benef(indpati).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid$(VITALE.benef(indpati).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid$(VITALE.benef(indpati).Fields(VITALE_DATE_NAISSANCE), 1, 4)
        tbPatient.Fields("date_nais").Value = date_nais
        tbPatient.Fields("nom").Value = VITALE.benef(indpati).Fields(VITALE_NOM_PATRO)
        tbPatient.Fields("prenom").Value = VITALE.benef(indpati).Fields(VITALE_PRENOM)
        ' benec is set before comp_patient, which builds the ssv text for that beneficiary. Unlike
        ' in getInfosPatientBaseTb, benec keeps this value after the method returns.
        benec = indpati
        tbPatient.Fields("ssv").Value = comp_patient()
    End Sub
    Public Sub creer_patient(ByVal indp As Integer) Implements Formsoin_interface.creer_patient
        ' Any previous shared recordset is closed before it is replaced.
        If tbPatient IsNot Nothing Then
            tbPatient.Close()
        End If

        If db_pat Is Nothing Then OuvertureBase(db_pat, NomCompletBasePat)

        ' The whole table is opened only so a row can be appended. The new num comes from
        ' SqlAutoNum.
        tbPatient = db_pat.OpenRecordset("SELECT * FROM patient_data")
        tbPatient.AddNew()

        tbPatient.Fields("num").Value = SqlAutoNum(db_pat, "patient_data", "num")

        mise_a_jour_champs_patient(indp)

        ' In DAO, the record that was current before AddNew stays current after Update, so
        ' tbPatient is not left on the new row by this call.
        tbPatient.Update()
    End Sub
    Public Sub misajour_patient(ByVal indp) Implements Formsoin_interface.misajour_patient
        ' Without a shared recordset this does nothing. Otherwise it rewrites the current row from
        ' the card for beneficiary indp.
        If tbPatient Is Nothing Then Exit Sub
        tbPatient.Edit()
        mise_a_jour_champs_patient(indp)
        tbPatient.Update()

    End Sub
    Public Function getContratMutuelleBasePatient() As String Implements Formsoin_interface.getContratMutuelleBasePatient
        ' The contract is read from ssv_ecrans.parametresComplementaire, not from a database
        ' query.
        Return ssv_ecrans.parametresComplementaire.parametres.contrat
    End Function
    Public Sub ajout_patient_xml(ByVal patientnvxml As patientcreationxml) Implements Formsoin_interface.ajout_patient_xml

    End Sub

    Sub charger_vitale_manuel(en_smg As Boolean) Implements Formsoin_interface.charger_vitale_manuel

    End Sub


    Function exportXmlPatient(patientxml As patientcartexml, nomAssure As String, nomBeneficiaire As String) As ZenveLio.structures_publiques_xml.retourExportXMLStr Implements Formsoin_interface.exportXmlPatient
        ' Returns an empty result structure; nothing is exported.
        Return New ZenveLio.structures_publiques_xml.retourExportXMLStr

    End Function


    ''' <summary>
    ''' cherche un patient correspondant à la vitale, si trouvé, le charge
    ''' </summary>
    ''' <returns>un indicateur si un correspondant a été trouvé</returns>
    ''' <remarks></remarks>
    Public Function rechercher_patient_vitale(ByVal indvitale As Short) As Boolean Implements Formsoin_interface.rechercher_patient_vitale
        Dim requete As String
        'on recherche si patient existe deja
        '        le champs nom doit avoir été vidé de tout accent pour pouvoir matcher
        requete = "SELECT * FROM patient_data WHERE nom LIKE '" & accesbd32.trtaccentforlike(normalizenomprenom(VITALE.benef(indvitale).Fields(VITALE_NOM_PATRO))) & "' and prenom like '" & accesbd32.trtaccentforlike(normalizenomprenom(VITALE.benef(indvitale).Fields(VITALE_PRENOM))) & "' and date_nais='" & Mid$(VITALE.benef(indvitale).Fields(VITALE_DATE_NAISSANCE), 7, 2) & "/" & Mid$(VITALE.benef(indvitale).Fields(VITALE_DATE_NAISSANCE), 5, 2) & "/" & Mid$(VITALE.benef(indvitale).Fields(VITALE_DATE_NAISSANCE), 1, 4) & "'"
        If db_pat Is Nothing Then OuvertureBase(db_pat, NomCompletBasePat)
        ' tbPatient is replaced and left on the first match, so the caller can go on to load or
        ' update that patient.
        tbPatient = db_pat.OpenRecordset(requete)
        ' True when at least one row matched.
        Return Not tbPatient.EOF
    End Function

    Public Sub TLA_MAJ_DonneesComp(donneesCompTLA() As SSVBloc, nbdonneesCompTLA As Short) Implements Formsoin_interface.TLA_MAJ_DonneesComp

    End Sub

    Public Function getInfoRtfDeBasePatient(ByVal typeInfoAChercher As String, ByRef infoRetournee As String) As Boolean Implements Formsoin_interface.getInfoRtfDeBasePatient

    End Function


    Public Function okPatientBase() As Boolean Implements Formsoin_interface.okPatientBase

    End Function
    ''' <summary>
    ''' met l'info du patient en cours de façon a ce qu'il soit retrouve si il a deja ete lu
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub selectionnerPatientCourantBaseSiPresent(identPatient As Integer) Implements Formsoin_interface.selectionnerPatientCourantBaseSiPresent

    End Sub

    Public Sub savprixixranix() Implements Formsoin_interface.savprixixranix

    End Sub

    Public Function getIdentifiantPatientCourantBase() As Integer Implements Formsoin_interface.getIdentifiantPatientCourantBase
        ' Returns the num of tbPatient's current row.
        Return CInt(tbPatient.Fields("num").Value)
    End Function

    Public Sub SetPeriodesMutuelleDeBasePatient(index_beneficiaire As Integer, contrat_vitale_sans_date_de_validite As Boolean) Implements Formsoin_interface.SetPeriodesMutuelleDeBasePatient

    End Sub

    Public Function getMedecinReferent() As String
        Dim medecin = ""
        Dim ssv As String
        Dim num_carnet, col, lin As String
        ' Reduc and the StringUtil extractors are applied to the carnet column in turn. The doctor
        ' key used below is the number ExtrNum returns after the three Extr calls.
        ssv = Reduc(tbPatient.Fields("carnet").Value, 0)
        num_carnet = ""
        num_carnet = StringUtil.Extr(ssv, 0)
        col = StringUtil.Extr(ssv, 0) 'pas utilise
        lin = StringUtil.Extr(ssv, 0) 'pas utilise
        Dim tbMed As DAO.Recordset = Nothing

        ' The key is looked up in medecin_base through db_com. NumIdentification is returned when
        ' a row exists, and "" otherwise.
        tbMed = SqlSelect(db_com, "medecin_base", "where num = " & StringUtil.ExtrNum(ssv, 0), "", "", "", "", 0, False)
        If tbMed.RecordCount > 0 Then
            medecin = tbMed.Fields("NumIdentification").Value
        End If
        ' The lookup recordset is always closed before returning, whether or not a row was found.
        tbMed.Close()
        tbMed = Nothing

        Return medecin
    End Function

    Public Function getLibelleRegimePatient(ByVal identPatient As String) As String Implements Formsoin_interface.getLibelleRegimePatient
        Return ""
    End Function
    Public Sub receptionRSP(ByVal infosRspRecu As RSPInfos) Implements Formsoin_interface.receptionRSP
        Dim rsCons As DAO.Recordset
        Dim totalMontantFacture As Double
        Dim laSt, tmp As String
        Dim int1, int2 As Integer
        Dim int3, int4 As Integer
        Dim nomPatient As String
        Dim tabOrganismeIdent As List(Of String)
        Dim noFactFinal As Int64
        Dim noFactFinalSTR As String
        Dim tbStocDES As DAO.Recordset
        Dim rec As DAO.Recordset
        Dim paie As DAO.Recordset


        ' IsNumeric(Nothing) is False, so the non-short-circuit Or does not throw on a missing
        ' number. These early exits skip setRetourTraite, so the return is not marked treated.
        If infosRspRecu.RSPnumFacture Is Nothing Or Not IsNumeric(infosRspRecu.RSPnumFacture) Then
            Exit Sub
        End If

        ' A return whose compulsory and complementary amounts are both zero is ignored in the same
        ' way.
        If infosRspRecu.RSPtotalMontantComp = 0 And infosRspRecu.RSPtotalMontantAmo = 0 Then
            Exit Sub
        End If

        ' The total is kept in euros and compared later with receipt amounts stored in cents.
        totalMontantFacture = infosRspRecu.RSPtotalMontantComp + infosRspRecu.RSPtotalMontantAmo

        tabOrganismeIdent = New List(Of String)

        ' Recuperation de l'identifiant de remplacement
        Dim tbRemplace As DAO.Recordset = accesbd32.bdd.OpenRecordset("Select * from remplacant", DAO.RecordsetTypeEnum.dbOpenSnapshot)
        While Not tbRemplace.EOF
            Dim tmpIdentRemplace As String = tbRemplace.Fields("identremplace").Value
            If Left(infosRspRecu.RSPdestinataire, tmpIdentRemplace.Length) = tmpIdentRemplace Then

                ' le destinataire du paiement est l'un des identifiants de remplcement 
                tabOrganismeIdent.Add(tbRemplace.Fields("identremplacant").Value)
            End If
            tbRemplace.MoveNext()
        End While
        tbRemplace.Close()

        ' Recuperation de la facture dans la table Consult_data
        laSt = "select * from consult_data where num_fse=" & Convert.ToUInt64(infosRspRecu.RSPnumFacture) & " and (num_id_facture=" & "'" & Replace(infosRspRecu.RSPdestinataire, "'", "''") & "'"
        For int1 = 0 To tabOrganismeIdent.Count - 1
            laSt = laSt & " or num_id_facture=" & "'" & Replace(tabOrganismeIdent(int1), "'", "''") & "'"
        Next
        ' Sorting by num DESC puts the most recent consultation row first, and that row is the one
        ' used below.
        laSt = laSt & ") order by num DESC"
        rsCons = db_consult.OpenRecordset(laSt)

        Log("infosRspRecu.RSPnumFacture = " & infosRspRecu.RSPnumFacture)

        ' When no row matched directly, the number is looked up as a collective TLA invoice in
        ' stockage_DES. Its SDES_CODE is then used as num_fse, this time without any identifier
        ' filter.
        If NoMatch(rsCons) Then ' rechercher l'eventuel numeor de facture collectif
            noFactFinal = 0
            tbRemplace = accesbd32.bdd.OpenRecordset("Select * from stockage_DES where SDES_NO_FACT_TLA = " & infosRspRecu.RSPnumFacture, DAO.RecordsetTypeEnum.dbOpenSnapshot)
            If Not tbRemplace.EOF Then
                noFactFinal = tbRemplace.Fields("SDES_CODE").Value
                noFactFinalSTR = tbRemplace.Fields("SDES_CODE").Value
                Log("noFactFinalSTR = " & noFactFinalSTR)
            End If
            Log("noFactFinalSTR 00")
            ' rsCons is replaced only when a positive SDES_CODE was found. Otherwise the empty
            ' result stands and nothing is paid.
            If noFactFinal > 0 Then
                rsCons.Close()
                rsCons = db_consult.OpenRecordset("Select * from consult_data where num_fse=" & noFactFinal & " order by num DESC")
            End If
            tbRemplace.Close()
            tbRemplace = Nothing
        End If

        If Not NoMatch(rsCons) Then ' si on n'a pas trouve le numero de la facture on ne fait rien

            ' on va chercher l'impaye correspondant
            tbStocDES = db_pat.OpenRecordset("Select * from impaye_data where num=" & rsCons.Fields("num_impaye").Value)
            If Not NoMatch(tbStocDES) Then

                ' On trouve l'impaye associe a la facture donc on marque que cette facture est payee ==>  AU control de la date de paiement on verra plus tard
                If tbStocDES.Fields("num_recette").Value = 0 Then
                    ' montant_fse is read in order as four numbers, then the patient name, then
                    ' the address. The second and third numbers become the two payment amounts
                    ' below.
                    tmp = tbStocDES.Fields("montant_fse").Value
                    int1 = StringUtil.ExtrNum(tmp, 0)
                    int2 = StringUtil.ExtrNum(tmp, 0)
                    int3 = StringUtil.ExtrNum(tmp, 0)
                    int4 = StringUtil.ExtrNum(tmp, 0)
                    nomPatient = StringUtil.Extr(tmp, 0)
                    Dim adresse = StringUtil.Extr(tmp, 0)

                    ' Puis il faut faire la recette et le paiement pour la facture de patient + indiquer le reglement par TLA
                    tbRemplace = db_pat.OpenRecordset("Select max (num) As [maxid] from rec_data", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                    Dim identNvRec As Integer = 0
                    If Not IsDBNull(tbRemplace.Fields("maxid").Value) Then identNvRec = tbRemplace.Fields("maxid").Value + 1
                    tbRemplace.Close()

                    tbRemplace = db_pat.OpenRecordset("Select max (num) As [maxid] from paiement_data", DAO.RecordsetTypeEnum.dbOpenSnapshot)
                    Dim identNvPaiement As Integer = 0
                    If Not IsDBNull(tbRemplace.Fields("maxid").Value) Then identNvPaiement = tbRemplace.Fields("maxid").Value + 1
                    tbRemplace.Close()
                    tbRemplace = Nothing

                    rec = db_pat.OpenRecordset("Select * from rec_data")

                    ' A receipt is created only when at least one amount is positive. Its montant
                    ' is the sum, and the unpaid record is linked to it through num_recette. With
                    ' both amounts at zero, num_recette stays 0 and the lookup below looks for
                    ' receipt 0.
                    If int2 > 0 Or int3 > 0 Then
                        ' On est oblige d'ajouter un enregistrement car 1 ou plusieurs paiements + 1 recette pour des facture de TLA car on n'avait pas la repartition des moyens de paiements
                        rec.AddNew()
                        rec.Fields("num").Value = identNvRec
                        rec.Fields("Date").Value = tbStocDES.Fields("Date").Value
                        rec.Fields("num_patient").Value = tbStocDES.Fields("num_patient").Value
                        rec.Fields("num_medecin").Value = tbStocDES.Fields("num_medecin").Value
                        rec.Fields("montant").Value = int2 + int3
                        rec.Update()

                        tbStocDES.Edit()
                        tbStocDES.Fields("num_recette").Value = identNvRec
                        tbStocDES.Update()

                        paie = db_pat.OpenRecordset("Select * from paiement_data")

                        ' The description text is built once and shared by both payment lines. It
                        ' holds a leading separator, the unpaid record's name, an empty field,
                        ' today's date, the address, the patient name and a final empty field, all
                        ' separated by sep0.
                        Dim st As String = StringUtil.sep0
                        st = st & tbStocDES.Fields("nom").Value & StringUtil.sep0
                        st = st & StringUtil.sep0
                        st = st & sDateJour & StringUtil.sep0
                        st = st & adresse & StringUtil.sep0
                        st = st & nomPatient & StringUtil.sep0
                        st = st & StringUtil.sep0
                        If int2 > 0 Then
                            paie.AddNew()
                            paie.Fields("num").Value = identNvPaiement
                            ' The id is advanced after each row, so two payments get consecutive
                            ' numbers.
                            identNvPaiement = identNvPaiement + 1
                            paie.Fields("num_recette").Value = identNvRec
                            paie.Fields("montant").Value = int2
                            paie.Fields("s").Value = st
                            paie.Fields("num_medecin").Value = tbStocDES.Fields("num_medecin").Value
                            paie.Fields("num_patient").Value = tbStocDES.Fields("num_patient").Value
                            paie.Fields("mode").Value = 5 ' cheque
                            ' New lines start unpaid. The matching step below decides which of
                            ' them are marked paid.
                            paie.Fields("paye").Value = False
                            paie.Update()
                        End If
                        If int3 > 0 Then
                            paie.AddNew()
                            paie.Fields("num").Value = identNvPaiement
                            identNvPaiement = identNvPaiement + 1
                            paie.Fields("num_recette").Value = identNvRec
                            paie.Fields("montant").Value = int3
                            paie.Fields("s").Value = st
                            paie.Fields("num_medecin").Value = tbStocDES.Fields("num_medecin").Value
                            paie.Fields("num_patient").Value = tbStocDES.Fields("num_patient").Value
                            paie.Fields("mode").Value = 2 ' especes
                            paie.Fields("paye").Value = False
                            paie.Update()
                        End If
                        paie.Close()

                    End If
                    rec.Close()
                End If

                ' The receipt is re-read by num_recette, whether it was just created or existed
                ' already.
                rec = db_pat.OpenRecordset("Select * from rec_data where num=" & tbStocDES.Fields("num_recette").Value)
                If Not NoMatch(rec) Then ' On ne s'occupe pas de toute autre facture ( il y a des pb) 

                    ' Full settlement means the receipt's montant in cents equals the rounded
                    ' total times 100, or is within 5 of that value after ConvEuroFranc. For
                    ' example, 10.00 + 5.50 gives 1550, so a receipt of 1550 is fully paid.
                    If rec.Fields("montant").Value = Math.Round(totalMontantFacture * 100) Or Math.Abs(rec.Fields("montant").Value - ConvEuroFranc(Math.Round(totalMontantFacture * 100))) < 5 Then
                        ' on sait que tout a ete regle , donc on marque toute les jnes de paiement de cette facture comme paye par TLA
                        paie = db_pat.OpenRecordset("Select * from paiement_data where num_recette=" & tbStocDES.Fields("num_recette").Value)
                        While Not (paie.NoMatch Or paie.EOF)
                            ' The loop stops at the first row that belongs to another receipt.
                            ' EditEnr and UpdateEnr wrap each edit.
                            If paie.Fields("num_recette").Value <> tbStocDES.Fields("num_recette").Value Then
                                Exit While
                            Else
                                BaseUtil.EditEnr(paie, Nothing)
                                paie.Fields("paye").Value = True
                                If IsDate(infosRspRecu.RSPdatefacturation) Then
                                    paie.Fields("date_depot").Value = CDate(infosRspRecu.RSPdatefacturation)
                                Else
                                    paie.Fields("date_depot").Value = rec.Fields("Date").Value
                                End If
                                BaseUtil.UpdateEnr(paie, False)
                            End If
                            paie.MoveNext()
                        End While
                        paie.Close()
                    Else

                        ' On ne peut pas savoir quelle mode de paiement a ete utilisee donc on verifie par rapport au montant , o.015 & pres par rapport a ce qui vient de nous etre envoyer
                        paie = db_pat.OpenRecordset("Select * from paiement_data where num_recette=" & tbStocDES.Fields("num_recette").Value)
                        While Not (paie.NoMatch Or paie.EOF)
                            If paie.Fields("num_recette").Value <> tbStocDES.Fields("num_recette").Value Then
                                Exit While
                            Else
                                ' A line is marked paid only when its montant matches one part
                                ' alone, either the compulsory or the complementary amount,
                                ' exactly in cents or within 5 after ConvEuroFranc. For example,
                                ' with 10.00 and 5.50, lines of 1000 or 550 are paid and any other
                                ' line is left as it was.
                                If paie.Fields("montant").Value = Math.Round(infosRspRecu.RSPtotalMontantAmo * 100) Or _
                                   paie.Fields("montant").Value = Math.Round(infosRspRecu.RSPtotalMontantComp * 100) Or _
                                   Math.Abs(ConvEuroFranc(Math.Round(infosRspRecu.RSPtotalMontantAmo * 100)) - paie.Fields("montant").Value) < 5 Or _
                                   Math.Abs(ConvEuroFranc(Math.Round(infosRspRecu.RSPtotalMontantComp * 100)) - paie.Fields("montant").Value) < 5 Then
                                    BaseUtil.EditEnr(paie, Nothing)
                                    paie.Fields("paye").Value = True
                                    If IsDate(infosRspRecu.RSPdatefacturation) Then
                                        paie.Fields("date_depot").Value = CDate(infosRspRecu.RSPdatefacturation)
                                    Else
                                        paie.Fields("date_depot").Value = rec.Fields("Date").Value
                                    End If
                                    BaseUtil.UpdateEnr(paie, False)
                                End If
                            End If
                            paie.MoveNext()
                        End While
                        paie.Close()
                    End If
                End If
                rec.Close()
            End If
            tbStocDES.Close()

        End If 'si on a trouve la facture dans consult_data
        rsCons.Close()
        ' The return is marked treated once its number and amounts passed the first checks, even
        ' when no consultation or receipt matched.
        setRetourTraite(infosRspRecu.identRsp)

    End Sub

    Public Sub imprimerFeuilleDeSoins(noFse As Integer, Optional cheminFichier As String = "") Implements Formsoin_interface.imprimerFeuilleDeSoins
        ' Printing is handed to imprimerFse with fixed arguments 0 and True. The optional file
        ' path is passed through unchanged.
        interface_entree_Transmission.imprimerFse(noFse, 0, True, cheminFichier)
    End Sub

    Public Function recupereInfosPatientImpression(identPatient As Integer, nomPatient As String, prenomPatient As String) As tPatientInfos Implements Formsoin_interface.recupereInfosPatientImpression
        ' recup des infos du patient
        Dim critererecherchePatient = "(num = " & identPatient & ")"

        If db_pat Is Nothing Then OuvertureBase(db_pat, NomCompletBasePat)
        ' Only the row whose num equals identPatient is selected. db_pat is opened first if
        ' needed.
        Dim tbPat = SqlSelect(db_pat, "patient_data", critererecherchePatient, "", "*", "", "", 0, False)
        Dim tpatient As New tPatientInfos
        ' With no row found, patientOk is False and every other field keeps its default.
        If tbPat.EOF Or tbPat.BOF Then
            tpatient.patientOk = False
            tbPat.Close()
            Return tpatient
        Else
            tpatient.patientOk = True
        End If
        Dim VITALEpat As cartevitale
        Dim PFpatLoc As preferencesFacturation
        VITALEpat = New structures_publiques_cartevitale.cartevitale
        PFpatLoc = New preferencesFacturation
        ' The stored ssv text is decoded into a fresh local card. Regime, caisse and centre come
        ' from that copy, and the insured person's names from the shared InfosAssure.
        decomp_patient(tbPat.Fields("ssv").Value, VITALEpat, PFpatLoc)
        tbPat.Close()

        tpatient.prenom_assure = InfosAssure.prenom_assure
        tpatient.nom_assure = InfosAssure.nom_assure
        tpatient.regime = VITALEpat.assure.Fields(VITALE_CODE_REGIME)
        tpatient.caisse = VITALEpat.assure.Fields(VITALE_CAISSE_GESTIONNAIRE)
        tpatient.centre = VITALEpat.assure.Fields(VITALE_CENTRE_GESTIONNAIRE)


        Return tpatient

    End Function

    Private Function signalerAvancementPurge(type As structures_publiques_librairie.PURGEAUTO_TYPE, duree As PURGEAUTO_DUREE, enrDeleted As Integer, filesDeleted As Integer) As Boolean Implements Formsoin_interface.signalerAvancementPurge
        Return False
    End Function

    Public Sub compacterBaseDeDonneePurge() Implements Formsoin_interface.compacterBaseDeDonneePurge
    End Sub

    Function retourTransmission() As Boolean Implements Formsoin_interface.retourTransmission
        Return False
    End Function

    Sub afficherParametresTransmission() Implements Formsoin_interface.afficherParametresTransmission
        Dim fparatrans As New pinternet
        fparatrans.ShowDialog()
        fparatrans = Nothing

    End Sub


    ''' <summary>
    ''' Demande le choix de l'accident de travail, choixAtV est toujours null,  on garde le parametre a cause de la librairie generique 
    ''' </summary>
    ''' <param name="choixAtV"></param>
    ''' <remarks></remarks>
    Sub choixAccidentDeTravail(annule As Boolean, choixAtV As tChoixAt) Implements Formsoin_interface.choixAccidentDeTravail
        ' On cancel only the accident flag is cleared. The form fields are left as they were.
        If annule Then
            facfse.ident.en_accident_de_travail = False
        Else
            facfse.ident.en_accident_de_travail = True
            ' "O" ticks the first-care box and "N" unticks it. Any other value leaves the box
            ' unchanged.
            If choixAtV.premiersSoins = "O" Then
                frmfse.PremSoins.CheckState = CheckState.Checked
            End If
            If choixAtV.premiersSoins = "N" Then
                frmfse.PremSoins.CheckState = CheckState.Unchecked
            End If

            frmfse.ddate(2).Text = choixAtV.dateacc
            frmfse.num_accident.Text = choixAtV.noacc
            frmfse.cle_accident.Text = choixAtV.cleacc


            'supprimer toute region centre non associes au regime choisi
            Dim regcentreLoc As String = choixAtV.regacc & choixAtV.caisseacc & choixAtV.centacc

            Dim codeOrganismeFinal As String = "", codeCleOrganismeFinal As String = ""
            ' The combo list is rebuilt from getOrganismesAt. The entry equal to the key is
            ' selected and supplies numeroAt and the organism key. If several entries match, the
            ' last one wins; if none match, both codes stay "" and TCodeAT becomes a single space.
            frmfse.C_AT.Items.Clear()
            Dim organismesDAt = interface_entree_vitale.getOrganismesAt()
            For i = 0 To organismesDAt.Count - 1
                frmfse.C_AT.Items.Add(organismesDAt(i).numeroOrganisme)
                If organismesDAt(i).numeroOrganisme = regcentreLoc Then
                    codeOrganismeFinal = organismesDAt(i).numeroAt
                    codeCleOrganismeFinal = organismesDAt(i).cleNumeroOrganisme
                    frmfse.C_AT.SelectedIndex = frmfse.C_AT.Items.Count - 1
                End If
            Next
            frmfse.organismeAT.Text = regcentreLoc
            frmfse.TCodeAT.Text = codeOrganismeFinal & " " & codeCleOrganismeFinal
            frmfse.TIdAT.Text = codeOrganismeFinal
            ' Left 2, Mid 3 for 3 and Right 4 assume the 2+3+4 layout. A shorter caisse or centre
            ' shifts the split.
            facfse.ident.regime_accident_de_travail = Left(regcentreLoc, 2)
            facfse.ident.caisse_accident_de_travail = Mid(regcentreLoc, 3, 3)
            facfse.ident.centre_accident_de_travail = Right(regcentreLoc, 4)

        End If
    End Sub

    ''' <summary>
    ''' Adds or removes the menu entry named octItem according to facfse.ident.avecOct. The lookup
    ''' by name keeps the entry from being added twice, so repeated calls change nothing once the
    ''' menu matches the flag.
    ''' </summary>
    Public Shared Sub gereAffichageMenuOct()
        If Strfse.facfse.ident.avecOct And frmMDI.menu_sesam.DropDownItems("octItem") Is Nothing Then
            Dim octItem As New System.Windows.Forms.ToolStripMenuItem
            octItem.Name = "octItem"
            octItem.Tag = "Lancer la fenêtre d'échange avec les OCT"
            octItem.Text = "Fenêtre d'échange avec les OCT"
            ' Clicks on the new entry are routed to FrmMdi.octItem_Click.
            AddHandler octItem.Click, AddressOf FrmMdi.octItem_Click
            frmMDI.menu_sesam.DropDownItems.Add(octItem)
        ElseIf Not Strfse.facfse.ident.avecOct And Not frmMDI.menu_sesam.DropDownItems("octItem") Is Nothing Then
            frmMDI.menu_sesam.DropDownItems.Remove(frmMDI.menu_sesam.DropDownItems("octItem"))
        End If
    End Sub


    Public Sub afficheChoixPrescripteur(affiche As Boolean) Implements Formsoin_interface.afficheChoixPrescripteur
    End Sub
    Sub init_interface_parfds() Implements Formsoin_interface.init_interface_parfds

    End Sub

    Sub miseAJourOct() Implements Formsoin_interface.miseAJourOct

    End Sub

    Sub apresModificationConventionContratComplementaire() Implements Formsoin_interface.apresModificationConventionContratComplementaire

    End Sub

    Sub fermerApplication() Implements Formsoin_interface.fermerApplication
        ' The bases are closed before FinPgm ends the program.
        interface_entree_generale_librairie.fermerBasesTransCAM()
        FinPgm()
    End Sub

    ''' <summary>
    ''' traiter le retour vitale pour la TLA
    ''' </summary>
    ''' <param name="identFse"></param>
    ''' <remarks></remarks>
    Sub gererFSETLA(identFse As Integer) Implements Formsoin_interface.gererFSETLA
        Dim optionsLoc As optionsPraticien

        ' The practitioner options supply noIdentFact, which Convert.ToInt64 needs as a numeric
        ' string. The TLA payment is recorded before the sheet is processed.
        optionsLoc = getOptionsPraticienLoc(tbMedecin)
        interface_entree_reglement.enregregfsetla(identFse)
        TraiteFSE(identFse, Convert.ToInt64(optionsLoc.noIdentFact))
    End Sub

    Public Function getSerialNumber() As String Implements Formsoin_interface.getSerialNumber
        ' All spaces are stripped from the serial number.
        Return num_serie.Replace(" ", "")
    End Function

    Public Sub retourIMT() Implements Formsoin_interface.retourIMT
        ' Nothing happens unless IMT is active. Otherwise the doctor fields held in communTeltarex
        ' are cleared first and stay Nothing unless a stored doctor is found.
        If Not imt_active() Then Exit Sub
        'delete les traces de l'imt
        communTeltarex.nom_medecinBD = Nothing
        communTeltarex.prenom_medecinBD = Nothing
        communTeltarex.ident_medecinBD = Nothing

        If Not medecinIMT Is Nothing Then
            ' Only response code "00" is acted on.
            If medecinIMT.code = "00" Then
                Dim nom_medBD, prenom_medBD, ident_medBD As String
                Dim positionMed1 As Short
                Dim positionMed2 As Short
                nom_medBD = "" : prenom_medBD = "" : ident_medBD = ""
                ' decomp_traitant reads the stored treating doctor. When none is stored, the IMT
                ' doctor is saved through comp_traitant, using the RPPS id when present and the
                ' Psam id otherwise. When one is stored, its values are copied into
                ' communTeltarex.
                decomp_traitant(nom_medBD, prenom_medBD, ident_medBD, positionMed1, positionMed2)

                If nom_medBD = "" Then
                    If Not medecinIMT.idRPPS Is Nothing Then
                        comp_traitant(medecinIMT.Nom, medecinIMT.Prenom, medecinIMT.idRPPS, iEtatParcours, iDeclareTraitant)
                    Else
                        comp_traitant(medecinIMT.Nom, medecinIMT.Prenom, medecinIMT.idPsam, iEtatParcours, iDeclareTraitant)
                    End If
                Else
                    communTeltarex.ident_medecinBD = ident_medBD
                    communTeltarex.nom_medecinBD = nom_medBD
                    communTeltarex.prenom_medecinBD = prenom_medBD
                End If
            Else
            End If
        End If


    End Sub

    ''' <summary>
    ''' indique que le patient est censé avoir choisi le service a horde dans le cadre du parcours déclaré.
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function jeSuisMedecinTraitant() As Boolean Implements Formsoin_interface.jeSuisMedecinTraitant
        Dim empty = ""
        Dim nom As String = ""
        Dim num As String = ""
        Dim pos1 As Short = 0
        Dim pos2 As Short
        ' decomp_traitant fills the doctor's name, id and positions. decompTraitantFait records
        ' that this decode ran, and iEtatParcours changes only when pos1 is positive.
        decomp_traitant(nom, empty, num, pos1, pos2)
        decompTraitantFait = True
        If pos1 > 0 Then iEtatParcours = pos1


        ' pos1, which stays 0 when nothing was decoded, is mapped to a care pathway. Only
        ' ACCES_PRIVILEGIE returns True.
        Dim droitsPraticien = ssv_ecrans.getParcoursDeSoinsDeIndexHorsFacturation(pos1)
        If droitsPraticien = ParcoursDeSoin.ACCES_PRIVILEGIE Then
            Return True
        Else
            Return False
        End If

    End Function

    Public Function fseValidePourTransmission(numFse As Integer) As Boolean Implements Formsoin_interface.fseValidePourTransmission
        Dim rs As DAO.Recordset

        ' envoyerFSENonPayees defaults to 1, so every sheet is accepted unless the key is set to
        ' another value.
        If GetPrivateProfileInt("general", "envoyerFSENonPayees", 1, tcecini) = 1 Then
            Return True
        Else
            fseValidePourTransmission = True
            ' Only the newest consultation row for the sheet is checked. A code_consult below 2
            ' blocks the sheet, while a missing row leaves it valid.
            rs = db_consult.OpenRecordset("Select * from consult_data where num_fse=" & numFse & " order by num DESC")
            If Not rs.EOF And Not rs.NoMatch Then
                If rs.Fields("code_consult").Value < 2 Then fseValidePourTransmission = False
            End If
            rs.Close()
            rs = Nothing
        End If
    End Function

    Public Sub miseAJourInformationsStockageFSE(ByRef sto_fse As Stockage.descsto) Implements Formsoin_interface.miseAJourInformationsStockageFSE

    End Sub

    Public Function getOptionsPraticienAg2035() As optionsAg2035 Implements Formsoin_interface.getOptionsPraticienAg2035

        Return Nothing


    End Function

    Public Function getInfosPatientCourant() As infosGeneralesPatient Implements Formsoin_interface.getInfosPatientCourant
        Dim infos As New infosGeneralesPatient
        infos.nomFamille = ""
        infos.nomUsuel = ""
        Return infos
    End Function

    Public Sub printDMTCerfa(ByVal declaration As DeclarationMT) Implements Formsoin_interface.printDMTCerfa


        Try
            ' The preview form's printer is set up first. Its settings are applied to the document
            ' only when InitPrinter_new succeeds; otherwise the document keeps its own settings.
            Dim PrintSetup As New System.Drawing.Printing.PrinterSettings
            Call InitImprimante(frmApercuNew.Imprimante, frmApercuNew.Name)
            If InitPrinter_new(PrintSetup, frmApercuNew.Imprimante) Then
                frmiris.PrintDocument1.PrinterSettings = PrintSetup


            End If
            ' The declaration is recorded only when the preview dialog returns OK. Any exception
            ' is shown in a box, and nothing is recorded.
            If frmiris.PrintPreviewDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                DMTiService.enregistreDeclarationMT(declaration)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try


    End Sub


    Sub lireVitale_callback() Implements Formsoin_interface.lireVitale_callback
    End Sub

    Function getRecordsetPatientCourant() As DAO.Recordset Implements Formsoin_interface.getRecordsetPatientCourant
        Return tbPatient
    End Function


    Function getMessageRecu(numMess As Integer) As messageRecuCommun Implements Formsoin_interface.getMessageRecu
        Dim cn As DAO.Database
        Dim res As DAO.Recordset
        Dim st As String
        Dim mess As messageRecuCommun
        ' Returns Nothing when the file is missing, the base does not open, or no hprim row has
        ' that numMess.
        If File.Exists(NomcompletBaseKermyse) Then
            cn = Nothing
            st = ""
            If OuvertureBase(cn, NomcompletBaseKermyse) Then
                st = "SELECT * FROM hprim WHERE numMess = " & numMess

                res = cn.OpenRecordset(st)
                If res.EOF Then
                    cn.Close()
                    Return Nothing
                Else
                    ' remplirMessageRecuCommun fills the structure from the row. sujet and
                    ' repertoire, the latter taken from messageId, are then set with null-safe
                    ' reads.
                    mess = ACCESMSSante.remplirMessageRecuCommun(res)
                    mess.sujet = videsinull(res.Fields("sujet"))
                    mess.repertoire = videsinull(res.Fields("messageId"))
                    res.Close()
                    cn.Close()
                    Return mess
                End If

            End If
        End If
        Return Nothing
    End Function

    Sub ajouteLogApplication(message As String) Implements Formsoin_interface.ajouteLogApplication
        ' Writes the message to the application journal with the True flag used elsewhere in this
        ' file.
        AjouteJournal(message, True)

    End Sub

    Public Function getInfosPatientBaseIdent(identPatient As Integer) As donnpatass Implements Formsoin_interface.getInfosPatientBaseIdent
        Return interface_generale_TransCAM.getInfosPatientBaseIdent(identPatient)
    End Function

    Sub afficherPopUp(message As String, Optional type As popupErreurType = popupErreurType.erreur) Implements Formsoin_interface.afficherPopUp
        ' Every popup type shows the same plain message box.
        MessageBox.Show(message)
    End Sub


End Class
