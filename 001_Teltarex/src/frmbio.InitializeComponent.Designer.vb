Partial Class frmbio
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmbio))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.lmessage = New System.Windows.Forms.GroupBox()
		Me.t_message = New System.Windows.Forms.TextBox()
		Me.Image1 = New System.Windows.Forms.PictureBox()
		Me.tout = New System.Windows.Forms.GroupBox()
		Me.t_aide = New System.Windows.Forms.PictureBox()
		Me._x_3 = New System.Windows.Forms.GroupBox()
		Me.cvariable = New System.Windows.Forms.ComboBox()
		Me.date_preleve = New System.Windows.Forms.TextBox()
		Me.bio_com = New System.Windows.Forms.TextBox()
		Me._y_8 = New System.Windows.Forms.Label()
		Me.Administration = New System.Windows.Forms.Button()
		Me.cnom = New System.Windows.Forms.ComboBox()
		Me.x_resultats = New System.Windows.Forms.GroupBox()
		Me.cvariableLoc = New System.Windows.Forms.ComboBox()
		Me._saisie_32 = New System.Windows.Forms.TextBox()
		Me._saisie_21 = New System.Windows.Forms.TextBox()
		Me._saisie_10 = New System.Windows.Forms.TextBox()
		Me._saisie_0 = New System.Windows.Forms.TextBox()
		Me._saisie_1 = New System.Windows.Forms.TextBox()
		Me._saisie_2 = New System.Windows.Forms.TextBox()
		Me._saisie_3 = New System.Windows.Forms.TextBox()
		Me._saisie_4 = New System.Windows.Forms.TextBox()
		Me._saisie_5 = New System.Windows.Forms.TextBox()
		Me._saisie_6 = New System.Windows.Forms.TextBox()
		Me._saisie_7 = New System.Windows.Forms.TextBox()
		Me._saisie_8 = New System.Windows.Forms.TextBox()
		Me._saisie_9 = New System.Windows.Forms.TextBox()
		Me._saisie_20 = New System.Windows.Forms.TextBox()
		Me._saisie_19 = New System.Windows.Forms.TextBox()
		Me._saisie_18 = New System.Windows.Forms.TextBox()
		Me._saisie_17 = New System.Windows.Forms.TextBox()
		Me._saisie_16 = New System.Windows.Forms.TextBox()
		Me._saisie_15 = New System.Windows.Forms.TextBox()
		Me._saisie_14 = New System.Windows.Forms.TextBox()
		Me._saisie_13 = New System.Windows.Forms.TextBox()
		Me._saisie_12 = New System.Windows.Forms.TextBox()
		Me._saisie_31 = New System.Windows.Forms.TextBox()
		Me._saisie_30 = New System.Windows.Forms.TextBox()
		Me._saisie_29 = New System.Windows.Forms.TextBox()
		Me._saisie_28 = New System.Windows.Forms.TextBox()
		Me._saisie_27 = New System.Windows.Forms.TextBox()
		Me._saisie_26 = New System.Windows.Forms.TextBox()
		Me._saisie_25 = New System.Windows.Forms.TextBox()
		Me._saisie_24 = New System.Windows.Forms.TextBox()
		Me._saisie_23 = New System.Windows.Forms.TextBox()
		Me._saisie_22 = New System.Windows.Forms.TextBox()
		Me._saisie_11 = New System.Windows.Forms.TextBox()
		Me._unite_32 = New System.Windows.Forms.Button()
		Me._libelle_32 = New System.Windows.Forms.Label()
		Me._unite_21 = New System.Windows.Forms.Button()
		Me._libelle_21 = New System.Windows.Forms.Label()
		Me._unite_10 = New System.Windows.Forms.Button()
		Me._libelle_10 = New System.Windows.Forms.Label()
		Me._unite_0 = New System.Windows.Forms.Button()
		Me._libelle_0 = New System.Windows.Forms.Label()
		Me._unite_1 = New System.Windows.Forms.Button()
		Me._libelle_1 = New System.Windows.Forms.Label()
		Me._unite_2 = New System.Windows.Forms.Button()
		Me._libelle_2 = New System.Windows.Forms.Label()
		Me._unite_3 = New System.Windows.Forms.Button()
		Me._libelle_3 = New System.Windows.Forms.Label()
		Me._unite_4 = New System.Windows.Forms.Button()
		Me._libelle_4 = New System.Windows.Forms.Label()
		Me._unite_5 = New System.Windows.Forms.Button()
		Me._libelle_5 = New System.Windows.Forms.Label()
		Me._unite_6 = New System.Windows.Forms.Button()
		Me._libelle_6 = New System.Windows.Forms.Label()
		Me._unite_7 = New System.Windows.Forms.Button()
		Me._libelle_7 = New System.Windows.Forms.Label()
		Me._unite_8 = New System.Windows.Forms.Button()
		Me._libelle_8 = New System.Windows.Forms.Label()
		Me._unite_9 = New System.Windows.Forms.Button()
		Me._libelle_9 = New System.Windows.Forms.Label()
		Me._libelle_20 = New System.Windows.Forms.Label()
		Me._unite_20 = New System.Windows.Forms.Button()
		Me._libelle_19 = New System.Windows.Forms.Label()
		Me._unite_19 = New System.Windows.Forms.Button()
		Me._libelle_18 = New System.Windows.Forms.Label()
		Me._unite_18 = New System.Windows.Forms.Button()
		Me._libelle_17 = New System.Windows.Forms.Label()
		Me._unite_17 = New System.Windows.Forms.Button()
		Me._libelle_16 = New System.Windows.Forms.Label()
		Me._unite_16 = New System.Windows.Forms.Button()
		Me._libelle_15 = New System.Windows.Forms.Label()
		Me._unite_15 = New System.Windows.Forms.Button()
		Me._libelle_14 = New System.Windows.Forms.Label()
		Me._unite_14 = New System.Windows.Forms.Button()
		Me._libelle_13 = New System.Windows.Forms.Label()
		Me._unite_13 = New System.Windows.Forms.Button()
		Me._libelle_12 = New System.Windows.Forms.Label()
		Me._unite_12 = New System.Windows.Forms.Button()
		Me._libelle_11 = New System.Windows.Forms.Label()
		Me._unite_11 = New System.Windows.Forms.Button()
		Me._libelle_31 = New System.Windows.Forms.Label()
		Me._unite_31 = New System.Windows.Forms.Button()
		Me._libelle_30 = New System.Windows.Forms.Label()
		Me._unite_30 = New System.Windows.Forms.Button()
		Me._libelle_29 = New System.Windows.Forms.Label()
		Me._unite_29 = New System.Windows.Forms.Button()
		Me._libelle_28 = New System.Windows.Forms.Label()
		Me._unite_28 = New System.Windows.Forms.Button()
		Me._libelle_27 = New System.Windows.Forms.Label()
		Me._unite_27 = New System.Windows.Forms.Button()
		Me._libelle_26 = New System.Windows.Forms.Label()
		Me._unite_26 = New System.Windows.Forms.Button()
		Me._libelle_25 = New System.Windows.Forms.Label()
		Me._unite_25 = New System.Windows.Forms.Button()
		Me._libelle_24 = New System.Windows.Forms.Label()
		Me._unite_24 = New System.Windows.Forms.Button()
		Me._libelle_23 = New System.Windows.Forms.Label()
		Me._unite_23 = New System.Windows.Forms.Button()
		Me._libelle_22 = New System.Windows.Forms.Label()
		Me._unite_22 = New System.Windows.Forms.Button()
		Me.protection = New Teltarex.protectionbouton()
		Me.bouton_doc_precedent = New System.Windows.Forms.Button()
		Me.bouton_doc_debut = New System.Windows.Forms.Button()
		Me.bouton_doc_suivant = New System.Windows.Forms.Button()
		Me.bouton_doc_fin = New System.Windows.Forms.Button()
		Me.efface = New System.Windows.Forms.Button()
		Me.ajoute = New System.Windows.Forms.Button()
		Me.annule = New System.Windows.Forms.Button()
		Me.imprime = New System.Windows.Forms.Button()
		Me.retour = New System.Windows.Forms.Button()
		Me.enregistre = New System.Windows.Forms.Button()
		Me.b = New System.Windows.Forms.Button()
		Me.bouton_page_debut = New System.Windows.Forms.Button()
		Me.bouton_page_precedente = New System.Windows.Forms.Button()
		Me.bouton_page_suivante = New System.Windows.Forms.Button()
		Me.bouton_page_fin = New System.Windows.Forms.Button()
		Me.courbe = New System.Windows.Forms.Button()
		Me.duplic = New System.Windows.Forms.Button()
		Me.synthese = New System.Windows.Forms.Button()
		Me.b_variable = New System.Windows.Forms.Button()
		Me.label_page = New System.Windows.Forms.Button()
		Me.saisie = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.unite = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.y = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
		Me.UnitéSuivanteToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.DefinirCommeUnitePrefereeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
		Me.lmessage.SuspendLayout()
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tout.SuspendLayout()
		CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._x_3.SuspendLayout()
		Me.x_resultats.SuspendLayout()
		CType(Me.saisie, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.unite, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.y, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.ContextMenuStrip1.SuspendLayout()
		Me.SuspendLayout()
		'
		'lmessage
		'
		Me.lmessage.Controls.Add(Me.t_message)
		Me.lmessage.Controls.Add(Me.Image1)
		Me.lmessage.Location = New System.Drawing.Point(144, 192)
		Me.lmessage.Name = "lmessage"
		Me.lmessage.Size = New System.Drawing.Size(563, 71)
		Me.lmessage.TabIndex = 130
		Me.lmessage.TabStop = False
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
		Me.t_message.TabIndex = 131
		Me.t_message.Text = "Teltarex enregistre les variables externes  ..."
		'
		'Image1
		'
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
		Me.Image1.Location = New System.Drawing.Point(24, 16)
		Me.Image1.Name = "Image1"
		Me.Image1.Size = New System.Drawing.Size(32, 32)
		Me.Image1.TabIndex = 132
		Me.Image1.TabStop = False
		'
		'tout
		'
		Me.tout.BackColor = System.Drawing.SystemColors.ControlLight
		Me.tout.Controls.Add(Me.t_aide)
		Me.tout.Controls.Add(Me._x_3)
		Me.tout.Controls.Add(Me.Administration)
		Me.tout.Controls.Add(Me.cnom)
		Me.tout.Controls.Add(Me.x_resultats)
		Me.tout.Controls.Add(Me.protection)
		Me.tout.Controls.Add(Me.bouton_doc_precedent)
		Me.tout.Controls.Add(Me.bouton_doc_debut)
		Me.tout.Controls.Add(Me.bouton_doc_suivant)
		Me.tout.Controls.Add(Me.bouton_doc_fin)
		Me.tout.Controls.Add(Me.efface)
		Me.tout.Controls.Add(Me.ajoute)
		Me.tout.Controls.Add(Me.annule)
		Me.tout.Controls.Add(Me.imprime)
		Me.tout.Controls.Add(Me.retour)
		Me.tout.Controls.Add(Me.enregistre)
		Me.tout.Controls.Add(Me.b)
		Me.tout.Controls.Add(Me.bouton_page_debut)
		Me.tout.Controls.Add(Me.bouton_page_precedente)
		Me.tout.Controls.Add(Me.bouton_page_suivante)
		Me.tout.Controls.Add(Me.bouton_page_fin)
		Me.tout.Controls.Add(Me.courbe)
		Me.tout.Controls.Add(Me.duplic)
		Me.tout.Controls.Add(Me.synthese)
		Me.tout.Controls.Add(Me.b_variable)
		Me.tout.Controls.Add(Me.label_page)
		Me.tout.Location = New System.Drawing.Point(16, 9)
		Me.tout.Name = "tout"
		Me.tout.Size = New System.Drawing.Size(767, 480)
		Me.tout.TabIndex = 58
		Me.tout.TabStop = False
		Me.tout.Visible = False
		'
		't_aide
		'
		Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
		Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.t_aide.Location = New System.Drawing.Point(570, 50)
		Me.t_aide.Name = "t_aide"
		Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.t_aide.Size = New System.Drawing.Size(111, 57)
		Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.t_aide.TabIndex = 128
		Me.t_aide.TabStop = False
		Me.t_aide.Visible = False
		'
		'_x_3
		'
		Me._x_3.Controls.Add(Me.cvariable)
		Me._x_3.Controls.Add(Me.date_preleve)
		Me._x_3.Controls.Add(Me.bio_com)
		Me._x_3.Controls.Add(Me._y_8)
		Me._x_3.Location = New System.Drawing.Point(8, 37)
		Me._x_3.Name = "_x_3"
		Me._x_3.Size = New System.Drawing.Size(750, 96)
		Me._x_3.TabIndex = 59
		Me._x_3.TabStop = False
		Me._x_3.Text = "Prescriptions"
		'
		'cvariable
		'
		Me.cvariable.BackColor = System.Drawing.Color.White
		Me.cvariable.Cursor = System.Windows.Forms.Cursors.Default
		Me.cvariable.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cvariable.Location = New System.Drawing.Point(12, 22)
		Me.cvariable.Name = "cvariable"
		Me.cvariable.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cvariable.Size = New System.Drawing.Size(300, 21)
		Me.cvariable.TabIndex = 3
		'
		'date_preleve
		'
		Me.date_preleve.AcceptsReturn = True
		Me.date_preleve.BackColor = System.Drawing.SystemColors.Window
		Me.date_preleve.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.date_preleve.ForeColor = System.Drawing.SystemColors.WindowText
		Me.date_preleve.Location = New System.Drawing.Point(68, 58)
		Me.date_preleve.MaxLength = 0
		Me.date_preleve.Name = "date_preleve"
		Me.date_preleve.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.date_preleve.Size = New System.Drawing.Size(229, 20)
		Me.date_preleve.TabIndex = 2
		'
		'bio_com
		'
		Me.bio_com.AcceptsReturn = True
		Me.bio_com.BackColor = System.Drawing.SystemColors.Window
		Me.bio_com.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.bio_com.ForeColor = System.Drawing.SystemColors.WindowText
		Me.bio_com.Location = New System.Drawing.Point(320, 16)
		Me.bio_com.MaxLength = 0
		Me.bio_com.Multiline = True
		Me.bio_com.Name = "bio_com"
		Me.bio_com.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bio_com.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.bio_com.Size = New System.Drawing.Size(421, 71)
		Me.bio_com.TabIndex = 4
		'
		'_y_8
		'
		Me._y_8.AutoSize = True
		Me._y_8.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me._y_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._y_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.y.SetIndex(Me._y_8, CType(8, Short))
		Me._y_8.Location = New System.Drawing.Point(10, 60)
		Me._y_8.Name = "_y_8"
		Me._y_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._y_8.Size = New System.Drawing.Size(60, 13)
		Me._y_8.TabIndex = 129
		Me._y_8.Text = "Prélevé le :"
		'
		'Administration
		'
		Me.Administration.Location = New System.Drawing.Point(13, 417)
		Me.Administration.Name = "Administration"
		Me.Administration.Size = New System.Drawing.Size(80, 20)
		Me.Administration.TabIndex = 39
		Me.Administration.Text = "Administration"
		'
		'cnom
		'
		Me.cnom.BackColor = System.Drawing.Color.White
		Me.cnom.Cursor = System.Windows.Forms.Cursors.Default
		Me.cnom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cnom.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cnom.Location = New System.Drawing.Point(10, 9)
		Me.cnom.Name = "cnom"
		Me.cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cnom.Size = New System.Drawing.Size(567, 21)
		Me.cnom.TabIndex = 0
		'
		'x_resultats
		'
		Me.x_resultats.Controls.Add(Me.cvariableLoc)
		Me.x_resultats.Controls.Add(Me._saisie_32)
		Me.x_resultats.Controls.Add(Me._saisie_21)
		Me.x_resultats.Controls.Add(Me._saisie_10)
		Me.x_resultats.Controls.Add(Me._saisie_0)
		Me.x_resultats.Controls.Add(Me._saisie_1)
		Me.x_resultats.Controls.Add(Me._saisie_2)
		Me.x_resultats.Controls.Add(Me._saisie_3)
		Me.x_resultats.Controls.Add(Me._saisie_4)
		Me.x_resultats.Controls.Add(Me._saisie_5)
		Me.x_resultats.Controls.Add(Me._saisie_6)
		Me.x_resultats.Controls.Add(Me._saisie_7)
		Me.x_resultats.Controls.Add(Me._saisie_8)
		Me.x_resultats.Controls.Add(Me._saisie_9)
		Me.x_resultats.Controls.Add(Me._saisie_20)
		Me.x_resultats.Controls.Add(Me._saisie_19)
		Me.x_resultats.Controls.Add(Me._saisie_18)
		Me.x_resultats.Controls.Add(Me._saisie_17)
		Me.x_resultats.Controls.Add(Me._saisie_16)
		Me.x_resultats.Controls.Add(Me._saisie_15)
		Me.x_resultats.Controls.Add(Me._saisie_14)
		Me.x_resultats.Controls.Add(Me._saisie_13)
		Me.x_resultats.Controls.Add(Me._saisie_12)
		Me.x_resultats.Controls.Add(Me._saisie_31)
		Me.x_resultats.Controls.Add(Me._saisie_30)
		Me.x_resultats.Controls.Add(Me._saisie_29)
		Me.x_resultats.Controls.Add(Me._saisie_28)
		Me.x_resultats.Controls.Add(Me._saisie_27)
		Me.x_resultats.Controls.Add(Me._saisie_26)
		Me.x_resultats.Controls.Add(Me._saisie_25)
		Me.x_resultats.Controls.Add(Me._saisie_24)
		Me.x_resultats.Controls.Add(Me._saisie_23)
		Me.x_resultats.Controls.Add(Me._saisie_22)
		Me.x_resultats.Controls.Add(Me._saisie_11)
		Me.x_resultats.Controls.Add(Me._unite_32)
		Me.x_resultats.Controls.Add(Me._libelle_32)
		Me.x_resultats.Controls.Add(Me._unite_21)
		Me.x_resultats.Controls.Add(Me._libelle_21)
		Me.x_resultats.Controls.Add(Me._unite_10)
		Me.x_resultats.Controls.Add(Me._libelle_10)
		Me.x_resultats.Controls.Add(Me._unite_0)
		Me.x_resultats.Controls.Add(Me._libelle_0)
		Me.x_resultats.Controls.Add(Me._unite_1)
		Me.x_resultats.Controls.Add(Me._libelle_1)
		Me.x_resultats.Controls.Add(Me._unite_2)
		Me.x_resultats.Controls.Add(Me._libelle_2)
		Me.x_resultats.Controls.Add(Me._unite_3)
		Me.x_resultats.Controls.Add(Me._libelle_3)
		Me.x_resultats.Controls.Add(Me._unite_4)
		Me.x_resultats.Controls.Add(Me._libelle_4)
		Me.x_resultats.Controls.Add(Me._unite_5)
		Me.x_resultats.Controls.Add(Me._libelle_5)
		Me.x_resultats.Controls.Add(Me._unite_6)
		Me.x_resultats.Controls.Add(Me._libelle_6)
		Me.x_resultats.Controls.Add(Me._unite_7)
		Me.x_resultats.Controls.Add(Me._libelle_7)
		Me.x_resultats.Controls.Add(Me._unite_8)
		Me.x_resultats.Controls.Add(Me._libelle_8)
		Me.x_resultats.Controls.Add(Me._unite_9)
		Me.x_resultats.Controls.Add(Me._libelle_9)
		Me.x_resultats.Controls.Add(Me._libelle_20)
		Me.x_resultats.Controls.Add(Me._unite_20)
		Me.x_resultats.Controls.Add(Me._libelle_19)
		Me.x_resultats.Controls.Add(Me._unite_19)
		Me.x_resultats.Controls.Add(Me._libelle_18)
		Me.x_resultats.Controls.Add(Me._unite_18)
		Me.x_resultats.Controls.Add(Me._libelle_17)
		Me.x_resultats.Controls.Add(Me._unite_17)
		Me.x_resultats.Controls.Add(Me._libelle_16)
		Me.x_resultats.Controls.Add(Me._unite_16)
		Me.x_resultats.Controls.Add(Me._libelle_15)
		Me.x_resultats.Controls.Add(Me._unite_15)
		Me.x_resultats.Controls.Add(Me._libelle_14)
		Me.x_resultats.Controls.Add(Me._unite_14)
		Me.x_resultats.Controls.Add(Me._libelle_13)
		Me.x_resultats.Controls.Add(Me._unite_13)
		Me.x_resultats.Controls.Add(Me._libelle_12)
		Me.x_resultats.Controls.Add(Me._unite_12)
		Me.x_resultats.Controls.Add(Me._libelle_11)
		Me.x_resultats.Controls.Add(Me._unite_11)
		Me.x_resultats.Controls.Add(Me._libelle_31)
		Me.x_resultats.Controls.Add(Me._unite_31)
		Me.x_resultats.Controls.Add(Me._libelle_30)
		Me.x_resultats.Controls.Add(Me._unite_30)
		Me.x_resultats.Controls.Add(Me._libelle_29)
		Me.x_resultats.Controls.Add(Me._unite_29)
		Me.x_resultats.Controls.Add(Me._libelle_28)
		Me.x_resultats.Controls.Add(Me._unite_28)
		Me.x_resultats.Controls.Add(Me._libelle_27)
		Me.x_resultats.Controls.Add(Me._unite_27)
		Me.x_resultats.Controls.Add(Me._libelle_26)
		Me.x_resultats.Controls.Add(Me._unite_26)
		Me.x_resultats.Controls.Add(Me._libelle_25)
		Me.x_resultats.Controls.Add(Me._unite_25)
		Me.x_resultats.Controls.Add(Me._libelle_24)
		Me.x_resultats.Controls.Add(Me._unite_24)
		Me.x_resultats.Controls.Add(Me._libelle_23)
		Me.x_resultats.Controls.Add(Me._unite_23)
		Me.x_resultats.Controls.Add(Me._libelle_22)
		Me.x_resultats.Controls.Add(Me._unite_22)
		Me.x_resultats.Location = New System.Drawing.Point(8, 134)
		Me.x_resultats.Name = "x_resultats"
		Me.x_resultats.Size = New System.Drawing.Size(750, 277)
		Me.x_resultats.TabIndex = 60
		Me.x_resultats.TabStop = False
		Me.x_resultats.Text = "Résultats"
		'
		'cvariableLoc
		'
		Me.cvariableLoc.BackColor = System.Drawing.Color.White
		Me.cvariableLoc.Cursor = System.Windows.Forms.Cursors.Default
		Me.cvariableLoc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cvariableLoc.Location = New System.Drawing.Point(53, 20)
		Me.cvariableLoc.Name = "cvariableLoc"
		Me.cvariableLoc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cvariableLoc.Size = New System.Drawing.Size(96, 21)
		Me.cvariableLoc.TabIndex = 128
		Me.cvariableLoc.Visible = False
		'
		'_saisie_32
		'
		Me._saisie_32.AcceptsReturn = True
		Me._saisie_32.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_32.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_32.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_32, CType(32, Short))
		Me._saisie_32.Location = New System.Drawing.Point(649, 248)
		Me._saisie_32.MaxLength = 0
		Me._saisie_32.Name = "_saisie_32"
		Me._saisie_32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_32.Size = New System.Drawing.Size(65, 20)
		Me._saisie_32.TabIndex = 37
		'
		'_saisie_21
		'
		Me._saisie_21.AcceptsReturn = True
		Me._saisie_21.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_21.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_21.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_21, CType(21, Short))
		Me._saisie_21.Location = New System.Drawing.Point(402, 248)
		Me._saisie_21.MaxLength = 0
		Me._saisie_21.Name = "_saisie_21"
		Me._saisie_21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_21.Size = New System.Drawing.Size(65, 20)
		Me._saisie_21.TabIndex = 26
		'
		'_saisie_10
		'
		Me._saisie_10.AcceptsReturn = True
		Me._saisie_10.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_10, CType(10, Short))
		Me._saisie_10.Location = New System.Drawing.Point(155, 248)
		Me._saisie_10.MaxLength = 0
		Me._saisie_10.Name = "_saisie_10"
		Me._saisie_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_10.Size = New System.Drawing.Size(65, 20)
		Me._saisie_10.TabIndex = 15
		'
		'_saisie_0
		'
		Me._saisie_0.AcceptsReturn = True
		Me._saisie_0.BackColor = System.Drawing.Color.White
		Me._saisie_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_0, CType(0, Short))
		Me._saisie_0.Location = New System.Drawing.Point(155, 20)
		Me._saisie_0.MaxLength = 0
		Me._saisie_0.Name = "_saisie_0"
		Me._saisie_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_0.Size = New System.Drawing.Size(65, 20)
		Me._saisie_0.TabIndex = 5
		'
		'_saisie_1
		'
		Me._saisie_1.AcceptsReturn = True
		Me._saisie_1.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_1, CType(1, Short))
		Me._saisie_1.Location = New System.Drawing.Point(155, 43)
		Me._saisie_1.MaxLength = 0
		Me._saisie_1.Name = "_saisie_1"
		Me._saisie_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_1.Size = New System.Drawing.Size(65, 20)
		Me._saisie_1.TabIndex = 6
		'
		'_saisie_2
		'
		Me._saisie_2.AcceptsReturn = True
		Me._saisie_2.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_2, CType(2, Short))
		Me._saisie_2.Location = New System.Drawing.Point(155, 66)
		Me._saisie_2.MaxLength = 0
		Me._saisie_2.Name = "_saisie_2"
		Me._saisie_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_2.Size = New System.Drawing.Size(65, 20)
		Me._saisie_2.TabIndex = 7
		'
		'_saisie_3
		'
		Me._saisie_3.AcceptsReturn = True
		Me._saisie_3.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_3, CType(3, Short))
		Me._saisie_3.Location = New System.Drawing.Point(155, 89)
		Me._saisie_3.MaxLength = 0
		Me._saisie_3.Name = "_saisie_3"
		Me._saisie_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_3.Size = New System.Drawing.Size(65, 20)
		Me._saisie_3.TabIndex = 8
		'
		'_saisie_4
		'
		Me._saisie_4.AcceptsReturn = True
		Me._saisie_4.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_4, CType(4, Short))
		Me._saisie_4.Location = New System.Drawing.Point(155, 112)
		Me._saisie_4.MaxLength = 0
		Me._saisie_4.Name = "_saisie_4"
		Me._saisie_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_4.Size = New System.Drawing.Size(65, 20)
		Me._saisie_4.TabIndex = 9
		'
		'_saisie_5
		'
		Me._saisie_5.AcceptsReturn = True
		Me._saisie_5.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_5, CType(5, Short))
		Me._saisie_5.Location = New System.Drawing.Point(155, 134)
		Me._saisie_5.MaxLength = 0
		Me._saisie_5.Name = "_saisie_5"
		Me._saisie_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_5.Size = New System.Drawing.Size(65, 20)
		Me._saisie_5.TabIndex = 10
		'
		'_saisie_6
		'
		Me._saisie_6.AcceptsReturn = True
		Me._saisie_6.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_6, CType(6, Short))
		Me._saisie_6.Location = New System.Drawing.Point(155, 157)
		Me._saisie_6.MaxLength = 0
		Me._saisie_6.Name = "_saisie_6"
		Me._saisie_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_6.Size = New System.Drawing.Size(65, 20)
		Me._saisie_6.TabIndex = 11
		'
		'_saisie_7
		'
		Me._saisie_7.AcceptsReturn = True
		Me._saisie_7.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_7, CType(7, Short))
		Me._saisie_7.Location = New System.Drawing.Point(155, 180)
		Me._saisie_7.MaxLength = 0
		Me._saisie_7.Name = "_saisie_7"
		Me._saisie_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_7.Size = New System.Drawing.Size(65, 20)
		Me._saisie_7.TabIndex = 12
		'
		'_saisie_8
		'
		Me._saisie_8.AcceptsReturn = True
		Me._saisie_8.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_8, CType(8, Short))
		Me._saisie_8.Location = New System.Drawing.Point(155, 203)
		Me._saisie_8.MaxLength = 0
		Me._saisie_8.Name = "_saisie_8"
		Me._saisie_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_8.Size = New System.Drawing.Size(65, 20)
		Me._saisie_8.TabIndex = 13
		'
		'_saisie_9
		'
		Me._saisie_9.AcceptsReturn = True
		Me._saisie_9.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_9, CType(9, Short))
		Me._saisie_9.Location = New System.Drawing.Point(155, 226)
		Me._saisie_9.MaxLength = 0
		Me._saisie_9.Name = "_saisie_9"
		Me._saisie_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_9.Size = New System.Drawing.Size(65, 20)
		Me._saisie_9.TabIndex = 14
		'
		'_saisie_20
		'
		Me._saisie_20.AcceptsReturn = True
		Me._saisie_20.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_20.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_20.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_20, CType(20, Short))
		Me._saisie_20.Location = New System.Drawing.Point(402, 226)
		Me._saisie_20.MaxLength = 0
		Me._saisie_20.Name = "_saisie_20"
		Me._saisie_20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_20.Size = New System.Drawing.Size(65, 20)
		Me._saisie_20.TabIndex = 25
		'
		'_saisie_19
		'
		Me._saisie_19.AcceptsReturn = True
		Me._saisie_19.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_19.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_19.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_19, CType(19, Short))
		Me._saisie_19.Location = New System.Drawing.Point(402, 203)
		Me._saisie_19.MaxLength = 0
		Me._saisie_19.Name = "_saisie_19"
		Me._saisie_19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_19.Size = New System.Drawing.Size(65, 20)
		Me._saisie_19.TabIndex = 24
		'
		'_saisie_18
		'
		Me._saisie_18.AcceptsReturn = True
		Me._saisie_18.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_18.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_18.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_18, CType(18, Short))
		Me._saisie_18.Location = New System.Drawing.Point(402, 180)
		Me._saisie_18.MaxLength = 0
		Me._saisie_18.Name = "_saisie_18"
		Me._saisie_18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_18.Size = New System.Drawing.Size(65, 20)
		Me._saisie_18.TabIndex = 23
		'
		'_saisie_17
		'
		Me._saisie_17.AcceptsReturn = True
		Me._saisie_17.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_17.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_17.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_17, CType(17, Short))
		Me._saisie_17.Location = New System.Drawing.Point(402, 157)
		Me._saisie_17.MaxLength = 0
		Me._saisie_17.Name = "_saisie_17"
		Me._saisie_17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_17.Size = New System.Drawing.Size(65, 20)
		Me._saisie_17.TabIndex = 22
		'
		'_saisie_16
		'
		Me._saisie_16.AcceptsReturn = True
		Me._saisie_16.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_16.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_16.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_16, CType(16, Short))
		Me._saisie_16.Location = New System.Drawing.Point(402, 134)
		Me._saisie_16.MaxLength = 0
		Me._saisie_16.Name = "_saisie_16"
		Me._saisie_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_16.Size = New System.Drawing.Size(65, 20)
		Me._saisie_16.TabIndex = 21
		'
		'_saisie_15
		'
		Me._saisie_15.AcceptsReturn = True
		Me._saisie_15.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_15.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_15.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_15, CType(15, Short))
		Me._saisie_15.Location = New System.Drawing.Point(402, 112)
		Me._saisie_15.MaxLength = 0
		Me._saisie_15.Name = "_saisie_15"
		Me._saisie_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_15.Size = New System.Drawing.Size(65, 20)
		Me._saisie_15.TabIndex = 20
		'
		'_saisie_14
		'
		Me._saisie_14.AcceptsReturn = True
		Me._saisie_14.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_14.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_14, CType(14, Short))
		Me._saisie_14.Location = New System.Drawing.Point(402, 89)
		Me._saisie_14.MaxLength = 0
		Me._saisie_14.Name = "_saisie_14"
		Me._saisie_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_14.Size = New System.Drawing.Size(65, 20)
		Me._saisie_14.TabIndex = 19
		'
		'_saisie_13
		'
		Me._saisie_13.AcceptsReturn = True
		Me._saisie_13.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_13, CType(13, Short))
		Me._saisie_13.Location = New System.Drawing.Point(402, 66)
		Me._saisie_13.MaxLength = 0
		Me._saisie_13.Name = "_saisie_13"
		Me._saisie_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_13.Size = New System.Drawing.Size(65, 20)
		Me._saisie_13.TabIndex = 18
		'
		'_saisie_12
		'
		Me._saisie_12.AcceptsReturn = True
		Me._saisie_12.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_12.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_12, CType(12, Short))
		Me._saisie_12.Location = New System.Drawing.Point(402, 43)
		Me._saisie_12.MaxLength = 0
		Me._saisie_12.Name = "_saisie_12"
		Me._saisie_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_12.Size = New System.Drawing.Size(65, 20)
		Me._saisie_12.TabIndex = 17
		'
		'_saisie_31
		'
		Me._saisie_31.AcceptsReturn = True
		Me._saisie_31.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_31.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_31.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_31, CType(31, Short))
		Me._saisie_31.Location = New System.Drawing.Point(649, 226)
		Me._saisie_31.MaxLength = 0
		Me._saisie_31.Name = "_saisie_31"
		Me._saisie_31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_31.Size = New System.Drawing.Size(65, 20)
		Me._saisie_31.TabIndex = 36
		'
		'_saisie_30
		'
		Me._saisie_30.AcceptsReturn = True
		Me._saisie_30.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_30.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_30.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_30, CType(30, Short))
		Me._saisie_30.Location = New System.Drawing.Point(649, 203)
		Me._saisie_30.MaxLength = 0
		Me._saisie_30.Name = "_saisie_30"
		Me._saisie_30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_30.Size = New System.Drawing.Size(65, 20)
		Me._saisie_30.TabIndex = 35
		'
		'_saisie_29
		'
		Me._saisie_29.AcceptsReturn = True
		Me._saisie_29.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_29.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_29.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_29, CType(29, Short))
		Me._saisie_29.Location = New System.Drawing.Point(649, 180)
		Me._saisie_29.MaxLength = 0
		Me._saisie_29.Name = "_saisie_29"
		Me._saisie_29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_29.Size = New System.Drawing.Size(65, 20)
		Me._saisie_29.TabIndex = 34
		'
		'_saisie_28
		'
		Me._saisie_28.AcceptsReturn = True
		Me._saisie_28.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_28.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_28.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_28, CType(28, Short))
		Me._saisie_28.Location = New System.Drawing.Point(649, 157)
		Me._saisie_28.MaxLength = 0
		Me._saisie_28.Name = "_saisie_28"
		Me._saisie_28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_28.Size = New System.Drawing.Size(65, 20)
		Me._saisie_28.TabIndex = 33
		'
		'_saisie_27
		'
		Me._saisie_27.AcceptsReturn = True
		Me._saisie_27.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_27.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_27.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_27, CType(27, Short))
		Me._saisie_27.Location = New System.Drawing.Point(649, 134)
		Me._saisie_27.MaxLength = 0
		Me._saisie_27.Name = "_saisie_27"
		Me._saisie_27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_27.Size = New System.Drawing.Size(65, 20)
		Me._saisie_27.TabIndex = 32
		'
		'_saisie_26
		'
		Me._saisie_26.AcceptsReturn = True
		Me._saisie_26.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_26.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_26.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_26, CType(26, Short))
		Me._saisie_26.Location = New System.Drawing.Point(649, 112)
		Me._saisie_26.MaxLength = 0
		Me._saisie_26.Name = "_saisie_26"
		Me._saisie_26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_26.Size = New System.Drawing.Size(65, 20)
		Me._saisie_26.TabIndex = 31
		'
		'_saisie_25
		'
		Me._saisie_25.AcceptsReturn = True
		Me._saisie_25.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_25.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_25.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_25, CType(25, Short))
		Me._saisie_25.Location = New System.Drawing.Point(649, 89)
		Me._saisie_25.MaxLength = 0
		Me._saisie_25.Name = "_saisie_25"
		Me._saisie_25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_25.Size = New System.Drawing.Size(65, 20)
		Me._saisie_25.TabIndex = 30
		'
		'_saisie_24
		'
		Me._saisie_24.AcceptsReturn = True
		Me._saisie_24.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_24.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_24.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_24, CType(24, Short))
		Me._saisie_24.Location = New System.Drawing.Point(649, 66)
		Me._saisie_24.MaxLength = 0
		Me._saisie_24.Name = "_saisie_24"
		Me._saisie_24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_24.Size = New System.Drawing.Size(65, 20)
		Me._saisie_24.TabIndex = 29
		'
		'_saisie_23
		'
		Me._saisie_23.AcceptsReturn = True
		Me._saisie_23.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_23.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_23.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_23, CType(23, Short))
		Me._saisie_23.Location = New System.Drawing.Point(649, 43)
		Me._saisie_23.MaxLength = 0
		Me._saisie_23.Name = "_saisie_23"
		Me._saisie_23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_23.Size = New System.Drawing.Size(65, 20)
		Me._saisie_23.TabIndex = 28
		'
		'_saisie_22
		'
		Me._saisie_22.AcceptsReturn = True
		Me._saisie_22.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_22.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_22.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_22, CType(22, Short))
		Me._saisie_22.Location = New System.Drawing.Point(649, 20)
		Me._saisie_22.MaxLength = 0
		Me._saisie_22.Name = "_saisie_22"
		Me._saisie_22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_22.Size = New System.Drawing.Size(65, 20)
		Me._saisie_22.TabIndex = 27
		'
		'_saisie_11
		'
		Me._saisie_11.AcceptsReturn = True
		Me._saisie_11.BackColor = System.Drawing.SystemColors.Window
		Me._saisie_11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._saisie_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.saisie.SetIndex(Me._saisie_11, CType(11, Short))
		Me._saisie_11.Location = New System.Drawing.Point(402, 20)
		Me._saisie_11.MaxLength = 0
		Me._saisie_11.Name = "_saisie_11"
		Me._saisie_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._saisie_11.Size = New System.Drawing.Size(65, 20)
		Me._saisie_11.TabIndex = 16
		'
		'_unite_32
		'
		Me._unite_32.BackColor = System.Drawing.Color.Transparent
		Me._unite_32.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_32.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_32, CType(32, Short))
		Me._unite_32.Location = New System.Drawing.Point(717, 247)
		Me._unite_32.Name = "_unite_32"
		Me._unite_32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_32.Size = New System.Drawing.Size(27, 17)
		Me._unite_32.TabIndex = 127
		Me._unite_32.Text = "+ + +"
		Me._unite_32.UseVisualStyleBackColor = False
		'
		'_libelle_32
		'
		Me._libelle_32.BackColor = System.Drawing.Color.Transparent
		Me._libelle_32.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_32.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_32.Location = New System.Drawing.Point(496, 251)
		Me._libelle_32.Name = "_libelle_32"
		Me._libelle_32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_32.Size = New System.Drawing.Size(150, 13)
		Me._libelle_32.TabIndex = 126
		Me._libelle_32.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_21
		'
		Me._unite_21.BackColor = System.Drawing.Color.Transparent
		Me._unite_21.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_21.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_21, CType(21, Short))
		Me._unite_21.Location = New System.Drawing.Point(468, 247)
		Me._unite_21.Name = "_unite_21"
		Me._unite_21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_21.Size = New System.Drawing.Size(27, 17)
		Me._unite_21.TabIndex = 125
		Me._unite_21.Text = "+ + +"
		Me._unite_21.UseVisualStyleBackColor = False
		'
		'_libelle_21
		'
		Me._libelle_21.BackColor = System.Drawing.Color.Transparent
		Me._libelle_21.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_21.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_21.Location = New System.Drawing.Point(249, 251)
		Me._libelle_21.Name = "_libelle_21"
		Me._libelle_21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_21.Size = New System.Drawing.Size(150, 13)
		Me._libelle_21.TabIndex = 124
		Me._libelle_21.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_10
		'
		Me._unite_10.BackColor = System.Drawing.Color.Transparent
		Me._unite_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_10, CType(10, Short))
		Me._unite_10.Location = New System.Drawing.Point(226, 247)
		Me._unite_10.Name = "_unite_10"
		Me._unite_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_10.Size = New System.Drawing.Size(27, 17)
		Me._unite_10.TabIndex = 123
		Me._unite_10.Text = "+ + +"
		Me._unite_10.UseVisualStyleBackColor = False
		'
		'_libelle_10
		'
		Me._libelle_10.BackColor = System.Drawing.Color.Transparent
		Me._libelle_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_10.Location = New System.Drawing.Point(2, 251)
		Me._libelle_10.Name = "_libelle_10"
		Me._libelle_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_10.Size = New System.Drawing.Size(150, 13)
		Me._libelle_10.TabIndex = 122
		Me._libelle_10.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_0
		'
		Me._unite_0.BackColor = System.Drawing.Color.Transparent
		Me._unite_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me._unite_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_0, CType(0, Short))
		Me._unite_0.Location = New System.Drawing.Point(226, 19)
		Me._unite_0.Name = "_unite_0"
		Me._unite_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_0.Size = New System.Drawing.Size(27, 19)
		Me._unite_0.TabIndex = 120
		Me._unite_0.Text = "+ + +"
		Me._unite_0.UseVisualStyleBackColor = False
		'
		'_libelle_0
		'
		Me._libelle_0.BackColor = System.Drawing.Color.Transparent
		Me._libelle_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_0.Location = New System.Drawing.Point(2, 23)
		Me._libelle_0.Name = "_libelle_0"
		Me._libelle_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_0.Size = New System.Drawing.Size(150, 13)
		Me._libelle_0.TabIndex = 119
		Me._libelle_0.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_1
		'
		Me._unite_1.BackColor = System.Drawing.Color.Transparent
		Me._unite_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_1, CType(1, Short))
		Me._unite_1.Location = New System.Drawing.Point(226, 42)
		Me._unite_1.Name = "_unite_1"
		Me._unite_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_1.Size = New System.Drawing.Size(27, 19)
		Me._unite_1.TabIndex = 118
		Me._unite_1.Text = "+ + +"
		Me._unite_1.UseVisualStyleBackColor = False
		'
		'_libelle_1
		'
		Me._libelle_1.BackColor = System.Drawing.Color.Transparent
		Me._libelle_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_1.Location = New System.Drawing.Point(2, 46)
		Me._libelle_1.Name = "_libelle_1"
		Me._libelle_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_1.Size = New System.Drawing.Size(150, 13)
		Me._libelle_1.TabIndex = 117
		Me._libelle_1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_2
		'
		Me._unite_2.BackColor = System.Drawing.Color.Transparent
		Me._unite_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_2, CType(2, Short))
		Me._unite_2.Location = New System.Drawing.Point(226, 64)
		Me._unite_2.Name = "_unite_2"
		Me._unite_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_2.Size = New System.Drawing.Size(27, 17)
		Me._unite_2.TabIndex = 116
		Me._unite_2.Text = "+ + +"
		Me._unite_2.UseVisualStyleBackColor = False
		'
		'_libelle_2
		'
		Me._libelle_2.BackColor = System.Drawing.Color.Transparent
		Me._libelle_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_2.Location = New System.Drawing.Point(2, 69)
		Me._libelle_2.Name = "_libelle_2"
		Me._libelle_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_2.Size = New System.Drawing.Size(150, 13)
		Me._libelle_2.TabIndex = 115
		Me._libelle_2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_3
		'
		Me._unite_3.BackColor = System.Drawing.Color.Transparent
		Me._unite_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_3, CType(3, Short))
		Me._unite_3.Location = New System.Drawing.Point(226, 87)
		Me._unite_3.Name = "_unite_3"
		Me._unite_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_3.Size = New System.Drawing.Size(27, 17)
		Me._unite_3.TabIndex = 114
		Me._unite_3.Text = "+ + +"
		Me._unite_3.UseVisualStyleBackColor = False
		'
		'_libelle_3
		'
		Me._libelle_3.BackColor = System.Drawing.Color.Transparent
		Me._libelle_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_3.Location = New System.Drawing.Point(2, 92)
		Me._libelle_3.Name = "_libelle_3"
		Me._libelle_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_3.Size = New System.Drawing.Size(150, 13)
		Me._libelle_3.TabIndex = 113
		Me._libelle_3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_4
		'
		Me._unite_4.BackColor = System.Drawing.Color.Transparent
		Me._unite_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_4, CType(4, Short))
		Me._unite_4.Location = New System.Drawing.Point(226, 110)
		Me._unite_4.Name = "_unite_4"
		Me._unite_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_4.Size = New System.Drawing.Size(27, 17)
		Me._unite_4.TabIndex = 112
		Me._unite_4.Text = "+ + +"
		Me._unite_4.UseVisualStyleBackColor = False
		'
		'_libelle_4
		'
		Me._libelle_4.BackColor = System.Drawing.Color.Transparent
		Me._libelle_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_4.Location = New System.Drawing.Point(2, 115)
		Me._libelle_4.Name = "_libelle_4"
		Me._libelle_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_4.Size = New System.Drawing.Size(150, 13)
		Me._libelle_4.TabIndex = 111
		Me._libelle_4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_5
		'
		Me._unite_5.BackColor = System.Drawing.Color.Transparent
		Me._unite_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_5, CType(5, Short))
		Me._unite_5.Location = New System.Drawing.Point(226, 133)
		Me._unite_5.Name = "_unite_5"
		Me._unite_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_5.Size = New System.Drawing.Size(27, 17)
		Me._unite_5.TabIndex = 110
		Me._unite_5.Text = "+ + +"
		Me._unite_5.UseVisualStyleBackColor = False
		'
		'_libelle_5
		'
		Me._libelle_5.BackColor = System.Drawing.Color.Transparent
		Me._libelle_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_5.Location = New System.Drawing.Point(2, 137)
		Me._libelle_5.Name = "_libelle_5"
		Me._libelle_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_5.Size = New System.Drawing.Size(150, 13)
		Me._libelle_5.TabIndex = 109
		Me._libelle_5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_6
		'
		Me._unite_6.BackColor = System.Drawing.Color.Transparent
		Me._unite_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_6, CType(6, Short))
		Me._unite_6.Location = New System.Drawing.Point(226, 156)
		Me._unite_6.Name = "_unite_6"
		Me._unite_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_6.Size = New System.Drawing.Size(27, 17)
		Me._unite_6.TabIndex = 108
		Me._unite_6.Text = "+ + +"
		Me._unite_6.UseVisualStyleBackColor = False
		'
		'_libelle_6
		'
		Me._libelle_6.BackColor = System.Drawing.Color.Transparent
		Me._libelle_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_6.Location = New System.Drawing.Point(2, 160)
		Me._libelle_6.Name = "_libelle_6"
		Me._libelle_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_6.Size = New System.Drawing.Size(150, 13)
		Me._libelle_6.TabIndex = 107
		Me._libelle_6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_7
		'
		Me._unite_7.BackColor = System.Drawing.Color.Transparent
		Me._unite_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_7, CType(7, Short))
		Me._unite_7.Location = New System.Drawing.Point(226, 178)
		Me._unite_7.Name = "_unite_7"
		Me._unite_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_7.Size = New System.Drawing.Size(27, 17)
		Me._unite_7.TabIndex = 106
		Me._unite_7.Text = "+ + +"
		Me._unite_7.UseVisualStyleBackColor = False
		'
		'_libelle_7
		'
		Me._libelle_7.BackColor = System.Drawing.Color.Transparent
		Me._libelle_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_7.Location = New System.Drawing.Point(2, 183)
		Me._libelle_7.Name = "_libelle_7"
		Me._libelle_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_7.Size = New System.Drawing.Size(150, 13)
		Me._libelle_7.TabIndex = 105
		Me._libelle_7.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_8
		'
		Me._unite_8.BackColor = System.Drawing.Color.Transparent
		Me._unite_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_8, CType(8, Short))
		Me._unite_8.Location = New System.Drawing.Point(226, 201)
		Me._unite_8.Name = "_unite_8"
		Me._unite_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_8.Size = New System.Drawing.Size(27, 17)
		Me._unite_8.TabIndex = 104
		Me._unite_8.Text = "+ + +"
		Me._unite_8.UseVisualStyleBackColor = False
		'
		'_libelle_8
		'
		Me._libelle_8.BackColor = System.Drawing.Color.Transparent
		Me._libelle_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_8.Location = New System.Drawing.Point(2, 206)
		Me._libelle_8.Name = "_libelle_8"
		Me._libelle_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_8.Size = New System.Drawing.Size(150, 13)
		Me._libelle_8.TabIndex = 103
		Me._libelle_8.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_9
		'
		Me._unite_9.BackColor = System.Drawing.Color.Transparent
		Me._unite_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_9, CType(9, Short))
		Me._unite_9.Location = New System.Drawing.Point(226, 224)
		Me._unite_9.Name = "_unite_9"
		Me._unite_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_9.Size = New System.Drawing.Size(27, 17)
		Me._unite_9.TabIndex = 102
		Me._unite_9.Text = "+ + +"
		Me._unite_9.UseVisualStyleBackColor = False
		'
		'_libelle_9
		'
		Me._libelle_9.BackColor = System.Drawing.Color.Transparent
		Me._libelle_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_9.Location = New System.Drawing.Point(2, 229)
		Me._libelle_9.Name = "_libelle_9"
		Me._libelle_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_9.Size = New System.Drawing.Size(150, 13)
		Me._libelle_9.TabIndex = 101
		Me._libelle_9.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_libelle_20
		'
		Me._libelle_20.BackColor = System.Drawing.Color.Transparent
		Me._libelle_20.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_20.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_20.Location = New System.Drawing.Point(249, 229)
		Me._libelle_20.Name = "_libelle_20"
		Me._libelle_20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_20.Size = New System.Drawing.Size(150, 13)
		Me._libelle_20.TabIndex = 100
		Me._libelle_20.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_20
		'
		Me._unite_20.BackColor = System.Drawing.Color.Transparent
		Me._unite_20.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_20.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_20, CType(20, Short))
		Me._unite_20.Location = New System.Drawing.Point(468, 224)
		Me._unite_20.Name = "_unite_20"
		Me._unite_20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_20.Size = New System.Drawing.Size(27, 17)
		Me._unite_20.TabIndex = 99
		Me._unite_20.Text = "+ + +"
		Me._unite_20.UseVisualStyleBackColor = False
		'
		'_libelle_19
		'
		Me._libelle_19.BackColor = System.Drawing.Color.Transparent
		Me._libelle_19.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_19.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_19.Location = New System.Drawing.Point(249, 206)
		Me._libelle_19.Name = "_libelle_19"
		Me._libelle_19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_19.Size = New System.Drawing.Size(150, 13)
		Me._libelle_19.TabIndex = 98
		Me._libelle_19.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_19
		'
		Me._unite_19.BackColor = System.Drawing.Color.Transparent
		Me._unite_19.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_19.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_19, CType(19, Short))
		Me._unite_19.Location = New System.Drawing.Point(468, 201)
		Me._unite_19.Name = "_unite_19"
		Me._unite_19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_19.Size = New System.Drawing.Size(27, 17)
		Me._unite_19.TabIndex = 97
		Me._unite_19.Text = "+ + +"
		Me._unite_19.UseVisualStyleBackColor = False
		'
		'_libelle_18
		'
		Me._libelle_18.BackColor = System.Drawing.Color.Transparent
		Me._libelle_18.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_18.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_18.Location = New System.Drawing.Point(249, 183)
		Me._libelle_18.Name = "_libelle_18"
		Me._libelle_18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_18.Size = New System.Drawing.Size(150, 13)
		Me._libelle_18.TabIndex = 96
		Me._libelle_18.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_18
		'
		Me._unite_18.BackColor = System.Drawing.Color.Transparent
		Me._unite_18.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_18.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_18, CType(18, Short))
		Me._unite_18.Location = New System.Drawing.Point(468, 178)
		Me._unite_18.Name = "_unite_18"
		Me._unite_18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_18.Size = New System.Drawing.Size(27, 17)
		Me._unite_18.TabIndex = 95
		Me._unite_18.Text = "+ + +"
		Me._unite_18.UseVisualStyleBackColor = False
		'
		'_libelle_17
		'
		Me._libelle_17.BackColor = System.Drawing.Color.Transparent
		Me._libelle_17.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_17.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_17.Location = New System.Drawing.Point(249, 160)
		Me._libelle_17.Name = "_libelle_17"
		Me._libelle_17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_17.Size = New System.Drawing.Size(150, 13)
		Me._libelle_17.TabIndex = 94
		Me._libelle_17.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_17
		'
		Me._unite_17.BackColor = System.Drawing.Color.Transparent
		Me._unite_17.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_17.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_17, CType(17, Short))
		Me._unite_17.Location = New System.Drawing.Point(468, 156)
		Me._unite_17.Name = "_unite_17"
		Me._unite_17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_17.Size = New System.Drawing.Size(27, 17)
		Me._unite_17.TabIndex = 93
		Me._unite_17.Text = "+ + +"
		Me._unite_17.UseVisualStyleBackColor = False
		'
		'_libelle_16
		'
		Me._libelle_16.BackColor = System.Drawing.Color.Transparent
		Me._libelle_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_16.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_16.Location = New System.Drawing.Point(249, 137)
		Me._libelle_16.Name = "_libelle_16"
		Me._libelle_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_16.Size = New System.Drawing.Size(150, 13)
		Me._libelle_16.TabIndex = 92
		Me._libelle_16.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_16
		'
		Me._unite_16.BackColor = System.Drawing.Color.Transparent
		Me._unite_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_16.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_16, CType(16, Short))
		Me._unite_16.Location = New System.Drawing.Point(468, 133)
		Me._unite_16.Name = "_unite_16"
		Me._unite_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_16.Size = New System.Drawing.Size(27, 17)
		Me._unite_16.TabIndex = 91
		Me._unite_16.Text = "+ + +"
		Me._unite_16.UseVisualStyleBackColor = False
		'
		'_libelle_15
		'
		Me._libelle_15.BackColor = System.Drawing.Color.Transparent
		Me._libelle_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_15.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_15.Location = New System.Drawing.Point(249, 115)
		Me._libelle_15.Name = "_libelle_15"
		Me._libelle_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_15.Size = New System.Drawing.Size(150, 13)
		Me._libelle_15.TabIndex = 90
		Me._libelle_15.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_15
		'
		Me._unite_15.BackColor = System.Drawing.Color.Transparent
		Me._unite_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_15.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_15, CType(15, Short))
		Me._unite_15.Location = New System.Drawing.Point(468, 110)
		Me._unite_15.Name = "_unite_15"
		Me._unite_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_15.Size = New System.Drawing.Size(27, 17)
		Me._unite_15.TabIndex = 89
		Me._unite_15.Text = "+ + +"
		Me._unite_15.UseVisualStyleBackColor = False
		'
		'_libelle_14
		'
		Me._libelle_14.BackColor = System.Drawing.Color.Transparent
		Me._libelle_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_14.Location = New System.Drawing.Point(249, 92)
		Me._libelle_14.Name = "_libelle_14"
		Me._libelle_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_14.Size = New System.Drawing.Size(150, 13)
		Me._libelle_14.TabIndex = 88
		Me._libelle_14.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_14
		'
		Me._unite_14.BackColor = System.Drawing.Color.Transparent
		Me._unite_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_14, CType(14, Short))
		Me._unite_14.Location = New System.Drawing.Point(468, 87)
		Me._unite_14.Name = "_unite_14"
		Me._unite_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_14.Size = New System.Drawing.Size(27, 17)
		Me._unite_14.TabIndex = 87
		Me._unite_14.Text = "+ + +"
		Me._unite_14.UseVisualStyleBackColor = False
		'
		'_libelle_13
		'
		Me._libelle_13.BackColor = System.Drawing.Color.Transparent
		Me._libelle_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_13.Location = New System.Drawing.Point(249, 69)
		Me._libelle_13.Name = "_libelle_13"
		Me._libelle_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_13.Size = New System.Drawing.Size(150, 13)
		Me._libelle_13.TabIndex = 86
		Me._libelle_13.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_13
		'
		Me._unite_13.BackColor = System.Drawing.Color.Transparent
		Me._unite_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_13, CType(13, Short))
		Me._unite_13.Location = New System.Drawing.Point(468, 64)
		Me._unite_13.Name = "_unite_13"
		Me._unite_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_13.Size = New System.Drawing.Size(27, 17)
		Me._unite_13.TabIndex = 85
		Me._unite_13.Text = "+ + +"
		Me._unite_13.UseVisualStyleBackColor = False
		'
		'_libelle_12
		'
		Me._libelle_12.BackColor = System.Drawing.Color.Transparent
		Me._libelle_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_12.Location = New System.Drawing.Point(249, 46)
		Me._libelle_12.Name = "_libelle_12"
		Me._libelle_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_12.Size = New System.Drawing.Size(150, 13)
		Me._libelle_12.TabIndex = 84
		Me._libelle_12.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_12
		'
		Me._unite_12.BackColor = System.Drawing.Color.Transparent
		Me._unite_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_12, CType(12, Short))
		Me._unite_12.Location = New System.Drawing.Point(468, 42)
		Me._unite_12.Name = "_unite_12"
		Me._unite_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_12.Size = New System.Drawing.Size(27, 19)
		Me._unite_12.TabIndex = 83
		Me._unite_12.Text = "+ + +"
		Me._unite_12.UseVisualStyleBackColor = False
		'
		'_libelle_11
		'
		Me._libelle_11.BackColor = System.Drawing.Color.Transparent
		Me._libelle_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_11.Location = New System.Drawing.Point(249, 23)
		Me._libelle_11.Name = "_libelle_11"
		Me._libelle_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_11.Size = New System.Drawing.Size(150, 13)
		Me._libelle_11.TabIndex = 82
		Me._libelle_11.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_11
		'
		Me._unite_11.BackColor = System.Drawing.Color.Transparent
		Me._unite_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_11, CType(11, Short))
		Me._unite_11.Location = New System.Drawing.Point(468, 19)
		Me._unite_11.Name = "_unite_11"
		Me._unite_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_11.Size = New System.Drawing.Size(27, 19)
		Me._unite_11.TabIndex = 81
		Me._unite_11.Text = "+ + +"
		Me._unite_11.UseVisualStyleBackColor = False
		'
		'_libelle_31
		'
		Me._libelle_31.BackColor = System.Drawing.Color.Transparent
		Me._libelle_31.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_31.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_31.Location = New System.Drawing.Point(496, 229)
		Me._libelle_31.Name = "_libelle_31"
		Me._libelle_31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_31.Size = New System.Drawing.Size(150, 13)
		Me._libelle_31.TabIndex = 80
		Me._libelle_31.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_31
		'
		Me._unite_31.BackColor = System.Drawing.Color.Transparent
		Me._unite_31.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_31.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_31, CType(31, Short))
		Me._unite_31.Location = New System.Drawing.Point(717, 224)
		Me._unite_31.Name = "_unite_31"
		Me._unite_31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_31.Size = New System.Drawing.Size(27, 17)
		Me._unite_31.TabIndex = 79
		Me._unite_31.Text = "+ + +"
		Me._unite_31.UseVisualStyleBackColor = False
		'
		'_libelle_30
		'
		Me._libelle_30.BackColor = System.Drawing.Color.Transparent
		Me._libelle_30.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_30.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_30.Location = New System.Drawing.Point(496, 206)
		Me._libelle_30.Name = "_libelle_30"
		Me._libelle_30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_30.Size = New System.Drawing.Size(150, 13)
		Me._libelle_30.TabIndex = 78
		Me._libelle_30.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_30
		'
		Me._unite_30.BackColor = System.Drawing.Color.Transparent
		Me._unite_30.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_30.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_30, CType(30, Short))
		Me._unite_30.Location = New System.Drawing.Point(717, 201)
		Me._unite_30.Name = "_unite_30"
		Me._unite_30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_30.Size = New System.Drawing.Size(27, 17)
		Me._unite_30.TabIndex = 77
		Me._unite_30.Text = "+ + +"
		Me._unite_30.UseVisualStyleBackColor = False
		'
		'_libelle_29
		'
		Me._libelle_29.BackColor = System.Drawing.Color.Transparent
		Me._libelle_29.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_29.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_29.Location = New System.Drawing.Point(496, 183)
		Me._libelle_29.Name = "_libelle_29"
		Me._libelle_29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_29.Size = New System.Drawing.Size(150, 13)
		Me._libelle_29.TabIndex = 76
		Me._libelle_29.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_29
		'
		Me._unite_29.BackColor = System.Drawing.Color.Transparent
		Me._unite_29.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_29.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_29, CType(29, Short))
		Me._unite_29.Location = New System.Drawing.Point(717, 178)
		Me._unite_29.Name = "_unite_29"
		Me._unite_29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_29.Size = New System.Drawing.Size(27, 17)
		Me._unite_29.TabIndex = 75
		Me._unite_29.Text = "+ + +"
		Me._unite_29.UseVisualStyleBackColor = False
		'
		'_libelle_28
		'
		Me._libelle_28.BackColor = System.Drawing.Color.Transparent
		Me._libelle_28.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_28.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_28.Location = New System.Drawing.Point(496, 160)
		Me._libelle_28.Name = "_libelle_28"
		Me._libelle_28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_28.Size = New System.Drawing.Size(150, 13)
		Me._libelle_28.TabIndex = 74
		Me._libelle_28.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_28
		'
		Me._unite_28.BackColor = System.Drawing.Color.Transparent
		Me._unite_28.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_28.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_28, CType(28, Short))
		Me._unite_28.Location = New System.Drawing.Point(717, 156)
		Me._unite_28.Name = "_unite_28"
		Me._unite_28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_28.Size = New System.Drawing.Size(27, 17)
		Me._unite_28.TabIndex = 73
		Me._unite_28.Text = "+ + +"
		Me._unite_28.UseVisualStyleBackColor = False
		'
		'_libelle_27
		'
		Me._libelle_27.BackColor = System.Drawing.Color.Transparent
		Me._libelle_27.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_27.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_27.Location = New System.Drawing.Point(496, 137)
		Me._libelle_27.Name = "_libelle_27"
		Me._libelle_27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_27.Size = New System.Drawing.Size(150, 13)
		Me._libelle_27.TabIndex = 72
		Me._libelle_27.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_27
		'
		Me._unite_27.BackColor = System.Drawing.Color.Transparent
		Me._unite_27.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_27.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_27, CType(27, Short))
		Me._unite_27.Location = New System.Drawing.Point(717, 133)
		Me._unite_27.Name = "_unite_27"
		Me._unite_27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_27.Size = New System.Drawing.Size(27, 17)
		Me._unite_27.TabIndex = 71
		Me._unite_27.Text = "+ + +"
		Me._unite_27.UseVisualStyleBackColor = False
		'
		'_libelle_26
		'
		Me._libelle_26.BackColor = System.Drawing.Color.Transparent
		Me._libelle_26.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_26.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_26.Location = New System.Drawing.Point(496, 115)
		Me._libelle_26.Name = "_libelle_26"
		Me._libelle_26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_26.Size = New System.Drawing.Size(150, 13)
		Me._libelle_26.TabIndex = 70
		Me._libelle_26.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_26
		'
		Me._unite_26.BackColor = System.Drawing.Color.Transparent
		Me._unite_26.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_26.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_26, CType(26, Short))
		Me._unite_26.Location = New System.Drawing.Point(717, 110)
		Me._unite_26.Name = "_unite_26"
		Me._unite_26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_26.Size = New System.Drawing.Size(27, 17)
		Me._unite_26.TabIndex = 69
		Me._unite_26.Text = "+ + +"
		Me._unite_26.UseVisualStyleBackColor = False
		'
		'_libelle_25
		'
		Me._libelle_25.BackColor = System.Drawing.Color.Transparent
		Me._libelle_25.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_25.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_25.Location = New System.Drawing.Point(496, 92)
		Me._libelle_25.Name = "_libelle_25"
		Me._libelle_25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_25.Size = New System.Drawing.Size(150, 13)
		Me._libelle_25.TabIndex = 68
		Me._libelle_25.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_25
		'
		Me._unite_25.BackColor = System.Drawing.Color.Transparent
		Me._unite_25.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_25.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_25, CType(25, Short))
		Me._unite_25.Location = New System.Drawing.Point(717, 87)
		Me._unite_25.Name = "_unite_25"
		Me._unite_25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_25.Size = New System.Drawing.Size(27, 17)
		Me._unite_25.TabIndex = 67
		Me._unite_25.Text = "+ + +"
		Me._unite_25.UseVisualStyleBackColor = False
		'
		'_libelle_24
		'
		Me._libelle_24.BackColor = System.Drawing.Color.Transparent
		Me._libelle_24.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_24.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_24.Location = New System.Drawing.Point(496, 69)
		Me._libelle_24.Name = "_libelle_24"
		Me._libelle_24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_24.Size = New System.Drawing.Size(150, 13)
		Me._libelle_24.TabIndex = 66
		Me._libelle_24.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_24
		'
		Me._unite_24.BackColor = System.Drawing.Color.Transparent
		Me._unite_24.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_24.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_24, CType(24, Short))
		Me._unite_24.Location = New System.Drawing.Point(717, 64)
		Me._unite_24.Name = "_unite_24"
		Me._unite_24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_24.Size = New System.Drawing.Size(27, 17)
		Me._unite_24.TabIndex = 65
		Me._unite_24.Text = "+ + +"
		Me._unite_24.UseVisualStyleBackColor = False
		'
		'_libelle_23
		'
		Me._libelle_23.BackColor = System.Drawing.Color.Transparent
		Me._libelle_23.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_23.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_23.Location = New System.Drawing.Point(496, 46)
		Me._libelle_23.Name = "_libelle_23"
		Me._libelle_23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_23.Size = New System.Drawing.Size(150, 13)
		Me._libelle_23.TabIndex = 64
		Me._libelle_23.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_23
		'
		Me._unite_23.BackColor = System.Drawing.Color.Transparent
		Me._unite_23.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_23.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_23, CType(23, Short))
		Me._unite_23.Location = New System.Drawing.Point(717, 42)
		Me._unite_23.Name = "_unite_23"
		Me._unite_23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_23.Size = New System.Drawing.Size(27, 19)
		Me._unite_23.TabIndex = 63
		Me._unite_23.Text = "+ + +"
		Me._unite_23.UseVisualStyleBackColor = False
		'
		'_libelle_22
		'
		Me._libelle_22.BackColor = System.Drawing.Color.Transparent
		Me._libelle_22.Cursor = System.Windows.Forms.Cursors.Default
		Me._libelle_22.ForeColor = System.Drawing.SystemColors.WindowText
		Me._libelle_22.Location = New System.Drawing.Point(496, 23)
		Me._libelle_22.Name = "_libelle_22"
		Me._libelle_22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._libelle_22.Size = New System.Drawing.Size(150, 13)
		Me._libelle_22.TabIndex = 62
		Me._libelle_22.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_unite_22
		'
		Me._unite_22.BackColor = System.Drawing.Color.Transparent
		Me._unite_22.Cursor = System.Windows.Forms.Cursors.Default
		Me._unite_22.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite.SetIndex(Me._unite_22, CType(22, Short))
		Me._unite_22.Location = New System.Drawing.Point(717, 19)
		Me._unite_22.Name = "_unite_22"
		Me._unite_22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._unite_22.Size = New System.Drawing.Size(27, 19)
		Me._unite_22.TabIndex = 61
		Me._unite_22.Text = "+ + +"
		Me._unite_22.UseVisualStyleBackColor = False
		'
		'protection
		'
		Me.protection.BackColor = System.Drawing.Color.Gray
		Me.protection.BackgroundImage = CType(resources.GetObject("protection.BackgroundImage"), System.Drawing.Image)
		Me.protection.Location = New System.Drawing.Point(655, 9)
		Me.protection.Name = "protection"
		Me.protection.Size = New System.Drawing.Size(33, 25)
		Me.protection.TabIndex = 1
		Me.protection.value = 0
		'
		'bouton_doc_precedent
		'
		Me.bouton_doc_precedent.Location = New System.Drawing.Point(623, 9)
		Me.bouton_doc_precedent.Name = "bouton_doc_precedent"
		Me.bouton_doc_precedent.Size = New System.Drawing.Size(33, 25)
		Me.bouton_doc_precedent.TabIndex = 49
		Me.bouton_doc_precedent.Text = "<"
		'
		'bouton_doc_debut
		'
		Me.bouton_doc_debut.Location = New System.Drawing.Point(590, 9)
		Me.bouton_doc_debut.Name = "bouton_doc_debut"
		Me.bouton_doc_debut.Size = New System.Drawing.Size(33, 25)
		Me.bouton_doc_debut.TabIndex = 48
		Me.bouton_doc_debut.Text = "<<"
		'
		'bouton_doc_suivant
		'
		Me.bouton_doc_suivant.Location = New System.Drawing.Point(688, 9)
		Me.bouton_doc_suivant.Name = "bouton_doc_suivant"
		Me.bouton_doc_suivant.Size = New System.Drawing.Size(33, 25)
		Me.bouton_doc_suivant.TabIndex = 50
		Me.bouton_doc_suivant.Text = ">"
		'
		'bouton_doc_fin
		'
		Me.bouton_doc_fin.Location = New System.Drawing.Point(721, 9)
		Me.bouton_doc_fin.Name = "bouton_doc_fin"
		Me.bouton_doc_fin.Size = New System.Drawing.Size(33, 25)
		Me.bouton_doc_fin.TabIndex = 51
		Me.bouton_doc_fin.Text = ">>"
		'
		'efface
		'
		Me.efface.Location = New System.Drawing.Point(390, 444)
		Me.efface.Name = "efface"
		Me.efface.Size = New System.Drawing.Size(113, 28)
		Me.efface.TabIndex = 55
		Me.efface.Text = "Supprimer"
		'
		'ajoute
		'
		Me.ajoute.Location = New System.Drawing.Point(137, 444)
		Me.ajoute.Name = "ajoute"
		Me.ajoute.Size = New System.Drawing.Size(113, 28)
		Me.ajoute.TabIndex = 53
		Me.ajoute.Text = "Ajouter"
		'
		'annule
		'
		Me.annule.Location = New System.Drawing.Point(10, 444)
		Me.annule.Name = "annule"
		Me.annule.Size = New System.Drawing.Size(113, 28)
		Me.annule.TabIndex = 52
		Me.annule.Text = "Annuler"
		'
		'imprime
		'
		Me.imprime.Location = New System.Drawing.Point(517, 444)
		Me.imprime.Name = "imprime"
		Me.imprime.Size = New System.Drawing.Size(113, 28)
		Me.imprime.TabIndex = 56
		Me.imprime.Text = "Imprimer"
		'
		'retour
		'
		Me.retour.Location = New System.Drawing.Point(643, 444)
		Me.retour.Name = "retour"
		Me.retour.Size = New System.Drawing.Size(113, 28)
		Me.retour.TabIndex = 57
		Me.retour.Text = "Retour"
		'
		'enregistre
		'
		Me.enregistre.Location = New System.Drawing.Point(263, 444)
		Me.enregistre.Name = "enregistre"
		Me.enregistre.Size = New System.Drawing.Size(113, 28)
		Me.enregistre.TabIndex = 54
		Me.enregistre.Text = "Enregistrer"
		'
		'b
		'
		Me.b.Location = New System.Drawing.Point(201, 417)
		Me.b.Name = "b"
		Me.b.Size = New System.Drawing.Size(80, 20)
		Me.b.TabIndex = 41
		'
		'bouton_page_debut
		'
		Me.bouton_page_debut.Location = New System.Drawing.Point(579, 417)
		Me.bouton_page_debut.Name = "bouton_page_debut"
		Me.bouton_page_debut.Size = New System.Drawing.Size(31, 20)
		Me.bouton_page_debut.TabIndex = 45
		Me.bouton_page_debut.Text = "<<"
		'
		'bouton_page_precedente
		'
		Me.bouton_page_precedente.Location = New System.Drawing.Point(609, 417)
		Me.bouton_page_precedente.Name = "bouton_page_precedente"
		Me.bouton_page_precedente.Size = New System.Drawing.Size(31, 20)
		Me.bouton_page_precedente.TabIndex = 46
		Me.bouton_page_precedente.Text = "<"
		'
		'bouton_page_suivante
		'
		Me.bouton_page_suivante.Location = New System.Drawing.Point(696, 417)
		Me.bouton_page_suivante.Name = "bouton_page_suivante"
		Me.bouton_page_suivante.Size = New System.Drawing.Size(31, 20)
		Me.bouton_page_suivante.TabIndex = 38
		Me.bouton_page_suivante.Text = ">"
		'
		'bouton_page_fin
		'
		Me.bouton_page_fin.Location = New System.Drawing.Point(725, 417)
		Me.bouton_page_fin.Name = "bouton_page_fin"
		Me.bouton_page_fin.Size = New System.Drawing.Size(31, 20)
		Me.bouton_page_fin.TabIndex = 47
		Me.bouton_page_fin.Text = ">>"
		'
		'courbe
		'
		Me.courbe.Location = New System.Drawing.Point(296, 417)
		Me.courbe.Name = "courbe"
		Me.courbe.Size = New System.Drawing.Size(80, 20)
		Me.courbe.TabIndex = 42
		Me.courbe.Text = "Anteriorités"
		'
		'duplic
		'
		Me.duplic.Location = New System.Drawing.Point(391, 417)
		Me.duplic.Name = "duplic"
		Me.duplic.Size = New System.Drawing.Size(80, 20)
		Me.duplic.TabIndex = 43
		Me.duplic.Text = "Duplication "
		'
		'synthese
		'
		Me.synthese.Location = New System.Drawing.Point(486, 417)
		Me.synthese.Name = "synthese"
		Me.synthese.Size = New System.Drawing.Size(80, 20)
		Me.synthese.TabIndex = 44
		'
		'b_variable
		'
		Me.b_variable.Location = New System.Drawing.Point(106, 417)
		Me.b_variable.Name = "b_variable"
		Me.b_variable.Size = New System.Drawing.Size(80, 20)
		Me.b_variable.TabIndex = 40
		Me.b_variable.Text = "Création Item"
		'
		'label_page
		'
		Me.label_page.Location = New System.Drawing.Point(639, 417)
		Me.label_page.Name = "label_page"
		Me.label_page.Size = New System.Drawing.Size(58, 20)
		Me.label_page.TabIndex = 121
		Me.label_page.Text = "Pages"
		'
		'ContextMenuStrip1
		'
		Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.UnitéSuivanteToolStripMenuItem, Me.DefinirCommeUnitePrefereeToolStripMenuItem})
		Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
		Me.ContextMenuStrip1.Size = New System.Drawing.Size(233, 48)
		'
		'UnitéSuivanteToolStripMenuItem
		'
		Me.UnitéSuivanteToolStripMenuItem.Name = "UnitéSuivanteToolStripMenuItem"
		Me.UnitéSuivanteToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
		Me.UnitéSuivanteToolStripMenuItem.Text = "Unité Suivante"
		'
		'DefinirCommeUnitePrefereeToolStripMenuItem
		'
		Me.DefinirCommeUnitePrefereeToolStripMenuItem.Name = "DefinirCommeUnitePrefereeToolStripMenuItem"
		Me.DefinirCommeUnitePrefereeToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
		Me.DefinirCommeUnitePrefereeToolStripMenuItem.Text = "Définir Comme Unité Préferée"
		'
		'frmbio
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(792, 519)
		Me.ControlBox = False
		Me.Controls.Add(Me.lmessage)
		Me.Controls.Add(Me.tout)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(2, 139)
		Me.Name = "frmbio"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "Résultats de Biologie"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.lmessage.ResumeLayout(False)
		Me.lmessage.PerformLayout()
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tout.ResumeLayout(False)
		Me.tout.PerformLayout()
		CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
		Me._x_3.ResumeLayout(False)
		Me._x_3.PerformLayout()
		Me.x_resultats.ResumeLayout(False)
		Me.x_resultats.PerformLayout()
		CType(Me.saisie, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.unite, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.y, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ContextMenuStrip1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub 
#End Region 
End Class
