Partial Class frmrecette
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmrecette))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lmessage = New System.Windows.Forms.GroupBox()
        Me.t_message = New System.Windows.Forms.TextBox()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.protection = New Teltarex.protectionbouton()
        Me.tout = New System.Windows.Forms.Panel()
        Me.t_aide = New System.Windows.Forms.PictureBox()
        Me.cnom = New System.Windows.Forms.ComboBox()
        Me._x_5 = New System.Windows.Forms.GroupBox()
        Me.lpaiement = New System.Windows.Forms.ListBox()
        Me.total = New System.Windows.Forms.Label()
        Me._y_0 = New System.Windows.Forms.Label()
        Me.ssModeReglement = New System.Windows.Forms.GroupBox()
        Me.l_num_cheque = New System.Windows.Forms.Label()
        Me.num_cheque = New System.Windows.Forms.TextBox()
        Me.caisse_amo = New System.Windows.Forms.ComboBox()
        Me.caisse_amc = New System.Windows.Forms.ComboBox()
        Me.payeur = New System.Windows.Forms.TextBox()
        Me.date_depot = New System.Windows.Forms.TextBox()
        Me.montant = New System.Windows.Forms.TextBox()
        Me.banque = New System.Windows.Forms.ComboBox()
        Me._paye_6 = New System.Windows.Forms.CheckBox()
        Me._paye_4 = New System.Windows.Forms.CheckBox()
        Me._paye_3 = New System.Windows.Forms.CheckBox()
        Me._paye_1 = New System.Windows.Forms.CheckBox()
        Me._paye_0 = New System.Windows.Forms.CheckBox()
        Me._paye_2 = New System.Windows.Forms.CheckBox()
        Me._paye_5 = New System.Windows.Forms.CheckBox()
        Me._mode_6 = New System.Windows.Forms.CheckBox()
        Me._mode_3 = New System.Windows.Forms.CheckBox()
        Me._mode_5 = New System.Windows.Forms.CheckBox()
        Me._mode_4 = New System.Windows.Forms.CheckBox()
        Me._mode_2 = New System.Windows.Forms.CheckBox()
        Me._mode_1 = New System.Windows.Forms.CheckBox()
        Me._l_4 = New System.Windows.Forms.Label()
        Me._l_3 = New System.Windows.Forms.Label()
        Me._l_2 = New System.Windows.Forms.Label()
        Me._l_1 = New System.Windows.Forms.Label()
        Me._l_0 = New System.Windows.Forms.Label()
        Me.frame_impaye = New System.Windows.Forms.GroupBox()
        Me.paiement_annee = New System.Windows.Forms.CheckBox()
        Me.BImprimer = New System.Windows.Forms.Button()
        Me.Paiement_cabinet = New System.Windows.Forms.CheckBox()
        Me.limpaye = New System.Windows.Forms.ListBox()
        Me.paiement_jour = New System.Windows.Forms.CheckBox()
        Me.paiement_tous = New System.Windows.Forms.CheckBox()
        Me.frame_paye = New System.Windows.Forms.GroupBox()
        Me.lpaye = New System.Windows.Forms.ListBox()
        Me.enregistre = New System.Windows.Forms.Button()
        Me.retour = New System.Windows.Forms.Button()
        Me.imprime = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.ajoute = New System.Windows.Forms.Button()
        Me.efface = New System.Windows.Forms.Button()
        Me.bouton_doc_fin = New System.Windows.Forms.Button()
        Me.bouton_doc_suivant = New System.Windows.Forms.Button()
        Me.bouton_doc_debut = New System.Windows.Forms.Button()
        Me.bouton_doc_precedent = New System.Windows.Forms.Button()
        Me._bcreateDRE_0 = New System.Windows.Forms.Button()
        Me.BEdit = New System.Windows.Forms.Button()
        Me._zz_5 = New System.Windows.Forms.Button()
        Me._zz_4 = New System.Windows.Forms.Button()
        Me._zz_3 = New System.Windows.Forms.Button()
        Me.administration = New System.Windows.Forms.Button()
        Me._bcreateDRE_1 = New System.Windows.Forms.Button()
        Me._zz_1 = New System.Windows.Forms.Button()
        Me.lmessage.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tout.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._x_5.SuspendLayout()
        Me.ssModeReglement.SuspendLayout()
        Me.frame_impaye.SuspendLayout()
        Me.frame_paye.SuspendLayout()
        Me.SuspendLayout()
        '
        'lmessage
        '
        Me.lmessage.BackColor = System.Drawing.SystemColors.Control
        Me.lmessage.Controls.Add(Me.t_message)
        Me.lmessage.Controls.Add(Me.Image1)
        Me.lmessage.Location = New System.Drawing.Point(90, 95)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Size = New System.Drawing.Size(571, 71)
        Me.lmessage.TabIndex = 61
        Me.lmessage.TabStop = False
        Me.lmessage.Text = "Détail des règlements"
        Me.lmessage.Visible = False
        '
        't_message
        '
        Me.t_message.AcceptsReturn = True
        Me.t_message.BackColor = System.Drawing.SystemColors.Control
        Me.t_message.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.t_message.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.t_message.ForeColor = System.Drawing.SystemColors.WindowText
        Me.t_message.Location = New System.Drawing.Point(67, 26)
        Me.t_message.MaxLength = 0
        Me.t_message.Name = "t_message"
        Me.t_message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_message.Size = New System.Drawing.Size(486, 13)
        Me.t_message.TabIndex = 62
        Me.t_message.Text = "Text1"
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(24, 16)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.TabIndex = 63
        Me.Image1.TabStop = False
        '
        'protection
        '
        Me.protection.BackColor = System.Drawing.Color.Gray
        Me.protection.BackgroundImage = CType(resources.GetObject("protection.BackgroundImage"), System.Drawing.Image)
        Me.protection.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.protection.Location = New System.Drawing.Point(655, 9)
        Me.protection.Name = "protection"
        Me.protection.Size = New System.Drawing.Size(27, 25)
        Me.protection.TabIndex = 0
        Me.protection.value = 0
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me.cnom)
        Me.tout.Controls.Add(Me._x_5)
        Me.tout.Controls.Add(Me.ssModeReglement)
        Me.tout.Controls.Add(Me.frame_impaye)
        Me.tout.Controls.Add(Me.frame_paye)
        Me.tout.Controls.Add(Me.enregistre)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.imprime)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.Controls.Add(Me.bouton_doc_fin)
        Me.tout.Controls.Add(Me.bouton_doc_suivant)
        Me.tout.Controls.Add(Me.bouton_doc_debut)
        Me.tout.Controls.Add(Me.bouton_doc_precedent)
        Me.tout.Controls.Add(Me.protection)
        Me.tout.Controls.Add(Me._bcreateDRE_0)
        Me.tout.Controls.Add(Me.BEdit)
        Me.tout.Controls.Add(Me._zz_5)
        Me.tout.Controls.Add(Me._zz_4)
        Me.tout.Controls.Add(Me._zz_3)
        Me.tout.Controls.Add(Me.administration)
        Me.tout.Controls.Add(Me._bcreateDRE_1)
        Me.tout.Controls.Add(Me._zz_1)
        Me.tout.Location = New System.Drawing.Point(15, 8)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(767, 480)
        Me.tout.TabIndex = 38
        Me.tout.Visible = False
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(25, 1)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 51
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        'cnom
        '
        Me.cnom.BackColor = System.Drawing.SystemColors.Window
        Me.cnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cnom.Location = New System.Drawing.Point(10, 9)
        Me.cnom.Name = "cnom"
        Me.cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnom.Size = New System.Drawing.Size(567, 21)
        Me.cnom.TabIndex = 34
        Me.cnom.Text = "crecette"
        '
        '_x_5
        '
        Me._x_5.Controls.Add(Me.lpaiement)
        Me._x_5.Controls.Add(Me.total)
        Me._x_5.Controls.Add(Me._y_0)
        Me._x_5.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._x_5.Location = New System.Drawing.Point(8, 252)
        Me._x_5.Name = "_x_5"
        Me._x_5.Size = New System.Drawing.Size(323, 151)
        Me._x_5.TabIndex = 46
        Me._x_5.TabStop = False
        Me._x_5.Text = "Détail des règlements"
        '
        'lpaiement
        '
        Me.lpaiement.BackColor = System.Drawing.SystemColors.Window
        Me.lpaiement.Cursor = System.Windows.Forms.Cursors.Default
        Me.lpaiement.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lpaiement.ItemHeight = 16
        Me.lpaiement.Location = New System.Drawing.Point(8, 22)
        Me.lpaiement.Name = "lpaiement"
        Me.lpaiement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lpaiement.Size = New System.Drawing.Size(305, 84)
        Me.lpaiement.TabIndex = 35
        '
        'total
        '
        Me.total.BackColor = System.Drawing.SystemColors.Control
        Me.total.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.total.Cursor = System.Windows.Forms.Cursors.Default
        Me.total.ForeColor = System.Drawing.SystemColors.ControlText
        Me.total.Location = New System.Drawing.Point(230, 124)
        Me.total.Name = "total"
        Me.total.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.total.Size = New System.Drawing.Size(83, 19)
        Me.total.TabIndex = 44
        Me.total.Text = "Label3"
        '
        '_y_0
        '
        Me._y_0.AutoSize = True
        Me._y_0.BackColor = System.Drawing.Color.Transparent
        Me._y_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._y_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._y_0.Location = New System.Drawing.Point(187, 125)
        Me._y_0.Name = "_y_0"
        Me._y_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y_0.Size = New System.Drawing.Size(43, 16)
        Me._y_0.TabIndex = 47
        Me._y_0.Text = "Total :"
        '
        'ssModeReglement
        '
        Me.ssModeReglement.Controls.Add(Me.l_num_cheque)
        Me.ssModeReglement.Controls.Add(Me.num_cheque)
        Me.ssModeReglement.Controls.Add(Me.caisse_amo)
        Me.ssModeReglement.Controls.Add(Me.caisse_amc)
        Me.ssModeReglement.Controls.Add(Me.payeur)
        Me.ssModeReglement.Controls.Add(Me.date_depot)
        Me.ssModeReglement.Controls.Add(Me.montant)
        Me.ssModeReglement.Controls.Add(Me.banque)
        Me.ssModeReglement.Controls.Add(Me._paye_6)
        Me.ssModeReglement.Controls.Add(Me._paye_4)
        Me.ssModeReglement.Controls.Add(Me._paye_3)
        Me.ssModeReglement.Controls.Add(Me._paye_1)
        Me.ssModeReglement.Controls.Add(Me._paye_0)
        Me.ssModeReglement.Controls.Add(Me._paye_2)
        Me.ssModeReglement.Controls.Add(Me._paye_5)
        Me.ssModeReglement.Controls.Add(Me._mode_6)
        Me.ssModeReglement.Controls.Add(Me._mode_3)
        Me.ssModeReglement.Controls.Add(Me._mode_5)
        Me.ssModeReglement.Controls.Add(Me._mode_4)
        Me.ssModeReglement.Controls.Add(Me._mode_2)
        Me.ssModeReglement.Controls.Add(Me._mode_1)
        Me.ssModeReglement.Controls.Add(Me._l_4)
        Me.ssModeReglement.Controls.Add(Me._l_3)
        Me.ssModeReglement.Controls.Add(Me._l_2)
        Me.ssModeReglement.Controls.Add(Me._l_1)
        Me.ssModeReglement.Controls.Add(Me._l_0)
        Me.ssModeReglement.Location = New System.Drawing.Point(338, 252)
        Me.ssModeReglement.Name = "ssModeReglement"
        Me.ssModeReglement.Size = New System.Drawing.Size(420, 151)
        Me.ssModeReglement.TabIndex = 39
        Me.ssModeReglement.TabStop = False
        '
        'l_num_cheque
        '
        Me.l_num_cheque.AutoSize = True
        Me.l_num_cheque.BackColor = System.Drawing.SystemColors.Control
        Me.l_num_cheque.Cursor = System.Windows.Forms.Cursors.Default
        Me.l_num_cheque.ForeColor = System.Drawing.Color.Blue
        Me.l_num_cheque.Location = New System.Drawing.Point(74, 40)
        Me.l_num_cheque.Name = "l_num_cheque"
        Me.l_num_cheque.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_num_cheque.Size = New System.Drawing.Size(23, 13)
        Me.l_num_cheque.TabIndex = 58
        Me.l_num_cheque.Text = "n° :"
        '
        'num_cheque
        '
        Me.num_cheque.AcceptsReturn = True
        Me.num_cheque.BackColor = System.Drawing.SystemColors.Window
        Me.num_cheque.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.num_cheque.ForeColor = System.Drawing.SystemColors.WindowText
        Me.num_cheque.Location = New System.Drawing.Point(100, 38)
        Me.num_cheque.MaxLength = 0
        Me.num_cheque.Name = "num_cheque"
        Me.num_cheque.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.num_cheque.Size = New System.Drawing.Size(111, 20)
        Me.num_cheque.TabIndex = 7
        Me.num_cheque.Text = "Text1"
        '
        'caisse_amo
        '
        Me.caisse_amo.BackColor = System.Drawing.SystemColors.Window
        Me.caisse_amo.Cursor = System.Windows.Forms.Cursors.Default
        Me.caisse_amo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.caisse_amo.Location = New System.Drawing.Point(274, 54)
        Me.caisse_amo.Name = "caisse_amo"
        Me.caisse_amo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.caisse_amo.Size = New System.Drawing.Size(137, 21)
        Me.caisse_amo.Sorted = True
        Me.caisse_amo.TabIndex = 8
        Me.caisse_amo.Text = "caisse"
        '
        'caisse_amc
        '
        Me.caisse_amc.BackColor = System.Drawing.SystemColors.Window
        Me.caisse_amc.Cursor = System.Windows.Forms.Cursors.Default
        Me.caisse_amc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.caisse_amc.Location = New System.Drawing.Point(274, 54)
        Me.caisse_amc.Name = "caisse_amc"
        Me.caisse_amc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.caisse_amc.Size = New System.Drawing.Size(137, 21)
        Me.caisse_amc.Sorted = True
        Me.caisse_amc.TabIndex = 52
        Me.caisse_amc.Text = "caisse"
        '
        'payeur
        '
        Me.payeur.AcceptsReturn = True
        Me.payeur.BackColor = System.Drawing.SystemColors.Window
        Me.payeur.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.payeur.ForeColor = System.Drawing.SystemColors.WindowText
        Me.payeur.Location = New System.Drawing.Point(274, 54)
        Me.payeur.MaxLength = 0
        Me.payeur.Name = "payeur"
        Me.payeur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.payeur.Size = New System.Drawing.Size(137, 20)
        Me.payeur.TabIndex = 37
        Me.payeur.Text = "payeur"
        Me.payeur.Visible = False
        '
        'date_depot
        '
        Me.date_depot.AcceptsReturn = True
        Me.date_depot.BackColor = System.Drawing.SystemColors.Window
        Me.date_depot.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.date_depot.ForeColor = System.Drawing.SystemColors.WindowText
        Me.date_depot.Location = New System.Drawing.Point(274, 114)
        Me.date_depot.MaxLength = 0
        Me.date_depot.Name = "date_depot"
        Me.date_depot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.date_depot.Size = New System.Drawing.Size(137, 20)
        Me.date_depot.TabIndex = 10
        Me.date_depot.Text = "date_depot"
        '
        'montant
        '
        Me.montant.AcceptsReturn = True
        Me.montant.BackColor = System.Drawing.SystemColors.Window
        Me.montant.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.montant.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.Location = New System.Drawing.Point(274, 24)
        Me.montant.MaxLength = 0
        Me.montant.Name = "montant"
        Me.montant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.montant.Size = New System.Drawing.Size(137, 20)
        Me.montant.TabIndex = 36
        Me.montant.Text = "montant"
        Me.montant.Visible = False
        '
        'banque
        '
        Me.banque.BackColor = System.Drawing.SystemColors.Window
        Me.banque.Cursor = System.Windows.Forms.Cursors.Default
        Me.banque.ForeColor = System.Drawing.SystemColors.WindowText
        Me.banque.Location = New System.Drawing.Point(274, 84)
        Me.banque.Name = "banque"
        Me.banque.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.banque.Size = New System.Drawing.Size(137, 21)
        Me.banque.Sorted = True
        Me.banque.TabIndex = 9
        Me.banque.Text = "banque"
        Me.banque.Visible = False
        '
        '_paye_6
        '
        Me._paye_6.Location = New System.Drawing.Point(138, 24)
        Me._paye_6.Name = "_paye_6"
        Me._paye_6.Size = New System.Drawing.Size(55, 16)
        Me._paye_6.TabIndex = 57
        Me._paye_6.Text = " payé"
        Me._paye_6.Visible = False
        '
        '_paye_4
        '
        Me._paye_4.Location = New System.Drawing.Point(132, 24)
        Me._paye_4.Name = "_paye_4"
        Me._paye_4.Size = New System.Drawing.Size(55, 16)
        Me._paye_4.TabIndex = 56
        Me._paye_4.Visible = False
        '
        '_paye_3
        '
        Me._paye_3.Location = New System.Drawing.Point(128, 26)
        Me._paye_3.Name = "_paye_3"
        Me._paye_3.Size = New System.Drawing.Size(55, 16)
        Me._paye_3.TabIndex = 55
        Me._paye_3.Visible = False
        '
        '_paye_1
        '
        Me._paye_1.Location = New System.Drawing.Point(128, 24)
        Me._paye_1.Name = "_paye_1"
        Me._paye_1.Size = New System.Drawing.Size(55, 16)
        Me._paye_1.TabIndex = 54
        Me._paye_1.Visible = False
        '
        '_paye_0
        '
        Me._paye_0.Location = New System.Drawing.Point(130, 26)
        Me._paye_0.Name = "_paye_0"
        Me._paye_0.Size = New System.Drawing.Size(55, 16)
        Me._paye_0.TabIndex = 53
        Me._paye_0.Visible = False
        '
        '_paye_2
        '
        Me._paye_2.Location = New System.Drawing.Point(156, 98)
        Me._paye_2.Name = "_paye_2"
        Me._paye_2.Size = New System.Drawing.Size(55, 18)
        Me._paye_2.TabIndex = 15
        Me._paye_2.Text = " payé"
        '
        '_paye_5
        '
        Me._paye_5.Location = New System.Drawing.Point(156, 76)
        Me._paye_5.Name = "_paye_5"
        Me._paye_5.Size = New System.Drawing.Size(55, 18)
        Me._paye_5.TabIndex = 13
        Me._paye_5.Text = " payé"
        '
        '_mode_6
        '
        Me._mode_6.Location = New System.Drawing.Point(13, 130)
        Me._mode_6.Name = "_mode_6"
        Me._mode_6.Size = New System.Drawing.Size(110, 16)
        Me._mode_6.TabIndex = 16
        Me._mode_6.Text = "En attente"
        '
        '_mode_3
        '
        Me._mode_3.Location = New System.Drawing.Point(14, 40)
        Me._mode_3.Name = "_mode_3"
        Me._mode_3.Size = New System.Drawing.Size(69, 15)
        Me._mode_3.TabIndex = 6
        Me._mode_3.Text = "Chèque"
        '
        '_mode_5
        '
        Me._mode_5.Location = New System.Drawing.Point(14, 76)
        Me._mode_5.Name = "_mode_5"
        Me._mode_5.Size = New System.Drawing.Size(136, 16)
        Me._mode_5.TabIndex = 12
        Me._mode_5.Text = "Tiers-payant Séc soc."
        '
        '_mode_4
        '
        Me._mode_4.Location = New System.Drawing.Point(14, 58)
        Me._mode_4.Name = "_mode_4"
        Me._mode_4.Size = New System.Drawing.Size(109, 15)
        Me._mode_4.TabIndex = 11
        Me._mode_4.Text = "Carte bancaire"
        '
        '_mode_2
        '
        Me._mode_2.Location = New System.Drawing.Point(14, 94)
        Me._mode_2.Name = "_mode_2"
        Me._mode_2.Size = New System.Drawing.Size(143, 20)
        Me._mode_2.TabIndex = 14
        Me._mode_2.Text = "Tiers-payant Complém."
        '
        '_mode_1
        '
        Me._mode_1.Location = New System.Drawing.Point(14, 20)
        Me._mode_1.Name = "_mode_1"
        Me._mode_1.Size = New System.Drawing.Size(69, 16)
        Me._mode_1.TabIndex = 5
        Me._mode_1.Text = "Espèces"
        '
        '_l_4
        '
        Me._l_4.AutoSize = True
        Me._l_4.BackColor = System.Drawing.Color.Transparent
        Me._l_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._l_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._l_4.Location = New System.Drawing.Point(220, 57)
        Me._l_4.Name = "_l_4"
        Me._l_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._l_4.Size = New System.Drawing.Size(44, 13)
        Me._l_4.TabIndex = 48
        Me._l_4.Text = "Caisse :"
        Me._l_4.Visible = False
        '
        '_l_3
        '
        Me._l_3.AutoSize = True
        Me._l_3.BackColor = System.Drawing.Color.Transparent
        Me._l_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._l_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._l_3.Location = New System.Drawing.Point(183, 117)
        Me._l_3.Name = "_l_3"
        Me._l_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._l_3.Size = New System.Drawing.Size(81, 13)
        Me._l_3.TabIndex = 40
        Me._l_3.Text = "Date de dépôt :"
        Me._l_3.Visible = False
        '
        '_l_2
        '
        Me._l_2.AutoSize = True
        Me._l_2.BackColor = System.Drawing.Color.Transparent
        Me._l_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._l_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._l_2.Location = New System.Drawing.Point(215, 87)
        Me._l_2.Name = "_l_2"
        Me._l_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._l_2.Size = New System.Drawing.Size(50, 13)
        Me._l_2.TabIndex = 41
        Me._l_2.Text = "Banque :"
        Me._l_2.Visible = False
        '
        '_l_1
        '
        Me._l_1.AutoSize = True
        Me._l_1.BackColor = System.Drawing.Color.Transparent
        Me._l_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._l_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._l_1.Location = New System.Drawing.Point(220, 57)
        Me._l_1.Name = "_l_1"
        Me._l_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._l_1.Size = New System.Drawing.Size(46, 13)
        Me._l_1.TabIndex = 42
        Me._l_1.Text = "Payeur :"
        Me._l_1.Visible = False
        '
        '_l_0
        '
        Me._l_0.AutoSize = True
        Me._l_0.BackColor = System.Drawing.Color.Transparent
        Me._l_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._l_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._l_0.Location = New System.Drawing.Point(217, 27)
        Me._l_0.Name = "_l_0"
        Me._l_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._l_0.Size = New System.Drawing.Size(52, 13)
        Me._l_0.TabIndex = 43
        Me._l_0.Text = "Montant :"
        Me._l_0.Visible = False
        '
        'frame_impaye
        '
        Me.frame_impaye.Controls.Add(Me.paiement_annee)
        Me.frame_impaye.Controls.Add(Me.BImprimer)
        Me.frame_impaye.Controls.Add(Me.Paiement_cabinet)
        Me.frame_impaye.Controls.Add(Me.limpaye)
        Me.frame_impaye.Controls.Add(Me.paiement_jour)
        Me.frame_impaye.Controls.Add(Me.paiement_tous)
        Me.frame_impaye.Location = New System.Drawing.Point(8, 37)
        Me.frame_impaye.Name = "frame_impaye"
        Me.frame_impaye.Size = New System.Drawing.Size(750, 213)
        Me.frame_impaye.TabIndex = 45
        Me.frame_impaye.TabStop = False
        Me.frame_impaye.Text = "Réglements en attente"
        '
        'paiement_annee
        '
        Me.paiement_annee.BackColor = System.Drawing.SystemColors.Control
        Me.paiement_annee.Cursor = System.Windows.Forms.Cursors.Default
        Me.paiement_annee.ForeColor = System.Drawing.SystemColors.ControlText
        Me.paiement_annee.Location = New System.Drawing.Point(674, 96)
        Me.paiement_annee.Name = "paiement_annee"
        Me.paiement_annee.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.paiement_annee.Size = New System.Drawing.Size(72, 42)
        Me.paiement_annee.TabIndex = 63
        Me.paiement_annee.Text = "Moins de 3 ans"
        Me.paiement_annee.UseVisualStyleBackColor = False
        '
        'BImprimer
        '
        Me.BImprimer.Location = New System.Drawing.Point(665, 144)
        Me.BImprimer.Name = "BImprimer"
        Me.BImprimer.Size = New System.Drawing.Size(73, 20)
        Me.BImprimer.TabIndex = 60
        Me.BImprimer.Text = "Imprimer"
        '
        'Paiement_cabinet
        '
        Me.Paiement_cabinet.BackColor = System.Drawing.SystemColors.Control
        Me.Paiement_cabinet.Cursor = System.Windows.Forms.Cursors.Default
        Me.Paiement_cabinet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Paiement_cabinet.Location = New System.Drawing.Point(674, 77)
        Me.Paiement_cabinet.Name = "Paiement_cabinet"
        Me.Paiement_cabinet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Paiement_cabinet.Size = New System.Drawing.Size(64, 21)
        Me.Paiement_cabinet.TabIndex = 59
        Me.Paiement_cabinet.Text = "Cabinet"
        Me.Paiement_cabinet.UseVisualStyleBackColor = False
        '
        'limpaye
        '
        Me.limpaye.BackColor = System.Drawing.SystemColors.Window
        Me.limpaye.Cursor = System.Windows.Forms.Cursors.Default
        Me.limpaye.ForeColor = System.Drawing.SystemColors.WindowText
        Me.limpaye.Location = New System.Drawing.Point(8, 20)
        Me.limpaye.Name = "limpaye"
        Me.limpaye.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.limpaye.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.limpaye.Size = New System.Drawing.Size(647, 173)
        Me.limpaye.TabIndex = 4
        '
        'paiement_jour
        '
        Me.paiement_jour.BackColor = System.Drawing.SystemColors.Control
        Me.paiement_jour.Cursor = System.Windows.Forms.Cursors.Default
        Me.paiement_jour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.paiement_jour.Location = New System.Drawing.Point(674, 27)
        Me.paiement_jour.Name = "paiement_jour"
        Me.paiement_jour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.paiement_jour.Size = New System.Drawing.Size(65, 17)
        Me.paiement_jour.TabIndex = 2
        Me.paiement_jour.Text = "du jour"
        Me.paiement_jour.UseVisualStyleBackColor = False
        '
        'paiement_tous
        '
        Me.paiement_tous.BackColor = System.Drawing.SystemColors.Control
        Me.paiement_tous.Cursor = System.Windows.Forms.Cursors.Default
        Me.paiement_tous.ForeColor = System.Drawing.SystemColors.ControlText
        Me.paiement_tous.Location = New System.Drawing.Point(674, 50)
        Me.paiement_tous.Name = "paiement_tous"
        Me.paiement_tous.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.paiement_tous.Size = New System.Drawing.Size(64, 21)
        Me.paiement_tous.TabIndex = 3
        Me.paiement_tous.Text = "Tous "
        Me.paiement_tous.UseVisualStyleBackColor = False
        '
        'frame_paye
        '
        Me.frame_paye.Controls.Add(Me.lpaye)
        Me.frame_paye.Location = New System.Drawing.Point(8, 37)
        Me.frame_paye.Name = "frame_paye"
        Me.frame_paye.Size = New System.Drawing.Size(750, 213)
        Me.frame_paye.TabIndex = 49
        Me.frame_paye.TabStop = False
        '
        'lpaye
        '
        Me.lpaye.BackColor = System.Drawing.SystemColors.Window
        Me.lpaye.Cursor = System.Windows.Forms.Cursors.Default
        Me.lpaye.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lpaye.Location = New System.Drawing.Point(8, 20)
        Me.lpaye.Name = "lpaye"
        Me.lpaye.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lpaye.Size = New System.Drawing.Size(733, 173)
        Me.lpaye.TabIndex = 50
        '
        'enregistre
        '
        Me.enregistre.Location = New System.Drawing.Point(264, 443)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.Size = New System.Drawing.Size(113, 28)
        Me.enregistre.TabIndex = 30
        Me.enregistre.Text = "Enregistrer"
        '
        'retour
        '
        Me.retour.Location = New System.Drawing.Point(643, 444)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 33
        Me.retour.Text = "Retour"
        '
        'imprime
        '
        Me.imprime.Location = New System.Drawing.Point(517, 444)
        Me.imprime.Name = "imprime"
        Me.imprime.Size = New System.Drawing.Size(113, 28)
        Me.imprime.TabIndex = 32
        Me.imprime.Text = "Quittance"
        '
        'annule
        '
        Me.annule.Location = New System.Drawing.Point(10, 444)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 28
        Me.annule.Text = "Annuler"
        '
        'ajoute
        '
        Me.ajoute.Location = New System.Drawing.Point(137, 444)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.Size = New System.Drawing.Size(113, 28)
        Me.ajoute.TabIndex = 29
        '
        'efface
        '
        Me.efface.Location = New System.Drawing.Point(390, 444)
        Me.efface.Name = "efface"
        Me.efface.Size = New System.Drawing.Size(113, 28)
        Me.efface.TabIndex = 31
        Me.efface.Text = "Supprimer"
        '
        'bouton_doc_fin
        '
        Me.bouton_doc_fin.Location = New System.Drawing.Point(713, 9)
        Me.bouton_doc_fin.Name = "bouton_doc_fin"
        Me.bouton_doc_fin.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_fin.TabIndex = 27
        Me.bouton_doc_fin.Text = ">>"
        '
        'bouton_doc_suivant
        '
        Me.bouton_doc_suivant.Location = New System.Drawing.Point(682, 9)
        Me.bouton_doc_suivant.Name = "bouton_doc_suivant"
        Me.bouton_doc_suivant.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_suivant.TabIndex = 26
        Me.bouton_doc_suivant.Text = ">"
        '
        'bouton_doc_debut
        '
        Me.bouton_doc_debut.Location = New System.Drawing.Point(590, 9)
        Me.bouton_doc_debut.Name = "bouton_doc_debut"
        Me.bouton_doc_debut.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_debut.TabIndex = 25
        Me.bouton_doc_debut.Text = "<<"
        '
        'bouton_doc_precedent
        '
        Me.bouton_doc_precedent.Location = New System.Drawing.Point(623, 9)
        Me.bouton_doc_precedent.Name = "bouton_doc_precedent"
        Me.bouton_doc_precedent.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_precedent.TabIndex = 1
        Me.bouton_doc_precedent.Text = "<"
        '
        '_bcreateDRE_0
        '
        Me._bcreateDRE_0.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._bcreateDRE_0.Location = New System.Drawing.Point(582, 415)
        Me._bcreateDRE_0.Name = "_bcreateDRE_0"
        Me._bcreateDRE_0.Size = New System.Drawing.Size(80, 20)
        Me._bcreateDRE_0.TabIndex = 23
        Me._bcreateDRE_0.Text = "Annule DRE"
        '
        'BEdit
        '
        Me.BEdit.Location = New System.Drawing.Point(486, 415)
        Me.BEdit.Name = "BEdit"
        Me.BEdit.Size = New System.Drawing.Size(80, 20)
        Me.BEdit.TabIndex = 22
        '
        '_zz_5
        '
        Me._zz_5.Location = New System.Drawing.Point(391, 415)
        Me._zz_5.Name = "_zz_5"
        Me._zz_5.Size = New System.Drawing.Size(80, 20)
        Me._zz_5.TabIndex = 21
        '
        '_zz_4
        '
        Me._zz_4.Location = New System.Drawing.Point(296, 415)
        Me._zz_4.Name = "_zz_4"
        Me._zz_4.Size = New System.Drawing.Size(80, 20)
        Me._zz_4.TabIndex = 20
        '
        '_zz_3
        '
        Me._zz_3.Location = New System.Drawing.Point(201, 415)
        Me._zz_3.Name = "_zz_3"
        Me._zz_3.Size = New System.Drawing.Size(80, 20)
        Me._zz_3.TabIndex = 19
        '
        'administration
        '
        Me.administration.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.administration.Location = New System.Drawing.Point(10, 415)
        Me.administration.Name = "administration"
        Me.administration.Size = New System.Drawing.Size(94, 20)
        Me.administration.TabIndex = 17
        Me.administration.Text = "Administration"
        '
        '_bcreateDRE_1
        '
        Me._bcreateDRE_1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._bcreateDRE_1.Location = New System.Drawing.Point(677, 415)
        Me._bcreateDRE_1.Name = "_bcreateDRE_1"
        Me._bcreateDRE_1.Size = New System.Drawing.Size(80, 20)
        Me._bcreateDRE_1.TabIndex = 24
        Me._bcreateDRE_1.Text = "Rectifie DRE"
        '
        '_zz_1
        '
        Me._zz_1.Location = New System.Drawing.Point(106, 415)
        Me._zz_1.Name = "_zz_1"
        Me._zz_1.Size = New System.Drawing.Size(80, 20)
        Me._zz_1.TabIndex = 18
        '
        'frmrecette
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(792, 525)
        Me.ControlBox = False
        Me.Controls.Add(Me.lmessage)
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-3, 87)
        Me.Name = "frmrecette"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Règlements"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.lmessage.ResumeLayout(False)
        Me.lmessage.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._x_5.ResumeLayout(False)
        Me._x_5.PerformLayout()
        Me.ssModeReglement.ResumeLayout(False)
        Me.ssModeReglement.PerformLayout()
        Me.frame_impaye.ResumeLayout(False)
        Me.frame_paye.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
