Partial Class frmmaquette
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmmaquette))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tout = New System.Windows.Forms.GroupBox()
        Me.t_aide = New System.Windows.Forms.PictureBox()
        Me._x_1 = New System.Windows.Forms.GroupBox()
        Me._saisie_35 = New System.Windows.Forms.ComboBox()
        Me._saisie_34 = New System.Windows.Forms.ComboBox()
        Me._saisie_33 = New System.Windows.Forms.ComboBox()
        Me._saisie_32 = New System.Windows.Forms.ComboBox()
        Me._saisie_31 = New System.Windows.Forms.ComboBox()
        Me._saisie_30 = New System.Windows.Forms.ComboBox()
        Me._saisie_29 = New System.Windows.Forms.ComboBox()
        Me._saisie_28 = New System.Windows.Forms.ComboBox()
        Me._saisie_27 = New System.Windows.Forms.ComboBox()
        Me._saisie_26 = New System.Windows.Forms.ComboBox()
        Me._saisie_25 = New System.Windows.Forms.ComboBox()
        Me._saisie_24 = New System.Windows.Forms.ComboBox()
        Me._saisie_23 = New System.Windows.Forms.ComboBox()
        Me._saisie_22 = New System.Windows.Forms.ComboBox()
        Me._saisie_21 = New System.Windows.Forms.ComboBox()
        Me._saisie_20 = New System.Windows.Forms.ComboBox()
        Me._saisie_19 = New System.Windows.Forms.ComboBox()
        Me._saisie_18 = New System.Windows.Forms.ComboBox()
        Me._saisie_17 = New System.Windows.Forms.ComboBox()
        Me._saisie_16 = New System.Windows.Forms.ComboBox()
        Me._saisie_15 = New System.Windows.Forms.ComboBox()
        Me._saisie_14 = New System.Windows.Forms.ComboBox()
        Me._saisie_13 = New System.Windows.Forms.ComboBox()
        Me._saisie_12 = New System.Windows.Forms.ComboBox()
        Me._saisie_11 = New System.Windows.Forms.ComboBox()
        Me._saisie_10 = New System.Windows.Forms.ComboBox()
        Me._saisie_9 = New System.Windows.Forms.ComboBox()
        Me._libelle_35 = New System.Windows.Forms.Label()
        Me._libelle_34 = New System.Windows.Forms.Label()
        Me._libelle_33 = New System.Windows.Forms.Label()
        Me._libelle_32 = New System.Windows.Forms.Label()
        Me._libelle_31 = New System.Windows.Forms.Label()
        Me._libelle_30 = New System.Windows.Forms.Label()
        Me._libelle_29 = New System.Windows.Forms.Label()
        Me._libelle_28 = New System.Windows.Forms.Label()
        Me._libelle_27 = New System.Windows.Forms.Label()
        Me._libelle_26 = New System.Windows.Forms.Label()
        Me._libelle_25 = New System.Windows.Forms.Label()
        Me._libelle_24 = New System.Windows.Forms.Label()
        Me._libelle_23 = New System.Windows.Forms.Label()
        Me._libelle_22 = New System.Windows.Forms.Label()
        Me._libelle_21 = New System.Windows.Forms.Label()
        Me._libelle_20 = New System.Windows.Forms.Label()
        Me._libelle_9 = New System.Windows.Forms.Label()
        Me._libelle_19 = New System.Windows.Forms.Label()
        Me._libelle_18 = New System.Windows.Forms.Label()
        Me._libelle_17 = New System.Windows.Forms.Label()
        Me._libelle_16 = New System.Windows.Forms.Label()
        Me._libelle_15 = New System.Windows.Forms.Label()
        Me._libelle_14 = New System.Windows.Forms.Label()
        Me._libelle_13 = New System.Windows.Forms.Label()
        Me._libelle_12 = New System.Windows.Forms.Label()
        Me._libelle_11 = New System.Windows.Forms.Label()
        Me._libelle_10 = New System.Windows.Forms.Label()
        Me._x_2 = New System.Windows.Forms.GroupBox()
        Me.cfeuillet = New System.Windows.Forms.ComboBox()
        Me.cnom = New System.Windows.Forms.ComboBox()
        Me.nb_feuillets = New System.Windows.Forms.Label()
        Me._tete_0 = New System.Windows.Forms.PictureBox()
        Me._y_0 = New System.Windows.Forms.Label()
        Me.label_nb_feuillets = New System.Windows.Forms.Label()
        Me._tete_1 = New System.Windows.Forms.PictureBox()
        Me._tete_2 = New System.Windows.Forms.PictureBox()
        Me._x_3 = New System.Windows.Forms.GroupBox()
        Me._saisie_8 = New System.Windows.Forms.ComboBox()
        Me._saisie_7 = New System.Windows.Forms.ComboBox()
        Me._saisie_6 = New System.Windows.Forms.ComboBox()
        Me._saisie_5 = New System.Windows.Forms.ComboBox()
        Me._saisie_4 = New System.Windows.Forms.ComboBox()
        Me._saisie_3 = New System.Windows.Forms.ComboBox()
        Me._saisie_2 = New System.Windows.Forms.ComboBox()
        Me._saisie_1 = New System.Windows.Forms.ComboBox()
        Me._saisie_0 = New System.Windows.Forms.ComboBox()
        Me.com_dossier = New System.Windows.Forms.TextBox()
        Me._libelle_8 = New System.Windows.Forms.Label()
        Me._libelle_7 = New System.Windows.Forms.Label()
        Me._libelle_6 = New System.Windows.Forms.Label()
        Me._libelle_5 = New System.Windows.Forms.Label()
        Me._libelle_4 = New System.Windows.Forms.Label()
        Me._libelle_3 = New System.Windows.Forms.Label()
        Me._libelle_2 = New System.Windows.Forms.Label()
        Me._libelle_1 = New System.Windows.Forms.Label()
        Me._libelle_0 = New System.Windows.Forms.Label()
        Me.enregistre = New System.Windows.Forms.Button()
        Me.retour = New System.Windows.Forms.Button()
        Me.imprime = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.ajoute = New System.Windows.Forms.Button()
        Me.efface = New System.Windows.Forms.Button()
        Me.ajoute_feuillet = New System.Windows.Forms.Button()
        Me.efface_feuillet = New System.Windows.Forms.Button()
        Me.administration = New System.Windows.Forms.Button()
        Me.courbe = New System.Windows.Forms.Button()
        Me.duplic_feuillet = New System.Windows.Forms.Button()
        Me.synthese = New System.Windows.Forms.Button()
        Me.label_page = New System.Windows.Forms.Button()
        Me.page_fin = New System.Windows.Forms.Button()
        Me.page_debut = New System.Windows.Forms.Button()
        Me.page_precedente = New System.Windows.Forms.Button()
        Me.page_suivante = New System.Windows.Forms.Button()
        Me.label_feuillet = New System.Windows.Forms.Button()
        Me.feuillet_fin = New System.Windows.Forms.Button()
        Me.feuillet_debut = New System.Windows.Forms.Button()
        Me.feuillet_precedent = New System.Windows.Forms.Button()
        Me.feuillet_suivant = New System.Windows.Forms.Button()
        Me.libelle = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.saisie = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.tete = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(Me.components)
        Me.y = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.tout.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._x_1.SuspendLayout()
        Me._x_2.SuspendLayout()
        CType(Me._tete_0, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._tete_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me._tete_2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._x_3.SuspendLayout()
        CType(Me.libelle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.saisie, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tete, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.y, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me._x_1)
        Me.tout.Controls.Add(Me._x_2)
        Me.tout.Controls.Add(Me._x_3)
        Me.tout.Controls.Add(Me.enregistre)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.imprime)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.Controls.Add(Me.ajoute_feuillet)
        Me.tout.Controls.Add(Me.efface_feuillet)
        Me.tout.Controls.Add(Me.administration)
        Me.tout.Controls.Add(Me.courbe)
        Me.tout.Controls.Add(Me.duplic_feuillet)
        Me.tout.Controls.Add(Me.synthese)
        Me.tout.Controls.Add(Me.label_page)
        Me.tout.Controls.Add(Me.page_fin)
        Me.tout.Controls.Add(Me.page_debut)
        Me.tout.Controls.Add(Me.page_precedente)
        Me.tout.Controls.Add(Me.page_suivante)
        Me.tout.Controls.Add(Me.label_feuillet)
        Me.tout.Controls.Add(Me.feuillet_fin)
        Me.tout.Controls.Add(Me.feuillet_debut)
        Me.tout.Controls.Add(Me.feuillet_precedent)
        Me.tout.Controls.Add(Me.feuillet_suivant)
        Me.tout.Location = New System.Drawing.Point(17, 8)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(767, 480)
        Me.tout.TabIndex = 59
        Me.tout.TabStop = False
        Me.tout.Visible = False
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(88, 154)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 104
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        '_x_1
        '
        Me._x_1.Controls.Add(Me._saisie_35)
        Me._x_1.Controls.Add(Me._saisie_34)
        Me._x_1.Controls.Add(Me._saisie_33)
        Me._x_1.Controls.Add(Me._saisie_32)
        Me._x_1.Controls.Add(Me._saisie_31)
        Me._x_1.Controls.Add(Me._saisie_30)
        Me._x_1.Controls.Add(Me._saisie_29)
        Me._x_1.Controls.Add(Me._saisie_28)
        Me._x_1.Controls.Add(Me._saisie_27)
        Me._x_1.Controls.Add(Me._saisie_26)
        Me._x_1.Controls.Add(Me._saisie_25)
        Me._x_1.Controls.Add(Me._saisie_24)
        Me._x_1.Controls.Add(Me._saisie_23)
        Me._x_1.Controls.Add(Me._saisie_22)
        Me._x_1.Controls.Add(Me._saisie_21)
        Me._x_1.Controls.Add(Me._saisie_20)
        Me._x_1.Controls.Add(Me._saisie_19)
        Me._x_1.Controls.Add(Me._saisie_18)
        Me._x_1.Controls.Add(Me._saisie_17)
        Me._x_1.Controls.Add(Me._saisie_16)
        Me._x_1.Controls.Add(Me._saisie_15)
        Me._x_1.Controls.Add(Me._saisie_14)
        Me._x_1.Controls.Add(Me._saisie_13)
        Me._x_1.Controls.Add(Me._saisie_12)
        Me._x_1.Controls.Add(Me._saisie_11)
        Me._x_1.Controls.Add(Me._saisie_10)
        Me._x_1.Controls.Add(Me._saisie_9)
        Me._x_1.Controls.Add(Me._libelle_35)
        Me._x_1.Controls.Add(Me._libelle_34)
        Me._x_1.Controls.Add(Me._libelle_33)
        Me._x_1.Controls.Add(Me._libelle_32)
        Me._x_1.Controls.Add(Me._libelle_31)
        Me._x_1.Controls.Add(Me._libelle_30)
        Me._x_1.Controls.Add(Me._libelle_29)
        Me._x_1.Controls.Add(Me._libelle_28)
        Me._x_1.Controls.Add(Me._libelle_27)
        Me._x_1.Controls.Add(Me._libelle_26)
        Me._x_1.Controls.Add(Me._libelle_25)
        Me._x_1.Controls.Add(Me._libelle_24)
        Me._x_1.Controls.Add(Me._libelle_23)
        Me._x_1.Controls.Add(Me._libelle_22)
        Me._x_1.Controls.Add(Me._libelle_21)
        Me._x_1.Controls.Add(Me._libelle_20)
        Me._x_1.Controls.Add(Me._libelle_9)
        Me._x_1.Controls.Add(Me._libelle_19)
        Me._x_1.Controls.Add(Me._libelle_18)
        Me._x_1.Controls.Add(Me._libelle_17)
        Me._x_1.Controls.Add(Me._libelle_16)
        Me._x_1.Controls.Add(Me._libelle_15)
        Me._x_1.Controls.Add(Me._libelle_14)
        Me._x_1.Controls.Add(Me._libelle_13)
        Me._x_1.Controls.Add(Me._libelle_12)
        Me._x_1.Controls.Add(Me._libelle_11)
        Me._x_1.Controls.Add(Me._libelle_10)
        Me._x_1.Location = New System.Drawing.Point(8, 164)
        Me._x_1.Name = "_x_1"
        Me._x_1.Size = New System.Drawing.Size(750, 244)
        Me._x_1.TabIndex = 61
        Me._x_1.TabStop = False
        Me._x_1.Text = "Informations propres au feuillet du jour"
        '
        '_saisie_35
        '
        Me._saisie_35.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_35.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_35.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_35, CType(35, Short))
        Me._saisie_35.Location = New System.Drawing.Point(620, 214)
        Me._saisie_35.Name = "_saisie_35"
        Me._saisie_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_35.Size = New System.Drawing.Size(120, 21)
        Me._saisie_35.TabIndex = 38
        '
        '_saisie_34
        '
        Me._saisie_34.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_34.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_34.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_34.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_34, CType(34, Short))
        Me._saisie_34.Location = New System.Drawing.Point(620, 188)
        Me._saisie_34.Name = "_saisie_34"
        Me._saisie_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_34.Size = New System.Drawing.Size(120, 21)
        Me._saisie_34.TabIndex = 37
        '
        '_saisie_33
        '
        Me._saisie_33.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_33.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_33.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_33, CType(33, Short))
        Me._saisie_33.Location = New System.Drawing.Point(620, 164)
        Me._saisie_33.Name = "_saisie_33"
        Me._saisie_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_33.Size = New System.Drawing.Size(120, 21)
        Me._saisie_33.TabIndex = nb_var_page_0
        '
        '_saisie_32
        '
        Me._saisie_32.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_32.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_32.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_32, CType(32, Short))
        Me._saisie_32.Location = New System.Drawing.Point(620, 140)
        Me._saisie_32.Name = "_saisie_32"
        Me._saisie_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_32.Size = New System.Drawing.Size(120, 21)
        Me._saisie_32.TabIndex = 35
        '
        '_saisie_31
        '
        Me._saisie_31.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_31.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_31.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_31, CType(31, Short))
        Me._saisie_31.Location = New System.Drawing.Point(620, 116)
        Me._saisie_31.Name = "_saisie_31"
        Me._saisie_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_31.Size = New System.Drawing.Size(120, 21)
        Me._saisie_31.TabIndex = 34
        '
        '_saisie_30
        '
        Me._saisie_30.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_30.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_30.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_30, CType(30, Short))
        Me._saisie_30.Location = New System.Drawing.Point(620, 91)
        Me._saisie_30.Name = "_saisie_30"
        Me._saisie_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_30.Size = New System.Drawing.Size(120, 21)
        Me._saisie_30.TabIndex = 33
        '
        '_saisie_29
        '
        Me._saisie_29.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_29.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_29.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_29.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_29, CType(29, Short))
        Me._saisie_29.Location = New System.Drawing.Point(620, 67)
        Me._saisie_29.Name = "_saisie_29"
        Me._saisie_29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_29.Size = New System.Drawing.Size(120, 21)
        Me._saisie_29.TabIndex = 32
        '
        '_saisie_28
        '
        Me._saisie_28.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_28.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_28.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_28, CType(28, Short))
        Me._saisie_28.Location = New System.Drawing.Point(620, 44)
        Me._saisie_28.Name = "_saisie_28"
        Me._saisie_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_28.Size = New System.Drawing.Size(120, 21)
        Me._saisie_28.TabIndex = 31
        '
        '_saisie_27
        '
        Me._saisie_27.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_27.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_27.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_27, CType(27, Short))
        Me._saisie_27.Location = New System.Drawing.Point(620, 20)
        Me._saisie_27.Name = "_saisie_27"
        Me._saisie_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_27.Size = New System.Drawing.Size(120, 21)
        Me._saisie_27.TabIndex = 30
        '
        '_saisie_26
        '
        Me._saisie_26.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_26.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_26.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_26, CType(26, Short))
        Me._saisie_26.Location = New System.Drawing.Point(376, 214)
        Me._saisie_26.Name = "_saisie_26"
        Me._saisie_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_26.Size = New System.Drawing.Size(120, 21)
        Me._saisie_26.TabIndex = 29
        '
        '_saisie_25
        '
        Me._saisie_25.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_25.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_25.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_25, CType(25, Short))
        Me._saisie_25.Location = New System.Drawing.Point(376, 188)
        Me._saisie_25.Name = "_saisie_25"
        Me._saisie_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_25.Size = New System.Drawing.Size(120, 21)
        Me._saisie_25.TabIndex = 28
        '
        '_saisie_24
        '
        Me._saisie_24.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_24.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_24.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_24, CType(24, Short))
        Me._saisie_24.Location = New System.Drawing.Point(376, 164)
        Me._saisie_24.Name = "_saisie_24"
        Me._saisie_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_24.Size = New System.Drawing.Size(120, 21)
        Me._saisie_24.TabIndex = 27
        '
        '_saisie_23
        '
        Me._saisie_23.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_23.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_23.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_23, CType(23, Short))
        Me._saisie_23.Location = New System.Drawing.Point(376, 140)
        Me._saisie_23.Name = "_saisie_23"
        Me._saisie_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_23.Size = New System.Drawing.Size(120, 21)
        Me._saisie_23.TabIndex = 26
        '
        '_saisie_22
        '
        Me._saisie_22.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_22.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_22.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_22, CType(22, Short))
        Me._saisie_22.Location = New System.Drawing.Point(376, 116)
        Me._saisie_22.Name = "_saisie_22"
        Me._saisie_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_22.Size = New System.Drawing.Size(120, 21)
        Me._saisie_22.TabIndex = 25
        '
        '_saisie_21
        '
        Me._saisie_21.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_21.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_21.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_21, CType(21, Short))
        Me._saisie_21.Location = New System.Drawing.Point(376, 91)
        Me._saisie_21.Name = "_saisie_21"
        Me._saisie_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_21.Size = New System.Drawing.Size(120, 21)
        Me._saisie_21.TabIndex = 24
        '
        '_saisie_20
        '
        Me._saisie_20.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_20.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_20.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_20, CType(20, Short))
        Me._saisie_20.Location = New System.Drawing.Point(376, 67)
        Me._saisie_20.Name = "_saisie_20"
        Me._saisie_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_20.Size = New System.Drawing.Size(120, 21)
        Me._saisie_20.TabIndex = 23
        '
        '_saisie_19
        '
        Me._saisie_19.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_19.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_19.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_19, CType(19, Short))
        Me._saisie_19.Location = New System.Drawing.Point(377, 44)
        Me._saisie_19.Name = "_saisie_19"
        Me._saisie_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_19.Size = New System.Drawing.Size(120, 21)
        Me._saisie_19.TabIndex = 22
        '
        '_saisie_18
        '
        Me._saisie_18.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_18.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_18.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_18, CType(18, Short))
        Me._saisie_18.Location = New System.Drawing.Point(377, 20)
        Me._saisie_18.Name = "_saisie_18"
        Me._saisie_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_18.Size = New System.Drawing.Size(120, 21)
        Me._saisie_18.TabIndex = 21
        '
        '_saisie_17
        '
        Me._saisie_17.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_17.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_17.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_17, CType(17, Short))
        Me._saisie_17.Location = New System.Drawing.Point(127, 214)
        Me._saisie_17.Name = "_saisie_17"
        Me._saisie_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_17.Size = New System.Drawing.Size(120, 21)
        Me._saisie_17.TabIndex = 20
        '
        '_saisie_16
        '
        Me._saisie_16.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_16.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_16.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_16, CType(16, Short))
        Me._saisie_16.Location = New System.Drawing.Point(127, 188)
        Me._saisie_16.Name = "_saisie_16"
        Me._saisie_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_16.Size = New System.Drawing.Size(120, 21)
        Me._saisie_16.TabIndex = 19
        '
        '_saisie_15
        '
        Me._saisie_15.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_15.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_15.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_15, CType(15, Short))
        Me._saisie_15.Location = New System.Drawing.Point(127, 164)
        Me._saisie_15.Name = "_saisie_15"
        Me._saisie_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_15.Size = New System.Drawing.Size(120, 21)
        Me._saisie_15.TabIndex = 18
        '
        '_saisie_14
        '
        Me._saisie_14.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_14.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_14.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_14, CType(14, Short))
        Me._saisie_14.Location = New System.Drawing.Point(127, 140)
        Me._saisie_14.Name = "_saisie_14"
        Me._saisie_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_14.Size = New System.Drawing.Size(120, 21)
        Me._saisie_14.TabIndex = 17
        '
        '_saisie_13
        '
        Me._saisie_13.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_13.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_13.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_13, CType(13, Short))
        Me._saisie_13.Location = New System.Drawing.Point(127, 116)
        Me._saisie_13.Name = "_saisie_13"
        Me._saisie_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_13.Size = New System.Drawing.Size(120, 21)
        Me._saisie_13.TabIndex = 16
        '
        '_saisie_12
        '
        Me._saisie_12.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_12.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_12.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_12, CType(12, Short))
        Me._saisie_12.Location = New System.Drawing.Point(127, 91)
        Me._saisie_12.Name = "_saisie_12"
        Me._saisie_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_12.Size = New System.Drawing.Size(120, 21)
        Me._saisie_12.TabIndex = 15
        '
        '_saisie_11
        '
        Me._saisie_11.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_11.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_11.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_11, CType(11, Short))
        Me._saisie_11.Location = New System.Drawing.Point(127, 67)
        Me._saisie_11.Name = "_saisie_11"
        Me._saisie_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_11.Size = New System.Drawing.Size(120, 21)
        Me._saisie_11.TabIndex = 14
        '
        '_saisie_10
        '
        Me._saisie_10.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_10.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_10, CType(10, Short))
        Me._saisie_10.Location = New System.Drawing.Point(127, 44)
        Me._saisie_10.Name = "_saisie_10"
        Me._saisie_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_10.Size = New System.Drawing.Size(120, 21)
        Me._saisie_10.TabIndex = 13
        '
        '_saisie_9
        '
        Me._saisie_9.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_9.ForeColor = System.Drawing.Color.Black
        Me.saisie.SetIndex(Me._saisie_9, CType(9, Short))
        Me._saisie_9.Location = New System.Drawing.Point(127, 20)
        Me._saisie_9.Name = "_saisie_9"
        Me._saisie_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_9.Size = New System.Drawing.Size(120, 21)
        Me._saisie_9.TabIndex = 12
        '
        '_libelle_35
        '
        Me._libelle_35.BackColor = System.Drawing.Color.Transparent
        Me._libelle_35.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_35.ForeColor = System.Drawing.Color.Black
        Me.libelle.SetIndex(Me._libelle_35, CType(35, Short))
        Me._libelle_35.Location = New System.Drawing.Point(504, 215)
        Me._libelle_35.Name = "_libelle_35"
        Me._libelle_35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_35.Size = New System.Drawing.Size(113, 17)
        Me._libelle_35.TabIndex = 97
        Me._libelle_35.Text = "+ + + +"
        Me._libelle_35.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_34
        '
        Me._libelle_34.BackColor = System.Drawing.Color.Transparent
        Me._libelle_34.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_34.ForeColor = System.Drawing.Color.Black
        Me.libelle.SetIndex(Me._libelle_34, CType(34, Short))
        Me._libelle_34.Location = New System.Drawing.Point(504, 190)
        Me._libelle_34.Name = "_libelle_34"
        Me._libelle_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_34.Size = New System.Drawing.Size(113, 17)
        Me._libelle_34.TabIndex = 96
        Me._libelle_34.Text = "+ + + +"
        Me._libelle_34.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_33
        '
        Me._libelle_33.BackColor = System.Drawing.Color.Transparent
        Me._libelle_33.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_33.ForeColor = System.Drawing.Color.Black
        Me.libelle.SetIndex(Me._libelle_33, CType(33, Short))
        Me._libelle_33.Location = New System.Drawing.Point(504, 166)
        Me._libelle_33.Name = "_libelle_33"
        Me._libelle_33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_33.Size = New System.Drawing.Size(113, 17)
        Me._libelle_33.TabIndex = 95
        Me._libelle_33.Text = "+ + + +"
        Me._libelle_33.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_32
        '
        Me._libelle_32.BackColor = System.Drawing.Color.Transparent
        Me._libelle_32.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_32.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_32, CType(32, Short))
        Me._libelle_32.Location = New System.Drawing.Point(504, 142)
        Me._libelle_32.Name = "_libelle_32"
        Me._libelle_32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_32.Size = New System.Drawing.Size(113, 17)
        Me._libelle_32.TabIndex = 94
        Me._libelle_32.Text = "+ + + +"
        Me._libelle_32.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_31
        '
        Me._libelle_31.BackColor = System.Drawing.Color.Transparent
        Me._libelle_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_31.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_31, CType(31, Short))
        Me._libelle_31.Location = New System.Drawing.Point(504, 117)
        Me._libelle_31.Name = "_libelle_31"
        Me._libelle_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_31.Size = New System.Drawing.Size(113, 17)
        Me._libelle_31.TabIndex = 93
        Me._libelle_31.Text = "+ + + +"
        Me._libelle_31.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_30
        '
        Me._libelle_30.BackColor = System.Drawing.Color.Transparent
        Me._libelle_30.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_30.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_30, CType(30, Short))
        Me._libelle_30.Location = New System.Drawing.Point(504, 93)
        Me._libelle_30.Name = "_libelle_30"
        Me._libelle_30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_30.Size = New System.Drawing.Size(113, 17)
        Me._libelle_30.TabIndex = 92
        Me._libelle_30.Text = "+ + + +"
        Me._libelle_30.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_29
        '
        Me._libelle_29.BackColor = System.Drawing.Color.Transparent
        Me._libelle_29.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_29.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_29, CType(29, Short))
        Me._libelle_29.Location = New System.Drawing.Point(504, 69)
        Me._libelle_29.Name = "_libelle_29"
        Me._libelle_29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_29.Size = New System.Drawing.Size(113, 17)
        Me._libelle_29.TabIndex = 91
        Me._libelle_29.Text = "+ + + +"
        Me._libelle_29.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_28
        '
        Me._libelle_28.BackColor = System.Drawing.Color.Transparent
        Me._libelle_28.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_28.ForeColor = System.Drawing.Color.Black
        Me.libelle.SetIndex(Me._libelle_28, CType(28, Short))
        Me._libelle_28.Location = New System.Drawing.Point(504, 46)
        Me._libelle_28.Name = "_libelle_28"
        Me._libelle_28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_28.Size = New System.Drawing.Size(113, 17)
        Me._libelle_28.TabIndex = nb_var_total
        Me._libelle_28.Text = "+ + + +"
        Me._libelle_28.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_27
        '
        Me._libelle_27.BackColor = System.Drawing.Color.Transparent
        Me._libelle_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_27.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_27, CType(27, Short))
        Me._libelle_27.Location = New System.Drawing.Point(504, 22)
        Me._libelle_27.Name = "_libelle_27"
        Me._libelle_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_27.Size = New System.Drawing.Size(113, 17)
        Me._libelle_27.TabIndex = 89
        Me._libelle_27.Text = "+ + + +"
        Me._libelle_27.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_26
        '
        Me._libelle_26.BackColor = System.Drawing.Color.Transparent
        Me._libelle_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_26.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_26, CType(26, Short))
        Me._libelle_26.Location = New System.Drawing.Point(260, 215)
        Me._libelle_26.Name = "_libelle_26"
        Me._libelle_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_26.Size = New System.Drawing.Size(113, 17)
        Me._libelle_26.TabIndex = 88
        Me._libelle_26.Text = "+ + + +"
        Me._libelle_26.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_25
        '
        Me._libelle_25.BackColor = System.Drawing.Color.Transparent
        Me._libelle_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_25.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_25, CType(25, Short))
        Me._libelle_25.Location = New System.Drawing.Point(260, 190)
        Me._libelle_25.Name = "_libelle_25"
        Me._libelle_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_25.Size = New System.Drawing.Size(113, 17)
        Me._libelle_25.TabIndex = 87
        Me._libelle_25.Text = "+ + + +"
        Me._libelle_25.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_24
        '
        Me._libelle_24.BackColor = System.Drawing.Color.Transparent
        Me._libelle_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_24.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_24, CType(24, Short))
        Me._libelle_24.Location = New System.Drawing.Point(260, 166)
        Me._libelle_24.Name = "_libelle_24"
        Me._libelle_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_24.Size = New System.Drawing.Size(113, 17)
        Me._libelle_24.TabIndex = 86
        Me._libelle_24.Text = "+ + + +"
        Me._libelle_24.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_23
        '
        Me._libelle_23.BackColor = System.Drawing.Color.Transparent
        Me._libelle_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_23.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_23, CType(23, Short))
        Me._libelle_23.Location = New System.Drawing.Point(260, 142)
        Me._libelle_23.Name = "_libelle_23"
        Me._libelle_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_23.Size = New System.Drawing.Size(113, 17)
        Me._libelle_23.TabIndex = 85
        Me._libelle_23.Text = "+ + + +"
        Me._libelle_23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_22
        '
        Me._libelle_22.BackColor = System.Drawing.Color.Transparent
        Me._libelle_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_22.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_22, CType(22, Short))
        Me._libelle_22.Location = New System.Drawing.Point(260, 117)
        Me._libelle_22.Name = "_libelle_22"
        Me._libelle_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_22.Size = New System.Drawing.Size(113, 17)
        Me._libelle_22.TabIndex = 84
        Me._libelle_22.Text = "+ + + +"
        Me._libelle_22.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_21
        '
        Me._libelle_21.BackColor = System.Drawing.Color.Transparent
        Me._libelle_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_21.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_21, CType(21, Short))
        Me._libelle_21.Location = New System.Drawing.Point(260, 93)
        Me._libelle_21.Name = "_libelle_21"
        Me._libelle_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_21.Size = New System.Drawing.Size(113, 17)
        Me._libelle_21.TabIndex = 83
        Me._libelle_21.Text = "+ + + +"
        Me._libelle_21.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_20
        '
        Me._libelle_20.BackColor = System.Drawing.Color.Transparent
        Me._libelle_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_20.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_20, CType(20, Short))
        Me._libelle_20.Location = New System.Drawing.Point(260, 69)
        Me._libelle_20.Name = "_libelle_20"
        Me._libelle_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_20.Size = New System.Drawing.Size(113, 17)
        Me._libelle_20.TabIndex = 82
        Me._libelle_20.Text = "+ + + +"
        Me._libelle_20.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_9
        '
        Me._libelle_9.BackColor = System.Drawing.Color.Transparent
        Me._libelle_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_9, CType(9, Short))
        Me._libelle_9.Location = New System.Drawing.Point(10, 22)
        Me._libelle_9.Name = "_libelle_9"
        Me._libelle_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_9.Size = New System.Drawing.Size(113, 17)
        Me._libelle_9.TabIndex = 81
        Me._libelle_9.Text = "+ + + +"
        Me._libelle_9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_19
        '
        Me._libelle_19.BackColor = System.Drawing.Color.Transparent
        Me._libelle_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_19.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_19, CType(19, Short))
        Me._libelle_19.Location = New System.Drawing.Point(260, 46)
        Me._libelle_19.Name = "_libelle_19"
        Me._libelle_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_19.Size = New System.Drawing.Size(113, 17)
        Me._libelle_19.TabIndex = 80
        Me._libelle_19.Text = "+ + + +"
        Me._libelle_19.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_18
        '
        Me._libelle_18.BackColor = System.Drawing.Color.Transparent
        Me._libelle_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_18.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_18, CType(18, Short))
        Me._libelle_18.Location = New System.Drawing.Point(260, 22)
        Me._libelle_18.Name = "_libelle_18"
        Me._libelle_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_18.Size = New System.Drawing.Size(113, 17)
        Me._libelle_18.TabIndex = 71
        Me._libelle_18.Text = "+ + + +"
        Me._libelle_18.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_17
        '
        Me._libelle_17.BackColor = System.Drawing.Color.Transparent
        Me._libelle_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_17, CType(17, Short))
        Me._libelle_17.Location = New System.Drawing.Point(10, 215)
        Me._libelle_17.Name = "_libelle_17"
        Me._libelle_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_17.Size = New System.Drawing.Size(113, 17)
        Me._libelle_17.TabIndex = 72
        Me._libelle_17.Text = "+ + + +"
        Me._libelle_17.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_16
        '
        Me._libelle_16.BackColor = System.Drawing.Color.Transparent
        Me._libelle_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_16.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_16, CType(16, Short))
        Me._libelle_16.Location = New System.Drawing.Point(10, 190)
        Me._libelle_16.Name = "_libelle_16"
        Me._libelle_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_16.Size = New System.Drawing.Size(113, 17)
        Me._libelle_16.TabIndex = 73
        Me._libelle_16.Text = "+ + + +"
        Me._libelle_16.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_15
        '
        Me._libelle_15.BackColor = System.Drawing.Color.Transparent
        Me._libelle_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_15.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_15, CType(15, Short))
        Me._libelle_15.Location = New System.Drawing.Point(10, 166)
        Me._libelle_15.Name = "_libelle_15"
        Me._libelle_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_15.Size = New System.Drawing.Size(113, 17)
        Me._libelle_15.TabIndex = 74
        Me._libelle_15.Text = "+ + + +"
        Me._libelle_15.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_14
        '
        Me._libelle_14.BackColor = System.Drawing.Color.Transparent
        Me._libelle_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_14, CType(14, Short))
        Me._libelle_14.Location = New System.Drawing.Point(10, 142)
        Me._libelle_14.Name = "_libelle_14"
        Me._libelle_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_14.Size = New System.Drawing.Size(113, 17)
        Me._libelle_14.TabIndex = 79
        Me._libelle_14.Text = "+ + + +"
        Me._libelle_14.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_13
        '
        Me._libelle_13.BackColor = System.Drawing.Color.Transparent
        Me._libelle_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_13, CType(13, Short))
        Me._libelle_13.Location = New System.Drawing.Point(10, 117)
        Me._libelle_13.Name = "_libelle_13"
        Me._libelle_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_13.Size = New System.Drawing.Size(113, 17)
        Me._libelle_13.TabIndex = 78
        Me._libelle_13.Text = "+ + + +"
        Me._libelle_13.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_12
        '
        Me._libelle_12.BackColor = System.Drawing.Color.Transparent
        Me._libelle_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_12, CType(12, Short))
        Me._libelle_12.Location = New System.Drawing.Point(10, 93)
        Me._libelle_12.Name = "_libelle_12"
        Me._libelle_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_12.Size = New System.Drawing.Size(113, 17)
        Me._libelle_12.TabIndex = 77
        Me._libelle_12.Text = "+ + + +"
        Me._libelle_12.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_11
        '
        Me._libelle_11.BackColor = System.Drawing.Color.Transparent
        Me._libelle_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_11, CType(11, Short))
        Me._libelle_11.Location = New System.Drawing.Point(10, 69)
        Me._libelle_11.Name = "_libelle_11"
        Me._libelle_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_11.Size = New System.Drawing.Size(113, 17)
        Me._libelle_11.TabIndex = 76
        Me._libelle_11.Text = "+ + + +"
        Me._libelle_11.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_10
        '
        Me._libelle_10.BackColor = System.Drawing.Color.Transparent
        Me._libelle_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_10.ForeColor = System.Drawing.Color.Black
        Me.libelle.SetIndex(Me._libelle_10, CType(10, Short))
        Me._libelle_10.Location = New System.Drawing.Point(10, 46)
        Me._libelle_10.Name = "_libelle_10"
        Me._libelle_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_10.Size = New System.Drawing.Size(113, 17)
        Me._libelle_10.TabIndex = 75
        Me._libelle_10.Text = "+ + + +"
        Me._libelle_10.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_x_2
        '
        Me._x_2.Controls.Add(Me.cfeuillet)
        Me._x_2.Controls.Add(Me.cnom)
        Me._x_2.Controls.Add(Me.nb_feuillets)
        Me._x_2.Controls.Add(Me._tete_0)
        Me._x_2.Controls.Add(Me._y_0)
        Me._x_2.Controls.Add(Me.label_nb_feuillets)
        Me._x_2.Controls.Add(Me._tete_1)
        Me._x_2.Controls.Add(Me._tete_2)
        Me._x_2.Location = New System.Drawing.Point(8, 6)
        Me._x_2.Name = "_x_2"
        Me._x_2.Size = New System.Drawing.Size(750, 61)
        Me._x_2.TabIndex = 55
        Me._x_2.TabStop = False
        Me._x_2.Text = "Choix du protocole et de ses feuillets"
        '
        'cfeuillet
        '
        Me.cfeuillet.BackColor = System.Drawing.SystemColors.Window
        Me.cfeuillet.Cursor = System.Windows.Forms.Cursors.Default
        Me.cfeuillet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cfeuillet.Enabled = False
        Me.cfeuillet.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cfeuillet.Location = New System.Drawing.Point(395, 24)
        Me.cfeuillet.Name = "cfeuillet"
        Me.cfeuillet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cfeuillet.Size = New System.Drawing.Size(348, 21)
        Me.cfeuillet.TabIndex = 1
        '
        'cnom
        '
        Me.cnom.BackColor = System.Drawing.SystemColors.Window
        Me.cnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cnom.Location = New System.Drawing.Point(52, 24)
        Me.cnom.Name = "cnom"
        Me.cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnom.Size = New System.Drawing.Size(217, 21)
        Me.cnom.Sorted = True
        Me.cnom.TabIndex = 0
        '
        'nb_feuillets
        '
        Me.nb_feuillets.BackColor = System.Drawing.Color.Transparent
        Me.nb_feuillets.Cursor = System.Windows.Forms.Cursors.Default
        Me.nb_feuillets.ForeColor = System.Drawing.Color.Blue
        Me.nb_feuillets.Location = New System.Drawing.Point(310, 29)
        Me.nb_feuillets.Name = "nb_feuillets"
        Me.nb_feuillets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nb_feuillets.Size = New System.Drawing.Size(22, 17)
        Me.nb_feuillets.TabIndex = 56
        Me.nb_feuillets.Text = "000"
        Me.nb_feuillets.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_tete_0
        '
        Me._tete_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._tete_0.Image = CType(resources.GetObject("_tete_0.Image"), System.Drawing.Image)
        Me.tete.SetIndex(Me._tete_0, CType(0, Short))
        Me._tete_0.Location = New System.Drawing.Point(274, 16)
        Me._tete_0.Name = "_tete_0"
        Me._tete_0.Size = New System.Drawing.Size(32, 32)
        Me._tete_0.TabIndex = 57
        Me._tete_0.TabStop = False
        Me._tete_0.Visible = False
        '
        '_y_0
        '
        Me._y_0.AutoSize = True
        Me._y_0.BackColor = System.Drawing.Color.Transparent
        Me._y_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._y_0.ForeColor = System.Drawing.Color.Blue
        Me.y.SetIndex(Me._y_0, CType(0, Short))
        Me._y_0.Location = New System.Drawing.Point(8, 28)
        Me._y_0.Name = "_y_0"
        Me._y_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y_0.Size = New System.Drawing.Size(37, 13)
        Me._y_0.TabIndex = 57
        Me._y_0.Text = "Type :"
        '
        'label_nb_feuillets
        '
        Me.label_nb_feuillets.AutoSize = True
        Me.label_nb_feuillets.BackColor = System.Drawing.Color.Transparent
        Me.label_nb_feuillets.Cursor = System.Windows.Forms.Cursors.Default
        Me.label_nb_feuillets.ForeColor = System.Drawing.Color.Blue
        Me.label_nb_feuillets.Location = New System.Drawing.Point(335, 28)
        Me.label_nb_feuillets.Name = "label_nb_feuillets"
        Me.label_nb_feuillets.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.label_nb_feuillets.Size = New System.Drawing.Size(51, 13)
        Me.label_nb_feuillets.TabIndex = 58
        Me.label_nb_feuillets.Text = "Feuillets :"
        '
        '_tete_1
        '
        Me._tete_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._tete_1.Image = CType(resources.GetObject("_tete_1.Image"), System.Drawing.Image)
        Me.tete.SetIndex(Me._tete_1, CType(1, Short))
        Me._tete_1.Location = New System.Drawing.Point(275, 16)
        Me._tete_1.Name = "_tete_1"
        Me._tete_1.Size = New System.Drawing.Size(32, 32)
        Me._tete_1.TabIndex = 59
        Me._tete_1.TabStop = False
        Me._tete_1.Visible = False
        '
        '_tete_2
        '
        Me._tete_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._tete_2.Image = CType(resources.GetObject("_tete_2.Image"), System.Drawing.Image)
        Me.tete.SetIndex(Me._tete_2, CType(2, Short))
        Me._tete_2.Location = New System.Drawing.Point(276, 16)
        Me._tete_2.Name = "_tete_2"
        Me._tete_2.Size = New System.Drawing.Size(32, 32)
        Me._tete_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me._tete_2.TabIndex = 60
        Me._tete_2.TabStop = False
        '
        '_x_3
        '
        Me._x_3.Controls.Add(Me._saisie_8)
        Me._x_3.Controls.Add(Me._saisie_7)
        Me._x_3.Controls.Add(Me._saisie_6)
        Me._x_3.Controls.Add(Me._saisie_5)
        Me._x_3.Controls.Add(Me._saisie_4)
        Me._x_3.Controls.Add(Me._saisie_3)
        Me._x_3.Controls.Add(Me._saisie_2)
        Me._x_3.Controls.Add(Me._saisie_1)
        Me._x_3.Controls.Add(Me._saisie_0)
        Me._x_3.Controls.Add(Me.com_dossier)
        Me._x_3.Controls.Add(Me._libelle_8)
        Me._x_3.Controls.Add(Me._libelle_7)
        Me._x_3.Controls.Add(Me._libelle_6)
        Me._x_3.Controls.Add(Me._libelle_5)
        Me._x_3.Controls.Add(Me._libelle_4)
        Me._x_3.Controls.Add(Me._libelle_3)
        Me._x_3.Controls.Add(Me._libelle_2)
        Me._x_3.Controls.Add(Me._libelle_1)
        Me._x_3.Controls.Add(Me._libelle_0)
        Me._x_3.Location = New System.Drawing.Point(8, 66)
        Me._x_3.Name = "_x_3"
        Me._x_3.Size = New System.Drawing.Size(750, 97)
        Me._x_3.TabIndex = 60
        Me._x_3.TabStop = False
        Me._x_3.Text = "Informations permanentes (communes à tous les feuillets de ce protocole)"
        '
        '_saisie_8
        '
        Me._saisie_8.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.saisie.SetIndex(Me._saisie_8, CType(8, Short))
        Me._saisie_8.Location = New System.Drawing.Point(441, 68)
        Me._saisie_8.Name = "_saisie_8"
        Me._saisie_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_8.Size = New System.Drawing.Size(107, 21)
        Me._saisie_8.TabIndex = 10
        '
        '_saisie_7
        '
        Me._saisie_7.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.saisie.SetIndex(Me._saisie_7, CType(7, Short))
        Me._saisie_7.Location = New System.Drawing.Point(441, 44)
        Me._saisie_7.Name = "_saisie_7"
        Me._saisie_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_7.Size = New System.Drawing.Size(107, 21)
        Me._saisie_7.TabIndex = 9
        '
        '_saisie_6
        '
        Me._saisie_6.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.saisie.SetIndex(Me._saisie_6, CType(6, Short))
        Me._saisie_6.Location = New System.Drawing.Point(441, 20)
        Me._saisie_6.Name = "_saisie_6"
        Me._saisie_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_6.Size = New System.Drawing.Size(107, 21)
        Me._saisie_6.TabIndex = 8
        '
        '_saisie_5
        '
        Me._saisie_5.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.saisie.SetIndex(Me._saisie_5, CType(5, Short))
        Me._saisie_5.Location = New System.Drawing.Point(258, 68)
        Me._saisie_5.Name = "_saisie_5"
        Me._saisie_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_5.Size = New System.Drawing.Size(107, 21)
        Me._saisie_5.TabIndex = 7
        '
        '_saisie_4
        '
        Me._saisie_4.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.saisie.SetIndex(Me._saisie_4, CType(4, Short))
        Me._saisie_4.Location = New System.Drawing.Point(258, 44)
        Me._saisie_4.Name = "_saisie_4"
        Me._saisie_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_4.Size = New System.Drawing.Size(107, 21)
        Me._saisie_4.TabIndex = 6
        '
        '_saisie_3
        '
        Me._saisie_3.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.saisie.SetIndex(Me._saisie_3, CType(3, Short))
        Me._saisie_3.Location = New System.Drawing.Point(258, 20)
        Me._saisie_3.Name = "_saisie_3"
        Me._saisie_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_3.Size = New System.Drawing.Size(107, 21)
        Me._saisie_3.TabIndex = 5
        '
        '_saisie_2
        '
        Me._saisie_2.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.saisie.SetIndex(Me._saisie_2, CType(2, Short))
        Me._saisie_2.Location = New System.Drawing.Point(80, 68)
        Me._saisie_2.Name = "_saisie_2"
        Me._saisie_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_2.Size = New System.Drawing.Size(107, 21)
        Me._saisie_2.TabIndex = 4
        '
        '_saisie_1
        '
        Me._saisie_1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.saisie.SetIndex(Me._saisie_1, CType(1, Short))
        Me._saisie_1.Location = New System.Drawing.Point(79, 44)
        Me._saisie_1.Name = "_saisie_1"
        Me._saisie_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_1.Size = New System.Drawing.Size(107, 21)
        Me._saisie_1.TabIndex = 3
        '
        '_saisie_0
        '
        Me._saisie_0.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me._saisie_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._saisie_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me._saisie_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.saisie.SetIndex(Me._saisie_0, CType(0, Short))
        Me._saisie_0.Location = New System.Drawing.Point(80, 20)
        Me._saisie_0.Name = "_saisie_0"
        Me._saisie_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._saisie_0.Size = New System.Drawing.Size(107, 21)
        Me._saisie_0.TabIndex = 2
        '
        'com_dossier
        '
        Me.com_dossier.AcceptsReturn = True
        Me.com_dossier.BackColor = System.Drawing.SystemColors.Window
        Me.com_dossier.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.com_dossier.ForeColor = System.Drawing.SystemColors.WindowText
        Me.com_dossier.Location = New System.Drawing.Point(555, 12)
        Me.com_dossier.MaxLength = 0
        Me.com_dossier.Multiline = True
        Me.com_dossier.Name = "com_dossier"
        Me.com_dossier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.com_dossier.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.com_dossier.Size = New System.Drawing.Size(187, 77)
        Me.com_dossier.TabIndex = 11
        '
        '_libelle_8
        '
        Me._libelle_8.BackColor = System.Drawing.Color.Transparent
        Me._libelle_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_8, CType(8, Short))
        Me._libelle_8.Location = New System.Drawing.Point(371, 72)
        Me._libelle_8.Name = "_libelle_8"
        Me._libelle_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_8.Size = New System.Drawing.Size(67, 17)
        Me._libelle_8.TabIndex = 62
        Me._libelle_8.Text = "+ + + + "
        Me._libelle_8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_7
        '
        Me._libelle_7.BackColor = System.Drawing.Color.Transparent
        Me._libelle_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_7, CType(7, Short))
        Me._libelle_7.Location = New System.Drawing.Point(371, 48)
        Me._libelle_7.Name = "_libelle_7"
        Me._libelle_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_7.Size = New System.Drawing.Size(67, 17)
        Me._libelle_7.TabIndex = 63
        Me._libelle_7.Text = "+ + + + "
        Me._libelle_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_6
        '
        Me._libelle_6.BackColor = System.Drawing.Color.Transparent
        Me._libelle_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_6, CType(6, Short))
        Me._libelle_6.Location = New System.Drawing.Point(371, 24)
        Me._libelle_6.Name = "_libelle_6"
        Me._libelle_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_6.Size = New System.Drawing.Size(67, 17)
        Me._libelle_6.TabIndex = 64
        Me._libelle_6.Text = "+ + + + "
        Me._libelle_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_5
        '
        Me._libelle_5.BackColor = System.Drawing.Color.Transparent
        Me._libelle_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_5, CType(5, Short))
        Me._libelle_5.Location = New System.Drawing.Point(188, 72)
        Me._libelle_5.Name = "_libelle_5"
        Me._libelle_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_5.Size = New System.Drawing.Size(67, 17)
        Me._libelle_5.TabIndex = 65
        Me._libelle_5.Text = "+ + + + "
        Me._libelle_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_4
        '
        Me._libelle_4.BackColor = System.Drawing.Color.Transparent
        Me._libelle_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_4, CType(4, Short))
        Me._libelle_4.Location = New System.Drawing.Point(188, 48)
        Me._libelle_4.Name = "_libelle_4"
        Me._libelle_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_4.Size = New System.Drawing.Size(67, 17)
        Me._libelle_4.TabIndex = 66
        Me._libelle_4.Text = "+ + + + "
        Me._libelle_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_3
        '
        Me._libelle_3.BackColor = System.Drawing.Color.Transparent
        Me._libelle_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_3, CType(3, Short))
        Me._libelle_3.Location = New System.Drawing.Point(188, 24)
        Me._libelle_3.Name = "_libelle_3"
        Me._libelle_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_3.Size = New System.Drawing.Size(67, 17)
        Me._libelle_3.TabIndex = 67
        Me._libelle_3.Text = "+ + + + "
        Me._libelle_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_2
        '
        Me._libelle_2.BackColor = System.Drawing.Color.Transparent
        Me._libelle_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_2, CType(2, Short))
        Me._libelle_2.Location = New System.Drawing.Point(9, 72)
        Me._libelle_2.Name = "_libelle_2"
        Me._libelle_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_2.Size = New System.Drawing.Size(67, 17)
        Me._libelle_2.TabIndex = 68
        Me._libelle_2.Text = "+ + + + "
        Me._libelle_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_1
        '
        Me._libelle_1.BackColor = System.Drawing.Color.Transparent
        Me._libelle_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_1, CType(1, Short))
        Me._libelle_1.Location = New System.Drawing.Point(9, 48)
        Me._libelle_1.Name = "_libelle_1"
        Me._libelle_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_1.Size = New System.Drawing.Size(67, 17)
        Me._libelle_1.TabIndex = 69
        Me._libelle_1.Text = "+ + + + "
        Me._libelle_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_libelle_0
        '
        Me._libelle_0.BackColor = System.Drawing.Color.Transparent
        Me._libelle_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.libelle.SetIndex(Me._libelle_0, CType(0, Short))
        Me._libelle_0.Location = New System.Drawing.Point(9, 24)
        Me._libelle_0.Name = "_libelle_0"
        Me._libelle_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_0.Size = New System.Drawing.Size(67, 17)
        Me._libelle_0.TabIndex = 70
        Me._libelle_0.Text = "+ + + + "
        Me._libelle_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'enregistre
        '
        Me.enregistre.Location = New System.Drawing.Point(263, 444)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.Size = New System.Drawing.Size(113, 28)
        Me.enregistre.TabIndex = 51
        Me.enregistre.Text = "Enregistrer"
        '
        'retour
        '
        Me.retour.Location = New System.Drawing.Point(644, 444)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 54
        Me.retour.Text = "Retour"
        '
        'imprime
        '
        Me.imprime.Location = New System.Drawing.Point(517, 444)
        Me.imprime.Name = "imprime"
        Me.imprime.Size = New System.Drawing.Size(113, 28)
        Me.imprime.TabIndex = 53
        Me.imprime.Text = "Imprimer"
        '
        'annule
        '
        Me.annule.Location = New System.Drawing.Point(10, 444)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 49
        Me.annule.Text = "Annuler"
        '
        'ajoute
        '
        Me.ajoute.Location = New System.Drawing.Point(137, 444)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.Size = New System.Drawing.Size(113, 28)
        Me.ajoute.TabIndex = 50
        Me.ajoute.Text = "Ajouter"
        '
        'efface
        '
        Me.efface.Location = New System.Drawing.Point(390, 444)
        Me.efface.Name = "efface"
        Me.efface.Size = New System.Drawing.Size(113, 28)
        Me.efface.TabIndex = 52
        Me.efface.Text = "Supprimer"
        '
        'ajoute_feuillet
        '
        Me.ajoute_feuillet.Location = New System.Drawing.Point(102, 415)
        Me.ajoute_feuillet.Name = "ajoute_feuillet"
        Me.ajoute_feuillet.Size = New System.Drawing.Size(80, 20)
        Me.ajoute_feuillet.TabIndex = 41
        '
        'efface_feuillet
        '
        Me.efface_feuillet.Location = New System.Drawing.Point(480, 415)
        Me.efface_feuillet.Name = "efface_feuillet"
        Me.efface_feuillet.Size = New System.Drawing.Size(80, 20)
        Me.efface_feuillet.TabIndex = 45
        Me.efface_feuillet.Text = "Supprimer Feuil"
        '
        'administration
        '
        Me.administration.Location = New System.Drawing.Point(10, 415)
        Me.administration.Name = "administration"
        Me.administration.Size = New System.Drawing.Size(80, 20)
        Me.administration.TabIndex = 40
        Me.administration.Text = "Administration"
        '
        'courbe
        '
        Me.courbe.Location = New System.Drawing.Point(290, 415)
        Me.courbe.Name = "courbe"
        Me.courbe.Size = New System.Drawing.Size(80, 20)
        Me.courbe.TabIndex = 43
        Me.courbe.Text = "Anteriorités"
        '
        'duplic_feuillet
        '
        Me.duplic_feuillet.Location = New System.Drawing.Point(384, 415)
        Me.duplic_feuillet.Name = "duplic_feuillet"
        Me.duplic_feuillet.Size = New System.Drawing.Size(80, 20)
        Me.duplic_feuillet.TabIndex = 44
        Me.duplic_feuillet.Text = "Ajouter Feuillet"
        '
        'synthese
        '
        Me.synthese.Location = New System.Drawing.Point(196, 415)
        Me.synthese.Name = "synthese"
        Me.synthese.Size = New System.Drawing.Size(80, 20)
        Me.synthese.TabIndex = 42
        '
        'label_page
        '
        Me.label_page.Location = New System.Drawing.Point(628, 415)
        Me.label_page.Name = "label_page"
        Me.label_page.Size = New System.Drawing.Size(73, 20)
        Me.label_page.TabIndex = 103
        Me.label_page.Text = "Pages"
        '
        'page_fin
        '
        Me.page_fin.Location = New System.Drawing.Point(728, 415)
        Me.page_fin.Name = "page_fin"
        Me.page_fin.Size = New System.Drawing.Size(30, 20)
        Me.page_fin.TabIndex = 48
        Me.page_fin.Text = ">>"
        '
        'page_debut
        '
        Me.page_debut.Location = New System.Drawing.Point(572, 415)
        Me.page_debut.Name = "page_debut"
        Me.page_debut.Size = New System.Drawing.Size(30, 20)
        Me.page_debut.TabIndex = 46
        Me.page_debut.Text = "<<"
        '
        'page_precedente
        '
        Me.page_precedente.Location = New System.Drawing.Point(600, 415)
        Me.page_precedente.Name = "page_precedente"
        Me.page_precedente.Size = New System.Drawing.Size(30, 20)
        Me.page_precedente.TabIndex = 47
        Me.page_precedente.Text = "<"
        '
        'page_suivante
        '
        Me.page_suivante.Location = New System.Drawing.Point(700, 415)
        Me.page_suivante.Name = "page_suivante"
        Me.page_suivante.Size = New System.Drawing.Size(30, 20)
        Me.page_suivante.TabIndex = 39
        Me.page_suivante.Text = ">"
        '
        'label_feuillet
        '
        Me.label_feuillet.Location = New System.Drawing.Point(623, 444)
        Me.label_feuillet.Name = "label_feuillet"
        Me.label_feuillet.Size = New System.Drawing.Size(78, 28)
        Me.label_feuillet.TabIndex = 102
        Me.label_feuillet.Text = "Livrets"
        Me.label_feuillet.Visible = False
        '
        'feuillet_fin
        '
        Me.feuillet_fin.Location = New System.Drawing.Point(728, 444)
        Me.feuillet_fin.Name = "feuillet_fin"
        Me.feuillet_fin.Size = New System.Drawing.Size(30, 28)
        Me.feuillet_fin.TabIndex = 101
        Me.feuillet_fin.Visible = False
        '
        'feuillet_debut
        '
        Me.feuillet_debut.Location = New System.Drawing.Point(566, 444)
        Me.feuillet_debut.Name = "feuillet_debut"
        Me.feuillet_debut.Size = New System.Drawing.Size(30, 28)
        Me.feuillet_debut.TabIndex = 100
        Me.feuillet_debut.Visible = False
        '
        'feuillet_precedent
        '
        Me.feuillet_precedent.Location = New System.Drawing.Point(595, 444)
        Me.feuillet_precedent.Name = "feuillet_precedent"
        Me.feuillet_precedent.Size = New System.Drawing.Size(30, 28)
        Me.feuillet_precedent.TabIndex = 99
        Me.feuillet_precedent.Visible = False
        '
        'feuillet_suivant
        '
        Me.feuillet_suivant.Location = New System.Drawing.Point(700, 444)
        Me.feuillet_suivant.Name = "feuillet_suivant"
        Me.feuillet_suivant.Size = New System.Drawing.Size(30, 28)
        Me.feuillet_suivant.TabIndex = 98
        Me.feuillet_suivant.Visible = False
        '
        'frmmaquette
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(789, 500)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Black
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-15, 91)
        Me.Name = "frmmaquette"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Protocoles"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._x_1.ResumeLayout(False)
        Me._x_2.ResumeLayout(False)
        Me._x_2.PerformLayout()
        CType(Me._tete_0, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._tete_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me._tete_2, System.ComponentModel.ISupportInitialize).EndInit()
        Me._x_3.ResumeLayout(False)
        Me._x_3.PerformLayout()
        CType(Me.libelle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.saisie, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tete, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.y, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
