Partial Class frmdefssv
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmdefssv))
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.tout = New System.Windows.Forms.Panel()
    Me.ssv = New System.Windows.Forms.TabControl()
    Me._ssv_TabPage1 = New System.Windows.Forms.TabPage()
    Me.SSFrame5 = New System.Windows.Forms.GroupBox()
    Me.cspecialite = New System.Windows.Forms.ComboBox()
    Me.nom_specialite = New System.Windows.Forms.TextBox()
    Me._z_4 = New System.Windows.Forms.GroupBox()
    Me.lprestation = New System.Windows.Forms.ListBox()
    Me.SSFrame1 = New System.Windows.Forms.GroupBox()
    Me.date_ssv_pr = New System.Windows.Forms.TextBox()
    Me.S_date_av = New System.Windows.Forms.GroupBox()
    Me.nuit_av = New System.Windows.Forms.TextBox()
    Me.dimanche_av = New System.Windows.Forms.TextBox()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.Label10 = New System.Windows.Forms.Label()
    Me.s_date_ap = New System.Windows.Forms.GroupBox()
    Me.dimanche_ap = New System.Windows.Forms.TextBox()
    Me.nuit_ap = New System.Windows.Forms.TextBox()
    Me.Label11 = New System.Windows.Forms.Label()
    Me.Label12 = New System.Windows.Forms.Label()
    Me._Label8_3 = New System.Windows.Forms.Label()
    Me.agree = New CTRLTeltarex.Altysecheck()
    Me._ssv_TabPage2 = New System.Windows.Forms.TabPage()
    Me.SSFrame6 = New System.Windows.Forms.GroupBox()
    Me._logiciel_1 = New System.Windows.Forms.GroupBox()
    Me._nom_1 = New System.Windows.Forms.Label()
    Me._version_1 = New System.Windows.Forms.Label()
    Me._tdate_1 = New System.Windows.Forms.Label()
    Me._checksum_1 = New System.Windows.Forms.Label()
    Me._Label3_14 = New System.Windows.Forms.Label()
    Me._Label3_13 = New System.Windows.Forms.Label()
    Me._Label3_12 = New System.Windows.Forms.Label()
    Me._Label3_11 = New System.Windows.Forms.Label()
    Me._logiciel_0 = New System.Windows.Forms.GroupBox()
    Me._checksum_0 = New System.Windows.Forms.Label()
    Me._tdate_0 = New System.Windows.Forms.Label()
    Me._version_0 = New System.Windows.Forms.Label()
    Me._nom_0 = New System.Windows.Forms.Label()
    Me._Label3_10 = New System.Windows.Forms.Label()
    Me._Label3_9 = New System.Windows.Forms.Label()
    Me._Label3_8 = New System.Windows.Forms.Label()
    Me._Label3_7 = New System.Windows.Forms.Label()
    Me.Frame2 = New System.Windows.Forms.GroupBox()
    Me.File = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox()
    Me.clecteur = New System.Windows.Forms.ComboBox()
    Me.maj_soft = New System.Windows.Forms.Button()
    Me.marque = New System.Windows.Forms.Label()
    Me.ltype = New System.Windows.Forms.Label()
    Me.num_serie = New System.Windows.Forms.Label()
    Me.os = New System.Windows.Forms.Label()
    Me._Label3_3 = New System.Windows.Forms.Label()
    Me._Label3_4 = New System.Windows.Forms.Label()
    Me._Label3_5 = New System.Windows.Forms.Label()
    Me._Label3_6 = New System.Windows.Forms.Label()
    Me.Frame1 = New System.Windows.Forms.GroupBox()
    Me.BTest = New System.Windows.Forms.Button()
    Me.BConfig = New System.Windows.Forms.Button()
    Me.num_version_galss = New System.Windows.Forms.Label()
    Me.num_version_pss = New System.Windows.Forms.Label()
    Me.num_version_ssv = New System.Windows.Forms.Label()
    Me.lNumVersionBiblio = New System.Windows.Forms.Label()
    Me.lNumVersionTables = New System.Windows.Forms.Label()
    Me.lFichierScript = New System.Windows.Forms.Label()
    Me.lLibelleTables = New System.Windows.Forms.Label()
    Me.lVersionServeur = New System.Windows.Forms.Label()
    Me.LversionGestion = New System.Windows.Forms.Label()
    Me.LversionClient = New System.Windows.Forms.Label()
    Me.lVersionBiblioGalss = New System.Windows.Forms.Label()
    Me._Label3_19 = New System.Windows.Forms.Label()
    Me._Label3_20 = New System.Windows.Forms.Label()
    Me._Label3_21 = New System.Windows.Forms.Label()
    Me._Label3_22 = New System.Windows.Forms.Label()
    Me._Label3_0 = New System.Windows.Forms.Label()
    Me._Label3_1 = New System.Windows.Forms.Label()
    Me._Label3_2 = New System.Windows.Forms.Label()
    Me._Label3_23 = New System.Windows.Forms.Label()
    Me._Label3_24 = New System.Windows.Forms.Label()
    Me._Label3_25 = New System.Windows.Forms.Label()
    Me._x_26 = New System.Windows.Forms.Label()
    Me.SSFrame2 = New System.Windows.Forms.GroupBox()
    Me.TDateLecteur = New System.Windows.Forms.TextBox()
    Me.THeureLecteur = New System.Windows.Forms.TextBox()
    Me.BMajDateHeure = New System.Windows.Forms.Button()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me._logiciel_2 = New System.Windows.Forms.GroupBox()
    Me._checksum_2 = New System.Windows.Forms.Label()
    Me._tdate_2 = New System.Windows.Forms.Label()
    Me._version_2 = New System.Windows.Forms.Label()
    Me._nom_2 = New System.Windows.Forms.Label()
    Me._Label3_15 = New System.Windows.Forms.Label()
    Me._Label3_16 = New System.Windows.Forms.Label()
    Me._Label3_17 = New System.Windows.Forms.Label()
    Me._Label3_18 = New System.Windows.Forms.Label()
    Me._ssv_TabPage3 = New System.Windows.Forms.TabPage()
    Me.SSFrame8 = New System.Windows.Forms.GroupBox()
    Me.FrTable = New System.Windows.Forms.GroupBox()
    Me.bVidage = New System.Windows.Forms.Button()
    Me.BAnnuleForcage = New System.Windows.Forms.Button()
    Me.BAddEnr = New System.Windows.Forms.Button()
    Me.BEffaceEnr = New System.Windows.Forms.Button()
    Me.tLegende = New System.Windows.Forms.TextBox()
    Me.GridTable = New AxMSFlexGridLib.AxMSFlexGrid()
    Me.Label20 = New System.Windows.Forms.Label()
    Me.SSFrame7 = New System.Windows.Forms.GroupBox()
    Me.ChargerCorrespondances = New System.Windows.Forms.Button()
    Me.BAaddConv = New System.Windows.Forms.Button()
    Me.BRegroupe = New System.Windows.Forms.Button()
    Me.bMajConv = New System.Windows.Forms.Button()
    Me.SSFrame10 = New System.Windows.Forms.GroupBox()
    Me.cAccident = New System.Windows.Forms.ComboBox()
    Me.cParcours = New System.Windows.Forms.ComboBox()
    Me.cRegimePart = New System.Windows.Forms.ComboBox()
    Me.cAutres = New System.Windows.Forms.ComboBox()
    Me.BAnnuleTousForcage = New System.Windows.Forms.Button()
    Me.Label13 = New System.Windows.Forms.Label()
    Me.Label14 = New System.Windows.Forms.Label()
    Me.Label19 = New System.Windows.Forms.Label()
    Me.Label21 = New System.Windows.Forms.Label()
    Me._ssv_TabPage4 = New System.Windows.Forms.TabPage()
    Me.ChargerFichierOrga = New System.Windows.Forms.Button()
    Me.SSCaisse = New System.Windows.Forms.GroupBox()
    Me.TCodeinformatique = New System.Windows.Forms.TextBox()
    Me.TCodeDestinataire = New System.Windows.Forms.TextBox()
    Me.TNomCaisseCentre = New System.Windows.Forms.TextBox()
    Me.TCodeCentre = New System.Windows.Forms.TextBox()
    Me.TCodeCaisse = New System.Windows.Forms.TextBox()
    Me.CCaisse = New System.Windows.Forms.ComboBox()
    Me._BAjouter_1 = New System.Windows.Forms.Button()
    Me._BSupprimer_1 = New System.Windows.Forms.Button()
    Me._Label15_7 = New System.Windows.Forms.Label()
    Me._Label15_6 = New System.Windows.Forms.Label()
    Me._Label15_5 = New System.Windows.Forms.Label()
    Me._Label15_4 = New System.Windows.Forms.Label()
    Me._Label15_3 = New System.Windows.Forms.Label()
    Me.SSFrame4 = New System.Windows.Forms.GroupBox()
    Me.TTypeRegime = New System.Windows.Forms.TextBox()
    Me._BAjouter_0 = New System.Windows.Forms.Button()
    Me.TNomRegime = New System.Windows.Forms.TextBox()
    Me.TCodeRegime = New System.Windows.Forms.TextBox()
    Me.Cregime = New System.Windows.Forms.ComboBox()
    Me._BSupprimer_0 = New System.Windows.Forms.Button()
    Me._Label15_2 = New System.Windows.Forms.Label()
    Me._Label15_1 = New System.Windows.Forms.Label()
    Me._Label15_0 = New System.Windows.Forms.Label()
    Me._ssv_TabPage5 = New System.Windows.Forms.TabPage()
    Me.SSFrame9 = New System.Windows.Forms.GroupBox()
    Me.BSupprTLA = New System.Windows.Forms.Button()
    Me.GridTla = New AxMSFlexGridLib.AxMSFlexGrid()
    Me._Label15_17 = New System.Windows.Forms.Label()
    Me._Label15_16 = New System.Windows.Forms.Label()
    Me._Label15_15 = New System.Windows.Forms.Label()
    Me._Label15_14 = New System.Windows.Forms.Label()
    Me._Label15_13 = New System.Windows.Forms.Label()
    Me._Label15_12 = New System.Windows.Forms.Label()
    Me.ParcoursDeSoins = New System.Windows.Forms.TabPage()
    Me.Button8 = New System.Windows.Forms.Button()
    Me.Button7 = New System.Windows.Forms.Button()
    Me.Button6 = New System.Windows.Forms.Button()
    Me.Button5 = New System.Windows.Forms.Button()
    Me.Button4 = New System.Windows.Forms.Button()
    Me.Button3 = New System.Windows.Forms.Button()
    Me.Button2 = New System.Windows.Forms.Button()
    Me.Button1 = New System.Windows.Forms.Button()
    Me.CodesPrestations = New System.Windows.Forms.TabPage()
    Me.Button16 = New System.Windows.Forms.Button()
    Me.Button15 = New System.Windows.Forms.Button()
    Me.Button14 = New System.Windows.Forms.Button()
    Me.Button13 = New System.Windows.Forms.Button()
    Me.Button12 = New System.Windows.Forms.Button()
    Me.Button11 = New System.Windows.Forms.Button()
    Me.Button10 = New System.Windows.Forms.Button()
    Me.Button9 = New System.Windows.Forms.Button()
    Me.enregistre = New System.Windows.Forms.Button()
    Me.retour = New System.Windows.Forms.Button()
    Me.imprime = New System.Windows.Forms.Button()
    Me.annule = New System.Windows.Forms.Button()
    Me.ajoute = New System.Windows.Forms.Button()
    Me.efface = New System.Windows.Forms.Button()
    Me.Label15 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.Label2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.Label3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.Label8 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.checksum = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.logiciel = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
    Me.nom = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.tdate = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.version = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.x = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.tout.SuspendLayout()
    Me.ssv.SuspendLayout()
    Me._ssv_TabPage1.SuspendLayout()
    Me.SSFrame5.SuspendLayout()
    Me._z_4.SuspendLayout()
    Me.SSFrame1.SuspendLayout()
    Me.S_date_av.SuspendLayout()
    Me.s_date_ap.SuspendLayout()
    Me._ssv_TabPage2.SuspendLayout()
    Me.SSFrame6.SuspendLayout()
    Me._logiciel_1.SuspendLayout()
    Me._logiciel_0.SuspendLayout()
    Me.Frame2.SuspendLayout()
    Me.Frame1.SuspendLayout()
    Me.SSFrame2.SuspendLayout()
    Me._logiciel_2.SuspendLayout()
    Me._ssv_TabPage3.SuspendLayout()
    Me.SSFrame8.SuspendLayout()
    Me.FrTable.SuspendLayout()
    CType(Me.GridTable, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SSFrame7.SuspendLayout()
    Me.SSFrame10.SuspendLayout()
    Me._ssv_TabPage4.SuspendLayout()
    Me.SSCaisse.SuspendLayout()
    Me.SSFrame4.SuspendLayout()
    Me._ssv_TabPage5.SuspendLayout()
    Me.SSFrame9.SuspendLayout()
    CType(Me.GridTla, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.ParcoursDeSoins.SuspendLayout()
    Me.CodesPrestations.SuspendLayout()
    CType(Me.Label15, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label8, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.checksum, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.logiciel, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.nom, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.tdate, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.version, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.x, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'tout
    '
    Me.tout.BackColor = System.Drawing.SystemColors.Control
    Me.tout.Controls.Add(Me.ssv)
    Me.tout.Controls.Add(Me.enregistre)
    Me.tout.Controls.Add(Me.retour)
    Me.tout.Controls.Add(Me.imprime)
    Me.tout.Controls.Add(Me.annule)
    Me.tout.Controls.Add(Me.ajoute)
    Me.tout.Controls.Add(Me.efface)
    Me.tout.Location = New System.Drawing.Point(16, 12)
    Me.tout.Name = "tout"
    Me.tout.Size = New System.Drawing.Size(767, 480)
    Me.tout.TabIndex = 0
    '
    'ssv
    '
    Me.ssv.Controls.Add(Me._ssv_TabPage1)
    Me.ssv.Controls.Add(Me._ssv_TabPage2)
    Me.ssv.Controls.Add(Me._ssv_TabPage3)
    Me.ssv.Controls.Add(Me._ssv_TabPage4)
    Me.ssv.Controls.Add(Me._ssv_TabPage5)
    Me.ssv.Controls.Add(Me.ParcoursDeSoins)
    Me.ssv.Controls.Add(Me.CodesPrestations)
    Me.ssv.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.ssv.ItemSize = New System.Drawing.Size(42, 18)
    Me.ssv.Location = New System.Drawing.Point(8, 8)
    Me.ssv.Name = "ssv"
    Me.ssv.SelectedIndex = 1
    Me.ssv.Size = New System.Drawing.Size(753, 430)
    Me.ssv.TabIndex = 25
    '
    '_ssv_TabPage1
    '
    Me._ssv_TabPage1.Controls.Add(Me.SSFrame5)
    Me._ssv_TabPage1.Location = New System.Drawing.Point(4, 22)
    Me._ssv_TabPage1.Name = "_ssv_TabPage1"
    Me._ssv_TabPage1.Size = New System.Drawing.Size(745, 404)
    Me._ssv_TabPage1.TabIndex = 1
    Me._ssv_TabPage1.Text = "Spécialités"
    '
    'SSFrame5
    '
    Me.SSFrame5.Controls.Add(Me.cspecialite)
    Me.SSFrame5.Controls.Add(Me.nom_specialite)
    Me.SSFrame5.Controls.Add(Me._z_4)
    Me.SSFrame5.Controls.Add(Me.SSFrame1)
    Me.SSFrame5.Controls.Add(Me.agree)
    Me.SSFrame5.Location = New System.Drawing.Point(24, 32)
    Me.SSFrame5.Name = "SSFrame5"
    Me.SSFrame5.Size = New System.Drawing.Size(712, 393)
    Me.SSFrame5.TabIndex = 83
    Me.SSFrame5.TabStop = False
    '
    'cspecialite
    '
    Me.cspecialite.BackColor = System.Drawing.SystemColors.Window
    Me.cspecialite.Cursor = System.Windows.Forms.Cursors.Default
    Me.cspecialite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cspecialite.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cspecialite.Location = New System.Drawing.Point(26, 16)
    Me.cspecialite.Name = "cspecialite"
    Me.cspecialite.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cspecialite.Size = New System.Drawing.Size(261, 21)
    Me.cspecialite.TabIndex = 85
    '
    'nom_specialite
    '
    Me.nom_specialite.AcceptsReturn = True
    Me.nom_specialite.BackColor = System.Drawing.SystemColors.Window
    Me.nom_specialite.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.nom_specialite.ForeColor = System.Drawing.SystemColors.WindowText
    Me.nom_specialite.Location = New System.Drawing.Point(294, 18)
    Me.nom_specialite.MaxLength = 0
    Me.nom_specialite.Name = "nom_specialite"
    Me.nom_specialite.ReadOnly = True
    Me.nom_specialite.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.nom_specialite.Size = New System.Drawing.Size(345, 20)
    Me.nom_specialite.TabIndex = 84
    Me.nom_specialite.Text = "Text1"
    '
    '_z_4
    '
    Me._z_4.Controls.Add(Me.lprestation)
    Me._z_4.Location = New System.Drawing.Point(24, 45)
    Me._z_4.Name = "_z_4"
    Me._z_4.Size = New System.Drawing.Size(159, 336)
    Me._z_4.TabIndex = 86
    Me._z_4.TabStop = False
    '
    'lprestation
    '
    Me.lprestation.BackColor = System.Drawing.SystemColors.Window
    Me.lprestation.Cursor = System.Windows.Forms.Cursors.Default
    Me.lprestation.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lprestation.Location = New System.Drawing.Point(10, 16)
    Me.lprestation.Name = "lprestation"
    Me.lprestation.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lprestation.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
    Me.lprestation.Size = New System.Drawing.Size(139, 303)
    Me.lprestation.Sorted = True
    Me.lprestation.TabIndex = 87
    '
    'SSFrame1
    '
    Me.SSFrame1.Controls.Add(Me.date_ssv_pr)
    Me.SSFrame1.Controls.Add(Me.S_date_av)
    Me.SSFrame1.Controls.Add(Me.s_date_ap)
    Me.SSFrame1.Controls.Add(Me._Label8_3)
    Me.SSFrame1.Location = New System.Drawing.Point(196, 122)
    Me.SSFrame1.Name = "SSFrame1"
    Me.SSFrame1.Size = New System.Drawing.Size(365, 256)
    Me.SSFrame1.TabIndex = 88
    Me.SSFrame1.TabStop = False
    Me.SSFrame1.Text = "Tarifs des compléments ""Nuit"" et ""Dimanche"""
    '
    'date_ssv_pr
    '
    Me.date_ssv_pr.AcceptsReturn = True
    Me.date_ssv_pr.BackColor = System.Drawing.SystemColors.Window
    Me.date_ssv_pr.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.date_ssv_pr.ForeColor = System.Drawing.SystemColors.WindowText
    Me.date_ssv_pr.Location = New System.Drawing.Point(230, 38)
    Me.date_ssv_pr.MaxLength = 0
    Me.date_ssv_pr.Name = "date_ssv_pr"
    Me.date_ssv_pr.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.date_ssv_pr.Size = New System.Drawing.Size(89, 20)
    Me.date_ssv_pr.TabIndex = 89
    Me.date_ssv_pr.Text = "Text1"
    '
    'S_date_av
    '
    Me.S_date_av.Controls.Add(Me.nuit_av)
    Me.S_date_av.Controls.Add(Me.dimanche_av)
    Me.S_date_av.Controls.Add(Me.Label9)
    Me.S_date_av.Controls.Add(Me.Label10)
    Me.S_date_av.Location = New System.Drawing.Point(16, 68)
    Me.S_date_av.Name = "S_date_av"
    Me.S_date_av.Size = New System.Drawing.Size(325, 85)
    Me.S_date_av.TabIndex = 90
    Me.S_date_av.TabStop = False
    Me.S_date_av.Text = "Avant le"
    '
    'nuit_av
    '
    Me.nuit_av.AcceptsReturn = True
    Me.nuit_av.BackColor = System.Drawing.SystemColors.Window
    Me.nuit_av.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.nuit_av.ForeColor = System.Drawing.SystemColors.WindowText
    Me.nuit_av.Location = New System.Drawing.Point(214, 18)
    Me.nuit_av.MaxLength = 0
    Me.nuit_av.Name = "nuit_av"
    Me.nuit_av.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.nuit_av.Size = New System.Drawing.Size(95, 20)
    Me.nuit_av.TabIndex = 92
    Me.nuit_av.Text = "Text1"
    '
    'dimanche_av
    '
    Me.dimanche_av.AcceptsReturn = True
    Me.dimanche_av.BackColor = System.Drawing.SystemColors.Window
    Me.dimanche_av.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.dimanche_av.ForeColor = System.Drawing.SystemColors.WindowText
    Me.dimanche_av.Location = New System.Drawing.Point(214, 50)
    Me.dimanche_av.MaxLength = 0
    Me.dimanche_av.Name = "dimanche_av"
    Me.dimanche_av.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.dimanche_av.Size = New System.Drawing.Size(95, 20)
    Me.dimanche_av.TabIndex = 91
    Me.dimanche_av.Text = "Text1"
    '
    'Label9
    '
    Me.Label9.AutoSize = True
    Me.Label9.BackColor = System.Drawing.SystemColors.Control
    Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label9.Location = New System.Drawing.Point(52, 22)
    Me.Label9.Name = "Label9"
    Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label9.Size = New System.Drawing.Size(159, 13)
    Me.Label9.TabIndex = 94
    Me.Label9.Text = "Montant du complement  NUIT :"
    '
    'Label10
    '
    Me.Label10.AutoSize = True
    Me.Label10.BackColor = System.Drawing.SystemColors.Control
    Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label10.Location = New System.Drawing.Point(20, 52)
    Me.Label10.Name = "Label10"
    Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label10.Size = New System.Drawing.Size(190, 13)
    Me.Label10.TabIndex = 93
    Me.Label10.Text = "Montant du complement  DIMANCHE :"
    '
    's_date_ap
    '
    Me.s_date_ap.Controls.Add(Me.dimanche_ap)
    Me.s_date_ap.Controls.Add(Me.nuit_ap)
    Me.s_date_ap.Controls.Add(Me.Label11)
    Me.s_date_ap.Controls.Add(Me.Label12)
    Me.s_date_ap.Location = New System.Drawing.Point(16, 160)
    Me.s_date_ap.Name = "s_date_ap"
    Me.s_date_ap.Size = New System.Drawing.Size(325, 85)
    Me.s_date_ap.TabIndex = 95
    Me.s_date_ap.TabStop = False
    Me.s_date_ap.Text = "Après le"
    '
    'dimanche_ap
    '
    Me.dimanche_ap.AcceptsReturn = True
    Me.dimanche_ap.BackColor = System.Drawing.SystemColors.Window
    Me.dimanche_ap.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.dimanche_ap.ForeColor = System.Drawing.SystemColors.WindowText
    Me.dimanche_ap.Location = New System.Drawing.Point(216, 52)
    Me.dimanche_ap.MaxLength = 0
    Me.dimanche_ap.Name = "dimanche_ap"
    Me.dimanche_ap.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.dimanche_ap.Size = New System.Drawing.Size(95, 20)
    Me.dimanche_ap.TabIndex = 97
    Me.dimanche_ap.Text = "Text1"
    '
    'nuit_ap
    '
    Me.nuit_ap.AcceptsReturn = True
    Me.nuit_ap.BackColor = System.Drawing.SystemColors.Window
    Me.nuit_ap.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.nuit_ap.ForeColor = System.Drawing.SystemColors.WindowText
    Me.nuit_ap.Location = New System.Drawing.Point(215, 19)
    Me.nuit_ap.MaxLength = 0
    Me.nuit_ap.Name = "nuit_ap"
    Me.nuit_ap.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.nuit_ap.Size = New System.Drawing.Size(95, 20)
    Me.nuit_ap.TabIndex = 96
    Me.nuit_ap.Text = "Text1"
    '
    'Label11
    '
    Me.Label11.AutoSize = True
    Me.Label11.BackColor = System.Drawing.SystemColors.Control
    Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label11.Location = New System.Drawing.Point(54, 24)
    Me.Label11.Name = "Label11"
    Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label11.Size = New System.Drawing.Size(159, 13)
    Me.Label11.TabIndex = 99
    Me.Label11.Text = "Montant du complement  NUIT :"
    '
    'Label12
    '
    Me.Label12.AutoSize = True
    Me.Label12.BackColor = System.Drawing.SystemColors.Control
    Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label12.Location = New System.Drawing.Point(22, 54)
    Me.Label12.Name = "Label12"
    Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label12.Size = New System.Drawing.Size(190, 13)
    Me.Label12.TabIndex = 98
    Me.Label12.Text = "Montant du complement  DIMANCHE :"
    '
    '_Label8_3
    '
    Me._Label8_3.AutoSize = True
    Me._Label8_3.BackColor = System.Drawing.SystemColors.Control
    Me._Label8_3.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label8_3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label8.SetIndex(Me._Label8_3, CType(3, Short))
    Me._Label8_3.Location = New System.Drawing.Point(80, 42)
    Me._Label8_3.Name = "_Label8_3"
    Me._Label8_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label8_3.Size = New System.Drawing.Size(148, 13)
    Me._Label8_3.TabIndex = 100
    Me._Label8_3.Text = "Date du changement de tarif :"
    '
    'agree
    '
    Me.agree.Location = New System.Drawing.Point(299, 51)
    Me.agree.Name = "agree"
    Me.agree.Size = New System.Drawing.Size(206, 18)
    Me.agree.TabIndex = 101
    Me.agree.Text = "Spécialité agréée"
    '
    '_ssv_TabPage2
    '
    Me._ssv_TabPage2.Controls.Add(Me.SSFrame6)
    Me._ssv_TabPage2.Location = New System.Drawing.Point(4, 22)
    Me._ssv_TabPage2.Name = "_ssv_TabPage2"
    Me._ssv_TabPage2.Size = New System.Drawing.Size(745, 404)
    Me._ssv_TabPage2.TabIndex = 2
    Me._ssv_TabPage2.Text = "Configuration"
    '
    'SSFrame6
    '
    Me.SSFrame6.Controls.Add(Me._logiciel_1)
    Me.SSFrame6.Controls.Add(Me._logiciel_0)
    Me.SSFrame6.Controls.Add(Me.Frame2)
    Me.SSFrame6.Controls.Add(Me.Frame1)
    Me.SSFrame6.Controls.Add(Me.SSFrame2)
    Me.SSFrame6.Controls.Add(Me._logiciel_2)
    Me.SSFrame6.Location = New System.Drawing.Point(24, 24)
    Me.SSFrame6.Name = "SSFrame6"
    Me.SSFrame6.Size = New System.Drawing.Size(712, 393)
    Me.SSFrame6.TabIndex = 102
    Me.SSFrame6.TabStop = False
    '
    '_logiciel_1
    '
    Me._logiciel_1.BackColor = System.Drawing.SystemColors.Control
    Me._logiciel_1.Controls.Add(Me._nom_1)
    Me._logiciel_1.Controls.Add(Me._version_1)
    Me._logiciel_1.Controls.Add(Me._tdate_1)
    Me._logiciel_1.Controls.Add(Me._checksum_1)
    Me._logiciel_1.Controls.Add(Me._Label3_14)
    Me._logiciel_1.Controls.Add(Me._Label3_13)
    Me._logiciel_1.Controls.Add(Me._Label3_12)
    Me._logiciel_1.Controls.Add(Me._Label3_11)
    Me._logiciel_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.logiciel.SetIndex(Me._logiciel_1, CType(1, Short))
    Me._logiciel_1.Location = New System.Drawing.Point(432, 128)
    Me._logiciel_1.Name = "_logiciel_1"
    Me._logiciel_1.Padding = New System.Windows.Forms.Padding(0)
    Me._logiciel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._logiciel_1.Size = New System.Drawing.Size(211, 118)
    Me._logiciel_1.TabIndex = 169
    Me._logiciel_1.TabStop = False
    Me._logiciel_1.Text = "Logiciel n°2"
    Me._logiciel_1.Visible = False
    '
    '_nom_1
    '
    Me._nom_1.BackColor = System.Drawing.SystemColors.Control
    Me._nom_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me._nom_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._nom_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.nom.SetIndex(Me._nom_1, CType(1, Short))
    Me._nom_1.Location = New System.Drawing.Point(103, 22)
    Me._nom_1.Name = "_nom_1"
    Me._nom_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._nom_1.Size = New System.Drawing.Size(100, 17)
    Me._nom_1.TabIndex = 173
    Me._nom_1.Text = "      "
    '
    '_version_1
    '
    Me._version_1.BackColor = System.Drawing.SystemColors.Control
    Me._version_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me._version_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._version_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.version.SetIndex(Me._version_1, CType(1, Short))
    Me._version_1.Location = New System.Drawing.Point(103, 46)
    Me._version_1.Name = "_version_1"
    Me._version_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._version_1.Size = New System.Drawing.Size(100, 17)
    Me._version_1.TabIndex = 172
    Me._version_1.Text = "      "
    '
    '_tdate_1
    '
    Me._tdate_1.BackColor = System.Drawing.SystemColors.Control
    Me._tdate_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me._tdate_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._tdate_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.tdate.SetIndex(Me._tdate_1, CType(1, Short))
    Me._tdate_1.Location = New System.Drawing.Point(103, 69)
    Me._tdate_1.Name = "_tdate_1"
    Me._tdate_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._tdate_1.Size = New System.Drawing.Size(100, 17)
    Me._tdate_1.TabIndex = 171
    Me._tdate_1.Text = "      "
    '
    '_checksum_1
    '
    Me._checksum_1.BackColor = System.Drawing.SystemColors.Control
    Me._checksum_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me._checksum_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._checksum_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.checksum.SetIndex(Me._checksum_1, CType(1, Short))
    Me._checksum_1.Location = New System.Drawing.Point(103, 92)
    Me._checksum_1.Name = "_checksum_1"
    Me._checksum_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._checksum_1.Size = New System.Drawing.Size(100, 17)
    Me._checksum_1.TabIndex = 170
    Me._checksum_1.Text = "      "
    '
    '_Label3_14
    '
    Me._Label3_14.AutoSize = True
    Me._Label3_14.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_14.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_14.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_14, CType(14, Short))
    Me._Label3_14.Location = New System.Drawing.Point(18, 20)
    Me._Label3_14.Name = "_Label3_14"
    Me._Label3_14.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_14.Size = New System.Drawing.Size(85, 13)
    Me._Label3_14.TabIndex = 177
    Me._Label3_14.Text = "Nom du logiciel :"
    '
    '_Label3_13
    '
    Me._Label3_13.AutoSize = True
    Me._Label3_13.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_13.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_13.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_13, CType(13, Short))
    Me._Label3_13.Location = New System.Drawing.Point(2, 43)
    Me._Label3_13.Name = "_Label3_13"
    Me._Label3_13.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_13.Size = New System.Drawing.Size(102, 13)
    Me._Label3_13.TabIndex = 176
    Me._Label3_13.Text = "Numéro de version :"
    '
    '_Label3_12
    '
    Me._Label3_12.AutoSize = True
    Me._Label3_12.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_12.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_12.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_12, CType(12, Short))
    Me._Label3_12.Location = New System.Drawing.Point(11, 67)
    Me._Label3_12.Name = "_Label3_12"
    Me._Label3_12.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_12.Size = New System.Drawing.Size(95, 13)
    Me._Label3_12.TabIndex = 175
    Me._Label3_12.Text = "Date de création : "
    '
    '_Label3_11
    '
    Me._Label3_11.AutoSize = True
    Me._Label3_11.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_11.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_11.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_11, CType(11, Short))
    Me._Label3_11.Location = New System.Drawing.Point(41, 89)
    Me._Label3_11.Name = "_Label3_11"
    Me._Label3_11.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_11.Size = New System.Drawing.Size(63, 13)
    Me._Label3_11.TabIndex = 174
    Me._Label3_11.Text = "Checksum :"
    '
    '_logiciel_0
    '
    Me._logiciel_0.BackColor = System.Drawing.SystemColors.Control
    Me._logiciel_0.Controls.Add(Me._checksum_0)
    Me._logiciel_0.Controls.Add(Me._tdate_0)
    Me._logiciel_0.Controls.Add(Me._version_0)
    Me._logiciel_0.Controls.Add(Me._nom_0)
    Me._logiciel_0.Controls.Add(Me._Label3_10)
    Me._logiciel_0.Controls.Add(Me._Label3_9)
    Me._logiciel_0.Controls.Add(Me._Label3_8)
    Me._logiciel_0.Controls.Add(Me._Label3_7)
    Me._logiciel_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.logiciel.SetIndex(Me._logiciel_0, CType(0, Short))
    Me._logiciel_0.Location = New System.Drawing.Point(430, 8)
    Me._logiciel_0.Name = "_logiciel_0"
    Me._logiciel_0.Padding = New System.Windows.Forms.Padding(0)
    Me._logiciel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._logiciel_0.Size = New System.Drawing.Size(211, 118)
    Me._logiciel_0.TabIndex = 146
    Me._logiciel_0.TabStop = False
    Me._logiciel_0.Text = "Logiciel n°1"
    Me._logiciel_0.Visible = False
    '
    '_checksum_0
    '
    Me._checksum_0.BackColor = System.Drawing.SystemColors.Control
    Me._checksum_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me._checksum_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._checksum_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.checksum.SetIndex(Me._checksum_0, CType(0, Short))
    Me._checksum_0.Location = New System.Drawing.Point(103, 92)
    Me._checksum_0.Name = "_checksum_0"
    Me._checksum_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._checksum_0.Size = New System.Drawing.Size(100, 17)
    Me._checksum_0.TabIndex = 154
    Me._checksum_0.Text = "      "
    '
    '_tdate_0
    '
    Me._tdate_0.BackColor = System.Drawing.SystemColors.Control
    Me._tdate_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me._tdate_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._tdate_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.tdate.SetIndex(Me._tdate_0, CType(0, Short))
    Me._tdate_0.Location = New System.Drawing.Point(103, 69)
    Me._tdate_0.Name = "_tdate_0"
    Me._tdate_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._tdate_0.Size = New System.Drawing.Size(100, 17)
    Me._tdate_0.TabIndex = 153
    Me._tdate_0.Text = "      "
    '
    '_version_0
    '
    Me._version_0.BackColor = System.Drawing.SystemColors.Control
    Me._version_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me._version_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._version_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.version.SetIndex(Me._version_0, CType(0, Short))
    Me._version_0.Location = New System.Drawing.Point(103, 46)
    Me._version_0.Name = "_version_0"
    Me._version_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._version_0.Size = New System.Drawing.Size(100, 17)
    Me._version_0.TabIndex = 152
    Me._version_0.Text = "      "
    '
    '_nom_0
    '
    Me._nom_0.BackColor = System.Drawing.SystemColors.Control
    Me._nom_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me._nom_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._nom_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.nom.SetIndex(Me._nom_0, CType(0, Short))
    Me._nom_0.Location = New System.Drawing.Point(103, 22)
    Me._nom_0.Name = "_nom_0"
    Me._nom_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._nom_0.Size = New System.Drawing.Size(100, 17)
    Me._nom_0.TabIndex = 151
    Me._nom_0.Text = "      "
    '
    '_Label3_10
    '
    Me._Label3_10.AutoSize = True
    Me._Label3_10.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_10.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_10.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_10, CType(10, Short))
    Me._Label3_10.Location = New System.Drawing.Point(41, 89)
    Me._Label3_10.Name = "_Label3_10"
    Me._Label3_10.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_10.Size = New System.Drawing.Size(63, 13)
    Me._Label3_10.TabIndex = 150
    Me._Label3_10.Text = "Checksum :"
    '
    '_Label3_9
    '
    Me._Label3_9.AutoSize = True
    Me._Label3_9.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_9.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_9.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_9, CType(9, Short))
    Me._Label3_9.Location = New System.Drawing.Point(11, 67)
    Me._Label3_9.Name = "_Label3_9"
    Me._Label3_9.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_9.Size = New System.Drawing.Size(95, 13)
    Me._Label3_9.TabIndex = 149
    Me._Label3_9.Text = "Date de création : "
    '
    '_Label3_8
    '
    Me._Label3_8.AutoSize = True
    Me._Label3_8.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_8.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_8.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_8, CType(8, Short))
    Me._Label3_8.Location = New System.Drawing.Point(2, 43)
    Me._Label3_8.Name = "_Label3_8"
    Me._Label3_8.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_8.Size = New System.Drawing.Size(102, 13)
    Me._Label3_8.TabIndex = 148
    Me._Label3_8.Text = "Numéro de version :"
    '
    '_Label3_7
    '
    Me._Label3_7.AutoSize = True
    Me._Label3_7.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_7.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_7.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_7, CType(7, Short))
    Me._Label3_7.Location = New System.Drawing.Point(18, 20)
    Me._Label3_7.Name = "_Label3_7"
    Me._Label3_7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_7.Size = New System.Drawing.Size(85, 13)
    Me._Label3_7.TabIndex = 147
    Me._Label3_7.Text = "Nom du logiciel :"
    '
    'Frame2
    '
    Me.Frame2.BackColor = System.Drawing.SystemColors.Control
    Me.Frame2.Controls.Add(Me.File)
    Me.Frame2.Controls.Add(Me.clecteur)
    Me.Frame2.Controls.Add(Me.maj_soft)
    Me.Frame2.Controls.Add(Me.marque)
    Me.Frame2.Controls.Add(Me.ltype)
    Me.Frame2.Controls.Add(Me.num_serie)
    Me.Frame2.Controls.Add(Me.os)
    Me.Frame2.Controls.Add(Me._Label3_3)
    Me.Frame2.Controls.Add(Me._Label3_4)
    Me.Frame2.Controls.Add(Me._Label3_5)
    Me.Frame2.Controls.Add(Me._Label3_6)
    Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.Frame2.Location = New System.Drawing.Point(17, 176)
    Me.Frame2.Name = "Frame2"
    Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
    Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Frame2.Size = New System.Drawing.Size(403, 211)
    Me.Frame2.TabIndex = 134
    Me.Frame2.TabStop = False
    Me.Frame2.Text = "Configuration du lecteur de cartes"
    '
    'File
    '
    Me.File.BackColor = System.Drawing.SystemColors.Window
    Me.File.Cursor = System.Windows.Forms.Cursors.Default
    Me.File.ForeColor = System.Drawing.SystemColors.WindowText
    Me.File.FormattingEnabled = True
    Me.File.Location = New System.Drawing.Point(26, 141)
    Me.File.Name = "File"
    Me.File.Pattern = "*.*"
    Me.File.Size = New System.Drawing.Size(280, 30)
    Me.File.TabIndex = 136
    '
    'clecteur
    '
    Me.clecteur.BackColor = System.Drawing.SystemColors.Window
    Me.clecteur.Cursor = System.Windows.Forms.Cursors.Default
    Me.clecteur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.clecteur.ForeColor = System.Drawing.SystemColors.WindowText
    Me.clecteur.Location = New System.Drawing.Point(44, 20)
    Me.clecteur.Name = "clecteur"
    Me.clecteur.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.clecteur.Size = New System.Drawing.Size(204, 21)
    Me.clecteur.TabIndex = 135
    '
    'maj_soft
    '
    Me.maj_soft.Location = New System.Drawing.Point(23, 180)
    Me.maj_soft.Name = "maj_soft"
    Me.maj_soft.Size = New System.Drawing.Size(280, 22)
    Me.maj_soft.TabIndex = 137
    Me.maj_soft.Text = "Chargement du logiciel dans le lecteur"
    '
    'marque
    '
    Me.marque.BackColor = System.Drawing.SystemColors.Control
    Me.marque.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.marque.Cursor = System.Windows.Forms.Cursors.Default
    Me.marque.ForeColor = System.Drawing.SystemColors.ControlText
    Me.marque.Location = New System.Drawing.Point(136, 47)
    Me.marque.Name = "marque"
    Me.marque.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.marque.Size = New System.Drawing.Size(167, 17)
    Me.marque.TabIndex = 141
    Me.marque.Text = "      "
    '
    'ltype
    '
    Me.ltype.BackColor = System.Drawing.SystemColors.Control
    Me.ltype.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.ltype.Cursor = System.Windows.Forms.Cursors.Default
    Me.ltype.ForeColor = System.Drawing.SystemColors.ControlText
    Me.ltype.Location = New System.Drawing.Point(136, 71)
    Me.ltype.Name = "ltype"
    Me.ltype.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ltype.Size = New System.Drawing.Size(167, 17)
    Me.ltype.TabIndex = 140
    Me.ltype.Text = "      "
    '
    'num_serie
    '
    Me.num_serie.BackColor = System.Drawing.SystemColors.Control
    Me.num_serie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.num_serie.Cursor = System.Windows.Forms.Cursors.Default
    Me.num_serie.ForeColor = System.Drawing.SystemColors.ControlText
    Me.num_serie.Location = New System.Drawing.Point(136, 94)
    Me.num_serie.Name = "num_serie"
    Me.num_serie.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.num_serie.Size = New System.Drawing.Size(167, 17)
    Me.num_serie.TabIndex = 139
    Me.num_serie.Text = "      "
    '
    'os
    '
    Me.os.BackColor = System.Drawing.SystemColors.Control
    Me.os.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.os.Cursor = System.Windows.Forms.Cursors.Default
    Me.os.ForeColor = System.Drawing.SystemColors.ControlText
    Me.os.Location = New System.Drawing.Point(136, 117)
    Me.os.Name = "os"
    Me.os.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.os.Size = New System.Drawing.Size(167, 17)
    Me.os.TabIndex = 138
    Me.os.Text = "      "
    '
    '_Label3_3
    '
    Me._Label3_3.AutoSize = True
    Me._Label3_3.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_3.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_3, CType(3, Short))
    Me._Label3_3.Location = New System.Drawing.Point(8, 45)
    Me._Label3_3.Name = "_Label3_3"
    Me._Label3_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_3.Size = New System.Drawing.Size(126, 13)
    Me._Label3_3.TabIndex = 145
    Me._Label3_3.Text = "Constructeur ou marque :"
    '
    '_Label3_4
    '
    Me._Label3_4.AutoSize = True
    Me._Label3_4.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_4.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_4.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_4, CType(4, Short))
    Me._Label3_4.Location = New System.Drawing.Point(47, 69)
    Me._Label3_4.Name = "_Label3_4"
    Me._Label3_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_4.Size = New System.Drawing.Size(87, 13)
    Me._Label3_4.TabIndex = 144
    Me._Label3_4.Text = "Type de lecteur :"
    '
    '_Label3_5
    '
    Me._Label3_5.AutoSize = True
    Me._Label3_5.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_5.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_5.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_5, CType(5, Short))
    Me._Label3_5.Location = New System.Drawing.Point(44, 92)
    Me._Label3_5.Name = "_Label3_5"
    Me._Label3_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_5.Size = New System.Drawing.Size(90, 13)
    Me._Label3_5.TabIndex = 143
    Me._Label3_5.Text = "Numéro de série :"
    '
    '_Label3_6
    '
    Me._Label3_6.AutoSize = True
    Me._Label3_6.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_6.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_6.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_6, CType(6, Short))
    Me._Label3_6.Location = New System.Drawing.Point(17, 115)
    Me._Label3_6.Name = "_Label3_6"
    Me._Label3_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_6.Size = New System.Drawing.Size(117, 13)
    Me._Label3_6.TabIndex = 142
    Me._Label3_6.Text = "Système d'exploitation :"
    '
    'Frame1
    '
    Me.Frame1.BackColor = System.Drawing.SystemColors.Control
    Me.Frame1.Controls.Add(Me.BTest)
    Me.Frame1.Controls.Add(Me.BConfig)
    Me.Frame1.Controls.Add(Me.num_version_galss)
    Me.Frame1.Controls.Add(Me.num_version_pss)
    Me.Frame1.Controls.Add(Me.num_version_ssv)
    Me.Frame1.Controls.Add(Me.lNumVersionBiblio)
    Me.Frame1.Controls.Add(Me.lNumVersionTables)
    Me.Frame1.Controls.Add(Me.lFichierScript)
    Me.Frame1.Controls.Add(Me.lLibelleTables)
    Me.Frame1.Controls.Add(Me.lVersionServeur)
    Me.Frame1.Controls.Add(Me.LversionGestion)
    Me.Frame1.Controls.Add(Me.LversionClient)
    Me.Frame1.Controls.Add(Me.lVersionBiblioGalss)
    Me.Frame1.Controls.Add(Me._Label3_19)
    Me.Frame1.Controls.Add(Me._Label3_20)
    Me.Frame1.Controls.Add(Me._Label3_21)
    Me.Frame1.Controls.Add(Me._Label3_22)
    Me.Frame1.Controls.Add(Me._Label3_0)
    Me.Frame1.Controls.Add(Me._Label3_1)
    Me.Frame1.Controls.Add(Me._Label3_2)
    Me.Frame1.Controls.Add(Me._Label3_23)
    Me.Frame1.Controls.Add(Me._Label3_24)
    Me.Frame1.Controls.Add(Me._Label3_25)
    Me.Frame1.Controls.Add(Me._x_26)
    Me.Frame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.Frame1.Location = New System.Drawing.Point(16, 9)
    Me.Frame1.Name = "Frame1"
    Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
    Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Frame1.Size = New System.Drawing.Size(405, 165)
    Me.Frame1.TabIndex = 109
    Me.Frame1.TabStop = False
    Me.Frame1.Text = "Configuration du poste de travail"
    '
    'BTest
    '
    Me.BTest.Location = New System.Drawing.Point(301, 104)
    Me.BTest.Name = "BTest"
    Me.BTest.Size = New System.Drawing.Size(97, 22)
    Me.BTest.TabIndex = 110
    Me.BTest.Text = "Test"
    Me.BTest.Visible = False
    '
    'BConfig
    '
    Me.BConfig.Location = New System.Drawing.Point(301, 136)
    Me.BConfig.Name = "BConfig"
    Me.BConfig.Size = New System.Drawing.Size(97, 21)
    Me.BConfig.TabIndex = 111
    Me.BConfig.Text = "Configuration"
    '
    'num_version_galss
    '
    Me.num_version_galss.BackColor = System.Drawing.SystemColors.Control
    Me.num_version_galss.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.num_version_galss.Cursor = System.Windows.Forms.Cursors.Default
    Me.num_version_galss.ForeColor = System.Drawing.SystemColors.ControlText
    Me.num_version_galss.Location = New System.Drawing.Point(225, 23)
    Me.num_version_galss.Name = "num_version_galss"
    Me.num_version_galss.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.num_version_galss.Size = New System.Drawing.Size(49, 17)
    Me.num_version_galss.TabIndex = 133
    Me.num_version_galss.Text = "            "
    '
    'num_version_pss
    '
    Me.num_version_pss.BackColor = System.Drawing.SystemColors.Control
    Me.num_version_pss.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.num_version_pss.Cursor = System.Windows.Forms.Cursors.Default
    Me.num_version_pss.ForeColor = System.Drawing.SystemColors.ControlText
    Me.num_version_pss.Location = New System.Drawing.Point(351, 23)
    Me.num_version_pss.Name = "num_version_pss"
    Me.num_version_pss.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.num_version_pss.Size = New System.Drawing.Size(49, 17)
    Me.num_version_pss.TabIndex = 132
    Me.num_version_pss.Text = "            "
    '
    'num_version_ssv
    '
    Me.num_version_ssv.BackColor = System.Drawing.SystemColors.Control
    Me.num_version_ssv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.num_version_ssv.Cursor = System.Windows.Forms.Cursors.Default
    Me.num_version_ssv.ForeColor = System.Drawing.SystemColors.ControlText
    Me.num_version_ssv.Location = New System.Drawing.Point(85, 23)
    Me.num_version_ssv.Name = "num_version_ssv"
    Me.num_version_ssv.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.num_version_ssv.Size = New System.Drawing.Size(49, 17)
    Me.num_version_ssv.TabIndex = 131
    Me.num_version_ssv.Text = "            "
    '
    'lNumVersionBiblio
    '
    Me.lNumVersionBiblio.BackColor = System.Drawing.SystemColors.Control
    Me.lNumVersionBiblio.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lNumVersionBiblio.Cursor = System.Windows.Forms.Cursors.Default
    Me.lNumVersionBiblio.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lNumVersionBiblio.Location = New System.Drawing.Point(85, 46)
    Me.lNumVersionBiblio.Name = "lNumVersionBiblio"
    Me.lNumVersionBiblio.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lNumVersionBiblio.Size = New System.Drawing.Size(49, 17)
    Me.lNumVersionBiblio.TabIndex = 126
    Me.lNumVersionBiblio.Text = "            "
    '
    'lNumVersionTables
    '
    Me.lNumVersionTables.BackColor = System.Drawing.SystemColors.Control
    Me.lNumVersionTables.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lNumVersionTables.Cursor = System.Windows.Forms.Cursors.Default
    Me.lNumVersionTables.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lNumVersionTables.Location = New System.Drawing.Point(85, 70)
    Me.lNumVersionTables.Name = "lNumVersionTables"
    Me.lNumVersionTables.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lNumVersionTables.Size = New System.Drawing.Size(49, 17)
    Me.lNumVersionTables.TabIndex = 125
    Me.lNumVersionTables.Text = "            "
    '
    'lFichierScript
    '
    Me.lFichierScript.BackColor = System.Drawing.SystemColors.Control
    Me.lFichierScript.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lFichierScript.Cursor = System.Windows.Forms.Cursors.Default
    Me.lFichierScript.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lFichierScript.Location = New System.Drawing.Point(85, 93)
    Me.lFichierScript.Name = "lFichierScript"
    Me.lFichierScript.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lFichierScript.Size = New System.Drawing.Size(49, 17)
    Me.lFichierScript.TabIndex = 124
    Me.lFichierScript.Text = "            "
    '
    'lLibelleTables
    '
    Me.lLibelleTables.BackColor = System.Drawing.SystemColors.Control
    Me.lLibelleTables.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lLibelleTables.Cursor = System.Windows.Forms.Cursors.Default
    Me.lLibelleTables.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lLibelleTables.Location = New System.Drawing.Point(82, 142)
    Me.lLibelleTables.Name = "lLibelleTables"
    Me.lLibelleTables.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lLibelleTables.Size = New System.Drawing.Size(194, 17)
    Me.lLibelleTables.TabIndex = 123
    Me.lLibelleTables.Text = "            "
    '
    'lVersionServeur
    '
    Me.lVersionServeur.BackColor = System.Drawing.SystemColors.Control
    Me.lVersionServeur.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lVersionServeur.Cursor = System.Windows.Forms.Cursors.Default
    Me.lVersionServeur.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lVersionServeur.Location = New System.Drawing.Point(225, 70)
    Me.lVersionServeur.Name = "lVersionServeur"
    Me.lVersionServeur.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lVersionServeur.Size = New System.Drawing.Size(49, 17)
    Me.lVersionServeur.TabIndex = 119
    Me.lVersionServeur.Text = "            "
    '
    'LversionGestion
    '
    Me.LversionGestion.BackColor = System.Drawing.SystemColors.Control
    Me.LversionGestion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.LversionGestion.Cursor = System.Windows.Forms.Cursors.Default
    Me.LversionGestion.ForeColor = System.Drawing.SystemColors.ControlText
    Me.LversionGestion.Location = New System.Drawing.Point(225, 118)
    Me.LversionGestion.Name = "LversionGestion"
    Me.LversionGestion.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.LversionGestion.Size = New System.Drawing.Size(49, 17)
    Me.LversionGestion.TabIndex = 117
    Me.LversionGestion.Text = "            "
    '
    'LversionClient
    '
    Me.LversionClient.BackColor = System.Drawing.SystemColors.Control
    Me.LversionClient.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.LversionClient.Cursor = System.Windows.Forms.Cursors.Default
    Me.LversionClient.ForeColor = System.Drawing.SystemColors.ControlText
    Me.LversionClient.Location = New System.Drawing.Point(225, 93)
    Me.LversionClient.Name = "LversionClient"
    Me.LversionClient.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.LversionClient.Size = New System.Drawing.Size(49, 17)
    Me.LversionClient.TabIndex = 115
    Me.LversionClient.Text = "            "
    '
    'lVersionBiblioGalss
    '
    Me.lVersionBiblioGalss.BackColor = System.Drawing.SystemColors.Control
    Me.lVersionBiblioGalss.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lVersionBiblioGalss.Cursor = System.Windows.Forms.Cursors.Default
    Me.lVersionBiblioGalss.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lVersionBiblioGalss.Location = New System.Drawing.Point(225, 46)
    Me.lVersionBiblioGalss.Name = "lVersionBiblioGalss"
    Me.lVersionBiblioGalss.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lVersionBiblioGalss.Size = New System.Drawing.Size(49, 17)
    Me.lVersionBiblioGalss.TabIndex = 112
    Me.lVersionBiblioGalss.Text = "            "
    '
    '_Label3_19
    '
    Me._Label3_19.AutoSize = True
    Me._Label3_19.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_19.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_19.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_19, CType(19, Short))
    Me._Label3_19.Location = New System.Drawing.Point(8, 45)
    Me._Label3_19.Name = "_Label3_19"
    Me._Label3_19.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_19.Size = New System.Drawing.Size(79, 13)
    Me._Label3_19.TabIndex = 130
    Me._Label3_19.Text = "Version Biblio : "
    '
    '_Label3_20
    '
    Me._Label3_20.AutoSize = True
    Me._Label3_20.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_20.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_20.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_20, CType(20, Short))
    Me._Label3_20.Location = New System.Drawing.Point(38, 139)
    Me._Label3_20.Name = "_Label3_20"
    Me._Label3_20.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_20.Size = New System.Drawing.Size(46, 13)
    Me._Label3_20.TabIndex = 129
    Me._Label3_20.Text = "Libelle : "
    '
    '_Label3_21
    '
    Me._Label3_21.AutoSize = True
    Me._Label3_21.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_21.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_21.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_21, CType(21, Short))
    Me._Label3_21.Location = New System.Drawing.Point(4, 67)
    Me._Label3_21.Name = "_Label3_21"
    Me._Label3_21.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_21.Size = New System.Drawing.Size(83, 13)
    Me._Label3_21.TabIndex = 128
    Me._Label3_21.Text = "Version Tables: "
    '
    '_Label3_22
    '
    Me._Label3_22.AutoSize = True
    Me._Label3_22.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_22.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_22.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_22, CType(22, Short))
    Me._Label3_22.Location = New System.Drawing.Point(5, 92)
    Me._Label3_22.Name = "_Label3_22"
    Me._Label3_22.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_22.Size = New System.Drawing.Size(71, 13)
    Me._Label3_22.TabIndex = 127
    Me._Label3_22.Text = "Fichier Script:"
    '
    '_Label3_0
    '
    Me._Label3_0.AutoSize = True
    Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_0, CType(0, Short))
    Me._Label3_0.Location = New System.Drawing.Point(12, 21)
    Me._Label3_0.Name = "_Label3_0"
    Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_0.Size = New System.Drawing.Size(75, 13)
    Me._Label3_0.TabIndex = 122
    Me._Label3_0.Text = "Version SSV : "
    '
    '_Label3_1
    '
    Me._Label3_1.AutoSize = True
    Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_1, CType(1, Short))
    Me._Label3_1.Location = New System.Drawing.Point(139, 21)
    Me._Label3_1.Name = "_Label3_1"
    Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_1.Size = New System.Drawing.Size(86, 13)
    Me._Label3_1.TabIndex = 121
    Me._Label3_1.Text = "Version GALSS: "
    '
    '_Label3_2
    '
    Me._Label3_2.AutoSize = True
    Me._Label3_2.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_2, CType(2, Short))
    Me._Label3_2.Location = New System.Drawing.Point(280, 21)
    Me._Label3_2.Name = "_Label3_2"
    Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_2.Size = New System.Drawing.Size(72, 13)
    Me._Label3_2.TabIndex = 120
    Me._Label3_2.Text = "Version PSS: "
    '
    '_Label3_23
    '
    Me._Label3_23.AutoSize = True
    Me._Label3_23.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_23.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_23.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_23, CType(23, Short))
    Me._Label3_23.Location = New System.Drawing.Point(134, 67)
    Me._Label3_23.Name = "_Label3_23"
    Me._Label3_23.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_23.Size = New System.Drawing.Size(91, 13)
    Me._Label3_23.TabIndex = 118
    Me._Label3_23.Text = "Version Serveur : "
    '
    '_Label3_24
    '
    Me._Label3_24.AutoSize = True
    Me._Label3_24.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_24.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_24.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_24, CType(24, Short))
    Me._Label3_24.Location = New System.Drawing.Point(145, 92)
    Me._Label3_24.Name = "_Label3_24"
    Me._Label3_24.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_24.Size = New System.Drawing.Size(80, 13)
    Me._Label3_24.TabIndex = 116
    Me._Label3_24.Text = "Version Client : "
    '
    '_Label3_25
    '
    Me._Label3_25.AutoSize = True
    Me._Label3_25.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_25.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_25.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_25, CType(25, Short))
    Me._Label3_25.Location = New System.Drawing.Point(135, 117)
    Me._Label3_25.Name = "_Label3_25"
    Me._Label3_25.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_25.Size = New System.Drawing.Size(90, 13)
    Me._Label3_25.TabIndex = 114
    Me._Label3_25.Text = "Version Gestion : "
    '
    '_x_26
    '
    Me._x_26.AutoSize = True
    Me._x_26.BackColor = System.Drawing.SystemColors.Control
    Me._x_26.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_26.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_26, CType(26, Short))
    Me._x_26.Location = New System.Drawing.Point(146, 45)
    Me._x_26.Name = "_x_26"
    Me._x_26.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_26.Size = New System.Drawing.Size(79, 13)
    Me._x_26.TabIndex = 113
    Me._x_26.Text = "Version Biblio : "
    '
    'SSFrame2
    '
    Me.SSFrame2.Controls.Add(Me.TDateLecteur)
    Me.SSFrame2.Controls.Add(Me.THeureLecteur)
    Me.SSFrame2.Controls.Add(Me.BMajDateHeure)
    Me.SSFrame2.Controls.Add(Me.Label5)
    Me.SSFrame2.Controls.Add(Me.Label7)
    Me.SSFrame2.Location = New System.Drawing.Point(430, 261)
    Me.SSFrame2.Name = "SSFrame2"
    Me.SSFrame2.Size = New System.Drawing.Size(211, 118)
    Me.SSFrame2.TabIndex = 103
    Me.SSFrame2.TabStop = False
    '
    'TDateLecteur
    '
    Me.TDateLecteur.AcceptsReturn = True
    Me.TDateLecteur.BackColor = System.Drawing.SystemColors.Window
    Me.TDateLecteur.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TDateLecteur.ForeColor = System.Drawing.SystemColors.WindowText
    Me.TDateLecteur.Location = New System.Drawing.Point(118, 28)
    Me.TDateLecteur.MaxLength = 0
    Me.TDateLecteur.Name = "TDateLecteur"
    Me.TDateLecteur.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.TDateLecteur.Size = New System.Drawing.Size(88, 20)
    Me.TDateLecteur.TabIndex = 105
    '
    'THeureLecteur
    '
    Me.THeureLecteur.AcceptsReturn = True
    Me.THeureLecteur.BackColor = System.Drawing.SystemColors.Window
    Me.THeureLecteur.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.THeureLecteur.ForeColor = System.Drawing.SystemColors.WindowText
    Me.THeureLecteur.Location = New System.Drawing.Point(119, 57)
    Me.THeureLecteur.MaxLength = 0
    Me.THeureLecteur.Name = "THeureLecteur"
    Me.THeureLecteur.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.THeureLecteur.Size = New System.Drawing.Size(89, 20)
    Me.THeureLecteur.TabIndex = 104
    '
    'BMajDateHeure
    '
    Me.BMajDateHeure.Location = New System.Drawing.Point(20, 88)
    Me.BMajDateHeure.Name = "BMajDateHeure"
    Me.BMajDateHeure.Size = New System.Drawing.Size(179, 22)
    Me.BMajDateHeure.TabIndex = 106
    Me.BMajDateHeure.Text = "Modification Date et Heure"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.BackColor = System.Drawing.SystemColors.Control
    Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label5.Location = New System.Drawing.Point(10, 30)
    Me.Label5.Name = "Label5"
    Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label5.Size = New System.Drawing.Size(107, 13)
    Me.Label5.TabIndex = 108
    Me.Label5.Text = "Date  (AAAAMMJJ)  :"
    '
    'Label7
    '
    Me.Label7.AutoSize = True
    Me.Label7.BackColor = System.Drawing.SystemColors.Control
    Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label7.Location = New System.Drawing.Point(11, 58)
    Me.Label7.Name = "Label7"
    Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label7.Size = New System.Drawing.Size(85, 13)
    Me.Label7.TabIndex = 107
    Me.Label7.Text = "Heure (HHMM) :"
    '
    '_logiciel_2
    '
    Me._logiciel_2.BackColor = System.Drawing.SystemColors.Control
    Me._logiciel_2.Controls.Add(Me._checksum_2)
    Me._logiciel_2.Controls.Add(Me._tdate_2)
    Me._logiciel_2.Controls.Add(Me._version_2)
    Me._logiciel_2.Controls.Add(Me._nom_2)
    Me._logiciel_2.Controls.Add(Me._Label3_15)
    Me._logiciel_2.Controls.Add(Me._Label3_16)
    Me._logiciel_2.Controls.Add(Me._Label3_17)
    Me._logiciel_2.Controls.Add(Me._Label3_18)
    Me._logiciel_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.logiciel.SetIndex(Me._logiciel_2, CType(2, Short))
    Me._logiciel_2.Location = New System.Drawing.Point(430, 261)
    Me._logiciel_2.Name = "_logiciel_2"
    Me._logiciel_2.Padding = New System.Windows.Forms.Padding(0)
    Me._logiciel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._logiciel_2.Size = New System.Drawing.Size(211, 115)
    Me._logiciel_2.TabIndex = 155
    Me._logiciel_2.TabStop = False
    Me._logiciel_2.Text = "Logiciel n°3"
    Me._logiciel_2.Visible = False
    '
    '_checksum_2
    '
    Me._checksum_2.BackColor = System.Drawing.SystemColors.Control
    Me._checksum_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me._checksum_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._checksum_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.checksum.SetIndex(Me._checksum_2, CType(2, Short))
    Me._checksum_2.Location = New System.Drawing.Point(103, 92)
    Me._checksum_2.Name = "_checksum_2"
    Me._checksum_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._checksum_2.Size = New System.Drawing.Size(100, 17)
    Me._checksum_2.TabIndex = 163
    Me._checksum_2.Text = "      "
    '
    '_tdate_2
    '
    Me._tdate_2.BackColor = System.Drawing.SystemColors.Control
    Me._tdate_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me._tdate_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._tdate_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.tdate.SetIndex(Me._tdate_2, CType(2, Short))
    Me._tdate_2.Location = New System.Drawing.Point(103, 69)
    Me._tdate_2.Name = "_tdate_2"
    Me._tdate_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._tdate_2.Size = New System.Drawing.Size(100, 17)
    Me._tdate_2.TabIndex = 162
    Me._tdate_2.Text = "      "
    '
    '_version_2
    '
    Me._version_2.BackColor = System.Drawing.SystemColors.Control
    Me._version_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me._version_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._version_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.version.SetIndex(Me._version_2, CType(2, Short))
    Me._version_2.Location = New System.Drawing.Point(103, 46)
    Me._version_2.Name = "_version_2"
    Me._version_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._version_2.Size = New System.Drawing.Size(100, 17)
    Me._version_2.TabIndex = 161
    Me._version_2.Text = "      "
    '
    '_nom_2
    '
    Me._nom_2.BackColor = System.Drawing.SystemColors.Control
    Me._nom_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me._nom_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._nom_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.nom.SetIndex(Me._nom_2, CType(2, Short))
    Me._nom_2.Location = New System.Drawing.Point(103, 22)
    Me._nom_2.Name = "_nom_2"
    Me._nom_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._nom_2.Size = New System.Drawing.Size(100, 17)
    Me._nom_2.TabIndex = 160
    Me._nom_2.Text = "      "
    '
    '_Label3_15
    '
    Me._Label3_15.AutoSize = True
    Me._Label3_15.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_15.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_15.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_15, CType(15, Short))
    Me._Label3_15.Location = New System.Drawing.Point(41, 89)
    Me._Label3_15.Name = "_Label3_15"
    Me._Label3_15.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_15.Size = New System.Drawing.Size(63, 13)
    Me._Label3_15.TabIndex = 159
    Me._Label3_15.Text = "Checksum :"
    '
    '_Label3_16
    '
    Me._Label3_16.AutoSize = True
    Me._Label3_16.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_16.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_16.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_16, CType(16, Short))
    Me._Label3_16.Location = New System.Drawing.Point(11, 67)
    Me._Label3_16.Name = "_Label3_16"
    Me._Label3_16.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_16.Size = New System.Drawing.Size(95, 13)
    Me._Label3_16.TabIndex = 158
    Me._Label3_16.Text = "Date de création : "
    '
    '_Label3_17
    '
    Me._Label3_17.AutoSize = True
    Me._Label3_17.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_17.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_17.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_17, CType(17, Short))
    Me._Label3_17.Location = New System.Drawing.Point(2, 43)
    Me._Label3_17.Name = "_Label3_17"
    Me._Label3_17.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_17.Size = New System.Drawing.Size(102, 13)
    Me._Label3_17.TabIndex = 157
    Me._Label3_17.Text = "Numéro de version :"
    '
    '_Label3_18
    '
    Me._Label3_18.AutoSize = True
    Me._Label3_18.BackColor = System.Drawing.SystemColors.Control
    Me._Label3_18.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label3_18.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label3.SetIndex(Me._Label3_18, CType(18, Short))
    Me._Label3_18.Location = New System.Drawing.Point(18, 20)
    Me._Label3_18.Name = "_Label3_18"
    Me._Label3_18.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label3_18.Size = New System.Drawing.Size(85, 13)
    Me._Label3_18.TabIndex = 156
    Me._Label3_18.Text = "Nom du logiciel :"
    '
    '_ssv_TabPage3
    '
    Me._ssv_TabPage3.Controls.Add(Me.SSFrame8)
    Me._ssv_TabPage3.Location = New System.Drawing.Point(4, 22)
    Me._ssv_TabPage3.Name = "_ssv_TabPage3"
    Me._ssv_TabPage3.Size = New System.Drawing.Size(745, 404)
    Me._ssv_TabPage3.TabIndex = 3
    Me._ssv_TabPage3.Text = "Tables-AMC"
    '
    'SSFrame8
    '
    Me.SSFrame8.Controls.Add(Me.FrTable)
    Me.SSFrame8.Controls.Add(Me.SSFrame7)
    Me.SSFrame8.Controls.Add(Me.SSFrame10)
    Me.SSFrame8.Location = New System.Drawing.Point(16, 24)
    Me.SSFrame8.Name = "SSFrame8"
    Me.SSFrame8.Size = New System.Drawing.Size(729, 401)
    Me.SSFrame8.TabIndex = 185
    Me.SSFrame8.TabStop = False
    '
    'FrTable
    '
    Me.FrTable.Controls.Add(Me.bVidage)
    Me.FrTable.Controls.Add(Me.BAnnuleForcage)
    Me.FrTable.Controls.Add(Me.BAddEnr)
    Me.FrTable.Controls.Add(Me.BEffaceEnr)
    Me.FrTable.Controls.Add(Me.tLegende)
    Me.FrTable.Controls.Add(Me.GridTable)
    Me.FrTable.Controls.Add(Me.Label20)
    Me.FrTable.Location = New System.Drawing.Point(0, 208)
    Me.FrTable.Name = "FrTable"
    Me.FrTable.Size = New System.Drawing.Size(721, 193)
    Me.FrTable.TabIndex = 186
    Me.FrTable.TabStop = False
    Me.FrTable.Visible = False
    '
    'bVidage
    '
    Me.bVidage.BackColor = System.Drawing.SystemColors.Control
    Me.bVidage.Cursor = System.Windows.Forms.Cursors.Default
    Me.bVidage.ForeColor = System.Drawing.SystemColors.ControlText
    Me.bVidage.Location = New System.Drawing.Point(480, 88)
    Me.bVidage.Name = "bVidage"
    Me.bVidage.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.bVidage.Size = New System.Drawing.Size(225, 25)
    Me.bVidage.TabIndex = 207
    Me.bVidage.Text = "Vidage total de la table"
    Me.bVidage.UseVisualStyleBackColor = False
    '
    'BAnnuleForcage
    '
    Me.BAnnuleForcage.BackColor = System.Drawing.SystemColors.Control
    Me.BAnnuleForcage.Cursor = System.Windows.Forms.Cursors.Default
    Me.BAnnuleForcage.ForeColor = System.Drawing.SystemColors.ControlText
    Me.BAnnuleForcage.Location = New System.Drawing.Point(480, 112)
    Me.BAnnuleForcage.Name = "BAnnuleForcage"
    Me.BAnnuleForcage.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.BAnnuleForcage.Size = New System.Drawing.Size(225, 25)
    Me.BAnnuleForcage.TabIndex = 190
    Me.BAnnuleForcage.Text = "Annuler  les forçages de la table"
    Me.BAnnuleForcage.UseVisualStyleBackColor = False
    Me.BAnnuleForcage.Visible = False
    '
    'BAddEnr
    '
    Me.BAddEnr.BackColor = System.Drawing.SystemColors.Control
    Me.BAddEnr.Cursor = System.Windows.Forms.Cursors.Default
    Me.BAddEnr.ForeColor = System.Drawing.SystemColors.ControlText
    Me.BAddEnr.Location = New System.Drawing.Point(480, 136)
    Me.BAddEnr.Name = "BAddEnr"
    Me.BAddEnr.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.BAddEnr.Size = New System.Drawing.Size(225, 25)
    Me.BAddEnr.TabIndex = 189
    Me.BAddEnr.Text = "< Ajouter un nouvel enregistrement"
    Me.BAddEnr.UseVisualStyleBackColor = False
    '
    'BEffaceEnr
    '
    Me.BEffaceEnr.BackColor = System.Drawing.SystemColors.Control
    Me.BEffaceEnr.Cursor = System.Windows.Forms.Cursors.Default
    Me.BEffaceEnr.ForeColor = System.Drawing.SystemColors.ControlText
    Me.BEffaceEnr.Location = New System.Drawing.Point(480, 160)
    Me.BEffaceEnr.Name = "BEffaceEnr"
    Me.BEffaceEnr.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.BEffaceEnr.Size = New System.Drawing.Size(225, 25)
    Me.BEffaceEnr.TabIndex = 188
    Me.BEffaceEnr.Text = "> Effacer l'enregistrement sélectionné"
    Me.BEffaceEnr.UseVisualStyleBackColor = False
    '
    'tLegende
    '
    Me.tLegende.AcceptsReturn = True
    Me.tLegende.BackColor = System.Drawing.SystemColors.Window
    Me.tLegende.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.tLegende.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.tLegende.Location = New System.Drawing.Point(480, 24)
    Me.tLegende.MaxLength = 0
    Me.tLegende.Multiline = True
    Me.tLegende.Name = "tLegende"
    Me.tLegende.ReadOnly = True
    Me.tLegende.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.tLegende.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
    Me.tLegende.Size = New System.Drawing.Size(225, 65)
    Me.tLegende.TabIndex = 187
    '
    'GridTable
    '
    Me.GridTable.Location = New System.Drawing.Point(8, 24)
    Me.GridTable.Name = "GridTable"
    Me.GridTable.OcxState = CType(resources.GetObject("GridTable.OcxState"), System.Windows.Forms.AxHost.State)
    Me.GridTable.Size = New System.Drawing.Size(449, 161)
    Me.GridTable.TabIndex = 191
    '
    'Label20
    '
    Me.Label20.BackColor = System.Drawing.SystemColors.Control
    Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.Label20.Location = New System.Drawing.Point(480, 8)
    Me.Label20.Name = "Label20"
    Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label20.Size = New System.Drawing.Size(65, 17)
    Me.Label20.TabIndex = 192
    Me.Label20.Text = "Légende :"
    '
    'SSFrame7
    '
    Me.SSFrame7.Controls.Add(Me.ChargerCorrespondances)
    Me.SSFrame7.Controls.Add(Me.BAaddConv)
    Me.SSFrame7.Controls.Add(Me.BRegroupe)
    Me.SSFrame7.Controls.Add(Me.bMajConv)
    Me.SSFrame7.Location = New System.Drawing.Point(536, 8)
    Me.SSFrame7.Name = "SSFrame7"
    Me.SSFrame7.Size = New System.Drawing.Size(185, 193)
    Me.SSFrame7.TabIndex = 193
    Me.SSFrame7.TabStop = False
    '
    'ChargerCorrespondances
    '
    Me.ChargerCorrespondances.Location = New System.Drawing.Point(15, 104)
    Me.ChargerCorrespondances.Name = "ChargerCorrespondances"
    Me.ChargerCorrespondances.Size = New System.Drawing.Size(155, 34)
    Me.ChargerCorrespondances.TabIndex = 195
    Me.ChargerCorrespondances.Text = "Charger Correspondances"
    '
    'BAaddConv
    '
    Me.BAaddConv.Location = New System.Drawing.Point(15, 11)
    Me.BAaddConv.Name = "BAaddConv"
    Me.BAaddConv.Size = New System.Drawing.Size(155, 31)
    Me.BAaddConv.TabIndex = 194
    Me.BAaddConv.Text = "Table des conventions"
    '
    'BRegroupe
    '
    Me.BRegroupe.Location = New System.Drawing.Point(15, 58)
    Me.BRegroupe.Name = "BRegroupe"
    Me.BRegroupe.Size = New System.Drawing.Size(155, 31)
    Me.BRegroupe.TabIndex = 195
    Me.BRegroupe.Text = "Table des regroupements"
    '
    'bMajConv
    '
    Me.bMajConv.Location = New System.Drawing.Point(15, 155)
    Me.bMajConv.Name = "bMajConv"
    Me.bMajConv.Size = New System.Drawing.Size(153, 32)
    Me.bMajConv.TabIndex = 196
    Me.bMajConv.Text = "Mise à jour automatique"
    '
    'SSFrame10
    '
    Me.SSFrame10.Controls.Add(Me.cAccident)
    Me.SSFrame10.Controls.Add(Me.cParcours)
    Me.SSFrame10.Controls.Add(Me.cRegimePart)
    Me.SSFrame10.Controls.Add(Me.cAutres)
    Me.SSFrame10.Controls.Add(Me.BAnnuleTousForcage)
    Me.SSFrame10.Controls.Add(Me.Label13)
    Me.SSFrame10.Controls.Add(Me.Label14)
    Me.SSFrame10.Controls.Add(Me.Label19)
    Me.SSFrame10.Controls.Add(Me.Label21)
    Me.SSFrame10.Location = New System.Drawing.Point(8, 8)
    Me.SSFrame10.Name = "SSFrame10"
    Me.SSFrame10.Size = New System.Drawing.Size(521, 193)
    Me.SSFrame10.TabIndex = 198
    Me.SSFrame10.TabStop = False
    '
    'cAccident
    '
    Me.cAccident.BackColor = System.Drawing.SystemColors.Window
    Me.cAccident.Cursor = System.Windows.Forms.Cursors.Default
    Me.cAccident.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cAccident.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cAccident.Location = New System.Drawing.Point(144, 32)
    Me.cAccident.Name = "cAccident"
    Me.cAccident.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cAccident.Size = New System.Drawing.Size(369, 21)
    Me.cAccident.TabIndex = 202
    '
    'cParcours
    '
    Me.cParcours.BackColor = System.Drawing.SystemColors.Window
    Me.cParcours.Cursor = System.Windows.Forms.Cursors.Default
    Me.cParcours.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cParcours.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cParcours.Location = New System.Drawing.Point(144, 64)
    Me.cParcours.Name = "cParcours"
    Me.cParcours.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cParcours.Size = New System.Drawing.Size(369, 21)
    Me.cParcours.TabIndex = 201
    '
    'cRegimePart
    '
    Me.cRegimePart.BackColor = System.Drawing.SystemColors.Window
    Me.cRegimePart.Cursor = System.Windows.Forms.Cursors.Default
    Me.cRegimePart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cRegimePart.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cRegimePart.Location = New System.Drawing.Point(144, 104)
    Me.cRegimePart.Name = "cRegimePart"
    Me.cRegimePart.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cRegimePart.Size = New System.Drawing.Size(369, 21)
    Me.cRegimePart.TabIndex = 200
    '
    'cAutres
    '
    Me.cAutres.BackColor = System.Drawing.SystemColors.Window
    Me.cAutres.Cursor = System.Windows.Forms.Cursors.Default
    Me.cAutres.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cAutres.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cAutres.Location = New System.Drawing.Point(144, 136)
    Me.cAutres.Name = "cAutres"
    Me.cAutres.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.cAutres.Size = New System.Drawing.Size(369, 21)
    Me.cAutres.TabIndex = 199
    '
    'BAnnuleTousForcage
    '
    Me.BAnnuleTousForcage.Location = New System.Drawing.Point(240, 164)
    Me.BAnnuleTousForcage.Name = "BAnnuleTousForcage"
    Me.BAnnuleTousForcage.Size = New System.Drawing.Size(163, 23)
    Me.BAnnuleTousForcage.TabIndex = 208
    Me.BAnnuleTousForcage.Text = "Annuler tous les forçages"
    '
    'Label13
    '
    Me.Label13.BackColor = System.Drawing.SystemColors.Control
    Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label13.Location = New System.Drawing.Point(8, 40)
    Me.Label13.Name = "Label13"
    Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label13.Size = New System.Drawing.Size(73, 17)
    Me.Label13.TabIndex = 206
    Me.Label13.Text = "Accidents :"
    '
    'Label14
    '
    Me.Label14.BackColor = System.Drawing.SystemColors.Control
    Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label14.Location = New System.Drawing.Point(8, 72)
    Me.Label14.Name = "Label14"
    Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label14.Size = New System.Drawing.Size(113, 17)
    Me.Label14.TabIndex = 205
    Me.Label14.Text = "Parcours de soins :"
    '
    'Label19
    '
    Me.Label19.BackColor = System.Drawing.SystemColors.Control
    Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label19.Location = New System.Drawing.Point(8, 104)
    Me.Label19.Name = "Label19"
    Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label19.Size = New System.Drawing.Size(137, 17)
    Me.Label19.TabIndex = 204
    Me.Label19.Text = "Régimes à taux part. :"
    '
    'Label21
    '
    Me.Label21.BackColor = System.Drawing.SystemColors.Control
    Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label21.Location = New System.Drawing.Point(8, 144)
    Me.Label21.Name = "Label21"
    Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label21.Size = New System.Drawing.Size(89, 17)
    Me.Label21.TabIndex = 203
    Me.Label21.Text = "Autres tables :"
    '
    '_ssv_TabPage4
    '
    Me._ssv_TabPage4.Controls.Add(Me.ChargerFichierOrga)
    Me._ssv_TabPage4.Controls.Add(Me.SSCaisse)
    Me._ssv_TabPage4.Controls.Add(Me.SSFrame4)
    Me._ssv_TabPage4.Location = New System.Drawing.Point(4, 22)
    Me._ssv_TabPage4.Name = "_ssv_TabPage4"
    Me._ssv_TabPage4.Size = New System.Drawing.Size(745, 404)
    Me._ssv_TabPage4.TabIndex = 4
    Me._ssv_TabPage4.Text = "Org.destinataires"
    '
    'ChargerFichierOrga
    '
    Me.ChargerFichierOrga.Location = New System.Drawing.Point(296, 3)
    Me.ChargerFichierOrga.Name = "ChargerFichierOrga"
    Me.ChargerFichierOrga.Size = New System.Drawing.Size(119, 37)
    Me.ChargerFichierOrga.TabIndex = 78
    Me.ChargerFichierOrga.Text = "Charger Fichier"
    '
    'SSCaisse
    '
    Me.SSCaisse.Controls.Add(Me.TCodeinformatique)
    Me.SSCaisse.Controls.Add(Me.TCodeDestinataire)
    Me.SSCaisse.Controls.Add(Me.TNomCaisseCentre)
    Me.SSCaisse.Controls.Add(Me.TCodeCentre)
    Me.SSCaisse.Controls.Add(Me.TCodeCaisse)
    Me.SSCaisse.Controls.Add(Me.CCaisse)
    Me.SSCaisse.Controls.Add(Me._BAjouter_1)
    Me.SSCaisse.Controls.Add(Me._BSupprimer_1)
    Me.SSCaisse.Controls.Add(Me._Label15_7)
    Me.SSCaisse.Controls.Add(Me._Label15_6)
    Me.SSCaisse.Controls.Add(Me._Label15_5)
    Me.SSCaisse.Controls.Add(Me._Label15_4)
    Me.SSCaisse.Controls.Add(Me._Label15_3)
    Me.SSCaisse.Location = New System.Drawing.Point(24, 168)
    Me.SSCaisse.Name = "SSCaisse"
    Me.SSCaisse.Size = New System.Drawing.Size(712, 208)
    Me.SSCaisse.TabIndex = 64
    Me.SSCaisse.TabStop = False
    '
    'TCodeinformatique
    '
    Me.TCodeinformatique.AcceptsReturn = True
    Me.TCodeinformatique.BackColor = System.Drawing.SystemColors.Window
    Me.TCodeinformatique.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TCodeinformatique.ForeColor = System.Drawing.SystemColors.WindowText
    Me.TCodeinformatique.Location = New System.Drawing.Point(413, 122)
    Me.TCodeinformatique.MaxLength = 0
    Me.TCodeinformatique.Name = "TCodeinformatique"
    Me.TCodeinformatique.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.TCodeinformatique.Size = New System.Drawing.Size(45, 20)
    Me.TCodeinformatique.TabIndex = 74
    Me.TCodeinformatique.Text = "Text1"
    '
    'TCodeDestinataire
    '
    Me.TCodeDestinataire.AcceptsReturn = True
    Me.TCodeDestinataire.BackColor = System.Drawing.SystemColors.Window
    Me.TCodeDestinataire.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TCodeDestinataire.ForeColor = System.Drawing.SystemColors.WindowText
    Me.TCodeDestinataire.Location = New System.Drawing.Point(201, 122)
    Me.TCodeDestinataire.MaxLength = 0
    Me.TCodeDestinataire.Name = "TCodeDestinataire"
    Me.TCodeDestinataire.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.TCodeDestinataire.Size = New System.Drawing.Size(45, 20)
    Me.TCodeDestinataire.TabIndex = 72
    Me.TCodeDestinataire.Text = "Text1"
    '
    'TNomCaisseCentre
    '
    Me.TNomCaisseCentre.AcceptsReturn = True
    Me.TNomCaisseCentre.BackColor = System.Drawing.SystemColors.Window
    Me.TNomCaisseCentre.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TNomCaisseCentre.ForeColor = System.Drawing.SystemColors.WindowText
    Me.TNomCaisseCentre.Location = New System.Drawing.Point(330, 77)
    Me.TNomCaisseCentre.MaxLength = 0
    Me.TNomCaisseCentre.Name = "TNomCaisseCentre"
    Me.TNomCaisseCentre.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.TNomCaisseCentre.Size = New System.Drawing.Size(324, 20)
    Me.TNomCaisseCentre.TabIndex = 70
    Me.TNomCaisseCentre.Text = "Text1"
    '
    'TCodeCentre
    '
    Me.TCodeCentre.AcceptsReturn = True
    Me.TCodeCentre.BackColor = System.Drawing.SystemColors.Window
    Me.TCodeCentre.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TCodeCentre.ForeColor = System.Drawing.SystemColors.WindowText
    Me.TCodeCentre.Location = New System.Drawing.Point(230, 77)
    Me.TCodeCentre.MaxLength = 4
    Me.TCodeCentre.Name = "TCodeCentre"
    Me.TCodeCentre.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.TCodeCentre.Size = New System.Drawing.Size(45, 20)
    Me.TCodeCentre.TabIndex = 68
    Me.TCodeCentre.Text = "Text1"
    '
    'TCodeCaisse
    '
    Me.TCodeCaisse.AcceptsReturn = True
    Me.TCodeCaisse.BackColor = System.Drawing.SystemColors.Window
    Me.TCodeCaisse.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TCodeCaisse.ForeColor = System.Drawing.SystemColors.WindowText
    Me.TCodeCaisse.Location = New System.Drawing.Point(92, 77)
    Me.TCodeCaisse.MaxLength = 0
    Me.TCodeCaisse.Name = "TCodeCaisse"
    Me.TCodeCaisse.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.TCodeCaisse.Size = New System.Drawing.Size(45, 20)
    Me.TCodeCaisse.TabIndex = 66
    Me.TCodeCaisse.Text = "Text1"
    '
    'CCaisse
    '
    Me.CCaisse.BackColor = System.Drawing.SystemColors.Window
    Me.CCaisse.Cursor = System.Windows.Forms.Cursors.Default
    Me.CCaisse.ForeColor = System.Drawing.SystemColors.WindowText
    Me.CCaisse.Location = New System.Drawing.Point(33, 28)
    Me.CCaisse.Name = "CCaisse"
    Me.CCaisse.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.CCaisse.Size = New System.Drawing.Size(626, 21)
    Me.CCaisse.TabIndex = 65
    Me.CCaisse.Text = ""
    '
    '_BAjouter_1
    '
    Me._BAjouter_1.Location = New System.Drawing.Point(128, 167)
    Me._BAjouter_1.Name = "_BAjouter_1"
    Me._BAjouter_1.Size = New System.Drawing.Size(107, 23)
    Me._BAjouter_1.TabIndex = 76
    Me._BAjouter_1.Text = "Modifier/ Ajouter"
    '
    '_BSupprimer_1
    '
    Me._BSupprimer_1.Location = New System.Drawing.Point(384, 165)
    Me._BSupprimer_1.Name = "_BSupprimer_1"
    Me._BSupprimer_1.Size = New System.Drawing.Size(107, 23)
    Me._BSupprimer_1.TabIndex = 77
    Me._BSupprimer_1.Text = "Supprimer"
    '
    '_Label15_7
    '
    Me._Label15_7.AutoSize = True
    Me._Label15_7.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_7.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_7.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_7, CType(7, Short))
    Me._Label15_7.Location = New System.Drawing.Point(318, 127)
    Me._Label15_7.Name = "_Label15_7"
    Me._Label15_7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_7.Size = New System.Drawing.Size(99, 13)
    Me._Label15_7.TabIndex = 75
    Me._Label15_7.Text = "Code Informatique :"
    '
    '_Label15_6
    '
    Me._Label15_6.AutoSize = True
    Me._Label15_6.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_6.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_6.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_6, CType(6, Short))
    Me._Label15_6.Location = New System.Drawing.Point(106, 127)
    Me._Label15_6.Name = "_Label15_6"
    Me._Label15_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_6.Size = New System.Drawing.Size(97, 13)
    Me._Label15_6.TabIndex = 73
    Me._Label15_6.Text = "Code Destinataire :"
    '
    '_Label15_5
    '
    Me._Label15_5.AutoSize = True
    Me._Label15_5.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_5.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_5.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_5, CType(5, Short))
    Me._Label15_5.Location = New System.Drawing.Point(292, 82)
    Me._Label15_5.Name = "_Label15_5"
    Me._Label15_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_5.Size = New System.Drawing.Size(43, 13)
    Me._Label15_5.TabIndex = 71
    Me._Label15_5.Text = "Libellé :"
    '
    '_Label15_4
    '
    Me._Label15_4.AutoSize = True
    Me._Label15_4.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_4.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_4.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_4, CType(4, Short))
    Me._Label15_4.Location = New System.Drawing.Point(160, 82)
    Me._Label15_4.Name = "_Label15_4"
    Me._Label15_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_4.Size = New System.Drawing.Size(72, 13)
    Me._Label15_4.TabIndex = 69
    Me._Label15_4.Text = "Code Centre :"
    '
    '_Label15_3
    '
    Me._Label15_3.AutoSize = True
    Me._Label15_3.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_3.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_3, CType(3, Short))
    Me._Label15_3.Location = New System.Drawing.Point(24, 82)
    Me._Label15_3.Name = "_Label15_3"
    Me._Label15_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_3.Size = New System.Drawing.Size(72, 13)
    Me._Label15_3.TabIndex = 67
    Me._Label15_3.Text = "Code Caisse :"
    '
    'SSFrame4
    '
    Me.SSFrame4.Controls.Add(Me.TTypeRegime)
    Me.SSFrame4.Controls.Add(Me._BAjouter_0)
    Me.SSFrame4.Controls.Add(Me.TNomRegime)
    Me.SSFrame4.Controls.Add(Me.TCodeRegime)
    Me.SSFrame4.Controls.Add(Me.Cregime)
    Me.SSFrame4.Controls.Add(Me._BSupprimer_0)
    Me.SSFrame4.Controls.Add(Me._Label15_2)
    Me.SSFrame4.Controls.Add(Me._Label15_1)
    Me.SSFrame4.Controls.Add(Me._Label15_0)
    Me.SSFrame4.Location = New System.Drawing.Point(24, 35)
    Me.SSFrame4.Name = "SSFrame4"
    Me.SSFrame4.Size = New System.Drawing.Size(712, 124)
    Me.SSFrame4.TabIndex = 54
    Me.SSFrame4.TabStop = False
    '
    'TTypeRegime
    '
    Me.TTypeRegime.AcceptsReturn = True
    Me.TTypeRegime.BackColor = System.Drawing.SystemColors.Window
    Me.TTypeRegime.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TTypeRegime.ForeColor = System.Drawing.SystemColors.WindowText
    Me.TTypeRegime.Location = New System.Drawing.Point(614, 60)
    Me.TTypeRegime.MaxLength = 0
    Me.TTypeRegime.Name = "TTypeRegime"
    Me.TTypeRegime.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.TTypeRegime.Size = New System.Drawing.Size(45, 20)
    Me.TTypeRegime.TabIndex = 62
    Me.TTypeRegime.Text = "Text1"
    '
    '_BAjouter_0
    '
    Me._BAjouter_0.Location = New System.Drawing.Point(129, 95)
    Me._BAjouter_0.Name = "_BAjouter_0"
    Me._BAjouter_0.Size = New System.Drawing.Size(107, 23)
    Me._BAjouter_0.TabIndex = 60
    Me._BAjouter_0.Text = "Ajouter"
    Me._BAjouter_0.Visible = False
    '
    'TNomRegime
    '
    Me.TNomRegime.AcceptsReturn = True
    Me.TNomRegime.BackColor = System.Drawing.SystemColors.Window
    Me.TNomRegime.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TNomRegime.ForeColor = System.Drawing.SystemColors.WindowText
    Me.TNomRegime.Location = New System.Drawing.Point(179, 60)
    Me.TNomRegime.MaxLength = 0
    Me.TNomRegime.Name = "TNomRegime"
    Me.TNomRegime.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.TNomRegime.Size = New System.Drawing.Size(362, 20)
    Me.TNomRegime.TabIndex = 58
    Me.TNomRegime.Text = "Text1"
    '
    'TCodeRegime
    '
    Me.TCodeRegime.AcceptsReturn = True
    Me.TCodeRegime.BackColor = System.Drawing.SystemColors.Window
    Me.TCodeRegime.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.TCodeRegime.ForeColor = System.Drawing.SystemColors.WindowText
    Me.TCodeRegime.Location = New System.Drawing.Point(90, 60)
    Me.TCodeRegime.MaxLength = 2
    Me.TCodeRegime.Name = "TCodeRegime"
    Me.TCodeRegime.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.TCodeRegime.Size = New System.Drawing.Size(45, 20)
    Me.TCodeRegime.TabIndex = 56
    Me.TCodeRegime.Text = "Text1"
    '
    'Cregime
    '
    Me.Cregime.BackColor = System.Drawing.SystemColors.Window
    Me.Cregime.Cursor = System.Windows.Forms.Cursors.Default
    Me.Cregime.ForeColor = System.Drawing.SystemColors.WindowText
    Me.Cregime.Location = New System.Drawing.Point(40, 26)
    Me.Cregime.Name = "Cregime"
    Me.Cregime.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Cregime.Size = New System.Drawing.Size(626, 21)
    Me.Cregime.TabIndex = 55
    Me.Cregime.Text = ""
    '
    '_BSupprimer_0
    '
    Me._BSupprimer_0.Location = New System.Drawing.Point(312, 93)
    Me._BSupprimer_0.Name = "_BSupprimer_0"
    Me._BSupprimer_0.Size = New System.Drawing.Size(107, 23)
    Me._BSupprimer_0.TabIndex = 61
    Me._BSupprimer_0.Text = "Supprimer"
    '
    '_Label15_2
    '
    Me._Label15_2.AutoSize = True
    Me._Label15_2.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_2, CType(2, Short))
    Me._Label15_2.Location = New System.Drawing.Point(550, 65)
    Me._Label15_2.Name = "_Label15_2"
    Me._Label15_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_2.Size = New System.Drawing.Size(69, 13)
    Me._Label15_2.TabIndex = 63
    Me._Label15_2.Text = "Destinataire :"
    '
    '_Label15_1
    '
    Me._Label15_1.AutoSize = True
    Me._Label15_1.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_1, CType(1, Short))
    Me._Label15_1.Location = New System.Drawing.Point(141, 65)
    Me._Label15_1.Name = "_Label15_1"
    Me._Label15_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_1.Size = New System.Drawing.Size(43, 13)
    Me._Label15_1.TabIndex = 59
    Me._Label15_1.Text = "Libellé :"
    '
    '_Label15_0
    '
    Me._Label15_0.AutoSize = True
    Me._Label15_0.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_0, CType(0, Short))
    Me._Label15_0.Location = New System.Drawing.Point(22, 65)
    Me._Label15_0.Name = "_Label15_0"
    Me._Label15_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_0.Size = New System.Drawing.Size(72, 13)
    Me._Label15_0.TabIndex = 57
    Me._Label15_0.Text = "Code régime :"
    '
    '_ssv_TabPage5
    '
    Me._ssv_TabPage5.Controls.Add(Me.SSFrame9)
    Me._ssv_TabPage5.Location = New System.Drawing.Point(4, 22)
    Me._ssv_TabPage5.Name = "_ssv_TabPage5"
    Me._ssv_TabPage5.Size = New System.Drawing.Size(745, 404)
    Me._ssv_TabPage5.TabIndex = 5
    Me._ssv_TabPage5.Text = "Lecteurs TLA"
    '
    'SSFrame9
    '
    Me.SSFrame9.Controls.Add(Me.BSupprTLA)
    Me.SSFrame9.Controls.Add(Me.GridTla)
    Me.SSFrame9.Controls.Add(Me._Label15_17)
    Me.SSFrame9.Controls.Add(Me._Label15_16)
    Me.SSFrame9.Controls.Add(Me._Label15_15)
    Me.SSFrame9.Controls.Add(Me._Label15_14)
    Me.SSFrame9.Controls.Add(Me._Label15_13)
    Me.SSFrame9.Controls.Add(Me._Label15_12)
    Me.SSFrame9.Location = New System.Drawing.Point(24, 32)
    Me.SSFrame9.Name = "SSFrame9"
    Me.SSFrame9.Size = New System.Drawing.Size(712, 380)
    Me.SSFrame9.TabIndex = 167
    Me.SSFrame9.TabStop = False
    '
    'BSupprTLA
    '
    Me.BSupprTLA.Location = New System.Drawing.Point(264, 328)
    Me.BSupprTLA.Name = "BSupprTLA"
    Me.BSupprTLA.Size = New System.Drawing.Size(171, 23)
    Me.BSupprTLA.TabIndex = 168
    Me.BSupprTLA.Text = "Supprimer lecteur"
    Me.BSupprTLA.Visible = False
    '
    'GridTla
    '
    Me.GridTla.Location = New System.Drawing.Point(24, 48)
    Me.GridTla.Name = "GridTla"
    Me.GridTla.OcxState = CType(resources.GetObject("GridTla.OcxState"), System.Windows.Forms.AxHost.State)
    Me.GridTla.Size = New System.Drawing.Size(665, 265)
    Me.GridTla.TabIndex = 183
    '
    '_Label15_17
    '
    Me._Label15_17.AutoSize = True
    Me._Label15_17.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_17.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_17.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_17, CType(17, Short))
    Me._Label15_17.Location = New System.Drawing.Point(32, 24)
    Me._Label15_17.Name = "_Label15_17"
    Me._Label15_17.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_17.Size = New System.Drawing.Size(102, 13)
    Me._Label15_17.TabIndex = 184
    Me._Label15_17.Text = "Identification lecteur"
    '
    '_Label15_16
    '
    Me._Label15_16.AutoSize = True
    Me._Label15_16.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_16.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_16.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_16, CType(16, Short))
    Me._Label15_16.Location = New System.Drawing.Point(600, 24)
    Me._Label15_16.Name = "_Label15_16"
    Me._Label15_16.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_16.Size = New System.Drawing.Size(48, 13)
    Me._Label15_16.TabIndex = 182
    Me._Label15_16.Text = "Type PS"
    '
    '_Label15_15
    '
    Me._Label15_15.AutoSize = True
    Me._Label15_15.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_15.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_15.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_15, CType(15, Short))
    Me._Label15_15.Location = New System.Drawing.Point(520, 24)
    Me._Label15_15.Name = "_Label15_15"
    Me._Label15_15.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_15.Size = New System.Drawing.Size(67, 13)
    Me._Label15_15.TabIndex = 181
    Me._Label15_15.Text = "Version CDC"
    '
    '_Label15_14
    '
    Me._Label15_14.AutoSize = True
    Me._Label15_14.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_14.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_14.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_14, CType(14, Short))
    Me._Label15_14.Location = New System.Drawing.Point(416, 24)
    Me._Label15_14.Name = "_Label15_14"
    Me._Label15_14.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_14.Size = New System.Drawing.Size(77, 13)
    Me._Label15_14.TabIndex = 180
    Me._Label15_14.Text = "Version logiciel"
    '
    '_Label15_13
    '
    Me._Label15_13.AutoSize = True
    Me._Label15_13.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_13.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_13.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_13, CType(13, Short))
    Me._Label15_13.Location = New System.Drawing.Point(328, 24)
    Me._Label15_13.Name = "_Label15_13"
    Me._Label15_13.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_13.Size = New System.Drawing.Size(61, 13)
    Me._Label15_13.TabIndex = 179
    Me._Label15_13.Text = "Entête FSE"
    '
    '_Label15_12
    '
    Me._Label15_12.AutoSize = True
    Me._Label15_12.BackColor = System.Drawing.SystemColors.Control
    Me._Label15_12.Cursor = System.Windows.Forms.Cursors.Default
    Me._Label15_12.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label15.SetIndex(Me._Label15_12, CType(12, Short))
    Me._Label15_12.Location = New System.Drawing.Point(192, 24)
    Me._Label15_12.Name = "_Label15_12"
    Me._Label15_12.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._Label15_12.Size = New System.Drawing.Size(59, 13)
    Me._Label15_12.TabIndex = 178
    Me._Label15_12.Text = "N° de série"
    '
    'ParcoursDeSoins
    '
    Me.ParcoursDeSoins.Controls.Add(Me.Button8)
    Me.ParcoursDeSoins.Controls.Add(Me.Button7)
    Me.ParcoursDeSoins.Controls.Add(Me.Button6)
    Me.ParcoursDeSoins.Controls.Add(Me.Button5)
    Me.ParcoursDeSoins.Controls.Add(Me.Button4)
    Me.ParcoursDeSoins.Controls.Add(Me.Button3)
    Me.ParcoursDeSoins.Controls.Add(Me.Button2)
    Me.ParcoursDeSoins.Controls.Add(Me.Button1)
    Me.ParcoursDeSoins.Location = New System.Drawing.Point(4, 22)
    Me.ParcoursDeSoins.Name = "ParcoursDeSoins"
    Me.ParcoursDeSoins.Size = New System.Drawing.Size(745, 404)
    Me.ParcoursDeSoins.TabIndex = 6
    Me.ParcoursDeSoins.Text = "Parcours De Soins"
    Me.ParcoursDeSoins.UseVisualStyleBackColor = True
    '
    'Button8
    '
    Me.Button8.Location = New System.Drawing.Point(226, 368)
    Me.Button8.Name = "Button8"
    Me.Button8.Size = New System.Drawing.Size(319, 33)
    Me.Button8.TabIndex = 7
    Me.Button8.Text = "Compatibilité Majorations Coordination Selon le Contexte (T17)"
    Me.Button8.UseVisualStyleBackColor = True
    '
    'Button7
    '
    Me.Button7.Location = New System.Drawing.Point(226, 322)
    Me.Button7.Name = "Button7"
    Me.Button7.Size = New System.Drawing.Size(319, 33)
    Me.Button7.TabIndex = 6
    Me.Button7.Text = "Prestations Contexte d'Urgence (T5Bis)"
    Me.Button7.UseVisualStyleBackColor = True
    '
    'Button6
    '
    Me.Button6.Location = New System.Drawing.Point(226, 272)
    Me.Button6.Name = "Button6"
    Me.Button6.Size = New System.Drawing.Size(319, 33)
    Me.Button6.TabIndex = 5
    Me.Button6.Text = "Dépassements Possibles Selon le Contexte (A0T2 T2Bis)"
    Me.Button6.UseVisualStyleBackColor = True
    '
    'Button5
    '
    Me.Button5.Location = New System.Drawing.Point(226, 223)
    Me.Button5.Name = "Button5"
    Me.Button5.Size = New System.Drawing.Size(319, 33)
    Me.Button5.TabIndex = 4
    Me.Button5.Text = "Nature des Soins Exclues (T15.3)"
    Me.Button5.UseVisualStyleBackColor = True
    '
    'Button4
    '
    Me.Button4.Location = New System.Drawing.Point(226, 170)
    Me.Button4.Name = "Button4"
    Me.Button4.Size = New System.Drawing.Size(319, 33)
    Me.Button4.TabIndex = 3
    Me.Button4.Text = "Situations Bénéficaires Exclues (T15.2)"
    Me.Button4.UseVisualStyleBackColor = True
    '
    'Button3
    '
    Me.Button3.Location = New System.Drawing.Point(226, 119)
    Me.Button3.Name = "Button3"
    Me.Button3.Size = New System.Drawing.Size(319, 33)
    Me.Button3.TabIndex = 2
    Me.Button3.Text = "Spécialités Exclues et Contextes Particuliers (T15.1,T16.X,T18)"
    Me.Button3.UseVisualStyleBackColor = True
    '
    'Button2
    '
    Me.Button2.Location = New System.Drawing.Point(226, 68)
    Me.Button2.Name = "Button2"
    Me.Button2.Size = New System.Drawing.Size(319, 33)
    Me.Button2.TabIndex = 1
    Me.Button2.Text = "Prestations Soumises à Majoration T.M. (T14.1)"
    Me.Button2.UseVisualStyleBackColor = True
    '
    'Button1
    '
    Me.Button1.Location = New System.Drawing.Point(226, 18)
    Me.Button1.Name = "btFermer"
    Me.Button1.Size = New System.Drawing.Size(319, 33)
    Me.Button1.TabIndex = 0
    Me.Button1.Text = "Diminution de Taux Hors Parcours (T14)"
    Me.Button1.UseVisualStyleBackColor = True
    '
    'CodesPrestations
    '
    Me.CodesPrestations.Controls.Add(Me.Button16)
    Me.CodesPrestations.Controls.Add(Me.Button15)
    Me.CodesPrestations.Controls.Add(Me.Button14)
    Me.CodesPrestations.Controls.Add(Me.Button13)
    Me.CodesPrestations.Controls.Add(Me.Button12)
    Me.CodesPrestations.Controls.Add(Me.Button11)
    Me.CodesPrestations.Controls.Add(Me.Button10)
    Me.CodesPrestations.Controls.Add(Me.Button9)
    Me.CodesPrestations.Location = New System.Drawing.Point(4, 22)
    Me.CodesPrestations.Name = "CodesPrestations"
    Me.CodesPrestations.Size = New System.Drawing.Size(745, 404)
    Me.CodesPrestations.TabIndex = 7
    Me.CodesPrestations.Text = "Codes Prestations"
    Me.CodesPrestations.UseVisualStyleBackColor = True
    '
    'Button16
    '
    Me.Button16.Location = New System.Drawing.Point(212, 363)
    Me.Button16.Name = "Button16"
    Me.Button16.Size = New System.Drawing.Size(319, 38)
    Me.Button16.TabIndex = 8
    Me.Button16.Text = "Compatibilité Bénéficaire Prestations (T3)"
    Me.Button16.UseVisualStyleBackColor = True
    '
    'Button15
    '
    Me.Button15.Location = New System.Drawing.Point(212, 304)
    Me.Button15.Name = "Button15"
    Me.Button15.Size = New System.Drawing.Size(319, 38)
    Me.Button15.TabIndex = 7
    Me.Button15.Text = "Ententes Préalables/Presta (T6)"
    Me.Button15.UseVisualStyleBackColor = True
    '
    'Button14
    '
    Me.Button14.Location = New System.Drawing.Point(212, 250)
    Me.Button14.Name = "Button14"
    Me.Button14.Size = New System.Drawing.Size(319, 38)
    Me.Button14.TabIndex = 6
    Me.Button14.Text = "Associations Prestations (T12)"
    Me.Button14.UseVisualStyleBackColor = True
    '
    'Button13
    '
    Me.Button13.Location = New System.Drawing.Point(212, 191)
    Me.Button13.Name = "Button13"
    Me.Button13.Size = New System.Drawing.Size(319, 38)
    Me.Button13.TabIndex = 5
    Me.Button13.Text = "Compatibilités Codes Prestations (T4, T4Bis)"
    Me.Button13.UseVisualStyleBackColor = True
    '
    'Button12
    '
    Me.Button12.Location = New System.Drawing.Point(212, 135)
    Me.Button12.Name = "Button12"
    Me.Button12.Size = New System.Drawing.Size(319, 38)
    Me.Button12.TabIndex = 4
    Me.Button12.Text = "Mise à Jour Codes Prestations (T1)"
    Me.Button12.UseVisualStyleBackColor = True
    '
    'Button11
    '
    Me.Button11.Location = New System.Drawing.Point(212, 77)
    Me.Button11.Name = "Button11"
    Me.Button11.Size = New System.Drawing.Size(319, 38)
    Me.Button11.TabIndex = 3
    Me.Button11.Text = "Paramètres Codes Regroupement CCAM(T1Bis,4Bis,7Bis)"
    Me.Button11.UseVisualStyleBackColor = True
    '
    'Button10
    '
    Me.Button10.Location = New System.Drawing.Point(396, 20)
    Me.Button10.Name = "Button10"
    Me.Button10.Size = New System.Drawing.Size(319, 38)
    Me.Button10.TabIndex = 2
    Me.Button10.Text = "Création/Mise à Jour Express d'Actes CCAM"
    Me.Button10.UseVisualStyleBackColor = True
    '
    'Button9
    '
    Me.Button9.Location = New System.Drawing.Point(34, 20)
    Me.Button9.Name = "Button9"
    Me.Button9.Size = New System.Drawing.Size(319, 38)
    Me.Button9.TabIndex = 1
    Me.Button9.Text = "Création/Mise à Jour Express d'Actes NGAP"
    Me.Button9.UseVisualStyleBackColor = True
    '
    'enregistre
    '
    Me.enregistre.Location = New System.Drawing.Point(262, 443)
    Me.enregistre.Name = "enregistre"
    Me.enregistre.Size = New System.Drawing.Size(113, 28)
    Me.enregistre.TabIndex = 21
    Me.enregistre.Text = "Enregistrer"
    '
    'retour
    '
    Me.retour.Location = New System.Drawing.Point(641, 444)
    Me.retour.Name = "retour"
    Me.retour.Size = New System.Drawing.Size(113, 28)
    Me.retour.TabIndex = 24
    Me.retour.Text = "Retour"
    '
    'imprime
    '
    Me.imprime.Location = New System.Drawing.Point(515, 444)
    Me.imprime.Name = "imprime"
    Me.imprime.Size = New System.Drawing.Size(113, 28)
    Me.imprime.TabIndex = 23
    Me.imprime.Text = "Imprimer"
    '
    'annule
    '
    Me.annule.Location = New System.Drawing.Point(8, 444)
    Me.annule.Name = "annule"
    Me.annule.Size = New System.Drawing.Size(113, 28)
    Me.annule.TabIndex = 19
    Me.annule.Text = "Annuler"
    '
    'ajoute
    '
    Me.ajoute.Location = New System.Drawing.Point(135, 444)
    Me.ajoute.Name = "ajoute"
    Me.ajoute.Size = New System.Drawing.Size(113, 28)
    Me.ajoute.TabIndex = 20
    Me.ajoute.Text = "Ajouter"
    '
    'efface
    '
    Me.efface.Location = New System.Drawing.Point(388, 444)
    Me.efface.Name = "efface"
    Me.efface.Size = New System.Drawing.Size(113, 28)
    Me.efface.TabIndex = 22
    Me.efface.Text = "Effacer"
    '
    'frmdefssv
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(792, 525)
    Me.ControlBox = False
    Me.Controls.Add(Me.tout)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.ForeColor = System.Drawing.SystemColors.WindowText
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(-5, 40)
    Me.Name = "frmdefssv"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
    Me.Text = "Sésam Vitale"
    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    Me.tout.ResumeLayout(False)
    Me.ssv.ResumeLayout(False)
    Me._ssv_TabPage1.ResumeLayout(False)
    Me.SSFrame5.ResumeLayout(False)
    Me.SSFrame5.PerformLayout()
    Me._z_4.ResumeLayout(False)
    Me.SSFrame1.ResumeLayout(False)
    Me.SSFrame1.PerformLayout()
    Me.S_date_av.ResumeLayout(False)
    Me.S_date_av.PerformLayout()
    Me.s_date_ap.ResumeLayout(False)
    Me.s_date_ap.PerformLayout()
    Me._ssv_TabPage2.ResumeLayout(False)
    Me.SSFrame6.ResumeLayout(False)
    Me._logiciel_1.ResumeLayout(False)
    Me._logiciel_1.PerformLayout()
    Me._logiciel_0.ResumeLayout(False)
    Me._logiciel_0.PerformLayout()
    Me.Frame2.ResumeLayout(False)
    Me.Frame2.PerformLayout()
    Me.Frame1.ResumeLayout(False)
    Me.Frame1.PerformLayout()
    Me.SSFrame2.ResumeLayout(False)
    Me.SSFrame2.PerformLayout()
    Me._logiciel_2.ResumeLayout(False)
    Me._logiciel_2.PerformLayout()
    Me._ssv_TabPage3.ResumeLayout(False)
    Me.SSFrame8.ResumeLayout(False)
    Me.FrTable.ResumeLayout(False)
    Me.FrTable.PerformLayout()
    CType(Me.GridTable, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SSFrame7.ResumeLayout(False)
    Me.SSFrame10.ResumeLayout(False)
    Me._ssv_TabPage4.ResumeLayout(False)
    Me.SSCaisse.ResumeLayout(False)
    Me.SSCaisse.PerformLayout()
    Me.SSFrame4.ResumeLayout(False)
    Me.SSFrame4.PerformLayout()
    Me._ssv_TabPage5.ResumeLayout(False)
    Me.SSFrame9.ResumeLayout(False)
    Me.SSFrame9.PerformLayout()
    CType(Me.GridTla, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ParcoursDeSoins.ResumeLayout(False)
    Me.CodesPrestations.ResumeLayout(False)
    CType(Me.Label15, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label8, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.checksum, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.logiciel, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.nom, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.tdate, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.version, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.x, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
#End Region 
End Class
