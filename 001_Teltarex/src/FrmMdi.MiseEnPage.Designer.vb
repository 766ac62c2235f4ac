Partial Class FrmMdi
    Inherits System.Windows.Forms.Form

#Region "Code généré par le Concepteur Windows Form "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMdi))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.menu_fichier = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_fichier_nouveau = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_fichier_ouvrir = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_fichier_importer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_fichier_enregistrer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_fichier_enregistrer_sous = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_fichier_1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_fichier_envoyer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_fichier_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_fichier_apercu = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_fichier_config = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_fichier_zoom = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fichier_zoom__1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fichier_zoom__2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fichier_zoom__3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fichier_zoom__4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fichier_zoom__5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fichier_zoom__6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fichier_zoom__7 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_fichier_imprimer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_fichier_3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_fichier_retour = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_fichier_4 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_fichier_quitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_annuler = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_ajouter = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_enregistrer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_alerte = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_effacer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_masquer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_effacer_recherche = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_edition_couper = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_copier = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_coller = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_coller_special = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_select_tout = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_deselect_tout = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_edition_gras = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_italique = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_souligne = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_barre = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_3 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_edition_hb_page = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_normal_page = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_4 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_edition_couleur = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_option = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_option_listecomplete = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_option_demasquer = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_option_demasquer_medicament = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_option_demasquer_Bio = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_option_demasquer_image = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_option_demasquer_Para = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_administratif = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_administratif_etat_civil = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_administratif_profession = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_administratif_impayé = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_administratif_ss = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_administratif_1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_administratif_recette = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_administratif_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_administratif_CopieFiche = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_administratif_TransfertPatient = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparatorVSM = New System.Windows.Forms.ToolStripSeparator()
        Me.EnvoyerVoletDeSynthèseMédicaleVSMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersDMPPatientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VersAdresseMSSantéToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImprimerPourLePatientToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RécupérerSurLeDMPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.FonctionINSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InterrogerINSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VérifierINSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListeDeTravailToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TracesINSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IntégrerFluxIdentitéToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableauDeBordToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NouveauCourrierToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_medical = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_medical_antecedent = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_medical_interdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_medical_pathologie = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_medical_allergie = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_medical_physiologie = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_medical_blocnote = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_medical_resume = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_medical_consult = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_medical_maquette = New System.Windows.Forms.ToolStripMenuItem()
        Me.Médical_1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_medical_terrain = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_prescription = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_prescription_ordo = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_prescription_bio = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_prescription_image = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_prescription_para = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_prescription_listeperso = New System.Windows.Forms.ToolStripMenuItem()
        Me.Menu_prescription_site = New System.Windows.Forms.ToolStripMenuItem()
        Me.DemandeDAccordPréalableToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ModèleDeNonPrescriptionDAntibiotiquesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EPrescriptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RechercheAvancéeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_document = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_document_courrier = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_document_bio = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_document_image = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_document_documentaire = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_creation = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_loupetexte = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_texte = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_pensebete = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_glossaire = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_administratif = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_agenda = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_telephone = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_boite = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_reparation = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_cps = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_vitale = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_outil_sesam_patient = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_fse = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_lot = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_b2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_archive = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_archive_assistance = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_archive_tarification = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_outil_sesam_mode = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_mode_secu = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_mode_iris = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_mode_sansvitale = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_mode_papier = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_mode_desynchro = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_identtla = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_outil_sesam_config = New System.Windows.Forms.ToolStripMenuItem()
        Me.RelireCarteCPSToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.PrescriptionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LecteurSESAMVitaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RemettreLesActesCCAMEnregistrésAuTarifDeRéférenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DMPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AccèsWebToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.StatutDMPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AutorisationsDMPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VerifierPatientDMPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RechercherDocumentsDMPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CréerAccèsPatientDMPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AnnuaireSanteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.teleAM = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_fenetre = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fenetre__1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fenetre__2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fenetre__3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fenetre__4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fenetre__5 = New System.Windows.Forms.ToolStripSeparator()
        Me._menu_fenetre__6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fenetre__7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fenetre__8 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fenetre__9 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fenetre__10 = New System.Windows.Forms.ToolStripSeparator()
        Me._menu_fenetre__11 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fenetre__12 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_fenetre__13 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_export = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_export_ag2035 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_export_ciel = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_acces = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_acces_base = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_acces_correspondant = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_acces_agenda = New System.Windows.Forms.ToolStripMenuItem()
        Me.RechercheDeEPrescriptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MiseÀJourManuelleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.GestionDesMessagesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableauDeBordToolStripMenuItemToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NouveauMailMsSantéToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RechercheDeDossierPatientEuropéenSésaliToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.LireQRVitaleToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RécupererContexteAPCVToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_formation = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__8 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__9 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__10 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__11 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__12 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__13 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__14 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__15 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__16 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__17 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__18 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__19 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__20 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__21 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__22 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__23 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__24 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__25 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_formation__26 = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_sesam = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_sesam_organisme = New System.Windows.Forms.ToolStripMenuItem()
        Me.ParamètresTransmissionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DiagnosticTransmissionToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DREDAnnulationToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.SpécialToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DécalageNuméroDeFactureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RéindexationDuRéférentielCCAMToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExporterLesGroupesDuneFactureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExporterLesGroupesB2DuneFactureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.VidageMémoireDeLaFactureToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.RetraitementDesFichiersRSPToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_logiciels = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_logiciel_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_logiciel_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_logiciel_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_logiciel_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_logiciel_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_logiciel_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_logiciel_7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_logiciel_8 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_logiciel_9 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_logiciel_10 = New System.Windows.Forms.ToolStripMenuItem()
        Me._menu_logiciel_11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuMaj = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAssistance = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_aide = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_aide_aide = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_aide_modeemploi = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_aide_Telemaintenance = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_aide_AnyDesk = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_aide_apropos = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_aide_simu = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_aide_fermerfenetre = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_stock = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_stock_approvisioner = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_stock_verifier = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_vide = New System.Windows.Forms.ToolStripMenuItem()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.File = New System.Windows.Forms.OpenFileDialog()
        Me.DialogSave = New System.Windows.Forms.SaveFileDialog()
        Me.DialogFont = New System.Windows.Forms.FontDialog()
        Me.DialogColor = New System.Windows.Forms.ColorDialog()
        Me.DialogPrint = New System.Windows.Forms.PrintDialog()
        Me.statut = New System.Windows.Forms.Panel()
        Me.TNomMode = New System.Windows.Forms.Label()
        Me.TNomMedecin = New System.Windows.Forms.Label()
        Me.Theure = New System.Windows.Forms.Label()
        Me.Tdate = New System.Windows.Forms.Label()
        Me.comm = New System.Windows.Forms.Label()
        Me.outils = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton9 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton10 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton11 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton12 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton13 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton14 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton15 = New System.Windows.Forms.ToolStripButton()
        Me.message_fpatient = New System.Windows.Forms.Label()
        Me.Imageoutils = New System.Windows.Forms.ImageList(Me.components)
        Me.MainMenu1.SuspendLayout()
        Me.statut.SuspendLayout()
        Me.outils.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_fichier, Me.menu_edition, Me.menu_option, Me.menu_administratif, Me.menu_medical, Me.menu_prescription, Me.menu_document, Me.menu_outil, Me.menu_fenetre, Me.menu_export, Me.menu_acces, Me.menu_formation, Me.menu_sesam, Me.menu_logiciels, Me.mnuMaj, Me.mnuAssistance, Me.menu_aide, Me.menu_stock, Me.menu_vide})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(1285, 24)
        Me.MainMenu1.TabIndex = 19
        '
        'menu_fichier
        '
        Me.menu_fichier.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_fichier_nouveau, Me.menu_fichier_ouvrir, Me.menu_fichier_importer, Me.menu_fichier_enregistrer, Me.menu_fichier_enregistrer_sous, Me.menu_fichier_1, Me.menu_fichier_envoyer, Me.menu_fichier_2, Me.menu_fichier_apercu, Me.menu_fichier_config, Me.menu_fichier_zoom, Me.menu_fichier_imprimer, Me.menu_fichier_3, Me.menu_fichier_retour, Me.menu_fichier_4, Me.menu_fichier_quitter})
        Me.menu_fichier.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_fichier.Name = "menu_fichier"
        Me.menu_fichier.Size = New System.Drawing.Size(54, 20)
        Me.menu_fichier.Text = "&Fichier"
        '
        'menu_fichier_nouveau
        '
        Me.menu_fichier_nouveau.Name = "menu_fichier_nouveau"
        Me.menu_fichier_nouveau.Size = New System.Drawing.Size(231, 22)
        Me.menu_fichier_nouveau.Text = "&Nouveau"
        '
        'menu_fichier_ouvrir
        '
        Me.menu_fichier_ouvrir.Name = "menu_fichier_ouvrir"
        Me.menu_fichier_ouvrir.Size = New System.Drawing.Size(231, 22)
        Me.menu_fichier_ouvrir.Text = "&Ouvrir un fichier "
        '
        'menu_fichier_importer
        '
        Me.menu_fichier_importer.Name = "menu_fichier_importer"
        Me.menu_fichier_importer.Size = New System.Drawing.Size(231, 22)
        Me.menu_fichier_importer.Text = "&Importer d'un fichier"
        '
        'menu_fichier_enregistrer
        '
        Me.menu_fichier_enregistrer.Name = "menu_fichier_enregistrer"
        Me.menu_fichier_enregistrer.Size = New System.Drawing.Size(231, 22)
        Me.menu_fichier_enregistrer.Text = "&Enregistrer dans un fichier"
        '
        'menu_fichier_enregistrer_sous
        '
        Me.menu_fichier_enregistrer_sous.Name = "menu_fichier_enregistrer_sous"
        Me.menu_fichier_enregistrer_sous.Size = New System.Drawing.Size(231, 22)
        Me.menu_fichier_enregistrer_sous.Text = "&Enregistrer sous . . ."
        '
        'menu_fichier_1
        '
        Me.menu_fichier_1.Name = "menu_fichier_1"
        Me.menu_fichier_1.Size = New System.Drawing.Size(228, 6)
        '
        'menu_fichier_envoyer
        '
        Me.menu_fichier_envoyer.Name = "menu_fichier_envoyer"
        Me.menu_fichier_envoyer.Size = New System.Drawing.Size(231, 22)
        Me.menu_fichier_envoyer.Text = "E&nvoyer . . . "
        '
        'menu_fichier_2
        '
        Me.menu_fichier_2.Name = "menu_fichier_2"
        Me.menu_fichier_2.Size = New System.Drawing.Size(228, 6)
        '
        'menu_fichier_apercu
        '
        Me.menu_fichier_apercu.Name = "menu_fichier_apercu"
        Me.menu_fichier_apercu.Size = New System.Drawing.Size(231, 22)
        Me.menu_fichier_apercu.Text = "&Apercu avant impression"
        '
        'menu_fichier_config
        '
        Me.menu_fichier_config.Name = "menu_fichier_config"
        Me.menu_fichier_config.Size = New System.Drawing.Size(231, 22)
        Me.menu_fichier_config.Text = "&Configuration de l'impression"
        '
        'menu_fichier_zoom
        '
        Me.menu_fichier_zoom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._menu_fichier_zoom__1, Me._menu_fichier_zoom__2, Me._menu_fichier_zoom__3, Me._menu_fichier_zoom__4, Me._menu_fichier_zoom__5, Me._menu_fichier_zoom__6, Me._menu_fichier_zoom__7})
        Me.menu_fichier_zoom.Name = "menu_fichier_zoom"
        Me.menu_fichier_zoom.Size = New System.Drawing.Size(231, 22)
        Me.menu_fichier_zoom.Text = "&Zoom édition ordonnance"
        '
        '_menu_fichier_zoom__1
        '
        Me._menu_fichier_zoom__1.Name = "_menu_fichier_zoom__1"
        Me._menu_fichier_zoom__1.Size = New System.Drawing.Size(102, 22)
        Me._menu_fichier_zoom__1.Text = "70%"
        '
        '_menu_fichier_zoom__2
        '
        Me._menu_fichier_zoom__2.Name = "_menu_fichier_zoom__2"
        Me._menu_fichier_zoom__2.Size = New System.Drawing.Size(102, 22)
        Me._menu_fichier_zoom__2.Text = "80%"
        '
        '_menu_fichier_zoom__3
        '
        Me._menu_fichier_zoom__3.Name = "_menu_fichier_zoom__3"
        Me._menu_fichier_zoom__3.Size = New System.Drawing.Size(102, 22)
        Me._menu_fichier_zoom__3.Text = "90%"
        '
        '_menu_fichier_zoom__4
        '
        Me._menu_fichier_zoom__4.Name = "_menu_fichier_zoom__4"
        Me._menu_fichier_zoom__4.Size = New System.Drawing.Size(102, 22)
        Me._menu_fichier_zoom__4.Text = "100%"
        '
        '_menu_fichier_zoom__5
        '
        Me._menu_fichier_zoom__5.Name = "_menu_fichier_zoom__5"
        Me._menu_fichier_zoom__5.Size = New System.Drawing.Size(102, 22)
        Me._menu_fichier_zoom__5.Text = "110%"
        '
        '_menu_fichier_zoom__6
        '
        Me._menu_fichier_zoom__6.Name = "_menu_fichier_zoom__6"
        Me._menu_fichier_zoom__6.Size = New System.Drawing.Size(102, 22)
        Me._menu_fichier_zoom__6.Text = "120%"
        '
        '_menu_fichier_zoom__7
        '
        Me._menu_fichier_zoom__7.Name = "_menu_fichier_zoom__7"
        Me._menu_fichier_zoom__7.Size = New System.Drawing.Size(102, 22)
        Me._menu_fichier_zoom__7.Text = "130%"
        '
        'menu_fichier_imprimer
        '
        Me.menu_fichier_imprimer.Name = "menu_fichier_imprimer"
        Me.menu_fichier_imprimer.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me.menu_fichier_imprimer.Size = New System.Drawing.Size(231, 22)
        Me.menu_fichier_imprimer.Text = "&Imprimer"
        '
        'menu_fichier_3
        '
        Me.menu_fichier_3.Name = "menu_fichier_3"
        Me.menu_fichier_3.Size = New System.Drawing.Size(228, 6)
        '
        'menu_fichier_retour
        '
        Me.menu_fichier_retour.Name = "menu_fichier_retour"
        Me.menu_fichier_retour.ShortcutKeys = CType(((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Shift) _
            Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me.menu_fichier_retour.Size = New System.Drawing.Size(231, 22)
        Me.menu_fichier_retour.Text = "&Retour"
        '
        'menu_fichier_4
        '
        Me.menu_fichier_4.Name = "menu_fichier_4"
        Me.menu_fichier_4.Size = New System.Drawing.Size(228, 6)
        '
        'menu_fichier_quitter
        '
        Me.menu_fichier_quitter.Name = "menu_fichier_quitter"
        Me.menu_fichier_quitter.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Q), System.Windows.Forms.Keys)
        Me.menu_fichier_quitter.Size = New System.Drawing.Size(231, 22)
        Me.menu_fichier_quitter.Text = "&Quitter"
        '
        'menu_edition
        '
        Me.menu_edition.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_edition_annuler, Me.menu_edition_ajouter, Me.menu_edition_enregistrer, Me.menu_edition_alerte, Me.menu_edition_effacer, Me.menu_edition_masquer, Me.menu_edition_effacer_recherche, Me.menu_edition_1, Me.menu_edition_couper, Me.menu_edition_copier, Me.menu_edition_coller, Me.menu_edition_coller_special, Me.menu_edition_select_tout, Me.menu_edition_deselect_tout, Me.menu_edition_2, Me.menu_edition_gras, Me.menu_edition_italique, Me.menu_edition_souligne, Me.menu_edition_barre, Me.menu_edition_3, Me.menu_edition_hb_page, Me.menu_edition_normal_page, Me.menu_edition_4, Me.menu_edition_couleur})
        Me.menu_edition.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_edition.Name = "menu_edition"
        Me.menu_edition.Size = New System.Drawing.Size(56, 20)
        Me.menu_edition.Text = "&Edition"
        '
        'menu_edition_annuler
        '
        Me.menu_edition_annuler.Name = "menu_edition_annuler"
        Me.menu_edition_annuler.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_annuler.Text = "&Annuler"
        '
        'menu_edition_ajouter
        '
        Me.menu_edition_ajouter.Name = "menu_edition_ajouter"
        Me.menu_edition_ajouter.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_ajouter.Text = "A&jouter"
        '
        'menu_edition_enregistrer
        '
        Me.menu_edition_enregistrer.Name = "menu_edition_enregistrer"
        Me.menu_edition_enregistrer.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_enregistrer.Text = "&Enregistrer dans le dossier"
        '
        'menu_edition_alerte
        '
        Me.menu_edition_alerte.Name = "menu_edition_alerte"
        Me.menu_edition_alerte.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_alerte.Text = "A&lerte"
        '
        'menu_edition_effacer
        '
        Me.menu_edition_effacer.Name = "menu_edition_effacer"
        Me.menu_edition_effacer.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_effacer.Text = "&Supprimer"
        '
        'menu_edition_masquer
        '
        Me.menu_edition_masquer.Name = "menu_edition_masquer"
        Me.menu_edition_masquer.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_masquer.Text = "&Masquer"
        '
        'menu_edition_effacer_recherche
        '
        Me.menu_edition_effacer_recherche.Name = "menu_edition_effacer_recherche"
        Me.menu_edition_effacer_recherche.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_effacer_recherche.Text = "Effacer les Recherches"
        '
        'menu_edition_1
        '
        Me.menu_edition_1.Name = "menu_edition_1"
        Me.menu_edition_1.Size = New System.Drawing.Size(207, 6)
        '
        'menu_edition_couper
        '
        Me.menu_edition_couper.Name = "menu_edition_couper"
        Me.menu_edition_couper.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_couper.Text = "Couper"
        '
        'menu_edition_copier
        '
        Me.menu_edition_copier.Name = "menu_edition_copier"
        Me.menu_edition_copier.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_copier.Text = "Copier "
        '
        'menu_edition_coller
        '
        Me.menu_edition_coller.Name = "menu_edition_coller"
        Me.menu_edition_coller.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_coller.Text = "Coller"
        '
        'menu_edition_coller_special
        '
        Me.menu_edition_coller_special.Name = "menu_edition_coller_special"
        Me.menu_edition_coller_special.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_coller_special.Text = "Coller sans mise en forme"
        '
        'menu_edition_select_tout
        '
        Me.menu_edition_select_tout.Name = "menu_edition_select_tout"
        Me.menu_edition_select_tout.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_select_tout.Text = "Selectionnner tout"
        '
        'menu_edition_deselect_tout
        '
        Me.menu_edition_deselect_tout.Name = "menu_edition_deselect_tout"
        Me.menu_edition_deselect_tout.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_deselect_tout.Text = "Deselectionner tout"
        '
        'menu_edition_2
        '
        Me.menu_edition_2.Name = "menu_edition_2"
        Me.menu_edition_2.Size = New System.Drawing.Size(207, 6)
        '
        'menu_edition_gras
        '
        Me.menu_edition_gras.Name = "menu_edition_gras"
        Me.menu_edition_gras.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_gras.Text = "&Gras"
        Me.menu_edition_gras.Visible = False
        '
        'menu_edition_italique
        '
        Me.menu_edition_italique.Name = "menu_edition_italique"
        Me.menu_edition_italique.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_italique.Text = "&italique"
        Me.menu_edition_italique.Visible = False
        '
        'menu_edition_souligne
        '
        Me.menu_edition_souligne.Name = "menu_edition_souligne"
        Me.menu_edition_souligne.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_souligne.Text = "&Souligné"
        Me.menu_edition_souligne.Visible = False
        '
        'menu_edition_barre
        '
        Me.menu_edition_barre.Name = "menu_edition_barre"
        Me.menu_edition_barre.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_barre.Text = "&Barré"
        Me.menu_edition_barre.Visible = False
        '
        'menu_edition_3
        '
        Me.menu_edition_3.Name = "menu_edition_3"
        Me.menu_edition_3.Size = New System.Drawing.Size(207, 6)
        '
        'menu_edition_hb_page
        '
        Me.menu_edition_hb_page.Name = "menu_edition_hb_page"
        Me.menu_edition_hb_page.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_hb_page.Text = "En-tête et pied de page"
        Me.menu_edition_hb_page.Visible = False
        '
        'menu_edition_normal_page
        '
        Me.menu_edition_normal_page.Enabled = False
        Me.menu_edition_normal_page.Name = "menu_edition_normal_page"
        Me.menu_edition_normal_page.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_normal_page.Text = "Corps du document"
        Me.menu_edition_normal_page.Visible = False
        '
        'menu_edition_4
        '
        Me.menu_edition_4.Name = "menu_edition_4"
        Me.menu_edition_4.Size = New System.Drawing.Size(207, 6)
        Me.menu_edition_4.Visible = False
        '
        'menu_edition_couleur
        '
        Me.menu_edition_couleur.Name = "menu_edition_couleur"
        Me.menu_edition_couleur.Size = New System.Drawing.Size(210, 22)
        Me.menu_edition_couleur.Text = "&Couleur"
        Me.menu_edition_couleur.Visible = False
        '
        'menu_option
        '
        Me.menu_option.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_option_listecomplete, Me.menu_option_demasquer, Me.menu_option_demasquer_medicament, Me.menu_option_demasquer_Bio, Me.menu_option_demasquer_image, Me.menu_option_demasquer_Para})
        Me.menu_option.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_option.Name = "menu_option"
        Me.menu_option.Size = New System.Drawing.Size(61, 20)
        Me.menu_option.Text = "&Options"
        '
        'menu_option_listecomplete
        '
        Me.menu_option_listecomplete.Name = "menu_option_listecomplete"
        Me.menu_option_listecomplete.Size = New System.Drawing.Size(367, 22)
        Me.menu_option_listecomplete.Text = "&Liste complete"
        '
        'menu_option_demasquer
        '
        Me.menu_option_demasquer.Name = "menu_option_demasquer"
        Me.menu_option_demasquer.Size = New System.Drawing.Size(367, 22)
        Me.menu_option_demasquer.Text = "&Démasquer tous les médicaments et toutes les variables"
        '
        'menu_option_demasquer_medicament
        '
        Me.menu_option_demasquer_medicament.Name = "menu_option_demasquer_medicament"
        Me.menu_option_demasquer_medicament.Size = New System.Drawing.Size(367, 22)
        Me.menu_option_demasquer_medicament.Text = "Démasquer les médicaments"
        '
        'menu_option_demasquer_Bio
        '
        Me.menu_option_demasquer_Bio.Name = "menu_option_demasquer_Bio"
        Me.menu_option_demasquer_Bio.Size = New System.Drawing.Size(367, 22)
        Me.menu_option_demasquer_Bio.Text = "Démasquer les variables de biologie"
        '
        'menu_option_demasquer_image
        '
        Me.menu_option_demasquer_image.Name = "menu_option_demasquer_image"
        Me.menu_option_demasquer_image.Size = New System.Drawing.Size(367, 22)
        Me.menu_option_demasquer_image.Text = "Démasquer les variables d'imagerie"
        '
        'menu_option_demasquer_Para
        '
        Me.menu_option_demasquer_Para.Name = "menu_option_demasquer_Para"
        Me.menu_option_demasquer_Para.Size = New System.Drawing.Size(367, 22)
        Me.menu_option_demasquer_Para.Text = "Démasquer les variables de paramédical"
        '
        'menu_administratif
        '
        Me.menu_administratif.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_administratif_etat_civil, Me.menu_administratif_profession, Me.menu_administratif_impayé, Me.menu_administratif_ss, Me.menu_administratif_1, Me.menu_administratif_recette, Me.menu_administratif_2, Me.menu_administratif_CopieFiche, Me.menu_administratif_TransfertPatient, Me.ToolStripSeparatorVSM, Me.EnvoyerVoletDeSynthèseMédicaleVSMToolStripMenuItem, Me.FonctionINSToolStripMenuItem, Me.TableauDeBordToolStripMenuItem, Me.NouveauCourrierToolStripMenuItem})
        Me.menu_administratif.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_administratif.Name = "menu_administratif"
        Me.menu_administratif.Size = New System.Drawing.Size(88, 20)
        Me.menu_administratif.Text = "&Administratif"
        '
        'menu_administratif_etat_civil
        '
        Me.menu_administratif_etat_civil.Name = "menu_administratif_etat_civil"
        Me.menu_administratif_etat_civil.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.E), System.Windows.Forms.Keys)
        Me.menu_administratif_etat_civil.Size = New System.Drawing.Size(322, 22)
        Me.menu_administratif_etat_civil.Text = "&Etat-civil"
        '
        'menu_administratif_profession
        '
        Me.menu_administratif_profession.Name = "menu_administratif_profession"
        Me.menu_administratif_profession.Size = New System.Drawing.Size(322, 22)
        Me.menu_administratif_profession.Text = "&Profession"
        '
        'menu_administratif_impayé
        '
        Me.menu_administratif_impayé.Name = "menu_administratif_impayé"
        Me.menu_administratif_impayé.Size = New System.Drawing.Size(322, 22)
        Me.menu_administratif_impayé.Text = "&Impayés"
        '
        'menu_administratif_ss
        '
        Me.menu_administratif_ss.Name = "menu_administratif_ss"
        Me.menu_administratif_ss.Size = New System.Drawing.Size(322, 22)
        Me.menu_administratif_ss.Text = "&Sécurité Soc. - Mutuelle -  ALD - Confidentiel"
        '
        'menu_administratif_1
        '
        Me.menu_administratif_1.Name = "menu_administratif_1"
        Me.menu_administratif_1.Size = New System.Drawing.Size(319, 6)
        '
        'menu_administratif_recette
        '
        Me.menu_administratif_recette.Name = "menu_administratif_recette"
        Me.menu_administratif_recette.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F), System.Windows.Forms.Keys)
        Me.menu_administratif_recette.Size = New System.Drawing.Size(322, 22)
        Me.menu_administratif_recette.Text = "&Règlements"
        '
        'menu_administratif_2
        '
        Me.menu_administratif_2.Name = "menu_administratif_2"
        Me.menu_administratif_2.Size = New System.Drawing.Size(319, 6)
        '
        'menu_administratif_CopieFiche
        '
        Me.menu_administratif_CopieFiche.Name = "menu_administratif_CopieFiche"
        Me.menu_administratif_CopieFiche.Size = New System.Drawing.Size(322, 22)
        Me.menu_administratif_CopieFiche.Text = "Copie de la fiche patient précédente"
        '
        'menu_administratif_TransfertPatient
        '
        Me.menu_administratif_TransfertPatient.Name = "menu_administratif_TransfertPatient"
        Me.menu_administratif_TransfertPatient.Size = New System.Drawing.Size(322, 22)
        Me.menu_administratif_TransfertPatient.Text = "Transfert dossier patient"
        '
        'ToolStripSeparatorVSM
        '
        Me.ToolStripSeparatorVSM.Name = "ToolStripSeparatorVSM"
        Me.ToolStripSeparatorVSM.Size = New System.Drawing.Size(319, 6)
        Me.ToolStripSeparatorVSM.Visible = False
        '
        'EnvoyerVoletDeSynthèseMédicaleVSMToolStripMenuItem
        '
        Me.EnvoyerVoletDeSynthèseMédicaleVSMToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.VersDMPPatientToolStripMenuItem, Me.VersAdresseMSSantéToolStripMenuItem, Me.ImprimerPourLePatientToolStripMenuItem, Me.RécupérerSurLeDMPToolStripMenuItem})
        Me.EnvoyerVoletDeSynthèseMédicaleVSMToolStripMenuItem.Name = "EnvoyerVoletDeSynthèseMédicaleVSMToolStripMenuItem"
        Me.EnvoyerVoletDeSynthèseMédicaleVSMToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.EnvoyerVoletDeSynthèseMédicaleVSMToolStripMenuItem.Text = "Volet de Synthèse Médicale (VSM)"
        Me.EnvoyerVoletDeSynthèseMédicaleVSMToolStripMenuItem.Visible = False
        '
        'VersDMPPatientToolStripMenuItem
        '
        Me.VersDMPPatientToolStripMenuItem.Name = "VersDMPPatientToolStripMenuItem"
        Me.VersDMPPatientToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.VersDMPPatientToolStripMenuItem.Text = "Vers DMP Patient"
        '
        'VersAdresseMSSantéToolStripMenuItem
        '
        Me.VersAdresseMSSantéToolStripMenuItem.Name = "VersAdresseMSSantéToolStripMenuItem"
        Me.VersAdresseMSSantéToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.VersAdresseMSSantéToolStripMenuItem.Text = "Vers adresse MSSanté"
        '
        'ImprimerPourLePatientToolStripMenuItem
        '
        Me.ImprimerPourLePatientToolStripMenuItem.Name = "ImprimerPourLePatientToolStripMenuItem"
        Me.ImprimerPourLePatientToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.ImprimerPourLePatientToolStripMenuItem.Text = "Imprimer pour le Patient"
        '
        'RécupérerSurLeDMPToolStripMenuItem
        '
        Me.RécupérerSurLeDMPToolStripMenuItem.Name = "RécupérerSurLeDMPToolStripMenuItem"
        Me.RécupérerSurLeDMPToolStripMenuItem.Size = New System.Drawing.Size(203, 22)
        Me.RécupérerSurLeDMPToolStripMenuItem.Text = "Récupérer sur le DMP"
        '
        'FonctionINSToolStripMenuItem
        '
        Me.FonctionINSToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.InterrogerINSToolStripMenuItem, Me.VérifierINSToolStripMenuItem, Me.ListeDeTravailToolStripMenuItem, Me.TracesINSToolStripMenuItem, Me.IntégrerFluxIdentitéToolStripMenuItem})
        Me.FonctionINSToolStripMenuItem.Name = "FonctionINSToolStripMenuItem"
        Me.FonctionINSToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.FonctionINSToolStripMenuItem.Text = "Fonction INS"
        '
        'InterrogerINSToolStripMenuItem
        '
        Me.InterrogerINSToolStripMenuItem.Name = "InterrogerINSToolStripMenuItem"
        Me.InterrogerINSToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.InterrogerINSToolStripMenuItem.Text = "Interroger INS"
        '
        'VérifierINSToolStripMenuItem
        '
        Me.VérifierINSToolStripMenuItem.Name = "VérifierINSToolStripMenuItem"
        Me.VérifierINSToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.VérifierINSToolStripMenuItem.Text = "Vérifier INS"
        '
        'ListeDeTravailToolStripMenuItem
        '
        Me.ListeDeTravailToolStripMenuItem.Name = "ListeDeTravailToolStripMenuItem"
        Me.ListeDeTravailToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.ListeDeTravailToolStripMenuItem.Text = "Liste De Travail"
        '
        'TracesINSToolStripMenuItem
        '
        Me.TracesINSToolStripMenuItem.Name = "TracesINSToolStripMenuItem"
        Me.TracesINSToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.TracesINSToolStripMenuItem.Text = "Traces INS"
        '
        'IntégrerFluxIdentitéToolStripMenuItem
        '
        Me.IntégrerFluxIdentitéToolStripMenuItem.Name = "IntégrerFluxIdentitéToolStripMenuItem"
        Me.IntégrerFluxIdentitéToolStripMenuItem.Size = New System.Drawing.Size(183, 22)
        Me.IntégrerFluxIdentitéToolStripMenuItem.Text = "Intégrer Flux Identité"
        '
        'TableauDeBordToolStripMenuItem
        '
        Me.TableauDeBordToolStripMenuItem.Name = "TableauDeBordToolStripMenuItem"
        Me.TableauDeBordToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.TableauDeBordToolStripMenuItem.Text = "Tableau de Bord des Echanges MsSanté et DMP"
        Me.TableauDeBordToolStripMenuItem.Visible = False
        '
        'NouveauCourrierToolStripMenuItem
        '
        Me.NouveauCourrierToolStripMenuItem.Name = "NouveauCourrierToolStripMenuItem"
        Me.NouveauCourrierToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.NouveauCourrierToolStripMenuItem.Text = "Nouveau Mail (MsSanté)"
        '
        'menu_medical
        '
        Me.menu_medical.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_medical_antecedent, Me.menu_medical_interdit, Me.menu_medical_pathologie, Me.menu_medical_allergie, Me.menu_medical_physiologie, Me.menu_medical_blocnote, Me.menu_medical_resume, Me.menu_medical_consult, Me.menu_medical_maquette, Me.Médical_1, Me.menu_medical_terrain})
        Me.menu_medical.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_medical.Name = "menu_medical"
        Me.menu_medical.Size = New System.Drawing.Size(61, 20)
        Me.menu_medical.Text = "&Médical"
        '
        'menu_medical_antecedent
        '
        Me.menu_medical_antecedent.Name = "menu_medical_antecedent"
        Me.menu_medical_antecedent.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.A), System.Windows.Forms.Keys)
        Me.menu_medical_antecedent.Size = New System.Drawing.Size(217, 22)
        Me.menu_medical_antecedent.Text = "&Antécédents"
        '
        'menu_medical_interdit
        '
        Me.menu_medical_interdit.Name = "menu_medical_interdit"
        Me.menu_medical_interdit.Size = New System.Drawing.Size(217, 22)
        Me.menu_medical_interdit.Text = "&Interdit"
        '
        'menu_medical_pathologie
        '
        Me.menu_medical_pathologie.Name = "menu_medical_pathologie"
        Me.menu_medical_pathologie.Size = New System.Drawing.Size(217, 22)
        Me.menu_medical_pathologie.Text = "Pathologies"
        '
        'menu_medical_allergie
        '
        Me.menu_medical_allergie.Name = "menu_medical_allergie"
        Me.menu_medical_allergie.Size = New System.Drawing.Size(217, 22)
        Me.menu_medical_allergie.Text = "A&llergies"
        '
        'menu_medical_physiologie
        '
        Me.menu_medical_physiologie.Name = "menu_medical_physiologie"
        Me.menu_medical_physiologie.Size = New System.Drawing.Size(217, 22)
        Me.menu_medical_physiologie.Text = "Physiologies"
        '
        'menu_medical_blocnote
        '
        Me.menu_medical_blocnote.Name = "menu_medical_blocnote"
        Me.menu_medical_blocnote.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.T), System.Windows.Forms.Keys)
        Me.menu_medical_blocnote.Size = New System.Drawing.Size(217, 22)
        Me.menu_medical_blocnote.Text = "&Préventions"
        '
        'menu_medical_resume
        '
        Me.menu_medical_resume.Name = "menu_medical_resume"
        Me.menu_medical_resume.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.menu_medical_resume.Size = New System.Drawing.Size(217, 22)
        Me.menu_medical_resume.Text = "&Synthèse de dossier"
        '
        'menu_medical_consult
        '
        Me.menu_medical_consult.Name = "menu_medical_consult"
        Me.menu_medical_consult.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.menu_medical_consult.Size = New System.Drawing.Size(217, 22)
        Me.menu_medical_consult.Text = "Co&nsultations"
        '
        'menu_medical_maquette
        '
        Me.menu_medical_maquette.Name = "menu_medical_maquette"
        Me.menu_medical_maquette.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.menu_medical_maquette.Size = New System.Drawing.Size(217, 22)
        Me.menu_medical_maquette.Text = "&Protocoles"
        '
        'Médical_1
        '
        Me.Médical_1.Name = "Médical_1"
        Me.Médical_1.Size = New System.Drawing.Size(214, 6)
        Me.Médical_1.Visible = False
        '
        'menu_medical_terrain
        '
        Me.menu_medical_terrain.Name = "menu_medical_terrain"
        Me.menu_medical_terrain.Size = New System.Drawing.Size(217, 22)
        Me.menu_medical_terrain.Text = "&Terrains à risque"
        Me.menu_medical_terrain.Visible = False
        '
        'menu_prescription
        '
        Me.menu_prescription.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_prescription_ordo, Me.menu_prescription_bio, Me.menu_prescription_image, Me.menu_prescription_para, Me.Menu_prescription_listeperso, Me.Menu_prescription_site, Me.DemandeDAccordPréalableToolStripMenuItem, Me.ModèleDeNonPrescriptionDAntibiotiquesToolStripMenuItem, Me.EPrescriptionsToolStripMenuItem, Me.RechercheAvancéeToolStripMenuItem})
        Me.menu_prescription.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_prescription.Name = "menu_prescription"
        Me.menu_prescription.Size = New System.Drawing.Size(87, 20)
        Me.menu_prescription.Text = "&Prescriptions"
        '
        'menu_prescription_ordo
        '
        Me.menu_prescription_ordo.Name = "menu_prescription_ordo"
        Me.menu_prescription_ordo.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.menu_prescription_ordo.Size = New System.Drawing.Size(306, 22)
        Me.menu_prescription_ordo.Text = "&Medicaments"
        '
        'menu_prescription_bio
        '
        Me.menu_prescription_bio.Name = "menu_prescription_bio"
        Me.menu_prescription_bio.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.B), System.Windows.Forms.Keys)
        Me.menu_prescription_bio.Size = New System.Drawing.Size(306, 22)
        Me.menu_prescription_bio.Text = "&Biologie"
        '
        'menu_prescription_image
        '
        Me.menu_prescription_image.Name = "menu_prescription_image"
        Me.menu_prescription_image.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.I), System.Windows.Forms.Keys)
        Me.menu_prescription_image.Size = New System.Drawing.Size(306, 22)
        Me.menu_prescription_image.Text = "&Imagerie"
        '
        'menu_prescription_para
        '
        Me.menu_prescription_para.Name = "menu_prescription_para"
        Me.menu_prescription_para.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.K), System.Windows.Forms.Keys)
        Me.menu_prescription_para.Size = New System.Drawing.Size(306, 22)
        Me.menu_prescription_para.Text = "Para médical"
        '
        'Menu_prescription_listeperso
        '
        Me.Menu_prescription_listeperso.Name = "Menu_prescription_listeperso"
        Me.Menu_prescription_listeperso.Size = New System.Drawing.Size(306, 22)
        Me.Menu_prescription_listeperso.Text = "Liste Personnelle"
        '
        'Menu_prescription_site
        '
        Me.Menu_prescription_site.Name = "Menu_prescription_site"
        Me.Menu_prescription_site.Size = New System.Drawing.Size(306, 22)
        Me.Menu_prescription_site.Text = "Portail de Signalement d'Effets Indésirables"
        '
        'DemandeDAccordPréalableToolStripMenuItem
        '
        Me.DemandeDAccordPréalableToolStripMenuItem.Name = "DemandeDAccordPréalableToolStripMenuItem"
        Me.DemandeDAccordPréalableToolStripMenuItem.Size = New System.Drawing.Size(306, 22)
        Me.DemandeDAccordPréalableToolStripMenuItem.Text = "Demande d'Accord Préalable"
        '
        'ModèleDeNonPrescriptionDAntibiotiquesToolStripMenuItem
        '
        Me.ModèleDeNonPrescriptionDAntibiotiquesToolStripMenuItem.Name = "ModèleDeNonPrescriptionDAntibiotiquesToolStripMenuItem"
        Me.ModèleDeNonPrescriptionDAntibiotiquesToolStripMenuItem.Size = New System.Drawing.Size(306, 22)
        Me.ModèleDeNonPrescriptionDAntibiotiquesToolStripMenuItem.Text = "Modèle de Non Prescription d'Antibiotiques"
        '
        'EPrescriptionsToolStripMenuItem
        '
        Me.EPrescriptionsToolStripMenuItem.Name = "EPrescriptionsToolStripMenuItem"
        Me.EPrescriptionsToolStripMenuItem.Size = New System.Drawing.Size(306, 22)
        Me.EPrescriptionsToolStripMenuItem.Text = "ePrescriptions"
        '
        'RechercheAvancéeToolStripMenuItem
        '
        Me.RechercheAvancéeToolStripMenuItem.Name = "RechercheAvancéeToolStripMenuItem"
        Me.RechercheAvancéeToolStripMenuItem.Size = New System.Drawing.Size(306, 22)
        Me.RechercheAvancéeToolStripMenuItem.Text = "Recherche Avancée"
        '
        'menu_document
        '
        Me.menu_document.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_document_courrier, Me.menu_document_bio, Me.menu_document_image, Me.menu_document_documentaire})
        Me.menu_document.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_document.Name = "menu_document"
        Me.menu_document.Size = New System.Drawing.Size(80, 20)
        Me.menu_document.Text = "&Documents"
        '
        'menu_document_courrier
        '
        Me.menu_document_courrier.Name = "menu_document_courrier"
        Me.menu_document_courrier.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.menu_document_courrier.Size = New System.Drawing.Size(206, 22)
        Me.menu_document_courrier.Text = "C&ourriers"
        '
        'menu_document_bio
        '
        Me.menu_document_bio.Name = "menu_document_bio"
        Me.menu_document_bio.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.L), System.Windows.Forms.Keys)
        Me.menu_document_bio.Size = New System.Drawing.Size(206, 22)
        Me.menu_document_bio.Text = "Résultat &Biologie"
        '
        'menu_document_image
        '
        Me.menu_document_image.Name = "menu_document_image"
        Me.menu_document_image.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.R), System.Windows.Forms.Keys)
        Me.menu_document_image.Size = New System.Drawing.Size(206, 22)
        Me.menu_document_image.Text = "Résultat &Imagerie"
        '
        'menu_document_documentaire
        '
        Me.menu_document_documentaire.Name = "menu_document_documentaire"
        Me.menu_document_documentaire.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.D), System.Windows.Forms.Keys)
        Me.menu_document_documentaire.Size = New System.Drawing.Size(206, 22)
        Me.menu_document_documentaire.Text = "&Documentaire"
        '
        'menu_outil
        '
        Me.menu_outil.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_outil_creation, Me.menu_outil_loupetexte, Me.menu_outil_texte, Me.menu_outil_pensebete, Me.menu_outil_glossaire, Me.menu_outil_administratif, Me.menu_outil_agenda, Me.menu_outil_telephone, Me.menu_outil_boite, Me.menu_outil_reparation, Me.menu_outil_sesam, Me.DMPToolStripMenuItem, Me.AnnuaireSanteToolStripMenuItem, Me.teleAM})
        Me.menu_outil.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_outil.Name = "menu_outil"
        Me.menu_outil.Size = New System.Drawing.Size(50, 20)
        Me.menu_outil.Text = "&Outils"
        '
        'menu_outil_creation
        '
        Me.menu_outil_creation.Name = "menu_outil_creation"
        Me.menu_outil_creation.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.J), System.Windows.Forms.Keys)
        Me.menu_outil_creation.Size = New System.Drawing.Size(292, 22)
        Me.menu_outil_creation.Text = "&Création de variables"
        '
        'menu_outil_loupetexte
        '
        Me.menu_outil_loupetexte.Name = "menu_outil_loupetexte"
        Me.menu_outil_loupetexte.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.H), System.Windows.Forms.Keys)
        Me.menu_outil_loupetexte.Size = New System.Drawing.Size(292, 22)
        Me.menu_outil_loupetexte.Text = "&Loupe texte"
        '
        'menu_outil_texte
        '
        Me.menu_outil_texte.Name = "menu_outil_texte"
        Me.menu_outil_texte.Size = New System.Drawing.Size(292, 22)
        Me.menu_outil_texte.Text = "&Traitement de texte"
        '
        'menu_outil_pensebete
        '
        Me.menu_outil_pensebete.Name = "menu_outil_pensebete"
        Me.menu_outil_pensebete.ShortcutKeys = System.Windows.Forms.Keys.F11
        Me.menu_outil_pensebete.Size = New System.Drawing.Size(292, 22)
        Me.menu_outil_pensebete.Text = "&Mémo"
        '
        'menu_outil_glossaire
        '
        Me.menu_outil_glossaire.Name = "menu_outil_glossaire"
        Me.menu_outil_glossaire.ShortcutKeys = System.Windows.Forms.Keys.F12
        Me.menu_outil_glossaire.Size = New System.Drawing.Size(292, 22)
        Me.menu_outil_glossaire.Text = "&Glossaire"
        '
        'menu_outil_administratif
        '
        Me.menu_outil_administratif.Name = "menu_outil_administratif"
        Me.menu_outil_administratif.Size = New System.Drawing.Size(292, 22)
        Me.menu_outil_administratif.Text = "&Administratif"
        '
        'menu_outil_agenda
        '
        Me.menu_outil_agenda.Name = "menu_outil_agenda"
        Me.menu_outil_agenda.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.G), System.Windows.Forms.Keys)
        Me.menu_outil_agenda.Size = New System.Drawing.Size(292, 22)
        Me.menu_outil_agenda.Text = "A&genda"
        '
        'menu_outil_telephone
        '
        Me.menu_outil_telephone.Name = "menu_outil_telephone"
        Me.menu_outil_telephone.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Z), System.Windows.Forms.Keys)
        Me.menu_outil_telephone.Size = New System.Drawing.Size(292, 22)
        Me.menu_outil_telephone.Text = "Téléphone"
        '
        'menu_outil_boite
        '
        Me.menu_outil_boite.Name = "menu_outil_boite"
        Me.menu_outil_boite.Size = New System.Drawing.Size(292, 22)
        Me.menu_outil_boite.Text = "&Boite à outils"
        '
        'menu_outil_reparation
        '
        Me.menu_outil_reparation.Enabled = False
        Me.menu_outil_reparation.Name = "menu_outil_reparation"
        Me.menu_outil_reparation.Size = New System.Drawing.Size(292, 22)
        Me.menu_outil_reparation.Text = "&Réparation des bases"
        '
        'menu_outil_sesam
        '
        Me.menu_outil_sesam.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_outil_sesam_cps, Me.menu_outil_sesam_vitale, Me.menu_outil_sesam_1, Me.menu_outil_sesam_patient, Me.menu_outil_sesam_fse, Me.menu_outil_sesam_lot, Me.menu_outil_sesam_b2, Me.menu_outil_sesam_archive, Me.menu_outil_sesam_2, Me.menu_outil_sesam_mode, Me.menu_outil_sesam_identtla, Me.menu_outil_sesam_config, Me.RelireCarteCPSToolStripMenuItem, Me.PrescriptionToolStripMenuItem, Me.LecteurSESAMVitaleToolStripMenuItem, Me.RemettreLesActesCCAMEnregistrésAuTarifDeRéférenceToolStripMenuItem})
        Me.menu_outil_sesam.Name = "menu_outil_sesam"
        Me.menu_outil_sesam.Size = New System.Drawing.Size(292, 22)
        Me.menu_outil_sesam.Text = "&Sésam Vitale"
        '
        'menu_outil_sesam_cps
        '
        Me.menu_outil_sesam_cps.Name = "menu_outil_sesam_cps"
        Me.menu_outil_sesam_cps.Size = New System.Drawing.Size(375, 22)
        Me.menu_outil_sesam_cps.Text = "Carte CPS"
        '
        'menu_outil_sesam_vitale
        '
        Me.menu_outil_sesam_vitale.Name = "menu_outil_sesam_vitale"
        Me.menu_outil_sesam_vitale.Size = New System.Drawing.Size(375, 22)
        Me.menu_outil_sesam_vitale.Text = "Carte Vitale"
        '
        'menu_outil_sesam_1
        '
        Me.menu_outil_sesam_1.Name = "menu_outil_sesam_1"
        Me.menu_outil_sesam_1.Size = New System.Drawing.Size(372, 6)
        '
        'menu_outil_sesam_patient
        '
        Me.menu_outil_sesam_patient.Name = "menu_outil_sesam_patient"
        Me.menu_outil_sesam_patient.Size = New System.Drawing.Size(375, 22)
        Me.menu_outil_sesam_patient.Text = "Fiche Patient"
        '
        'menu_outil_sesam_fse
        '
        Me.menu_outil_sesam_fse.Name = "menu_outil_sesam_fse"
        Me.menu_outil_sesam_fse.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.W), System.Windows.Forms.Keys)
        Me.menu_outil_sesam_fse.Size = New System.Drawing.Size(375, 22)
        Me.menu_outil_sesam_fse.Text = "Détails de la Facture"
        '
        'menu_outil_sesam_lot
        '
        Me.menu_outil_sesam_lot.Name = "menu_outil_sesam_lot"
        Me.menu_outil_sesam_lot.Size = New System.Drawing.Size(375, 22)
        Me.menu_outil_sesam_lot.Text = "Lot de Feuilles de Soins Electroniques"
        Me.menu_outil_sesam_lot.Visible = False
        '
        'menu_outil_sesam_b2
        '
        Me.menu_outil_sesam_b2.Name = "menu_outil_sesam_b2"
        Me.menu_outil_sesam_b2.Size = New System.Drawing.Size(375, 22)
        Me.menu_outil_sesam_b2.Text = "Fichier B2"
        Me.menu_outil_sesam_b2.Visible = False
        '
        'menu_outil_sesam_archive
        '
        Me.menu_outil_sesam_archive.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_outil_sesam_archive_assistance, Me.menu_outil_sesam_archive_tarification})
        Me.menu_outil_sesam_archive.Name = "menu_outil_sesam_archive"
        Me.menu_outil_sesam_archive.Size = New System.Drawing.Size(375, 22)
        Me.menu_outil_sesam_archive.Text = "Archives"
        '
        'menu_outil_sesam_archive_assistance
        '
        Me.menu_outil_sesam_archive_assistance.Name = "menu_outil_sesam_archive_assistance"
        Me.menu_outil_sesam_archive_assistance.Size = New System.Drawing.Size(153, 22)
        Me.menu_outil_sesam_archive_assistance.Text = "Assistance STS"
        '
        'menu_outil_sesam_archive_tarification
        '
        Me.menu_outil_sesam_archive_tarification.Name = "menu_outil_sesam_archive_tarification"
        Me.menu_outil_sesam_archive_tarification.Size = New System.Drawing.Size(153, 22)
        Me.menu_outil_sesam_archive_tarification.Text = "Tarification STS"
        '
        'menu_outil_sesam_2
        '
        Me.menu_outil_sesam_2.Name = "menu_outil_sesam_2"
        Me.menu_outil_sesam_2.Size = New System.Drawing.Size(372, 6)
        '
        'menu_outil_sesam_mode
        '
        Me.menu_outil_sesam_mode.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_outil_sesam_mode_secu, Me.menu_outil_sesam_mode_iris, Me.menu_outil_sesam_mode_sansvitale, Me.menu_outil_sesam_mode_papier, Me.menu_outil_sesam_mode_desynchro})
        Me.menu_outil_sesam_mode.Name = "menu_outil_sesam_mode"
        Me.menu_outil_sesam_mode.Size = New System.Drawing.Size(375, 22)
        Me.menu_outil_sesam_mode.Text = "Changement de mode "
        Me.menu_outil_sesam_mode.Visible = False
        '
        'menu_outil_sesam_mode_secu
        '
        Me.menu_outil_sesam_mode_secu.Name = "menu_outil_sesam_mode_secu"
        Me.menu_outil_sesam_mode_secu.Size = New System.Drawing.Size(186, 22)
        Me.menu_outil_sesam_mode_secu.Text = "=> Mode Sécurisé"
        '
        'menu_outil_sesam_mode_iris
        '
        Me.menu_outil_sesam_mode_iris.Name = "menu_outil_sesam_mode_iris"
        Me.menu_outil_sesam_mode_iris.Size = New System.Drawing.Size(186, 22)
        Me.menu_outil_sesam_mode_iris.Text = "=> Mode Dégradé"
        '
        'menu_outil_sesam_mode_sansvitale
        '
        Me.menu_outil_sesam_mode_sansvitale.Enabled = False
        Me.menu_outil_sesam_mode_sansvitale.Name = "menu_outil_sesam_mode_sansvitale"
        Me.menu_outil_sesam_mode_sansvitale.Size = New System.Drawing.Size(186, 22)
        Me.menu_outil_sesam_mode_sansvitale.Text = "=> Mode Sans Vitale"
        Me.menu_outil_sesam_mode_sansvitale.Visible = False
        '
        'menu_outil_sesam_mode_papier
        '
        Me.menu_outil_sesam_mode_papier.Name = "menu_outil_sesam_mode_papier"
        Me.menu_outil_sesam_mode_papier.Size = New System.Drawing.Size(186, 22)
        Me.menu_outil_sesam_mode_papier.Text = "=> Mode Papier"
        '
        'menu_outil_sesam_mode_desynchro
        '
        Me.menu_outil_sesam_mode_desynchro.Name = "menu_outil_sesam_mode_desynchro"
        Me.menu_outil_sesam_mode_desynchro.Size = New System.Drawing.Size(186, 22)
        Me.menu_outil_sesam_mode_desynchro.Text = "=> Mode Désynchro."
        '
        'menu_outil_sesam_identtla
        '
        Me.menu_outil_sesam_identtla.Enabled = False
        Me.menu_outil_sesam_identtla.Name = "menu_outil_sesam_identtla"
        Me.menu_outil_sesam_identtla.Size = New System.Drawing.Size(375, 22)
        Me.menu_outil_sesam_identtla.Text = "Identification du lecteur TLA"
        '
        'menu_outil_sesam_config
        '
        Me.menu_outil_sesam_config.Enabled = False
        Me.menu_outil_sesam_config.Name = "menu_outil_sesam_config"
        Me.menu_outil_sesam_config.Size = New System.Drawing.Size(375, 22)
        Me.menu_outil_sesam_config.Text = "Configuration Sesam Vitale"
        '
        'RelireCarteCPSToolStripMenuItem
        '
        Me.RelireCarteCPSToolStripMenuItem.Name = "RelireCarteCPSToolStripMenuItem"
        Me.RelireCarteCPSToolStripMenuItem.Size = New System.Drawing.Size(375, 22)
        Me.RelireCarteCPSToolStripMenuItem.Text = "Relire Carte CPS"
        '
        'PrescriptionToolStripMenuItem
        '
        Me.PrescriptionToolStripMenuItem.Name = "PrescriptionToolStripMenuItem"
        Me.PrescriptionToolStripMenuItem.Size = New System.Drawing.Size(375, 22)
        Me.PrescriptionToolStripMenuItem.Text = "Prescription"
        '
        'LecteurSESAMVitaleToolStripMenuItem
        '
        Me.LecteurSESAMVitaleToolStripMenuItem.Name = "LecteurSESAMVitaleToolStripMenuItem"
        Me.LecteurSESAMVitaleToolStripMenuItem.Size = New System.Drawing.Size(375, 22)
        Me.LecteurSESAMVitaleToolStripMenuItem.Text = "Lecteur SESAM-Vitale"
        '
        'RemettreLesActesCCAMEnregistrésAuTarifDeRéférenceToolStripMenuItem
        '
        Me.RemettreLesActesCCAMEnregistrésAuTarifDeRéférenceToolStripMenuItem.Name = "RemettreLesActesCCAMEnregistrésAuTarifDeRéférenceToolStripMenuItem"
        Me.RemettreLesActesCCAMEnregistrésAuTarifDeRéférenceToolStripMenuItem.Size = New System.Drawing.Size(375, 22)
        Me.RemettreLesActesCCAMEnregistrésAuTarifDeRéférenceToolStripMenuItem.Text = "Remettre les actes CCAM enregistrés au tarif de référence"
        '
        'DMPToolStripMenuItem
        '
        Me.DMPToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.AccèsWebToolStripMenuItem, Me.StatutDMPToolStripMenuItem, Me.AutorisationsDMPToolStripMenuItem, Me.VerifierPatientDMPToolStripMenuItem, Me.ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem, Me.RechercherDocumentsDMPToolStripMenuItem, Me.CréerAccèsPatientDMPToolStripMenuItem})
        Me.DMPToolStripMenuItem.Name = "DMPToolStripMenuItem"
        Me.DMPToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.DMPToolStripMenuItem.Text = "DMP"
        '
        'AccèsWebToolStripMenuItem
        '
        Me.AccèsWebToolStripMenuItem.Name = "AccèsWebToolStripMenuItem"
        Me.AccèsWebToolStripMenuItem.Size = New System.Drawing.Size(315, 22)
        Me.AccèsWebToolStripMenuItem.Text = "Accès Web"
        '
        'StatutDMPToolStripMenuItem
        '
        Me.StatutDMPToolStripMenuItem.Name = "StatutDMPToolStripMenuItem"
        Me.StatutDMPToolStripMenuItem.Size = New System.Drawing.Size(315, 22)
        Me.StatutDMPToolStripMenuItem.Text = "Statut DMP"
        '
        'AutorisationsDMPToolStripMenuItem
        '
        Me.AutorisationsDMPToolStripMenuItem.Name = "AutorisationsDMPToolStripMenuItem"
        Me.AutorisationsDMPToolStripMenuItem.Size = New System.Drawing.Size(315, 22)
        Me.AutorisationsDMPToolStripMenuItem.Text = "Autorisations DMP"
        '
        'VerifierPatientDMPToolStripMenuItem
        '
        Me.VerifierPatientDMPToolStripMenuItem.Name = "VerifierPatientDMPToolStripMenuItem"
        Me.VerifierPatientDMPToolStripMenuItem.Size = New System.Drawing.Size(315, 22)
        Me.VerifierPatientDMPToolStripMenuItem.Text = "Verifier Patient DMP"
        '
        'ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem
        '
        Me.ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem.Name = "ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem"
        Me.ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem.Size = New System.Drawing.Size(315, 22)
        Me.ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem.Text = "Liste des DMP Accédés dans les Derniers Mois"
        '
        'RechercherDocumentsDMPToolStripMenuItem
        '
        Me.RechercherDocumentsDMPToolStripMenuItem.Name = "RechercherDocumentsDMPToolStripMenuItem"
        Me.RechercherDocumentsDMPToolStripMenuItem.Size = New System.Drawing.Size(315, 22)
        Me.RechercherDocumentsDMPToolStripMenuItem.Text = "Rechercher Documents DMP"
        '
        'CréerAccèsPatientDMPToolStripMenuItem
        '
        Me.CréerAccèsPatientDMPToolStripMenuItem.Name = "CréerAccèsPatientDMPToolStripMenuItem"
        Me.CréerAccèsPatientDMPToolStripMenuItem.Size = New System.Drawing.Size(315, 22)
        Me.CréerAccèsPatientDMPToolStripMenuItem.Text = "Créer Accès Patient DMP"
        Me.CréerAccèsPatientDMPToolStripMenuItem.Visible = False
        '
        'AnnuaireSanteToolStripMenuItem
        '
        Me.AnnuaireSanteToolStripMenuItem.Name = "AnnuaireSanteToolStripMenuItem"
        Me.AnnuaireSanteToolStripMenuItem.Size = New System.Drawing.Size(292, 22)
        Me.AnnuaireSanteToolStripMenuItem.Text = "Annuaire Sante"
        Me.AnnuaireSanteToolStripMenuItem.Visible = False
        '
        'teleAM
        '
        Me.teleAM.Name = "teleAM"
        Me.teleAM.Size = New System.Drawing.Size(292, 22)
        Me.teleAM.Text = "Accès aux téléservices Assurance Maladie"
        '
        'menu_fenetre
        '
        Me.menu_fenetre.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._menu_fenetre__1, Me._menu_fenetre__2, Me._menu_fenetre__3, Me._menu_fenetre__4, Me._menu_fenetre__5, Me._menu_fenetre__6, Me._menu_fenetre__7, Me._menu_fenetre__8, Me._menu_fenetre__9, Me._menu_fenetre__10, Me._menu_fenetre__11, Me._menu_fenetre__12, Me._menu_fenetre__13})
        Me.menu_fenetre.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_fenetre.Name = "menu_fenetre"
        Me.menu_fenetre.Size = New System.Drawing.Size(63, 20)
        Me.menu_fenetre.Text = "F&enêtres"
        '
        '_menu_fenetre__1
        '
        Me._menu_fenetre__1.Name = "_menu_fenetre__1"
        Me._menu_fenetre__1.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me._menu_fenetre__1.Size = New System.Drawing.Size(114, 22)
        '
        '_menu_fenetre__2
        '
        Me._menu_fenetre__2.Name = "_menu_fenetre__2"
        Me._menu_fenetre__2.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me._menu_fenetre__2.Size = New System.Drawing.Size(114, 22)
        '
        '_menu_fenetre__3
        '
        Me._menu_fenetre__3.Name = "_menu_fenetre__3"
        Me._menu_fenetre__3.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me._menu_fenetre__3.Size = New System.Drawing.Size(114, 22)
        '
        '_menu_fenetre__4
        '
        Me._menu_fenetre__4.Name = "_menu_fenetre__4"
        Me._menu_fenetre__4.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me._menu_fenetre__4.Size = New System.Drawing.Size(114, 22)
        '
        '_menu_fenetre__5
        '
        Me._menu_fenetre__5.Name = "_menu_fenetre__5"
        Me._menu_fenetre__5.Size = New System.Drawing.Size(111, 6)
        '
        '_menu_fenetre__6
        '
        Me._menu_fenetre__6.Name = "_menu_fenetre__6"
        Me._menu_fenetre__6.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me._menu_fenetre__6.Size = New System.Drawing.Size(114, 22)
        '
        '_menu_fenetre__7
        '
        Me._menu_fenetre__7.Name = "_menu_fenetre__7"
        Me._menu_fenetre__7.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me._menu_fenetre__7.Size = New System.Drawing.Size(114, 22)
        '
        '_menu_fenetre__8
        '
        Me._menu_fenetre__8.Name = "_menu_fenetre__8"
        Me._menu_fenetre__8.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me._menu_fenetre__8.Size = New System.Drawing.Size(114, 22)
        '
        '_menu_fenetre__9
        '
        Me._menu_fenetre__9.Name = "_menu_fenetre__9"
        Me._menu_fenetre__9.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me._menu_fenetre__9.Size = New System.Drawing.Size(114, 22)
        '
        '_menu_fenetre__10
        '
        Me._menu_fenetre__10.Name = "_menu_fenetre__10"
        Me._menu_fenetre__10.Size = New System.Drawing.Size(111, 6)
        '
        '_menu_fenetre__11
        '
        Me._menu_fenetre__11.Name = "_menu_fenetre__11"
        Me._menu_fenetre__11.ShortcutKeys = CType((System.Windows.Forms.Keys.Shift Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me._menu_fenetre__11.Size = New System.Drawing.Size(114, 22)
        '
        '_menu_fenetre__12
        '
        Me._menu_fenetre__12.Enabled = False
        Me._menu_fenetre__12.Name = "_menu_fenetre__12"
        Me._menu_fenetre__12.Size = New System.Drawing.Size(114, 22)
        Me._menu_fenetre__12.Visible = False
        '
        '_menu_fenetre__13
        '
        Me._menu_fenetre__13.Enabled = False
        Me._menu_fenetre__13.Name = "_menu_fenetre__13"
        Me._menu_fenetre__13.Size = New System.Drawing.Size(114, 22)
        Me._menu_fenetre__13.Visible = False
        '
        'menu_export
        '
        Me.menu_export.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_export_ag2035, Me.menu_export_ciel})
        Me.menu_export.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_export.Name = "menu_export"
        Me.menu_export.Size = New System.Drawing.Size(92, 20)
        Me.menu_export.Text = "&Export vers ...."
        '
        'menu_export_ag2035
        '
        Me.menu_export_ag2035.Name = "menu_export_ag2035"
        Me.menu_export_ag2035.Size = New System.Drawing.Size(162, 22)
        Me.menu_export_ag2035.Text = "AG 2035"
        '
        'menu_export_ciel
        '
        Me.menu_export_ciel.Name = "menu_export_ciel"
        Me.menu_export_ciel.Size = New System.Drawing.Size(162, 22)
        Me.menu_export_ciel.Text = "Compabilité Ciel"
        '
        'menu_acces
        '
        Me.menu_acces.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_acces_base, Me.menu_acces_correspondant, Me.menu_acces_agenda, Me.RechercheDeEPrescriptionsToolStripMenuItem, Me.MiseÀJourManuelleToolStripMenuItem, Me.ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem1, Me.GestionDesMessagesToolStripMenuItem, Me.TableauDeBordToolStripMenuItemToolStripMenuItem, Me.NouveauMailMsSantéToolStripMenuItem, Me.RechercheDeDossierPatientEuropéenSésaliToolStripMenuItem, Me.LireQRVitaleToolStripMenuItem, Me.RécupererContexteAPCVToolStripMenuItem})
        Me.menu_acces.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_acces.Name = "menu_acces"
        Me.menu_acces.Size = New System.Drawing.Size(119, 20)
        Me.menu_acces.Text = "Acces direct vers ..."
        '
        'menu_acces_base
        '
        Me.menu_acces_base.Name = "menu_acces_base"
        Me.menu_acces_base.Size = New System.Drawing.Size(322, 22)
        Me.menu_acces_base.Text = "Base de médicaments"
        '
        'menu_acces_correspondant
        '
        Me.menu_acces_correspondant.Name = "menu_acces_correspondant"
        Me.menu_acces_correspondant.Size = New System.Drawing.Size(322, 22)
        Me.menu_acces_correspondant.Text = "Correspondants"
        '
        'menu_acces_agenda
        '
        Me.menu_acces_agenda.Name = "menu_acces_agenda"
        Me.menu_acces_agenda.Size = New System.Drawing.Size(322, 22)
        Me.menu_acces_agenda.Text = "Agenda"
        '
        'RechercheDeEPrescriptionsToolStripMenuItem
        '
        Me.RechercheDeEPrescriptionsToolStripMenuItem.Name = "RechercheDeEPrescriptionsToolStripMenuItem"
        Me.RechercheDeEPrescriptionsToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.RechercheDeEPrescriptionsToolStripMenuItem.Text = "Recherche de ePrescriptions"
        '
        'MiseÀJourManuelleToolStripMenuItem
        '
        Me.MiseÀJourManuelleToolStripMenuItem.Name = "MiseÀJourManuelleToolStripMenuItem"
        Me.MiseÀJourManuelleToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.MiseÀJourManuelleToolStripMenuItem.Text = "Mise à Jour Manuelle Annuaire Santé"
        '
        'ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem1
        '
        Me.ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem1.Name = "ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem1"
        Me.ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem1.Size = New System.Drawing.Size(322, 22)
        Me.ListeDesDMPAccédésDansLesDerniersMoisToolStripMenuItem1.Text = "Liste des DMP Accédés dans les Derniers Mois"
        '
        'GestionDesMessagesToolStripMenuItem
        '
        Me.GestionDesMessagesToolStripMenuItem.Name = "GestionDesMessagesToolStripMenuItem"
        Me.GestionDesMessagesToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.GestionDesMessagesToolStripMenuItem.Text = "Gestion des Messages"
        '
        'TableauDeBordToolStripMenuItemToolStripMenuItem
        '
        Me.TableauDeBordToolStripMenuItemToolStripMenuItem.Name = "TableauDeBordToolStripMenuItemToolStripMenuItem"
        Me.TableauDeBordToolStripMenuItemToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.TableauDeBordToolStripMenuItemToolStripMenuItem.Text = "Tableau de Bord des Echanges MsSanté et DMP"
        '
        'NouveauMailMsSantéToolStripMenuItem
        '
        Me.NouveauMailMsSantéToolStripMenuItem.Name = "NouveauMailMsSantéToolStripMenuItem"
        Me.NouveauMailMsSantéToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.NouveauMailMsSantéToolStripMenuItem.Text = "Nouveau Mail (MsSanté)"
        '
        'RechercheDeDossierPatientEuropéenSésaliToolStripMenuItem
        '
        Me.RechercheDeDossierPatientEuropéenSésaliToolStripMenuItem.Name = "RechercheDeDossierPatientEuropéenSésaliToolStripMenuItem"
        Me.RechercheDeDossierPatientEuropéenSésaliToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.RechercheDeDossierPatientEuropéenSésaliToolStripMenuItem.Text = "Recherche de Dossier Patient Européen (Sésali)"
        '
        'LireQRVitaleToolStripMenuItem
        '
        Me.LireQRVitaleToolStripMenuItem.Name = "LireQRVitaleToolStripMenuItem"
        Me.LireQRVitaleToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.LireQRVitaleToolStripMenuItem.Text = "Lire QR Vitale"
        '
        'RécupererContexteAPCVToolStripMenuItem
        '
        Me.RécupererContexteAPCVToolStripMenuItem.Name = "RécupererContexteAPCVToolStripMenuItem"
        Me.RécupererContexteAPCVToolStripMenuItem.Size = New System.Drawing.Size(322, 22)
        Me.RécupererContexteAPCVToolStripMenuItem.Text = "Récuperer Contexte APCV"
        '
        'menu_formation
        '
        Me.menu_formation.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._menu_formation__0, Me._menu_formation__1, Me._menu_formation__2, Me._menu_formation__3, Me._menu_formation__4, Me._menu_formation__5, Me._menu_formation__6, Me._menu_formation__7, Me._menu_formation__8, Me._menu_formation__9, Me._menu_formation__10, Me._menu_formation__11, Me._menu_formation__12, Me._menu_formation__13, Me._menu_formation__14, Me._menu_formation__15, Me._menu_formation__16, Me._menu_formation__17, Me._menu_formation__18, Me._menu_formation__19, Me._menu_formation__20, Me._menu_formation__21, Me._menu_formation__22, Me._menu_formation__23, Me._menu_formation__24, Me._menu_formation__25, Me._menu_formation__26})
        Me.menu_formation.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_formation.Name = "menu_formation"
        Me.menu_formation.Size = New System.Drawing.Size(79, 20)
        Me.menu_formation.Text = "&Formations"
        '
        '_menu_formation__0
        '
        Me._menu_formation__0.Enabled = False
        Me._menu_formation__0.Name = "_menu_formation__0"
        Me._menu_formation__0.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__0.Text = "Pas de fichier"
        '
        '_menu_formation__1
        '
        Me._menu_formation__1.Name = "_menu_formation__1"
        Me._menu_formation__1.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__1.Text = "Introduction et sauvegarde"
        Me._menu_formation__1.Visible = False
        '
        '_menu_formation__2
        '
        Me._menu_formation__2.Name = "_menu_formation__2"
        Me._menu_formation__2.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__2.Text = "Création d'un dossier et d'une consultation"
        Me._menu_formation__2.Visible = False
        '
        '_menu_formation__3
        '
        Me._menu_formation__3.Name = "_menu_formation__3"
        Me._menu_formation__3.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__3.Text = "Prescription de médicaments et optimisation"
        Me._menu_formation__3.Visible = False
        '
        '_menu_formation__4
        '
        Me._menu_formation__4.Enabled = False
        Me._menu_formation__4.Name = "_menu_formation__4"
        Me._menu_formation__4.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__4.Text = "Alertes à la prescription"
        Me._menu_formation__4.Visible = False
        '
        '_menu_formation__5
        '
        Me._menu_formation__5.Enabled = False
        Me._menu_formation__5.Name = "_menu_formation__5"
        Me._menu_formation__5.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__5.Text = "Saisie des antécédents"
        Me._menu_formation__5.Visible = False
        '
        '_menu_formation__6
        '
        Me._menu_formation__6.Enabled = False
        Me._menu_formation__6.Name = "_menu_formation__6"
        Me._menu_formation__6.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__6.Text = "Signalement des échéances"
        Me._menu_formation__6.Visible = False
        '
        '_menu_formation__7
        '
        Me._menu_formation__7.Enabled = False
        Me._menu_formation__7.Name = "_menu_formation__7"
        Me._menu_formation__7.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__7.Visible = False
        '
        '_menu_formation__8
        '
        Me._menu_formation__8.Enabled = False
        Me._menu_formation__8.Name = "_menu_formation__8"
        Me._menu_formation__8.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__8.Text = "Prescription et résultat d’analyse"
        Me._menu_formation__8.Visible = False
        '
        '_menu_formation__9
        '
        Me._menu_formation__9.Enabled = False
        Me._menu_formation__9.Name = "_menu_formation__9"
        Me._menu_formation__9.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__9.Text = "Prescription et résultat d’imagerie"
        Me._menu_formation__9.Visible = False
        '
        '_menu_formation__10
        '
        Me._menu_formation__10.Enabled = False
        Me._menu_formation__10.Name = "_menu_formation__10"
        Me._menu_formation__10.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__10.Text = "Synthèse du dossier"
        Me._menu_formation__10.Visible = False
        '
        '_menu_formation__11
        '
        Me._menu_formation__11.Enabled = False
        Me._menu_formation__11.Name = "_menu_formation__11"
        Me._menu_formation__11.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__11.Text = "Création d'un glossaire"
        Me._menu_formation__11.Visible = False
        '
        '_menu_formation__12
        '
        Me._menu_formation__12.Enabled = False
        Me._menu_formation__12.Name = "_menu_formation__12"
        Me._menu_formation__12.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__12.Text = "Création d'une nomenclature"
        Me._menu_formation__12.Visible = False
        '
        '_menu_formation__13
        '
        Me._menu_formation__13.Enabled = False
        Me._menu_formation__13.Name = "_menu_formation__13"
        Me._menu_formation__13.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__13.Text = "Création d'un médicament"
        Me._menu_formation__13.Visible = False
        '
        '_menu_formation__14
        '
        Me._menu_formation__14.Enabled = False
        Me._menu_formation__14.Name = "_menu_formation__14"
        Me._menu_formation__14.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__14.Text = "Création d’une lettre type"
        Me._menu_formation__14.Visible = False
        '
        '_menu_formation__15
        '
        Me._menu_formation__15.Enabled = False
        Me._menu_formation__15.Name = "_menu_formation__15"
        Me._menu_formation__15.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__15.Text = "Création d’un correspondant"
        Me._menu_formation__15.Visible = False
        '
        '_menu_formation__16
        '
        Me._menu_formation__16.Enabled = False
        Me._menu_formation__16.Name = "_menu_formation__16"
        Me._menu_formation__16.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__16.Text = "Création d’une spécialité"
        Me._menu_formation__16.Visible = False
        '
        '_menu_formation__17
        '
        Me._menu_formation__17.Enabled = False
        Me._menu_formation__17.Name = "_menu_formation__17"
        Me._menu_formation__17.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__17.Text = "Appel d’un 2ème dossier patient"
        Me._menu_formation__17.Visible = False
        '
        '_menu_formation__18
        '
        Me._menu_formation__18.Enabled = False
        Me._menu_formation__18.Name = "_menu_formation__18"
        Me._menu_formation__18.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__18.Text = "Impression du dossier"
        Me._menu_formation__18.Visible = False
        '
        '_menu_formation__19
        '
        Me._menu_formation__19.Enabled = False
        Me._menu_formation__19.Name = "_menu_formation__19"
        Me._menu_formation__19.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__19.Text = "La comptabilité Teltarex 2035"
        Me._menu_formation__19.Visible = False
        '
        '_menu_formation__20
        '
        Me._menu_formation__20.Enabled = False
        Me._menu_formation__20.Name = "_menu_formation__20"
        Me._menu_formation__20.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__20.Text = "Personnalisation d'Teltarex"
        Me._menu_formation__20.Visible = False
        '
        '_menu_formation__21
        '
        Me._menu_formation__21.Enabled = False
        Me._menu_formation__21.Name = "_menu_formation__21"
        Me._menu_formation__21.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__21.Text = "Insertion de tout type de document dans un dossier"
        Me._menu_formation__21.Visible = False
        '
        '_menu_formation__22
        '
        Me._menu_formation__22.Enabled = False
        Me._menu_formation__22.Name = "_menu_formation__22"
        Me._menu_formation__22.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__22.Text = "Création d'un protocle"
        Me._menu_formation__22.Visible = False
        '
        '_menu_formation__23
        '
        Me._menu_formation__23.Name = "_menu_formation__23"
        Me._menu_formation__23.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__23.Text = "Création d'une biologie"
        Me._menu_formation__23.Visible = False
        '
        '_menu_formation__24
        '
        Me._menu_formation__24.Name = "_menu_formation__24"
        Me._menu_formation__24.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__24.Text = "Pointage des tiers payants"
        Me._menu_formation__24.Visible = False
        '
        '_menu_formation__25
        '
        Me._menu_formation__25.Name = "_menu_formation__25"
        Me._menu_formation__25.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__25.Text = "Recettes"
        Me._menu_formation__25.Visible = False
        '
        '_menu_formation__26
        '
        Me._menu_formation__26.Name = "_menu_formation__26"
        Me._menu_formation__26.Size = New System.Drawing.Size(346, 22)
        Me._menu_formation__26.Text = "Supprression d'un item de prescription"
        Me._menu_formation__26.Visible = False
        '
        'menu_sesam
        '
        Me.menu_sesam.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_sesam_organisme, Me.ParamètresTransmissionToolStripMenuItem, Me.DiagnosticTransmissionToolStripMenuItem, Me.DREDAnnulationToolStripMenuItem, Me.SpécialToolStripMenuItem})
        Me.menu_sesam.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_sesam.Name = "menu_sesam"
        Me.menu_sesam.Size = New System.Drawing.Size(85, 20)
        Me.menu_sesam.Text = "Sésam Vitale"
        Me.menu_sesam.Visible = False
        '
        'menu_sesam_organisme
        '
        Me.menu_sesam_organisme.Name = "menu_sesam_organisme"
        Me.menu_sesam_organisme.Size = New System.Drawing.Size(204, 22)
        Me.menu_sesam_organisme.Text = "Message vers organisme"
        '
        'ParamètresTransmissionToolStripMenuItem
        '
        Me.ParamètresTransmissionToolStripMenuItem.Name = "ParamètresTransmissionToolStripMenuItem"
        Me.ParamètresTransmissionToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.ParamètresTransmissionToolStripMenuItem.Text = "Paramètres Transmission"
        '
        'DiagnosticTransmissionToolStripMenuItem
        '
        Me.DiagnosticTransmissionToolStripMenuItem.Name = "DiagnosticTransmissionToolStripMenuItem"
        Me.DiagnosticTransmissionToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.DiagnosticTransmissionToolStripMenuItem.Text = "Diagnostic Transmission"
        '
        'DREDAnnulationToolStripMenuItem
        '
        Me.DREDAnnulationToolStripMenuItem.Name = "DREDAnnulationToolStripMenuItem"
        Me.DREDAnnulationToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.DREDAnnulationToolStripMenuItem.Text = "DRE d'annulation"
        '
        'SpécialToolStripMenuItem
        '
        Me.SpécialToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.DécalageNuméroDeFactureToolStripMenuItem, Me.RéindexationDuRéférentielCCAMToolStripMenuItem, Me.ExporterLesGroupesDuneFactureToolStripMenuItem, Me.ExporterLesGroupesB2DuneFactureToolStripMenuItem, Me.VidageMémoireDeLaFactureToolStripMenuItem, Me.RetraitementDesFichiersRSPToolStripMenuItem})
        Me.SpécialToolStripMenuItem.Name = "SpécialToolStripMenuItem"
        Me.SpécialToolStripMenuItem.Size = New System.Drawing.Size(204, 22)
        Me.SpécialToolStripMenuItem.Text = "Spécial"
        '
        'DécalageNuméroDeFactureToolStripMenuItem
        '
        Me.DécalageNuméroDeFactureToolStripMenuItem.Name = "DécalageNuméroDeFactureToolStripMenuItem"
        Me.DécalageNuméroDeFactureToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.DécalageNuméroDeFactureToolStripMenuItem.Text = "Décalage numéro de facture"
        '
        'RéindexationDuRéférentielCCAMToolStripMenuItem
        '
        Me.RéindexationDuRéférentielCCAMToolStripMenuItem.Name = "RéindexationDuRéférentielCCAMToolStripMenuItem"
        Me.RéindexationDuRéférentielCCAMToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.RéindexationDuRéférentielCCAMToolStripMenuItem.Text = "Réindexation du référentiel CCAM"
        '
        'ExporterLesGroupesDuneFactureToolStripMenuItem
        '
        Me.ExporterLesGroupesDuneFactureToolStripMenuItem.Name = "ExporterLesGroupesDuneFactureToolStripMenuItem"
        Me.ExporterLesGroupesDuneFactureToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.ExporterLesGroupesDuneFactureToolStripMenuItem.Text = "Exporter les groupes d'une facture"
        '
        'ExporterLesGroupesB2DuneFactureToolStripMenuItem
        '
        Me.ExporterLesGroupesB2DuneFactureToolStripMenuItem.Name = "ExporterLesGroupesB2DuneFactureToolStripMenuItem"
        Me.ExporterLesGroupesB2DuneFactureToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.ExporterLesGroupesB2DuneFactureToolStripMenuItem.Text = "Exporter les groupes B2 d'une facture"
        '
        'VidageMémoireDeLaFactureToolStripMenuItem
        '
        Me.VidageMémoireDeLaFactureToolStripMenuItem.Name = "VidageMémoireDeLaFactureToolStripMenuItem"
        Me.VidageMémoireDeLaFactureToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.VidageMémoireDeLaFactureToolStripMenuItem.Text = "Vidage mémoire de la facture"
        '
        'RetraitementDesFichiersRSPToolStripMenuItem
        '
        Me.RetraitementDesFichiersRSPToolStripMenuItem.Name = "RetraitementDesFichiersRSPToolStripMenuItem"
        Me.RetraitementDesFichiersRSPToolStripMenuItem.Size = New System.Drawing.Size(270, 22)
        Me.RetraitementDesFichiersRSPToolStripMenuItem.Text = "Retraitement des fichiers RSP"
        '
        'menu_logiciels
        '
        Me.menu_logiciels.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._menu_logiciel_1, Me._menu_logiciel_2, Me._menu_logiciel_3, Me._menu_logiciel_4, Me._menu_logiciel_5, Me._menu_logiciel_6, Me._menu_logiciel_7, Me._menu_logiciel_8, Me._menu_logiciel_9, Me._menu_logiciel_10, Me._menu_logiciel_11})
        Me.menu_logiciels.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_logiciels.Name = "menu_logiciels"
        Me.menu_logiciels.Size = New System.Drawing.Size(102, 20)
        Me.menu_logiciels.Text = "Logiciels invités"
        '
        '_menu_logiciel_1
        '
        Me._menu_logiciel_1.Name = "_menu_logiciel_1"
        Me._menu_logiciel_1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F1), System.Windows.Forms.Keys)
        Me._menu_logiciel_1.Size = New System.Drawing.Size(160, 22)
        '
        '_menu_logiciel_2
        '
        Me._menu_logiciel_2.Name = "_menu_logiciel_2"
        Me._menu_logiciel_2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F2), System.Windows.Forms.Keys)
        Me._menu_logiciel_2.Size = New System.Drawing.Size(160, 22)
        Me._menu_logiciel_2.Visible = False
        '
        '_menu_logiciel_3
        '
        Me._menu_logiciel_3.Name = "_menu_logiciel_3"
        Me._menu_logiciel_3.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F3), System.Windows.Forms.Keys)
        Me._menu_logiciel_3.Size = New System.Drawing.Size(160, 22)
        Me._menu_logiciel_3.Visible = False
        '
        '_menu_logiciel_4
        '
        Me._menu_logiciel_4.Name = "_menu_logiciel_4"
        Me._menu_logiciel_4.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F4), System.Windows.Forms.Keys)
        Me._menu_logiciel_4.Size = New System.Drawing.Size(160, 22)
        Me._menu_logiciel_4.Visible = False
        '
        '_menu_logiciel_5
        '
        Me._menu_logiciel_5.Name = "_menu_logiciel_5"
        Me._menu_logiciel_5.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F5), System.Windows.Forms.Keys)
        Me._menu_logiciel_5.Size = New System.Drawing.Size(160, 22)
        Me._menu_logiciel_5.Visible = False
        '
        '_menu_logiciel_6
        '
        Me._menu_logiciel_6.Name = "_menu_logiciel_6"
        Me._menu_logiciel_6.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F6), System.Windows.Forms.Keys)
        Me._menu_logiciel_6.Size = New System.Drawing.Size(160, 22)
        Me._menu_logiciel_6.Visible = False
        '
        '_menu_logiciel_7
        '
        Me._menu_logiciel_7.Name = "_menu_logiciel_7"
        Me._menu_logiciel_7.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F7), System.Windows.Forms.Keys)
        Me._menu_logiciel_7.Size = New System.Drawing.Size(160, 22)
        Me._menu_logiciel_7.Visible = False
        '
        '_menu_logiciel_8
        '
        Me._menu_logiciel_8.Name = "_menu_logiciel_8"
        Me._menu_logiciel_8.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F8), System.Windows.Forms.Keys)
        Me._menu_logiciel_8.Size = New System.Drawing.Size(160, 22)
        Me._menu_logiciel_8.Visible = False
        '
        '_menu_logiciel_9
        '
        Me._menu_logiciel_9.Name = "_menu_logiciel_9"
        Me._menu_logiciel_9.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.F9), System.Windows.Forms.Keys)
        Me._menu_logiciel_9.Size = New System.Drawing.Size(160, 22)
        Me._menu_logiciel_9.Visible = False
        '
        '_menu_logiciel_10
        '
        Me._menu_logiciel_10.Name = "_menu_logiciel_10"
        Me._menu_logiciel_10.Size = New System.Drawing.Size(160, 22)
        Me._menu_logiciel_10.Text = "Agenda d'Teltarex"
        '
        '_menu_logiciel_11
        '
        Me._menu_logiciel_11.Name = "_menu_logiciel_11"
        Me._menu_logiciel_11.Size = New System.Drawing.Size(160, 22)
        Me._menu_logiciel_11.Text = "Hprim d'Teltarex"
        '
        'mnuMaj
        '
        Me.mnuMaj.Image = Global.Teltarex.My.Resources.Resources.miseajour1
        Me.mnuMaj.Name = "mnuMaj"
        Me.mnuMaj.Size = New System.Drawing.Size(28, 20)
        '
        'mnuAssistance
        '
        Me.mnuAssistance.Image = Global.Teltarex.My.Resources.Resources.assistancePetit
        Me.mnuAssistance.Name = "mnuAssistance"
        Me.mnuAssistance.Size = New System.Drawing.Size(28, 20)
        '
        'menu_aide
        '
        Me.menu_aide.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_aide_aide, Me.menu_aide_modeemploi, Me.menu_aide_Telemaintenance, Me.menu_aide_AnyDesk, Me.menu_aide_apropos, Me.menu_aide_simu, Me.menu_aide_fermerfenetre})
        Me.menu_aide.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_aide.Name = "menu_aide"
        Me.menu_aide.Size = New System.Drawing.Size(24, 20)
        Me.menu_aide.Text = "&?"
        '
        'menu_aide_aide
        '
        Me.menu_aide_aide.Name = "menu_aide_aide"
        Me.menu_aide_aide.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.menu_aide_aide.Size = New System.Drawing.Size(200, 22)
        Me.menu_aide_aide.Text = "Aide"
        '
        'menu_aide_modeemploi
        '
        Me.menu_aide_modeemploi.Name = "menu_aide_modeemploi"
        Me.menu_aide_modeemploi.Size = New System.Drawing.Size(200, 22)
        Me.menu_aide_modeemploi.Text = "Mode d'emploi d'Teltarex"
        '
        'menu_aide_Telemaintenance
        '
        Me.menu_aide_Telemaintenance.Name = "menu_aide_Telemaintenance"
        Me.menu_aide_Telemaintenance.Size = New System.Drawing.Size(200, 22)
        Me.menu_aide_Telemaintenance.Text = "TéléAssistance Hotline"
        '
        'menu_aide_AnyDesk
        '
        Me.menu_aide_AnyDesk.Name = "menu_aide_AnyDesk"
        Me.menu_aide_AnyDesk.Size = New System.Drawing.Size(200, 22)
        Me.menu_aide_AnyDesk.Text = "Lancer AnyDesk"
        '
        'menu_aide_apropos
        '
        Me.menu_aide_apropos.Name = "menu_aide_apropos"
        Me.menu_aide_apropos.Size = New System.Drawing.Size(200, 22)
        Me.menu_aide_apropos.Text = "A propos d'Teltarex"
        '
        'menu_aide_simu
        '
        Me.menu_aide_simu.Name = "menu_aide_simu"
        Me.menu_aide_simu.Size = New System.Drawing.Size(200, 22)
        Me.menu_aide_simu.Text = "Simulation Sesam Vitale"
        '
        'menu_aide_fermerfenetre
        '
        Me.menu_aide_fermerfenetre.Name = "menu_aide_fermerfenetre"
        Me.menu_aide_fermerfenetre.Size = New System.Drawing.Size(200, 22)
        Me.menu_aide_fermerfenetre.Text = "Fermer les fenêtres"
        '
        'menu_stock
        '
        Me.menu_stock.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_stock_approvisioner, Me.menu_stock_verifier})
        Me.menu_stock.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_stock.Name = "menu_stock"
        Me.menu_stock.Size = New System.Drawing.Size(139, 20)
        Me.menu_stock.Text = "Stock de médicaments"
        '
        'menu_stock_approvisioner
        '
        Me.menu_stock_approvisioner.Name = "menu_stock_approvisioner"
        Me.menu_stock_approvisioner.Size = New System.Drawing.Size(188, 22)
        Me.menu_stock_approvisioner.Text = "Approvisionner"
        '
        'menu_stock_verifier
        '
        Me.menu_stock_verifier.Name = "menu_stock_verifier"
        Me.menu_stock_verifier.Size = New System.Drawing.Size(188, 22)
        Me.menu_stock_verifier.Text = "Vérifier la prescription"
        '
        'menu_vide
        '
        Me.menu_vide.MergeAction = System.Windows.Forms.MergeAction.Remove
        Me.menu_vide.Name = "menu_vide"
        Me.menu_vide.Size = New System.Drawing.Size(12, 20)
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'statut
        '
        Me.statut.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.statut.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.statut.Controls.Add(Me.TNomMode)
        Me.statut.Controls.Add(Me.TNomMedecin)
        Me.statut.Controls.Add(Me.Theure)
        Me.statut.Controls.Add(Me.Tdate)
        Me.statut.Controls.Add(Me.comm)
        Me.statut.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.statut.ForeColor = System.Drawing.SystemColors.WindowText
        Me.statut.Location = New System.Drawing.Point(0, 521)
        Me.statut.Name = "statut"
        Me.statut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.statut.Size = New System.Drawing.Size(1285, 24)
        Me.statut.TabIndex = 18
        Me.statut.TabStop = True
        Me.statut.Visible = False
        '
        'TNomMode
        '
        Me.TNomMode.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TNomMode.Location = New System.Drawing.Point(234, 2)
        Me.TNomMode.Name = "TNomMode"
        Me.TNomMode.Size = New System.Drawing.Size(184, 18)
        Me.TNomMode.TabIndex = 30
        Me.TNomMode.Text = "123456"
        Me.TNomMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TNomMedecin
        '
        Me.TNomMedecin.BackColor = System.Drawing.SystemColors.ControlLight
        Me.TNomMedecin.Location = New System.Drawing.Point(365, 2)
        Me.TNomMedecin.Name = "TNomMedecin"
        Me.TNomMedecin.Size = New System.Drawing.Size(277, 18)
        Me.TNomMedecin.TabIndex = 29
        Me.TNomMedecin.Text = "123456"
        Me.TNomMedecin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Theure
        '
        Me.Theure.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Theure.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Theure.Location = New System.Drawing.Point(716, 3)
        Me.Theure.Name = "Theure"
        Me.Theure.Size = New System.Drawing.Size(63, 18)
        Me.Theure.TabIndex = 28
        Me.Theure.Text = "18:20:17"
        Me.Theure.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Tdate
        '
        Me.Tdate.BackColor = System.Drawing.SystemColors.ControlLight
        Me.Tdate.Location = New System.Drawing.Point(531, 3)
        Me.Tdate.Name = "Tdate"
        Me.Tdate.Size = New System.Drawing.Size(179, 18)
        Me.Tdate.TabIndex = 27
        Me.Tdate.Text = "123456"
        Me.Tdate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'comm
        '
        Me.comm.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.comm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.comm.Location = New System.Drawing.Point(149, 5)
        Me.comm.Name = "comm"
        Me.comm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comm.Size = New System.Drawing.Size(493, 13)
        Me.comm.TabIndex = 25
        '
        'outils
        '
        Me.outils.AutoSize = False
        Me.outils.ImageScalingSize = New System.Drawing.Size(87, 87)
        Me.outils.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripButton6, Me.ToolStripButton7, Me.ToolStripButton8, Me.ToolStripButton9, Me.ToolStripButton10, Me.ToolStripButton11, Me.ToolStripButton12, Me.ToolStripButton13, Me.ToolStripButton14, Me.ToolStripButton15})
        Me.outils.Location = New System.Drawing.Point(0, 24)
        Me.outils.Name = "outils"
        Me.outils.Size = New System.Drawing.Size(792, 84)
        Me.outils.TabIndex = 28
        Me.outils.Visible = False
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.AutoSize = False
        Me.ToolStripButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton1.Image = CType(resources.GetObject("ToolStripButton1.Image"), System.Drawing.Image)
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton1.Text = "ToolStripButton1"
        '
        'ToolStripButton2
        '
        Me.ToolStripButton2.AutoSize = False
        Me.ToolStripButton2.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton2.Image = CType(resources.GetObject("ToolStripButton2.Image"), System.Drawing.Image)
        Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton2.Name = "ToolStripButton2"
        Me.ToolStripButton2.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton2.Text = "ToolStripButton2"
        '
        'ToolStripButton3
        '
        Me.ToolStripButton3.AutoSize = False
        Me.ToolStripButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton3.Image = CType(resources.GetObject("ToolStripButton3.Image"), System.Drawing.Image)
        Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton3.Name = "ToolStripButton3"
        Me.ToolStripButton3.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton3.Text = "ToolStripButton3"
        '
        'ToolStripButton4
        '
        Me.ToolStripButton4.AutoSize = False
        Me.ToolStripButton4.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton4.Image = CType(resources.GetObject("ToolStripButton4.Image"), System.Drawing.Image)
        Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton4.Name = "ToolStripButton4"
        Me.ToolStripButton4.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton4.Text = "ToolStripButton4"
        '
        'ToolStripButton5
        '
        Me.ToolStripButton5.AutoSize = False
        Me.ToolStripButton5.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton5.Image = CType(resources.GetObject("ToolStripButton5.Image"), System.Drawing.Image)
        Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton5.Name = "ToolStripButton5"
        Me.ToolStripButton5.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton5.Text = "ToolStripButton5"
        '
        'ToolStripButton6
        '
        Me.ToolStripButton6.AutoSize = False
        Me.ToolStripButton6.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton6.Image = CType(resources.GetObject("ToolStripButton6.Image"), System.Drawing.Image)
        Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton6.Name = "ToolStripButton6"
        Me.ToolStripButton6.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton6.Text = "ToolStripButton6"
        '
        'ToolStripButton7
        '
        Me.ToolStripButton7.AutoSize = False
        Me.ToolStripButton7.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton7.Image = CType(resources.GetObject("ToolStripButton7.Image"), System.Drawing.Image)
        Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton7.Name = "ToolStripButton7"
        Me.ToolStripButton7.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton7.Text = "ToolStripButton7"
        '
        'ToolStripButton8
        '
        Me.ToolStripButton8.AutoSize = False
        Me.ToolStripButton8.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton8.Image = CType(resources.GetObject("ToolStripButton8.Image"), System.Drawing.Image)
        Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton8.Name = "ToolStripButton8"
        Me.ToolStripButton8.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton8.Text = "ToolStripButton8"
        '
        'ToolStripButton9
        '
        Me.ToolStripButton9.AutoSize = False
        Me.ToolStripButton9.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton9.Image = CType(resources.GetObject("ToolStripButton9.Image"), System.Drawing.Image)
        Me.ToolStripButton9.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton9.Name = "ToolStripButton9"
        Me.ToolStripButton9.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton9.Text = "ToolStripButton9"
        '
        'ToolStripButton10
        '
        Me.ToolStripButton10.AutoSize = False
        Me.ToolStripButton10.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton10.Image = CType(resources.GetObject("ToolStripButton10.Image"), System.Drawing.Image)
        Me.ToolStripButton10.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton10.Name = "ToolStripButton10"
        Me.ToolStripButton10.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton10.Text = "ToolStripButton10"
        '
        'ToolStripButton11
        '
        Me.ToolStripButton11.AutoSize = False
        Me.ToolStripButton11.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton11.Image = CType(resources.GetObject("ToolStripButton11.Image"), System.Drawing.Image)
        Me.ToolStripButton11.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton11.Name = "ToolStripButton11"
        Me.ToolStripButton11.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton11.Text = "ToolStripButton11"
        '
        'ToolStripButton12
        '
        Me.ToolStripButton12.AutoSize = False
        Me.ToolStripButton12.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton12.Image = CType(resources.GetObject("ToolStripButton12.Image"), System.Drawing.Image)
        Me.ToolStripButton12.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton12.Name = "ToolStripButton12"
        Me.ToolStripButton12.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton12.Text = "ToolStripButton12"
        '
        'ToolStripButton13
        '
        Me.ToolStripButton13.AutoSize = False
        Me.ToolStripButton13.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton13.Image = CType(resources.GetObject("ToolStripButton13.Image"), System.Drawing.Image)
        Me.ToolStripButton13.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton13.Name = "ToolStripButton13"
        Me.ToolStripButton13.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton13.Text = "ToolStripButton13"
        '
        'ToolStripButton14
        '
        Me.ToolStripButton14.AutoSize = False
        Me.ToolStripButton14.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton14.Image = CType(resources.GetObject("ToolStripButton14.Image"), System.Drawing.Image)
        Me.ToolStripButton14.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton14.Name = "ToolStripButton14"
        Me.ToolStripButton14.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton14.Text = "ToolStripButton14"
        '
        'ToolStripButton15
        '
        Me.ToolStripButton15.AutoSize = False
        Me.ToolStripButton15.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton15.Image = CType(resources.GetObject("ToolStripButton15.Image"), System.Drawing.Image)
        Me.ToolStripButton15.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton15.Name = "ToolStripButton15"
        Me.ToolStripButton15.Size = New System.Drawing.Size(91, 84)
        Me.ToolStripButton15.Text = "ToolStripButton15"
        '
        'message_fpatient
        '
        Me.message_fpatient.AutoSize = True
        Me.message_fpatient.Location = New System.Drawing.Point(198, 174)
        Me.message_fpatient.Name = "message_fpatient"
        Me.message_fpatient.Size = New System.Drawing.Size(0, 13)
        Me.message_fpatient.TabIndex = 30
        '
        'Imageoutils
        '
        Me.Imageoutils.ImageStream = CType(resources.GetObject("Imageoutils.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.Imageoutils.TransparentColor = System.Drawing.Color.Transparent
        Me.Imageoutils.Images.SetKeyName(0, "img0.bmp")
        Me.Imageoutils.Images.SetKeyName(1, "img1.bmp")
        Me.Imageoutils.Images.SetKeyName(2, "img2.bmp")
        Me.Imageoutils.Images.SetKeyName(3, "img3.bmp")
        Me.Imageoutils.Images.SetKeyName(4, "img4.bmp")
        Me.Imageoutils.Images.SetKeyName(5, "img5.bmp")
        Me.Imageoutils.Images.SetKeyName(6, "img6.bmp")
        Me.Imageoutils.Images.SetKeyName(7, "img7.bmp")
        Me.Imageoutils.Images.SetKeyName(8, "img8.bmp")
        Me.Imageoutils.Images.SetKeyName(9, "img9.bmp")
        Me.Imageoutils.Images.SetKeyName(10, "img10.bmp")
        Me.Imageoutils.Images.SetKeyName(11, "img11.bmp")
        Me.Imageoutils.Images.SetKeyName(12, "img12.bmp")
        Me.Imageoutils.Images.SetKeyName(13, "img13.bmp")
        Me.Imageoutils.Images.SetKeyName(14, "img14.bmp")
        Me.Imageoutils.Images.SetKeyName(15, "img15.bmp")
        Me.Imageoutils.Images.SetKeyName(16, "img16.bmp")
        Me.Imageoutils.Images.SetKeyName(17, "img17.bmp")
        Me.Imageoutils.Images.SetKeyName(18, "img18.bmp")
        Me.Imageoutils.Images.SetKeyName(19, "img19.bmp")
        Me.Imageoutils.Images.SetKeyName(20, "img20.bmp")
        Me.Imageoutils.Images.SetKeyName(21, "img21.bmp")
        Me.Imageoutils.Images.SetKeyName(22, "img22.bmp")
        Me.Imageoutils.Images.SetKeyName(23, "img23.bmp")
        Me.Imageoutils.Images.SetKeyName(24, "img24.bmp")
        Me.Imageoutils.Images.SetKeyName(25, "img25.bmp")
        Me.Imageoutils.Images.SetKeyName(26, "img26.bmp")
        Me.Imageoutils.Images.SetKeyName(27, "img27.bmp")
        Me.Imageoutils.Images.SetKeyName(28, "img28.bmp")
        Me.Imageoutils.Images.SetKeyName(29, "img29.bmp")
        Me.Imageoutils.Images.SetKeyName(30, "img30.bmp")
        Me.Imageoutils.Images.SetKeyName(31, "img31.bmp")
        Me.Imageoutils.Images.SetKeyName(32, "img32.bmp")
        Me.Imageoutils.Images.SetKeyName(33, "img33.bmp")
        Me.Imageoutils.Images.SetKeyName(34, "img34.bmp")
        Me.Imageoutils.Images.SetKeyName(35, "img35.bmp")
        Me.Imageoutils.Images.SetKeyName(36, "img36.bmp")
        Me.Imageoutils.Images.SetKeyName(37, "img37.bmp")
        Me.Imageoutils.Images.SetKeyName(38, "img38.bmp")
        Me.Imageoutils.Images.SetKeyName(39, "img39.bmp")
        Me.Imageoutils.Images.SetKeyName(40, "img40.bmp")
        Me.Imageoutils.Images.SetKeyName(41, "img41.bmp")
        Me.Imageoutils.Images.SetKeyName(42, "img42.bmp")
        Me.Imageoutils.Images.SetKeyName(43, "img43.bmp")
        Me.Imageoutils.Images.SetKeyName(44, "img44.bmp")
        Me.Imageoutils.Images.SetKeyName(45, "img45.bmp")
        Me.Imageoutils.Images.SetKeyName(46, "img46.bmp")
        Me.Imageoutils.Images.SetKeyName(47, "img47.bmp")
        Me.Imageoutils.Images.SetKeyName(48, "img48.bmp")
        Me.Imageoutils.Images.SetKeyName(49, "img49.bmp")
        Me.Imageoutils.Images.SetKeyName(50, "img50.bmp")
        Me.Imageoutils.Images.SetKeyName(51, "img51.bmp")
        Me.Imageoutils.Images.SetKeyName(52, "img52.bmp")
        Me.Imageoutils.Images.SetKeyName(53, "img53.bmp")
        Me.Imageoutils.Images.SetKeyName(54, "img54.bmp")
        Me.Imageoutils.Images.SetKeyName(55, "img55.bmp")
        Me.Imageoutils.Images.SetKeyName(56, "img56.bmp")
        Me.Imageoutils.Images.SetKeyName(57, "img57.bmp")
        Me.Imageoutils.Images.SetKeyName(58, "img58.bmp")
        Me.Imageoutils.Images.SetKeyName(59, "img59.bmp")
        Me.Imageoutils.Images.SetKeyName(60, "img60.bmp")
        Me.Imageoutils.Images.SetKeyName(61, "img61.bmp")
        Me.Imageoutils.Images.SetKeyName(62, "img62.bmp")
        Me.Imageoutils.Images.SetKeyName(63, "img63.bmp")
        Me.Imageoutils.Images.SetKeyName(64, "img64.bmp")
        Me.Imageoutils.Images.SetKeyName(65, "img65.bmp")
        Me.Imageoutils.Images.SetKeyName(66, "img66.bmp")
        Me.Imageoutils.Images.SetKeyName(67, "img67.bmp")
        Me.Imageoutils.Images.SetKeyName(68, "img68.bmp")
        Me.Imageoutils.Images.SetKeyName(69, "img69.bmp")
        Me.Imageoutils.Images.SetKeyName(70, "img70.bmp")
        Me.Imageoutils.Images.SetKeyName(71, "img71.bmp")
        Me.Imageoutils.Images.SetKeyName(72, "img72.bmp")
        Me.Imageoutils.Images.SetKeyName(73, "img73.bmp")
        Me.Imageoutils.Images.SetKeyName(74, "img74.bmp")
        Me.Imageoutils.Images.SetKeyName(75, "img75.bmp")
        Me.Imageoutils.Images.SetKeyName(76, "img76.bmp")
        Me.Imageoutils.Images.SetKeyName(77, "img77.bmp")
        Me.Imageoutils.Images.SetKeyName(78, "img78.bmp")
        Me.Imageoutils.Images.SetKeyName(79, "img79.bmp")
        Me.Imageoutils.Images.SetKeyName(80, "img80.bmp")
        Me.Imageoutils.Images.SetKeyName(81, "img81.bmp")
        Me.Imageoutils.Images.SetKeyName(82, "img82.bmp")
        Me.Imageoutils.Images.SetKeyName(83, "img83.bmp")
        Me.Imageoutils.Images.SetKeyName(84, "img84.bmp")
        Me.Imageoutils.Images.SetKeyName(85, "img85.bmp")
        Me.Imageoutils.Images.SetKeyName(86, "img86.bmp")
        Me.Imageoutils.Images.SetKeyName(87, "img87.bmp")
        Me.Imageoutils.Images.SetKeyName(88, "img88.bmp")
        Me.Imageoutils.Images.SetKeyName(89, "img89.bmp")
        Me.Imageoutils.Images.SetKeyName(90, "img90.bmp")
        Me.Imageoutils.Images.SetKeyName(91, "img91.bmp")
        Me.Imageoutils.Images.SetKeyName(92, "img92.bmp")
        Me.Imageoutils.Images.SetKeyName(93, "img93.bmp")
        Me.Imageoutils.Images.SetKeyName(94, "img94.bmp")
        Me.Imageoutils.Images.SetKeyName(95, "img95.bmp")
        Me.Imageoutils.Images.SetKeyName(96, "img96.bmp")
        Me.Imageoutils.Images.SetKeyName(97, "img97.bmp")
        Me.Imageoutils.Images.SetKeyName(98, "img98.bmp")
        Me.Imageoutils.Images.SetKeyName(99, "img99.bmp")
        Me.Imageoutils.Images.SetKeyName(100, "img100.bmp")
        Me.Imageoutils.Images.SetKeyName(101, "img101.bmp")
        Me.Imageoutils.Images.SetKeyName(102, "img102.bmp")
        Me.Imageoutils.Images.SetKeyName(103, "img103.bmp")
        Me.Imageoutils.Images.SetKeyName(104, "img104.bmp")
        Me.Imageoutils.Images.SetKeyName(105, "img105.bmp")
        Me.Imageoutils.Images.SetKeyName(106, "img106.bmp")
        Me.Imageoutils.Images.SetKeyName(107, "img107.bmp")
        Me.Imageoutils.Images.SetKeyName(108, "img108.bmp")
        Me.Imageoutils.Images.SetKeyName(109, "img109.bmp")
        Me.Imageoutils.Images.SetKeyName(110, "img110.bmp")
        Me.Imageoutils.Images.SetKeyName(111, "img111.bmp")
        Me.Imageoutils.Images.SetKeyName(112, "img112.bmp")
        Me.Imageoutils.Images.SetKeyName(113, "img113.bmp")
        Me.Imageoutils.Images.SetKeyName(114, "img114.bmp")
        Me.Imageoutils.Images.SetKeyName(115, "img115.bmp")
        Me.Imageoutils.Images.SetKeyName(116, "img116.bmp")
        Me.Imageoutils.Images.SetKeyName(117, "img117.bmp")
        Me.Imageoutils.Images.SetKeyName(118, "img118.bmp")
        Me.Imageoutils.Images.SetKeyName(119, "img119.bmp")
        Me.Imageoutils.Images.SetKeyName(120, "img120.bmp")
        Me.Imageoutils.Images.SetKeyName(121, "img121.bmp")
        Me.Imageoutils.Images.SetKeyName(122, "img122.bmp")
        Me.Imageoutils.Images.SetKeyName(123, "img123.bmp")
        Me.Imageoutils.Images.SetKeyName(124, "img124.bmp")
        Me.Imageoutils.Images.SetKeyName(125, "img125.bmp")
        Me.Imageoutils.Images.SetKeyName(126, "img126.bmp")
        Me.Imageoutils.Images.SetKeyName(127, "img127.bmp")
        Me.Imageoutils.Images.SetKeyName(128, "img128.bmp")
        Me.Imageoutils.Images.SetKeyName(129, "img129.bmp")
        Me.Imageoutils.Images.SetKeyName(130, "img130.bmp")
        Me.Imageoutils.Images.SetKeyName(131, "img131.bmp")
        Me.Imageoutils.Images.SetKeyName(132, "img132.bmp")
        Me.Imageoutils.Images.SetKeyName(133, "img133.bmp")
        Me.Imageoutils.Images.SetKeyName(134, "img134.bmp")
        Me.Imageoutils.Images.SetKeyName(135, "img135.bmp")
        Me.Imageoutils.Images.SetKeyName(136, "img136.bmp")
        Me.Imageoutils.Images.SetKeyName(137, "img137.bmp")
        Me.Imageoutils.Images.SetKeyName(138, "img138.bmp")
        Me.Imageoutils.Images.SetKeyName(139, "img139.bmp")
        Me.Imageoutils.Images.SetKeyName(140, "img140.bmp")
        Me.Imageoutils.Images.SetKeyName(141, "img141.bmp")
        Me.Imageoutils.Images.SetKeyName(142, "img142.bmp")
        Me.Imageoutils.Images.SetKeyName(143, "img143.bmp")
        Me.Imageoutils.Images.SetKeyName(144, "img144.bmp")
        Me.Imageoutils.Images.SetKeyName(145, "img145.bmp")
        Me.Imageoutils.Images.SetKeyName(146, "img146.bmp")
        Me.Imageoutils.Images.SetKeyName(147, "img147.bmp")
        Me.Imageoutils.Images.SetKeyName(148, "img148.bmp")
        Me.Imageoutils.Images.SetKeyName(149, "img149.bmp")
        Me.Imageoutils.Images.SetKeyName(150, "img150.bmp")
        Me.Imageoutils.Images.SetKeyName(151, "img151.bmp")
        Me.Imageoutils.Images.SetKeyName(152, "img152.bmp")
        '
        'FrmMdi
        '
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1285, 545)
        Me.Controls.Add(Me.message_fpatient)
        Me.Controls.Add(Me.outils)
        Me.Controls.Add(Me.statut)
        Me.Controls.Add(Me.MainMenu1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Location = New System.Drawing.Point(51, -226)
        Me.Name = "FrmMdi"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "init"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.statut.ResumeLayout(False)
        Me.outils.ResumeLayout(False)
        Me.outils.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
