Partial Class frmfse
	Inherits System.Windows.Forms.Form
#Region "Code généré par le Concepteur Windows Form "
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmfse))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.preventioncommune = New System.Windows.Forms.CheckBox
		Me.Check3 = New System.Windows.Forms.CheckBox
		Me.Check5 = New System.Windows.Forms.CheckBox
		Me.agreeratpx = New System.Windows.Forms.CheckBox
		Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
		Me._Line1_0 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line1_9 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line1_8 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line1_7 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line1_4 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me._Line1_5 = New Microsoft.VisualBasic.PowerPacks.LineShape
		Me.lmessage = New System.Windows.Forms.GroupBox
		Me.t_message = New System.Windows.Forms.TextBox
		Me.Image1 = New System.Windows.Forms.PictureBox
		Me.ss_fse = New System.Windows.Forms.TabControl
		Me._ss_fse_TabPage0 = New System.Windows.Forms.TabPage
		Me.SSFrame8 = New System.Windows.Forms.GroupBox
		Me._Prev_0 = New System.Windows.Forms.CheckBox
		Me._Prev_1 = New System.Windows.Forms.CheckBox
		Me._Prev_2 = New System.Windows.Forms.CheckBox
		Me._Prev_3 = New System.Windows.Forms.CheckBox
		Me._Prev_4 = New System.Windows.Forms.CheckBox
		Me._Prev_5 = New System.Windows.Forms.CheckBox
		Me._taux_0 = New System.Windows.Forms.TextBox
		Me._taux_1 = New System.Windows.Forms.TextBox
		Me._taux_2 = New System.Windows.Forms.TextBox
		Me._taux_3 = New System.Windows.Forms.TextBox
		Me._taux_4 = New System.Windows.Forms.TextBox
		Me._taux_5 = New System.Windows.Forms.TextBox
		Me._taux_6 = New System.Windows.Forms.TextBox
		Me._taux_7 = New System.Windows.Forms.TextBox
		Me._taux_8 = New System.Windows.Forms.TextBox
		Me._taux_9 = New System.Windows.Forms.TextBox
		Me._taux_10 = New System.Windows.Forms.TextBox
		Me._CFormuleAMCActe_9 = New System.Windows.Forms.ComboBox
		Me._CFormuleAMCActe_8 = New System.Windows.Forms.ComboBox
		Me._CFormuleAMCActe_7 = New System.Windows.Forms.ComboBox
		Me._CFormuleAMCActe_6 = New System.Windows.Forms.ComboBox
		Me._CQualif_5 = New System.Windows.Forms.ComboBox
		Me._CQualif_4 = New System.Windows.Forms.ComboBox
		Me._CQualif_3 = New System.Windows.Forms.ComboBox
		Me._CQualif_2 = New System.Windows.Forms.ComboBox
		Me._CQualif_1 = New System.Windows.Forms.ComboBox
		Me._CQualif_0 = New System.Windows.Forms.ComboBox
		Me._CFormuleAMCActe_5 = New System.Windows.Forms.ComboBox
		Me._CFormuleAMCActe_4 = New System.Windows.Forms.ComboBox
		Me._CFormuleAMCActe_3 = New System.Windows.Forms.ComboBox
		Me._CFormuleAMCActe_2 = New System.Windows.Forms.ComboBox
		Me._CFormuleAMCActe_1 = New System.Windows.Forms.ComboBox
		Me._CFormuleAMCActe_0 = New System.Windows.Forms.ComboBox
		Me._montant_rmbt_amo_5 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amo_4 = New System.Windows.Forms.TextBox
		Me._montant_amo_5 = New System.Windows.Forms.TextBox
		Me._montant_amo_4 = New System.Windows.Forms.TextBox
		Me._montant_5 = New System.Windows.Forms.TextBox
		Me._montant_4 = New System.Windows.Forms.TextBox
		Me._coeff_5 = New System.Windows.Forms.TextBox
		Me._coeff_4 = New System.Windows.Forms.TextBox
		Me._prix_unit_5 = New System.Windows.Forms.TextBox
		Me._montant_depassement_5 = New System.Windows.Forms.TextBox
		Me._Cprestation_5 = New System.Windows.Forms.ComboBox
		Me._montant_rmbt_amc_5 = New System.Windows.Forms.TextBox
		Me._cexo_tm_5 = New System.Windows.Forms.ComboBox
		Me._cexo_tm_7 = New System.Windows.Forms.ComboBox
		Me._cexo_tm_6 = New System.Windows.Forms.ComboBox
		Me._cexo_tm_4 = New System.Windows.Forms.ComboBox
		Me._cexo_tm_3 = New System.Windows.Forms.ComboBox
		Me._cexo_tm_2 = New System.Windows.Forms.ComboBox
		Me._cexo_tm_1 = New System.Windows.Forms.ComboBox
		Me._cexo_tm_10 = New System.Windows.Forms.ComboBox
		Me._cexo_tm_0 = New System.Windows.Forms.ComboBox
		Me._montant_amo_11 = New System.Windows.Forms.TextBox
		Me._montant_11 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amo_11 = New System.Windows.Forms.TextBox
		Me._montant_amo_7 = New System.Windows.Forms.TextBox
		Me._montant_7 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amo_7 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amc_7 = New System.Windows.Forms.TextBox
		Me._montant_amo_6 = New System.Windows.Forms.TextBox
		Me._montant_6 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amo_6 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amc_6 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amc_4 = New System.Windows.Forms.TextBox
		Me._montant_amo_3 = New System.Windows.Forms.TextBox
		Me._montant_3 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amo_3 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amc_3 = New System.Windows.Forms.TextBox
		Me._montant_amo_2 = New System.Windows.Forms.TextBox
		Me._montant_2 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amo_2 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amc_2 = New System.Windows.Forms.TextBox
		Me._montant_amo_1 = New System.Windows.Forms.TextBox
		Me._montant_1 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amo_1 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amc_1 = New System.Windows.Forms.TextBox
		Me._montant_amo_10 = New System.Windows.Forms.TextBox
		Me._montant_10 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amo_10 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amc_10 = New System.Windows.Forms.TextBox
		Me._montant_amo_0 = New System.Windows.Forms.TextBox
		Me._montant_0 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amo_0 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amc_0 = New System.Windows.Forms.TextBox
		Me.Ccomplement = New System.Windows.Forms.ComboBox
		Me._coeff_0 = New System.Windows.Forms.TextBox
		Me._Cprestation_0 = New System.Windows.Forms.ComboBox
		Me._nb_km_0 = New System.Windows.Forms.TextBox
		Me._cidk_0 = New System.Windows.Forms.ComboBox
		Me.cidf = New System.Windows.Forms.ComboBox
		Me._Cprestation_4 = New System.Windows.Forms.ComboBox
		Me._coeff_3 = New System.Windows.Forms.TextBox
		Me._Cprestation_3 = New System.Windows.Forms.ComboBox
		Me._coeff_2 = New System.Windows.Forms.TextBox
		Me._Cprestation_2 = New System.Windows.Forms.ComboBox
		Me._coeff_1 = New System.Windows.Forms.TextBox
		Me._Cprestation_1 = New System.Windows.Forms.ComboBox
		Me._montant_depassement_0 = New System.Windows.Forms.TextBox
		Me._montant_depassement_1 = New System.Windows.Forms.TextBox
		Me._montant_depassement_2 = New System.Windows.Forms.TextBox
		Me._montant_depassement_3 = New System.Windows.Forms.TextBox
		Me._montant_depassement_4 = New System.Windows.Forms.TextBox
		Me._montant_depassement_6 = New System.Windows.Forms.TextBox
		Me._montant_depassement_7 = New System.Windows.Forms.TextBox
		Me._montant_depassement_10 = New System.Windows.Forms.TextBox
		Me._montant_depassement_8 = New System.Windows.Forms.TextBox
		Me._cidk_1 = New System.Windows.Forms.ComboBox
		Me._nb_km_1 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amc_8 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amo_8 = New System.Windows.Forms.TextBox
		Me._montant_8 = New System.Windows.Forms.TextBox
		Me._montant_amo_8 = New System.Windows.Forms.TextBox
		Me._cexo_tm_8 = New System.Windows.Forms.ComboBox
		Me._montant_depassement_9 = New System.Windows.Forms.TextBox
		Me._cidk_2 = New System.Windows.Forms.ComboBox
		Me._nb_km_2 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amc_9 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amo_9 = New System.Windows.Forms.TextBox
		Me._montant_9 = New System.Windows.Forms.TextBox
		Me._montant_amo_9 = New System.Windows.Forms.TextBox
		Me._cexo_tm_9 = New System.Windows.Forms.ComboBox
		Me._montant_rmbt_amc_11 = New System.Windows.Forms.TextBox
		Me._montant_depassement_11 = New System.Windows.Forms.TextBox
		Me._prix_unit_10 = New System.Windows.Forms.TextBox
		Me._prix_unit_0 = New System.Windows.Forms.TextBox
		Me._prix_unit_4 = New System.Windows.Forms.TextBox
		Me._prix_unit_3 = New System.Windows.Forms.TextBox
		Me._prix_unit_2 = New System.Windows.Forms.TextBox
		Me._prix_unit_1 = New System.Windows.Forms.TextBox
		Me._prix_unit_9 = New System.Windows.Forms.TextBox
		Me._prix_unit_8 = New System.Windows.Forms.TextBox
		Me._prix_unit_7 = New System.Windows.Forms.TextBox
		Me._prix_unit_6 = New System.Windows.Forms.TextBox
		Me._prix_unit_11 = New System.Windows.Forms.TextBox
		Me.SSFrame4 = New System.Windows.Forms.GroupBox
		Me.Bt100pAMC = New System.Windows.Forms.Button
		Me._montant_depassement_13 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amo_13 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amc_13 = New System.Windows.Forms.TextBox
		Me._x_0 = New System.Windows.Forms.Label
		Me._x_1 = New System.Windows.Forms.Label
		Me._x_2 = New System.Windows.Forms.Label
		Me.b_tarif_ss = New System.Windows.Forms.Button
		Me._bparamformule_0 = New System.Windows.Forms.Button
		Me._bparamformule_1 = New System.Windows.Forms.Button
		Me._bparamformule_2 = New System.Windows.Forms.Button
		Me._bparamformule_3 = New System.Windows.Forms.Button
		Me._bparamformule_4 = New System.Windows.Forms.Button
		Me._bparamformule_5 = New System.Windows.Forms.Button
		Me._bparamformule_6 = New System.Windows.Forms.Button
		Me._bparamformule_7 = New System.Windows.Forms.Button
		Me._bparamformule_8 = New System.Windows.Forms.Button
		Me._bparamformule_9 = New System.Windows.Forms.Button
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label14 = New System.Windows.Forms.Label
		Me.Labqualif = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me._x_4 = New System.Windows.Forms.Label
		Me._ss_fse_TabPage1 = New System.Windows.Forms.TabPage
		Me.SSFrame7 = New System.Windows.Forms.GroupBox
		Me.cprevc = New System.Windows.Forms.TextBox
		Me.remarque = New System.Windows.Forms.TextBox
		Me._SSFrame1_1 = New System.Windows.Forms.GroupBox
		Me.btForcageMaternite = New System.Windows.Forms.Button
		Me.lblPec = New System.Windows.Forms.Label
		Me.mtPec = New System.Windows.Forms.TextBox
		Me._nature_smg = New System.Windows.Forms.RadioButton
		Me.CasParticuliersBt = New System.Windows.Forms.Button
		Me.tnbjour2 = New System.Windows.Forms.TextBox
		Me._ddate_1 = New System.Windows.Forms.TextBox
		Me._ddate_0 = New System.Windows.Forms.TextBox
		Me.accident_droit = New System.Windows.Forms.CheckBox
		Me._nature_2 = New System.Windows.Forms.RadioButton
		Me._nature_1 = New System.Windows.Forms.RadioButton
		Me._nature_0 = New System.Windows.Forms.RadioButton
		Me._nature_3 = New System.Windows.Forms.RadioButton
		Me.force_droits = New System.Windows.Forms.CheckBox
		Me.lab_jour2 = New System.Windows.Forms.Label
		Me._l_0 = New System.Windows.Forms.Label
		Me._l_1 = New System.Windows.Forms.Label
		Me.SSFrame5 = New System.Windows.Forms.GroupBox
		Me.cbForcerDRE = New System.Windows.Forms.CheckBox
		Me._choix_4 = New System.Windows.Forms.CheckBox
		Me.premiers_jours = New System.Windows.Forms.CheckBox
		Me.avance = New System.Windows.Forms.CheckBox
		Me._choix_0 = New System.Windows.Forms.CheckBox
		Me.dreSsFse = New System.Windows.Forms.CheckBox
		Me._choix_5 = New System.Windows.Forms.CheckBox
		Me.SSFrame2 = New System.Windows.Forms.GroupBox
		Me.cqualificatif = New System.Windows.Forms.ComboBox
		Me.SSFrame6 = New System.Windows.Forms.GroupBox
		Me._carnet_1 = New System.Windows.Forms.CheckBox
		Me._carnet_0 = New System.Windows.Forms.CheckBox
		Me.domicile = New System.Windows.Forms.CheckBox
		Me.ss_recap = New System.Windows.Forms.GroupBox
		Me._montant_depassement_12 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amc_12 = New System.Windows.Forms.TextBox
		Me._montant_rmbt_amo_12 = New System.Windows.Forms.TextBox
		Me._montant_12 = New System.Windows.Forms.TextBox
		Me._montant_amo_12 = New System.Windows.Forms.TextBox
		Me.a_payer = New System.Windows.Forms.TextBox
		Me._Label1_6 = New System.Windows.Forms.Label
		Me._Label1_5 = New System.Windows.Forms.Label
		Me._Label1_4 = New System.Windows.Forms.Label
		Me._Label1_3 = New System.Windows.Forms.Label
		Me._Label1_2 = New System.Windows.Forms.Label
		Me._Label1_1 = New System.Windows.Forms.Label
		Me.sappareil = New System.Windows.Forms.GroupBox
		Me.cappareil = New System.Windows.Forms.ComboBox
		Me.SS_entente = New System.Windows.Forms.GroupBox
		Me.centente = New System.Windows.Forms.ComboBox
		Me.tdate = New System.Windows.Forms.TextBox
		Me.BPrintDEP = New System.Windows.Forms.Button
		Me.Label3 = New System.Windows.Forms.Label
		Me.SSFrame3 = New System.Windows.Forms.GroupBox
		Me.CFormuleAMC = New System.Windows.Forms.ComboBox
		Me.bparamformulefact = New System.Windows.Forms.Button
		Me._ss_fse_TabPage2 = New System.Windows.Forms.TabPage
		Me.SSFrame9 = New System.Windows.Forms.GroupBox
		Me.remarqueCCAM = New System.Windows.Forms.TextBox
		Me.cexo_tmCCAM = New System.Windows.Forms.ComboBox
		Me.Tnom = New System.Windows.Forms.TextBox
		Me.GridCCAM = New AxMSFlexGridLib.AxMSFlexGrid
		Me._idf_0 = New System.Windows.Forms.CheckBox
		Me._idf_1 = New System.Windows.Forms.CheckBox
		Me._idf_2 = New System.Windows.Forms.CheckBox
		Me._idf_3 = New System.Windows.Forms.CheckBox
		Me.modifie_acte = New System.Windows.Forms.Button
		Me._x_8 = New System.Windows.Forms.Label
		Me.labexo = New System.Windows.Forms.Label
		Me.labID = New System.Windows.Forms.Label
		Me.lab_grid = New System.Windows.Forms.Label
		Me.LInfos = New System.Windows.Forms.Label
		Me._y_0 = New System.Windows.Forms.Label
		Me._ss_fse_TabPage3 = New System.Windows.Forms.TabPage
		Me.FrAT = New System.Windows.Forms.GroupBox
		Me.tnbjours = New System.Windows.Forms.TextBox
		Me.SSFrame10 = New System.Windows.Forms.GroupBox
		Me.organismeAT = New System.Windows.Forms.TextBox
		Me.Label16 = New System.Windows.Forms.Label
		Me.C_AT = New System.Windows.Forms.ComboBox
		Me.TIdAT = New System.Windows.Forms.TextBox
		Me.TCodeAT = New System.Windows.Forms.TextBox
		Me.BAddAT = New System.Windows.Forms.Button
		Me.BModifAT = New System.Windows.Forms.Button
		Me.BSupprAT = New System.Windows.Forms.Button
		Me.Label13 = New System.Windows.Forms.Label
		Me._zz_38 = New System.Windows.Forms.Label
		Me._zz_36 = New System.Windows.Forms.Label
		Me._zz_37 = New System.Windows.Forms.Label
		Me.num_accident = New System.Windows.Forms.TextBox
		Me.cle_accident = New System.Windows.Forms.TextBox
		Me._ddate_2 = New System.Windows.Forms.TextBox
		Me.CPieceAT = New System.Windows.Forms.ComboBox
		Me.PremSoins = New System.Windows.Forms.CheckBox
		Me.lab_nbjour = New System.Windows.Forms.Label
		Me._l_2 = New System.Windows.Forms.Label
		Me._l_4 = New System.Windows.Forms.Label
		Me._l_3 = New System.Windows.Forms.Label
		Me._zz_39 = New System.Windows.Forms.Label
		Me._ss_fse_TabPage4 = New System.Windows.Forms.TabPage
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.GridFse = New AxMSFlexGridLib.AxMSFlexGrid
		Me._ss_fse_TabPage5 = New System.Windows.Forms.TabPage
		Me.speciaprescrip = New System.Windows.Forms.ComboBox
		Me.opagmines = New System.Windows.Forms.CheckBox
		Me.Label17 = New System.Windows.Forms.Label
		Me.TimeKey = New System.Windows.Forms.Timer(Me.components)
		Me.retour = New System.Windows.Forms.Button
		Me.annule_frm = New System.Windows.Forms.Button
		Me.CFormuleAMCActe = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
		Me.CQualif = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
		Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.Prev = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
		Me.SSFrame1 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
		Me.bparamformule = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.carnet = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
		Me.cexo_tm = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
		Me.choix = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
		Me.coeff = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.ddate = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.idf = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
		Me.l = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.montant = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.montant_amo = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.montant_depassement = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.montant_rmbt_amc = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.montant_rmbt_amo = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.nature = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.nb_km = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.prix_unit = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.taux = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.x = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.y = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.zz = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog
		Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
		Me.datesActesBt = New System.Windows.Forms.Button
		Me.lmessage.SuspendLayout()
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ss_fse.SuspendLayout()
		Me._ss_fse_TabPage0.SuspendLayout()
		Me.SSFrame8.SuspendLayout()
		Me.SSFrame4.SuspendLayout()
		Me._ss_fse_TabPage1.SuspendLayout()
		Me.SSFrame7.SuspendLayout()
		Me._SSFrame1_1.SuspendLayout()
		Me.SSFrame5.SuspendLayout()
		Me.SSFrame2.SuspendLayout()
		Me.SSFrame6.SuspendLayout()
		Me.ss_recap.SuspendLayout()
		Me.sappareil.SuspendLayout()
		Me.SS_entente.SuspendLayout()
		Me.SSFrame3.SuspendLayout()
		Me._ss_fse_TabPage2.SuspendLayout()
		Me.SSFrame9.SuspendLayout()
		CType(Me.GridCCAM, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._ss_fse_TabPage3.SuspendLayout()
		Me.FrAT.SuspendLayout()
		Me.SSFrame10.SuspendLayout()
		Me._ss_fse_TabPage4.SuspendLayout()
		Me.Frame1.SuspendLayout()
		CType(Me.GridFse, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._ss_fse_TabPage5.SuspendLayout()
		CType(Me.CFormuleAMCActe, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.CQualif, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Prev, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.SSFrame1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.bparamformule, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.carnet, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.cexo_tm, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.choix, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.coeff, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ddate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.idf, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.l, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.montant, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.montant_amo, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.montant_depassement, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.montant_rmbt_amc, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.montant_rmbt_amo, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.nature, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.nb_km, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.prix_unit, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.taux, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.x, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.y, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.zz, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'preventioncommune
		'
		Me.preventioncommune.BackColor = System.Drawing.SystemColors.Control
		Me.preventioncommune.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
		Me.preventioncommune.Cursor = System.Windows.Forms.Cursors.Default
		Me.preventioncommune.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.preventioncommune.ForeColor = System.Drawing.SystemColors.ControlText
		Me.preventioncommune.Location = New System.Drawing.Point(498, 408)
		Me.preventioncommune.Name = "preventioncommune"
		Me.preventioncommune.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.preventioncommune.Size = New System.Drawing.Size(209, 16)
		Me.preventioncommune.TabIndex = 204
		Me.preventioncommune.Text = "Action de prévention commune AMO/AMC"
		Me.ToolTip1.SetToolTip(Me.preventioncommune, "Soins en rapport avec une action de prévention")
		Me.preventioncommune.UseVisualStyleBackColor = False
		'
		'Check3
		'
		Me.Check3.BackColor = System.Drawing.Color.Transparent
		Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check3.Location = New System.Drawing.Point(87, 68)
		Me.Check3.Name = "Check3"
		Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check3.Size = New System.Drawing.Size(126, 31)
		Me.Check3.TabIndex = 117
		Me.Check3.Text = "100% par Médecin SNCF"
		Me.ToolTip1.SetToolTip(Me.Check3, "Cocher si vous êtes médecin SNCF")
		Me.Check3.UseVisualStyleBackColor = False
		Me.Check3.Visible = False
		'
		'Check5
		'
		Me.Check5.BackColor = System.Drawing.Color.Transparent
		Me.Check5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check5.Location = New System.Drawing.Point(87, 104)
		Me.Check5.Name = "Check5"
		Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check5.Size = New System.Drawing.Size(126, 31)
		Me.Check5.TabIndex = 116
		Me.Check5.Text = "Prescription par Médecin SNCF"
		Me.ToolTip1.SetToolTip(Me.Check5, "Cocher si la prescription a été délivrée par un médecin SNCF")
		Me.Check5.UseVisualStyleBackColor = False
		'
		'agreeratpx
		'
		Me.agreeratpx.BackColor = System.Drawing.Color.Transparent
		Me.agreeratpx.Cursor = System.Windows.Forms.Cursors.Default
		Me.agreeratpx.ForeColor = System.Drawing.SystemColors.ControlText
		Me.agreeratpx.Location = New System.Drawing.Point(87, 144)
		Me.agreeratpx.Name = "agreeratpx"
		Me.agreeratpx.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.agreeratpx.Size = New System.Drawing.Size(126, 43)
		Me.agreeratpx.TabIndex = 114
		Me.agreeratpx.Text = "Prescription par Médecin agréé  RATP"
		Me.ToolTip1.SetToolTip(Me.agreeratpx, "Cocher si la prescription a été délivrée par un médecin RATP")
		Me.agreeratpx.UseVisualStyleBackColor = False
		Me.agreeratpx.Visible = False
		'
		'ShapeContainer1
		'
		Me.ShapeContainer1.Location = New System.Drawing.Point(0, 13)
		Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
		Me.ShapeContainer1.Name = "ShapeContainer1"
		Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me._Line1_0, Me._Line1_9, Me._Line1_8, Me._Line1_7, Me._Line1_4, Me._Line1_5})
		Me.ShapeContainer1.Size = New System.Drawing.Size(745, 420)
		Me.ShapeContainer1.TabIndex = 260
		Me.ShapeContainer1.TabStop = False
		'
		'_Line1_0
		'
		Me._Line1_0.BorderColor = System.Drawing.SystemColors.WindowText
		Me._Line1_0.BorderWidth = 2
		Me._Line1_0.Name = "_Line1_0"
		Me._Line1_0.X1 = 403
		Me._Line1_0.X2 = 448
		Me._Line1_0.Y1 = 344
		Me._Line1_0.Y2 = 344
		'
		'_Line1_9
		'
		Me._Line1_9.BorderColor = System.Drawing.SystemColors.WindowText
		Me._Line1_9.BorderWidth = 2
		Me._Line1_9.Name = "_Line1_9"
		Me._Line1_9.X1 = 160
		Me._Line1_9.X2 = 200
		Me._Line1_9.Y1 = 344
		Me._Line1_9.Y2 = 344
		'
		'_Line1_8
		'
		Me._Line1_8.BorderColor = System.Drawing.SystemColors.WindowText
		Me._Line1_8.BorderWidth = 2
		Me._Line1_8.Name = "_Line1_8"
		Me._Line1_8.X1 = 112
		Me._Line1_8.X2 = 152
		Me._Line1_8.Y1 = 344
		Me._Line1_8.Y2 = 344
		'
		'_Line1_7
		'
		Me._Line1_7.BorderColor = System.Drawing.SystemColors.WindowText
		Me._Line1_7.BorderWidth = 2
		Me._Line1_7.Name = "_Line1_7"
		Me._Line1_7.X1 = 248
		Me._Line1_7.X2 = 288
		Me._Line1_7.Y1 = 344
		Me._Line1_7.Y2 = 344
		'
		'_Line1_4
		'
		Me._Line1_4.BorderColor = System.Drawing.SystemColors.WindowText
		Me._Line1_4.BorderWidth = 2
		Me._Line1_4.Name = "_Line1_4"
		Me._Line1_4.X1 = 296
		Me._Line1_4.X2 = 336
		Me._Line1_4.Y1 = 344
		Me._Line1_4.Y2 = 343
		'
		'_Line1_5
		'
		Me._Line1_5.BorderColor = System.Drawing.SystemColors.WindowText
		Me._Line1_5.BorderWidth = 2
		Me._Line1_5.Name = "_Line1_5"
		Me._Line1_5.X1 = 353
		Me._Line1_5.X2 = 392
		Me._Line1_5.Y1 = 344
		Me._Line1_5.Y2 = 344
		'
		'lmessage
		'
		Me.lmessage.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.lmessage.Controls.Add(Me.t_message)
		Me.lmessage.Controls.Add(Me.Image1)
		Me.lmessage.ForeColor = System.Drawing.Color.Red
		Me.lmessage.Location = New System.Drawing.Point(114, 16)
		Me.lmessage.Name = "lmessage"
		Me.lmessage.Padding = New System.Windows.Forms.Padding(0)
		Me.lmessage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lmessage.Size = New System.Drawing.Size(563, 71)
		Me.lmessage.TabIndex = 232
		Me.lmessage.TabStop = False
		Me.lmessage.Visible = False
		'
		't_message
		'
		Me.t_message.AcceptsReturn = True
		Me.t_message.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.t_message.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.t_message.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.t_message.ForeColor = System.Drawing.SystemColors.WindowText
		Me.t_message.Location = New System.Drawing.Point(67, 26)
		Me.t_message.MaxLength = 0
		Me.t_message.Name = "t_message"
		Me.t_message.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.t_message.Size = New System.Drawing.Size(486, 13)
		Me.t_message.TabIndex = 233
		'
		'Image1
		'
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
		Me.Image1.Location = New System.Drawing.Point(24, 16)
		Me.Image1.Name = "Image1"
		Me.Image1.Size = New System.Drawing.Size(32, 32)
		Me.Image1.TabIndex = 234
		Me.Image1.TabStop = False
		'
		'ss_fse
		'
		Me.ss_fse.Controls.Add(Me._ss_fse_TabPage0)
		Me.ss_fse.Controls.Add(Me._ss_fse_TabPage1)
		Me.ss_fse.Controls.Add(Me._ss_fse_TabPage2)
		Me.ss_fse.Controls.Add(Me._ss_fse_TabPage3)
		Me.ss_fse.Controls.Add(Me._ss_fse_TabPage4)
		Me.ss_fse.Controls.Add(Me._ss_fse_TabPage5)
		Me.ss_fse.ItemSize = New System.Drawing.Size(42, 18)
		Me.ss_fse.Location = New System.Drawing.Point(8, 8)
		Me.ss_fse.Name = "ss_fse"
		Me.ss_fse.SelectedIndex = 0
		Me.ss_fse.Size = New System.Drawing.Size(761, 465)
		Me.ss_fse.TabIndex = 1
		Me.ss_fse.Visible = False
		'
		'_ss_fse_TabPage0
		'
		Me._ss_fse_TabPage0.Controls.Add(Me.SSFrame8)
		Me._ss_fse_TabPage0.Location = New System.Drawing.Point(4, 22)
		Me._ss_fse_TabPage0.Name = "_ss_fse_TabPage0"
		Me._ss_fse_TabPage0.Size = New System.Drawing.Size(753, 439)
		Me._ss_fse_TabPage0.TabIndex = 0
		Me._ss_fse_TabPage0.Text = "Ventilation de la cotation"
		'
		'SSFrame8
		'
		Me.SSFrame8.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame8.Controls.Add(Me._Prev_0)
		Me.SSFrame8.Controls.Add(Me._Prev_1)
		Me.SSFrame8.Controls.Add(Me._Prev_2)
		Me.SSFrame8.Controls.Add(Me._Prev_3)
		Me.SSFrame8.Controls.Add(Me._Prev_4)
		Me.SSFrame8.Controls.Add(Me._Prev_5)
		Me.SSFrame8.Controls.Add(Me._taux_0)
		Me.SSFrame8.Controls.Add(Me._taux_1)
		Me.SSFrame8.Controls.Add(Me._taux_2)
		Me.SSFrame8.Controls.Add(Me._taux_3)
		Me.SSFrame8.Controls.Add(Me._taux_4)
		Me.SSFrame8.Controls.Add(Me._taux_5)
		Me.SSFrame8.Controls.Add(Me._taux_6)
		Me.SSFrame8.Controls.Add(Me._taux_7)
		Me.SSFrame8.Controls.Add(Me._taux_8)
		Me.SSFrame8.Controls.Add(Me._taux_9)
		Me.SSFrame8.Controls.Add(Me._taux_10)
		Me.SSFrame8.Controls.Add(Me._CFormuleAMCActe_9)
		Me.SSFrame8.Controls.Add(Me._CFormuleAMCActe_8)
		Me.SSFrame8.Controls.Add(Me._CFormuleAMCActe_7)
		Me.SSFrame8.Controls.Add(Me._CFormuleAMCActe_6)
		Me.SSFrame8.Controls.Add(Me._CQualif_5)
		Me.SSFrame8.Controls.Add(Me._CQualif_4)
		Me.SSFrame8.Controls.Add(Me._CQualif_3)
		Me.SSFrame8.Controls.Add(Me._CQualif_2)
		Me.SSFrame8.Controls.Add(Me._CQualif_1)
		Me.SSFrame8.Controls.Add(Me._CQualif_0)
		Me.SSFrame8.Controls.Add(Me._CFormuleAMCActe_5)
		Me.SSFrame8.Controls.Add(Me._CFormuleAMCActe_4)
		Me.SSFrame8.Controls.Add(Me._CFormuleAMCActe_3)
		Me.SSFrame8.Controls.Add(Me._CFormuleAMCActe_2)
		Me.SSFrame8.Controls.Add(Me._CFormuleAMCActe_1)
		Me.SSFrame8.Controls.Add(Me._CFormuleAMCActe_0)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amo_5)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amo_4)
		Me.SSFrame8.Controls.Add(Me._montant_amo_5)
		Me.SSFrame8.Controls.Add(Me._montant_amo_4)
		Me.SSFrame8.Controls.Add(Me._montant_5)
		Me.SSFrame8.Controls.Add(Me._montant_4)
		Me.SSFrame8.Controls.Add(Me._coeff_5)
		Me.SSFrame8.Controls.Add(Me._coeff_4)
		Me.SSFrame8.Controls.Add(Me._prix_unit_5)
		Me.SSFrame8.Controls.Add(Me._montant_depassement_5)
		Me.SSFrame8.Controls.Add(Me._Cprestation_5)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amc_5)
		Me.SSFrame8.Controls.Add(Me._cexo_tm_5)
		Me.SSFrame8.Controls.Add(Me._cexo_tm_7)
		Me.SSFrame8.Controls.Add(Me._cexo_tm_6)
		Me.SSFrame8.Controls.Add(Me._cexo_tm_4)
		Me.SSFrame8.Controls.Add(Me._cexo_tm_3)
		Me.SSFrame8.Controls.Add(Me._cexo_tm_2)
		Me.SSFrame8.Controls.Add(Me._cexo_tm_1)
		Me.SSFrame8.Controls.Add(Me._cexo_tm_10)
		Me.SSFrame8.Controls.Add(Me._cexo_tm_0)
		Me.SSFrame8.Controls.Add(Me._montant_amo_11)
		Me.SSFrame8.Controls.Add(Me._montant_11)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amo_11)
		Me.SSFrame8.Controls.Add(Me._montant_amo_7)
		Me.SSFrame8.Controls.Add(Me._montant_7)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amo_7)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amc_7)
		Me.SSFrame8.Controls.Add(Me._montant_amo_6)
		Me.SSFrame8.Controls.Add(Me._montant_6)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amo_6)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amc_6)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amc_4)
		Me.SSFrame8.Controls.Add(Me._montant_amo_3)
		Me.SSFrame8.Controls.Add(Me._montant_3)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amo_3)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amc_3)
		Me.SSFrame8.Controls.Add(Me._montant_amo_2)
		Me.SSFrame8.Controls.Add(Me._montant_2)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amo_2)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amc_2)
		Me.SSFrame8.Controls.Add(Me._montant_amo_1)
		Me.SSFrame8.Controls.Add(Me._montant_1)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amo_1)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amc_1)
		Me.SSFrame8.Controls.Add(Me._montant_amo_10)
		Me.SSFrame8.Controls.Add(Me._montant_10)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amo_10)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amc_10)
		Me.SSFrame8.Controls.Add(Me._montant_amo_0)
		Me.SSFrame8.Controls.Add(Me._montant_0)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amo_0)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amc_0)
		Me.SSFrame8.Controls.Add(Me.Ccomplement)
		Me.SSFrame8.Controls.Add(Me._coeff_0)
		Me.SSFrame8.Controls.Add(Me._Cprestation_0)
		Me.SSFrame8.Controls.Add(Me._nb_km_0)
		Me.SSFrame8.Controls.Add(Me._cidk_0)
		Me.SSFrame8.Controls.Add(Me.cidf)
		Me.SSFrame8.Controls.Add(Me._Cprestation_4)
		Me.SSFrame8.Controls.Add(Me._coeff_3)
		Me.SSFrame8.Controls.Add(Me._Cprestation_3)
		Me.SSFrame8.Controls.Add(Me._coeff_2)
		Me.SSFrame8.Controls.Add(Me._Cprestation_2)
		Me.SSFrame8.Controls.Add(Me._coeff_1)
		Me.SSFrame8.Controls.Add(Me._Cprestation_1)
		Me.SSFrame8.Controls.Add(Me._montant_depassement_0)
		Me.SSFrame8.Controls.Add(Me._montant_depassement_1)
		Me.SSFrame8.Controls.Add(Me._montant_depassement_2)
		Me.SSFrame8.Controls.Add(Me._montant_depassement_3)
		Me.SSFrame8.Controls.Add(Me._montant_depassement_4)
		Me.SSFrame8.Controls.Add(Me._montant_depassement_6)
		Me.SSFrame8.Controls.Add(Me._montant_depassement_7)
		Me.SSFrame8.Controls.Add(Me._montant_depassement_10)
		Me.SSFrame8.Controls.Add(Me._montant_depassement_8)
		Me.SSFrame8.Controls.Add(Me._cidk_1)
		Me.SSFrame8.Controls.Add(Me._nb_km_1)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amc_8)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amo_8)
		Me.SSFrame8.Controls.Add(Me._montant_8)
		Me.SSFrame8.Controls.Add(Me._montant_amo_8)
		Me.SSFrame8.Controls.Add(Me._cexo_tm_8)
		Me.SSFrame8.Controls.Add(Me._montant_depassement_9)
		Me.SSFrame8.Controls.Add(Me._cidk_2)
		Me.SSFrame8.Controls.Add(Me._nb_km_2)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amc_9)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amo_9)
		Me.SSFrame8.Controls.Add(Me._montant_9)
		Me.SSFrame8.Controls.Add(Me._montant_amo_9)
		Me.SSFrame8.Controls.Add(Me._cexo_tm_9)
		Me.SSFrame8.Controls.Add(Me._montant_rmbt_amc_11)
		Me.SSFrame8.Controls.Add(Me._montant_depassement_11)
		Me.SSFrame8.Controls.Add(Me._prix_unit_10)
		Me.SSFrame8.Controls.Add(Me._prix_unit_0)
		Me.SSFrame8.Controls.Add(Me._prix_unit_4)
		Me.SSFrame8.Controls.Add(Me._prix_unit_3)
		Me.SSFrame8.Controls.Add(Me._prix_unit_2)
		Me.SSFrame8.Controls.Add(Me._prix_unit_1)
		Me.SSFrame8.Controls.Add(Me._prix_unit_9)
		Me.SSFrame8.Controls.Add(Me._prix_unit_8)
		Me.SSFrame8.Controls.Add(Me._prix_unit_7)
		Me.SSFrame8.Controls.Add(Me._prix_unit_6)
		Me.SSFrame8.Controls.Add(Me._prix_unit_11)
		Me.SSFrame8.Controls.Add(Me.SSFrame4)
		Me.SSFrame8.Controls.Add(Me.b_tarif_ss)
		Me.SSFrame8.Controls.Add(Me._bparamformule_0)
		Me.SSFrame8.Controls.Add(Me._bparamformule_1)
		Me.SSFrame8.Controls.Add(Me._bparamformule_2)
		Me.SSFrame8.Controls.Add(Me._bparamformule_3)
		Me.SSFrame8.Controls.Add(Me._bparamformule_4)
		Me.SSFrame8.Controls.Add(Me._bparamformule_5)
		Me.SSFrame8.Controls.Add(Me._bparamformule_6)
		Me.SSFrame8.Controls.Add(Me._bparamformule_7)
		Me.SSFrame8.Controls.Add(Me._bparamformule_8)
		Me.SSFrame8.Controls.Add(Me._bparamformule_9)
		Me.SSFrame8.Controls.Add(Me.Label15)
		Me.SSFrame8.Controls.Add(Me.Label14)
		Me.SSFrame8.Controls.Add(Me.Labqualif)
		Me.SSFrame8.Controls.Add(Me.Label2)
		Me.SSFrame8.Controls.Add(Me.Label12)
		Me.SSFrame8.Controls.Add(Me.Label11)
		Me.SSFrame8.Controls.Add(Me.Label10)
		Me.SSFrame8.Controls.Add(Me.Label9)
		Me.SSFrame8.Controls.Add(Me.Label8)
		Me.SSFrame8.Controls.Add(Me.Label7)
		Me.SSFrame8.Controls.Add(Me.Label6)
		Me.SSFrame8.Controls.Add(Me.Label5)
		Me.SSFrame8.Controls.Add(Me.Label4)
		Me.SSFrame8.Controls.Add(Me._x_4)
		Me.SSFrame8.Controls.Add(Me.ShapeContainer1)
		Me.SSFrame8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame8.Location = New System.Drawing.Point(5, 6)
		Me.SSFrame8.Name = "SSFrame8"
		Me.SSFrame8.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame8.Size = New System.Drawing.Size(745, 433)
		Me.SSFrame8.TabIndex = 38
		Me.SSFrame8.TabStop = False
		'
		'_Prev_0
		'
		Me._Prev_0.BackColor = System.Drawing.SystemColors.Control
		Me._Prev_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Prev_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Prev.SetIndex(Me._Prev_0, CType(0, Short))
		Me._Prev_0.Location = New System.Drawing.Point(600, 40)
		Me._Prev_0.Name = "_Prev_0"
		Me._Prev_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Prev_0.Size = New System.Drawing.Size(17, 17)
		Me._Prev_0.TabIndex = 258
		Me._Prev_0.Text = "Check1"
		Me._Prev_0.UseVisualStyleBackColor = False
		'
		'_Prev_1
		'
		Me._Prev_1.BackColor = System.Drawing.SystemColors.Control
		Me._Prev_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Prev_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Prev.SetIndex(Me._Prev_1, CType(1, Short))
		Me._Prev_1.Location = New System.Drawing.Point(600, 93)
		Me._Prev_1.Name = "_Prev_1"
		Me._Prev_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Prev_1.Size = New System.Drawing.Size(17, 17)
		Me._Prev_1.TabIndex = 257
		Me._Prev_1.Text = "Check1"
		Me._Prev_1.UseVisualStyleBackColor = False
		'
		'_Prev_2
		'
		Me._Prev_2.BackColor = System.Drawing.SystemColors.Control
		Me._Prev_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Prev_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Prev.SetIndex(Me._Prev_2, CType(2, Short))
		Me._Prev_2.Location = New System.Drawing.Point(600, 128)
		Me._Prev_2.Name = "_Prev_2"
		Me._Prev_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Prev_2.Size = New System.Drawing.Size(17, 17)
		Me._Prev_2.TabIndex = 256
		Me._Prev_2.Text = "Check1"
		Me._Prev_2.UseVisualStyleBackColor = False
		'
		'_Prev_3
		'
		Me._Prev_3.BackColor = System.Drawing.SystemColors.Control
		Me._Prev_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Prev_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Prev.SetIndex(Me._Prev_3, CType(3, Short))
		Me._Prev_3.Location = New System.Drawing.Point(600, 160)
		Me._Prev_3.Name = "_Prev_3"
		Me._Prev_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Prev_3.Size = New System.Drawing.Size(17, 17)
		Me._Prev_3.TabIndex = 255
		Me._Prev_3.Text = "Check1"
		Me._Prev_3.UseVisualStyleBackColor = False
		'
		'_Prev_4
		'
		Me._Prev_4.BackColor = System.Drawing.SystemColors.Control
		Me._Prev_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Prev_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Prev.SetIndex(Me._Prev_4, CType(4, Short))
		Me._Prev_4.Location = New System.Drawing.Point(600, 192)
		Me._Prev_4.Name = "_Prev_4"
		Me._Prev_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Prev_4.Size = New System.Drawing.Size(17, 17)
		Me._Prev_4.TabIndex = 254
		Me._Prev_4.Text = "Check1"
		Me._Prev_4.UseVisualStyleBackColor = False
		'
		'_Prev_5
		'
		Me._Prev_5.BackColor = System.Drawing.SystemColors.Control
		Me._Prev_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Prev_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Prev.SetIndex(Me._Prev_5, CType(5, Short))
		Me._Prev_5.Location = New System.Drawing.Point(600, 224)
		Me._Prev_5.Name = "_Prev_5"
		Me._Prev_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Prev_5.Size = New System.Drawing.Size(17, 17)
		Me._Prev_5.TabIndex = 253
		Me._Prev_5.Text = "Check1"
		Me._Prev_5.UseVisualStyleBackColor = False
		'
		'_taux_0
		'
		Me._taux_0.AcceptsReturn = True
		Me._taux_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._taux_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._taux_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.taux.SetIndex(Me._taux_0, CType(0, Short))
		Me._taux_0.Location = New System.Drawing.Point(208, 35)
		Me._taux_0.MaxLength = 0
		Me._taux_0.Name = "_taux_0"
		Me._taux_0.ReadOnly = True
		Me._taux_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taux_0.Size = New System.Drawing.Size(29, 20)
		Me._taux_0.TabIndex = 251
		Me._taux_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_taux_1
		'
		Me._taux_1.AcceptsReturn = True
		Me._taux_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._taux_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._taux_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.taux.SetIndex(Me._taux_1, CType(1, Short))
		Me._taux_1.Location = New System.Drawing.Point(208, 91)
		Me._taux_1.MaxLength = 0
		Me._taux_1.Name = "_taux_1"
		Me._taux_1.ReadOnly = True
		Me._taux_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taux_1.Size = New System.Drawing.Size(29, 20)
		Me._taux_1.TabIndex = 250
		Me._taux_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_taux_2
		'
		Me._taux_2.AcceptsReturn = True
		Me._taux_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._taux_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._taux_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.taux.SetIndex(Me._taux_2, CType(2, Short))
		Me._taux_2.Location = New System.Drawing.Point(208, 126)
		Me._taux_2.MaxLength = 0
		Me._taux_2.Name = "_taux_2"
		Me._taux_2.ReadOnly = True
		Me._taux_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taux_2.Size = New System.Drawing.Size(29, 20)
		Me._taux_2.TabIndex = 249
		Me._taux_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_taux_3
		'
		Me._taux_3.AcceptsReturn = True
		Me._taux_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._taux_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._taux_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.taux.SetIndex(Me._taux_3, CType(3, Short))
		Me._taux_3.Location = New System.Drawing.Point(208, 157)
		Me._taux_3.MaxLength = 0
		Me._taux_3.Name = "_taux_3"
		Me._taux_3.ReadOnly = True
		Me._taux_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taux_3.Size = New System.Drawing.Size(29, 20)
		Me._taux_3.TabIndex = 248
		Me._taux_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_taux_4
		'
		Me._taux_4.AcceptsReturn = True
		Me._taux_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._taux_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._taux_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.taux.SetIndex(Me._taux_4, CType(4, Short))
		Me._taux_4.Location = New System.Drawing.Point(208, 186)
		Me._taux_4.MaxLength = 0
		Me._taux_4.Name = "_taux_4"
		Me._taux_4.ReadOnly = True
		Me._taux_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taux_4.Size = New System.Drawing.Size(29, 20)
		Me._taux_4.TabIndex = 247
		Me._taux_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_taux_5
		'
		Me._taux_5.AcceptsReturn = True
		Me._taux_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._taux_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._taux_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.taux.SetIndex(Me._taux_5, CType(5, Short))
		Me._taux_5.Location = New System.Drawing.Point(208, 217)
		Me._taux_5.MaxLength = 0
		Me._taux_5.Name = "_taux_5"
		Me._taux_5.ReadOnly = True
		Me._taux_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taux_5.Size = New System.Drawing.Size(29, 20)
		Me._taux_5.TabIndex = 246
		Me._taux_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_taux_6
		'
		Me._taux_6.AcceptsReturn = True
		Me._taux_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._taux_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._taux_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.taux.SetIndex(Me._taux_6, CType(6, Short))
		Me._taux_6.Location = New System.Drawing.Point(208, 248)
		Me._taux_6.MaxLength = 0
		Me._taux_6.Name = "_taux_6"
		Me._taux_6.ReadOnly = True
		Me._taux_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taux_6.Size = New System.Drawing.Size(29, 20)
		Me._taux_6.TabIndex = 245
		Me._taux_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_taux_7
		'
		Me._taux_7.AcceptsReturn = True
		Me._taux_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._taux_7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._taux_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.taux.SetIndex(Me._taux_7, CType(7, Short))
		Me._taux_7.Location = New System.Drawing.Point(208, 274)
		Me._taux_7.MaxLength = 0
		Me._taux_7.Name = "_taux_7"
		Me._taux_7.ReadOnly = True
		Me._taux_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taux_7.Size = New System.Drawing.Size(29, 20)
		Me._taux_7.TabIndex = 244
		Me._taux_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_taux_8
		'
		Me._taux_8.AcceptsReturn = True
		Me._taux_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._taux_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._taux_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.taux.SetIndex(Me._taux_8, CType(8, Short))
		Me._taux_8.Location = New System.Drawing.Point(208, 301)
		Me._taux_8.MaxLength = 0
		Me._taux_8.Name = "_taux_8"
		Me._taux_8.ReadOnly = True
		Me._taux_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taux_8.Size = New System.Drawing.Size(29, 20)
		Me._taux_8.TabIndex = 243
		Me._taux_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_taux_9
		'
		Me._taux_9.AcceptsReturn = True
		Me._taux_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._taux_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._taux_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.taux.SetIndex(Me._taux_9, CType(9, Short))
		Me._taux_9.Location = New System.Drawing.Point(208, 328)
		Me._taux_9.MaxLength = 0
		Me._taux_9.Name = "_taux_9"
		Me._taux_9.ReadOnly = True
		Me._taux_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taux_9.Size = New System.Drawing.Size(29, 20)
		Me._taux_9.TabIndex = 242
		Me._taux_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_taux_10
		'
		Me._taux_10.AcceptsReturn = True
		Me._taux_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._taux_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._taux_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.taux.SetIndex(Me._taux_10, CType(10, Short))
		Me._taux_10.Location = New System.Drawing.Point(208, 62)
		Me._taux_10.MaxLength = 0
		Me._taux_10.Name = "_taux_10"
		Me._taux_10.ReadOnly = True
		Me._taux_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taux_10.Size = New System.Drawing.Size(29, 20)
		Me._taux_10.TabIndex = 241
		Me._taux_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'_CFormuleAMCActe_9
		'
		Me._CFormuleAMCActe_9.BackColor = System.Drawing.SystemColors.Window
		Me._CFormuleAMCActe_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._CFormuleAMCActe_9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._CFormuleAMCActe_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CFormuleAMCActe.SetIndex(Me._CFormuleAMCActe_9, CType(9, Short))
		Me._CFormuleAMCActe_9.Location = New System.Drawing.Point(667, 328)
		Me._CFormuleAMCActe_9.Name = "_CFormuleAMCActe_9"
		Me._CFormuleAMCActe_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._CFormuleAMCActe_9.Size = New System.Drawing.Size(41, 21)
		Me._CFormuleAMCActe_9.TabIndex = 230
		'
		'_CFormuleAMCActe_8
		'
		Me._CFormuleAMCActe_8.BackColor = System.Drawing.SystemColors.Window
		Me._CFormuleAMCActe_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._CFormuleAMCActe_8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._CFormuleAMCActe_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CFormuleAMCActe.SetIndex(Me._CFormuleAMCActe_8, CType(8, Short))
		Me._CFormuleAMCActe_8.Location = New System.Drawing.Point(667, 301)
		Me._CFormuleAMCActe_8.Name = "_CFormuleAMCActe_8"
		Me._CFormuleAMCActe_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._CFormuleAMCActe_8.Size = New System.Drawing.Size(41, 21)
		Me._CFormuleAMCActe_8.TabIndex = 228
		'
		'_CFormuleAMCActe_7
		'
		Me._CFormuleAMCActe_7.BackColor = System.Drawing.SystemColors.Window
		Me._CFormuleAMCActe_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._CFormuleAMCActe_7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._CFormuleAMCActe_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CFormuleAMCActe.SetIndex(Me._CFormuleAMCActe_7, CType(7, Short))
		Me._CFormuleAMCActe_7.Location = New System.Drawing.Point(667, 274)
		Me._CFormuleAMCActe_7.Name = "_CFormuleAMCActe_7"
		Me._CFormuleAMCActe_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		InitializeComponentPart2()
		InitializeComponentPart3()
		InitializeComponentPart4()
		InitializeComponentPart5()
     End Sub
#End Region
         End Class
