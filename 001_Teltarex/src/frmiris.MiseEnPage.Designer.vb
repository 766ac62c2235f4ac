Partial Friend Class frmiris
    Inherits System.Windows.Forms.Form

    ' Mise en page des contrôles déclarés de l'écran des droits (le corps du concepteur manquait) :
    ' un onglet par volet (carte et identité, AMO et ALD, AMC, parcours de soins, confidentiel).
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.fse_papier = New System.Windows.Forms.Button()
        Me.fse_iris = New System.Windows.Forms.Button()
        Me.fse_secu = New System.Windows.Forms.Button()
        Me.fse_visite = New System.Windows.Forms.Button()
        Me.fse_desynchro = New System.Windows.Forms.Button()
        Me.LabGestion = New System.Windows.Forms.Label()
        Me.pas_cps = New System.Windows.Forms.Label()
        Me.pas_vitale = New System.Windows.Forms.Label()
        Me.SSFrame9 = New System.Windows.Forms.GroupBox()
        Me._droits_amo_0 = New System.Windows.Forms.CheckBox()
        Me._droits_amc_0 = New System.Windows.Forms.CheckBox()
        Me.SSFrame12 = New System.Windows.Forms.GroupBox()
        Me.TNumCarteVitale = New System.Windows.Forms.TextBox()
        Me.Ttypecarte = New System.Windows.Forms.TextBox()
        Me.Tdatefincarte = New System.Windows.Forms.TextBox()
        Me._zz_63 = New System.Windows.Forms.Label()
        Me._zz_62 = New System.Windows.Forms.Label()
        Me._zz_61 = New System.Windows.Forms.Label()
        Me.SSFrame17 = New System.Windows.Forms.GroupBox()
        Me._Tsituation_0 = New System.Windows.Forms.TextBox()
        Me.t_num_ss_cle = New System.Windows.Forms.TextBox()
        Me.date_naiss = New System.Windows.Forms.TextBox()
        Me.t_rang = New System.Windows.Forms.TextBox()
        Me.cqualite = New System.Windows.Forms.ComboBox()
        Me.t_num_ss = New System.Windows.Forms.TextBox()
        Me.TNomAssure = New System.Windows.Forms.TextBox()
        Me.cald_ssv = New System.Windows.Forms.ComboBox()
        Me.cimmatriculation = New System.Windows.Forms.ComboBox()
        Me.TPrenomAssure = New System.Windows.Forms.TextBox()
        Me.regime_alsace = New System.Windows.Forms.CheckBox()
        Me.BtnSiecle = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me._zz_73 = New System.Windows.Forms.Label()
        Me._zz_72 = New System.Windows.Forms.Label()
        Me._zz_71 = New System.Windows.Forms.Label()
        Me._zz_70 = New System.Windows.Forms.Label()
        Me._zz_69 = New System.Windows.Forms.Label()
        Me._zz_68 = New System.Windows.Forms.Label()
        Me._zz_67 = New System.Windows.Forms.Label()
        Me._zz_66 = New System.Windows.Forms.Label()
        Me._zz_65 = New System.Windows.Forms.Label()
        Me._z_3 = New System.Windows.Forms.GroupBox()
        Me.t_code_couverture = New System.Windows.Forms.TextBox()
        Me.cgestion = New System.Windows.Forms.ComboBox()
        Me.libelle = New System.Windows.Forms.TextBox()
        Me.ccentre = New System.Windows.Forms.ComboBox()
        Me.ccaisse = New System.Windows.Forms.ComboBox()
        Me.cregime = New System.Windows.Forms.ComboBox()
        Me._zz_77 = New System.Windows.Forms.Label()
        Me._zz_76 = New System.Windows.Forms.Label()
        Me._zz_75 = New System.Windows.Forms.Label()
        Me._zz_74 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me._z_4 = New System.Windows.Forms.GroupBox()
        Me._SSFrame1_0 = New System.Windows.Forms.GroupBox()
        Me._tabSesam_TabPage0 = New System.Windows.Forms.TabPage()
        Me._cald_0 = New System.Windows.Forms.ComboBox()
        Me._cald_2 = New System.Windows.Forms.ComboBox()
        Me._cald_1 = New System.Windows.Forms.ComboBox()
        Me.commentaire = New System.Windows.Forms.TextBox()
        Me.SSALDPapier = New System.Windows.Forms.CheckBox()
        Me._zz_5 = New System.Windows.Forms.Label()
        Me._zz_24 = New System.Windows.Forms.Label()
        Me.x_ald = New System.Windows.Forms.GroupBox()
        Me.caccord = New System.Windows.Forms.ComboBox()
        Me.T_origine = New System.Windows.Forms.TextBox()
        Me.date_piece = New System.Windows.Forms.TextBox()
        Me.cnature = New System.Windows.Forms.ComboBox()
        Me.cLibExo = New System.Windows.Forms.ComboBox()
        Me.date_amo = New System.Windows.Forms.TextBox()
        Me.caisse_amo = New System.Windows.Forms.ComboBox()
        Me._droits_amo_1 = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.l_origine = New System.Windows.Forms.Label()
        Me.l_date = New System.Windows.Forms.Label()
        Me.lnature = New System.Windows.Forms.Label()
        Me.l_exo = New System.Windows.Forms.Label()
        Me._zz_11 = New System.Windows.Forms.Label()
        Me._ancien_num_ss_0 = New System.Windows.Forms.Label()
        Me._zz_1 = New System.Windows.Forms.Label()
        Me._zz_15 = New System.Windows.Forms.Label()
        Me.lamo = New System.Windows.Forms.GroupBox()
        Me.TdatedebAMO = New System.Windows.Forms.TextBox()
        Me.TCodeServAMO = New System.Windows.Forms.TextBox()
        Me.TdatefinAMO = New System.Windows.Forms.TextBox()
        Me.SSServAMOPapier = New System.Windows.Forms.CheckBox()
        Me._Label2_6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me._Label2_0 = New System.Windows.Forms.Label()
        Me._z_0 = New System.Windows.Forms.GroupBox()
        Me._SSFrame1_1 = New System.Windows.Forms.GroupBox()
        Me._tabSesam_TabPage1 = New System.Windows.Forms.TabPage()
        Me.tident_cmu = New System.Windows.Forms.TextBox()
        Me.date_fin_cmu = New System.Windows.Forms.TextBox()
        Me.camc = New System.Windows.Forms.ComboBox()
        Me._BForceCmuMutuelle_0 = New System.Windows.Forms.Button()
        Me._BForceCmuMutuelle_1 = New System.Windows.Forms.Button()
        Me._BForceCmuMutuelle_2 = New System.Windows.Forms.Button()
        Me._zz_27 = New System.Windows.Forms.Label()
        Me._zz_26 = New System.Windows.Forms.Label()
        Me._zz_4 = New System.Windows.Forms.Label()
        Me._z_5 = New System.Windows.Forms.GroupBox()
        Me.TcontratSP = New System.Windows.Forms.TextBox()
        Me.Tidhote = New System.Windows.Forms.TextBox()
        Me.Troutage = New System.Windows.Forms.TextBox()
        Me.Tdomaine = New System.Windows.Forms.TextBox()
        Me.TTypeContrat = New System.Windows.Forms.TextBox()
        Me.TdatedebutAMC = New System.Windows.Forms.TextBox()
        Me.TIdassure = New System.Windows.Forms.TextBox()
        Me.t_ident_mutuelle = New System.Windows.Forms.TextBox()
        Me.cindic = New System.Windows.Forms.ComboBox()
        Me.Ctypeservice = New System.Windows.Forms.ComboBox()
        Me.tservice = New System.Windows.Forms.TextBox()
        Me.cSTS = New System.Windows.Forms.ComboBox()
        Me.TcompEDI = New System.Windows.Forms.TextBox()
        Me.Tnumadherent = New System.Windows.Forms.TextBox()
        Me.TdatefinAMC = New System.Windows.Forms.TextBox()
        Me.AMC = New System.Windows.Forms.CheckBox()
        Me.LabAME = New System.Windows.Forms.Label()
        Me.labcontartSP = New System.Windows.Forms.Label()
        Me._l_ident_mutuelle_5 = New System.Windows.Forms.Label()
        Me._l_ident_mutuelle_4 = New System.Windows.Forms.Label()
        Me._l_ident_mutuelle_6 = New System.Windows.Forms.Label()
        Me._zz_2 = New System.Windows.Forms.Label()
        Me._zz_25 = New System.Windows.Forms.Label()
        Me._l_ident_mutuelle_7 = New System.Windows.Forms.Label()
        Me._l_ident_mutuelle_1 = New System.Windows.Forms.Label()
        Me._Label2_2 = New System.Windows.Forms.Label()
        Me._Label2_3 = New System.Windows.Forms.Label()
        Me._l_ident_mutuelle_0 = New System.Windows.Forms.Label()
        Me._Label2_4 = New System.Windows.Forms.Label()
        Me._l_ident_mutuelle_2 = New System.Windows.Forms.Label()
        Me._l_ident_mutuelle_3 = New System.Windows.Forms.Label()
        Me._zz_0 = New System.Windows.Forms.Label()
        Me.FrAMC = New System.Windows.Forms.GroupBox()
        Me.cmutuelle = New System.Windows.Forms.ComboBox()
        Me.cpieceAMC = New System.Windows.Forms.ComboBox()
        Me._droits_amc_1 = New System.Windows.Forms.CheckBox()
        Me.force_dateAMC = New System.Windows.Forms.CheckBox()
        Me.checkconv = New System.Windows.Forms.CheckBox()
        Me.bConv = New System.Windows.Forms.Button()
        Me.bblocAMC = New System.Windows.Forms.Button()
        Me.bRegroupe = New System.Windows.Forms.Button()
        Me._Label2_1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lamc = New System.Windows.Forms.GroupBox()
        Me._SSFrame1_2 = New System.Windows.Forms.GroupBox()
        Me._tabSesam_TabPage2 = New System.Windows.Forms.TabPage()
        Me.medecin_carnet = New System.Windows.Forms.ComboBox()
        Me.carnet_caisse = New System.Windows.Forms.ComboBox()
        Me.Date_synthese = New System.Windows.Forms.TextBox()
        Me.date_envoi = New System.Windows.Forms.TextBox()
        Me._tdate_0 = New System.Windows.Forms.TextBox()
        Me._tdate_1 = New System.Windows.Forms.TextBox()
        Me._tdate_2 = New System.Windows.Forms.TextBox()
        Me._tdate_3 = New System.Windows.Forms.TextBox()
        Me._zz_19 = New System.Windows.Forms.Label()
        Me._zz_20 = New System.Windows.Forms.Label()
        Me._zz_22 = New System.Windows.Forms.Label()
        Me._zz_23 = New System.Windows.Forms.Label()
        Me.x = New System.Windows.Forms.GroupBox()
        Me._tdate_7 = New System.Windows.Forms.TextBox()
        Me._tdate_6 = New System.Windows.Forms.TextBox()
        Me._tdate_5 = New System.Windows.Forms.TextBox()
        Me._tdate_4 = New System.Windows.Forms.TextBox()
        Me._zz_10 = New System.Windows.Forms.Label()
        Me._zz_17 = New System.Windows.Forms.Label()
        Me._zz_21 = New System.Windows.Forms.Label()
        Me._zz_16 = New System.Windows.Forms.Label()
        Me.SSFrame5 = New System.Windows.Forms.GroupBox()
        Me._zz_7 = New System.Windows.Forms.Label()
        Me._zz_8 = New System.Windows.Forms.Label()
        Me._zz_9 = New System.Windows.Forms.Label()
        Me._zz_18 = New System.Windows.Forms.Label()
        Me._SSFrame2_0 = New System.Windows.Forms.GroupBox()
        Me.CheckNon = New System.Windows.Forms.CheckBox()
        Me.CheckOui = New System.Windows.Forms.CheckBox()
        Me._ChoixParcours_10 = New System.Windows.Forms.RadioButton()
        Me._ChoixParcours_9 = New System.Windows.Forms.RadioButton()
        Me._ChoixParcours_4 = New System.Windows.Forms.RadioButton()
        Me._ChoixParcours_3 = New System.Windows.Forms.RadioButton()
        Me._ChoixParcours_7 = New System.Windows.Forms.RadioButton()
        Me._ChoixParcours_8 = New System.Windows.Forms.RadioButton()
        Me._ChoixParcours_6 = New System.Windows.Forms.RadioButton()
        Me._ChoixParcours_5 = New System.Windows.Forms.RadioButton()
        Me._ChoixParcours_2 = New System.Windows.Forms.RadioButton()
        Me._ChoixParcours_1 = New System.Windows.Forms.RadioButton()
        Me.BtnDeclaration = New System.Windows.Forms.Button()
        Me.FrParcours = New System.Windows.Forms.GroupBox()
        Me.CMedTrait = New System.Windows.Forms.ComboBox()
        Me.tNumIdMed = New System.Windows.Forms.TextBox()
        Me.tPrenomMed = New System.Windows.Forms.TextBox()
        Me.tNomMed = New System.Windows.Forms.TextBox()
        Me.BEnrMedTRait = New System.Windows.Forms.Button()
        Me.BDelMedTrait = New System.Windows.Forms.Button()
        Me.BVideChamps = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me._zz_13 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me._zz_28 = New System.Windows.Forms.Label()
        Me._zz_29 = New System.Windows.Forms.Label()
        Me.FrParcoursExt = New System.Windows.Forms.GroupBox()
        Me._z_6 = New System.Windows.Forms.GroupBox()
        Me._tabSesam_TabPage3 = New System.Windows.Forms.TabPage()
        Me.confidentiel = New System.Windows.Forms.TextBox()
        Me._z_7 = New System.Windows.Forms.GroupBox()
        Me._tabSesam_TabPage4 = New System.Windows.Forms.TabPage()
        Me.tabSesam = New System.Windows.Forms.TabControl()
        Me.annule = New System.Windows.Forms.Button()
        Me.BRetour = New System.Windows.Forms.Button()
        Me.BForceCmuMutuelle = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.ChoixParcours = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Label2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.SSFrame1 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.SSFrame2 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.Tsituation = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.ancien_num_ss = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.cald = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.droits_amc = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.droits_amo = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
        Me.l_ident_mutuelle = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.tdate = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.z = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.zz = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.ACSA_TPCoordonne = New System.Windows.Forms.Button()
        Me.ACSA_TopM = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.ACSC_TPCoordonne = New System.Windows.Forms.Button()
        Me.ACSC_TopM = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.ACSB_TPCoordonne = New System.Windows.Forms.Button()
        Me.ACSB_TopM = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SortantDeCMU = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.ContratACSTpSocialAMO = New System.Windows.Forms.CheckBox()
        Me.AME_bt = New System.Windows.Forms.Button()
        Me._ChoixParcours_11 = New System.Windows.Forms.RadioButton()
        Me.bt_modifier_adr = New System.Windows.Forms.Button()
        Me.btnIMT = New System.Windows.Forms.Button()
        Me.btnInfosIMT = New System.Windows.Forms.Button()
        Me._ccim_0 = New Teltarex.AdvancedCombobox()
        Me.ccim = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me._ccim_2 = New Teltarex.AdvancedCombobox()
        Me._ccim_1 = New Teltarex.AdvancedCombobox()
        Me.btRechercher = New System.Windows.Forms.Button()
        Me.btAutre = New System.Windows.Forms.Button()
        Me._debald_0 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me._finald_0 = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me._debald_2 = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me._finald_2 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me._debald_1 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me._finald_1 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me._medald_0 = New Teltarex.AdvancedCombobox()
        Me.medald = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.debald = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.finald = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me._medald_2 = New Teltarex.AdvancedCombobox()
        Me._medald_1 = New Teltarex.AdvancedCombobox()
        Me.btQrCode = New System.Windows.Forms.Button()
        Me.T_CSR = New System.Windows.Forms.TextBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.htp = New System.Windows.Forms.CheckBox()
        Me.cbNirFictif = New System.Windows.Forms.ComboBox()
        CType(Me.BForceCmuMutuelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ChoixParcours, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSFrame1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SSFrame2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Tsituation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ancien_num_ss, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cald, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.droits_amc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.droits_amo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.l_ident_mutuelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.z, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.zz, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ccim, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.medald, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.debald, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.finald, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SSFrame9.SuspendLayout()
        Me.SSFrame12.SuspendLayout()
        Me.SSFrame17.SuspendLayout()
        Me._z_3.SuspendLayout()
        Me._z_4.SuspendLayout()
        Me._SSFrame1_0.SuspendLayout()
        Me._tabSesam_TabPage0.SuspendLayout()
        Me.x_ald.SuspendLayout()
        Me.lamo.SuspendLayout()
        Me._z_0.SuspendLayout()
        Me._SSFrame1_1.SuspendLayout()
        Me._tabSesam_TabPage1.SuspendLayout()
        Me._z_5.SuspendLayout()
        Me.FrAMC.SuspendLayout()
        Me.lamc.SuspendLayout()
        Me._SSFrame1_2.SuspendLayout()
        Me._tabSesam_TabPage2.SuspendLayout()
        Me.x.SuspendLayout()
        Me.SSFrame5.SuspendLayout()
        Me._SSFrame2_0.SuspendLayout()
        Me.FrParcours.SuspendLayout()
        Me.FrParcoursExt.SuspendLayout()
        Me._z_6.SuspendLayout()
        Me._tabSesam_TabPage3.SuspendLayout()
        Me._z_7.SuspendLayout()
        Me._tabSesam_TabPage4.SuspendLayout()
        Me.tabSesam.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        ' tabSesam
        Me.tabSesam.Controls.Add(Me._tabSesam_TabPage0)
        Me.tabSesam.Controls.Add(Me._tabSesam_TabPage1)
        Me.tabSesam.Controls.Add(Me._tabSesam_TabPage2)
        Me.tabSesam.Controls.Add(Me._tabSesam_TabPage3)
        Me.tabSesam.Controls.Add(Me._tabSesam_TabPage4)
        Me.tabSesam.Location = New System.Drawing.Point(4, 4)
        Me.tabSesam.Size = New System.Drawing.Size(792, 528)
        Me.tabSesam.Name = "tabSesam"
        ' _tabSesam_TabPage0
        Me._tabSesam_TabPage0.Controls.Add(Me._SSFrame1_0)
        Me._tabSesam_TabPage0.Name = "_tabSesam_TabPage0"
        Me._tabSesam_TabPage0.Text = "Sesam Vitale"
        Me._tabSesam_TabPage0.AutoScroll = True
        Me._tabSesam_TabPage0.UseVisualStyleBackColor = True
        ' _SSFrame1_0
        Me._SSFrame1_0.Controls.Add(Me.SSFrame9)
        Me._SSFrame1_0.Controls.Add(Me.SSFrame12)
        Me._SSFrame1_0.Controls.Add(Me.SSFrame17)
        Me._SSFrame1_0.Controls.Add(Me._z_3)
        Me._SSFrame1_0.Controls.Add(Me._z_4)
        Me.SSFrame1.SetIndex(Me._SSFrame1_0, CType(0, Short))
        Me._SSFrame1_0.Location = New System.Drawing.Point(4, 4)
        Me._SSFrame1_0.Size = New System.Drawing.Size(760, 698)
        Me._SSFrame1_0.Name = "_SSFrame1_0"
        Me._SSFrame1_0.Text = ""
        ' SSFrame9
        Me.SSFrame9.Controls.Add(Me.fse_papier)
        Me.SSFrame9.Controls.Add(Me.fse_iris)
        Me.SSFrame9.Controls.Add(Me.fse_secu)
        Me.SSFrame9.Controls.Add(Me.fse_visite)
        Me.SSFrame9.Controls.Add(Me.fse_desynchro)
        Me.SSFrame9.Controls.Add(Me.LabGestion)
        Me.SSFrame9.Controls.Add(Me.pas_cps)
        Me.SSFrame9.Controls.Add(Me.pas_vitale)
        Me.SSFrame9.Location = New System.Drawing.Point(8, 18)
        Me.SSFrame9.Size = New System.Drawing.Size(333, 110)
        Me.SSFrame9.Name = "SSFrame9"
        Me.SSFrame9.Text = "Mode de facturation"
        ' fse_papier
        Me.fse_papier.Location = New System.Drawing.Point(8, 18)
        Me.fse_papier.Size = New System.Drawing.Size(70, 24)
        Me.fse_papier.Name = "fse_papier"
        Me.fse_papier.Text = "Papier"
        ' fse_iris
        Me.fse_iris.Location = New System.Drawing.Point(84, 18)
        Me.fse_iris.Size = New System.Drawing.Size(70, 24)
        Me.fse_iris.Name = "fse_iris"
        Me.fse_iris.Text = "Iris"
        ' fse_secu
        Me.fse_secu.Location = New System.Drawing.Point(160, 18)
        Me.fse_secu.Size = New System.Drawing.Size(83, 24)
        Me.fse_secu.Name = "fse_secu"
        Me.fse_secu.Text = "Sécurisée"
        ' fse_visite
        Me.fse_visite.Location = New System.Drawing.Point(249, 18)
        Me.fse_visite.Size = New System.Drawing.Size(70, 24)
        Me.fse_visite.Name = "fse_visite"
        Me.fse_visite.Text = "Visite"
        ' fse_desynchro
        Me.fse_desynchro.Location = New System.Drawing.Point(8, 46)
        Me.fse_desynchro.Size = New System.Drawing.Size(118, 24)
        Me.fse_desynchro.Name = "fse_desynchro"
        Me.fse_desynchro.Text = "Désynchronisée"
        ' LabGestion
        Me.LabGestion.Location = New System.Drawing.Point(132, 46)
        Me.LabGestion.Size = New System.Drawing.Size(130, 17)
        Me.LabGestion.Name = "LabGestion"
        Me.LabGestion.Text = ""
        ' pas_cps
        Me.pas_cps.Location = New System.Drawing.Point(8, 74)
        Me.pas_cps.Size = New System.Drawing.Size(130, 17)
        Me.pas_cps.Name = "pas_cps"
        Me.pas_cps.Text = "Pas de carte CPS"
        Me.pas_cps.ForeColor = System.Drawing.Color.Red
        ' pas_vitale
        Me.pas_vitale.Location = New System.Drawing.Point(144, 74)
        Me.pas_vitale.Size = New System.Drawing.Size(130, 17)
        Me.pas_vitale.Name = "pas_vitale"
        Me.pas_vitale.Text = "Pas de carte Vitale"
        Me.pas_vitale.ForeColor = System.Drawing.Color.Red
        ' SSFrame12
        Me.SSFrame12.Controls.Add(Me._droits_amo_0)
        Me.SSFrame12.Controls.Add(Me._droits_amc_0)
        Me.SSFrame12.Location = New System.Drawing.Point(347, 18)
        Me.SSFrame12.Size = New System.Drawing.Size(216, 54)
        Me.SSFrame12.Name = "SSFrame12"
        Me.SSFrame12.Text = "Droits"
        ' _droits_amo_0
        Me.droits_amo.SetIndex(Me._droits_amo_0, CType(0, Short))
        Me._droits_amo_0.Location = New System.Drawing.Point(8, 18)
        Me._droits_amo_0.Size = New System.Drawing.Size(94, 20)
        Me._droits_amo_0.Name = "_droits_amo_0"
        Me._droits_amo_0.Text = "Droits AMO"
        ' _droits_amc_0
        Me.droits_amc.SetIndex(Me._droits_amc_0, CType(0, Short))
        Me._droits_amc_0.Location = New System.Drawing.Point(108, 18)
        Me._droits_amc_0.Size = New System.Drawing.Size(94, 20)
        Me._droits_amc_0.Name = "_droits_amc_0"
        Me._droits_amc_0.Text = "Droits AMC"
        ' SSFrame17
        Me.SSFrame17.Controls.Add(Me.TNumCarteVitale)
        Me.SSFrame17.Controls.Add(Me.Ttypecarte)
        Me.SSFrame17.Controls.Add(Me.Tdatefincarte)
        Me.SSFrame17.Controls.Add(Me._zz_63)
        Me.SSFrame17.Controls.Add(Me._zz_62)
        Me.SSFrame17.Controls.Add(Me._zz_61)
        Me.SSFrame17.Controls.Add(Me.btQrCode)
        Me.SSFrame17.Location = New System.Drawing.Point(8, 134)
        Me.SSFrame17.Size = New System.Drawing.Size(296, 132)
        Me.SSFrame17.Name = "SSFrame17"
        Me.SSFrame17.Text = "Carte Vitale"
        ' TNumCarteVitale
        Me.TNumCarteVitale.Location = New System.Drawing.Point(138, 18)
        Me.TNumCarteVitale.Size = New System.Drawing.Size(150, 20)
        Me.TNumCarteVitale.Name = "TNumCarteVitale"
        Me.ToolTip1.SetToolTip(Me.TNumCarteVitale, "N° de série")
        ' Ttypecarte
        Me.Ttypecarte.Location = New System.Drawing.Point(138, 44)
        Me.Ttypecarte.Size = New System.Drawing.Size(150, 20)
        Me.Ttypecarte.Name = "Ttypecarte"
        Me.ToolTip1.SetToolTip(Me.Ttypecarte, "Type de carte")
        ' Tdatefincarte
        Me.Tdatefincarte.Location = New System.Drawing.Point(138, 70)
        Me.Tdatefincarte.Size = New System.Drawing.Size(150, 20)
        Me.Tdatefincarte.Name = "Tdatefincarte"
        Me.ToolTip1.SetToolTip(Me.Tdatefincarte, "Fin de validité")
        ' _zz_63
        Me.zz.SetIndex(Me._zz_63, CType(63, Short))
        Me._zz_63.Location = New System.Drawing.Point(8, 72)
        Me._zz_63.Size = New System.Drawing.Size(126, 17)
        Me._zz_63.Name = "_zz_63"
        Me._zz_63.Text = "Fin de validité"
        ' _zz_62
        Me.zz.SetIndex(Me._zz_62, CType(62, Short))
        Me._zz_62.Location = New System.Drawing.Point(8, 46)
        Me._zz_62.Size = New System.Drawing.Size(126, 17)
        Me._zz_62.Name = "_zz_62"
        Me._zz_62.Text = "Type de carte"
        ' _zz_61
        Me.zz.SetIndex(Me._zz_61, CType(61, Short))
        Me._zz_61.Location = New System.Drawing.Point(8, 20)
        Me._zz_61.Size = New System.Drawing.Size(126, 17)
        Me._zz_61.Name = "_zz_61"
        Me._zz_61.Text = "N° de série"
        ' btQrCode
        Me.btQrCode.Location = New System.Drawing.Point(8, 96)
        Me.btQrCode.Size = New System.Drawing.Size(70, 24)
        Me.btQrCode.Name = "btQrCode"
        Me.btQrCode.Text = "QR code"
        ' _z_3
        Me._z_3.Controls.Add(Me._Tsituation_0)
        Me._z_3.Controls.Add(Me.t_num_ss_cle)
        Me._z_3.Controls.Add(Me.date_naiss)
        Me._z_3.Controls.Add(Me.t_rang)
        Me._z_3.Controls.Add(Me.cqualite)
        Me._z_3.Controls.Add(Me.t_num_ss)
        Me._z_3.Controls.Add(Me.TNomAssure)
        Me._z_3.Controls.Add(Me.cald_ssv)
        Me._z_3.Controls.Add(Me.cimmatriculation)
        Me._z_3.Controls.Add(Me.TPrenomAssure)
        Me._z_3.Controls.Add(Me.regime_alsace)
        Me._z_3.Controls.Add(Me.BtnSiecle)
        Me._z_3.Controls.Add(Me.Label20)
        Me._z_3.Controls.Add(Me._zz_73)
        Me._z_3.Controls.Add(Me._zz_72)
        Me._z_3.Controls.Add(Me._zz_71)
        Me._z_3.Controls.Add(Me._zz_70)
        Me._z_3.Controls.Add(Me._zz_69)
        Me._z_3.Controls.Add(Me._zz_68)
        Me._z_3.Controls.Add(Me._zz_67)
        Me._z_3.Controls.Add(Me._zz_66)
        Me._z_3.Controls.Add(Me._zz_65)
        Me._z_3.Controls.Add(Me.cbNirFictif)
        Me.z.SetIndex(Me._z_3, CType(3, Short))
        Me._z_3.Location = New System.Drawing.Point(310, 134)
        Me._z_3.Size = New System.Drawing.Size(336, 340)
        Me._z_3.Name = "_z_3"
        Me._z_3.Text = "Identité"
        ' _Tsituation_0
        Me.Tsituation.SetIndex(Me._Tsituation_0, CType(0, Short))
        Me._Tsituation_0.Location = New System.Drawing.Point(138, 18)
        Me._Tsituation_0.Size = New System.Drawing.Size(150, 20)
        Me._Tsituation_0.Name = "_Tsituation_0"
        Me.ToolTip1.SetToolTip(Me._Tsituation_0, "Situation")
        ' t_num_ss_cle
        Me.t_num_ss_cle.Location = New System.Drawing.Point(138, 44)
        Me.t_num_ss_cle.Size = New System.Drawing.Size(150, 20)
        Me.t_num_ss_cle.Name = "t_num_ss_cle"
        Me.ToolTip1.SetToolTip(Me.t_num_ss_cle, "Clé")
        ' date_naiss
        Me.date_naiss.Location = New System.Drawing.Point(138, 70)
        Me.date_naiss.Size = New System.Drawing.Size(150, 20)
        Me.date_naiss.Name = "date_naiss"
        Me.ToolTip1.SetToolTip(Me.date_naiss, "Date de naissance")
        ' t_rang
        Me.t_rang.Location = New System.Drawing.Point(138, 96)
        Me.t_rang.Size = New System.Drawing.Size(150, 20)
        Me.t_rang.Name = "t_rang"
        Me.ToolTip1.SetToolTip(Me.t_rang, "Rang gémellaire")
        ' cqualite
        Me.cqualite.Location = New System.Drawing.Point(138, 122)
        Me.cqualite.Size = New System.Drawing.Size(190, 21)
        Me.cqualite.Name = "cqualite"
        Me.ToolTip1.SetToolTip(Me.cqualite, "Qualité")
        ' t_num_ss
        Me.t_num_ss.Location = New System.Drawing.Point(138, 148)
        Me.t_num_ss.Size = New System.Drawing.Size(150, 20)
        Me.t_num_ss.Name = "t_num_ss"
        Me.ToolTip1.SetToolTip(Me.t_num_ss, "N° d'immatriculation")
        ' TNomAssure
        Me.TNomAssure.Location = New System.Drawing.Point(138, 174)
        Me.TNomAssure.Size = New System.Drawing.Size(150, 20)
        Me.TNomAssure.Name = "TNomAssure"
        Me.ToolTip1.SetToolTip(Me.TNomAssure, "Nom de l'assuré")
        ' cald_ssv
        Me.cald_ssv.Location = New System.Drawing.Point(138, 200)
        Me.cald_ssv.Size = New System.Drawing.Size(190, 21)
        Me.cald_ssv.Name = "cald_ssv"
        Me.ToolTip1.SetToolTip(Me.cald_ssv, "ALD")
        ' cimmatriculation
        Me.cimmatriculation.Location = New System.Drawing.Point(138, 226)
        Me.cimmatriculation.Size = New System.Drawing.Size(190, 21)
        Me.cimmatriculation.Name = "cimmatriculation"
        Me.ToolTip1.SetToolTip(Me.cimmatriculation, "Type d'immatriculation")
        Me.cimmatriculation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cimmatriculation.Items.AddRange(New Object() {"", "A", "B"})
        ' TPrenomAssure
        Me.TPrenomAssure.Location = New System.Drawing.Point(138, 252)
        Me.TPrenomAssure.Size = New System.Drawing.Size(150, 20)
        Me.TPrenomAssure.Name = "TPrenomAssure"
        Me.ToolTip1.SetToolTip(Me.TPrenomAssure, "Prénom de l'assuré")
        ' regime_alsace
        Me.regime_alsace.Location = New System.Drawing.Point(8, 304)
        Me.regime_alsace.Size = New System.Drawing.Size(171, 20)
        Me.regime_alsace.Name = "regime_alsace"
        Me.regime_alsace.Text = "Régime Alsace-Moselle"
        ' BtnSiecle
        Me.BtnSiecle.Location = New System.Drawing.Point(185, 304)
        Me.BtnSiecle.Size = New System.Drawing.Size(70, 24)
        Me.BtnSiecle.Name = "BtnSiecle"
        Me.BtnSiecle.Text = "Siècle"
        ' Label20
        Me.Label20.Location = New System.Drawing.Point(8, 20)
        Me.Label20.Size = New System.Drawing.Size(126, 17)
        Me.Label20.Name = "Label20"
        Me.Label20.Text = "Situation"
        ' _zz_73
        Me.zz.SetIndex(Me._zz_73, CType(73, Short))
        Me._zz_73.Location = New System.Drawing.Point(8, 254)
        Me._zz_73.Size = New System.Drawing.Size(126, 17)
        Me._zz_73.Name = "_zz_73"
        Me._zz_73.Text = "Prénom de l'assuré"
        ' _zz_72
        Me.zz.SetIndex(Me._zz_72, CType(72, Short))
        Me._zz_72.Location = New System.Drawing.Point(8, 228)
        Me._zz_72.Size = New System.Drawing.Size(126, 17)
        Me._zz_72.Name = "_zz_72"
        Me._zz_72.Text = "Type d'immatriculation"
        ' _zz_71
        Me.zz.SetIndex(Me._zz_71, CType(71, Short))
        Me._zz_71.Location = New System.Drawing.Point(8, 202)
        Me._zz_71.Size = New System.Drawing.Size(126, 17)
        Me._zz_71.Name = "_zz_71"
        Me._zz_71.Text = "ALD"
        ' _zz_70
        Me.zz.SetIndex(Me._zz_70, CType(70, Short))
        Me._zz_70.Location = New System.Drawing.Point(8, 176)
        Me._zz_70.Size = New System.Drawing.Size(126, 17)
        Me._zz_70.Name = "_zz_70"
        Me._zz_70.Text = "Nom de l'assuré"
        ' _zz_69
        Me.zz.SetIndex(Me._zz_69, CType(69, Short))
        Me._zz_69.Location = New System.Drawing.Point(8, 150)
        Me._zz_69.Size = New System.Drawing.Size(126, 17)
        Me._zz_69.Name = "_zz_69"
        Me._zz_69.Text = "N° d'immatriculation"
        ' _zz_68
        Me.zz.SetIndex(Me._zz_68, CType(68, Short))
        Me._zz_68.Location = New System.Drawing.Point(8, 124)
        Me._zz_68.Size = New System.Drawing.Size(126, 17)
        Me._zz_68.Name = "_zz_68"
        Me._zz_68.Text = "Qualité"
        ' _zz_67
        Me.zz.SetIndex(Me._zz_67, CType(67, Short))
        Me._zz_67.Location = New System.Drawing.Point(8, 98)
        Me._zz_67.Size = New System.Drawing.Size(126, 17)
        Me._zz_67.Name = "_zz_67"
        Me._zz_67.Text = "Rang gémellaire"
        ' _zz_66
        Me.zz.SetIndex(Me._zz_66, CType(66, Short))
        Me._zz_66.Location = New System.Drawing.Point(8, 72)
        Me._zz_66.Size = New System.Drawing.Size(126, 17)
        Me._zz_66.Name = "_zz_66"
        Me._zz_66.Text = "Date de naissance"
        ' _zz_65
        Me.zz.SetIndex(Me._zz_65, CType(65, Short))
        Me._zz_65.Location = New System.Drawing.Point(8, 46)
        Me._zz_65.Size = New System.Drawing.Size(126, 17)
        Me._zz_65.Name = "_zz_65"
        Me._zz_65.Text = "Clé"
        ' cbNirFictif
        Me.cbNirFictif.Location = New System.Drawing.Point(138, 278)
        Me.cbNirFictif.Size = New System.Drawing.Size(190, 21)
        Me.cbNirFictif.Name = "cbNirFictif"
        Me.ToolTip1.SetToolTip(Me.cbNirFictif, "NIR anonyme")
        Me.cbNirFictif.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbNirFictif.Items.AddRange(New Object() {"NIR anonyme 042", "NIR anonyme 030", "NIR anonyme 023"})
        ' _z_4
        Me._z_4.Controls.Add(Me.t_code_couverture)
        Me._z_4.Controls.Add(Me.cgestion)
        Me._z_4.Controls.Add(Me.libelle)
        Me._z_4.Controls.Add(Me.ccentre)
        Me._z_4.Controls.Add(Me.ccaisse)
        Me._z_4.Controls.Add(Me.cregime)
        Me._z_4.Controls.Add(Me._zz_77)
        Me._z_4.Controls.Add(Me._zz_76)
        Me._z_4.Controls.Add(Me._zz_75)
        Me._z_4.Controls.Add(Me._zz_74)
        Me._z_4.Controls.Add(Me.Label21)
        Me._z_4.Controls.Add(Me.bt_modifier_adr)
        Me.z.SetIndex(Me._z_4, CType(4, Short))
        Me._z_4.Location = New System.Drawing.Point(8, 480)
        Me._z_4.Size = New System.Drawing.Size(336, 210)
        Me._z_4.Name = "_z_4"
        Me._z_4.Text = "Couverture de base"
        ' t_code_couverture
        Me.t_code_couverture.Location = New System.Drawing.Point(138, 18)
        Me.t_code_couverture.Size = New System.Drawing.Size(150, 20)
        Me.t_code_couverture.Name = "t_code_couverture"
        Me.ToolTip1.SetToolTip(Me.t_code_couverture, "Code couverture")
        ' cgestion
        Me.cgestion.Location = New System.Drawing.Point(138, 44)
        Me.cgestion.Size = New System.Drawing.Size(190, 21)
        Me.cgestion.Name = "cgestion"
        Me.ToolTip1.SetToolTip(Me.cgestion, "Code gestion")
        ' libelle
        Me.libelle.Location = New System.Drawing.Point(138, 70)
        Me.libelle.Size = New System.Drawing.Size(150, 20)
        Me.libelle.Name = "libelle"
        Me.ToolTip1.SetToolTip(Me.libelle, "Libellé")
        ' ccentre
        Me.ccentre.Location = New System.Drawing.Point(138, 96)
        Me.ccentre.Size = New System.Drawing.Size(190, 21)
        Me.ccentre.Name = "ccentre"
        Me.ToolTip1.SetToolTip(Me.ccentre, "Centre")
        ' ccaisse
        Me.ccaisse.Location = New System.Drawing.Point(138, 122)
        Me.ccaisse.Size = New System.Drawing.Size(190, 21)
        Me.ccaisse.Name = "ccaisse"
        Me.ToolTip1.SetToolTip(Me.ccaisse, "Caisse")
        ' cregime
        Me.cregime.Location = New System.Drawing.Point(138, 148)
        Me.cregime.Size = New System.Drawing.Size(190, 21)
        Me.cregime.Name = "cregime"
        Me.ToolTip1.SetToolTip(Me.cregime, "Régime")
        ' _zz_77
        Me.zz.SetIndex(Me._zz_77, CType(77, Short))
        Me._zz_77.Location = New System.Drawing.Point(8, 98)
        Me._zz_77.Size = New System.Drawing.Size(126, 17)
        Me._zz_77.Name = "_zz_77"
        Me._zz_77.Text = "Centre"
        ' _zz_76
        Me.zz.SetIndex(Me._zz_76, CType(76, Short))
        Me._zz_76.Location = New System.Drawing.Point(8, 72)
        Me._zz_76.Size = New System.Drawing.Size(126, 17)
        Me._zz_76.Name = "_zz_76"
        Me._zz_76.Text = "Libellé"
        ' _zz_75
        Me.zz.SetIndex(Me._zz_75, CType(75, Short))
        Me._zz_75.Location = New System.Drawing.Point(8, 46)
        Me._zz_75.Size = New System.Drawing.Size(126, 17)
        Me._zz_75.Name = "_zz_75"
        Me._zz_75.Text = "Code gestion"
        ' _zz_74
        Me.zz.SetIndex(Me._zz_74, CType(74, Short))
        Me._zz_74.Location = New System.Drawing.Point(8, 20)
        Me._zz_74.Size = New System.Drawing.Size(126, 17)
        Me._zz_74.Name = "_zz_74"
        Me._zz_74.Text = "Code couverture"
        ' Label21
        Me.Label21.Location = New System.Drawing.Point(8, 124)
        Me.Label21.Size = New System.Drawing.Size(126, 17)
        Me.Label21.Name = "Label21"
        Me.Label21.Text = "Caisse"
        ' bt_modifier_adr
        Me.bt_modifier_adr.Location = New System.Drawing.Point(8, 174)
        Me.bt_modifier_adr.Size = New System.Drawing.Size(104, 24)
        Me.bt_modifier_adr.Name = "bt_modifier_adr"
        Me.bt_modifier_adr.Text = "Modifier ADR"
        ' _tabSesam_TabPage1
        Me._tabSesam_TabPage1.Controls.Add(Me._SSFrame1_1)
        Me._tabSesam_TabPage1.Name = "_tabSesam_TabPage1"
        Me._tabSesam_TabPage1.Text = "AMO - ALD"
        Me._tabSesam_TabPage1.AutoScroll = True
        Me._tabSesam_TabPage1.UseVisualStyleBackColor = True
        ' _SSFrame1_1
        Me._SSFrame1_1.Controls.Add(Me.x_ald)
        Me._SSFrame1_1.Controls.Add(Me.lamo)
        Me._SSFrame1_1.Controls.Add(Me._z_0)
        Me.SSFrame1.SetIndex(Me._SSFrame1_1, CType(1, Short))
        Me._SSFrame1_1.Location = New System.Drawing.Point(4, 4)
        Me._SSFrame1_1.Size = New System.Drawing.Size(760, 634)
        Me._SSFrame1_1.Name = "_SSFrame1_1"
        Me._SSFrame1_1.Text = ""
        ' x_ald
        Me.x_ald.Controls.Add(Me._cald_0)
        Me.x_ald.Controls.Add(Me._cald_2)
        Me.x_ald.Controls.Add(Me._cald_1)
        Me.x_ald.Controls.Add(Me.commentaire)
        Me.x_ald.Controls.Add(Me.SSALDPapier)
        Me.x_ald.Controls.Add(Me._zz_5)
        Me.x_ald.Controls.Add(Me._zz_24)
        Me.x_ald.Controls.Add(Me._ccim_0)
        Me.x_ald.Controls.Add(Me._ccim_2)
        Me.x_ald.Controls.Add(Me._ccim_1)
        Me.x_ald.Controls.Add(Me.btAutre)
        Me.x_ald.Controls.Add(Me._debald_0)
        Me.x_ald.Controls.Add(Me.Label10)
        Me.x_ald.Controls.Add(Me._finald_0)
        Me.x_ald.Controls.Add(Me.Label17)
        Me.x_ald.Controls.Add(Me.Label18)
        Me.x_ald.Controls.Add(Me._debald_2)
        Me.x_ald.Controls.Add(Me.Label14)
        Me.x_ald.Controls.Add(Me._finald_2)
        Me.x_ald.Controls.Add(Me.Label15)
        Me.x_ald.Controls.Add(Me.Label16)
        Me.x_ald.Controls.Add(Me._debald_1)
        Me.x_ald.Controls.Add(Me.Label11)
        Me.x_ald.Controls.Add(Me._finald_1)
        Me.x_ald.Controls.Add(Me.Label12)
        Me.x_ald.Controls.Add(Me.Label13)
        Me.x_ald.Controls.Add(Me._medald_0)
        Me.x_ald.Controls.Add(Me._medald_2)
        Me.x_ald.Controls.Add(Me._medald_1)
        Me.x_ald.Location = New System.Drawing.Point(8, 18)
        Me.x_ald.Size = New System.Drawing.Size(336, 470)
        Me.x_ald.Name = "x_ald"
        Me.x_ald.Text = "Affections de longue durée"
        ' _cald_0
        Me.cald.SetIndex(Me._cald_0, CType(0, Short))
        Me._cald_0.Location = New System.Drawing.Point(138, 18)
        Me._cald_0.Size = New System.Drawing.Size(190, 21)
        Me._cald_0.Name = "_cald_0"
        Me.ToolTip1.SetToolTip(Me._cald_0, "ALD 1")
        ' _cald_2
        Me.cald.SetIndex(Me._cald_2, CType(2, Short))
        Me._cald_2.Location = New System.Drawing.Point(138, 70)
        Me._cald_2.Size = New System.Drawing.Size(190, 21)
        Me._cald_2.Name = "_cald_2"
        Me.ToolTip1.SetToolTip(Me._cald_2, "ALD 3")
        ' _cald_1
        Me.cald.SetIndex(Me._cald_1, CType(1, Short))
        Me._cald_1.Location = New System.Drawing.Point(138, 44)
        Me._cald_1.Size = New System.Drawing.Size(190, 21)
        Me._cald_1.Name = "_cald_1"
        Me.ToolTip1.SetToolTip(Me._cald_1, "ALD 2")
        ' commentaire
        Me.commentaire.Location = New System.Drawing.Point(138, 96)
        Me.commentaire.Size = New System.Drawing.Size(150, 20)
        Me.commentaire.Name = "commentaire"
        Me.ToolTip1.SetToolTip(Me.commentaire, "Commentaire")
        ' SSALDPapier
        Me.SSALDPapier.Location = New System.Drawing.Point(8, 434)
        Me.SSALDPapier.Size = New System.Drawing.Size(122, 20)
        Me.SSALDPapier.Name = "SSALDPapier"
        Me.SSALDPapier.Text = "ALD sur papier"
        ' _zz_5
        Me.zz.SetIndex(Me._zz_5, CType(5, Short))
        Me._zz_5.Location = New System.Drawing.Point(8, 20)
        Me._zz_5.Size = New System.Drawing.Size(126, 17)
        Me._zz_5.Name = "_zz_5"
        Me._zz_5.Text = "ALD 1"
        ' _zz_24
        Me.zz.SetIndex(Me._zz_24, CType(24, Short))
        Me._zz_24.Location = New System.Drawing.Point(8, 46)
        Me._zz_24.Size = New System.Drawing.Size(126, 17)
        Me._zz_24.Name = "_zz_24"
        Me._zz_24.Text = "ALD 2"
        ' _ccim_0
        Me.ccim.SetIndex(Me._ccim_0, CType(0, Short))
        Me._ccim_0.Location = New System.Drawing.Point(138, 122)
        Me._ccim_0.Size = New System.Drawing.Size(190, 21)
        Me._ccim_0.Name = "_ccim_0"
        Me.ToolTip1.SetToolTip(Me._ccim_0, "Code CIM 1")
        ' _ccim_2
        Me.ccim.SetIndex(Me._ccim_2, CType(2, Short))
        Me._ccim_2.Location = New System.Drawing.Point(138, 174)
        Me._ccim_2.Size = New System.Drawing.Size(190, 21)
        Me._ccim_2.Name = "_ccim_2"
        Me.ToolTip1.SetToolTip(Me._ccim_2, "Code CIM 3")
        ' _ccim_1
        Me.ccim.SetIndex(Me._ccim_1, CType(1, Short))
        Me._ccim_1.Location = New System.Drawing.Point(138, 148)
        Me._ccim_1.Size = New System.Drawing.Size(190, 21)
        Me._ccim_1.Name = "_ccim_1"
        Me.ToolTip1.SetToolTip(Me._ccim_1, "Code CIM 2")
        ' btAutre
        Me.btAutre.Location = New System.Drawing.Point(136, 434)
        Me.btAutre.Size = New System.Drawing.Size(83, 24)
        Me.btAutre.Name = "btAutre"
        Me.btAutre.Text = "Autre ALD"
        ' _debald_0
        Me.debald.SetIndex(Me._debald_0, CType(0, Short))
        Me._debald_0.Location = New System.Drawing.Point(138, 200)
        Me._debald_0.Size = New System.Drawing.Size(150, 20)
        Me._debald_0.Name = "_debald_0"
        Me.ToolTip1.SetToolTip(Me._debald_0, "Début ALD 1")
        ' Label10
        Me.Label10.Location = New System.Drawing.Point(8, 72)
        Me.Label10.Size = New System.Drawing.Size(126, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "ALD 3"
        ' _finald_0
        Me.finald.SetIndex(Me._finald_0, CType(0, Short))
        Me._finald_0.Location = New System.Drawing.Point(138, 278)
        Me._finald_0.Size = New System.Drawing.Size(150, 20)
        Me._finald_0.Name = "_finald_0"
        Me.ToolTip1.SetToolTip(Me._finald_0, "Fin ALD 1")
        ' Label17
        Me.Label17.Location = New System.Drawing.Point(8, 98)
        Me.Label17.Size = New System.Drawing.Size(126, 17)
        Me.Label17.Name = "Label17"
        Me.Label17.Text = "Commentaire"
        ' Label18
        Me.Label18.Location = New System.Drawing.Point(8, 124)
        Me.Label18.Size = New System.Drawing.Size(126, 17)
        Me.Label18.Name = "Label18"
        Me.Label18.Text = "Code CIM 1"
        ' _debald_2
        Me.debald.SetIndex(Me._debald_2, CType(2, Short))
        Me._debald_2.Location = New System.Drawing.Point(138, 252)
        Me._debald_2.Size = New System.Drawing.Size(150, 20)
        Me._debald_2.Name = "_debald_2"
        Me.ToolTip1.SetToolTip(Me._debald_2, "Début ALD 3")
        ' Label14
        Me.Label14.Location = New System.Drawing.Point(8, 150)
        Me.Label14.Size = New System.Drawing.Size(126, 17)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "Code CIM 2"
        ' _finald_2
        Me.finald.SetIndex(Me._finald_2, CType(2, Short))
        Me._finald_2.Location = New System.Drawing.Point(138, 330)
        Me._finald_2.Size = New System.Drawing.Size(150, 20)
        Me._finald_2.Name = "_finald_2"
        Me.ToolTip1.SetToolTip(Me._finald_2, "Fin ALD 3")
        ' Label15
        Me.Label15.Location = New System.Drawing.Point(8, 176)
        Me.Label15.Size = New System.Drawing.Size(126, 17)
        Me.Label15.Name = "Label15"
        Me.Label15.Text = "Code CIM 3"
        ' Label16
        Me.Label16.Location = New System.Drawing.Point(8, 202)
        Me.Label16.Size = New System.Drawing.Size(126, 17)
        Me.Label16.Name = "Label16"
        Me.Label16.Text = "Début ALD 1"
        ' _debald_1
        Me.debald.SetIndex(Me._debald_1, CType(1, Short))
        Me._debald_1.Location = New System.Drawing.Point(138, 226)
        Me._debald_1.Size = New System.Drawing.Size(150, 20)
        Me._debald_1.Name = "_debald_1"
        Me.ToolTip1.SetToolTip(Me._debald_1, "Début ALD 2")
        ' Label11
        Me.Label11.Location = New System.Drawing.Point(8, 228)
        Me.Label11.Size = New System.Drawing.Size(126, 17)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "Début ALD 2"
        ' _finald_1
        Me.finald.SetIndex(Me._finald_1, CType(1, Short))
        Me._finald_1.Location = New System.Drawing.Point(138, 304)
        Me._finald_1.Size = New System.Drawing.Size(150, 20)
        Me._finald_1.Name = "_finald_1"
        Me.ToolTip1.SetToolTip(Me._finald_1, "Fin ALD 2")
        ' Label12
        Me.Label12.Location = New System.Drawing.Point(8, 254)
        Me.Label12.Size = New System.Drawing.Size(126, 17)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "Début ALD 3"
        ' Label13
        Me.Label13.Location = New System.Drawing.Point(8, 280)
        Me.Label13.Size = New System.Drawing.Size(126, 17)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "Fin ALD 1"
        ' _medald_0
        Me.medald.SetIndex(Me._medald_0, CType(0, Short))
        Me._medald_0.Location = New System.Drawing.Point(138, 356)
        Me._medald_0.Size = New System.Drawing.Size(190, 21)
        Me._medald_0.Name = "_medald_0"
        Me.ToolTip1.SetToolTip(Me._medald_0, "Médecin ALD 1")
        ' _medald_2
        Me.medald.SetIndex(Me._medald_2, CType(2, Short))
        Me._medald_2.Location = New System.Drawing.Point(138, 408)
        Me._medald_2.Size = New System.Drawing.Size(190, 21)
        Me._medald_2.Name = "_medald_2"
        Me.ToolTip1.SetToolTip(Me._medald_2, "Médecin ALD 3")
        ' _medald_1
        Me.medald.SetIndex(Me._medald_1, CType(1, Short))
        Me._medald_1.Location = New System.Drawing.Point(138, 382)
        Me._medald_1.Size = New System.Drawing.Size(190, 21)
        Me._medald_1.Name = "_medald_1"
        Me.ToolTip1.SetToolTip(Me._medald_1, "Médecin ALD 2")
        ' lamo
        Me.lamo.Controls.Add(Me.caccord)
        Me.lamo.Controls.Add(Me.T_origine)
        Me.lamo.Controls.Add(Me.date_piece)
        Me.lamo.Controls.Add(Me.cnature)
        Me.lamo.Controls.Add(Me.cLibExo)
        Me.lamo.Controls.Add(Me.date_amo)
        Me.lamo.Controls.Add(Me.caisse_amo)
        Me.lamo.Controls.Add(Me._droits_amo_1)
        Me.lamo.Controls.Add(Me.Label1)
        Me.lamo.Controls.Add(Me.l_origine)
        Me.lamo.Controls.Add(Me.l_date)
        Me.lamo.Controls.Add(Me.lnature)
        Me.lamo.Controls.Add(Me.l_exo)
        Me.lamo.Controls.Add(Me._zz_11)
        Me.lamo.Controls.Add(Me._ancien_num_ss_0)
        Me.lamo.Controls.Add(Me._zz_1)
        Me.lamo.Controls.Add(Me._zz_15)
        Me.lamo.Controls.Add(Me.AME_bt)
        Me.lamo.Location = New System.Drawing.Point(350, 18)
        Me.lamo.Size = New System.Drawing.Size(336, 264)
        Me.lamo.Name = "lamo"
        Me.lamo.Text = "Assurance maladie obligatoire"
        ' caccord
        Me.caccord.Location = New System.Drawing.Point(138, 18)
        Me.caccord.Size = New System.Drawing.Size(190, 21)
        Me.caccord.Name = "caccord"
        Me.ToolTip1.SetToolTip(Me.caccord, "Accord")
        ' T_origine
        Me.T_origine.Location = New System.Drawing.Point(138, 44)
        Me.T_origine.Size = New System.Drawing.Size(150, 20)
        Me.T_origine.Name = "T_origine"
        Me.ToolTip1.SetToolTip(Me.T_origine, "Origine de la pièce")
        ' date_piece
        Me.date_piece.Location = New System.Drawing.Point(138, 70)
        Me.date_piece.Size = New System.Drawing.Size(150, 20)
        Me.date_piece.Name = "date_piece"
        Me.ToolTip1.SetToolTip(Me.date_piece, "Date de la pièce")
        ' cnature
        Me.cnature.Location = New System.Drawing.Point(138, 96)
        Me.cnature.Size = New System.Drawing.Size(190, 21)
        Me.cnature.Name = "cnature"
        Me.ToolTip1.SetToolTip(Me.cnature, "Nature de la pièce")
        ' cLibExo
        Me.cLibExo.Location = New System.Drawing.Point(138, 122)
        Me.cLibExo.Size = New System.Drawing.Size(190, 21)
        Me.cLibExo.Name = "cLibExo"
        Me.ToolTip1.SetToolTip(Me.cLibExo, "Exonération")
        ' date_amo
        Me.date_amo.Location = New System.Drawing.Point(138, 148)
        Me.date_amo.Size = New System.Drawing.Size(150, 20)
        Me.date_amo.Name = "date_amo"
        Me.ToolTip1.SetToolTip(Me.date_amo, "Fin des droits")
        ' caisse_amo
        Me.caisse_amo.Location = New System.Drawing.Point(138, 174)
        Me.caisse_amo.Size = New System.Drawing.Size(190, 21)
        Me.caisse_amo.Name = "caisse_amo"
        Me.ToolTip1.SetToolTip(Me.caisse_amo, "Caisse")
        ' _droits_amo_1
        Me.droits_amo.SetIndex(Me._droits_amo_1, CType(1, Short))
        Me._droits_amo_1.Location = New System.Drawing.Point(144, 200)
        Me._droits_amo_1.Size = New System.Drawing.Size(150, 20)
        Me._droits_amo_1.Name = "_droits_amo_1"
        Me._droits_amo_1.Text = "Droits AMO ouverts"
        ' Label1
        Me.Label1.Location = New System.Drawing.Point(8, 20)
        Me.Label1.Size = New System.Drawing.Size(126, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Accord"
        ' l_origine
        Me.l_origine.Location = New System.Drawing.Point(8, 46)
        Me.l_origine.Size = New System.Drawing.Size(126, 17)
        Me.l_origine.Name = "l_origine"
        Me.l_origine.Text = "Origine de la pièce"
        ' l_date
        Me.l_date.Location = New System.Drawing.Point(8, 72)
        Me.l_date.Size = New System.Drawing.Size(126, 17)
        Me.l_date.Name = "l_date"
        Me.l_date.Text = "Date de la pièce"
        ' lnature
        Me.lnature.Location = New System.Drawing.Point(8, 98)
        Me.lnature.Size = New System.Drawing.Size(126, 17)
        Me.lnature.Name = "lnature"
        Me.lnature.Text = "Nature de la pièce"
        ' l_exo
        Me.l_exo.Location = New System.Drawing.Point(8, 124)
        Me.l_exo.Size = New System.Drawing.Size(126, 17)
        Me.l_exo.Name = "l_exo"
        Me.l_exo.Text = "Exonération"
        ' _zz_11
        Me.zz.SetIndex(Me._zz_11, CType(11, Short))
        Me._zz_11.Location = New System.Drawing.Point(8, 176)
        Me._zz_11.Size = New System.Drawing.Size(126, 17)
        Me._zz_11.Name = "_zz_11"
        Me._zz_11.Text = "Caisse"
        ' _ancien_num_ss_0
        Me.ancien_num_ss.SetIndex(Me._ancien_num_ss_0, CType(0, Short))
        Me._ancien_num_ss_0.Location = New System.Drawing.Point(8, 228)
        Me._ancien_num_ss_0.Size = New System.Drawing.Size(130, 17)
        Me._ancien_num_ss_0.Name = "_ancien_num_ss_0"
        ' _zz_1
        Me.zz.SetIndex(Me._zz_1, CType(1, Short))
        Me._zz_1.Location = New System.Drawing.Point(8, 150)
        Me._zz_1.Size = New System.Drawing.Size(126, 17)
        Me._zz_1.Name = "_zz_1"
        Me._zz_1.Text = "Fin des droits"
        ' _zz_15
        Me.zz.SetIndex(Me._zz_15, CType(15, Short))
        Me._zz_15.Location = New System.Drawing.Point(8, 200)
        Me._zz_15.Size = New System.Drawing.Size(130, 17)
        Me._zz_15.Name = "_zz_15"
        Me._zz_15.Text = ""
        ' AME_bt
        Me.AME_bt.Location = New System.Drawing.Point(144, 228)
        Me.AME_bt.Size = New System.Drawing.Size(70, 24)
        Me.AME_bt.Name = "AME_bt"
        Me.AME_bt.Text = "AME"
        ' _z_0
        Me._z_0.Controls.Add(Me.TdatedebAMO)
        Me._z_0.Controls.Add(Me.TCodeServAMO)
        Me._z_0.Controls.Add(Me.TdatefinAMO)
        Me._z_0.Controls.Add(Me.SSServAMOPapier)
        Me._z_0.Controls.Add(Me._Label2_6)
        Me._z_0.Controls.Add(Me.Label4)
        Me._z_0.Controls.Add(Me._Label2_0)
        Me.z.SetIndex(Me._z_0, CType(0, Short))
        Me._z_0.Location = New System.Drawing.Point(8, 494)
        Me._z_0.Size = New System.Drawing.Size(296, 132)
        Me._z_0.Name = "_z_0"
        Me._z_0.Text = "Service AMO"
        ' TdatedebAMO
        Me.TdatedebAMO.Location = New System.Drawing.Point(138, 18)
        Me.TdatedebAMO.Size = New System.Drawing.Size(150, 20)
        Me.TdatedebAMO.Name = "TdatedebAMO"
        Me.ToolTip1.SetToolTip(Me.TdatedebAMO, "Début du service")
        ' TCodeServAMO
        Me.TCodeServAMO.Location = New System.Drawing.Point(138, 44)
        Me.TCodeServAMO.Size = New System.Drawing.Size(150, 20)
        Me.TCodeServAMO.Name = "TCodeServAMO"
        Me.ToolTip1.SetToolTip(Me.TCodeServAMO, "Code service")
        ' TdatefinAMO
        Me.TdatefinAMO.Location = New System.Drawing.Point(138, 70)
        Me.TdatefinAMO.Size = New System.Drawing.Size(150, 20)
        Me.TdatefinAMO.Name = "TdatefinAMO"
        Me.ToolTip1.SetToolTip(Me.TdatefinAMO, "Fin du service")
        ' SSServAMOPapier
        Me.SSServAMOPapier.Location = New System.Drawing.Point(8, 96)
        Me.SSServAMOPapier.Size = New System.Drawing.Size(150, 20)
        Me.SSServAMOPapier.Name = "SSServAMOPapier"
        Me.SSServAMOPapier.Text = "Service sur papier"
        ' _Label2_6
        Me.Label2.SetIndex(Me._Label2_6, CType(6, Short))
        Me._Label2_6.Location = New System.Drawing.Point(8, 46)
        Me._Label2_6.Size = New System.Drawing.Size(126, 17)
        Me._Label2_6.Name = "_Label2_6"
        Me._Label2_6.Text = "Code service"
        ' Label4
        Me.Label4.Location = New System.Drawing.Point(8, 72)
        Me.Label4.Size = New System.Drawing.Size(126, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "Fin du service"
        ' _Label2_0
        Me.Label2.SetIndex(Me._Label2_0, CType(0, Short))
        Me._Label2_0.Location = New System.Drawing.Point(8, 20)
        Me._Label2_0.Size = New System.Drawing.Size(126, 17)
        Me._Label2_0.Name = "_Label2_0"
        Me._Label2_0.Text = "Début du service"
        ' _tabSesam_TabPage2
        Me._tabSesam_TabPage2.Controls.Add(Me._SSFrame1_2)
        Me._tabSesam_TabPage2.Name = "_tabSesam_TabPage2"
        Me._tabSesam_TabPage2.Text = "AMC"
        Me._tabSesam_TabPage2.AutoScroll = True
        Me._tabSesam_TabPage2.UseVisualStyleBackColor = True
        ' _SSFrame1_2
        Me._SSFrame1_2.Controls.Add(Me._z_5)
        Me._SSFrame1_2.Controls.Add(Me.FrAMC)
        Me._SSFrame1_2.Controls.Add(Me.lamc)
        Me._SSFrame1_2.Controls.Add(Me.GroupBox1)
        Me.SSFrame1.SetIndex(Me._SSFrame1_2, CType(2, Short))
        Me._SSFrame1_2.Location = New System.Drawing.Point(4, 4)
        Me._SSFrame1_2.Size = New System.Drawing.Size(760, 670)
        Me._SSFrame1_2.Name = "_SSFrame1_2"
        Me._SSFrame1_2.Text = ""
        ' _z_5
        Me._z_5.Controls.Add(Me.tident_cmu)
        Me._z_5.Controls.Add(Me.date_fin_cmu)
        Me._z_5.Controls.Add(Me.camc)
        Me._z_5.Controls.Add(Me._BForceCmuMutuelle_0)
        Me._z_5.Controls.Add(Me._BForceCmuMutuelle_1)
        Me._z_5.Controls.Add(Me._BForceCmuMutuelle_2)
        Me._z_5.Controls.Add(Me._zz_27)
        Me._z_5.Controls.Add(Me._zz_26)
        Me._z_5.Controls.Add(Me._zz_4)
        Me._z_5.Controls.Add(Me.ContratACSTpSocialAMO)
        Me._z_5.Controls.Add(Me.T_CSR)
        Me._z_5.Controls.Add(Me.Label19)
        Me.z.SetIndex(Me._z_5, CType(5, Short))
        Me._z_5.Location = New System.Drawing.Point(8, 18)
        Me._z_5.Size = New System.Drawing.Size(336, 186)
        Me._z_5.Name = "_z_5"
        Me._z_5.Text = "CMU - ACS - CSS"
        ' tident_cmu
        Me.tident_cmu.Location = New System.Drawing.Point(138, 18)
        Me.tident_cmu.Size = New System.Drawing.Size(150, 20)
        Me.tident_cmu.Name = "tident_cmu"
        Me.ToolTip1.SetToolTip(Me.tident_cmu, "Identifiant CMU")
        ' date_fin_cmu
        Me.date_fin_cmu.Location = New System.Drawing.Point(138, 44)
        Me.date_fin_cmu.Size = New System.Drawing.Size(150, 20)
        Me.date_fin_cmu.Name = "date_fin_cmu"
        Me.ToolTip1.SetToolTip(Me.date_fin_cmu, "Fin de droits CMU")
        ' camc
        Me.camc.Location = New System.Drawing.Point(138, 70)
        Me.camc.Size = New System.Drawing.Size(190, 21)
        Me.camc.Name = "camc"
        Me.ToolTip1.SetToolTip(Me.camc, "Organisme")
        ' _BForceCmuMutuelle_0
        Me.BForceCmuMutuelle.SetIndex(Me._BForceCmuMutuelle_0, CType(0, Short))
        Me._BForceCmuMutuelle_0.Location = New System.Drawing.Point(8, 122)
        Me._BForceCmuMutuelle_0.Size = New System.Drawing.Size(70, 24)
        Me._BForceCmuMutuelle_0.Name = "_BForceCmuMutuelle_0"
        Me._BForceCmuMutuelle_0.Text = "CMU"
        ' _BForceCmuMutuelle_1
        Me.BForceCmuMutuelle.SetIndex(Me._BForceCmuMutuelle_1, CType(1, Short))
        Me._BForceCmuMutuelle_1.Location = New System.Drawing.Point(84, 122)
        Me._BForceCmuMutuelle_1.Size = New System.Drawing.Size(70, 24)
        Me._BForceCmuMutuelle_1.Name = "_BForceCmuMutuelle_1"
        Me._BForceCmuMutuelle_1.Text = "ACS"
        ' _BForceCmuMutuelle_2
        Me.BForceCmuMutuelle.SetIndex(Me._BForceCmuMutuelle_2, CType(2, Short))
        Me._BForceCmuMutuelle_2.Location = New System.Drawing.Point(160, 122)
        Me._BForceCmuMutuelle_2.Size = New System.Drawing.Size(76, 24)
        Me._BForceCmuMutuelle_2.Name = "_BForceCmuMutuelle_2"
        Me._BForceCmuMutuelle_2.Text = "Mutuelle"
        ' _zz_27
        Me.zz.SetIndex(Me._zz_27, CType(27, Short))
        Me._zz_27.Location = New System.Drawing.Point(8, 72)
        Me._zz_27.Size = New System.Drawing.Size(126, 17)
        Me._zz_27.Name = "_zz_27"
        Me._zz_27.Text = "Organisme"
        ' _zz_26
        Me.zz.SetIndex(Me._zz_26, CType(26, Short))
        Me._zz_26.Location = New System.Drawing.Point(8, 46)
        Me._zz_26.Size = New System.Drawing.Size(126, 17)
        Me._zz_26.Name = "_zz_26"
        Me._zz_26.Text = "Fin de droits CMU"
        ' _zz_4
        Me.zz.SetIndex(Me._zz_4, CType(4, Short))
        Me._zz_4.Location = New System.Drawing.Point(8, 20)
        Me._zz_4.Size = New System.Drawing.Size(126, 17)
        Me._zz_4.Name = "_zz_4"
        Me._zz_4.Text = "Identifiant CMU"
        ' ContratACSTpSocialAMO
        Me.ContratACSTpSocialAMO.Location = New System.Drawing.Point(8, 150)
        Me.ContratACSTpSocialAMO.Size = New System.Drawing.Size(269, 20)
        Me.ContratACSTpSocialAMO.Name = "ContratACSTpSocialAMO"
        Me.ContratACSTpSocialAMO.Text = "Contrat ACS tiers payant social AMO"
        ' T_CSR
        Me.T_CSR.Location = New System.Drawing.Point(138, 96)
        Me.T_CSR.Size = New System.Drawing.Size(150, 20)
        Me.T_CSR.Name = "T_CSR"
        Me.ToolTip1.SetToolTip(Me.T_CSR, "CSR")
        ' Label19
        Me.Label19.Location = New System.Drawing.Point(8, 98)
        Me.Label19.Size = New System.Drawing.Size(126, 17)
        Me.Label19.Name = "Label19"
        Me.Label19.Text = "CSR"
        ' FrAMC
        Me.FrAMC.Controls.Add(Me.TcontratSP)
        Me.FrAMC.Controls.Add(Me.Tidhote)
        Me.FrAMC.Controls.Add(Me.Troutage)
        Me.FrAMC.Controls.Add(Me.Tdomaine)
        Me.FrAMC.Controls.Add(Me.TTypeContrat)
        Me.FrAMC.Controls.Add(Me.TdatedebutAMC)
        Me.FrAMC.Controls.Add(Me.TIdassure)
        Me.FrAMC.Controls.Add(Me.t_ident_mutuelle)
        Me.FrAMC.Controls.Add(Me.cindic)
        Me.FrAMC.Controls.Add(Me.Ctypeservice)
        Me.FrAMC.Controls.Add(Me.tservice)
        Me.FrAMC.Controls.Add(Me.cSTS)
        Me.FrAMC.Controls.Add(Me.TcompEDI)
        Me.FrAMC.Controls.Add(Me.Tnumadherent)
        Me.FrAMC.Controls.Add(Me.TdatefinAMC)
        Me.FrAMC.Controls.Add(Me.AMC)
        Me.FrAMC.Controls.Add(Me.LabAME)
        Me.FrAMC.Controls.Add(Me.labcontartSP)
        Me.FrAMC.Controls.Add(Me._l_ident_mutuelle_5)
        Me.FrAMC.Controls.Add(Me._l_ident_mutuelle_4)
        Me.FrAMC.Controls.Add(Me._l_ident_mutuelle_6)
        Me.FrAMC.Controls.Add(Me._zz_2)
        Me.FrAMC.Controls.Add(Me._zz_25)
        Me.FrAMC.Controls.Add(Me._l_ident_mutuelle_7)
        Me.FrAMC.Controls.Add(Me._l_ident_mutuelle_1)
        Me.FrAMC.Controls.Add(Me._Label2_2)
        Me.FrAMC.Controls.Add(Me._Label2_3)
        Me.FrAMC.Controls.Add(Me._l_ident_mutuelle_0)
        Me.FrAMC.Controls.Add(Me._Label2_4)
        Me.FrAMC.Controls.Add(Me._l_ident_mutuelle_2)
        Me.FrAMC.Controls.Add(Me._l_ident_mutuelle_3)
        Me.FrAMC.Controls.Add(Me._zz_0)
        Me.FrAMC.Location = New System.Drawing.Point(350, 18)
        Me.FrAMC.Size = New System.Drawing.Size(336, 472)
        Me.FrAMC.Name = "FrAMC"
        Me.FrAMC.Text = "Contrat complémentaire"
        ' TcontratSP
        Me.TcontratSP.Location = New System.Drawing.Point(138, 18)
        Me.TcontratSP.Size = New System.Drawing.Size(150, 20)
        Me.TcontratSP.Name = "TcontratSP"
        Me.ToolTip1.SetToolTip(Me.TcontratSP, "Contrat")
        ' Tidhote
        Me.Tidhote.Location = New System.Drawing.Point(138, 44)
        Me.Tidhote.Size = New System.Drawing.Size(150, 20)
        Me.Tidhote.Name = "Tidhote"
        Me.ToolTip1.SetToolTip(Me.Tidhote, "Hôte")
        ' Troutage
        Me.Troutage.Location = New System.Drawing.Point(138, 70)
        Me.Troutage.Size = New System.Drawing.Size(150, 20)
        Me.Troutage.Name = "Troutage"
        Me.ToolTip1.SetToolTip(Me.Troutage, "Routage")
        ' Tdomaine
        Me.Tdomaine.Location = New System.Drawing.Point(138, 96)
        Me.Tdomaine.Size = New System.Drawing.Size(150, 20)
        Me.Tdomaine.Name = "Tdomaine"
        Me.ToolTip1.SetToolTip(Me.Tdomaine, "Domaine")
        ' TTypeContrat
        Me.TTypeContrat.Location = New System.Drawing.Point(138, 122)
        Me.TTypeContrat.Size = New System.Drawing.Size(150, 20)
        Me.TTypeContrat.Name = "TTypeContrat"
        Me.ToolTip1.SetToolTip(Me.TTypeContrat, "Type de contrat")
        ' TdatedebutAMC
        Me.TdatedebutAMC.Location = New System.Drawing.Point(138, 148)
        Me.TdatedebutAMC.Size = New System.Drawing.Size(150, 20)
        Me.TdatedebutAMC.Name = "TdatedebutAMC"
        Me.ToolTip1.SetToolTip(Me.TdatedebutAMC, "Début des droits")
        ' TIdassure
        Me.TIdassure.Location = New System.Drawing.Point(138, 174)
        Me.TIdassure.Size = New System.Drawing.Size(150, 20)
        Me.TIdassure.Name = "TIdassure"
        Me.ToolTip1.SetToolTip(Me.TIdassure, "N° d'assuré AMC")
        ' t_ident_mutuelle
        Me.t_ident_mutuelle.Location = New System.Drawing.Point(138, 200)
        Me.t_ident_mutuelle.Size = New System.Drawing.Size(150, 20)
        Me.t_ident_mutuelle.Name = "t_ident_mutuelle"
        Me.ToolTip1.SetToolTip(Me.t_ident_mutuelle, "N° organisme")
        ' cindic
        Me.cindic.Location = New System.Drawing.Point(138, 226)
        Me.cindic.Size = New System.Drawing.Size(190, 21)
        Me.cindic.Name = "cindic"
        Me.ToolTip1.SetToolTip(Me.cindic, "Indicateur")
        ' Ctypeservice
        Me.Ctypeservice.Location = New System.Drawing.Point(138, 252)
        Me.Ctypeservice.Size = New System.Drawing.Size(190, 21)
        Me.Ctypeservice.Name = "Ctypeservice"
        Me.ToolTip1.SetToolTip(Me.Ctypeservice, "Type de service")
        ' tservice
        Me.tservice.Location = New System.Drawing.Point(138, 278)
        Me.tservice.Size = New System.Drawing.Size(150, 20)
        Me.tservice.Name = "tservice"
        Me.ToolTip1.SetToolTip(Me.tservice, "Service")
        ' cSTS
        Me.cSTS.Location = New System.Drawing.Point(138, 304)
        Me.cSTS.Size = New System.Drawing.Size(190, 21)
        Me.cSTS.Name = "cSTS"
        Me.ToolTip1.SetToolTip(Me.cSTS, "Code STS")
        ' TcompEDI
        Me.TcompEDI.Location = New System.Drawing.Point(138, 330)
        Me.TcompEDI.Size = New System.Drawing.Size(150, 20)
        Me.TcompEDI.Name = "TcompEDI"
        Me.ToolTip1.SetToolTip(Me.TcompEDI, "Complément EDI")
        ' Tnumadherent
        Me.Tnumadherent.Location = New System.Drawing.Point(138, 356)
        Me.Tnumadherent.Size = New System.Drawing.Size(150, 20)
        Me.Tnumadherent.Name = "Tnumadherent"
        Me.ToolTip1.SetToolTip(Me.Tnumadherent, "N° d'adhérent")
        ' TdatefinAMC
        Me.TdatefinAMC.Location = New System.Drawing.Point(138, 382)
        Me.TdatefinAMC.Size = New System.Drawing.Size(150, 20)
        Me.TdatefinAMC.Name = "TdatefinAMC"
        Me.ToolTip1.SetToolTip(Me.TdatefinAMC, "Fin des droits")
        ' AMC
        Me.AMC.Location = New System.Drawing.Point(8, 408)
        Me.AMC.Size = New System.Drawing.Size(122, 20)
        Me.AMC.Name = "AMC"
        Me.AMC.Text = "Complémentaire"
        ' LabAME
        Me.LabAME.Location = New System.Drawing.Point(136, 408)
        Me.LabAME.Size = New System.Drawing.Size(130, 17)
        Me.LabAME.Name = "LabAME"
        Me.LabAME.Text = ""
        ' labcontartSP
        Me.labcontartSP.Location = New System.Drawing.Point(8, 436)
        Me.labcontartSP.Size = New System.Drawing.Size(130, 17)
        Me.labcontartSP.Name = "labcontartSP"
        Me.labcontartSP.Text = ""
        ' _l_ident_mutuelle_5
        Me.l_ident_mutuelle.SetIndex(Me._l_ident_mutuelle_5, CType(5, Short))
        Me._l_ident_mutuelle_5.Location = New System.Drawing.Point(8, 150)
        Me._l_ident_mutuelle_5.Size = New System.Drawing.Size(126, 17)
        Me._l_ident_mutuelle_5.Name = "_l_ident_mutuelle_5"
        Me._l_ident_mutuelle_5.Text = "Début des droits"
        ' _l_ident_mutuelle_4
        Me.l_ident_mutuelle.SetIndex(Me._l_ident_mutuelle_4, CType(4, Short))
        Me._l_ident_mutuelle_4.Location = New System.Drawing.Point(8, 124)
        Me._l_ident_mutuelle_4.Size = New System.Drawing.Size(126, 17)
        Me._l_ident_mutuelle_4.Name = "_l_ident_mutuelle_4"
        Me._l_ident_mutuelle_4.Text = "Type de contrat"
        ' _l_ident_mutuelle_6
        Me.l_ident_mutuelle.SetIndex(Me._l_ident_mutuelle_6, CType(6, Short))
        Me._l_ident_mutuelle_6.Location = New System.Drawing.Point(8, 176)
        Me._l_ident_mutuelle_6.Size = New System.Drawing.Size(126, 17)
        Me._l_ident_mutuelle_6.Name = "_l_ident_mutuelle_6"
        Me._l_ident_mutuelle_6.Text = "N° d'assuré AMC"
        ' _zz_2
        Me.zz.SetIndex(Me._zz_2, CType(2, Short))
        Me._zz_2.Location = New System.Drawing.Point(8, 254)
        Me._zz_2.Size = New System.Drawing.Size(126, 17)
        Me._zz_2.Name = "_zz_2"
        Me._zz_2.Text = "Type de service"
        ' _zz_25
        Me.zz.SetIndex(Me._zz_25, CType(25, Short))
        Me._zz_25.Location = New System.Drawing.Point(8, 280)
        Me._zz_25.Size = New System.Drawing.Size(126, 17)
        Me._zz_25.Name = "_zz_25"
        Me._zz_25.Text = "Service"
        ' _l_ident_mutuelle_7
        Me.l_ident_mutuelle.SetIndex(Me._l_ident_mutuelle_7, CType(7, Short))
        Me._l_ident_mutuelle_7.Location = New System.Drawing.Point(8, 202)
        Me._l_ident_mutuelle_7.Size = New System.Drawing.Size(126, 17)
        Me._l_ident_mutuelle_7.Name = "_l_ident_mutuelle_7"
        Me._l_ident_mutuelle_7.Text = "N° organisme"
        ' _l_ident_mutuelle_1
        Me.l_ident_mutuelle.SetIndex(Me._l_ident_mutuelle_1, CType(1, Short))
        Me._l_ident_mutuelle_1.Location = New System.Drawing.Point(8, 46)
        Me._l_ident_mutuelle_1.Size = New System.Drawing.Size(126, 17)
        Me._l_ident_mutuelle_1.Name = "_l_ident_mutuelle_1"
        Me._l_ident_mutuelle_1.Text = "Hôte"
        ' _Label2_2
        Me.Label2.SetIndex(Me._Label2_2, CType(2, Short))
        Me._Label2_2.Location = New System.Drawing.Point(8, 306)
        Me._Label2_2.Size = New System.Drawing.Size(126, 17)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.Text = "Code STS"
        ' _Label2_3
        Me.Label2.SetIndex(Me._Label2_3, CType(3, Short))
        Me._Label2_3.Location = New System.Drawing.Point(8, 332)
        Me._Label2_3.Size = New System.Drawing.Size(126, 17)
        Me._Label2_3.Name = "_Label2_3"
        Me._Label2_3.Text = "Complément EDI"
        ' _l_ident_mutuelle_0
        Me.l_ident_mutuelle.SetIndex(Me._l_ident_mutuelle_0, CType(0, Short))
        Me._l_ident_mutuelle_0.Location = New System.Drawing.Point(8, 20)
        Me._l_ident_mutuelle_0.Size = New System.Drawing.Size(126, 17)
        Me._l_ident_mutuelle_0.Name = "_l_ident_mutuelle_0"
        Me._l_ident_mutuelle_0.Text = "Contrat"
        ' _Label2_4
        Me.Label2.SetIndex(Me._Label2_4, CType(4, Short))
        Me._Label2_4.Location = New System.Drawing.Point(8, 358)
        Me._Label2_4.Size = New System.Drawing.Size(126, 17)
        Me._Label2_4.Name = "_Label2_4"
        Me._Label2_4.Text = "N° d'adhérent"
        ' _l_ident_mutuelle_2
        Me.l_ident_mutuelle.SetIndex(Me._l_ident_mutuelle_2, CType(2, Short))
        Me._l_ident_mutuelle_2.Location = New System.Drawing.Point(8, 72)
        Me._l_ident_mutuelle_2.Size = New System.Drawing.Size(126, 17)
        Me._l_ident_mutuelle_2.Name = "_l_ident_mutuelle_2"
        Me._l_ident_mutuelle_2.Text = "Routage"
        ' _l_ident_mutuelle_3
        Me.l_ident_mutuelle.SetIndex(Me._l_ident_mutuelle_3, CType(3, Short))
        Me._l_ident_mutuelle_3.Location = New System.Drawing.Point(8, 98)
        Me._l_ident_mutuelle_3.Size = New System.Drawing.Size(126, 17)
        Me._l_ident_mutuelle_3.Name = "_l_ident_mutuelle_3"
        Me._l_ident_mutuelle_3.Text = "Domaine"
        ' _zz_0
        Me.zz.SetIndex(Me._zz_0, CType(0, Short))
        Me._zz_0.Location = New System.Drawing.Point(8, 228)
        Me._zz_0.Size = New System.Drawing.Size(126, 17)
        Me._zz_0.Name = "_zz_0"
        Me._zz_0.Text = "Indicateur"
        ' lamc
        Me.lamc.Controls.Add(Me.cmutuelle)
        Me.lamc.Controls.Add(Me.cpieceAMC)
        Me.lamc.Controls.Add(Me._droits_amc_1)
        Me.lamc.Controls.Add(Me.force_dateAMC)
        Me.lamc.Controls.Add(Me.checkconv)
        Me.lamc.Controls.Add(Me.bConv)
        Me.lamc.Controls.Add(Me.bblocAMC)
        Me.lamc.Controls.Add(Me.bRegroupe)
        Me.lamc.Controls.Add(Me._Label2_1)
        Me.lamc.Controls.Add(Me.Label3)
        Me.lamc.Controls.Add(Me.htp)
        Me.lamc.Location = New System.Drawing.Point(8, 496)
        Me.lamc.Size = New System.Drawing.Size(336, 162)
        Me.lamc.Name = "lamc"
        Me.lamc.Text = "Assurance maladie complémentaire"
        ' cmutuelle
        Me.cmutuelle.Location = New System.Drawing.Point(138, 18)
        Me.cmutuelle.Size = New System.Drawing.Size(190, 21)
        Me.cmutuelle.Name = "cmutuelle"
        Me.ToolTip1.SetToolTip(Me.cmutuelle, "Mutuelle")
        ' cpieceAMC
        Me.cpieceAMC.Location = New System.Drawing.Point(138, 44)
        Me.cpieceAMC.Size = New System.Drawing.Size(190, 21)
        Me.cpieceAMC.Name = "cpieceAMC"
        Me.ToolTip1.SetToolTip(Me.cpieceAMC, "Pièce présentée")
        ' _droits_amc_1
        Me.droits_amc.SetIndex(Me._droits_amc_1, CType(1, Short))
        Me._droits_amc_1.Location = New System.Drawing.Point(8, 70)
        Me._droits_amc_1.Size = New System.Drawing.Size(150, 20)
        Me._droits_amc_1.Name = "_droits_amc_1"
        Me._droits_amc_1.Text = "Droits AMC ouverts"
        ' force_dateAMC
        Me.force_dateAMC.Location = New System.Drawing.Point(164, 70)
        Me.force_dateAMC.Size = New System.Drawing.Size(136, 20)
        Me.force_dateAMC.Name = "force_dateAMC"
        Me.force_dateAMC.Text = "Forcer les dates"
        ' checkconv
        Me.checkconv.Location = New System.Drawing.Point(8, 98)
        Me.checkconv.Size = New System.Drawing.Size(94, 20)
        Me.checkconv.Name = "checkconv"
        Me.checkconv.Text = "Convention"
        ' bConv
        Me.bConv.Location = New System.Drawing.Point(108, 98)
        Me.bConv.Size = New System.Drawing.Size(97, 24)
        Me.bConv.Name = "bConv"
        Me.bConv.Text = "Conventions"
        ' bblocAMC
        Me.bblocAMC.Location = New System.Drawing.Point(211, 98)
        Me.bblocAMC.Size = New System.Drawing.Size(76, 24)
        Me.bblocAMC.Name = "bblocAMC"
        Me.bblocAMC.Text = "Bloc AMC"
        ' bRegroupe
        Me.bRegroupe.Location = New System.Drawing.Point(8, 126)
        Me.bRegroupe.Size = New System.Drawing.Size(104, 24)
        Me.bRegroupe.Name = "bRegroupe"
        Me.bRegroupe.Text = "Regroupement"
        ' _Label2_1
        Me.Label2.SetIndex(Me._Label2_1, CType(1, Short))
        Me._Label2_1.Location = New System.Drawing.Point(8, 20)
        Me._Label2_1.Size = New System.Drawing.Size(126, 17)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.Text = "Mutuelle"
        ' Label3
        Me.Label3.Location = New System.Drawing.Point(8, 46)
        Me.Label3.Size = New System.Drawing.Size(126, 17)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "Pièce présentée"
        ' htp
        Me.htp.Location = New System.Drawing.Point(118, 126)
        Me.htp.Size = New System.Drawing.Size(143, 20)
        Me.htp.Name = "htp"
        Me.htp.Text = "Hors tiers payant"
        ' GroupBox1
        Me.GroupBox1.Controls.Add(Me.ACSA_TPCoordonne)
        Me.GroupBox1.Controls.Add(Me.ACSA_TopM)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.ACSC_TPCoordonne)
        Me.GroupBox1.Controls.Add(Me.ACSC_TopM)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.ACSB_TPCoordonne)
        Me.GroupBox1.Controls.Add(Me.ACSB_TopM)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.SortantDeCMU)
        Me.GroupBox1.Location = New System.Drawing.Point(350, 496)
        Me.GroupBox1.Size = New System.Drawing.Size(374, 166)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Text = "CMU / ACS"
        ' ACSA_TPCoordonne
        Me.ACSA_TPCoordonne.Location = New System.Drawing.Point(144, 46)
        Me.ACSA_TPCoordonne.Size = New System.Drawing.Size(146, 24)
        Me.ACSA_TPCoordonne.Name = "ACSA_TPCoordonne"
        Me.ACSA_TPCoordonne.Text = "ACS A TP coordonné"
        ' ACSA_TopM
        Me.ACSA_TopM.Location = New System.Drawing.Point(8, 74)
        Me.ACSA_TopM.Size = New System.Drawing.Size(97, 24)
        Me.ACSA_TopM.Name = "ACSA_TopM"
        Me.ACSA_TopM.Text = "ACS A top M"
        ' Label9
        Me.Label9.Location = New System.Drawing.Point(8, 18)
        Me.Label9.Size = New System.Drawing.Size(130, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = ""
        ' ACSC_TPCoordonne
        Me.ACSC_TPCoordonne.Location = New System.Drawing.Point(111, 74)
        Me.ACSC_TPCoordonne.Size = New System.Drawing.Size(146, 24)
        Me.ACSC_TPCoordonne.Name = "ACSC_TPCoordonne"
        Me.ACSC_TPCoordonne.Text = "ACS C TP coordonné"
        ' ACSC_TopM
        Me.ACSC_TopM.Location = New System.Drawing.Point(263, 74)
        Me.ACSC_TopM.Size = New System.Drawing.Size(97, 24)
        Me.ACSC_TopM.Name = "ACSC_TopM"
        Me.ACSC_TopM.Text = "ACS C top M"
        ' Label8
        Me.Label8.Location = New System.Drawing.Point(144, 18)
        Me.Label8.Size = New System.Drawing.Size(130, 17)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = ""
        ' ACSB_TPCoordonne
        Me.ACSB_TPCoordonne.Location = New System.Drawing.Point(8, 102)
        Me.ACSB_TPCoordonne.Size = New System.Drawing.Size(146, 24)
        Me.ACSB_TPCoordonne.Name = "ACSB_TPCoordonne"
        Me.ACSB_TPCoordonne.Text = "ACS B TP coordonné"
        ' ACSB_TopM
        Me.ACSB_TopM.Location = New System.Drawing.Point(160, 102)
        Me.ACSB_TopM.Size = New System.Drawing.Size(97, 24)
        Me.ACSB_TopM.Name = "ACSB_TopM"
        Me.ACSB_TopM.Text = "ACS B top M"
        ' Label7
        Me.Label7.Location = New System.Drawing.Point(8, 46)
        Me.Label7.Size = New System.Drawing.Size(130, 17)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = ""
        ' SortantDeCMU
        Me.SortantDeCMU.Location = New System.Drawing.Point(8, 130)
        Me.SortantDeCMU.Size = New System.Drawing.Size(118, 24)
        Me.SortantDeCMU.Name = "SortantDeCMU"
        Me.SortantDeCMU.Text = "Sortant de CMU"
        ' _tabSesam_TabPage3
        Me._tabSesam_TabPage3.Controls.Add(Me._z_6)
        Me._tabSesam_TabPage3.Name = "_tabSesam_TabPage3"
        Me._tabSesam_TabPage3.Text = "Parcours de soins"
        Me._tabSesam_TabPage3.AutoScroll = True
        Me._tabSesam_TabPage3.UseVisualStyleBackColor = True
        ' _z_6
        Me._z_6.Controls.Add(Me.x)
        Me._z_6.Controls.Add(Me.SSFrame5)
        Me._z_6.Controls.Add(Me._SSFrame2_0)
        Me._z_6.Controls.Add(Me.FrParcours)
        Me._z_6.Controls.Add(Me.FrParcoursExt)
        Me.z.SetIndex(Me._z_6, CType(6, Short))
        Me._z_6.Location = New System.Drawing.Point(4, 4)
        Me._z_6.Size = New System.Drawing.Size(760, 708)
        Me._z_6.Name = "_z_6"
        Me._z_6.Text = ""
        ' x
        Me.x.Controls.Add(Me.medecin_carnet)
        Me.x.Controls.Add(Me.carnet_caisse)
        Me.x.Controls.Add(Me.Date_synthese)
        Me.x.Controls.Add(Me.date_envoi)
        Me.x.Controls.Add(Me._tdate_0)
        Me.x.Controls.Add(Me._tdate_1)
        Me.x.Controls.Add(Me._tdate_2)
        Me.x.Controls.Add(Me._tdate_3)
        Me.x.Controls.Add(Me._zz_19)
        Me.x.Controls.Add(Me._zz_20)
        Me.x.Controls.Add(Me._zz_22)
        Me.x.Controls.Add(Me._zz_23)
        Me.x.Location = New System.Drawing.Point(8, 18)
        Me.x.Size = New System.Drawing.Size(336, 234)
        Me.x.Name = "x"
        Me.x.Text = "Carnet de santé"
        ' medecin_carnet
        Me.medecin_carnet.Location = New System.Drawing.Point(138, 18)
        Me.medecin_carnet.Size = New System.Drawing.Size(190, 21)
        Me.medecin_carnet.Name = "medecin_carnet"
        Me.ToolTip1.SetToolTip(Me.medecin_carnet, "Médecin référent")
        ' carnet_caisse
        Me.carnet_caisse.Location = New System.Drawing.Point(138, 44)
        Me.carnet_caisse.Size = New System.Drawing.Size(190, 21)
        Me.carnet_caisse.Name = "carnet_caisse"
        Me.ToolTip1.SetToolTip(Me.carnet_caisse, "Caisse")
        ' Date_synthese
        Me.Date_synthese.Location = New System.Drawing.Point(138, 70)
        Me.Date_synthese.Size = New System.Drawing.Size(150, 20)
        Me.Date_synthese.Name = "Date_synthese"
        Me.ToolTip1.SetToolTip(Me.Date_synthese, "Date de synthèse")
        ' date_envoi
        Me.date_envoi.Location = New System.Drawing.Point(138, 96)
        Me.date_envoi.Size = New System.Drawing.Size(150, 20)
        Me.date_envoi.Name = "date_envoi"
        Me.ToolTip1.SetToolTip(Me.date_envoi, "Date d'envoi")
        ' _tdate_0
        Me.tdate.SetIndex(Me._tdate_0, CType(0, Short))
        Me._tdate_0.Location = New System.Drawing.Point(138, 122)
        Me._tdate_0.Size = New System.Drawing.Size(150, 20)
        Me._tdate_0.Name = "_tdate_0"
        Me.ToolTip1.SetToolTip(Me._tdate_0, "Date 1")
        ' _tdate_1
        Me.tdate.SetIndex(Me._tdate_1, CType(1, Short))
        Me._tdate_1.Location = New System.Drawing.Point(138, 148)
        Me._tdate_1.Size = New System.Drawing.Size(150, 20)
        Me._tdate_1.Name = "_tdate_1"
        Me.ToolTip1.SetToolTip(Me._tdate_1, "Date 2")
        ' _tdate_2
        Me.tdate.SetIndex(Me._tdate_2, CType(2, Short))
        Me._tdate_2.Location = New System.Drawing.Point(138, 174)
        Me._tdate_2.Size = New System.Drawing.Size(150, 20)
        Me._tdate_2.Name = "_tdate_2"
        Me.ToolTip1.SetToolTip(Me._tdate_2, "Date 3")
        ' _tdate_3
        Me.tdate.SetIndex(Me._tdate_3, CType(3, Short))
        Me._tdate_3.Location = New System.Drawing.Point(138, 200)
        Me._tdate_3.Size = New System.Drawing.Size(150, 20)
        Me._tdate_3.Name = "_tdate_3"
        Me.ToolTip1.SetToolTip(Me._tdate_3, "Date 4")
        ' _zz_19
        Me.zz.SetIndex(Me._zz_19, CType(19, Short))
        Me._zz_19.Location = New System.Drawing.Point(8, 20)
        Me._zz_19.Size = New System.Drawing.Size(126, 17)
        Me._zz_19.Name = "_zz_19"
        Me._zz_19.Text = "Médecin référent"
        ' _zz_20
        Me.zz.SetIndex(Me._zz_20, CType(20, Short))
        Me._zz_20.Location = New System.Drawing.Point(8, 46)
        Me._zz_20.Size = New System.Drawing.Size(126, 17)
        Me._zz_20.Name = "_zz_20"
        Me._zz_20.Text = "Caisse"
        ' _zz_22
        Me.zz.SetIndex(Me._zz_22, CType(22, Short))
        Me._zz_22.Location = New System.Drawing.Point(8, 72)
        Me._zz_22.Size = New System.Drawing.Size(126, 17)
        Me._zz_22.Name = "_zz_22"
        Me._zz_22.Text = "Date de synthèse"
        ' _zz_23
        Me.zz.SetIndex(Me._zz_23, CType(23, Short))
        Me._zz_23.Location = New System.Drawing.Point(8, 98)
        Me._zz_23.Size = New System.Drawing.Size(126, 17)
        Me._zz_23.Name = "_zz_23"
        Me._zz_23.Text = "Date d'envoi"
        ' SSFrame5
        Me.SSFrame5.Controls.Add(Me._tdate_7)
        Me.SSFrame5.Controls.Add(Me._tdate_6)
        Me.SSFrame5.Controls.Add(Me._tdate_5)
        Me.SSFrame5.Controls.Add(Me._tdate_4)
        Me.SSFrame5.Controls.Add(Me._zz_10)
        Me.SSFrame5.Controls.Add(Me._zz_17)
        Me.SSFrame5.Controls.Add(Me._zz_21)
        Me.SSFrame5.Controls.Add(Me._zz_16)
        Me.SSFrame5.Location = New System.Drawing.Point(350, 18)
        Me.SSFrame5.Size = New System.Drawing.Size(296, 130)
        Me.SSFrame5.Name = "SSFrame5"
        Me.SSFrame5.Text = "Dates suivantes"
        ' _tdate_7
        Me.tdate.SetIndex(Me._tdate_7, CType(7, Short))
        Me._tdate_7.Location = New System.Drawing.Point(138, 96)
        Me._tdate_7.Size = New System.Drawing.Size(150, 20)
        Me._tdate_7.Name = "_tdate_7"
        Me.ToolTip1.SetToolTip(Me._tdate_7, "Date 8")
        ' _tdate_6
        Me.tdate.SetIndex(Me._tdate_6, CType(6, Short))
        Me._tdate_6.Location = New System.Drawing.Point(138, 70)
        Me._tdate_6.Size = New System.Drawing.Size(150, 20)
        Me._tdate_6.Name = "_tdate_6"
        Me.ToolTip1.SetToolTip(Me._tdate_6, "Date 7")
        ' _tdate_5
        Me.tdate.SetIndex(Me._tdate_5, CType(5, Short))
        Me._tdate_5.Location = New System.Drawing.Point(138, 44)
        Me._tdate_5.Size = New System.Drawing.Size(150, 20)
        Me._tdate_5.Name = "_tdate_5"
        Me.ToolTip1.SetToolTip(Me._tdate_5, "Date 6")
        ' _tdate_4
        Me.tdate.SetIndex(Me._tdate_4, CType(4, Short))
        Me._tdate_4.Location = New System.Drawing.Point(138, 18)
        Me._tdate_4.Size = New System.Drawing.Size(150, 20)
        Me._tdate_4.Name = "_tdate_4"
        Me.ToolTip1.SetToolTip(Me._tdate_4, "Date 5")
        ' _zz_10
        Me.zz.SetIndex(Me._zz_10, CType(10, Short))
        Me._zz_10.Location = New System.Drawing.Point(8, 20)
        Me._zz_10.Size = New System.Drawing.Size(126, 17)
        Me._zz_10.Name = "_zz_10"
        Me._zz_10.Text = "Date 5"
        ' _zz_17
        Me.zz.SetIndex(Me._zz_17, CType(17, Short))
        Me._zz_17.Location = New System.Drawing.Point(8, 72)
        Me._zz_17.Size = New System.Drawing.Size(126, 17)
        Me._zz_17.Name = "_zz_17"
        Me._zz_17.Text = "Date 7"
        ' _zz_21
        Me.zz.SetIndex(Me._zz_21, CType(21, Short))
        Me._zz_21.Location = New System.Drawing.Point(8, 98)
        Me._zz_21.Size = New System.Drawing.Size(126, 17)
        Me._zz_21.Name = "_zz_21"
        Me._zz_21.Text = "Date 8"
        ' _zz_16
        Me.zz.SetIndex(Me._zz_16, CType(16, Short))
        Me._zz_16.Location = New System.Drawing.Point(8, 46)
        Me._zz_16.Size = New System.Drawing.Size(126, 17)
        Me._zz_16.Name = "_zz_16"
        Me._zz_16.Text = "Date 6"
        ' _SSFrame2_0
        Me._SSFrame2_0.Controls.Add(Me._zz_7)
        Me._SSFrame2_0.Controls.Add(Me._zz_8)
        Me._SSFrame2_0.Controls.Add(Me._zz_9)
        Me._SSFrame2_0.Controls.Add(Me._zz_18)
        Me.SSFrame2.SetIndex(Me._SSFrame2_0, CType(0, Short))
        Me._SSFrame2_0.Location = New System.Drawing.Point(8, 258)
        Me._SSFrame2_0.Size = New System.Drawing.Size(288, 82)
        Me._SSFrame2_0.Name = "_SSFrame2_0"
        Me._SSFrame2_0.Text = ""
        ' _zz_7
        Me.zz.SetIndex(Me._zz_7, CType(7, Short))
        Me._zz_7.Location = New System.Drawing.Point(8, 18)
        Me._zz_7.Size = New System.Drawing.Size(130, 17)
        Me._zz_7.Name = "_zz_7"
        Me._zz_7.Text = ""
        ' _zz_8
        Me.zz.SetIndex(Me._zz_8, CType(8, Short))
        Me._zz_8.Location = New System.Drawing.Point(144, 18)
        Me._zz_8.Size = New System.Drawing.Size(130, 17)
        Me._zz_8.Name = "_zz_8"
        Me._zz_8.Text = ""
        ' _zz_9
        Me.zz.SetIndex(Me._zz_9, CType(9, Short))
        Me._zz_9.Location = New System.Drawing.Point(8, 46)
        Me._zz_9.Size = New System.Drawing.Size(130, 17)
        Me._zz_9.Name = "_zz_9"
        Me._zz_9.Text = ""
        ' _zz_18
        Me.zz.SetIndex(Me._zz_18, CType(18, Short))
        Me._zz_18.Location = New System.Drawing.Point(144, 46)
        Me._zz_18.Size = New System.Drawing.Size(130, 17)
        Me._zz_18.Name = "_zz_18"
        Me._zz_18.Text = ""
        ' FrParcours
        Me.FrParcours.Controls.Add(Me.CheckNon)
        Me.FrParcours.Controls.Add(Me.CheckOui)
        Me.FrParcours.Controls.Add(Me._ChoixParcours_10)
        Me.FrParcours.Controls.Add(Me._ChoixParcours_9)
        Me.FrParcours.Controls.Add(Me._ChoixParcours_4)
        Me.FrParcours.Controls.Add(Me._ChoixParcours_3)
        Me.FrParcours.Controls.Add(Me._ChoixParcours_7)
        Me.FrParcours.Controls.Add(Me._ChoixParcours_8)
        Me.FrParcours.Controls.Add(Me._ChoixParcours_6)
        Me.FrParcours.Controls.Add(Me._ChoixParcours_5)
        Me.FrParcours.Controls.Add(Me._ChoixParcours_2)
        Me.FrParcours.Controls.Add(Me._ChoixParcours_1)
        Me.FrParcours.Controls.Add(Me.BtnDeclaration)
        Me.FrParcours.Controls.Add(Me._ChoixParcours_11)
        Me.FrParcours.Location = New System.Drawing.Point(302, 258)
        Me.FrParcours.Size = New System.Drawing.Size(356, 250)
        Me.FrParcours.Name = "FrParcours"
        Me.FrParcours.Text = "Parcours de soins"
        ' CheckNon
        Me.CheckNon.Location = New System.Drawing.Point(8, 18)
        Me.CheckNon.Size = New System.Drawing.Size(185, 20)
        Me.CheckNon.Name = "CheckNon"
        Me.CheckNon.Text = "Pas de médecin traitant"
        ' CheckOui
        Me.CheckOui.Location = New System.Drawing.Point(8, 46)
        Me.CheckOui.Size = New System.Drawing.Size(192, 20)
        Me.CheckOui.Name = "CheckOui"
        Me.CheckOui.Text = "Médecin traitant déclaré"
        ' _ChoixParcours_10
        Me.ChoixParcours.SetIndex(Me._ChoixParcours_10, CType(10, Short))
        Me._ChoixParcours_10.Location = New System.Drawing.Point(8, 214)
        Me._ChoixParcours_10.Size = New System.Drawing.Size(94, 20)
        Me._ChoixParcours_10.Name = "_ChoixParcours_10"
        Me._ChoixParcours_10.Text = "Parcours F"
        ' _ChoixParcours_9
        Me.ChoixParcours.SetIndex(Me._ChoixParcours_9, CType(9, Short))
        Me._ChoixParcours_9.Location = New System.Drawing.Point(222, 186)
        Me._ChoixParcours_9.Size = New System.Drawing.Size(101, 20)
        Me._ChoixParcours_9.Name = "_ChoixParcours_9"
        Me._ChoixParcours_9.Text = "Parcours GB"
        ' _ChoixParcours_4
        Me.ChoixParcours.SetIndex(Me._ChoixParcours_4, CType(4, Short))
        Me._ChoixParcours_4.Location = New System.Drawing.Point(206, 102)
        Me._ChoixParcours_4.Size = New System.Drawing.Size(101, 20)
        Me._ChoixParcours_4.Name = "_ChoixParcours_4"
        Me._ChoixParcours_4.Text = "Parcours PI"
        ' _ChoixParcours_3
        Me.ChoixParcours.SetIndex(Me._ChoixParcours_3, CType(3, Short))
        Me._ChoixParcours_3.Location = New System.Drawing.Point(8, 102)
        Me._ChoixParcours_3.Size = New System.Drawing.Size(192, 20)
        Me._ChoixParcours_3.Name = "_ChoixParcours_3"
        Me._ChoixParcours_3.Text = "Médecin déclaré traitant"
        ' _ChoixParcours_7
        Me.ChoixParcours.SetIndex(Me._ChoixParcours_7, CType(7, Short))
        Me._ChoixParcours_7.Location = New System.Drawing.Point(8, 186)
        Me._ChoixParcours_7.Size = New System.Drawing.Size(101, 20)
        Me._ChoixParcours_7.Name = "_ChoixParcours_7"
        Me._ChoixParcours_7.Text = "Parcours AX"
        ' _ChoixParcours_8
        Me.ChoixParcours.SetIndex(Me._ChoixParcours_8, CType(8, Short))
        Me._ChoixParcours_8.Location = New System.Drawing.Point(115, 186)
        Me._ChoixParcours_8.Size = New System.Drawing.Size(101, 20)
        Me._ChoixParcours_8.Name = "_ChoixParcours_8"
        Me._ChoixParcours_8.Text = "Parcours SO"
        ' _ChoixParcours_6
        Me.ChoixParcours.SetIndex(Me._ChoixParcours_6, CType(6, Short))
        Me._ChoixParcours_6.Location = New System.Drawing.Point(8, 158)
        Me._ChoixParcours_6.Size = New System.Drawing.Size(248, 20)
        Me._ChoixParcours_6.Name = "_ChoixParcours_6"
        Me._ChoixParcours_6.Text = "Médecin traitant premier adressé"
        ' _ChoixParcours_5
        Me.ChoixParcours.SetIndex(Me._ChoixParcours_5, CType(5, Short))
        Me._ChoixParcours_5.Location = New System.Drawing.Point(8, 130)
        Me._ChoixParcours_5.Size = New System.Drawing.Size(129, 20)
        Me._ChoixParcours_5.Name = "_ChoixParcours_5"
        Me._ChoixParcours_5.Text = "Avis déjà donné"
        ' _ChoixParcours_2
        Me.ChoixParcours.SetIndex(Me._ChoixParcours_2, CType(2, Short))
        Me._ChoixParcours_2.Location = New System.Drawing.Point(8, 74)
        Me._ChoixParcours_2.Size = New System.Drawing.Size(199, 20)
        Me._ChoixParcours_2.Name = "_ChoixParcours_2"
        Me._ChoixParcours_2.Text = "Médecin traitant remplacé"
        ' _ChoixParcours_1
        Me.ChoixParcours.SetIndex(Me._ChoixParcours_1, CType(1, Short))
        Me._ChoixParcours_1.Location = New System.Drawing.Point(206, 46)
        Me._ChoixParcours_1.Size = New System.Drawing.Size(136, 20)
        Me._ChoixParcours_1.Name = "_ChoixParcours_1"
        Me._ChoixParcours_1.Text = "Médecin traitant"
        ' BtnDeclaration
        Me.BtnDeclaration.Location = New System.Drawing.Point(222, 214)
        Me.BtnDeclaration.Size = New System.Drawing.Size(97, 24)
        Me.BtnDeclaration.Name = "BtnDeclaration"
        Me.BtnDeclaration.Text = "Déclaration"
        ' _ChoixParcours_11
        Me.ChoixParcours.SetIndex(Me._ChoixParcours_11, CType(11, Short))
        Me._ChoixParcours_11.Location = New System.Drawing.Point(108, 214)
        Me._ChoixParcours_11.Size = New System.Drawing.Size(108, 20)
        Me._ChoixParcours_11.Name = "_ChoixParcours_11"
        Me._ChoixParcours_11.Text = "Coordination"
        ' FrParcoursExt
        Me.FrParcoursExt.Controls.Add(Me.CMedTrait)
        Me.FrParcoursExt.Controls.Add(Me.tNumIdMed)
        Me.FrParcoursExt.Controls.Add(Me.tPrenomMed)
        Me.FrParcoursExt.Controls.Add(Me.tNomMed)
        Me.FrParcoursExt.Controls.Add(Me.BEnrMedTRait)
        Me.FrParcoursExt.Controls.Add(Me.BDelMedTrait)
        Me.FrParcoursExt.Controls.Add(Me.BVideChamps)
        Me.FrParcoursExt.Controls.Add(Me.Label6)
        Me.FrParcoursExt.Controls.Add(Me._zz_13)
        Me.FrParcoursExt.Controls.Add(Me.Label5)
        Me.FrParcoursExt.Controls.Add(Me._zz_28)
        Me.FrParcoursExt.Controls.Add(Me._zz_29)
        Me.FrParcoursExt.Controls.Add(Me.btnIMT)
        Me.FrParcoursExt.Controls.Add(Me.btnInfosIMT)
        Me.FrParcoursExt.Controls.Add(Me.btRechercher)
        Me.FrParcoursExt.Location = New System.Drawing.Point(8, 514)
        Me.FrParcoursExt.Size = New System.Drawing.Size(344, 186)
        Me.FrParcoursExt.Name = "FrParcoursExt"
        Me.FrParcoursExt.Text = "Médecin traitant"
        ' CMedTrait
        Me.CMedTrait.Location = New System.Drawing.Point(138, 18)
        Me.CMedTrait.Size = New System.Drawing.Size(190, 21)
        Me.CMedTrait.Name = "CMedTrait"
        Me.ToolTip1.SetToolTip(Me.CMedTrait, "Médecin")
        ' tNumIdMed
        Me.tNumIdMed.Location = New System.Drawing.Point(138, 44)
        Me.tNumIdMed.Size = New System.Drawing.Size(150, 20)
        Me.tNumIdMed.Name = "tNumIdMed"
        Me.ToolTip1.SetToolTip(Me.tNumIdMed, "Identifiant")
        ' tPrenomMed
        Me.tPrenomMed.Location = New System.Drawing.Point(138, 70)
        Me.tPrenomMed.Size = New System.Drawing.Size(150, 20)
        Me.tPrenomMed.Name = "tPrenomMed"
        Me.ToolTip1.SetToolTip(Me.tPrenomMed, "Prénom")
        ' tNomMed
        Me.tNomMed.Location = New System.Drawing.Point(138, 96)
        Me.tNomMed.Size = New System.Drawing.Size(150, 20)
        Me.tNomMed.Name = "tNomMed"
        Me.ToolTip1.SetToolTip(Me.tNomMed, "Nom")
        ' BEnrMedTRait
        Me.BEnrMedTRait.Location = New System.Drawing.Point(144, 122)
        Me.BEnrMedTRait.Size = New System.Drawing.Size(97, 24)
        Me.BEnrMedTRait.Name = "BEnrMedTRait"
        Me.BEnrMedTRait.Text = "Enregistrer"
        ' BDelMedTrait
        Me.BDelMedTrait.Location = New System.Drawing.Point(247, 122)
        Me.BDelMedTrait.Size = New System.Drawing.Size(83, 24)
        Me.BDelMedTrait.Name = "BDelMedTrait"
        Me.BDelMedTrait.Text = "Supprimer"
        ' BVideChamps
        Me.BVideChamps.Location = New System.Drawing.Point(8, 150)
        Me.BVideChamps.Size = New System.Drawing.Size(70, 24)
        Me.BVideChamps.Name = "BVideChamps"
        Me.BVideChamps.Text = "Vider"
        ' Label6
        Me.Label6.Location = New System.Drawing.Point(8, 20)
        Me.Label6.Size = New System.Drawing.Size(126, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "Médecin"
        ' _zz_13
        Me.zz.SetIndex(Me._zz_13, CType(13, Short))
        Me._zz_13.Location = New System.Drawing.Point(8, 46)
        Me._zz_13.Size = New System.Drawing.Size(126, 17)
        Me._zz_13.Name = "_zz_13"
        Me._zz_13.Text = "Identifiant"
        ' Label5
        Me.Label5.Location = New System.Drawing.Point(8, 122)
        Me.Label5.Size = New System.Drawing.Size(130, 17)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = ""
        ' _zz_28
        Me.zz.SetIndex(Me._zz_28, CType(28, Short))
        Me._zz_28.Location = New System.Drawing.Point(8, 72)
        Me._zz_28.Size = New System.Drawing.Size(126, 17)
        Me._zz_28.Name = "_zz_28"
        Me._zz_28.Text = "Prénom"
        ' _zz_29
        Me.zz.SetIndex(Me._zz_29, CType(29, Short))
        Me._zz_29.Location = New System.Drawing.Point(8, 98)
        Me._zz_29.Size = New System.Drawing.Size(126, 17)
        Me._zz_29.Name = "_zz_29"
        Me._zz_29.Text = "Nom"
        ' btnIMT
        Me.btnIMT.Location = New System.Drawing.Point(84, 150)
        Me.btnIMT.Size = New System.Drawing.Size(70, 24)
        Me.btnIMT.Name = "btnIMT"
        Me.btnIMT.Text = "IMT"
        ' btnInfosIMT
        Me.btnInfosIMT.Location = New System.Drawing.Point(160, 150)
        Me.btnInfosIMT.Size = New System.Drawing.Size(70, 24)
        Me.btnInfosIMT.Name = "btnInfosIMT"
        Me.btnInfosIMT.Text = "Infos"
        ' btRechercher
        Me.btRechercher.Location = New System.Drawing.Point(236, 150)
        Me.btRechercher.Size = New System.Drawing.Size(90, 24)
        Me.btRechercher.Name = "btRechercher"
        Me.btRechercher.Text = "Rechercher"
        ' _tabSesam_TabPage4
        Me._tabSesam_TabPage4.Controls.Add(Me._z_7)
        Me._tabSesam_TabPage4.Name = "_tabSesam_TabPage4"
        Me._tabSesam_TabPage4.Text = "Confidentiel"
        Me._tabSesam_TabPage4.AutoScroll = True
        Me._tabSesam_TabPage4.UseVisualStyleBackColor = True
        ' _z_7
        Me._z_7.Controls.Add(Me.confidentiel)
        Me.z.SetIndex(Me._z_7, CType(7, Short))
        Me._z_7.Location = New System.Drawing.Point(4, 4)
        Me._z_7.Size = New System.Drawing.Size(760, 52)
        Me._z_7.Name = "_z_7"
        Me._z_7.Text = "Informations confidentielles"
        ' confidentiel
        Me.confidentiel.Location = New System.Drawing.Point(138, 18)
        Me.confidentiel.Size = New System.Drawing.Size(150, 20)
        Me.confidentiel.Name = "confidentiel"
        Me.confidentiel.Multiline = True
        Me.confidentiel.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.confidentiel.Location = New System.Drawing.Point(8, 18)
        Me.confidentiel.Size = New System.Drawing.Size(740, 400)
        ' annule
        Me.annule.Location = New System.Drawing.Point(620, 538)
        Me.annule.Size = New System.Drawing.Size(80, 26)
        Me.annule.Name = "annule"
        Me.annule.Text = "Annuler"
        ' BRetour
        Me.BRetour.Location = New System.Drawing.Point(708, 538)
        Me.BRetour.Size = New System.Drawing.Size(80, 26)
        Me.BRetour.Name = "BRetour"
        Me.BRetour.Text = "Retour"
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'frmiris
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(800, 570)
        Me.Controls.Add(Me.tabSesam)
        Me.Controls.Add(Me.annule)
        Me.Controls.Add(Me.BRetour)
        Me.KeyPreview = True
        Me.Name = "frmiris"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Droits du patient"
        CType(Me.BForceCmuMutuelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ChoixParcours, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSFrame1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSFrame2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Tsituation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ancien_num_ss, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cald, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.droits_amc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.droits_amo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.l_ident_mutuelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.z, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.zz, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ccim, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.medald, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.debald, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.finald, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.tabSesam.ResumeLayout(False)
        Me.tabSesam.PerformLayout()
        Me._tabSesam_TabPage4.ResumeLayout(False)
        Me._tabSesam_TabPage4.PerformLayout()
        Me._z_7.ResumeLayout(False)
        Me._z_7.PerformLayout()
        Me._tabSesam_TabPage3.ResumeLayout(False)
        Me._tabSesam_TabPage3.PerformLayout()
        Me._z_6.ResumeLayout(False)
        Me._z_6.PerformLayout()
        Me.FrParcoursExt.ResumeLayout(False)
        Me.FrParcoursExt.PerformLayout()
        Me.FrParcours.ResumeLayout(False)
        Me.FrParcours.PerformLayout()
        Me._SSFrame2_0.ResumeLayout(False)
        Me._SSFrame2_0.PerformLayout()
        Me.SSFrame5.ResumeLayout(False)
        Me.SSFrame5.PerformLayout()
        Me.x.ResumeLayout(False)
        Me.x.PerformLayout()
        Me._tabSesam_TabPage2.ResumeLayout(False)
        Me._tabSesam_TabPage2.PerformLayout()
        Me._SSFrame1_2.ResumeLayout(False)
        Me._SSFrame1_2.PerformLayout()
        Me.lamc.ResumeLayout(False)
        Me.lamc.PerformLayout()
        Me.FrAMC.ResumeLayout(False)
        Me.FrAMC.PerformLayout()
        Me._z_5.ResumeLayout(False)
        Me._z_5.PerformLayout()
        Me._tabSesam_TabPage1.ResumeLayout(False)
        Me._tabSesam_TabPage1.PerformLayout()
        Me._SSFrame1_1.ResumeLayout(False)
        Me._SSFrame1_1.PerformLayout()
        Me._z_0.ResumeLayout(False)
        Me._z_0.PerformLayout()
        Me.lamo.ResumeLayout(False)
        Me.lamo.PerformLayout()
        Me.x_ald.ResumeLayout(False)
        Me.x_ald.PerformLayout()
        Me._tabSesam_TabPage0.ResumeLayout(False)
        Me._tabSesam_TabPage0.PerformLayout()
        Me._SSFrame1_0.ResumeLayout(False)
        Me._SSFrame1_0.PerformLayout()
        Me._z_4.ResumeLayout(False)
        Me._z_4.PerformLayout()
        Me._z_3.ResumeLayout(False)
        Me._z_3.PerformLayout()
        Me.SSFrame17.ResumeLayout(False)
        Me.SSFrame17.PerformLayout()
        Me.SSFrame12.ResumeLayout(False)
        Me.SSFrame12.PerformLayout()
        Me.SSFrame9.ResumeLayout(False)
        Me.SSFrame9.PerformLayout()
        Me.ResumeLayout(False)
    End Sub

End Class
