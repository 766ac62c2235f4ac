Partial Class frmdefmedecin
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmdefmedecin))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.tout = New System.Windows.Forms.GroupBox
        Me.cbDroitsServiceINS = New System.Windows.Forms.CheckBox
        Me.Button1 = New System.Windows.Forms.Button
        Me.checkINS = New System.Windows.Forms.CheckBox
        Me.en_tete_RGPD = New System.Windows.Forms.Button
        Me.l_en_tete = New System.Windows.Forms.GroupBox
        Me.texte = New CTRLTeltarex.RichTextBoxPrintCtrl
        Me.t_aide = New System.Windows.Forms.PictureBox
        Me._zzz_1 = New System.Windows.Forms.GroupBox
        Me.SupprimerRemplacantBt = New System.Windows.Forms.Button
        Me.Regulier = New System.Windows.Forms.Button
        Me.LireCPSRemplacant = New System.Windows.Forms.Button
        Me.Tnumsituation2 = New System.Windows.Forms.TextBox
        Me._TNumIdFacture_1 = New System.Windows.Forms.TextBox
        Me.initiales_rempla = New System.Windows.Forms.TextBox
        Me.code_rempla = New System.Windows.Forms.TextBox
        Me.crempla = New System.Windows.Forms.ComboBox
        Me.nom_rempla = New System.Windows.Forms.TextBox
        Me.prenom_rempla = New System.Windows.Forms.TextBox
        Me.prescripteur_ratp_rempla = New System.Windows.Forms.CheckBox
        Me.annule_remplacant = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me._Label4_1 = New System.Windows.Forms.Label
        Me._z_4 = New System.Windows.Forms.Label
        Me._z_5 = New System.Windows.Forms.Label
        Me._z_9 = New System.Windows.Forms.Label
        Me._z_8 = New System.Windows.Forms.Label
        Me.cnom = New System.Windows.Forms.ComboBox
        Me._zzz_0 = New System.Windows.Forms.GroupBox
        Me.btInfos = New System.Windows.Forms.Button
        Me.btRechercheMed = New System.Windows.Forms.Button
        Me.btCPS = New System.Windows.Forms.Button
        Me.COCB = New System.Windows.Forms.CheckBox
        Me.prenom = New System.Windows.Forms.TextBox
        Me.TSiren = New System.Windows.Forms.TextBox
        Me.prescripteur_ratp = New System.Windows.Forms.CheckBox
        Me.SAnnuleMedecin = New System.Windows.Forms.CheckBox
        Me.Tnumsituation = New System.Windows.Forms.TextBox
        Me.TLibsituation = New System.Windows.Forms.TextBox
        Me.TCaisse = New System.Windows.Forms.TextBox
        Me.TNumIdentification = New System.Windows.Forms.TextBox
        Me._TNumIdFacture_0 = New System.Windows.Forms.TextBox
        Me.SSAutorisationCpe = New System.Windows.Forms.CheckBox
        Me.ctarif = New System.Windows.Forms.ComboBox
        Me.Cconvention = New System.Windows.Forms.ComboBox
        Me._code_1 = New System.Windows.Forms.TextBox
        Me.Cspecialite = New System.Windows.Forms.ComboBox
        Me._code_0 = New System.Windows.Forms.TextBox
        Me.initiales = New System.Windows.Forms.TextBox
        Me.adr = New System.Windows.Forms.TextBox
        Me.nom = New System.Windows.Forms.TextBox
        Me.SSFrame1 = New System.Windows.Forms.GroupBox
        Me.tDateDeb = New System.Windows.Forms.TextBox
        Me.SSNouvelleInstall = New System.Windows.Forms.CheckBox
        Me.SSSousMedicalise = New System.Windows.Forms.CheckBox
        Me.labtdate = New System.Windows.Forms.Label
        Me.SSOptionCoordination = New System.Windows.Forms.CheckBox
        Me._z_1 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.LabSitu = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me._Label4_0 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.l_code_compta = New System.Windows.Forms.Label
        Me.lspecialite = New System.Windows.Forms.Label
        Me._z_6 = New System.Windows.Forms.Label
        Me._z_3 = New System.Windows.Forms.Label
        Me._z_2 = New System.Windows.Forms.Label
        Me._z_0 = New System.Windows.Forms.Label
        Me.enregistre = New System.Windows.Forms.Button
        Me.retour = New System.Windows.Forms.Button
        Me.imprime = New System.Windows.Forms.Button
        Me.annule = New System.Windows.Forms.Button
        Me.ajoute = New System.Windows.Forms.Button
        Me.efface = New System.Windows.Forms.Button
        Me.bouton_doc_precedent = New System.Windows.Forms.Button
        Me.bouton_doc_debut = New System.Windows.Forms.Button
        Me.bouton_doc_suivant = New System.Windows.Forms.Button
        Me.bouton_doc_fin = New System.Windows.Forms.Button
        Me.b_jour_ferie = New System.Windows.Forms.Button
        Me.code_key = New System.Windows.Forms.Button
        Me.en_tete_ald = New System.Windows.Forms.Button
        Me.en_tete_tiers = New System.Windows.Forms.Button
        Me.en_tete_banque = New System.Windows.Forms.Button
        Me.en_tete_ordo = New System.Windows.Forms.Button
        Me.b_carte_cps = New System.Windows.Forms.Button
        Me.en_tete_lettre = New System.Windows.Forms.Button
        Me.l_perso = New System.Windows.Forms.GroupBox
        Me.c_version_teltarex_aux = New System.Windows.Forms.ComboBox
        Me.c_version_compta = New System.Windows.Forms.ComboBox
        Me.C_version_teltarex = New System.Windows.Forms.ComboBox
        Me.CheckTLA = New System.Windows.Forms.CheckBox
        Me.CheckStock = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.l_c_version = New System.Windows.Forms.Label
        Me.CheckAux = New System.Windows.Forms.CheckBox
        Me.protection = New Teltarex.protectionbouton
        Me.tout.SuspendLayout()
        Me.l_en_tete.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._zzz_1.SuspendLayout()
        Me._zzz_0.SuspendLayout()
        Me.SSFrame1.SuspendLayout()
        Me.l_perso.SuspendLayout()
        Me.SuspendLayout()
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.cbDroitsServiceINS)
        Me.tout.Controls.Add(Me.Button1)
        Me.tout.Controls.Add(Me.checkINS)
        Me.tout.Controls.Add(Me.en_tete_RGPD)
        Me.tout.Controls.Add(Me.l_en_tete)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me._zzz_1)
        Me.tout.Controls.Add(Me.cnom)
        Me.tout.Controls.Add(Me._zzz_0)
        Me.tout.Controls.Add(Me.enregistre)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.imprime)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.Controls.Add(Me.protection)
        Me.tout.Controls.Add(Me.bouton_doc_precedent)
        Me.tout.Controls.Add(Me.bouton_doc_debut)
        Me.tout.Controls.Add(Me.bouton_doc_suivant)
        Me.tout.Controls.Add(Me.bouton_doc_fin)
        Me.tout.Controls.Add(Me.b_jour_ferie)
        Me.tout.Controls.Add(Me.code_key)
        Me.tout.Controls.Add(Me.en_tete_ald)
        Me.tout.Controls.Add(Me.en_tete_tiers)
        Me.tout.Controls.Add(Me.en_tete_banque)
        Me.tout.Controls.Add(Me.en_tete_ordo)
        Me.tout.Controls.Add(Me.b_carte_cps)
        Me.tout.Controls.Add(Me.en_tete_lettre)
        Me.tout.Controls.Add(Me.l_perso)
        Me.tout.Controls.Add(Me.CheckAux)
        Me.tout.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tout.ForeColor = System.Drawing.Color.Black
        Me.tout.Location = New System.Drawing.Point(8, 12)
        Me.tout.Name = "tout"
        Me.tout.Padding = New System.Windows.Forms.Padding(0)
        Me.tout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tout.Size = New System.Drawing.Size(767, 480)
        Me.tout.TabIndex = 37
        Me.tout.TabStop = False
        Me.tout.Visible = False
        '
        'cbDroitsServiceINS
        '
        Me.cbDroitsServiceINS.AutoSize = True
        Me.cbDroitsServiceINS.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDroitsServiceINS.Location = New System.Drawing.Point(491, 256)
        Me.cbDroitsServiceINS.Name = "cbDroitsServiceINS"
        Me.cbDroitsServiceINS.Size = New System.Drawing.Size(174, 20)
        Me.cbDroitsServiceINS.TabIndex = 79
        Me.cbDroitsServiceINS.Text = "Droits au Téléservice INSi"
        Me.cbDroitsServiceINS.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.SystemColors.Control
        Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Button1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Teal
        Me.Button1.Location = New System.Drawing.Point(728, 419)
        Me.Button1.Name = "Button1"
        Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Button1.Size = New System.Drawing.Size(36, 20)
        Me.Button1.TabIndex = 78
        Me.Button1.Text = "MEX"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'checkINS
        '
        Me.checkINS.AutoSize = True
        Me.checkINS.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.checkINS.Location = New System.Drawing.Point(392, 255)
        Me.checkINS.Name = "checkINS"
        Me.checkINS.Size = New System.Drawing.Size(93, 20)
        Me.checkINS.TabIndex = 77
        Me.checkINS.Text = "Activer INSi"
        Me.checkINS.UseVisualStyleBackColor = True
        Me.checkINS.Visible = False
        '
        'en_tete_RGPD
        '
        Me.en_tete_RGPD.BackColor = System.Drawing.SystemColors.Control
        Me.en_tete_RGPD.Cursor = System.Windows.Forms.Cursors.Default
        Me.en_tete_RGPD.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.en_tete_RGPD.ForeColor = System.Drawing.Color.Teal
        Me.en_tete_RGPD.Location = New System.Drawing.Point(675, 419)
        Me.en_tete_RGPD.Name = "en_tete_RGPD"
        Me.en_tete_RGPD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.en_tete_RGPD.Size = New System.Drawing.Size(44, 20)
        Me.en_tete_RGPD.TabIndex = 76
        Me.en_tete_RGPD.Text = "RGPD"
        Me.en_tete_RGPD.UseVisualStyleBackColor = False
        '
        'l_en_tete
        '
        Me.l_en_tete.BackColor = System.Drawing.SystemColors.Control
        Me.l_en_tete.Controls.Add(Me.texte)
        Me.l_en_tete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.l_en_tete.Location = New System.Drawing.Point(386, 275)
        Me.l_en_tete.Name = "l_en_tete"
        Me.l_en_tete.Padding = New System.Windows.Forms.Padding(0)
        Me.l_en_tete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_en_tete.Size = New System.Drawing.Size(370, 140)
        Me.l_en_tete.TabIndex = 44
        Me.l_en_tete.TabStop = False
        Me.l_en_tete.Text = "En têtes"
        '
        'texte
        '
        Me.texte.Location = New System.Drawing.Point(7, 21)
        Me.texte.Name = "texte"
        Me.texte.ReadOnly = True
        Me.texte.SelectionAlignment = CtrTeltarexDotnet.TextAlign.Center
        Me.texte.Size = New System.Drawing.Size(356, 113)
        Me.texte.TabIndex = 61
        Me.texte.Text = ""
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(456, 5)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 49
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        '_zzz_1
        '
        Me._zzz_1.BackColor = System.Drawing.SystemColors.Control
        Me._zzz_1.Controls.Add(Me.SupprimerRemplacantBt)
        Me._zzz_1.Controls.Add(Me.Regulier)
        Me._zzz_1.Controls.Add(Me.LireCPSRemplacant)
        Me._zzz_1.Controls.Add(Me.Tnumsituation2)
        Me._zzz_1.Controls.Add(Me._TNumIdFacture_1)
        Me._zzz_1.Controls.Add(Me.initiales_rempla)
        Me._zzz_1.Controls.Add(Me.code_rempla)
        Me._zzz_1.Controls.Add(Me.crempla)
        Me._zzz_1.Controls.Add(Me.nom_rempla)
        Me._zzz_1.Controls.Add(Me.prenom_rempla)
        Me._zzz_1.Controls.Add(Me.prescripteur_ratp_rempla)
        Me._zzz_1.Controls.Add(Me.annule_remplacant)
        Me._zzz_1.Controls.Add(Me.Label7)
        Me._zzz_1.Controls.Add(Me._Label4_1)
        Me._zzz_1.Controls.Add(Me._z_4)
        Me._zzz_1.Controls.Add(Me._z_5)
        Me._zzz_1.Controls.Add(Me._z_9)
        Me._zzz_1.Controls.Add(Me._z_8)
        Me._zzz_1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._zzz_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._zzz_1.Location = New System.Drawing.Point(387, 37)
        Me._zzz_1.Name = "_zzz_1"
        Me._zzz_1.Padding = New System.Windows.Forms.Padding(0)
        Me._zzz_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zzz_1.Size = New System.Drawing.Size(370, 216)
        Me._zzz_1.TabIndex = 41
        Me._zzz_1.TabStop = False
        Me._zzz_1.Text = "Identité des remplaçants"
        '
        'SupprimerRemplacantBt
        '
        Me.SupprimerRemplacantBt.BackColor = System.Drawing.SystemColors.Control
        Me.SupprimerRemplacantBt.Cursor = System.Windows.Forms.Cursors.Default
        Me.SupprimerRemplacantBt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SupprimerRemplacantBt.Location = New System.Drawing.Point(301, 21)
        Me.SupprimerRemplacantBt.Name = "SupprimerRemplacantBt"
        Me.SupprimerRemplacantBt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SupprimerRemplacantBt.Size = New System.Drawing.Size(65, 28)
        Me.SupprimerRemplacantBt.TabIndex = 75
        Me.SupprimerRemplacantBt.Text = "Supprimer"
        Me.SupprimerRemplacantBt.UseVisualStyleBackColor = False
        '
        'Regulier
        '
        Me.Regulier.BackColor = System.Drawing.SystemColors.Control
        Me.Regulier.Cursor = System.Windows.Forms.Cursors.Default
        Me.Regulier.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Regulier.Image = Global.Teltarex.My.Resources.Resources.x_office_calendar_petit
        Me.Regulier.Location = New System.Drawing.Point(316, 182)
        Me.Regulier.Name = "Regulier"
        Me.Regulier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Regulier.Size = New System.Drawing.Size(39, 30)
        Me.Regulier.TabIndex = 74
        Me.Regulier.UseVisualStyleBackColor = False
        '
        'LireCPSRemplacant
        '
        Me.LireCPSRemplacant.BackColor = System.Drawing.SystemColors.Control
        Me.LireCPSRemplacant.Cursor = System.Windows.Forms.Cursors.Default
        Me.LireCPSRemplacant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LireCPSRemplacant.Location = New System.Drawing.Point(6, 21)
        Me.LireCPSRemplacant.Name = "LireCPSRemplacant"
        Me.LireCPSRemplacant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LireCPSRemplacant.Size = New System.Drawing.Size(71, 28)
        Me.LireCPSRemplacant.TabIndex = 73
        Me.LireCPSRemplacant.Text = "Lire CPS"
        Me.LireCPSRemplacant.UseVisualStyleBackColor = False
        '
        'Tnumsituation2
        '
        Me.Tnumsituation2.AcceptsReturn = True
        Me.Tnumsituation2.BackColor = System.Drawing.SystemColors.Window
        Me.Tnumsituation2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tnumsituation2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tnumsituation2.Location = New System.Drawing.Point(276, 192)
        Me.Tnumsituation2.MaxLength = 1
        Me.Tnumsituation2.Name = "Tnumsituation2"
        Me.Tnumsituation2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tnumsituation2.Size = New System.Drawing.Size(19, 20)
        Me.Tnumsituation2.TabIndex = 71
        '
        '_TNumIdFacture_1
        '
        Me._TNumIdFacture_1.AcceptsReturn = True
        Me._TNumIdFacture_1.BackColor = System.Drawing.Color.White
        Me._TNumIdFacture_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TNumIdFacture_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TNumIdFacture_1.Location = New System.Drawing.Point(87, 192)
        Me._TNumIdFacture_1.MaxLength = 0
        Me._TNumIdFacture_1.Name = "_TNumIdFacture_1"
        Me._TNumIdFacture_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TNumIdFacture_1.Size = New System.Drawing.Size(106, 20)
        Me._TNumIdFacture_1.TabIndex = 67
        '
        'initiales_rempla
        '
        Me.initiales_rempla.AcceptsReturn = True
        Me.initiales_rempla.BackColor = System.Drawing.SystemColors.Window
        Me.initiales_rempla.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.initiales_rempla.Enabled = False
        Me.initiales_rempla.ForeColor = System.Drawing.SystemColors.WindowText
        Me.initiales_rempla.Location = New System.Drawing.Point(88, 52)
        Me.initiales_rempla.MaxLength = 0
        Me.initiales_rempla.Name = "initiales_rempla"
        Me.initiales_rempla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.initiales_rempla.Size = New System.Drawing.Size(51, 20)
        Me.initiales_rempla.TabIndex = 12
        '
        'code_rempla
        '
        Me.code_rempla.AcceptsReturn = True
        Me.code_rempla.BackColor = System.Drawing.SystemColors.Window
        Me.code_rempla.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.code_rempla.Enabled = False
        Me.code_rempla.ForeColor = System.Drawing.SystemColors.WindowText
        Me.code_rempla.Location = New System.Drawing.Point(88, 139)
        Me.code_rempla.MaxLength = 0
        Me.code_rempla.Name = "code_rempla"
        Me.code_rempla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.code_rempla.Size = New System.Drawing.Size(121, 20)
        Me.code_rempla.TabIndex = 15
        '
        'crempla
        '
        Me.crempla.BackColor = System.Drawing.SystemColors.Window
        Me.crempla.Cursor = System.Windows.Forms.Cursors.Default
        Me.crempla.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.crempla.ForeColor = System.Drawing.SystemColors.WindowText
        Me.crempla.Location = New System.Drawing.Point(88, 24)
        Me.crempla.Name = "crempla"
        Me.crempla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.crempla.Size = New System.Drawing.Size(207, 22)
        Me.crempla.TabIndex = 11
        '
        'nom_rempla
        '
        Me.nom_rempla.AcceptsReturn = True
        Me.nom_rempla.BackColor = System.Drawing.SystemColors.Window
        Me.nom_rempla.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nom_rempla.Enabled = False
        Me.nom_rempla.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nom_rempla.Location = New System.Drawing.Point(88, 79)
        Me.nom_rempla.MaxLength = 0
        Me.nom_rempla.Name = "nom_rempla"
        Me.nom_rempla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nom_rempla.Size = New System.Drawing.Size(267, 20)
        Me.nom_rempla.TabIndex = 13
        '
        'prenom_rempla
        '
        Me.prenom_rempla.AcceptsReturn = True
        Me.prenom_rempla.BackColor = System.Drawing.SystemColors.Window
        Me.prenom_rempla.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.prenom_rempla.Enabled = False
        Me.prenom_rempla.ForeColor = System.Drawing.SystemColors.WindowText
        Me.prenom_rempla.Location = New System.Drawing.Point(88, 108)
        Me.prenom_rempla.MaxLength = 0
        Me.prenom_rempla.Name = "prenom_rempla"
        Me.prenom_rempla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.prenom_rempla.Size = New System.Drawing.Size(267, 20)
        Me.prenom_rempla.TabIndex = 14
        '
        'prescripteur_ratp_rempla
        '
        Me.prescripteur_ratp_rempla.BackColor = System.Drawing.SystemColors.Control
        Me.prescripteur_ratp_rempla.Cursor = System.Windows.Forms.Cursors.Default
        Me.prescripteur_ratp_rempla.ForeColor = System.Drawing.SystemColors.ControlText
        Me.prescripteur_ratp_rempla.Location = New System.Drawing.Point(88, 165)
        Me.prescripteur_ratp_rempla.Name = "prescripteur_ratp_rempla"
        Me.prescripteur_ratp_rempla.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.prescripteur_ratp_rempla.Size = New System.Drawing.Size(175, 15)
        Me.prescripteur_ratp_rempla.TabIndex = 17
        Me.prescripteur_ratp_rempla.Text = "Prescripteur agréé RATP, SNCF"
        Me.prescripteur_ratp_rempla.UseVisualStyleBackColor = False
        '
        'annule_remplacant
        '
        Me.annule_remplacant.BackColor = System.Drawing.SystemColors.Control
        Me.annule_remplacant.Cursor = System.Windows.Forms.Cursors.Default
        Me.annule_remplacant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annule_remplacant.Location = New System.Drawing.Point(224, 139)
        Me.annule_remplacant.Name = "annule_remplacant"
        Me.annule_remplacant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annule_remplacant.Size = New System.Drawing.Size(123, 17)
        Me.annule_remplacant.TabIndex = 16
        Me.annule_remplacant.Text = "Remplaçant masqué"
        Me.annule_remplacant.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(216, 194)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(61, 14)
        Me.Label7.TabIndex = 72
        Me.Label7.Text = "Situation n°"
        '
        '_Label4_1
        '
        Me._Label4_1.AutoSize = True
        Me._Label4_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_1.Location = New System.Drawing.Point(8, 195)
        Me._Label4_1.Name = "_Label4_1"
        Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_1.Size = New System.Drawing.Size(77, 14)
        Me._Label4_1.TabIndex = 68
        Me._Label4_1.Text = "Num. Facture :"
        '
        '_z_4
        '
        Me._z_4.AutoSize = True
        Me._z_4.BackColor = System.Drawing.SystemColors.Control
        Me._z_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_4.Location = New System.Drawing.Point(8, 56)
        Me._z_4.Name = "_z_4"
        Me._z_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_4.Size = New System.Drawing.Size(48, 14)
        Me._z_4.TabIndex = 47
        Me._z_4.Text = "Initiales :"
        '
        '_z_5
        '
        Me._z_5.AutoSize = True
        Me._z_5.BackColor = System.Drawing.SystemColors.Control
        Me._z_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_5.Location = New System.Drawing.Point(8, 142)
        Me._z_5.Name = "_z_5"
        Me._z_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_5.Size = New System.Drawing.Size(38, 14)
        Me._z_5.TabIndex = 45
        Me._z_5.Text = "Code :"
        '
        '_z_9
        '
        Me._z_9.AutoSize = True
        Me._z_9.BackColor = System.Drawing.SystemColors.Control
        Me._z_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_9.Location = New System.Drawing.Point(8, 82)
        Me._z_9.Name = "_z_9"
        Me._z_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_9.Size = New System.Drawing.Size(34, 14)
        Me._z_9.TabIndex = 43
        Me._z_9.Text = "Nom :"
        '
        '_z_8
        '
        Me._z_8.AutoSize = True
        Me._z_8.BackColor = System.Drawing.SystemColors.Control
        Me._z_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_8.Location = New System.Drawing.Point(8, 111)
        Me._z_8.Name = "_z_8"
        Me._z_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_8.Size = New System.Drawing.Size(49, 14)
        Me._z_8.TabIndex = 42
        Me._z_8.Text = "Prenom :"
        '
        'cnom
        '
        Me.cnom.BackColor = System.Drawing.SystemColors.Window
        Me.cnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cnom.Location = New System.Drawing.Point(10, 9)
        Me.cnom.Name = "cnom"
        Me.cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnom.Size = New System.Drawing.Size(567, 27)
        Me.cnom.TabIndex = 0
        '
        '_zzz_0
        '
        Me._zzz_0.BackColor = System.Drawing.SystemColors.Control
        Me._zzz_0.Controls.Add(Me.btInfos)
        Me._zzz_0.Controls.Add(Me.btRechercheMed)
        Me._zzz_0.Controls.Add(Me.btCPS)
        Me._zzz_0.Controls.Add(Me.COCB)
        Me._zzz_0.Controls.Add(Me.prenom)
        Me._zzz_0.Controls.Add(Me.TSiren)
        Me._zzz_0.Controls.Add(Me.prescripteur_ratp)
        Me._zzz_0.Controls.Add(Me.SAnnuleMedecin)
        Me._zzz_0.Controls.Add(Me.Tnumsituation)
        Me._zzz_0.Controls.Add(Me.TLibsituation)
        Me._zzz_0.Controls.Add(Me.TCaisse)
        Me._zzz_0.Controls.Add(Me.TNumIdentification)
        Me._zzz_0.Controls.Add(Me._TNumIdFacture_0)
        Me._zzz_0.Controls.Add(Me.SSAutorisationCpe)
        Me._zzz_0.Controls.Add(Me.ctarif)
        Me._zzz_0.Controls.Add(Me.Cconvention)
        Me._zzz_0.Controls.Add(Me._code_1)
        Me._zzz_0.Controls.Add(Me.Cspecialite)
        Me._zzz_0.Controls.Add(Me._code_0)
        Me._zzz_0.Controls.Add(Me.initiales)
        Me._zzz_0.Controls.Add(Me.adr)
        Me._zzz_0.Controls.Add(Me.nom)
        Me._zzz_0.Controls.Add(Me.SSFrame1)
        Me._zzz_0.Controls.Add(Me.SSOptionCoordination)
        Me._zzz_0.Controls.Add(Me._z_1)
        Me._zzz_0.Controls.Add(Me.Label8)
        Me._zzz_0.Controls.Add(Me.LabSitu)
        Me._zzz_0.Controls.Add(Me.Label6)
        Me._zzz_0.Controls.Add(Me.Label5)
        Me._zzz_0.Controls.Add(Me._Label4_0)
        Me._zzz_0.Controls.Add(Me.Label3)
        Me._zzz_0.Controls.Add(Me.Label2)
        Me._zzz_0.Controls.Add(Me.l_code_compta)
        Me._zzz_0.Controls.Add(Me.lspecialite)
        Me._zzz_0.Controls.Add(Me._z_6)
        Me._zzz_0.Controls.Add(Me._z_3)
        Me._zzz_0.Controls.Add(Me._z_2)
        Me._zzz_0.Controls.Add(Me._z_0)
        Me._zzz_0.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._zzz_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._zzz_0.Location = New System.Drawing.Point(11, 37)
        Me._zzz_0.Name = "_zzz_0"
        Me._zzz_0.Padding = New System.Windows.Forms.Padding(0)
        Me._zzz_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zzz_0.Size = New System.Drawing.Size(370, 379)
        Me._zzz_0.TabIndex = 38
        Me._zzz_0.TabStop = False
        Me._zzz_0.Text = "Identité du Professionnel de Santé"
        '
        'btInfos
        '
        Me.btInfos.BackgroundImage = CType(resources.GetObject("btInfos.BackgroundImage"), System.Drawing.Image)
        Me.btInfos.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btInfos.FlatAppearance.BorderSize = 0
        Me.btInfos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btInfos.Location = New System.Drawing.Point(303, 5)
        Me.btInfos.Name = "btInfos"
        Me.btInfos.Size = New System.Drawing.Size(10, 17)
        Me.btInfos.TabIndex = 146
        Me.btInfos.UseVisualStyleBackColor = True
        Me.btInfos.Visible = False
        '
        'btRechercheMed
        '
        Me.btRechercheMed.BackColor = System.Drawing.SystemColors.Control
        Me.btRechercheMed.BackgroundImage = Global.Teltarex.My.Resources.Resources.loupe2
        Me.btRechercheMed.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btRechercheMed.Cursor = System.Windows.Forms.Cursors.Default
        Me.btRechercheMed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btRechercheMed.Location = New System.Drawing.Point(319, 5)
        Me.btRechercheMed.Name = "btRechercheMed"
        Me.btRechercheMed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btRechercheMed.Size = New System.Drawing.Size(19, 20)
        Me.btRechercheMed.TabIndex = 90
        Me.btRechercheMed.UseVisualStyleBackColor = False
        '
        'btCPS
        '
        Me.btCPS.BackColor = System.Drawing.SystemColors.Control
        Me.btCPS.BackgroundImage = Global.Teltarex.My.Resources.Resources._261
        Me.btCPS.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btCPS.Cursor = System.Windows.Forms.Cursors.Default
        Me.btCPS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btCPS.Location = New System.Drawing.Point(344, 5)
        Me.btCPS.Name = "btCPS"
        Me.btCPS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btCPS.Size = New System.Drawing.Size(26, 20)
        Me.btCPS.TabIndex = 89
        Me.btCPS.UseVisualStyleBackColor = False
        '
        'COCB
        '
        Me.COCB.BackColor = System.Drawing.SystemColors.Control
        Me.COCB.Cursor = System.Windows.Forms.Cursors.Default
        Me.COCB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.COCB.Location = New System.Drawing.Point(124, 294)
        Me.COCB.Name = "COCB"
        Me.COCB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.COCB.Size = New System.Drawing.Size(44, 21)
        Me.COCB.TabIndex = 88
        Me.COCB.Text = "CO"
        Me.COCB.UseVisualStyleBackColor = False
        Me.COCB.Visible = False
        '
        'prenom
        '
        Me.prenom.AcceptsReturn = True
        Me.prenom.BackColor = System.Drawing.SystemColors.Window
        Me.prenom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.prenom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.prenom.Location = New System.Drawing.Point(76, 73)
        Me.prenom.MaxLength = 0
        Me.prenom.Name = "prenom"
        Me.prenom.ReadOnly = True
        Me.prenom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.prenom.Size = New System.Drawing.Size(287, 20)
        Me.prenom.TabIndex = 86
        Me.prenom.Text = "Text1"
        '
        'TSiren
        '
        Me.TSiren.AcceptsReturn = True
        Me.TSiren.BackColor = System.Drawing.Color.White
        Me.TSiren.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TSiren.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TSiren.Location = New System.Drawing.Point(249, 220)
        Me.TSiren.MaxLength = 0
        Me.TSiren.Name = "TSiren"
        Me.TSiren.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TSiren.Size = New System.Drawing.Size(106, 20)
        Me.TSiren.TabIndex = 84
        '
        'prescripteur_ratp
        '
        Me.prescripteur_ratp.BackColor = System.Drawing.SystemColors.Control
        Me.prescripteur_ratp.Cursor = System.Windows.Forms.Cursors.Default
        Me.prescripteur_ratp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.prescripteur_ratp.Location = New System.Drawing.Point(184, 316)
        Me.prescripteur_ratp.Name = "prescripteur_ratp"
        Me.prescripteur_ratp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.prescripteur_ratp.Size = New System.Drawing.Size(175, 15)
        Me.prescripteur_ratp.TabIndex = 8
        Me.prescripteur_ratp.Text = "Prescripteur agréé RATP, SNCF"
        Me.prescripteur_ratp.UseVisualStyleBackColor = False
        '
        'SAnnuleMedecin
        '
        Me.SAnnuleMedecin.BackColor = System.Drawing.SystemColors.Control
        Me.SAnnuleMedecin.Cursor = System.Windows.Forms.Cursors.Default
        Me.SAnnuleMedecin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SAnnuleMedecin.Location = New System.Drawing.Point(10, 313)
        Me.SAnnuleMedecin.Name = "SAnnuleMedecin"
        Me.SAnnuleMedecin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SAnnuleMedecin.Size = New System.Drawing.Size(178, 17)
        Me.SAnnuleMedecin.TabIndex = 83
        Me.SAnnuleMedecin.Text = "Professionnel de santé  masqué"
        Me.SAnnuleMedecin.UseVisualStyleBackColor = False
        '
        'Tnumsituation
        '
        Me.Tnumsituation.AcceptsReturn = True
        Me.Tnumsituation.BackColor = System.Drawing.SystemColors.Window
        Me.Tnumsituation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tnumsituation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tnumsituation.Location = New System.Drawing.Point(200, 24)
        Me.Tnumsituation.MaxLength = 1
        Me.Tnumsituation.Name = "Tnumsituation"
        Me.Tnumsituation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tnumsituation.Size = New System.Drawing.Size(19, 20)
        Me.Tnumsituation.TabIndex = 70
        '
        'TLibsituation
        '
        Me.TLibsituation.AcceptsReturn = True
        Me.TLibsituation.BackColor = System.Drawing.SystemColors.Window
        Me.TLibsituation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TLibsituation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TLibsituation.Location = New System.Drawing.Point(232, 24)
        Me.TLibsituation.MaxLength = 21
        Me.TLibsituation.Name = "TLibsituation"
        Me.TLibsituation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TLibsituation.Size = New System.Drawing.Size(131, 20)
        Me.TLibsituation.TabIndex = 69
        '
        'TCaisse
        '
        Me.TCaisse.AcceptsReturn = True
        Me.TCaisse.BackColor = System.Drawing.SystemColors.Window
        Me.TCaisse.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TCaisse.ForeColor = System.Drawing.Color.Black
        Me.TCaisse.Location = New System.Drawing.Point(76, 220)
        Me.TCaisse.MaxLength = 3
        Me.TCaisse.Name = "TCaisse"
        Me.TCaisse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TCaisse.Size = New System.Drawing.Size(27, 20)
        Me.TCaisse.TabIndex = 64
        '
        'TNumIdentification
        '
        Me.TNumIdentification.AcceptsReturn = True
        Me.TNumIdentification.BackColor = System.Drawing.Color.White
        Me.TNumIdentification.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TNumIdentification.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TNumIdentification.Location = New System.Drawing.Point(249, 247)
        Me.TNumIdentification.MaxLength = 0
        Me.TNumIdentification.Name = "TNumIdentification"
        Me.TNumIdentification.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TNumIdentification.Size = New System.Drawing.Size(106, 20)
        Me.TNumIdentification.TabIndex = 62
        '
        '_TNumIdFacture_0
        '
        Me._TNumIdFacture_0.AcceptsReturn = True
        Me._TNumIdFacture_0.BackColor = System.Drawing.Color.White
        Me._TNumIdFacture_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TNumIdFacture_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TNumIdFacture_0.Location = New System.Drawing.Point(251, 274)
        Me._TNumIdFacture_0.MaxLength = 0
        Me._TNumIdFacture_0.Name = "_TNumIdFacture_0"
        Me._TNumIdFacture_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TNumIdFacture_0.Size = New System.Drawing.Size(106, 20)
        Me._TNumIdFacture_0.TabIndex = 59
        '
        'SSAutorisationCpe
        '
        Me.SSAutorisationCpe.BackColor = System.Drawing.SystemColors.Control
        Me.SSAutorisationCpe.Cursor = System.Windows.Forms.Cursors.Default
        Me.SSAutorisationCpe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSAutorisationCpe.Location = New System.Drawing.Point(184, 294)
        Me.SSAutorisationCpe.Name = "SSAutorisationCpe"
        Me.SSAutorisationCpe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSAutorisationCpe.Size = New System.Drawing.Size(192, 21)
        Me.SSAutorisationCpe.TabIndex = 58
        Me.SSAutorisationCpe.Text = "Autorisation Télétransmission CPE"
        Me.SSAutorisationCpe.UseVisualStyleBackColor = False
        '
        'ctarif
        '
        Me.ctarif.BackColor = System.Drawing.SystemColors.Window
        Me.ctarif.Cursor = System.Windows.Forms.Cursors.Default
        Me.ctarif.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ctarif.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ctarif.Location = New System.Drawing.Point(76, 194)
        Me.ctarif.Name = "ctarif"
        Me.ctarif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctarif.Size = New System.Drawing.Size(287, 22)
        Me.ctarif.Sorted = True
        Me.ctarif.TabIndex = 56
        '
        'Cconvention
        '
        Me.Cconvention.BackColor = System.Drawing.SystemColors.Window
        Me.Cconvention.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cconvention.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cconvention.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cconvention.Location = New System.Drawing.Point(76, 168)
        Me.Cconvention.Name = "Cconvention"
        Me.Cconvention.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cconvention.Size = New System.Drawing.Size(287, 22)
        Me.Cconvention.TabIndex = 5
        '
        '_code_1
        '
        Me._code_1.AcceptsReturn = True
        Me._code_1.BackColor = System.Drawing.SystemColors.Window
        Me._code_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._code_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._code_1.Location = New System.Drawing.Point(76, 274)
        Me._code_1.MaxLength = 0
        Me._code_1.Name = "_code_1"
        Me._code_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._code_1.Size = New System.Drawing.Size(83, 20)
        Me._code_1.TabIndex = 10
        Me._code_1.Text = "Teltarex"
        '
        'Cspecialite
        '
        Me.Cspecialite.BackColor = System.Drawing.SystemColors.Window
        Me.Cspecialite.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cspecialite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cspecialite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cspecialite.Location = New System.Drawing.Point(76, 142)
        Me.Cspecialite.Name = "Cspecialite"
        Me.Cspecialite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cspecialite.Size = New System.Drawing.Size(287, 22)
        Me.Cspecialite.Sorted = True
        Me.Cspecialite.TabIndex = 4
        '
        '_code_0
        '
        Me._code_0.AcceptsReturn = True
        Me._code_0.BackColor = System.Drawing.SystemColors.Window
        Me._code_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._code_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._code_0.Location = New System.Drawing.Point(76, 247)
        Me._code_0.MaxLength = 0
        Me._code_0.Name = "_code_0"
        Me._code_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._code_0.Size = New System.Drawing.Size(83, 20)
        Me._code_0.TabIndex = 9
        Me._code_0.Text = "Teltarex"
        '
        'initiales
        '
        Me.initiales.AcceptsReturn = True
        Me.initiales.BackColor = System.Drawing.SystemColors.Window
        Me.initiales.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.initiales.ForeColor = System.Drawing.SystemColors.WindowText
        Me.initiales.Location = New System.Drawing.Point(76, 24)
        Me.initiales.MaxLength = 0
        Me.initiales.Name = "initiales"
        Me.initiales.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.initiales.Size = New System.Drawing.Size(60, 20)
        Me.initiales.TabIndex = 1
        Me.initiales.Text = "Text1"
        '
        'adr
        '
        Me.adr.AcceptsReturn = True
        Me.adr.BackColor = System.Drawing.SystemColors.Window
        Me.adr.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.adr.ForeColor = System.Drawing.SystemColors.WindowText
        Me.adr.Location = New System.Drawing.Point(76, 97)
        Me.adr.MaxLength = 0
        Me.adr.Multiline = True
        Me.adr.Name = "adr"
        Me.adr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.adr.Size = New System.Drawing.Size(287, 40)
        Me.adr.TabIndex = 3
        '
        'nom
        '
        Me.nom.AcceptsReturn = True
        Me.nom.BackColor = System.Drawing.SystemColors.Window
        Me.nom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nom.Location = New System.Drawing.Point(76, 49)
        Me.nom.MaxLength = 0
        Me.nom.Name = "nom"
        Me.nom.ReadOnly = True
        Me.nom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nom.Size = New System.Drawing.Size(287, 20)
        Me.nom.TabIndex = 2
        Me.nom.Text = "Text1"
        '
        'SSFrame1
        '
        Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame1.Controls.Add(Me.tDateDeb)
        Me.SSFrame1.Controls.Add(Me.SSNouvelleInstall)
        Me.SSFrame1.Controls.Add(Me.SSSousMedicalise)
        Me.SSFrame1.Controls.Add(Me.labtdate)
        Me.SSFrame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame1.Location = New System.Drawing.Point(9, 328)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame1.Size = New System.Drawing.Size(353, 48)
        Me.SSFrame1.TabIndex = 76
        Me.SSFrame1.TabStop = False
        '
        'tDateDeb
        '
        Me.tDateDeb.AcceptsReturn = True
        Me.tDateDeb.BackColor = System.Drawing.SystemColors.Window
        Me.tDateDeb.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tDateDeb.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tDateDeb.Location = New System.Drawing.Point(280, 8)
        Me.tDateDeb.MaxLength = 0
        Me.tDateDeb.Name = "tDateDeb"
        Me.tDateDeb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tDateDeb.Size = New System.Drawing.Size(67, 20)
        Me.tDateDeb.TabIndex = 77
        Me.tDateDeb.Visible = False
        '
        'SSNouvelleInstall
        '
        Me.SSNouvelleInstall.BackColor = System.Drawing.SystemColors.Control
        Me.SSNouvelleInstall.Cursor = System.Windows.Forms.Cursors.Default
        Me.SSNouvelleInstall.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSNouvelleInstall.Location = New System.Drawing.Point(6, 7)
        Me.SSNouvelleInstall.Name = "SSNouvelleInstall"
        Me.SSNouvelleInstall.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSNouvelleInstall.Size = New System.Drawing.Size(199, 21)
        Me.SSNouvelleInstall.TabIndex = 78
        Me.SSNouvelleInstall.Text = "Généraliste récemment installé"
        Me.SSNouvelleInstall.UseVisualStyleBackColor = False
        '
        'SSSousMedicalise
        '
        Me.SSSousMedicalise.BackColor = System.Drawing.SystemColors.Control
        Me.SSSousMedicalise.Cursor = System.Windows.Forms.Cursors.Default
        Me.SSSousMedicalise.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSSousMedicalise.Location = New System.Drawing.Point(6, 26)
        Me.SSSousMedicalise.Name = "SSSousMedicalise"
        Me.SSSousMedicalise.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSSousMedicalise.Size = New System.Drawing.Size(263, 21)
        Me.SSSousMedicalise.TabIndex = 79
        Me.SSSousMedicalise.Text = "Médecin installé en zone sous médicalisée"
        Me.SSSousMedicalise.UseVisualStyleBackColor = False
        '
        'labtdate
        '
        Me.labtdate.AutoSize = True
        Me.labtdate.BackColor = System.Drawing.SystemColors.Control
        Me.labtdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.labtdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labtdate.Location = New System.Drawing.Point(210, 10)
        Me.labtdate.Name = "labtdate"
        Me.labtdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labtdate.Size = New System.Drawing.Size(64, 14)
        Me.labtdate.TabIndex = 80
        Me.labtdate.Text = "date début :"
        Me.labtdate.Visible = False
        '
        'SSOptionCoordination
        '
        Me.SSOptionCoordination.BackColor = System.Drawing.SystemColors.Control
        Me.SSOptionCoordination.Cursor = System.Windows.Forms.Cursors.Default
        Me.SSOptionCoordination.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSOptionCoordination.Location = New System.Drawing.Point(10, 294)
        Me.SSOptionCoordination.Name = "SSOptionCoordination"
        Me.SSOptionCoordination.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSOptionCoordination.Size = New System.Drawing.Size(115, 21)
        Me.SSOptionCoordination.TabIndex = 81
        Me.SSOptionCoordination.Text = "J'ai signé l'OPTAM"
        Me.SSOptionCoordination.UseVisualStyleBackColor = False
        '
        '_z_1
        '
        Me._z_1.AutoSize = True
        Me._z_1.BackColor = System.Drawing.SystemColors.Control
        Me._z_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_1.Location = New System.Drawing.Point(20, 76)
        Me._z_1.Name = "_z_1"
        Me._z_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_1.Size = New System.Drawing.Size(49, 14)
        Me._z_1.TabIndex = 87
        Me._z_1.Text = "Prenom :"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(213, 224)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(38, 14)
        Me.Label8.TabIndex = 85
        Me.Label8.Text = "Siren :"
        '
        'LabSitu
        '
        Me.LabSitu.AutoSize = True
        Me.LabSitu.BackColor = System.Drawing.SystemColors.Control
        Me.LabSitu.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabSitu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabSitu.Location = New System.Drawing.Point(140, 26)
        Me.LabSitu.Name = "LabSitu"
        Me.LabSitu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabSitu.Size = New System.Drawing.Size(61, 14)
        Me.LabSitu.TabIndex = 66
        Me.LabSitu.Text = "Situation n°"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(34, 225)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(46, 14)
        Me.Label6.TabIndex = 65
        Me.Label6.Text = "Caisse :"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(179, 252)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(72, 14)
        Me.Label5.TabIndex = 63
        Me.Label5.Text = "Num. Identif. :"
        '
        '_Label4_0
        '
        Me._Label4_0.AutoSize = True
        Me._Label4_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label4_0.Location = New System.Drawing.Point(175, 279)
        Me._Label4_0.Name = "_Label4_0"
        Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_0.Size = New System.Drawing.Size(77, 14)
        Me._Label4_0.TabIndex = 60
        Me._Label4_0.Text = "Num. Facture :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(2, 198)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(78, 14)
        Me.Label3.TabIndex = 57
        Me.Label3.Text = "Zone tarifaire :"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 172)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(67, 14)
        Me.Label2.TabIndex = 55
        Me.Label2.Text = "Convention :"
        '
        'l_code_compta
        '
        Me.l_code_compta.AutoSize = True
        Me.l_code_compta.BackColor = System.Drawing.SystemColors.Control
        Me.l_code_compta.Cursor = System.Windows.Forms.Cursors.Default
        Me.l_code_compta.ForeColor = System.Drawing.SystemColors.ControlText
        Me.l_code_compta.Location = New System.Drawing.Point(14, 279)
        Me.l_code_compta.Name = "l_code_compta"
        Me.l_code_compta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_code_compta.Size = New System.Drawing.Size(65, 14)
        Me.l_code_compta.TabIndex = 51
        Me.l_code_compta.Text = "Code 2035 :"
        '
        'lspecialite
        '
        Me.lspecialite.AutoSize = True
        Me.lspecialite.BackColor = System.Drawing.SystemColors.Control
        Me.lspecialite.Cursor = System.Windows.Forms.Cursors.Default
        Me.lspecialite.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lspecialite.Location = New System.Drawing.Point(20, 146)
        Me.lspecialite.Name = "lspecialite"
        Me.lspecialite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lspecialite.Size = New System.Drawing.Size(59, 14)
        Me.lspecialite.TabIndex = 50
        Me.lspecialite.Text = "Spécialité :"
        '
        '_z_6
        '
        Me._z_6.AutoSize = True
        Me._z_6.BackColor = System.Drawing.SystemColors.Control
        Me._z_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_6.Location = New System.Drawing.Point(9, 252)
        Me._z_6.Name = "_z_6"
        Me._z_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_6.Size = New System.Drawing.Size(71, 14)
        Me._z_6.TabIndex = 48
        Me._z_6.Text = "Code Teltarex :"
        '
        '_z_3
        '
        Me._z_3.BackColor = System.Drawing.SystemColors.Control
        Me._z_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_3.Location = New System.Drawing.Point(21, 27)
        Me._z_3.Name = "_z_3"
        Me._z_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_3.Size = New System.Drawing.Size(52, 19)
        Me._z_3.TabIndex = 46
        Me._z_3.Text = "Initiales : "
        '
        '_z_2
        '
        Me._z_2.AutoSize = True
        Me._z_2.BackColor = System.Drawing.SystemColors.Control
        Me._z_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_2.Location = New System.Drawing.Point(14, 110)
        Me._z_2.Name = "_z_2"
        Me._z_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_2.Size = New System.Drawing.Size(55, 14)
        Me._z_2.TabIndex = 40
        Me._z_2.Text = "Adresse :"
        '
        '_z_0
        '
        Me._z_0.AutoSize = True
        Me._z_0.BackColor = System.Drawing.SystemColors.Control
        Me._z_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_0.Location = New System.Drawing.Point(35, 52)
        Me._z_0.Name = "_z_0"
        Me._z_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_0.Size = New System.Drawing.Size(34, 14)
        Me._z_0.TabIndex = 39
        Me._z_0.Text = "Nom :"
        '
        'enregistre
        '
        Me.enregistre.BackColor = System.Drawing.SystemColors.Control
        Me.enregistre.Cursor = System.Windows.Forms.Cursors.Default
        Me.enregistre.Enabled = False
        Me.enregistre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.enregistre.Location = New System.Drawing.Point(263, 444)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.enregistre.Size = New System.Drawing.Size(113, 28)
        Me.enregistre.TabIndex = 33
        Me.enregistre.Text = "Enregistrer"
        Me.enregistre.UseVisualStyleBackColor = False
        '
        'retour
        '
        Me.retour.BackColor = System.Drawing.SystemColors.Control
        Me.retour.Cursor = System.Windows.Forms.Cursors.Default
        Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.retour.Location = New System.Drawing.Point(644, 444)
        Me.retour.Name = "retour"
        Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 36
        Me.retour.Text = "Retour"
        Me.retour.UseVisualStyleBackColor = False
        '
        'imprime
        '
        Me.imprime.BackColor = System.Drawing.SystemColors.Control
        Me.imprime.Cursor = System.Windows.Forms.Cursors.Default
        Me.imprime.Enabled = False
        Me.imprime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.imprime.Location = New System.Drawing.Point(518, 444)
        Me.imprime.Name = "imprime"
        Me.imprime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.imprime.Size = New System.Drawing.Size(113, 28)
        Me.imprime.TabIndex = 35
        Me.imprime.Text = "Imprimer"
        Me.imprime.UseVisualStyleBackColor = False
        '
        'annule
        '
        Me.annule.BackColor = System.Drawing.SystemColors.Control
        Me.annule.Cursor = System.Windows.Forms.Cursors.Default
        Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annule.Location = New System.Drawing.Point(10, 444)
        Me.annule.Name = "annule"
        Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 31
        Me.annule.Text = "Annuler"
        Me.annule.UseVisualStyleBackColor = False
        '
        'ajoute
        '
        Me.ajoute.BackColor = System.Drawing.SystemColors.Control
        Me.ajoute.Cursor = System.Windows.Forms.Cursors.Default
        Me.ajoute.Enabled = False
        Me.ajoute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ajoute.Location = New System.Drawing.Point(137, 444)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ajoute.Size = New System.Drawing.Size(113, 28)
        Me.ajoute.TabIndex = 32
        Me.ajoute.Text = "Ajouter"
        Me.ajoute.UseVisualStyleBackColor = False
        '
        'efface
        '
        Me.efface.BackColor = System.Drawing.SystemColors.Control
        Me.efface.Cursor = System.Windows.Forms.Cursors.Default
        Me.efface.Enabled = False
        Me.efface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.efface.Location = New System.Drawing.Point(392, 444)
        Me.efface.Name = "efface"
        Me.efface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.efface.Size = New System.Drawing.Size(113, 28)
        Me.efface.TabIndex = 34
        Me.efface.Text = "Effacer"
        Me.efface.UseVisualStyleBackColor = False
        '
        'bouton_doc_precedent
        '
        Me.bouton_doc_precedent.BackColor = System.Drawing.SystemColors.Control
        Me.bouton_doc_precedent.Cursor = System.Windows.Forms.Cursors.Default
        Me.bouton_doc_precedent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bouton_doc_precedent.Location = New System.Drawing.Point(621, 9)
        Me.bouton_doc_precedent.Name = "bouton_doc_precedent"
        Me.bouton_doc_precedent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bouton_doc_precedent.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_precedent.TabIndex = 27
        Me.bouton_doc_precedent.Text = "<"
        Me.bouton_doc_precedent.UseVisualStyleBackColor = False
        '
        'bouton_doc_debut
        '
        Me.bouton_doc_debut.BackColor = System.Drawing.SystemColors.Control
        Me.bouton_doc_debut.Cursor = System.Windows.Forms.Cursors.Default
        Me.bouton_doc_debut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bouton_doc_debut.Location = New System.Drawing.Point(590, 9)
        Me.bouton_doc_debut.Name = "bouton_doc_debut"
        Me.bouton_doc_debut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bouton_doc_debut.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_debut.TabIndex = 26
        Me.bouton_doc_debut.Text = "<<"
        Me.bouton_doc_debut.UseVisualStyleBackColor = False
        '
        'bouton_doc_suivant
        '
        Me.bouton_doc_suivant.BackColor = System.Drawing.SystemColors.Control
        Me.bouton_doc_suivant.Cursor = System.Windows.Forms.Cursors.Default
        Me.bouton_doc_suivant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bouton_doc_suivant.Location = New System.Drawing.Point(686, 9)
        Me.bouton_doc_suivant.Name = "bouton_doc_suivant"
        Me.bouton_doc_suivant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bouton_doc_suivant.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_suivant.TabIndex = 29
        Me.bouton_doc_suivant.Text = ">"
        Me.bouton_doc_suivant.UseVisualStyleBackColor = False
        '
        'bouton_doc_fin
        '
        Me.bouton_doc_fin.BackColor = System.Drawing.SystemColors.Control
        Me.bouton_doc_fin.Cursor = System.Windows.Forms.Cursors.Default
        Me.bouton_doc_fin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bouton_doc_fin.Location = New System.Drawing.Point(719, 9)
        Me.bouton_doc_fin.Name = "bouton_doc_fin"
        Me.bouton_doc_fin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bouton_doc_fin.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_fin.TabIndex = 30
        Me.bouton_doc_fin.Text = ">>"
        Me.bouton_doc_fin.UseVisualStyleBackColor = False
        '
        'b_jour_ferie
        '
        Me.b_jour_ferie.BackColor = System.Drawing.SystemColors.Control
        Me.b_jour_ferie.Cursor = System.Windows.Forms.Cursors.Default
        Me.b_jour_ferie.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_jour_ferie.ForeColor = System.Drawing.Color.Teal
        Me.b_jour_ferie.Location = New System.Drawing.Point(550, 419)
        Me.b_jour_ferie.Name = "b_jour_ferie"
        Me.b_jour_ferie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.b_jour_ferie.Size = New System.Drawing.Size(76, 20)
        Me.b_jour_ferie.TabIndex = 24
        Me.b_jour_ferie.Text = "Jours fériés"
        Me.b_jour_ferie.UseVisualStyleBackColor = False
        '
        'code_key
        '
        Me.code_key.BackColor = System.Drawing.SystemColors.Control
        Me.code_key.Cursor = System.Windows.Forms.Cursors.Default
        Me.code_key.Enabled = False
        Me.code_key.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.code_key.ForeColor = System.Drawing.Color.Teal
        Me.code_key.Location = New System.Drawing.Point(450, 419)
        Me.code_key.Name = "code_key"
        Me.code_key.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.code_key.Size = New System.Drawing.Size(94, 20)
        Me.code_key.TabIndex = 23
        Me.code_key.Text = "Personnalisation"
        Me.code_key.UseVisualStyleBackColor = False
        '
        'en_tete_ald
        '
        Me.en_tete_ald.BackColor = System.Drawing.SystemColors.Control
        Me.en_tete_ald.Cursor = System.Windows.Forms.Cursors.Default
        Me.en_tete_ald.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.en_tete_ald.ForeColor = System.Drawing.Color.Teal
        Me.en_tete_ald.Location = New System.Drawing.Point(89, 419)
        Me.en_tete_ald.Name = "en_tete_ald"
        Me.en_tete_ald.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.en_tete_ald.Size = New System.Drawing.Size(81, 20)
        Me.en_tete_ald.TabIndex = 19
        Me.en_tete_ald.Text = "En tête ald"
        Me.en_tete_ald.UseVisualStyleBackColor = False
        '
        'en_tete_tiers
        '
        Me.en_tete_tiers.BackColor = System.Drawing.SystemColors.Control
        Me.en_tete_tiers.Cursor = System.Windows.Forms.Cursors.Default
        Me.en_tete_tiers.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.en_tete_tiers.ForeColor = System.Drawing.Color.Teal
        Me.en_tete_tiers.Location = New System.Drawing.Point(364, 419)
        Me.en_tete_tiers.Name = "en_tete_tiers"
        Me.en_tete_tiers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.en_tete_tiers.Size = New System.Drawing.Size(80, 20)
        Me.en_tete_tiers.TabIndex = 22
        Me.en_tete_tiers.Text = "En tête tiers"
        Me.en_tete_tiers.UseVisualStyleBackColor = False
        '
        'en_tete_banque
        '
        Me.en_tete_banque.BackColor = System.Drawing.SystemColors.Control
        Me.en_tete_banque.Cursor = System.Windows.Forms.Cursors.Default
        Me.en_tete_banque.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.en_tete_banque.ForeColor = System.Drawing.Color.Teal
        Me.en_tete_banque.Location = New System.Drawing.Point(268, 419)
        Me.en_tete_banque.Name = "en_tete_banque"
        Me.en_tete_banque.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.en_tete_banque.Size = New System.Drawing.Size(90, 20)
        Me.en_tete_banque.TabIndex = 21
        Me.en_tete_banque.Text = "En tête banque"
        Me.en_tete_banque.UseVisualStyleBackColor = False
        '
        'en_tete_ordo
        '
        Me.en_tete_ordo.BackColor = System.Drawing.SystemColors.Control
        Me.en_tete_ordo.Cursor = System.Windows.Forms.Cursors.Default
        Me.en_tete_ordo.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.en_tete_ordo.ForeColor = System.Drawing.Color.Teal
        Me.en_tete_ordo.Location = New System.Drawing.Point(10, 419)
        Me.en_tete_ordo.Name = "en_tete_ordo"
        Me.en_tete_ordo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.en_tete_ordo.Size = New System.Drawing.Size(74, 20)
        Me.en_tete_ordo.TabIndex = 18
        Me.en_tete_ordo.Text = "En tête ordo"
        Me.en_tete_ordo.UseVisualStyleBackColor = False
        '
        'b_carte_cps
        '
        Me.b_carte_cps.BackColor = System.Drawing.SystemColors.Control
        Me.b_carte_cps.Cursor = System.Windows.Forms.Cursors.Default
        Me.b_carte_cps.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_carte_cps.ForeColor = System.Drawing.Color.Teal
        Me.b_carte_cps.Location = New System.Drawing.Point(632, 419)
        Me.b_carte_cps.Name = "b_carte_cps"
        Me.b_carte_cps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.b_carte_cps.Size = New System.Drawing.Size(38, 20)
        Me.b_carte_cps.TabIndex = 25
        Me.b_carte_cps.Text = "CPS"
        Me.b_carte_cps.UseVisualStyleBackColor = False
        '
        'en_tete_lettre
        '
        Me.en_tete_lettre.BackColor = System.Drawing.SystemColors.Control
        Me.en_tete_lettre.Cursor = System.Windows.Forms.Cursors.Default
        Me.en_tete_lettre.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.en_tete_lettre.ForeColor = System.Drawing.Color.Teal
        Me.en_tete_lettre.Location = New System.Drawing.Point(176, 419)
        Me.en_tete_lettre.Name = "en_tete_lettre"
        Me.en_tete_lettre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.en_tete_lettre.Size = New System.Drawing.Size(86, 20)
        Me.en_tete_lettre.TabIndex = 20
        Me.en_tete_lettre.Text = "En tête lettre"
        Me.en_tete_lettre.UseVisualStyleBackColor = False
        '
        'l_perso
        '
        Me.l_perso.BackColor = System.Drawing.SystemColors.Control
        Me.l_perso.Controls.Add(Me.c_version_teltarex_aux)
        Me.l_perso.Controls.Add(Me.c_version_compta)
        Me.l_perso.Controls.Add(Me.C_version_teltarex)
        Me.l_perso.Controls.Add(Me.CheckTLA)
        Me.l_perso.Controls.Add(Me.CheckStock)
        Me.l_perso.Controls.Add(Me.Label1)
        Me.l_perso.Controls.Add(Me.l_c_version)
        Me.l_perso.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.l_perso.Location = New System.Drawing.Point(387, 312)
        Me.l_perso.Name = "l_perso"
        Me.l_perso.Padding = New System.Windows.Forms.Padding(0)
        Me.l_perso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_perso.Size = New System.Drawing.Size(366, 103)
        Me.l_perso.TabIndex = 52
        Me.l_perso.TabStop = False
        Me.l_perso.Text = "Personnalisation"
        '
        'c_version_teltarex_aux
        '
        Me.c_version_teltarex_aux.BackColor = System.Drawing.SystemColors.Window
        Me.c_version_teltarex_aux.Cursor = System.Windows.Forms.Cursors.Default
        Me.c_version_teltarex_aux.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_version_teltarex_aux.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_version_teltarex_aux.Location = New System.Drawing.Point(103, 22)
        Me.c_version_teltarex_aux.Name = "c_version_teltarex_aux"
        Me.c_version_teltarex_aux.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_version_teltarex_aux.Size = New System.Drawing.Size(217, 27)
        Me.c_version_teltarex_aux.TabIndex = 74
        Me.c_version_teltarex_aux.Visible = False
        '
        'c_version_compta
        '
        Me.c_version_compta.BackColor = System.Drawing.SystemColors.Window
        Me.c_version_compta.Cursor = System.Windows.Forms.Cursors.Default
        Me.c_version_compta.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.c_version_compta.ForeColor = System.Drawing.SystemColors.WindowText
        Me.c_version_compta.Location = New System.Drawing.Point(104, 48)
        Me.c_version_compta.Name = "c_version_compta"
        Me.c_version_compta.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.c_version_compta.Size = New System.Drawing.Size(217, 27)
        Me.c_version_compta.TabIndex = 7
        '
        'C_version_teltarex
        '
        Me.C_version_teltarex.BackColor = System.Drawing.SystemColors.Window
        Me.C_version_teltarex.Cursor = System.Windows.Forms.Cursors.Default
        Me.C_version_teltarex.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_version_teltarex.ForeColor = System.Drawing.SystemColors.WindowText
        Me.C_version_teltarex.Location = New System.Drawing.Point(103, 22)
        Me.C_version_teltarex.Name = "C_version_teltarex"
        Me.C_version_teltarex.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.C_version_teltarex.Size = New System.Drawing.Size(217, 27)
        Me.C_version_teltarex.TabIndex = 6
        '
        'CheckTLA
        '
        Me.CheckTLA.BackColor = System.Drawing.SystemColors.Control
        Me.CheckTLA.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckTLA.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckTLA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckTLA.Location = New System.Drawing.Point(240, 80)
        Me.CheckTLA.Name = "CheckTLA"
        Me.CheckTLA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckTLA.Size = New System.Drawing.Size(79, 15)
        Me.CheckTLA.TabIndex = 73
        Me.CheckTLA.Text = "Option TLA"
        Me.CheckTLA.UseVisualStyleBackColor = False
        '
        'CheckStock
        '
        Me.CheckStock.BackColor = System.Drawing.SystemColors.Control
        Me.CheckStock.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckStock.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckStock.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckStock.Location = New System.Drawing.Point(104, 80)
        Me.CheckStock.Name = "CheckStock"
        Me.CheckStock.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckStock.Size = New System.Drawing.Size(135, 15)
        Me.CheckStock.TabIndex = 82
        Me.CheckStock.Text = "Option Gestion de Stock"
        Me.CheckStock.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(19, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(88, 14)
        Me.Label1.TabIndex = 54
        Me.Label1.Text = "Version compta :"
        '
        'l_c_version
        '
        Me.l_c_version.AutoSize = True
        Me.l_c_version.BackColor = System.Drawing.SystemColors.Control
        Me.l_c_version.Cursor = System.Windows.Forms.Cursors.Default
        Me.l_c_version.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_c_version.ForeColor = System.Drawing.SystemColors.ControlText
        Me.l_c_version.Location = New System.Drawing.Point(19, 24)
        Me.l_c_version.Name = "l_c_version"
        Me.l_c_version.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_c_version.Size = New System.Drawing.Size(85, 14)
        Me.l_c_version.TabIndex = 53
        Me.l_c_version.Text = "Version logiciel :"
        '
        'CheckAux
        '
        Me.CheckAux.BackColor = System.Drawing.SystemColors.Control
        Me.CheckAux.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckAux.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckAux.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckAux.Location = New System.Drawing.Point(392, 288)
        Me.CheckAux.Name = "CheckAux"
        Me.CheckAux.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckAux.Size = New System.Drawing.Size(143, 15)
        Me.CheckAux.TabIndex = 75
        Me.CheckAux.Text = "Cabinet auxiliaire médical"
        Me.CheckAux.UseVisualStyleBackColor = False
        '
        'protection
        '
        Me.protection.BackColor = System.Drawing.Color.Red
        Me.protection.BackgroundImage = CType(resources.GetObject("protection.BackgroundImage"), System.Drawing.Image)
        Me.protection.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.protection.Location = New System.Drawing.Point(653, 9)
        Me.protection.Name = "protection"
        Me.protection.Size = New System.Drawing.Size(33, 25)
        Me.protection.TabIndex = 28
        Me.protection.value = -1
        '
        'frmdefmedecin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(792, 525)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-18, 78)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmdefmedecin"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Personalisation des médecins"
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        Me.l_en_tete.ResumeLayout(False)
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._zzz_1.ResumeLayout(False)
        Me._zzz_1.PerformLayout()
        Me._zzz_0.ResumeLayout(False)
        Me._zzz_0.PerformLayout()
        Me.SSFrame1.ResumeLayout(False)
        Me.SSFrame1.PerformLayout()
        Me.l_perso.ResumeLayout(False)
        Me.l_perso.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
