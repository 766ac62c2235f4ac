Partial Class Frmparametre
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.PicProgress = New System.Windows.Forms.PictureBox
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me.Line1 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.tout = New System.Windows.Forms.GroupBox
        Me.enregistre = New System.Windows.Forms.Button
        Me.annule = New System.Windows.Forms.Button
        Me.Ok = New System.Windows.Forms.Button
        Me.t_aide = New System.Windows.Forms.PictureBox
        Me.sstab1 = New System.Windows.Forms.TabControl
        Me._sstab1_TabPage0 = New System.Windows.Forms.TabPage
        Me._x_30 = New System.Windows.Forms.Label
        Me._t_base_1 = New System.Windows.Forms.TextBox
        Me._t_base_0 = New System.Windows.Forms.TextBox
        Me._t_base_5 = New System.Windows.Forms.TextBox
        Me.t_mem_min = New System.Windows.Forms.TextBox
        Me._t_base_6 = New System.Windows.Forms.TextBox
        Me._t_base_7 = New System.Windows.Forms.TextBox
        Me.SSFrame15 = New System.Windows.Forms.GroupBox
        Me.t_chemin = New System.Windows.Forms.TextBox
        Me.t_pgm = New System.Windows.Forms.TextBox
        Me.txt_licence = New System.Windows.Forms.TextBox
        Me._x_18 = New System.Windows.Forms.Label
        Me._x_11 = New System.Windows.Forms.Label
        Me._x_10 = New System.Windows.Forms.Label
        Me.t_date = New System.Windows.Forms.Label
        Me.t_version = New System.Windows.Forms.Label
        Me._x_8 = New System.Windows.Forms.Label
        Me._x_20 = New System.Windows.Forms.Label
        Me.modif_chemin = New System.Windows.Forms.Button
        Me._parcourir_6 = New System.Windows.Forms.Button
        Me._parcourir_5 = New System.Windows.Forms.Button
        Me._parcourir_1 = New System.Windows.Forms.Button
        Me._parcourir_0 = New System.Windows.Forms.Button
        Me.s_journal = New System.Windows.Forms.CheckBox
        Me._parcourir_7 = New System.Windows.Forms.Button
        Me._x_1 = New System.Windows.Forms.Label
        Me._x_2 = New System.Windows.Forms.Label
        Me._x_15 = New System.Windows.Forms.Label
        Me._x_13 = New System.Windows.Forms.Label
        Me._x_73 = New System.Windows.Forms.Label
        Me._x_19 = New System.Windows.Forms.Label
        Me._sstab1_TabPage1 = New System.Windows.Forms.TabPage
        Me._c_59 = New System.Windows.Forms.CheckBox
        Me.SSFrame2 = New System.Windows.Forms.GroupBox
        Me._trestore_0 = New System.Windows.Forms.TextBox
        Me._trestore_1 = New System.Windows.Forms.TextBox
        Me._trestore_2 = New System.Windows.Forms.TextBox
        Me._trestore_3 = New System.Windows.Forms.TextBox
        Me._trestore_4 = New System.Windows.Forms.TextBox
        Me._trestorelog_4 = New System.Windows.Forms.TextBox
        Me._trestorelog_3 = New System.Windows.Forms.TextBox
        Me._trestorelog_2 = New System.Windows.Forms.TextBox
        Me._trestorelog_1 = New System.Windows.Forms.TextBox
        Me._trestorelog_0 = New System.Windows.Forms.TextBox
        Me._trestore_5 = New System.Windows.Forms.TextBox
        Me._trestorelog_5 = New System.Windows.Forms.TextBox
        Me._x_32 = New System.Windows.Forms.Label
        Me._x_34 = New System.Windows.Forms.Label
        Me.SSFrame1 = New System.Windows.Forms.GroupBox
        Me._tsauve_0 = New System.Windows.Forms.TextBox
        Me._tsauve_1 = New System.Windows.Forms.TextBox
        Me._tsauve_2 = New System.Windows.Forms.TextBox
        Me._tsauve_3 = New System.Windows.Forms.TextBox
        Me._tsauve_4 = New System.Windows.Forms.TextBox
        Me._tsauvelog_4 = New System.Windows.Forms.TextBox
        Me._tsauvelog_3 = New System.Windows.Forms.TextBox
        Me._tsauvelog_2 = New System.Windows.Forms.TextBox
        Me._tsauvelog_1 = New System.Windows.Forms.TextBox
        Me._tsauvelog_0 = New System.Windows.Forms.TextBox
        Me._tsauve_5 = New System.Windows.Forms.TextBox
        Me._tsauvelog_5 = New System.Windows.Forms.TextBox
        Me._x_31 = New System.Windows.Forms.Label
        Me._x_33 = New System.Windows.Forms.Label
        Me._sstab1_TabPage2 = New System.Windows.Forms.TabPage
        Me._c_63 = New System.Windows.Forms.CheckBox
        Me._c_62 = New System.Windows.Forms.CheckBox
        Me._c_26 = New System.Windows.Forms.CheckBox
        Me.WinSocket = New System.Windows.Forms.CheckBox
        Me._c_21 = New System.Windows.Forms.CheckBox
        Me._c_13 = New System.Windows.Forms.CheckBox
        Me.multi_utilisateur = New System.Windows.Forms.CheckBox
        Me.txt_time_out = New System.Windows.Forms.TextBox
        Me._sstab1_TabPage3 = New System.Windows.Forms.TabPage
        Me._SSFrame3_0 = New System.Windows.Forms.GroupBox
        Me.xoff_feuille_soins = New System.Windows.Forms.TextBox
        Me._cimprimante_0 = New System.Windows.Forms.ComboBox
        Me._police_0 = New System.Windows.Forms.ComboBox
        Me._taille_0 = New System.Windows.Forms.ComboBox
        Me.yoff_feuille_soins = New System.Windows.Forms.TextBox
        Me._qualite_0 = New System.Windows.Forms.ComboBox
        Me.ModeleCerfa = New System.Windows.Forms.CheckBox
        Me._x_4 = New System.Windows.Forms.Label
        Me._x_3 = New System.Windows.Forms.Label
        Me._x_29 = New System.Windows.Forms.Label
        Me._x_35 = New System.Windows.Forms.Label
        Me._x_38 = New System.Windows.Forms.Label
        Me._x_41 = New System.Windows.Forms.Label
        Me.SSFrame6 = New System.Windows.Forms.GroupBox
        Me._marge_bas_3 = New System.Windows.Forms.TextBox
        Me._marge_haut_3 = New System.Windows.Forms.TextBox
        Me._marge_droite_3 = New System.Windows.Forms.TextBox
        Me._marge_gauche_3 = New System.Windows.Forms.TextBox
        Me._qualite_3 = New System.Windows.Forms.ComboBox
        Me._taille_3 = New System.Windows.Forms.ComboBox
        Me._cimprimante_3 = New System.Windows.Forms.ComboBox
        Me._police_3 = New System.Windows.Forms.ComboBox
        Me.eti_largeur = New System.Windows.Forms.TextBox
        Me.eti_hauteur = New System.Windows.Forms.TextBox
        Me._x_48 = New System.Windows.Forms.Label
        Me._x_49 = New System.Windows.Forms.Label
        Me._x_50 = New System.Windows.Forms.Label
        Me._x_51 = New System.Windows.Forms.Label
        Me._x_52 = New System.Windows.Forms.Label
        Me._x_53 = New System.Windows.Forms.Label
        Me._x_54 = New System.Windows.Forms.Label
        Me._x_55 = New System.Windows.Forms.Label
        Me._x_56 = New System.Windows.Forms.Label
        Me._x_57 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me._sstab1_TabPage4 = New System.Windows.Forms.TabPage
        Me.SSFrame12 = New System.Windows.Forms.GroupBox
        Me.ConfigOct = New System.Windows.Forms.Button
        Me.Use_OCT = New System.Windows.Forms.CheckBox
        Me.CVitesse = New System.Windows.Forms.ComboBox
        Me.ssv_nb_essai = New System.Windows.Forms.TextBox
        Me.ssv_delai_lot = New System.Windows.Forms.TextBox
        Me.num_com = New System.Windows.Forms.TextBox
        Me.F_compteI = New System.Windows.Forms.GroupBox
        Me.TMDP = New System.Windows.Forms.TextBox
        Me.TUser = New System.Windows.Forms.TextBox
        Me.TEMail = New System.Windows.Forms.TextBox
        Me.TServerPOP = New System.Windows.Forms.TextBox
        Me.TServerSmtp = New System.Windows.Forms.TextBox
        Me.CInternetLAN = New System.Windows.Forms.CheckBox
        Me.TConnexion = New System.Windows.Forms.TextBox
        Me.FrConnexion = New System.Windows.Forms.GroupBox
        Me.BChoixConnexion = New System.Windows.Forms.Button
        Me.ListConnexion = New System.Windows.Forms.ListBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.TPopPort = New System.Windows.Forms.TextBox
        Me.CheckPopSsl = New System.Windows.Forms.CheckBox
        Me.TSmtpPort = New System.Windows.Forms.TextBox
        Me.CheckSmtpSsl = New System.Windows.Forms.CheckBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.f_ssv = New System.Windows.Forms.CheckBox
        Me._c_36 = New System.Windows.Forms.CheckBox
        Me.SSTraceRss = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me._x_86 = New System.Windows.Forms.Label
        Me._x_85 = New System.Windows.Forms.Label
        Me._x_84 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me._sstab1_TabPage5 = New System.Windows.Forms.TabPage
        Me.SSFrame33 = New System.Windows.Forms.GroupBox
        Me.SSFrame32 = New System.Windows.Forms.GroupBox
        Me.bActiveTLA = New System.Windows.Forms.Button
        Me.BChangeVersion = New System.Windows.Forms.Button
        Me.bActiveCompta = New System.Windows.Forms.Button
        Me.bmajOrg = New System.Windows.Forms.Button
        Me.SSFrame31 = New System.Windows.Forms.GroupBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.cbFreqMajAutoAnnuaire = New System.Windows.Forms.ComboBox
        Me.BWebUpdate = New System.Windows.Forms.Button
        Me.BServerUpdate = New System.Windows.Forms.Button
        Me._c_45 = New System.Windows.Forms.CheckBox
        Me.BWebKermUpdate = New System.Windows.Forms.Button
        Me.SSFrame30 = New System.Windows.Forms.GroupBox
        Me.BCreateDiskPerso = New System.Windows.Forms.Button
        Me.BPersoTeltarex = New System.Windows.Forms.Button
        Me.BtnEnvoiPerso = New System.Windows.Forms.Button
        Me.BtnRecupPerso = New System.Windows.Forms.Button
        Me.lmessage = New System.Windows.Forms.GroupBox
        Me.TMessage = New System.Windows.Forms.Label
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.TextAvance = New System.Windows.Forms.Label
        Me.File = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me._sstab1_TabPage6 = New System.Windows.Forms.TabPage
        Me.SSFrame7 = New System.Windows.Forms.GroupBox
        Me._yoff_1 = New System.Windows.Forms.TextBox
        Me._xoff_1 = New System.Windows.Forms.TextBox
        Me._yoff_2 = New System.Windows.Forms.TextBox
        Me._xoff_2 = New System.Windows.Forms.TextBox
        Me._yoff_3 = New System.Windows.Forms.TextBox
        Me._xoff_3 = New System.Windows.Forms.TextBox
        Me._yoff_4 = New System.Windows.Forms.TextBox
        Me._marge_2 = New System.Windows.Forms.TextBox
        Me._marge_3 = New System.Windows.Forms.TextBox
        Me._marge_0 = New System.Windows.Forms.TextBox
        Me._marge_1 = New System.Windows.Forms.TextBox
        Me._xoff_4 = New System.Windows.Forms.TextBox
        Me._x_0 = New System.Windows.Forms.Label
        Me._x_7 = New System.Windows.Forms.Label
        Me._x_9 = New System.Windows.Forms.Label
        Me._x_14 = New System.Windows.Forms.Label
        Me._x_16 = New System.Windows.Forms.Label
        Me._x_17 = New System.Windows.Forms.Label
        Me._x_21 = New System.Windows.Forms.Label
        Me._x_22 = New System.Windows.Forms.Label
        Me._x_23 = New System.Windows.Forms.Label
        Me._x_24 = New System.Windows.Forms.Label
        Me._x_25 = New System.Windows.Forms.Label
        Me._x_26 = New System.Windows.Forms.Label
        Me.SSFrame4 = New System.Windows.Forms.GroupBox
        Me._police_1 = New System.Windows.Forms.ComboBox
        Me._cimprimante_1 = New System.Windows.Forms.ComboBox
        Me._qualite_1 = New System.Windows.Forms.ComboBox
        Me._taille_1 = New System.Windows.Forms.ComboBox
        Me.zoom = New System.Windows.Forms.ComboBox
        Me._x_27 = New System.Windows.Forms.Label
        Me._x_28 = New System.Windows.Forms.Label
        Me._x_39 = New System.Windows.Forms.Label
        Me._x_42 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me._yoff_5 = New System.Windows.Forms.TextBox
        Me._xoff_5 = New System.Windows.Forms.TextBox
        Me._yoff_6 = New System.Windows.Forms.TextBox
        Me._xoff_6 = New System.Windows.Forms.TextBox
        Me._yoff_7 = New System.Windows.Forms.TextBox
        Me._xoff_7 = New System.Windows.Forms.TextBox
        Me._yoff_8 = New System.Windows.Forms.TextBox
        Me._xoff_8 = New System.Windows.Forms.TextBox
        Me._marge_6 = New System.Windows.Forms.TextBox
        Me._marge_7 = New System.Windows.Forms.TextBox
        Me._marge_4 = New System.Windows.Forms.TextBox
        Me._marge_5 = New System.Windows.Forms.TextBox
        Me._x_58 = New System.Windows.Forms.Label
        Me._x_59 = New System.Windows.Forms.Label
        Me._x_60 = New System.Windows.Forms.Label
        Me._x_61 = New System.Windows.Forms.Label
        Me._x_62 = New System.Windows.Forms.Label
        Me._x_63 = New System.Windows.Forms.Label
        Me._x_64 = New System.Windows.Forms.Label
        Me._x_65 = New System.Windows.Forms.Label
        Me._x_66 = New System.Windows.Forms.Label
        Me._x_67 = New System.Windows.Forms.Label
        Me._x_68 = New System.Windows.Forms.Label
        Me._x_69 = New System.Windows.Forms.Label
        Me._sstab1_TabPage7 = New System.Windows.Forms.TabPage
        Me.SSFrame13 = New System.Windows.Forms.GroupBox
        Me.file_name = New System.Windows.Forms.TextBox
        Me.code_ftp = New System.Windows.Forms.TextBox
        Me.btn_proc_distance = New System.Windows.Forms.Button
        Me.MsgUpload = New System.Windows.Forms.GroupBox
        Me.ProgBar = New System.Windows.Forms.ProgressBar
        Me.Image2 = New System.Windows.Forms.PictureBox
        Me.lab_msg = New System.Windows.Forms.Label
        Me.LabPourcent = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.btn_envoyer = New System.Windows.Forms.Button
        Me.btn_select = New System.Windows.Forms.Button
        Me.SSFrame34 = New System.Windows.Forms.GroupBox
        Me.base_com = New System.Windows.Forms.CheckBox
        Me.base_loc = New System.Windows.Forms.CheckBox
        Me.base_pat = New System.Windows.Forms.CheckBox
        Me.base_consult = New System.Windows.Forms.CheckBox
        Me.base_docu = New System.Windows.Forms.CheckBox
        Me.base_var = New System.Windows.Forms.CheckBox
        Me.base_stock = New System.Windows.Forms.CheckBox
        Me.last_sauve = New System.Windows.Forms.CheckBox
        Me.btn_recuperer = New System.Windows.Forms.Button
        Me._Label3_2 = New System.Windows.Forms.Label
        Me._Label3_3 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me._sstab1_TabPage8 = New System.Windows.Forms.TabPage
        Me.SSFrame10 = New System.Windows.Forms.GroupBox
        Me.FrTransport = New System.Windows.Forms.GroupBox
        Me.xoff_bon_transport = New System.Windows.Forms.TextBox
        Me.yoff_bon_transport = New System.Windows.Forms.TextBox
        Me._x_72 = New System.Windows.Forms.Label
        Me._x_6 = New System.Windows.Forms.Label
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me._c_66 = New System.Windows.Forms.CheckBox
        Me.FrTraitant = New System.Windows.Forms.GroupBox
        Me.yoff_bon_traitant = New System.Windows.Forms.TextBox
        Me.xoff_bon_traitant = New System.Windows.Forms.TextBox
        Me._x_74 = New System.Windows.Forms.Label
        Me._x_87 = New System.Windows.Forms.Label
        Me.SSFrame8 = New System.Windows.Forms.GroupBox
        Me._police_4 = New System.Windows.Forms.ComboBox
        Me._cimprimante_4 = New System.Windows.Forms.ComboBox
        Me._taille_4 = New System.Windows.Forms.ComboBox
        Me._qualite_4 = New System.Windows.Forms.ComboBox
        Me._marge_gauche_4 = New System.Windows.Forms.TextBox
        Me._marge_droite_4 = New System.Windows.Forms.TextBox
        Me._marge_haut_4 = New System.Windows.Forms.TextBox
        Me._marge_bas_4 = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me._x_76 = New System.Windows.Forms.Label
        Me._x_77 = New System.Windows.Forms.Label
        Me._x_78 = New System.Windows.Forms.Label
        Me._x_79 = New System.Windows.Forms.Label
        Me._x_80 = New System.Windows.Forms.Label
        Me._x_81 = New System.Windows.Forms.Label
        Me._x_82 = New System.Windows.Forms.Label
        Me.SSFrame5 = New System.Windows.Forms.GroupBox
        Me._police_2 = New System.Windows.Forms.ComboBox
        Me._cimprimante_2 = New System.Windows.Forms.ComboBox
        Me._taille_2 = New System.Windows.Forms.ComboBox
        Me._qualite_2 = New System.Windows.Forms.ComboBox
        Me.SSFrame9 = New System.Windows.Forms.GroupBox
        Me._marge_bas_2 = New System.Windows.Forms.TextBox
        Me._marge_haut_2 = New System.Windows.Forms.TextBox
        Me._marge_droite_2 = New System.Windows.Forms.TextBox
        Me._marge_gauche_2 = New System.Windows.Forms.TextBox
        Me._x_47 = New System.Windows.Forms.Label
        Me._x_46 = New System.Windows.Forms.Label
        Me._x_45 = New System.Windows.Forms.Label
        Me._x_44 = New System.Windows.Forms.Label
        Me._x_36 = New System.Windows.Forms.Label
        Me._x_37 = New System.Windows.Forms.Label
        Me._x_40 = New System.Windows.Forms.Label
        Me._x_43 = New System.Windows.Forms.Label
        Me._sstab1_TabPage9 = New System.Windows.Forms.TabPage
        Me.SSFrame11 = New System.Windows.Forms.GroupBox
        Me._nom_logiciel_ext_10 = New System.Windows.Forms.TextBox
        Me._chemin_logiciel_10 = New System.Windows.Forms.TextBox
        Me._chemin_logiciel_9 = New System.Windows.Forms.TextBox
        Me._chemin_logiciel_8 = New System.Windows.Forms.TextBox
        Me._nom_logiciel_ext_9 = New System.Windows.Forms.TextBox
        Me._nom_logiciel_ext_8 = New System.Windows.Forms.TextBox
        Me._chemin_logiciel_7 = New System.Windows.Forms.TextBox
        Me._nom_logiciel_ext_7 = New System.Windows.Forms.TextBox
        Me._chemin_logiciel_6 = New System.Windows.Forms.TextBox
        Me._nom_logiciel_ext_6 = New System.Windows.Forms.TextBox
        Me._chemin_logiciel_5 = New System.Windows.Forms.TextBox
        Me._nom_logiciel_ext_5 = New System.Windows.Forms.TextBox
        Me._chemin_logiciel_4 = New System.Windows.Forms.TextBox
        Me._nom_logiciel_ext_4 = New System.Windows.Forms.TextBox
        Me._chemin_logiciel_3 = New System.Windows.Forms.TextBox
        Me._nom_logiciel_ext_3 = New System.Windows.Forms.TextBox
        Me._chemin_logiciel_2 = New System.Windows.Forms.TextBox
        Me._nom_logiciel_ext_2 = New System.Windows.Forms.TextBox
        Me._chemin_logiciel_1 = New System.Windows.Forms.TextBox
        Me._nom_logiciel_ext_1 = New System.Windows.Forms.TextBox
        Me.fr_word = New System.Windows.Forms.GroupBox
        Me.version_word = New System.Windows.Forms.ComboBox
        Me.extension_word = New System.Windows.Forms.TextBox
        Me.lab_version = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me._fichier_9 = New System.Windows.Forms.Button
        Me._fichier_8 = New System.Windows.Forms.Button
        Me._fichier_7 = New System.Windows.Forms.Button
        Me._fichier_6 = New System.Windows.Forms.Button
        Me._fichier_5 = New System.Windows.Forms.Button
        Me._fichier_4 = New System.Windows.Forms.Button
        Me._fichier_3 = New System.Windows.Forms.Button
        Me._fichier_2 = New System.Windows.Forms.Button
        Me._fichier_10 = New System.Windows.Forms.Button
        Me._fichier_1 = New System.Windows.Forms.Button
        Me.word_extern = New System.Windows.Forms.CheckBox
        Me._Label3_1 = New System.Windows.Forms.Label
        Me._Label3_0 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me._sstab1_TabPage10 = New System.Windows.Forms.TabPage
        Me.SSFrame29 = New System.Windows.Forms.GroupBox
        Me.SSFrame20 = New System.Windows.Forms.GroupBox
        Me._c_17 = New System.Windows.Forms.CheckBox
        Me._c_28 = New System.Windows.Forms.CheckBox
        Me._c_30 = New System.Windows.Forms.CheckBox
        Me._c_35 = New System.Windows.Forms.CheckBox
        Me._c_53 = New System.Windows.Forms.CheckBox
        Me._c_58 = New System.Windows.Forms.CheckBox
        Me.SSFrame17 = New System.Windows.Forms.GroupBox
        Me.cbINSAutoValid = New System.Windows.Forms.CheckBox
        Me._c_3 = New System.Windows.Forms.CheckBox
        Me._c_1 = New System.Windows.Forms.CheckBox
        Me._c_0 = New System.Windows.Forms.CheckBox
        Me.SSFrame22 = New System.Windows.Forms.GroupBox
        Me._c_19 = New System.Windows.Forms.CheckBox
        Me._c_20 = New System.Windows.Forms.CheckBox
        Me._c_32 = New System.Windows.Forms.CheckBox
        Me._sstab1_TabPage11 = New System.Windows.Forms.TabPage
        Me.SSFrame28 = New System.Windows.Forms.GroupBox
        Me.SSFrame23 = New System.Windows.Forms.GroupBox
        Me._c_5 = New System.Windows.Forms.CheckBox
        Me._c_10 = New System.Windows.Forms.CheckBox
        Me._c_12 = New System.Windows.Forms.CheckBox
        Me._c_55 = New System.Windows.Forms.CheckBox
        Me.SSFrame24 = New System.Windows.Forms.GroupBox
        Me.TKLoupe = New System.Windows.Forms.TextBox
        Me.BRazPoilce = New System.Windows.Forms.Button
        Me._c_7 = New System.Windows.Forms.CheckBox
        Me._c_9 = New System.Windows.Forms.CheckBox
        Me._c_39 = New System.Windows.Forms.CheckBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.SSFrame25 = New System.Windows.Forms.GroupBox
        Me._c_24 = New System.Windows.Forms.CheckBox
        Me._c_37 = New System.Windows.Forms.CheckBox
        Me.SSFrame26 = New System.Windows.Forms.GroupBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.tbAdresseRetourMsSante = New System.Windows.Forms.TextBox
        Me.CbEnvoyerNonPayees = New System.Windows.Forms.CheckBox
        Me._c_18 = New System.Windows.Forms.CheckBox
        Me._c_51 = New System.Windows.Forms.CheckBox
        Me._c_48 = New System.Windows.Forms.CheckBox
        Me._c_64 = New System.Windows.Forms.CheckBox
        Me._sstab1_TabPage12 = New System.Windows.Forms.TabPage
        Me.SSFrame14 = New System.Windows.Forms.GroupBox
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me._c_54 = New System.Windows.Forms.CheckBox
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me.cbAffConvUnique = New System.Windows.Forms.CheckBox
        Me.formdef = New System.Windows.Forms.TextBox
        Me.Label25 = New System.Windows.Forms.Label
        Me._cc_3 = New System.Windows.Forms.TextBox
        Me._c_46 = New System.Windows.Forms.CheckBox
        Me._c_43 = New System.Windows.Forms.CheckBox
        Me._c_42 = New System.Windows.Forms.CheckBox
        Me._c_50 = New System.Windows.Forms.CheckBox
        Me._x_83 = New System.Windows.Forms.Label
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me._cc_4 = New System.Windows.Forms.TextBox
        Me._c_41 = New System.Windows.Forms.CheckBox
        Me._c_47 = New System.Windows.Forms.CheckBox
        Me._c_60 = New System.Windows.Forms.CheckBox
        Me._x_90 = New System.Windows.Forms.Label
        Me._x_12 = New System.Windows.Forms.Label
        Me.SSFrame27 = New System.Windows.Forms.GroupBox
        Me._c_15 = New System.Windows.Forms.CheckBox
        Me._c_14 = New System.Windows.Forms.CheckBox
        Me.SSFrame21 = New System.Windows.Forms.GroupBox
        Me._c_25 = New System.Windows.Forms.CheckBox
        Me._c_27 = New System.Windows.Forms.CheckBox
        Me._sstab1_TabPage13 = New System.Windows.Forms.TabPage
        Me.SSFrame16 = New System.Windows.Forms.GroupBox
        Me.SSFrame19 = New System.Windows.Forms.GroupBox
        Me._cc_1 = New System.Windows.Forms.TextBox
        Me._cc_0 = New System.Windows.Forms.TextBox
        Me._c_44 = New System.Windows.Forms.CheckBox
        Me._c_8 = New System.Windows.Forms.CheckBox
        Me._c_6 = New System.Windows.Forms.CheckBox
        Me._c_16 = New System.Windows.Forms.CheckBox
        Me._c_4 = New System.Windows.Forms.CheckBox
        Me._c_40 = New System.Windows.Forms.CheckBox
        Me._c_69 = New System.Windows.Forms.CheckBox
        Me._c_38 = New System.Windows.Forms.CheckBox
        Me._x_71 = New System.Windows.Forms.Label
        Me._x_70 = New System.Windows.Forms.Label
        Me.SSFrame35 = New System.Windows.Forms.GroupBox
        Me._Label2_4 = New System.Windows.Forms.Label
        Me.tbAttente = New System.Windows.Forms.TextBox
        Me._Label2_2 = New System.Windows.Forms.Label
        Me.cbNbCar = New System.Windows.Forms.ComboBox
        Me._c_78 = New System.Windows.Forms.CheckBox
        Me.cbEnvoyerTracesEPresc = New System.Windows.Forms.CheckBox
        Me.CbTracesEPresc = New System.Windows.Forms.CheckBox
        Me.cbEPrescIntegre = New System.Windows.Forms.CheckBox
        Me._c_68 = New System.Windows.Forms.CheckBox
        Me._c_67 = New System.Windows.Forms.CheckBox
        Me._c_11 = New System.Windows.Forms.CheckBox
        Me._c_75 = New System.Windows.Forms.CheckBox
        Me.SSFrame18 = New System.Windows.Forms.GroupBox
        Me._c_82 = New System.Windows.Forms.CheckBox
        Me._c_81 = New System.Windows.Forms.CheckBox
        Me._c_80 = New System.Windows.Forms.CheckBox
        Me.cbChaqueImpression = New System.Windows.Forms.CheckBox
        Me._TBasOrdo_1 = New System.Windows.Forms.TextBox
        Me._TBasOrdo_0 = New System.Windows.Forms.TextBox
        Me._cc_2 = New System.Windows.Forms.TextBox
        Me._c_61 = New System.Windows.Forms.CheckBox
        Me._c_22 = New System.Windows.Forms.CheckBox
        Me._c_23 = New System.Windows.Forms.CheckBox
        Me._c_31 = New System.Windows.Forms.CheckBox
        Me._c_2 = New System.Windows.Forms.CheckBox
        Me._c_34 = New System.Windows.Forms.CheckBox
        Me._c_52 = New System.Windows.Forms.CheckBox
        Me._c_57 = New System.Windows.Forms.CheckBox
        Me._c_65 = New System.Windows.Forms.CheckBox
        Me._c_49 = New System.Windows.Forms.CheckBox
        Me._c_74 = New System.Windows.Forms.CheckBox
        Me._x_5 = New System.Windows.Forms.Label
        Me._sstab1_TabPage14 = New System.Windows.Forms.TabPage
        Me.cbCourriersMssante = New System.Windows.Forms.CheckBox
        Me.cbPrescMssante = New System.Windows.Forms.CheckBox
        Me.cbResultatRecu = New System.Windows.Forms.CheckBox
        Me.btMAJTousVSM = New System.Windows.Forms.Button
        Me.cbAffMajAutoVSM = New System.Windows.Forms.ComboBox
        Me.lblAffMajAutoVSM = New System.Windows.Forms.Label
        Me.cbPatientsVSM = New System.Windows.Forms.ComboBox
        Me.lblPatientsVSM = New System.Windows.Forms.Label
        Me.lblFreqVSM = New System.Windows.Forms.Label
        Me.cbFreqVSM = New System.Windows.Forms.ComboBox
        Me._c_79 = New System.Windows.Forms.CheckBox
        Me.tbSAM = New System.Windows.Forms.TextBox
        Me.Label36 = New System.Windows.Forms.Label
        Me._c_76 = New System.Windows.Forms.CheckBox
        Me._c_77 = New System.Windows.Forms.CheckBox
        Me.SSFrame36 = New System.Windows.Forms.GroupBox
        Me._c_70 = New System.Windows.Forms.CheckBox
        Me._c_71 = New System.Windows.Forms.CheckBox
        Me._c_72 = New System.Windows.Forms.CheckBox
        Me._c_73 = New System.Windows.Forms.CheckBox
        Me.tab_sesam_vitaleBis = New System.Windows.Forms.TabPage
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.tb_moisTP = New System.Windows.Forms.TextBox
        Me.GroupBox8 = New System.Windows.Forms.GroupBox
        Me.CheckPSC = New System.Windows.Forms.CheckBox
        Me.CheckIMT = New System.Windows.Forms.CheckBox
        Me.ActiverDMP = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.OptionLancementManuel = New System.Windows.Forms.RadioButton
        Me.OptionLancementCible = New System.Windows.Forms.RadioButton
        Me.OptionLancementSystematique = New System.Windows.Forms.RadioButton
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbParcoursDefaut = New System.Windows.Forms.ComboBox
        Me.frame2 = New System.Windows.Forms.GroupBox
        Me._Option1_0 = New System.Windows.Forms.RadioButton
        Me._Option1_1 = New System.Windows.Forms.RadioButton
        Me._Option1_2 = New System.Windows.Forms.RadioButton
        Me._Option1_3 = New System.Windows.Forms.RadioButton
        Me.List4 = New System.Windows.Forms.ListBox
        Me.Frame34 = New System.Windows.Forms.GroupBox
        Me._optttx_0 = New System.Windows.Forms.RadioButton
        Me._optttx_1 = New System.Windows.Forms.RadioButton
        Me.cbDegrade = New System.Windows.Forms.CheckBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.PhoneLbl = New System.Windows.Forms.Label
        Me.regionBt = New System.Windows.Forms.Button
        Me.MailLbl = New System.Windows.Forms.Label
        Me.RegionLbl = New System.Windows.Forms.Label
        Me.TelTxt = New System.Windows.Forms.TextBox
        Me.MailTxt = New System.Windows.Forms.TextBox
        Me.GroupBox7 = New System.Windows.Forms.GroupBox
        Me.CheckBoxOM = New System.Windows.Forms.CheckBox
        Me.ComboOM = New System.Windows.Forms.ComboBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbtpCoord = New System.Windows.Forms.RadioButton
        Me.rbtpContrat = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tpamo = New System.Windows.Forms.CheckBox
        Me.tabMsSanté = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Email = New System.Windows.Forms.ColumnHeader
        Me.cbMSSanté = New System.Windows.Forms.CheckBox
        Me.btRecupMails = New System.Windows.Forms.Button
        Me.TextBox4 = New System.Windows.Forms.TextBox
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.message = New System.Windows.Forms.GroupBox
        Me.c = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.cc = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.parcourir = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.trestorelog = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.tsauve = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.tsauvelog = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.xoff = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.yoff = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Option1 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.optttx = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.cbRechercheAutoDMP = New System.Windows.Forms.CheckBox()
        CType(Me.PicProgress, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tout.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sstab1.SuspendLayout()
        Me._sstab1_TabPage0.SuspendLayout()
        Me.SSFrame15.SuspendLayout()
        Me._sstab1_TabPage1.SuspendLayout()
        Me.SSFrame2.SuspendLayout()
        Me.SSFrame1.SuspendLayout()
        Me._sstab1_TabPage2.SuspendLayout()
        Me._sstab1_TabPage3.SuspendLayout()
        Me._SSFrame3_0.SuspendLayout()
        Me.SSFrame6.SuspendLayout()
        Me._sstab1_TabPage4.SuspendLayout()
        Me.SSFrame12.SuspendLayout()
        Me.F_compteI.SuspendLayout()
        Me.FrConnexion.SuspendLayout()
        Me._sstab1_TabPage5.SuspendLayout()
        Me.SSFrame33.SuspendLayout()
        Me.SSFrame32.SuspendLayout()
        Me.SSFrame31.SuspendLayout()
        Me.SSFrame30.SuspendLayout()
        Me.lmessage.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._sstab1_TabPage6.SuspendLayout()
        Me.SSFrame7.SuspendLayout()
        Me.SSFrame4.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me._sstab1_TabPage7.SuspendLayout()
        Me.SSFrame13.SuspendLayout()
        Me.MsgUpload.SuspendLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSFrame34.SuspendLayout()
        Me._sstab1_TabPage8.SuspendLayout()
        Me.SSFrame10.SuspendLayout()
        Me.FrTransport.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.FrTraitant.SuspendLayout()
        Me.SSFrame8.SuspendLayout()
        Me.SSFrame5.SuspendLayout()
        Me.SSFrame9.SuspendLayout()
        Me._sstab1_TabPage9.SuspendLayout()
        Me.SSFrame11.SuspendLayout()
        Me.fr_word.SuspendLayout()
        Me._sstab1_TabPage10.SuspendLayout()
        Me.SSFrame29.SuspendLayout()
        Me.SSFrame20.SuspendLayout()
        Me.SSFrame17.SuspendLayout()
        Me.SSFrame22.SuspendLayout()
        Me._sstab1_TabPage11.SuspendLayout()
        Me.SSFrame28.SuspendLayout()
        Me.SSFrame23.SuspendLayout()
        Me.SSFrame24.SuspendLayout()
        Me.SSFrame25.SuspendLayout()
        Me.SSFrame26.SuspendLayout()
        Me._sstab1_TabPage12.SuspendLayout()
        Me.SSFrame14.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.SSFrame27.SuspendLayout()
        Me.SSFrame21.SuspendLayout()
        Me._sstab1_TabPage13.SuspendLayout()
        Me.SSFrame16.SuspendLayout()
        Me.SSFrame19.SuspendLayout()
        Me.SSFrame35.SuspendLayout()
        Me.SSFrame18.SuspendLayout()
        Me._sstab1_TabPage14.SuspendLayout()
        Me.SSFrame36.SuspendLayout()
        Me.tab_sesam_vitaleBis.SuspendLayout()
        Me.GroupBox8.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.frame2.SuspendLayout()
        Me.Frame34.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox7.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.tabMsSanté.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.c, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.parcourir, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.trestorelog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsauve, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tsauvelog, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xoff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.yoff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optttx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PicProgress
        '
        Me.PicProgress.BackColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PicProgress.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.PicProgress.ForeColor = System.Drawing.Color.White
        Me.PicProgress.Location = New System.Drawing.Point(72, 48)
        Me.PicProgress.Name = "PicProgress"
        Me.PicProgress.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicProgress.Size = New System.Drawing.Size(519, 16)
        Me.PicProgress.TabIndex = 63
        Me.PicProgress.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PicProgress, "Ouvrir le dossier des fichiers reçu")
        Me.PicProgress.Visible = False
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 14)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.Line1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(617, 379)
        Me.ShapeContainer1.TabIndex = 213
        Me.ShapeContainer1.TabStop = False
        '
        'Line1
        '
        Me.Line1.BorderColor = System.Drawing.SystemColors.WindowText
        Me.Line1.Name = "Line1"
        Me.Line1.X1 = 616
        Me.Line1.X2 = 0
        Me.Line1.Y1 = 275
        Me.Line1.Y2 = 275
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.tout.Controls.Add(Me.enregistre)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.Ok)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me.sstab1)
        Me.tout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tout.Location = New System.Drawing.Point(8, 6)
        Me.tout.Name = "tout"
        Me.tout.Padding = New System.Windows.Forms.Padding(0)
        Me.tout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tout.Size = New System.Drawing.Size(828, 559)
        Me.tout.TabIndex = 5
        Me.tout.TabStop = False
        '
        'enregistre
        '
        Me.enregistre.BackColor = System.Drawing.SystemColors.Control
        Me.enregistre.Cursor = System.Windows.Forms.Cursors.Default
        Me.enregistre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.enregistre.Location = New System.Drawing.Point(724, 199)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.enregistre.Size = New System.Drawing.Size(85, 24)
        Me.enregistre.TabIndex = 8
        Me.enregistre.Text = "Enregistrer"
        Me.enregistre.UseVisualStyleBackColor = False
        '
        'annule
        '
        Me.annule.BackColor = System.Drawing.SystemColors.Control
        Me.annule.Cursor = System.Windows.Forms.Cursors.Default
        Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annule.Location = New System.Drawing.Point(724, 115)
        Me.annule.Name = "annule"
        Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annule.Size = New System.Drawing.Size(85, 24)
        Me.annule.TabIndex = 7
        Me.annule.Text = "Annuler"
        Me.annule.UseVisualStyleBackColor = False
        '
        'Ok
        '
        Me.Ok.BackColor = System.Drawing.SystemColors.Control
        Me.Ok.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ok.Location = New System.Drawing.Point(724, 85)
        Me.Ok.Name = "Ok"
        Me.Ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ok.Size = New System.Drawing.Size(85, 24)
        Me.Ok.TabIndex = 9
        Me.Ok.Text = "OK"
        Me.Ok.UseVisualStyleBackColor = False
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(652, 428)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 3
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        'sstab1
        '
        Me.sstab1.Appearance = System.Windows.Forms.TabAppearance.FlatButtons
        Me.sstab1.Controls.Add(Me._sstab1_TabPage0)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage1)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage2)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage3)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage4)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage5)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage6)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage7)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage8)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage9)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage10)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage11)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage12)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage13)
        Me.sstab1.Controls.Add(Me._sstab1_TabPage14)
        Me.sstab1.Controls.Add(Me.tab_sesam_vitaleBis)
        Me.sstab1.Controls.Add(Me.tabMsSanté)
        Me.sstab1.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.sstab1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sstab1.ItemSize = New System.Drawing.Size(42, 25)
        Me.sstab1.Location = New System.Drawing.Point(12, 16)
        Me.sstab1.Multiline = True
        Me.sstab1.Name = "sstab1"
        Me.sstab1.SelectedIndex = 5
        Me.sstab1.Size = New System.Drawing.Size(706, 495)
        Me.sstab1.TabIndex = 6
        Me.sstab1.Visible = False
        '
        '_sstab1_TabPage0
        '
        Me._sstab1_TabPage0.Controls.Add(Me._x_30)
        Me._sstab1_TabPage0.Controls.Add(Me._t_base_1)
        Me._sstab1_TabPage0.Controls.Add(Me._t_base_0)
        Me._sstab1_TabPage0.Controls.Add(Me._t_base_5)
        Me._sstab1_TabPage0.Controls.Add(Me.t_mem_min)
        Me._sstab1_TabPage0.Controls.Add(Me._t_base_6)
        Me._sstab1_TabPage0.Controls.Add(Me._t_base_7)
        Me._sstab1_TabPage0.Controls.Add(Me.SSFrame15)
        Me._sstab1_TabPage0.Controls.Add(Me.modif_chemin)
        Me._sstab1_TabPage0.Controls.Add(Me._parcourir_6)
        Me._sstab1_TabPage0.Controls.Add(Me._parcourir_5)
        Me._sstab1_TabPage0.Controls.Add(Me._parcourir_1)
        Me._sstab1_TabPage0.Controls.Add(Me._parcourir_0)
        Me._sstab1_TabPage0.Controls.Add(Me.s_journal)
        Me._sstab1_TabPage0.Controls.Add(Me._parcourir_7)
        Me._sstab1_TabPage0.Controls.Add(Me._x_1)
        Me._sstab1_TabPage0.Controls.Add(Me._x_2)
        Me._sstab1_TabPage0.Controls.Add(Me._x_15)
        Me._sstab1_TabPage0.Controls.Add(Me._x_13)
        Me._sstab1_TabPage0.Controls.Add(Me._x_73)
        Me._sstab1_TabPage0.Controls.Add(Me._x_19)
        Me._sstab1_TabPage0.Location = New System.Drawing.Point(4, 85)
        Me._sstab1_TabPage0.Name = "_sstab1_TabPage0"
        Me._sstab1_TabPage0.Size = New System.Drawing.Size(698, 406)
        Me._sstab1_TabPage0.TabIndex = 0
        Me._sstab1_TabPage0.Text = "Système"
        '
        '_x_30
        '
        Me._x_30.AutoSize = True
        Me._x_30.BackColor = System.Drawing.SystemColors.Control
        Me._x_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_30.ForeColor = System.Drawing.SystemColors.ControlText
        Me._x_30.Location = New System.Drawing.Point(-4955, 78)
        Me._x_30.Name = "_x_30"
        Me._x_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_30.Size = New System.Drawing.Size(96, 15)
        Me._x_30.TabIndex = 452
        Me._x_30.Text = "Bases à réparer"
        '
        '_t_base_1
        '
        Me._t_base_1.AcceptsReturn = True
        Me._t_base_1.BackColor = System.Drawing.SystemColors.Window
        Me._t_base_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._t_base_1.Enabled = False
        Me._t_base_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._t_base_1.Location = New System.Drawing.Point(194, 292)
        Me._t_base_1.MaxLength = 0
        Me._t_base_1.Name = "_t_base_1"
        Me._t_base_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._t_base_1.Size = New System.Drawing.Size(440, 21)
        Me._t_base_1.TabIndex = 331
        Me._t_base_1.Tag = "basemedi"
        '
        '_t_base_0
        '
        Me._t_base_0.AcceptsReturn = True
        Me._t_base_0.BackColor = System.Drawing.SystemColors.Window
        Me._t_base_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._t_base_0.Enabled = False
        Me._t_base_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._t_base_0.Location = New System.Drawing.Point(194, 266)
        Me._t_base_0.MaxLength = 0
        Me._t_base_0.Name = "_t_base_0"
        Me._t_base_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._t_base_0.Size = New System.Drawing.Size(440, 21)
        Me._t_base_0.TabIndex = 330
        Me._t_base_0.Tag = "basepat"
        '
        '_t_base_5
        '
        Me._t_base_5.AcceptsReturn = True
        Me._t_base_5.BackColor = System.Drawing.SystemColors.Window
        Me._t_base_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._t_base_5.Enabled = False
        Me._t_base_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._t_base_5.Location = New System.Drawing.Point(194, 318)
        Me._t_base_5.MaxLength = 0
        Me._t_base_5.Name = "_t_base_5"
        Me._t_base_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._t_base_5.Size = New System.Drawing.Size(440, 21)
        Me._t_base_5.TabIndex = 329
        '
        't_mem_min
        '
        Me.t_mem_min.AcceptsReturn = True
        Me.t_mem_min.BackColor = System.Drawing.SystemColors.Window
        Me.t_mem_min.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.t_mem_min.ForeColor = System.Drawing.SystemColors.WindowText
        Me.t_mem_min.Location = New System.Drawing.Point(668, 396)
        Me.t_mem_min.MaxLength = 0
        Me.t_mem_min.Name = "t_mem_min"
        Me.t_mem_min.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_mem_min.Size = New System.Drawing.Size(80, 21)
        Me.t_mem_min.TabIndex = 328
        Me.t_mem_min.Visible = False
        '
        '_t_base_6
        '
        Me._t_base_6.AcceptsReturn = True
        Me._t_base_6.BackColor = System.Drawing.SystemColors.Window
        Me._t_base_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._t_base_6.Enabled = False
        Me._t_base_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._t_base_6.Location = New System.Drawing.Point(193, 343)
        Me._t_base_6.MaxLength = 0
        Me._t_base_6.Name = "_t_base_6"
        Me._t_base_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._t_base_6.Size = New System.Drawing.Size(441, 21)
        Me._t_base_6.TabIndex = 302
        '
        '_t_base_7
        '
        Me._t_base_7.AcceptsReturn = True
        Me._t_base_7.BackColor = System.Drawing.SystemColors.Window
        Me._t_base_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._t_base_7.Enabled = False
        Me._t_base_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._t_base_7.Location = New System.Drawing.Point(193, 368)
        Me._t_base_7.MaxLength = 0
        Me._t_base_7.Name = "_t_base_7"
        Me._t_base_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._t_base_7.Size = New System.Drawing.Size(441, 21)
        Me._t_base_7.TabIndex = 300
        '
        'SSFrame15
        '
        Me.SSFrame15.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame15.Controls.Add(Me.t_chemin)
        Me.SSFrame15.Controls.Add(Me.t_pgm)
        Me.SSFrame15.Controls.Add(Me.txt_licence)
        Me.SSFrame15.Controls.Add(Me._x_18)
        Me.SSFrame15.Controls.Add(Me._x_11)
        Me.SSFrame15.Controls.Add(Me._x_10)
        Me.SSFrame15.Controls.Add(Me.t_date)
        Me.SSFrame15.Controls.Add(Me.t_version)
        Me.SSFrame15.Controls.Add(Me._x_8)
        Me.SSFrame15.Controls.Add(Me._x_20)
        Me.SSFrame15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame15.Location = New System.Drawing.Point(3, 5)
        Me.SSFrame15.Name = "SSFrame15"
        Me.SSFrame15.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame15.Size = New System.Drawing.Size(601, 225)
        Me.SSFrame15.TabIndex = 155
        Me.SSFrame15.TabStop = False
        '
        't_chemin
        '
        Me.t_chemin.AcceptsReturn = True
        Me.t_chemin.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.t_chemin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.t_chemin.Enabled = False
        Me.t_chemin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.t_chemin.Location = New System.Drawing.Point(110, 40)
        Me.t_chemin.MaxLength = 0
        Me.t_chemin.Multiline = True
        Me.t_chemin.Name = "t_chemin"
        Me.t_chemin.ReadOnly = True
        Me.t_chemin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_chemin.Size = New System.Drawing.Size(453, 35)
        Me.t_chemin.TabIndex = 158
        Me.t_chemin.Tag = "basepat"
        '
        't_pgm
        '
        Me.t_pgm.AcceptsReturn = True
        Me.t_pgm.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.t_pgm.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.t_pgm.Enabled = False
        Me.t_pgm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.t_pgm.Location = New System.Drawing.Point(110, 80)
        Me.t_pgm.MaxLength = 0
        Me.t_pgm.Multiline = True
        Me.t_pgm.Name = "t_pgm"
        Me.t_pgm.ReadOnly = True
        Me.t_pgm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_pgm.Size = New System.Drawing.Size(453, 35)
        Me.t_pgm.TabIndex = 157
        Me.t_pgm.Tag = "basepat"
        '
        'txt_licence
        '
        Me.txt_licence.AcceptsReturn = True
        Me.txt_licence.BackColor = System.Drawing.Color.White
        Me.txt_licence.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txt_licence.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txt_licence.Location = New System.Drawing.Point(110, 160)
        Me.txt_licence.MaxLength = 0
        Me.txt_licence.Multiline = True
        Me.txt_licence.Name = "txt_licence"
        Me.txt_licence.ReadOnly = True
        Me.txt_licence.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txt_licence.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txt_licence.Size = New System.Drawing.Size(453, 51)
        Me.txt_licence.TabIndex = 156
        Me.txt_licence.Tag = "basepat"
        '
        '_x_18
        '
        Me._x_18.AutoSize = True
        Me._x_18.BackColor = System.Drawing.SystemColors.Control
        Me._x_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_18.Font = New System.Drawing.Font("Arial", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._x_18.ForeColor = System.Drawing.SystemColors.ControlText
        Me._x_18.Location = New System.Drawing.Point(41, 40)
        Me._x_18.Name = "_x_18"
        Me._x_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_18.Size = New System.Drawing.Size(63, 16)
        Me._x_18.TabIndex = 165
        Me._x_18.Text = "Chemin :"
        '
        '_x_11
        '
        Me._x_11.AutoSize = True
        Me._x_11.BackColor = System.Drawing.SystemColors.Control
        Me._x_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me._x_11.Location = New System.Drawing.Point(40, 76)
        Me._x_11.Name = "_x_11"
        Me._x_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_11.Size = New System.Drawing.Size(82, 15)
        Me._x_11.TabIndex = 164
        Me._x_11.Text = "Programme : "
        '
        '_x_10
        '
        Me._x_10.AutoSize = True
        Me._x_10.BackColor = System.Drawing.Color.Transparent
        Me._x_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._x_10.Location = New System.Drawing.Point(41, 140)
        Me._x_10.Name = "_x_10"
        Me._x_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_10.Size = New System.Drawing.Size(39, 15)
        Me._x_10.TabIndex = 163
        Me._x_10.Text = "Date :"
        '
        't_date
        '
        Me.t_date.BackColor = System.Drawing.SystemColors.Control
        Me.t_date.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_date.ForeColor = System.Drawing.SystemColors.ControlText
        Me.t_date.Location = New System.Drawing.Point(110, 140)
        Me.t_date.Name = "t_date"
        Me.t_date.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_date.Size = New System.Drawing.Size(171, 17)
        Me.t_date.TabIndex = 162
        Me.t_date.Text = "t_date"
        '
        't_version
        '
        Me.t_version.BackColor = System.Drawing.SystemColors.Control
        Me.t_version.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_version.ForeColor = System.Drawing.SystemColors.ControlText
        Me.t_version.Location = New System.Drawing.Point(110, 120)
        Me.t_version.Name = "t_version"
        Me.t_version.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_version.Size = New System.Drawing.Size(123, 17)
        Me.t_version.TabIndex = 161
        Me.t_version.Text = "t_version"
        '
        '_x_8
        '
        Me._x_8.AutoSize = True
        Me._x_8.BackColor = System.Drawing.Color.Transparent
        Me._x_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._x_8.Location = New System.Drawing.Point(41, 120)
        Me._x_8.Name = "_x_8"
        Me._x_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_8.Size = New System.Drawing.Size(54, 15)
        Me._x_8.TabIndex = 160
        Me._x_8.Text = "Version :"
        '
        '_x_20
        '
        Me._x_20.AutoSize = True
        Me._x_20.BackColor = System.Drawing.SystemColors.Control
        Me._x_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_20.ForeColor = System.Drawing.SystemColors.ControlText
        Me._x_20.Location = New System.Drawing.Point(40, 160)
        Me._x_20.Name = "_x_20"
        Me._x_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_20.Size = New System.Drawing.Size(66, 15)
        Me._x_20.TabIndex = 159
        Me._x_20.Text = "Licences : "
        '
        'modif_chemin
        '
        Me.modif_chemin.BackColor = System.Drawing.SystemColors.Control
        Me.modif_chemin.Cursor = System.Windows.Forms.Cursors.Default
        Me.modif_chemin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.modif_chemin.Location = New System.Drawing.Point(238, 390)
        Me.modif_chemin.Name = "modif_chemin"
        Me.modif_chemin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.modif_chemin.Size = New System.Drawing.Size(237, 21)
        Me.modif_chemin.TabIndex = 433
        Me.modif_chemin.Text = "Autorisation pour modifier les chemins"
        Me.modif_chemin.UseVisualStyleBackColor = False
        '
        '_parcourir_6
        '
        Me._parcourir_6.BackColor = System.Drawing.SystemColors.Control
        Me._parcourir_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._parcourir_6.Enabled = False
        Me._parcourir_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.parcourir.SetIndex(Me._parcourir_6, CType(6, Short))
        Me._parcourir_6.Location = New System.Drawing.Point(565, 343)
        Me._parcourir_6.Name = "_parcourir_6"
        Me._parcourir_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._parcourir_6.Size = New System.Drawing.Size(69, 19)
        Me._parcourir_6.TabIndex = 436
        Me._parcourir_6.Text = "---"
        Me._parcourir_6.UseVisualStyleBackColor = False
        '
        '_parcourir_5
        '
        Me._parcourir_5.BackColor = System.Drawing.SystemColors.Control
        Me._parcourir_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._parcourir_5.Enabled = False
        Me._parcourir_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.parcourir.SetIndex(Me._parcourir_5, CType(5, Short))
        Me._parcourir_5.Location = New System.Drawing.Point(565, 317)
        Me._parcourir_5.Name = "_parcourir_5"
        Me._parcourir_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._parcourir_5.Size = New System.Drawing.Size(69, 19)
        Me._parcourir_5.TabIndex = 437
        Me._parcourir_5.Text = "---"
        Me._parcourir_5.UseVisualStyleBackColor = False
        '
        '_parcourir_1
        '
        Me._parcourir_1.BackColor = System.Drawing.SystemColors.Control
        Me._parcourir_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._parcourir_1.Enabled = False
        Me._parcourir_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.parcourir.SetIndex(Me._parcourir_1, CType(1, Short))
        Me._parcourir_1.Location = New System.Drawing.Point(565, 293)
        Me._parcourir_1.Name = "_parcourir_1"
        Me._parcourir_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._parcourir_1.Size = New System.Drawing.Size(69, 19)
        Me._parcourir_1.TabIndex = 438
        Me._parcourir_1.Text = "---"
        Me._parcourir_1.UseVisualStyleBackColor = False
        '
        '_parcourir_0
        '
        Me._parcourir_0.BackColor = System.Drawing.SystemColors.Control
        Me._parcourir_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._parcourir_0.Enabled = False
        Me._parcourir_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.parcourir.SetIndex(Me._parcourir_0, CType(0, Short))
        Me._parcourir_0.Location = New System.Drawing.Point(565, 264)
        Me._parcourir_0.Name = "_parcourir_0"
        Me._parcourir_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._parcourir_0.Size = New System.Drawing.Size(69, 19)
        Me._parcourir_0.TabIndex = 439
        Me._parcourir_0.Text = "---"
        Me._parcourir_0.UseVisualStyleBackColor = False
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
    End Sub
#End Region
End Class
