Partial Class frmrecherche
  Inherits System.Windows.Forms.Form

  Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip

  <System.Diagnostics.DebuggerStepThrough()>
  Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmrecherche))
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.tout = New System.Windows.Forms.GroupBox()
    Me.onglet = New System.Windows.Forms.TabControl()
    Me._onglet_TabPage0 = New System.Windows.Forms.TabPage()
    Me.z = New System.Windows.Forms.GroupBox()
    Me.texte = New System.Windows.Forms.RichTextBox()
    Me.b_recherche = New System.Windows.Forms.Button()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.lab_nb_pat = New System.Windows.Forms.Label()
    Me.Frame1 = New System.Windows.Forms.GroupBox()
    Me._critere_6 = New System.Windows.Forms.ComboBox()
    Me._critere_5 = New System.Windows.Forms.ComboBox()
    Me._critere_4 = New System.Windows.Forms.ComboBox()
    Me._critere_7 = New System.Windows.Forms.ComboBox()
    Me._critere_3 = New System.Windows.Forms.ComboBox()
    Me._critere_2 = New System.Windows.Forms.ComboBox()
    Me._critere_1 = New System.Windows.Forms.ComboBox()
    Me._nom_0 = New System.Windows.Forms.TextBox()
    Me._b_critere_7 = New System.Windows.Forms.Button()
    Me._b_critere_6 = New System.Windows.Forms.Button()
    Me._b_critere_5 = New System.Windows.Forms.Button()
    Me._b_critere_4 = New System.Windows.Forms.Button()
    Me._b_critere_3 = New System.Windows.Forms.Button()
    Me._b_critere_2 = New System.Windows.Forms.Button()
    Me._b_critere_1 = New System.Windows.Forms.Button()
    Me.CNom = New System.Windows.Forms.ComboBox()
    Me.protection = New protectionbouton()
    Me.bouton_doc_precedent = New System.Windows.Forms.Button()
    Me.bouton_doc_debut = New System.Windows.Forms.Button()
    Me.bouton_doc_suivant = New System.Windows.Forms.Button()
    Me.bouton_doc_fin = New System.Windows.Forms.Button()
    Me._onglet_TabPage1 = New System.Windows.Forms.TabPage()
    Me.SSFrame1 = New System.Windows.Forms.GroupBox()
    Me._y_7 = New System.Windows.Forms.GroupBox()
    Me._tdate_3 = New System.Windows.Forms.TextBox()
    Me._tdate_2 = New System.Windows.Forms.TextBox()
    Me._x_4 = New System.Windows.Forms.Label()
    Me._x_3 = New System.Windows.Forms.Label()
    Me._y_6 = New System.Windows.Forms.GroupBox()
    Me._tdate_0 = New System.Windows.Forms.TextBox()
    Me._tdate_1 = New System.Windows.Forms.TextBox()
    Me._x_1 = New System.Windows.Forms.Label()
    Me._x_2 = New System.Windows.Forms.Label()
    Me._y_5 = New System.Windows.Forms.GroupBox()
    Me.lpays = New System.Windows.Forms.ListBox()
    Me._y_4 = New System.Windows.Forms.GroupBox()
    Me._situation_3 = New System.Windows.Forms.CheckBox()
    Me._situation_4 = New System.Windows.Forms.CheckBox()
    Me._situation_5 = New System.Windows.Forms.CheckBox()
    Me._situation_1 = New System.Windows.Forms.CheckBox()
    Me._situation_2 = New System.Windows.Forms.CheckBox()
    Me._y_1 = New System.Windows.Forms.GroupBox()
    Me._nb_enfant_0 = New System.Windows.Forms.TextBox()
    Me._nb_enfant_1 = New System.Windows.Forms.TextBox()
    Me._x_12 = New System.Windows.Forms.Label()
    Me._x_13 = New System.Windows.Forms.Label()
    Me._x_14 = New System.Windows.Forms.Label()
    Me._x_15 = New System.Windows.Forms.Label()
    Me._y_2 = New System.Windows.Forms.GroupBox()
    Me._age_0 = New System.Windows.Forms.TextBox()
    Me._age_1 = New System.Windows.Forms.TextBox()
    Me._age_2 = New System.Windows.Forms.TextBox()
    Me._age_3 = New System.Windows.Forms.TextBox()
    Me._x_10 = New System.Windows.Forms.Label()
    Me._x_5 = New System.Windows.Forms.Label()
    Me._x_6 = New System.Windows.Forms.Label()
    Me._x_7 = New System.Windows.Forms.Label()
    Me._x_8 = New System.Windows.Forms.Label()
    Me._x_9 = New System.Windows.Forms.Label()
    Me._y_0 = New System.Windows.Forms.GroupBox()
    Me._sexe_2 = New System.Windows.Forms.CheckBox()
    Me._sexe_1 = New System.Windows.Forms.CheckBox()
    Me._nom_1 = New System.Windows.Forms.TextBox()
    Me._y_3 = New System.Windows.Forms.GroupBox()
    Me._lprofession_0 = New System.Windows.Forms.ListBox()
    Me._lprofession_1 = New System.Windows.Forms.ListBox()
    Me._x_16 = New System.Windows.Forms.Label()
    Me._situation_0 = New System.Windows.Forms.CheckBox()
    Me._x_0 = New System.Windows.Forms.Label()
    Me._onglet_TabPage2 = New System.Windows.Forms.TabPage()
    Me.SSFrame2 = New System.Windows.Forms.GroupBox()
    Me._y_10 = New System.Windows.Forms.GroupBox()
    Me._tdate_4 = New System.Windows.Forms.TextBox()
    Me._tdate_5 = New System.Windows.Forms.TextBox()
    Me._x_27 = New System.Windows.Forms.Label()
    Me._x_26 = New System.Windows.Forms.Label()
    Me._y_8 = New System.Windows.Forms.GroupBox()
    Me._age_4 = New System.Windows.Forms.TextBox()
    Me._age_5 = New System.Windows.Forms.TextBox()
    Me._age_6 = New System.Windows.Forms.TextBox()
    Me._age_7 = New System.Windows.Forms.TextBox()
    Me._x_25 = New System.Windows.Forms.Label()
    Me._x_24 = New System.Windows.Forms.Label()
    Me._x_23 = New System.Windows.Forms.Label()
    Me._x_22 = New System.Windows.Forms.Label()
    Me._x_21 = New System.Windows.Forms.Label()
    Me._x_20 = New System.Windows.Forms.Label()
    Me._y_9 = New System.Windows.Forms.GroupBox()
    Me.motif = New System.Windows.Forms.ListBox()
    Me._nom_2 = New System.Windows.Forms.TextBox()
    Me._onglet_TabPage3 = New System.Windows.Forms.TabPage()
    Me.SSFrame3 = New System.Windows.Forms.GroupBox()
    Me.CheckAllMedoc = New System.Windows.Forms.CheckBox()
    Me._y_20 = New System.Windows.Forms.GroupBox()
    Me._liste_2 = New System.Windows.Forms.ListBox()
    Me._x_53 = New System.Windows.Forms.Label()
    Me._y_19 = New System.Windows.Forms.GroupBox()
    Me._liste_1 = New System.Windows.Forms.ListBox()
    Me._x_52 = New System.Windows.Forms.Label()
    Me._y_18 = New System.Windows.Forms.GroupBox()
    Me._liste_0 = New System.Windows.Forms.ListBox()
    Me._x_51 = New System.Windows.Forms.Label()
    Me.tnom = New System.Windows.Forms.TextBox()
    Me.LNom = New System.Windows.Forms.ListBox()
    Me._y_12 = New System.Windows.Forms.GroupBox()
    Me._age_11 = New System.Windows.Forms.TextBox()
    Me._age_10 = New System.Windows.Forms.TextBox()
    Me._age_9 = New System.Windows.Forms.TextBox()
    Me._age_8 = New System.Windows.Forms.TextBox()
    Me._x_38 = New System.Windows.Forms.Label()
    Me._x_37 = New System.Windows.Forms.Label()
    Me._x_36 = New System.Windows.Forms.Label()
    Me._x_35 = New System.Windows.Forms.Label()
    Me._x_34 = New System.Windows.Forms.Label()
    Me._x_33 = New System.Windows.Forms.Label()
    Me._y_11 = New System.Windows.Forms.GroupBox()
    Me._tdate_7 = New System.Windows.Forms.TextBox()
    Me._tdate_6 = New System.Windows.Forms.TextBox()
    Me._x_32 = New System.Windows.Forms.Label()
    Me._x_31 = New System.Windows.Forms.Label()
    Me._nom_3 = New System.Windows.Forms.TextBox()
    Me._x_18 = New System.Windows.Forms.Label()
    Me._onglet_TabPage4 = New System.Windows.Forms.TabPage()
    Me._onglet_TabPage5 = New System.Windows.Forms.TabPage()
    Me._onglet_TabPage6 = New System.Windows.Forms.TabPage()
    Me._onglet_TabPage7 = New System.Windows.Forms.TabPage()
    Me.SSFrame4 = New System.Windows.Forms.GroupBox()
    Me._y_17 = New System.Windows.Forms.GroupBox()
    Me._cvariable_4 = New System.Windows.Forms.ComboBox()
    Me._var_min_2 = New System.Windows.Forms.TextBox()
    Me._var_max_2 = New System.Windows.Forms.TextBox()
    Me._cvariable_5 = New System.Windows.Forms.ComboBox()
    Me._type_gen_2 = New System.Windows.Forms.RadioButton()
    Me._type_bio_2 = New System.Windows.Forms.RadioButton()
    Me._x_49 = New System.Windows.Forms.Label()
    Me._x_48 = New System.Windows.Forms.Label()
    Me._y_16 = New System.Windows.Forms.GroupBox()
    Me._var_max_1 = New System.Windows.Forms.TextBox()
    Me._var_min_1 = New System.Windows.Forms.TextBox()
    Me._cvariable_2 = New System.Windows.Forms.ComboBox()
    Me._cvariable_3 = New System.Windows.Forms.ComboBox()
    Me._type_bio_1 = New System.Windows.Forms.RadioButton()
    Me._type_gen_1 = New System.Windows.Forms.RadioButton()
    Me._x_46 = New System.Windows.Forms.Label()
    Me._x_47 = New System.Windows.Forms.Label()
    Me._y_15 = New System.Windows.Forms.GroupBox()
    Me._cvariable_0 = New System.Windows.Forms.ComboBox()
    Me._var_min_0 = New System.Windows.Forms.TextBox()
    Me._var_max_0 = New System.Windows.Forms.TextBox()
    Me._cvariable_1 = New System.Windows.Forms.ComboBox()
    Me._type_gen_0 = New System.Windows.Forms.RadioButton()
    Me._type_bio_0 = New System.Windows.Forms.RadioButton()
    Me._x_44 = New System.Windows.Forms.Label()
    Me._x_45 = New System.Windows.Forms.Label()
    Me._y_14 = New System.Windows.Forms.GroupBox()
    Me._age_12 = New System.Windows.Forms.TextBox()
    Me._age_13 = New System.Windows.Forms.TextBox()
    Me._age_14 = New System.Windows.Forms.TextBox()
    Me._age_15 = New System.Windows.Forms.TextBox()
    Me._x_30 = New System.Windows.Forms.Label()
    Me._x_39 = New System.Windows.Forms.Label()
    Me._x_40 = New System.Windows.Forms.Label()
    Me._x_41 = New System.Windows.Forms.Label()
    Me._x_42 = New System.Windows.Forms.Label()
    Me._x_43 = New System.Windows.Forms.Label()
    Me._y_13 = New System.Windows.Forms.GroupBox()
    Me._tdate_8 = New System.Windows.Forms.TextBox()
    Me._tdate_9 = New System.Windows.Forms.TextBox()
    Me._x_28 = New System.Windows.Forms.Label()
    Me._x_29 = New System.Windows.Forms.Label()
    Me._nom_4 = New System.Windows.Forms.TextBox()
    Me._x_19 = New System.Windows.Forms.Label()
    Me._onglet_TabPage8 = New System.Windows.Forms.TabPage()
    Me.HasUserControl1 = New Teltarex.HASUserControl()
    Me.t_aide = New System.Windows.Forms.PictureBox()
    Me.efface = New System.Windows.Forms.Button()
    Me.ajoute = New System.Windows.Forms.Button()
    Me.annule = New System.Windows.Forms.Button()
    Me.imprime = New System.Windows.Forms.Button()
    Me.retour = New System.Windows.Forms.Button()
    Me.enregistre = New System.Windows.Forms.Button()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.TAge = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
    Me.age = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
    Me.auto_Renamed = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
    Me.b_critere = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
    Me.critere = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
    Me.cvariable = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
    Me.liste = New Microsoft.VisualBasic.Compatibility.VB6.ListBoxArray(Me.components)
    Me.lprofession = New Microsoft.VisualBasic.Compatibility.VB6.ListBoxArray(Me.components)
    Me.nb_enfant = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
    Me.nom = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
    Me.osexe = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
    Me.sexe = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
    Me.situation = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
    Me.tdate = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
    Me.type_bio = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
    Me.type_gen = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
    Me.var_max = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
    Me.var_min = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
    Me.x = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.y = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
    Me.zz = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
    Me.tout.SuspendLayout()
    Me.onglet.SuspendLayout()
    Me._onglet_TabPage0.SuspendLayout()
    Me.z.SuspendLayout()
    Me.Frame1.SuspendLayout()
    Me._onglet_TabPage1.SuspendLayout()
    Me.SSFrame1.SuspendLayout()
    Me._y_7.SuspendLayout()
    Me._y_6.SuspendLayout()
    Me._y_5.SuspendLayout()
    Me._y_4.SuspendLayout()
    Me._y_1.SuspendLayout()
    Me._y_2.SuspendLayout()
    Me._y_0.SuspendLayout()
    Me._y_3.SuspendLayout()
    Me._onglet_TabPage2.SuspendLayout()
    Me.SSFrame2.SuspendLayout()
    Me._y_10.SuspendLayout()
    Me._y_8.SuspendLayout()
    Me._y_9.SuspendLayout()
    Me._onglet_TabPage3.SuspendLayout()
    Me.SSFrame3.SuspendLayout()
    Me._y_20.SuspendLayout()
    Me._y_19.SuspendLayout()
    Me._y_18.SuspendLayout()
    Me._y_12.SuspendLayout()
    Me._y_11.SuspendLayout()
    Me._onglet_TabPage7.SuspendLayout()
    Me.SSFrame4.SuspendLayout()
    Me._y_17.SuspendLayout()
    Me._y_16.SuspendLayout()
    Me._y_15.SuspendLayout()
    Me._y_14.SuspendLayout()
    Me._y_13.SuspendLayout()
    Me._onglet_TabPage8.SuspendLayout()
    CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.TAge, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.age, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.auto_Renamed, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.b_critere, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.critere, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.cvariable, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.liste, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.lprofession, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.nb_enfant, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.nom, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.osexe, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.sexe, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.situation, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.tdate, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.type_bio, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.type_gen, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.var_max, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.var_min, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.x, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.y, System.ComponentModel.ISupportInitialize).BeginInit()
    CType(Me.zz, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'tout
    '
    Me.tout.BackColor = System.Drawing.SystemColors.Control
    Me.tout.Controls.Add(Me.onglet)
    Me.tout.Controls.Add(Me.t_aide)
    Me.tout.Controls.Add(Me.efface)
    Me.tout.Controls.Add(Me.ajoute)
    Me.tout.Controls.Add(Me.annule)
    Me.tout.Controls.Add(Me.imprime)
    Me.tout.Controls.Add(Me.retour)
    Me.tout.Controls.Add(Me.enregistre)
    Me.tout.Controls.Add(Me.Label2)
    Me.tout.ForeColor = System.Drawing.Color.Black
    Me.tout.Location = New System.Drawing.Point(16, 7)
    Me.tout.Name = "tout"
    Me.tout.Padding = New System.Windows.Forms.Padding(0)
    Me.tout.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.tout.Size = New System.Drawing.Size(767, 480)
    Me.tout.TabIndex = 0
    Me.tout.TabStop = False
    Me.tout.Text = " "
    Me.tout.Visible = False
    '
    'onglet
    '
    Me.onglet.Controls.Add(Me._onglet_TabPage0)
    Me.onglet.Controls.Add(Me._onglet_TabPage1)
    Me.onglet.Controls.Add(Me._onglet_TabPage2)
    Me.onglet.Controls.Add(Me._onglet_TabPage3)
    Me.onglet.Controls.Add(Me._onglet_TabPage4)
    Me.onglet.Controls.Add(Me._onglet_TabPage5)
    Me.onglet.Controls.Add(Me._onglet_TabPage6)
    Me.onglet.Controls.Add(Me._onglet_TabPage7)
    Me.onglet.Controls.Add(Me._onglet_TabPage8)
    Me.onglet.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.onglet.ItemSize = New System.Drawing.Size(42, 18)
    Me.onglet.Location = New System.Drawing.Point(10, 8)
    Me.onglet.Name = "onglet"
    Me.onglet.SelectedIndex = 8
    Me.onglet.Size = New System.Drawing.Size(749, 430)
    Me.onglet.TabIndex = 8
    '
    '_onglet_TabPage0
    '
    Me._onglet_TabPage0.Controls.Add(Me.z)
    Me._onglet_TabPage0.Controls.Add(Me.Frame1)
    Me._onglet_TabPage0.Controls.Add(Me.CNom)
    Me._onglet_TabPage0.Controls.Add(Me.protection)
    Me._onglet_TabPage0.Controls.Add(Me.bouton_doc_precedent)
    Me._onglet_TabPage0.Controls.Add(Me.bouton_doc_debut)
    Me._onglet_TabPage0.Controls.Add(Me.bouton_doc_suivant)
    Me._onglet_TabPage0.Controls.Add(Me.bouton_doc_fin)
    Me._onglet_TabPage0.Location = New System.Drawing.Point(4, 22)
    Me._onglet_TabPage0.Name = "_onglet_TabPage0"
    Me._onglet_TabPage0.Size = New System.Drawing.Size(741, 404)
    Me._onglet_TabPage0.TabIndex = 0
    Me._onglet_TabPage0.Text = "Recherche"
    '
    'z
    '
    Me.z.BackColor = System.Drawing.SystemColors.Control
    Me.z.Controls.Add(Me.texte)
    Me.z.Controls.Add(Me.b_recherche)
    Me.z.Controls.Add(Me.Label1)
    Me.z.Controls.Add(Me.lab_nb_pat)
    Me.z.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.z.Location = New System.Drawing.Point(10, 252)
    Me.z.Name = "z"
    Me.z.Padding = New System.Windows.Forms.Padding(0)
    Me.z.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.z.Size = New System.Drawing.Size(727, 163)
    Me.z.TabIndex = 26
    Me.z.TabStop = False
    Me.z.Text = "Réponses à la question"
    '
    'texte
    '
    Me.texte.Location = New System.Drawing.Point(88, 18)
    Me.texte.Name = "texte"
    Me.texte.Size = New System.Drawing.Size(634, 139)
    Me.texte.TabIndex = 33
    Me.texte.Text = ""
    '
    'b_recherche
    '
    Me.b_recherche.BackColor = System.Drawing.SystemColors.Control
    Me.b_recherche.Cursor = System.Windows.Forms.Cursors.Default
    Me.b_recherche.ForeColor = System.Drawing.SystemColors.ControlText
    Me.b_recherche.Location = New System.Drawing.Point(8, 38)
    Me.b_recherche.Name = "b_recherche"
    Me.b_recherche.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.b_recherche.Size = New System.Drawing.Size(71, 17)
    Me.b_recherche.TabIndex = 27
    Me.b_recherche.Text = "Les réponses "
    Me.b_recherche.UseVisualStyleBackColor = False
    '
    'Label1
    '
    Me.Label1.BackColor = System.Drawing.SystemColors.Control
    Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label1.Location = New System.Drawing.Point(24, 96)
    Me.Label1.Name = "Label1"
    Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label1.Size = New System.Drawing.Size(57, 17)
    Me.Label1.TabIndex = 178
    Me.Label1.Text = "patient(s)"
    '
    'lab_nb_pat
    '
    Me.lab_nb_pat.BackColor = System.Drawing.SystemColors.Control
    Me.lab_nb_pat.Cursor = System.Windows.Forms.Cursors.Default
    Me.lab_nb_pat.ForeColor = System.Drawing.Color.Blue
    Me.lab_nb_pat.Location = New System.Drawing.Point(8, 80)
    Me.lab_nb_pat.Name = "lab_nb_pat"
    Me.lab_nb_pat.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lab_nb_pat.Size = New System.Drawing.Size(73, 17)
    Me.lab_nb_pat.TabIndex = 177
    Me.lab_nb_pat.Text = "0"
    Me.lab_nb_pat.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'Frame1
    '
    Me.Frame1.BackColor = System.Drawing.SystemColors.Control
    Me.Frame1.Controls.Add(Me._critere_6)
    Me.Frame1.Controls.Add(Me._critere_5)
    Me.Frame1.Controls.Add(Me._critere_4)
    Me.Frame1.Controls.Add(Me._critere_7)
    Me.Frame1.Controls.Add(Me._critere_3)
    Me.Frame1.Controls.Add(Me._critere_2)
    Me.Frame1.Controls.Add(Me._critere_1)
    Me.Frame1.Controls.Add(Me._nom_0)
    Me.Frame1.Controls.Add(Me._b_critere_7)
    Me.Frame1.Controls.Add(Me._b_critere_6)
    Me.Frame1.Controls.Add(Me._b_critere_5)
    Me.Frame1.Controls.Add(Me._b_critere_4)
    Me.Frame1.Controls.Add(Me._b_critere_3)
    Me.Frame1.Controls.Add(Me._b_critere_2)
    Me.Frame1.Controls.Add(Me._b_critere_1)
    Me.Frame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.Frame1.Location = New System.Drawing.Point(10, 62)
    Me.Frame1.Name = "Frame1"
    Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
    Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Frame1.Size = New System.Drawing.Size(727, 189)
    Me.Frame1.TabIndex = 10
    Me.Frame1.TabStop = False
    Me.Frame1.Text = "Construction de la question"
    '
    '_critere_6
    '
    Me._critere_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me._critere_6.Cursor = System.Windows.Forms.Cursors.Default
    Me._critere_6.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me._critere_6.ForeColor = System.Drawing.Color.Black
    Me.critere.SetIndex(Me._critere_6, CType(6, Short))
    Me._critere_6.Location = New System.Drawing.Point(85, 134)
    Me._critere_6.Name = "_critere_6"
    Me._critere_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._critere_6.Size = New System.Drawing.Size(634, 21)
    Me._critere_6.TabIndex = 17
    '
    '_critere_5
    '
    Me._critere_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me._critere_5.Cursor = System.Windows.Forms.Cursors.Default
    Me._critere_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me._critere_5.ForeColor = System.Drawing.Color.Black
    Me.critere.SetIndex(Me._critere_5, CType(5, Short))
    Me._critere_5.Location = New System.Drawing.Point(85, 112)
    Me._critere_5.Name = "_critere_5"
    Me._critere_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._critere_5.Size = New System.Drawing.Size(634, 21)
    Me._critere_5.TabIndex = 16
    '
    '_critere_4
    '
    Me._critere_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me._critere_4.Cursor = System.Windows.Forms.Cursors.Default
    Me._critere_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me._critere_4.ForeColor = System.Drawing.Color.Black
    Me.critere.SetIndex(Me._critere_4, CType(4, Short))
    Me._critere_4.Location = New System.Drawing.Point(85, 90)
    Me._critere_4.Name = "_critere_4"
    Me._critere_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._critere_4.Size = New System.Drawing.Size(634, 21)
    Me._critere_4.TabIndex = 15
    '
    '_critere_7
    '
    Me._critere_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me._critere_7.Cursor = System.Windows.Forms.Cursors.Default
    Me._critere_7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me._critere_7.ForeColor = System.Drawing.Color.Black
    Me.critere.SetIndex(Me._critere_7, CType(7, Short))
    Me._critere_7.Location = New System.Drawing.Point(85, 156)
    Me._critere_7.Name = "_critere_7"
    Me._critere_7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._critere_7.Size = New System.Drawing.Size(634, 21)
    Me._critere_7.TabIndex = 14
    '
    '_critere_3
    '
    Me._critere_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me._critere_3.Cursor = System.Windows.Forms.Cursors.Default
    Me._critere_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me._critere_3.ForeColor = System.Drawing.Color.Black
    Me.critere.SetIndex(Me._critere_3, CType(3, Short))
    Me._critere_3.Location = New System.Drawing.Point(85, 68)
    Me._critere_3.Name = "_critere_3"
    Me._critere_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._critere_3.Size = New System.Drawing.Size(634, 21)
    Me._critere_3.TabIndex = 13
    '
    '_critere_2
    '
    Me._critere_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me._critere_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._critere_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me._critere_2.ForeColor = System.Drawing.Color.Black
    Me.critere.SetIndex(Me._critere_2, CType(2, Short))
    Me._critere_2.Location = New System.Drawing.Point(85, 46)
    Me._critere_2.Name = "_critere_2"
    Me._critere_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._critere_2.Size = New System.Drawing.Size(634, 21)
    Me._critere_2.TabIndex = 12
    '
    '_critere_1
    '
    Me._critere_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
    Me._critere_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._critere_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me._critere_1.ForeColor = System.Drawing.Color.Black
    Me.critere.SetIndex(Me._critere_1, CType(1, Short))
    Me._critere_1.Location = New System.Drawing.Point(85, 24)
    Me._critere_1.Name = "_critere_1"
    Me._critere_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._critere_1.Size = New System.Drawing.Size(634, 21)
    Me._critere_1.TabIndex = 11
    '
    '_nom_0
    '
    Me._nom_0.AcceptsReturn = True
    Me._nom_0.BackColor = System.Drawing.SystemColors.Window
    Me._nom_0.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._nom_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me.nom.SetIndex(Me._nom_0, CType(0, Short))
    Me._nom_0.Location = New System.Drawing.Point(124, 26)
    Me._nom_0.MaxLength = 0
    Me._nom_0.Name = "_nom_0"
    Me._nom_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._nom_0.Size = New System.Drawing.Size(584, 20)
    Me._nom_0.TabIndex = 18
    Me._nom_0.Text = "nom"
    Me._nom_0.Visible = False
    '
    '_b_critere_7
    '
    Me._b_critere_7.BackColor = System.Drawing.SystemColors.Control
    Me._b_critere_7.Cursor = System.Windows.Forms.Cursors.Default
    Me._b_critere_7.ForeColor = System.Drawing.SystemColors.ControlText
    Me.b_critere.SetIndex(Me._b_critere_7, CType(7, Short))
    Me._b_critere_7.Location = New System.Drawing.Point(8, 158)
    Me._b_critere_7.Name = "_b_critere_7"
    Me._b_critere_7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._b_critere_7.Size = New System.Drawing.Size(71, 17)
    Me._b_critere_7.TabIndex = 25
    Me._b_critere_7.Text = "Variables"
    Me._b_critere_7.UseVisualStyleBackColor = False
    '
    '_b_critere_6
    '
    Me._b_critere_6.BackColor = System.Drawing.SystemColors.Control
    Me._b_critere_6.Cursor = System.Windows.Forms.Cursors.Default
    Me._b_critere_6.ForeColor = System.Drawing.SystemColors.ControlText
    Me.b_critere.SetIndex(Me._b_critere_6, CType(6, Short))
    Me._b_critere_6.Location = New System.Drawing.Point(8, 136)
    Me._b_critere_6.Name = "_b_critere_6"
    Me._b_critere_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._b_critere_6.Size = New System.Drawing.Size(71, 17)
    Me._b_critere_6.TabIndex = 24
    Me._b_critere_6.Text = "Paramédical"
    Me._b_critere_6.UseVisualStyleBackColor = False
    '
    '_b_critere_5
    '
    Me._b_critere_5.BackColor = System.Drawing.SystemColors.Control
    Me._b_critere_5.Cursor = System.Windows.Forms.Cursors.Default
    Me._b_critere_5.ForeColor = System.Drawing.SystemColors.ControlText
    Me.b_critere.SetIndex(Me._b_critere_5, CType(5, Short))
    Me._b_critere_5.Location = New System.Drawing.Point(8, 114)
    Me._b_critere_5.Name = "_b_critere_5"
    Me._b_critere_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._b_critere_5.Size = New System.Drawing.Size(71, 17)
    Me._b_critere_5.TabIndex = 23
    Me._b_critere_5.Text = "Imagerie"
    Me._b_critere_5.UseVisualStyleBackColor = False
    '
    '_b_critere_4
    '
    Me._b_critere_4.BackColor = System.Drawing.SystemColors.Control
    Me._b_critere_4.Cursor = System.Windows.Forms.Cursors.Default
    Me._b_critere_4.ForeColor = System.Drawing.SystemColors.ControlText
    Me.b_critere.SetIndex(Me._b_critere_4, CType(4, Short))
    Me._b_critere_4.Location = New System.Drawing.Point(8, 92)
    Me._b_critere_4.Name = "_b_critere_4"
    Me._b_critere_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._b_critere_4.Size = New System.Drawing.Size(71, 17)
    Me._b_critere_4.TabIndex = 22
    Me._b_critere_4.Text = "Biologie"
    Me._b_critere_4.UseVisualStyleBackColor = False
    '
    '_b_critere_3
    '
    Me._b_critere_3.BackColor = System.Drawing.SystemColors.Control
    Me._b_critere_3.Cursor = System.Windows.Forms.Cursors.Default
    Me._b_critere_3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.b_critere.SetIndex(Me._b_critere_3, CType(3, Short))
    Me._b_critere_3.Location = New System.Drawing.Point(8, 70)
    Me._b_critere_3.Name = "_b_critere_3"
    Me._b_critere_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._b_critere_3.Size = New System.Drawing.Size(71, 17)
    Me._b_critere_3.TabIndex = 21
    Me._b_critere_3.Text = "Médicaments"
    Me._b_critere_3.UseVisualStyleBackColor = False
    '
    '_b_critere_2
    '
    Me._b_critere_2.BackColor = System.Drawing.SystemColors.Control
    Me._b_critere_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._b_critere_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.b_critere.SetIndex(Me._b_critere_2, CType(2, Short))
    Me._b_critere_2.Location = New System.Drawing.Point(8, 48)
    Me._b_critere_2.Name = "_b_critere_2"
    Me._b_critere_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._b_critere_2.Size = New System.Drawing.Size(71, 17)
    Me._b_critere_2.TabIndex = 20
    Me._b_critere_2.Text = "Consultation"
    Me._b_critere_2.UseVisualStyleBackColor = False
    '
    '_b_critere_1
    '
    Me._b_critere_1.BackColor = System.Drawing.SystemColors.Control
    Me._b_critere_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._b_critere_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.b_critere.SetIndex(Me._b_critere_1, CType(1, Short))
    Me._b_critere_1.Location = New System.Drawing.Point(8, 26)
    Me._b_critere_1.Name = "_b_critere_1"
    Me._b_critere_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._b_critere_1.Size = New System.Drawing.Size(71, 17)
    Me._b_critere_1.TabIndex = 19
    Me._b_critere_1.Text = "Etat Civil"
    Me._b_critere_1.UseVisualStyleBackColor = False
    '
    'CNom
    '
    Me.CNom.BackColor = System.Drawing.Color.White
    Me.CNom.Cursor = System.Windows.Forms.Cursors.Default
    Me.CNom.ForeColor = System.Drawing.SystemColors.WindowText
    Me.CNom.Location = New System.Drawing.Point(20, 32)
    Me.CNom.Name = "CNom"
    Me.CNom.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.CNom.Size = New System.Drawing.Size(536, 21)
    Me.CNom.TabIndex = 9
    '
    'protection
    '
    Me.protection.BackColor = System.Drawing.Color.Gray
    Me.protection.BackgroundImage = CType(resources.GetObject("protection.BackgroundImage"), System.Drawing.Image)
    Me.protection.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.protection.Location = New System.Drawing.Point(628, 34)
    Me.protection.Name = "protection"
    Me.protection.Size = New System.Drawing.Size(33, 25)
    Me.protection.TabIndex = 32
    Me.protection.value = 0
    '
    'bouton_doc_precedent
    '
    Me.bouton_doc_precedent.BackColor = System.Drawing.SystemColors.Control
    Me.bouton_doc_precedent.Cursor = System.Windows.Forms.Cursors.Default
    Me.bouton_doc_precedent.ForeColor = System.Drawing.SystemColors.ControlText
    Me.bouton_doc_precedent.Location = New System.Drawing.Point(596, 34)
    Me.bouton_doc_precedent.Name = "bouton_doc_precedent"
    Me.bouton_doc_precedent.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.bouton_doc_precedent.Size = New System.Drawing.Size(33, 25)
    Me.bouton_doc_precedent.TabIndex = 31
    Me.bouton_doc_precedent.Text = "<"
    Me.bouton_doc_precedent.UseVisualStyleBackColor = False
    '
    'bouton_doc_debut
    '
    Me.bouton_doc_debut.BackColor = System.Drawing.SystemColors.Control
    Me.bouton_doc_debut.Cursor = System.Windows.Forms.Cursors.Default
    Me.bouton_doc_debut.ForeColor = System.Drawing.SystemColors.ControlText
    Me.bouton_doc_debut.Location = New System.Drawing.Point(563, 34)
    Me.bouton_doc_debut.Name = "bouton_doc_debut"
    Me.bouton_doc_debut.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.bouton_doc_debut.Size = New System.Drawing.Size(33, 25)
    Me.bouton_doc_debut.TabIndex = 30
    Me.bouton_doc_debut.Text = "<<"
    Me.bouton_doc_debut.UseVisualStyleBackColor = False
    '
    'bouton_doc_suivant
    '
    Me.bouton_doc_suivant.BackColor = System.Drawing.SystemColors.Control
    Me.bouton_doc_suivant.Cursor = System.Windows.Forms.Cursors.Default
    Me.bouton_doc_suivant.ForeColor = System.Drawing.SystemColors.ControlText
    Me.bouton_doc_suivant.Location = New System.Drawing.Point(661, 34)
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
    Me.bouton_doc_fin.Location = New System.Drawing.Point(694, 34)
    Me.bouton_doc_fin.Name = "bouton_doc_fin"
    Me.bouton_doc_fin.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.bouton_doc_fin.Size = New System.Drawing.Size(33, 25)
    Me.bouton_doc_fin.TabIndex = 28
    Me.bouton_doc_fin.Text = ">>"
    Me.bouton_doc_fin.UseVisualStyleBackColor = False
    '
    '_onglet_TabPage1
    '
    Me._onglet_TabPage1.Controls.Add(Me.SSFrame1)
    Me._onglet_TabPage1.Location = New System.Drawing.Point(4, 22)
    Me._onglet_TabPage1.Name = "_onglet_TabPage1"
    Me._onglet_TabPage1.Size = New System.Drawing.Size(741, 404)
    Me._onglet_TabPage1.TabIndex = 1
    Me._onglet_TabPage1.Text = "Etat Civil"
    '
    'SSFrame1
    '
    Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
    Me.SSFrame1.Controls.Add(Me._y_7)
    Me.SSFrame1.Controls.Add(Me._y_6)
    Me.SSFrame1.Controls.Add(Me._y_5)
    Me.SSFrame1.Controls.Add(Me._y_4)
    Me.SSFrame1.Controls.Add(Me._y_1)
    Me.SSFrame1.Controls.Add(Me._y_2)
    Me.SSFrame1.Controls.Add(Me._y_0)
    Me.SSFrame1.Controls.Add(Me._nom_1)
    Me.SSFrame1.Controls.Add(Me._y_3)
    Me.SSFrame1.Controls.Add(Me._situation_0)
    Me.SSFrame1.Controls.Add(Me._x_0)
    Me.SSFrame1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.SSFrame1.Location = New System.Drawing.Point(8, 24)
    Me.SSFrame1.Name = "SSFrame1"
    Me.SSFrame1.Padding = New System.Windows.Forms.Padding(0)
    Me.SSFrame1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.SSFrame1.Size = New System.Drawing.Size(737, 393)
    Me.SSFrame1.TabIndex = 34
    Me.SSFrame1.TabStop = False
    '
    '_y_7
    '
    Me._y_7.BackColor = System.Drawing.SystemColors.Control
    Me._y_7.Controls.Add(Me._tdate_3)
    Me._y_7.Controls.Add(Me._tdate_2)
    Me._y_7.Controls.Add(Me._x_4)
    Me._y_7.Controls.Add(Me._x_3)
    Me._y_7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_7, CType(7, Short))
    Me._y_7.Location = New System.Drawing.Point(377, 49)
    Me._y_7.Name = "_y_7"
    Me._y_7.Padding = New System.Windows.Forms.Padding(0)
    Me._y_7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_7.Size = New System.Drawing.Size(334, 41)
    Me._y_7.TabIndex = 74
    Me._y_7.TabStop = False
    Me._y_7.Text = "Date de la dernière modification du dossier"
    '
    '_tdate_3
    '
    Me._tdate_3.AcceptsReturn = True
    Me._tdate_3.BackColor = System.Drawing.SystemColors.Window
    Me._tdate_3.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._tdate_3.ForeColor = System.Drawing.SystemColors.WindowText
    Me.tdate.SetIndex(Me._tdate_3, CType(3, Short))
    Me._tdate_3.Location = New System.Drawing.Point(239, 15)
    Me._tdate_3.MaxLength = 0
    Me._tdate_3.Name = "_tdate_3"
    Me._tdate_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._tdate_3.Size = New System.Drawing.Size(69, 20)
    Me._tdate_3.TabIndex = 76
    '
    '_tdate_2
    '
    Me._tdate_2.AcceptsReturn = True
    Me._tdate_2.BackColor = System.Drawing.SystemColors.Window
    Me._tdate_2.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._tdate_2.ForeColor = System.Drawing.SystemColors.WindowText
    Me.tdate.SetIndex(Me._tdate_2, CType(2, Short))
    Me._tdate_2.Location = New System.Drawing.Point(84, 15)
    Me._tdate_2.MaxLength = 0
    Me._tdate_2.Name = "_tdate_2"
    Me._tdate_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._tdate_2.Size = New System.Drawing.Size(69, 20)
    Me._tdate_2.TabIndex = 75
    '
    '_x_4
    '
    Me._x_4.AutoSize = True
    Me._x_4.BackColor = System.Drawing.SystemColors.Control
    Me._x_4.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_4.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_4, CType(4, Short))
    Me._x_4.Location = New System.Drawing.Point(183, 17)
    Me._x_4.Name = "_x_4"
    Me._x_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_4.Size = New System.Drawing.Size(58, 13)
    Me._x_4.TabIndex = 78
    Me._x_4.Text = "Date max :"
    '
    '_x_3
    '
    Me._x_3.AutoSize = True
    Me._x_3.BackColor = System.Drawing.SystemColors.Control
    Me._x_3.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_3, CType(3, Short))
    Me._x_3.Location = New System.Drawing.Point(32, 18)
    Me._x_3.Name = "_x_3"
    Me._x_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_3.Size = New System.Drawing.Size(55, 13)
    Me._x_3.TabIndex = 77
    Me._x_3.Text = "Date min :"
    '
    '_y_6
    '
    Me._y_6.BackColor = System.Drawing.SystemColors.Control
    Me._y_6.Controls.Add(Me._tdate_0)
    Me._y_6.Controls.Add(Me._tdate_1)
    Me._y_6.Controls.Add(Me._x_1)
    Me._y_6.Controls.Add(Me._x_2)
    Me._y_6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_6, CType(6, Short))
    Me._y_6.Location = New System.Drawing.Point(16, 48)
    Me._y_6.Name = "_y_6"
    Me._y_6.Padding = New System.Windows.Forms.Padding(0)
    Me._y_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_6.Size = New System.Drawing.Size(334, 41)
    Me._y_6.TabIndex = 69
    Me._y_6.TabStop = False
    Me._y_6.Text = "Date de la création du dossier"
    '
    '_tdate_0
    '
    Me._tdate_0.AcceptsReturn = True
    Me._tdate_0.BackColor = System.Drawing.SystemColors.Window
    Me._tdate_0.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._tdate_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me.tdate.SetIndex(Me._tdate_0, CType(0, Short))
    Me._tdate_0.Location = New System.Drawing.Point(78, 16)
    Me._tdate_0.MaxLength = 0
    Me._tdate_0.Name = "_tdate_0"
    Me._tdate_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._tdate_0.Size = New System.Drawing.Size(69, 20)
    Me._tdate_0.TabIndex = 71
    '
    '_tdate_1
    '
    Me._tdate_1.AcceptsReturn = True
    Me._tdate_1.BackColor = System.Drawing.SystemColors.Window
    Me._tdate_1.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._tdate_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.tdate.SetIndex(Me._tdate_1, CType(1, Short))
    Me._tdate_1.Location = New System.Drawing.Point(236, 16)
    Me._tdate_1.MaxLength = 0
    Me._tdate_1.Name = "_tdate_1"
    Me._tdate_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._tdate_1.Size = New System.Drawing.Size(69, 20)
    Me._tdate_1.TabIndex = 70
    '
    '_x_1
    '
    Me._x_1.AutoSize = True
    Me._x_1.BackColor = System.Drawing.SystemColors.Control
    Me._x_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_1, CType(1, Short))
    Me._x_1.Location = New System.Drawing.Point(26, 18)
    Me._x_1.Name = "_x_1"
    Me._x_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_1.Size = New System.Drawing.Size(55, 13)
    Me._x_1.TabIndex = 73
    Me._x_1.Text = "Date min :"
    '
    '_x_2
    '
    Me._x_2.AutoSize = True
    Me._x_2.BackColor = System.Drawing.SystemColors.Control
    Me._x_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_2, CType(2, Short))
    Me._x_2.Location = New System.Drawing.Point(180, 18)
    Me._x_2.Name = "_x_2"
    Me._x_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_2.Size = New System.Drawing.Size(58, 13)
    Me._x_2.TabIndex = 72
    Me._x_2.Text = "Date max :"
    '
    '_y_5
    '
    Me._y_5.BackColor = System.Drawing.SystemColors.Control
    Me._y_5.Controls.Add(Me.lpays)
    Me._y_5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_5, CType(5, Short))
    Me._y_5.Location = New System.Drawing.Point(16, 193)
    Me._y_5.Name = "_y_5"
    Me._y_5.Padding = New System.Windows.Forms.Padding(0)
    Me._y_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_5.Size = New System.Drawing.Size(255, 152)
    Me._y_5.TabIndex = 67
    Me._y_5.TabStop = False
    Me._y_5.Text = "Pays d'origine"
    '
    'lpays
    '
    Me.lpays.BackColor = System.Drawing.SystemColors.Window
    Me.lpays.Cursor = System.Windows.Forms.Cursors.Default
    Me.lpays.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lpays.Items.AddRange(New Object() {" "})
    Me.lpays.Location = New System.Drawing.Point(10, 18)
    Me.lpays.Name = "lpays"
    Me.lpays.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lpays.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
    Me.lpays.Size = New System.Drawing.Size(235, 121)
    Me.lpays.Sorted = True
    Me.lpays.TabIndex = 68
    '
    '_y_4
    '
    Me._y_4.BackColor = System.Drawing.SystemColors.Control
    Me._y_4.Controls.Add(Me._situation_3)
    Me._y_4.Controls.Add(Me._situation_4)
    Me._y_4.Controls.Add(Me._situation_5)
    Me._y_4.Controls.Add(Me._situation_1)
    Me._y_4.Controls.Add(Me._situation_2)
    Me._y_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_4, CType(4, Short))
    Me._y_4.Location = New System.Drawing.Point(308, 141)
    Me._y_4.Name = "_y_4"
    Me._y_4.Padding = New System.Windows.Forms.Padding(0)
    Me._y_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_4.Size = New System.Drawing.Size(400, 41)
    Me._y_4.TabIndex = 61
    Me._y_4.TabStop = False
    Me._y_4.Text = "Situation de famille"
    '
    '_situation_3
    '
    Me._situation_3.BackColor = System.Drawing.SystemColors.Control
    Me._situation_3.Cursor = System.Windows.Forms.Cursors.Default
    Me._situation_3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.situation.SetIndex(Me._situation_3, CType(3, Short))
    Me._situation_3.Location = New System.Drawing.Point(315, 17)
    Me._situation_3.Name = "_situation_3"
    Me._situation_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._situation_3.Size = New System.Drawing.Size(62, 15)
    Me._situation_3.TabIndex = 62
    Me._situation_3.Tag = "0"
    Me._situation_3.Text = "Marital"
    Me._situation_3.UseVisualStyleBackColor = False
    '
    '_situation_4
    '
    Me._situation_4.BackColor = System.Drawing.SystemColors.Control
    Me._situation_4.Cursor = System.Windows.Forms.Cursors.Default
    Me._situation_4.ForeColor = System.Drawing.SystemColors.ControlText
    Me.situation.SetIndex(Me._situation_4, CType(4, Short))
    Me._situation_4.Location = New System.Drawing.Point(243, 17)
    Me._situation_4.Name = "_situation_4"
    Me._situation_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._situation_4.Size = New System.Drawing.Size(62, 15)
    Me._situation_4.TabIndex = 63
    Me._situation_4.Tag = "0"
    Me._situation_4.Text = "Divorcé"
    Me._situation_4.UseVisualStyleBackColor = False
    '
    '_situation_5
    '
    Me._situation_5.BackColor = System.Drawing.SystemColors.Control
    Me._situation_5.Cursor = System.Windows.Forms.Cursors.Default
    Me._situation_5.ForeColor = System.Drawing.SystemColors.ControlText
    Me.situation.SetIndex(Me._situation_5, CType(5, Short))
    Me._situation_5.Location = New System.Drawing.Point(181, 17)
    Me._situation_5.Name = "_situation_5"
    Me._situation_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._situation_5.Size = New System.Drawing.Size(44, 15)
    Me._situation_5.TabIndex = 64
    Me._situation_5.Tag = "0"
    Me._situation_5.Text = "Veuf"
    Me._situation_5.UseVisualStyleBackColor = False
    '
    '_situation_1
    '
    Me._situation_1.BackColor = System.Drawing.SystemColors.Control
    Me._situation_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._situation_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.situation.SetIndex(Me._situation_1, CType(1, Short))
    Me._situation_1.Location = New System.Drawing.Point(89, 17)
    Me._situation_1.Name = "_situation_1"
    Me._situation_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._situation_1.Size = New System.Drawing.Size(70, 15)
    Me._situation_1.TabIndex = 65
    Me._situation_1.Tag = "0"
    Me._situation_1.Text = "Célibataire"
    Me._situation_1.UseVisualStyleBackColor = False
    '
    '_situation_2
    '
    Me._situation_2.BackColor = System.Drawing.SystemColors.Control
    Me._situation_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._situation_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.situation.SetIndex(Me._situation_2, CType(2, Short))
    Me._situation_2.Location = New System.Drawing.Point(22, 17)
    Me._situation_2.Name = "_situation_2"
    Me._situation_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._situation_2.Size = New System.Drawing.Size(50, 15)
    Me._situation_2.TabIndex = 66
    Me._situation_2.Tag = "0"
    Me._situation_2.Text = "Marié"
    Me._situation_2.UseVisualStyleBackColor = False
    '
    '_y_1
    '
    Me._y_1.BackColor = System.Drawing.SystemColors.Control
    Me._y_1.Controls.Add(Me._nb_enfant_0)
    Me._y_1.Controls.Add(Me._nb_enfant_1)
    Me._y_1.Controls.Add(Me._x_12)
    Me._y_1.Controls.Add(Me._x_13)
    Me._y_1.Controls.Add(Me._x_14)
    Me._y_1.Controls.Add(Me._x_15)
    Me._y_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_1, CType(1, Short))
    Me._y_1.Location = New System.Drawing.Point(16, 141)
    Me._y_1.Name = "_y_1"
    Me._y_1.Padding = New System.Windows.Forms.Padding(0)
    Me._y_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_1.Size = New System.Drawing.Size(255, 41)
    Me._y_1.TabIndex = 54
    Me._y_1.TabStop = False
    Me._y_1.Text = "Enfants"
    '
    '_nb_enfant_0
    '
    Me._nb_enfant_0.AcceptsReturn = True
    Me._nb_enfant_0.BackColor = System.Drawing.SystemColors.Window
    Me._nb_enfant_0.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._nb_enfant_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me.nb_enfant.SetIndex(Me._nb_enfant_0, CType(0, Short))
    Me._nb_enfant_0.Location = New System.Drawing.Point(83, 15)
    Me._nb_enfant_0.MaxLength = 0
    Me._nb_enfant_0.Name = "_nb_enfant_0"
    Me._nb_enfant_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._nb_enfant_0.Size = New System.Drawing.Size(27, 20)
    Me._nb_enfant_0.TabIndex = 56
    '
    '_nb_enfant_1
    '
    Me._nb_enfant_1.AcceptsReturn = True
    Me._nb_enfant_1.BackColor = System.Drawing.SystemColors.Window
    Me._nb_enfant_1.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._nb_enfant_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.nb_enfant.SetIndex(Me._nb_enfant_1, CType(1, Short))
    Me._nb_enfant_1.Location = New System.Drawing.Point(189, 15)
    Me._nb_enfant_1.MaxLength = 0
    Me._nb_enfant_1.Name = "_nb_enfant_1"
    Me._nb_enfant_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._nb_enfant_1.Size = New System.Drawing.Size(27, 20)
    Me._nb_enfant_1.TabIndex = 55
    '
    '_x_12
    '
    Me._x_12.AutoSize = True
    Me._x_12.BackColor = System.Drawing.SystemColors.Control
    Me._x_12.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_12.ForeColor = System.Drawing.Color.Black
    Me.x.SetIndex(Me._x_12, CType(12, Short))
    Me._x_12.Location = New System.Drawing.Point(16, 17)
    Me._x_12.Name = "_x_12"
    Me._x_12.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_12.Size = New System.Drawing.Size(70, 13)
    Me._x_12.TabIndex = 60
    Me._x_12.Text = "Nombre Min :"
    '
    '_x_13
    '
    Me._x_13.AutoSize = True
    Me._x_13.BackColor = System.Drawing.SystemColors.Control
    Me._x_13.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_13.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_13, CType(13, Short))
    Me._x_13.Location = New System.Drawing.Point(119, 18)
    Me._x_13.Name = "_x_13"
    Me._x_13.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_13.Size = New System.Drawing.Size(73, 13)
    Me._x_13.TabIndex = 59
    Me._x_13.Text = "Nombre Max :"
    '
    '_x_14
    '
    Me._x_14.AutoSize = True
    Me._x_14.BackColor = System.Drawing.SystemColors.Control
    Me._x_14.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_14.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_14, CType(14, Short))
    Me._x_14.Location = New System.Drawing.Point(284, 22)
    Me._x_14.Name = "_x_14"
    Me._x_14.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_14.Size = New System.Drawing.Size(25, 13)
    Me._x_14.TabIndex = 58
    Me._x_14.Text = "Ans"
    '
    '_x_15
    '
    Me._x_15.AutoSize = True
    Me._x_15.BackColor = System.Drawing.SystemColors.Control
    Me._x_15.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_15.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_15, CType(15, Short))
    Me._x_15.Location = New System.Drawing.Point(340, 23)
    Me._x_15.Name = "_x_15"
    Me._x_15.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_15.Size = New System.Drawing.Size(29, 13)
    Me._x_15.TabIndex = 57
    Me._x_15.Text = "Mois"
    '
    '_y_2
    '
    Me._y_2.BackColor = System.Drawing.SystemColors.Control
    Me._y_2.Controls.Add(Me._age_0)
    Me._y_2.Controls.Add(Me._age_1)
    Me._y_2.Controls.Add(Me._age_2)
    Me._y_2.Controls.Add(Me._age_3)
    Me._y_2.Controls.Add(Me._x_10)
    Me._y_2.Controls.Add(Me._x_5)
    Me._y_2.Controls.Add(Me._x_6)
    Me._y_2.Controls.Add(Me._x_7)
    Me._y_2.Controls.Add(Me._x_8)
    Me._y_2.Controls.Add(Me._x_9)
    Me._y_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_2, CType(2, Short))
    Me._y_2.Location = New System.Drawing.Point(309, 94)
    Me._y_2.Name = "_y_2"
    Me._y_2.Padding = New System.Windows.Forms.Padding(0)
    Me._y_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_2.Size = New System.Drawing.Size(400, 41)
    Me._y_2.TabIndex = 43
    Me._y_2.TabStop = False
    Me._y_2.Text = "Age"
    '
    '_age_0
    '
    Me._age_0.AcceptsReturn = True
    Me._age_0.BackColor = System.Drawing.SystemColors.Window
    Me._age_0.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_0, CType(0, Short))
    Me._age_0.Location = New System.Drawing.Point(79, 13)
    Me._age_0.MaxLength = 0
    Me._age_0.Name = "_age_0"
    Me._age_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_0.Size = New System.Drawing.Size(27, 20)
    Me._age_0.TabIndex = 47
    '
    '_age_1
    '
    Me._age_1.AcceptsReturn = True
    Me._age_1.BackColor = System.Drawing.SystemColors.Window
    Me._age_1.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_1, CType(1, Short))
    Me._age_1.Location = New System.Drawing.Point(139, 13)
    Me._age_1.MaxLength = 0
    Me._age_1.Name = "_age_1"
    Me._age_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_1.Size = New System.Drawing.Size(27, 20)
    Me._age_1.TabIndex = 46
    '
    '_age_2
    '
    Me._age_2.AcceptsReturn = True
    Me._age_2.BackColor = System.Drawing.SystemColors.Window
    Me._age_2.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_2.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_2, CType(2, Short))
    Me._age_2.Location = New System.Drawing.Point(270, 13)
    Me._age_2.MaxLength = 0
    Me._age_2.Name = "_age_2"
    Me._age_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_2.Size = New System.Drawing.Size(27, 20)
    Me._age_2.TabIndex = 45
    '
    '_age_3
    '
    Me._age_3.AcceptsReturn = True
    Me._age_3.BackColor = System.Drawing.SystemColors.Window
    Me._age_3.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_3.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_3, CType(3, Short))
    Me._age_3.Location = New System.Drawing.Point(326, 13)
    Me._age_3.MaxLength = 0
    Me._age_3.Name = "_age_3"
    Me._age_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_3.Size = New System.Drawing.Size(27, 20)
    Me._age_3.TabIndex = 44
    '
    '_x_10
    '
    Me._x_10.AutoSize = True
    Me._x_10.BackColor = System.Drawing.SystemColors.Control
    Me._x_10.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_10.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_10, CType(10, Short))
    Me._x_10.Location = New System.Drawing.Point(24, 16)
    Me._x_10.Name = "_x_10"
    Me._x_10.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_10.Size = New System.Drawing.Size(52, 13)
    Me._x_10.TabIndex = 53
    Me._x_10.Text = "Age Min :"
    '
    '_x_5
    '
    Me._x_5.AutoSize = True
    Me._x_5.BackColor = System.Drawing.SystemColors.Control
    Me._x_5.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_5.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_5, CType(5, Short))
    Me._x_5.Location = New System.Drawing.Point(115, 16)
    Me._x_5.Name = "_x_5"
    Me._x_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_5.Size = New System.Drawing.Size(25, 13)
    Me._x_5.TabIndex = 52
    Me._x_5.Text = "Ans"
    '
    '_x_6
    '
    Me._x_6.AutoSize = True
    Me._x_6.BackColor = System.Drawing.SystemColors.Control
    Me._x_6.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_6.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_6, CType(6, Short))
    Me._x_6.Location = New System.Drawing.Point(171, 16)
    Me._x_6.Name = "_x_6"
    Me._x_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_6.Size = New System.Drawing.Size(29, 13)
    Me._x_6.TabIndex = 51
    Me._x_6.Text = "Mois"
    '
    '_x_7
    '
    Me._x_7.AutoSize = True
    Me._x_7.BackColor = System.Drawing.SystemColors.Control
    Me._x_7.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_7.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_7, CType(7, Short))
    Me._x_7.Location = New System.Drawing.Point(216, 16)
    Me._x_7.Name = "_x_7"
    Me._x_7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_7.Size = New System.Drawing.Size(52, 13)
    Me._x_7.TabIndex = 50
    Me._x_7.Text = "Age Max:"
    '
    '_x_8
    '
    Me._x_8.AutoSize = True
    Me._x_8.BackColor = System.Drawing.SystemColors.Control
    Me._x_8.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_8.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_8, CType(8, Short))
    Me._x_8.Location = New System.Drawing.Point(302, 16)
    Me._x_8.Name = "_x_8"
    Me._x_8.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_8.Size = New System.Drawing.Size(25, 13)
    Me._x_8.TabIndex = 49
    Me._x_8.Text = "Ans"
    '
    '_x_9
    '
    Me._x_9.AutoSize = True
    Me._x_9.BackColor = System.Drawing.SystemColors.Control
    Me._x_9.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_9.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_9, CType(9, Short))
    Me._x_9.Location = New System.Drawing.Point(358, 16)
    Me._x_9.Name = "_x_9"
    Me._x_9.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_9.Size = New System.Drawing.Size(29, 13)
    Me._x_9.TabIndex = 48
    Me._x_9.Text = "Mois"
    '
    '_y_0
    '
    Me._y_0.BackColor = System.Drawing.SystemColors.Control
    Me._y_0.Controls.Add(Me._sexe_2)
    Me._y_0.Controls.Add(Me._sexe_1)
    Me._y_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_0, CType(0, Short))
    Me._y_0.Location = New System.Drawing.Point(16, 94)
    Me._y_0.Name = "_y_0"
    Me._y_0.Padding = New System.Windows.Forms.Padding(0)
    Me._y_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_0.Size = New System.Drawing.Size(255, 41)
    Me._y_0.TabIndex = 40
    Me._y_0.TabStop = False
    Me._y_0.Text = "Sexe"
    '
    '_sexe_2
    '
    Me._sexe_2.BackColor = System.Drawing.SystemColors.Control
    Me._sexe_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._sexe_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.sexe.SetIndex(Me._sexe_2, CType(2, Short))
    Me._sexe_2.Location = New System.Drawing.Point(123, 16)
    Me._sexe_2.Name = "_sexe_2"
    Me._sexe_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._sexe_2.Size = New System.Drawing.Size(66, 15)
    Me._sexe_2.TabIndex = 41
    Me._sexe_2.Tag = "0"
    Me._sexe_2.Text = "Féminin"
    Me._sexe_2.UseVisualStyleBackColor = False
    '
    '_sexe_1
    '
    Me._sexe_1.BackColor = System.Drawing.SystemColors.Control
    Me._sexe_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._sexe_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.sexe.SetIndex(Me._sexe_1, CType(1, Short))
    Me._sexe_1.Location = New System.Drawing.Point(37, 16)
    Me._sexe_1.Name = "_sexe_1"
    Me._sexe_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._sexe_1.Size = New System.Drawing.Size(69, 15)
    Me._sexe_1.TabIndex = 42
    Me._sexe_1.Tag = "0"
    Me._sexe_1.Text = "Masculin"
    Me._sexe_1.UseVisualStyleBackColor = False
    '
    '_nom_1
    '
    Me._nom_1.AcceptsReturn = True
    Me._nom_1.BackColor = System.Drawing.SystemColors.Window
    Me._nom_1.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._nom_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.nom.SetIndex(Me._nom_1, CType(1, Short))
    Me._nom_1.Location = New System.Drawing.Point(124, 20)
    Me._nom_1.MaxLength = 0
    Me._nom_1.Name = "_nom_1"
    Me._nom_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._nom_1.Size = New System.Drawing.Size(584, 20)
    Me._nom_1.TabIndex = 39
    '
    '_y_3
    '
    Me._y_3.BackColor = System.Drawing.SystemColors.Control
    Me._y_3.Controls.Add(Me._lprofession_0)
    Me._y_3.Controls.Add(Me._lprofession_1)
    Me._y_3.Controls.Add(Me._x_16)
    Me._y_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_3, CType(3, Short))
    Me._y_3.Location = New System.Drawing.Point(308, 194)
    Me._y_3.Name = "_y_3"
    Me._y_3.Padding = New System.Windows.Forms.Padding(0)
    Me._y_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_3.Size = New System.Drawing.Size(400, 152)
    Me._y_3.TabIndex = 35
    Me._y_3.TabStop = False
    Me._y_3.Text = "Professions"
    '
    '_lprofession_0
    '
    Me._lprofession_0.BackColor = System.Drawing.SystemColors.Window
    Me._lprofession_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._lprofession_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lprofession.SetIndex(Me._lprofession_0, CType(0, Short))
    Me._lprofession_0.Items.AddRange(New Object() {" "})
    Me._lprofession_0.Location = New System.Drawing.Point(11, 19)
    Me._lprofession_0.Name = "_lprofession_0"
    Me._lprofession_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lprofession_0.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
    Me._lprofession_0.Size = New System.Drawing.Size(173, 121)
    Me._lprofession_0.Sorted = True
    Me._lprofession_0.TabIndex = 37
    '
    '_lprofession_1
    '
    Me._lprofession_1.BackColor = System.Drawing.SystemColors.Window
    Me._lprofession_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._lprofession_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.lprofession.SetIndex(Me._lprofession_1, CType(1, Short))
    Me._lprofession_1.Items.AddRange(New Object() {" "})
    Me._lprofession_1.Location = New System.Drawing.Point(219, 18)
    Me._lprofession_1.Name = "_lprofession_1"
    Me._lprofession_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._lprofession_1.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
    Me._lprofession_1.Size = New System.Drawing.Size(173, 121)
    Me._lprofession_1.Sorted = True
    Me._lprofession_1.TabIndex = 36
    '
    '_x_16
    '
    Me._x_16.BackColor = System.Drawing.SystemColors.Control
    Me._x_16.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_16.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_16, CType(16, Short))
    Me._x_16.Location = New System.Drawing.Point(194, 64)
    Me._x_16.Name = "_x_16"
    Me._x_16.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_16.Size = New System.Drawing.Size(19, 15)
    Me._x_16.TabIndex = 38
    Me._x_16.Text = "ET"
    '
    '_situation_0
    '
    Me._situation_0.BackColor = System.Drawing.SystemColors.Control
    Me._situation_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._situation_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.situation.SetIndex(Me._situation_0, CType(0, Short))
    Me._situation_0.Location = New System.Drawing.Point(392, 24)
    Me._situation_0.Name = "_situation_0"
    Me._situation_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._situation_0.Size = New System.Drawing.Size(50, 15)
    Me._situation_0.TabIndex = 80
    Me._situation_0.Tag = "0"
    Me._situation_0.Text = "vide"
    Me._situation_0.UseVisualStyleBackColor = False
    Me._situation_0.Visible = False
    '
    '_x_0
    '
    Me._x_0.BackColor = System.Drawing.SystemColors.Control
    Me._x_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_0, CType(0, Short))
    Me._x_0.Location = New System.Drawing.Point(29, 24)
    Me._x_0.Name = "_x_0"
    Me._x_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_0.Size = New System.Drawing.Size(83, 13)
    Me._x_0.TabIndex = 79
    Me._x_0.Text = "Nom du critère :"
    '
    '_onglet_TabPage2
    '
    Me._onglet_TabPage2.Controls.Add(Me.SSFrame2)
    Me._onglet_TabPage2.Location = New System.Drawing.Point(4, 22)
    Me._onglet_TabPage2.Name = "_onglet_TabPage2"
    Me._onglet_TabPage2.Size = New System.Drawing.Size(741, 404)
    Me._onglet_TabPage2.TabIndex = 2
    Me._onglet_TabPage2.Text = "Consultation"
    '
    'SSFrame2
    '
    Me.SSFrame2.BackColor = System.Drawing.SystemColors.Control
    Me.SSFrame2.Controls.Add(Me._y_10)
    Me.SSFrame2.Controls.Add(Me._y_8)
    Me.SSFrame2.Controls.Add(Me._y_9)
    Me.SSFrame2.Controls.Add(Me._nom_2)
    Me.SSFrame2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.SSFrame2.Location = New System.Drawing.Point(8, 24)
    Me.SSFrame2.Name = "SSFrame2"
    Me.SSFrame2.Padding = New System.Windows.Forms.Padding(0)
    Me.SSFrame2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.SSFrame2.Size = New System.Drawing.Size(737, 385)
    Me.SSFrame2.TabIndex = 81
    Me.SSFrame2.TabStop = False
    '
    '_y_10
    '
    Me._y_10.BackColor = System.Drawing.SystemColors.Control
    Me._y_10.Controls.Add(Me._tdate_4)
    Me._y_10.Controls.Add(Me._tdate_5)
    Me._y_10.Controls.Add(Me._x_27)
    Me._y_10.Controls.Add(Me._x_26)
    Me._y_10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_10, CType(10, Short))
    Me._y_10.Location = New System.Drawing.Point(8, 58)
    Me._y_10.Name = "_y_10"
    Me._y_10.Padding = New System.Windows.Forms.Padding(0)
    Me._y_10.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_10.Size = New System.Drawing.Size(334, 41)
    Me._y_10.TabIndex = 96
    Me._y_10.TabStop = False
    Me._y_10.Text = "Date de la consultation"
    '
    '_tdate_4
    '
    Me._tdate_4.AcceptsReturn = True
    Me._tdate_4.BackColor = System.Drawing.SystemColors.Window
    Me._tdate_4.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._tdate_4.ForeColor = System.Drawing.SystemColors.WindowText
    Me.tdate.SetIndex(Me._tdate_4, CType(4, Short))
    Me._tdate_4.Location = New System.Drawing.Point(78, 16)
    Me._tdate_4.MaxLength = 0
    Me._tdate_4.Name = "_tdate_4"
    Me._tdate_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._tdate_4.Size = New System.Drawing.Size(69, 20)
    Me._tdate_4.TabIndex = 98
    '
    '_tdate_5
    '
    Me._tdate_5.AcceptsReturn = True
    Me._tdate_5.BackColor = System.Drawing.SystemColors.Window
    Me._tdate_5.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._tdate_5.ForeColor = System.Drawing.SystemColors.WindowText
    Me.tdate.SetIndex(Me._tdate_5, CType(5, Short))
    Me._tdate_5.Location = New System.Drawing.Point(236, 16)
    Me._tdate_5.MaxLength = 0
    Me._tdate_5.Name = "_tdate_5"
    Me._tdate_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._tdate_5.Size = New System.Drawing.Size(69, 20)
    Me._tdate_5.TabIndex = 97
    '
    '_x_27
    '
    Me._x_27.AutoSize = True
    Me._x_27.BackColor = System.Drawing.SystemColors.Control
    Me._x_27.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_27.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_27, CType(27, Short))
    Me._x_27.Location = New System.Drawing.Point(26, 18)
    Me._x_27.Name = "_x_27"
    Me._x_27.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_27.Size = New System.Drawing.Size(55, 13)
    Me._x_27.TabIndex = 100
    Me._x_27.Text = "Date min :"
    '
    '_x_26
    '
    Me._x_26.AutoSize = True
    Me._x_26.BackColor = System.Drawing.SystemColors.Control
    Me._x_26.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_26.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_26, CType(26, Short))
    Me._x_26.Location = New System.Drawing.Point(180, 18)
    Me._x_26.Name = "_x_26"
    Me._x_26.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_26.Size = New System.Drawing.Size(58, 13)
    Me._x_26.TabIndex = 99
    Me._x_26.Text = "Date max :"
    '
    '_y_8
    '
    Me._y_8.BackColor = System.Drawing.SystemColors.Control
    Me._y_8.Controls.Add(Me._age_4)
    Me._y_8.Controls.Add(Me._age_5)
    Me._y_8.Controls.Add(Me._age_6)
    Me._y_8.Controls.Add(Me._age_7)
    Me._y_8.Controls.Add(Me._x_25)
    Me._y_8.Controls.Add(Me._x_24)
    Me._y_8.Controls.Add(Me._x_23)
    Me._y_8.Controls.Add(Me._x_22)
    Me._y_8.Controls.Add(Me._x_21)
    Me._y_8.Controls.Add(Me._x_20)
    Me._y_8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_8, CType(8, Short))
    Me._y_8.Location = New System.Drawing.Point(356, 60)
    Me._y_8.Name = "_y_8"
    Me._y_8.Padding = New System.Windows.Forms.Padding(0)
    Me._y_8.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_8.Size = New System.Drawing.Size(371, 41)
    Me._y_8.TabIndex = 85
    Me._y_8.TabStop = False
    Me._y_8.Text = "Age du patient le jour de la consultation"
    '
    '_age_4
    '
    Me._age_4.AcceptsReturn = True
    Me._age_4.BackColor = System.Drawing.SystemColors.Window
    Me._age_4.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_4.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_4, CType(4, Short))
    Me._age_4.Location = New System.Drawing.Point(63, 13)
    Me._age_4.MaxLength = 0
    Me._age_4.Name = "_age_4"
    Me._age_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_4.Size = New System.Drawing.Size(27, 20)
    Me._age_4.TabIndex = 89
    '
    '_age_5
    '
    Me._age_5.AcceptsReturn = True
    Me._age_5.BackColor = System.Drawing.SystemColors.Window
    Me._age_5.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_5.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_5, CType(5, Short))
    Me._age_5.Location = New System.Drawing.Point(123, 13)
    Me._age_5.MaxLength = 0
    Me._age_5.Name = "_age_5"
    Me._age_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_5.Size = New System.Drawing.Size(27, 20)
    Me._age_5.TabIndex = 88
    '
    '_age_6
    '
    Me._age_6.AcceptsReturn = True
    Me._age_6.BackColor = System.Drawing.SystemColors.Window
    Me._age_6.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_6.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_6, CType(6, Short))
    Me._age_6.Location = New System.Drawing.Point(254, 13)
    Me._age_6.MaxLength = 0
    Me._age_6.Name = "_age_6"
    Me._age_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_6.Size = New System.Drawing.Size(27, 20)
    Me._age_6.TabIndex = 87
    '
    '_age_7
    '
    Me._age_7.AcceptsReturn = True
    Me._age_7.BackColor = System.Drawing.SystemColors.Window
    Me._age_7.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_7.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_7, CType(7, Short))
    Me._age_7.Location = New System.Drawing.Point(310, 13)
    Me._age_7.MaxLength = 0
    Me._age_7.Name = "_age_7"
    Me._age_7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_7.Size = New System.Drawing.Size(27, 20)
    Me._age_7.TabIndex = 86
    '
    '_x_25
    '
    Me._x_25.AutoSize = True
    Me._x_25.BackColor = System.Drawing.SystemColors.Control
    Me._x_25.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_25.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_25, CType(25, Short))
    Me._x_25.Location = New System.Drawing.Point(8, 16)
    Me._x_25.Name = "_x_25"
    Me._x_25.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_25.Size = New System.Drawing.Size(52, 13)
    Me._x_25.TabIndex = 95
    Me._x_25.Text = "Age Min :"
    '
    '_x_24
    '
    Me._x_24.AutoSize = True
    Me._x_24.BackColor = System.Drawing.SystemColors.Control
    Me._x_24.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_24.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_24, CType(24, Short))
    Me._x_24.Location = New System.Drawing.Point(93, 16)
    Me._x_24.Name = "_x_24"
    Me._x_24.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_24.Size = New System.Drawing.Size(25, 13)
    Me._x_24.TabIndex = 94
    Me._x_24.Text = "Ans"
    '
    '_x_23
    '
    Me._x_23.AutoSize = True
    Me._x_23.BackColor = System.Drawing.SystemColors.Control
    Me._x_23.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_23.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_23, CType(23, Short))
    Me._x_23.Location = New System.Drawing.Point(154, 16)
    Me._x_23.Name = "_x_23"
    Me._x_23.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_23.Size = New System.Drawing.Size(29, 13)
    Me._x_23.TabIndex = 93
    Me._x_23.Text = "Mois"
    '
    '_x_22
    '
    Me._x_22.AutoSize = True
    Me._x_22.BackColor = System.Drawing.SystemColors.Control
    Me._x_22.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_22.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_22, CType(22, Short))
    Me._x_22.Location = New System.Drawing.Point(200, 16)
    Me._x_22.Name = "_x_22"
    Me._x_22.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_22.Size = New System.Drawing.Size(55, 13)
    Me._x_22.TabIndex = 92
    Me._x_22.Text = "Age Max :"
    '
    '_x_21
    '
    Me._x_21.AutoSize = True
    Me._x_21.BackColor = System.Drawing.SystemColors.Control
    Me._x_21.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_21.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_21, CType(21, Short))
    Me._x_21.Location = New System.Drawing.Point(284, 16)
    Me._x_21.Name = "_x_21"
    Me._x_21.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_21.Size = New System.Drawing.Size(25, 13)
    Me._x_21.TabIndex = 91
    Me._x_21.Text = "Ans"
    '
    '_x_20
    '
    Me._x_20.AutoSize = True
    Me._x_20.BackColor = System.Drawing.SystemColors.Control
    Me._x_20.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_20.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_20, CType(20, Short))
    Me._x_20.Location = New System.Drawing.Point(339, 17)
    Me._x_20.Name = "_x_20"
    Me._x_20.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_20.Size = New System.Drawing.Size(29, 13)
    Me._x_20.TabIndex = 90
    Me._x_20.Text = "Mois"
    '
    '_y_9
    '
    Me._y_9.BackColor = System.Drawing.SystemColors.Control
    Me._y_9.Controls.Add(Me.motif)
    Me._y_9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_9, CType(9, Short))
    Me._y_9.Location = New System.Drawing.Point(156, 146)
    Me._y_9.Name = "_y_9"
    Me._y_9.Padding = New System.Windows.Forms.Padding(0)
    Me._y_9.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_9.Size = New System.Drawing.Size(336, 228)
    Me._y_9.TabIndex = 83
    Me._y_9.TabStop = False
    Me._y_9.Text = "Codes de la consultation"
    '
    'motif
    '
    Me.motif.BackColor = System.Drawing.SystemColors.Window
    Me.motif.Cursor = System.Windows.Forms.Cursors.Default
    Me.motif.ForeColor = System.Drawing.SystemColors.WindowText
    Me.motif.Items.AddRange(New Object() {" "})
    Me.motif.Location = New System.Drawing.Point(10, 18)
    Me.motif.Name = "motif"
    Me.motif.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.motif.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
    Me.motif.Size = New System.Drawing.Size(315, 199)
    Me.motif.Sorted = True
    Me.motif.TabIndex = 84
    '
    '_nom_2
    '
    Me._nom_2.AcceptsReturn = True
    Me._nom_2.BackColor = System.Drawing.SystemColors.Window
    Me._nom_2.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._nom_2.ForeColor = System.Drawing.SystemColors.WindowText
    Me.nom.SetIndex(Me._nom_2, CType(2, Short))
    Me._nom_2.Location = New System.Drawing.Point(44, 20)
    Me._nom_2.MaxLength = 0
    Me._nom_2.Name = "_nom_2"
    Me._nom_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._nom_2.Size = New System.Drawing.Size(584, 20)
    Me._nom_2.TabIndex = 82
    '
    '_onglet_TabPage3
    '
    Me._onglet_TabPage3.Controls.Add(Me.SSFrame3)
    Me._onglet_TabPage3.Location = New System.Drawing.Point(4, 22)
    Me._onglet_TabPage3.Name = "_onglet_TabPage3"
    Me._onglet_TabPage3.Size = New System.Drawing.Size(741, 404)
    Me._onglet_TabPage3.TabIndex = 3
    Me._onglet_TabPage3.Text = "Prescriptions"
    '
    'SSFrame3
    '
    Me.SSFrame3.BackColor = System.Drawing.SystemColors.Control
    Me.SSFrame3.Controls.Add(Me.CheckAllMedoc)
    Me.SSFrame3.Controls.Add(Me._y_20)
    Me.SSFrame3.Controls.Add(Me._y_19)
    Me.SSFrame3.Controls.Add(Me._y_18)
    Me.SSFrame3.Controls.Add(Me.tnom)
    Me.SSFrame3.Controls.Add(Me.LNom)
    Me.SSFrame3.Controls.Add(Me._y_12)
    Me.SSFrame3.Controls.Add(Me._y_11)
    Me.SSFrame3.Controls.Add(Me._nom_3)
    Me.SSFrame3.Controls.Add(Me._x_18)
    Me.SSFrame3.ForeColor = System.Drawing.SystemColors.ControlText
    Me.SSFrame3.Location = New System.Drawing.Point(8, 24)
    Me.SSFrame3.Name = "SSFrame3"
    Me.SSFrame3.Padding = New System.Windows.Forms.Padding(0)
    Me.SSFrame3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.SSFrame3.Size = New System.Drawing.Size(737, 393)
    Me.SSFrame3.TabIndex = 101
    Me.SSFrame3.TabStop = False
    '
    'CheckAllMedoc
    '
    Me.CheckAllMedoc.BackColor = System.Drawing.SystemColors.Control
    Me.CheckAllMedoc.Cursor = System.Windows.Forms.Cursors.Default
    Me.CheckAllMedoc.ForeColor = System.Drawing.SystemColors.ControlText
    Me.CheckAllMedoc.Location = New System.Drawing.Point(8, 360)
    Me.CheckAllMedoc.Name = "CheckAllMedoc"
    Me.CheckAllMedoc.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.CheckAllMedoc.Size = New System.Drawing.Size(217, 25)
    Me.CheckAllMedoc.TabIndex = 180
    Me.CheckAllMedoc.Text = "Integrer les médicaments retirés de la vente dans la recherche."
    Me.CheckAllMedoc.UseVisualStyleBackColor = False
    '
    '_y_20
    '
    Me._y_20.BackColor = System.Drawing.SystemColors.Control
    Me._y_20.Controls.Add(Me._liste_2)
    Me._y_20.Controls.Add(Me._x_53)
    Me._y_20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_20, CType(20, Short))
    Me._y_20.Location = New System.Drawing.Point(228, 287)
    Me._y_20.Name = "_y_20"
    Me._y_20.Padding = New System.Windows.Forms.Padding(0)
    Me._y_20.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_20.Size = New System.Drawing.Size(489, 67)
    Me._y_20.TabIndex = 127
    Me._y_20.TabStop = False
    Me._y_20.Text = "Prescription n°3"
    '
    '_liste_2
    '
    Me._liste_2.BackColor = System.Drawing.SystemColors.Window
    Me._liste_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._liste_2.ForeColor = System.Drawing.SystemColors.WindowText
    Me.liste.SetIndex(Me._liste_2, CType(2, Short))
    Me._liste_2.Items.AddRange(New Object() {" "})
    Me._liste_2.Location = New System.Drawing.Point(28, 16)
    Me._liste_2.Name = "_liste_2"
    Me._liste_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._liste_2.Size = New System.Drawing.Size(447, 43)
    Me._liste_2.Sorted = True
    Me._liste_2.TabIndex = 128
    '
    '_x_53
    '
    Me._x_53.BackColor = System.Drawing.SystemColors.Control
    Me._x_53.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_53.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_53, CType(53, Short))
    Me._x_53.Location = New System.Drawing.Point(4, 30)
    Me._x_53.Name = "_x_53"
    Me._x_53.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_53.Size = New System.Drawing.Size(21, 17)
    Me._x_53.TabIndex = 129
    Me._x_53.Text = "=>"
    '
    '_y_19
    '
    Me._y_19.BackColor = System.Drawing.SystemColors.Control
    Me._y_19.Controls.Add(Me._liste_1)
    Me._y_19.Controls.Add(Me._x_52)
    Me._y_19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_19, CType(19, Short))
    Me._y_19.Location = New System.Drawing.Point(228, 219)
    Me._y_19.Name = "_y_19"
    Me._y_19.Padding = New System.Windows.Forms.Padding(0)
    Me._y_19.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_19.Size = New System.Drawing.Size(489, 67)
    Me._y_19.TabIndex = 124
    Me._y_19.TabStop = False
    Me._y_19.Text = "Prescription n°2"
    '
    '_liste_1
    '
    Me._liste_1.BackColor = System.Drawing.SystemColors.Window
    Me._liste_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._liste_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.liste.SetIndex(Me._liste_1, CType(1, Short))
    Me._liste_1.Items.AddRange(New Object() {" "})
    Me._liste_1.Location = New System.Drawing.Point(28, 16)
    Me._liste_1.Name = "_liste_1"
    Me._liste_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._liste_1.Size = New System.Drawing.Size(447, 43)
    Me._liste_1.Sorted = True
    Me._liste_1.TabIndex = 125
    '
    '_x_52
    '
    Me._x_52.BackColor = System.Drawing.SystemColors.Control
    Me._x_52.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_52.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_52, CType(52, Short))
    Me._x_52.Location = New System.Drawing.Point(4, 30)
    Me._x_52.Name = "_x_52"
    Me._x_52.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_52.Size = New System.Drawing.Size(21, 17)
    Me._x_52.TabIndex = 126
    Me._x_52.Text = "=>"
    '
    '_y_18
    '
    Me._y_18.BackColor = System.Drawing.SystemColors.Control
    Me._y_18.Controls.Add(Me._liste_0)
    Me._y_18.Controls.Add(Me._x_51)
    Me._y_18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_18, CType(18, Short))
    Me._y_18.Location = New System.Drawing.Point(228, 87)
    Me._y_18.Name = "_y_18"
    Me._y_18.Padding = New System.Windows.Forms.Padding(0)
    Me._y_18.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_18.Size = New System.Drawing.Size(489, 131)
    Me._y_18.TabIndex = 121
    Me._y_18.TabStop = False
    Me._y_18.Text = "Prescription n°1"
    '
    '_liste_0
    '
    Me._liste_0.BackColor = System.Drawing.SystemColors.Window
    Me._liste_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._liste_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me.liste.SetIndex(Me._liste_0, CType(0, Short))
    Me._liste_0.Items.AddRange(New Object() {" "})
    Me._liste_0.Location = New System.Drawing.Point(28, 18)
    Me._liste_0.Name = "_liste_0"
    Me._liste_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._liste_0.Size = New System.Drawing.Size(447, 108)
    Me._liste_0.Sorted = True
    Me._liste_0.TabIndex = 122
    '
    '_x_51
    '
    Me._x_51.BackColor = System.Drawing.SystemColors.Control
    Me._x_51.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_51.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_51, CType(51, Short))
    Me._x_51.Location = New System.Drawing.Point(4, 58)
    Me._x_51.Name = "_x_51"
    Me._x_51.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_51.Size = New System.Drawing.Size(21, 17)
    Me._x_51.TabIndex = 123
    Me._x_51.Text = "=>"
    '
    'tnom
    '
    Me.tnom.AcceptsReturn = True
    Me.tnom.BackColor = System.Drawing.SystemColors.Window
    Me.tnom.Cursor = System.Windows.Forms.Cursors.IBeam
    Me.tnom.ForeColor = System.Drawing.SystemColors.WindowText
    Me.tnom.Location = New System.Drawing.Point(10, 95)
    Me.tnom.MaxLength = 0
    Me.tnom.Name = "tnom"
    Me.tnom.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.tnom.Size = New System.Drawing.Size(197, 20)
    Me.tnom.TabIndex = 120
    '
    'LNom
    '
    Me.LNom.BackColor = System.Drawing.SystemColors.Window
    Me.LNom.Cursor = System.Windows.Forms.Cursors.Default
    Me.LNom.ForeColor = System.Drawing.SystemColors.WindowText
    Me.LNom.Items.AddRange(New Object() {" "})
    Me.LNom.Location = New System.Drawing.Point(8, 123)
    Me.LNom.Name = "LNom"
    Me.LNom.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.LNom.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
    Me.LNom.Size = New System.Drawing.Size(199, 225)
    Me.LNom.Sorted = True
    Me.LNom.TabIndex = 119
    '
    '_y_12
    '
    Me._y_12.BackColor = System.Drawing.SystemColors.Control
    Me._y_12.Controls.Add(Me._age_11)
    Me._y_12.Controls.Add(Me._age_10)
    Me._y_12.Controls.Add(Me._age_9)
    Me._y_12.Controls.Add(Me._age_8)
    Me._y_12.Controls.Add(Me._x_38)
    Me._y_12.Controls.Add(Me._x_37)
    Me._y_12.Controls.Add(Me._x_36)
    Me._y_12.Controls.Add(Me._x_35)
    Me._y_12.Controls.Add(Me._x_34)
    Me._y_12.Controls.Add(Me._x_33)
    Me._y_12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_12, CType(12, Short))
    Me._y_12.Location = New System.Drawing.Point(349, 45)
    Me._y_12.Name = "_y_12"
    Me._y_12.Padding = New System.Windows.Forms.Padding(0)
    Me._y_12.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_12.Size = New System.Drawing.Size(371, 41)
    Me._y_12.TabIndex = 108
    Me._y_12.TabStop = False
    Me._y_12.Text = "Age du patient le jour de la prescription"
    '
    '_age_11
    '
    Me._age_11.AcceptsReturn = True
    Me._age_11.BackColor = System.Drawing.SystemColors.Window
    Me._age_11.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_11.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_11, CType(11, Short))
    Me._age_11.Location = New System.Drawing.Point(310, 15)
    Me._age_11.MaxLength = 0
    Me._age_11.Name = "_age_11"
    Me._age_11.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_11.Size = New System.Drawing.Size(27, 20)
    Me._age_11.TabIndex = 112
    '
    '_age_10
    '
    Me._age_10.AcceptsReturn = True
    Me._age_10.BackColor = System.Drawing.SystemColors.Window
    Me._age_10.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_10.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_10, CType(10, Short))
    Me._age_10.Location = New System.Drawing.Point(254, 15)
    Me._age_10.MaxLength = 0
    Me._age_10.Name = "_age_10"
    Me._age_10.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_10.Size = New System.Drawing.Size(27, 20)
    Me._age_10.TabIndex = 111
    '
    '_age_9
    '
    Me._age_9.AcceptsReturn = True
    Me._age_9.BackColor = System.Drawing.SystemColors.Window
    Me._age_9.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_9.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_9, CType(9, Short))
    Me._age_9.Location = New System.Drawing.Point(123, 15)
    Me._age_9.MaxLength = 0
    Me._age_9.Name = "_age_9"
    Me._age_9.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_9.Size = New System.Drawing.Size(27, 20)
    Me._age_9.TabIndex = 110
    '
    '_age_8
    '
    Me._age_8.AcceptsReturn = True
    Me._age_8.BackColor = System.Drawing.SystemColors.Window
    Me._age_8.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_8.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_8, CType(8, Short))
    Me._age_8.Location = New System.Drawing.Point(63, 15)
    Me._age_8.MaxLength = 0
    Me._age_8.Name = "_age_8"
    Me._age_8.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_8.Size = New System.Drawing.Size(27, 20)
    Me._age_8.TabIndex = 109
    '
    '_x_38
    '
    Me._x_38.AutoSize = True
    Me._x_38.BackColor = System.Drawing.SystemColors.Control
    Me._x_38.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_38.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_38, CType(38, Short))
    Me._x_38.Location = New System.Drawing.Point(339, 19)
    Me._x_38.Name = "_x_38"
    Me._x_38.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_38.Size = New System.Drawing.Size(29, 13)
    Me._x_38.TabIndex = 118
    Me._x_38.Text = "Mois"
    '
    '_x_37
    '
    Me._x_37.AutoSize = True
    Me._x_37.BackColor = System.Drawing.SystemColors.Control
    Me._x_37.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_37.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_37, CType(37, Short))
    Me._x_37.Location = New System.Drawing.Point(284, 18)
    Me._x_37.Name = "_x_37"
    Me._x_37.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_37.Size = New System.Drawing.Size(25, 13)
    Me._x_37.TabIndex = 117
    Me._x_37.Text = "Ans"
    '
    '_x_36
    '
    Me._x_36.AutoSize = True
    Me._x_36.BackColor = System.Drawing.SystemColors.Control
    Me._x_36.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_36.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_36, CType(36, Short))
    Me._x_36.Location = New System.Drawing.Point(200, 18)
    Me._x_36.Name = "_x_36"
    Me._x_36.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_36.Size = New System.Drawing.Size(55, 13)
    Me._x_36.TabIndex = 116
    Me._x_36.Text = "Age Max :"
    '
    '_x_35
    '
    Me._x_35.AutoSize = True
    Me._x_35.BackColor = System.Drawing.SystemColors.Control
    Me._x_35.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_35.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_35, CType(35, Short))
    Me._x_35.Location = New System.Drawing.Point(154, 18)
    Me._x_35.Name = "_x_35"
    Me._x_35.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_35.Size = New System.Drawing.Size(29, 13)
    Me._x_35.TabIndex = 115
    Me._x_35.Text = "Mois"
    '
    '_x_34
    '
    Me._x_34.AutoSize = True
    Me._x_34.BackColor = System.Drawing.SystemColors.Control
    Me._x_34.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_34.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_34, CType(34, Short))
    Me._x_34.Location = New System.Drawing.Point(93, 18)
    Me._x_34.Name = "_x_34"
    Me._x_34.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_34.Size = New System.Drawing.Size(25, 13)
    Me._x_34.TabIndex = 114
    Me._x_34.Text = "Ans"
    '
    '_x_33
    '
    Me._x_33.AutoSize = True
    Me._x_33.BackColor = System.Drawing.SystemColors.Control
    Me._x_33.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_33.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_33, CType(33, Short))
    Me._x_33.Location = New System.Drawing.Point(8, 18)
    Me._x_33.Name = "_x_33"
    Me._x_33.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_33.Size = New System.Drawing.Size(52, 13)
    Me._x_33.TabIndex = 113
    Me._x_33.Text = "Age Min :"
    '
    '_y_11
    '
    Me._y_11.BackColor = System.Drawing.SystemColors.Control
    Me._y_11.Controls.Add(Me._tdate_7)
    Me._y_11.Controls.Add(Me._tdate_6)
    Me._y_11.Controls.Add(Me._x_32)
    Me._y_11.Controls.Add(Me._x_31)
    Me._y_11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_11, CType(11, Short))
    Me._y_11.Location = New System.Drawing.Point(8, 45)
    Me._y_11.Name = "_y_11"
    Me._y_11.Padding = New System.Windows.Forms.Padding(0)
    Me._y_11.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_11.Size = New System.Drawing.Size(334, 41)
    Me._y_11.TabIndex = 103
    Me._y_11.TabStop = False
    Me._y_11.Text = "Date de la prescription"
    '
    '_tdate_7
    '
    Me._tdate_7.AcceptsReturn = True
    Me._tdate_7.BackColor = System.Drawing.SystemColors.Window
    Me._tdate_7.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._tdate_7.ForeColor = System.Drawing.SystemColors.WindowText
    Me.tdate.SetIndex(Me._tdate_7, CType(7, Short))
    Me._tdate_7.Location = New System.Drawing.Point(236, 16)
    Me._tdate_7.MaxLength = 0
    Me._tdate_7.Name = "_tdate_7"
    Me._tdate_7.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._tdate_7.Size = New System.Drawing.Size(69, 20)
    Me._tdate_7.TabIndex = 105
    '
    '_tdate_6
    '
    Me._tdate_6.AcceptsReturn = True
    Me._tdate_6.BackColor = System.Drawing.SystemColors.Window
    Me._tdate_6.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._tdate_6.ForeColor = System.Drawing.SystemColors.WindowText
    Me.tdate.SetIndex(Me._tdate_6, CType(6, Short))
    Me._tdate_6.Location = New System.Drawing.Point(78, 16)
    Me._tdate_6.MaxLength = 0
    Me._tdate_6.Name = "_tdate_6"
    Me._tdate_6.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._tdate_6.Size = New System.Drawing.Size(69, 20)
    Me._tdate_6.TabIndex = 104
    '
    '_x_32
    '
    Me._x_32.AutoSize = True
    Me._x_32.BackColor = System.Drawing.SystemColors.Control
    Me._x_32.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_32.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_32, CType(32, Short))
    Me._x_32.Location = New System.Drawing.Point(180, 18)
    Me._x_32.Name = "_x_32"
    Me._x_32.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_32.Size = New System.Drawing.Size(58, 13)
    Me._x_32.TabIndex = 107
    Me._x_32.Text = "Date max :"
    '
    '_x_31
    '
    Me._x_31.AutoSize = True
    Me._x_31.BackColor = System.Drawing.SystemColors.Control
    Me._x_31.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_31.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_31, CType(31, Short))
    Me._x_31.Location = New System.Drawing.Point(26, 18)
    Me._x_31.Name = "_x_31"
    Me._x_31.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_31.Size = New System.Drawing.Size(55, 13)
    Me._x_31.TabIndex = 106
    Me._x_31.Text = "Date min :"
    '
    '_nom_3
    '
    Me._nom_3.AcceptsReturn = True
    Me._nom_3.BackColor = System.Drawing.SystemColors.Window
    Me._nom_3.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._nom_3.ForeColor = System.Drawing.SystemColors.WindowText
    Me.nom.SetIndex(Me._nom_3, CType(3, Short))
    Me._nom_3.Location = New System.Drawing.Point(115, 20)
    Me._nom_3.MaxLength = 0
    Me._nom_3.Name = "_nom_3"
    Me._nom_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._nom_3.Size = New System.Drawing.Size(584, 20)
    Me._nom_3.TabIndex = 102
    '
    '_x_18
    '
    Me._x_18.BackColor = System.Drawing.SystemColors.Control
    Me._x_18.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_18.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_18, CType(18, Short))
    Me._x_18.Location = New System.Drawing.Point(20, 24)
    Me._x_18.Name = "_x_18"
    Me._x_18.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_18.Size = New System.Drawing.Size(83, 13)
    Me._x_18.TabIndex = 130
    Me._x_18.Text = "Nom du critère :"
    '
    '_onglet_TabPage4
    '
    Me._onglet_TabPage4.Location = New System.Drawing.Point(4, 22)
    Me._onglet_TabPage4.Name = "_onglet_TabPage4"
    Me._onglet_TabPage4.Size = New System.Drawing.Size(741, 404)
    Me._onglet_TabPage4.TabIndex = 4
    Me._onglet_TabPage4.Text = "Biologie"
    '
    '_onglet_TabPage5
    '
    Me._onglet_TabPage5.Location = New System.Drawing.Point(4, 22)
    Me._onglet_TabPage5.Name = "_onglet_TabPage5"
    Me._onglet_TabPage5.Size = New System.Drawing.Size(741, 404)
    Me._onglet_TabPage5.TabIndex = 5
    Me._onglet_TabPage5.Text = "Imagerie"
    '
    '_onglet_TabPage6
    '
    Me._onglet_TabPage6.Location = New System.Drawing.Point(4, 22)
    Me._onglet_TabPage6.Name = "_onglet_TabPage6"
    Me._onglet_TabPage6.Size = New System.Drawing.Size(741, 404)
    Me._onglet_TabPage6.TabIndex = 6
    Me._onglet_TabPage6.Text = "Paramédical"
    '
    '_onglet_TabPage7
    '
    Me._onglet_TabPage7.Controls.Add(Me.SSFrame4)
    Me._onglet_TabPage7.Location = New System.Drawing.Point(4, 22)
    Me._onglet_TabPage7.Name = "_onglet_TabPage7"
    Me._onglet_TabPage7.Size = New System.Drawing.Size(741, 404)
    Me._onglet_TabPage7.TabIndex = 7
    Me._onglet_TabPage7.Text = "Variables"
    '
    'SSFrame4
    '
    Me.SSFrame4.BackColor = System.Drawing.SystemColors.Control
    Me.SSFrame4.Controls.Add(Me._y_17)
    Me.SSFrame4.Controls.Add(Me._y_16)
    Me.SSFrame4.Controls.Add(Me._y_15)
    Me.SSFrame4.Controls.Add(Me._y_14)
    Me.SSFrame4.Controls.Add(Me._y_13)
    Me.SSFrame4.Controls.Add(Me._nom_4)
    Me.SSFrame4.Controls.Add(Me._x_19)
    Me.SSFrame4.ForeColor = System.Drawing.SystemColors.ControlText
    Me.SSFrame4.Location = New System.Drawing.Point(8, 24)
    Me.SSFrame4.Name = "SSFrame4"
    Me.SSFrame4.Padding = New System.Windows.Forms.Padding(0)
    Me.SSFrame4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.SSFrame4.Size = New System.Drawing.Size(737, 393)
    Me.SSFrame4.TabIndex = 131
    Me.SSFrame4.TabStop = False
    '
    '_y_17
    '
    Me._y_17.BackColor = System.Drawing.SystemColors.Control
    Me._y_17.Controls.Add(Me._cvariable_4)
    Me._y_17.Controls.Add(Me._var_min_2)
    Me._y_17.Controls.Add(Me._var_max_2)
    Me._y_17.Controls.Add(Me._cvariable_5)
    Me._y_17.Controls.Add(Me._type_gen_2)
    Me._y_17.Controls.Add(Me._type_bio_2)
    Me._y_17.Controls.Add(Me._x_49)
    Me._y_17.Controls.Add(Me._x_48)
    Me._y_17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_17, CType(17, Short))
    Me._y_17.Location = New System.Drawing.Point(504, 124)
    Me._y_17.Name = "_y_17"
    Me._y_17.Padding = New System.Windows.Forms.Padding(0)
    Me._y_17.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_17.Size = New System.Drawing.Size(223, 187)
    Me._y_17.TabIndex = 167
    Me._y_17.TabStop = False
    Me._y_17.Text = "Variable N°3"
    '
    '_cvariable_4
    '
    Me._cvariable_4.BackColor = System.Drawing.SystemColors.Window
    Me._cvariable_4.Cursor = System.Windows.Forms.Cursors.Default
    Me._cvariable_4.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cvariable.SetIndex(Me._cvariable_4, CType(4, Short))
    Me._cvariable_4.Location = New System.Drawing.Point(12, 67)
    Me._cvariable_4.Name = "_cvariable_4"
    Me._cvariable_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._cvariable_4.Size = New System.Drawing.Size(199, 21)
    Me._cvariable_4.TabIndex = 171
    '
    '_var_min_2
    '
    Me._var_min_2.AcceptsReturn = True
    Me._var_min_2.BackColor = System.Drawing.SystemColors.Window
    Me._var_min_2.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._var_min_2.ForeColor = System.Drawing.SystemColors.WindowText
    Me.var_min.SetIndex(Me._var_min_2, CType(2, Short))
    Me._var_min_2.Location = New System.Drawing.Point(52, 116)
    Me._var_min_2.MaxLength = 0
    Me._var_min_2.Name = "_var_min_2"
    Me._var_min_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._var_min_2.Size = New System.Drawing.Size(101, 20)
    Me._var_min_2.TabIndex = 170
    '
    '_var_max_2
    '
    Me._var_max_2.AcceptsReturn = True
    Me._var_max_2.BackColor = System.Drawing.SystemColors.Window
    Me._var_max_2.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._var_max_2.ForeColor = System.Drawing.SystemColors.WindowText
    Me.var_max.SetIndex(Me._var_max_2, CType(2, Short))
    Me._var_max_2.Location = New System.Drawing.Point(52, 150)
    Me._var_max_2.MaxLength = 0
    Me._var_max_2.Name = "_var_max_2"
    Me._var_max_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._var_max_2.Size = New System.Drawing.Size(101, 20)
    Me._var_max_2.TabIndex = 169
    '
    '_cvariable_5
    '
    Me._cvariable_5.BackColor = System.Drawing.SystemColors.Window
    Me._cvariable_5.Cursor = System.Windows.Forms.Cursors.Default
    Me._cvariable_5.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cvariable.SetIndex(Me._cvariable_5, CType(5, Short))
    Me._cvariable_5.Location = New System.Drawing.Point(12, 67)
    Me._cvariable_5.Name = "_cvariable_5"
    Me._cvariable_5.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._cvariable_5.Size = New System.Drawing.Size(199, 21)
    Me._cvariable_5.Sorted = True
    Me._cvariable_5.TabIndex = 168
    Me._cvariable_5.Text = "Combo1"
    '
    '_type_gen_2
    '
    Me._type_gen_2.BackColor = System.Drawing.SystemColors.Control
    Me._type_gen_2.Checked = True
    Me._type_gen_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._type_gen_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.type_gen.SetIndex(Me._type_gen_2, CType(2, Short))
    Me._type_gen_2.Location = New System.Drawing.Point(12, 18)
    Me._type_gen_2.Name = "_type_gen_2"
    Me._type_gen_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._type_gen_2.Size = New System.Drawing.Size(189, 15)
    Me._type_gen_2.TabIndex = 172
    Me._type_gen_2.TabStop = True
    Me._type_gen_2.Text = "Variable générale numérique"
    Me._type_gen_2.UseVisualStyleBackColor = False
    '
    '_type_bio_2
    '
    Me._type_bio_2.BackColor = System.Drawing.SystemColors.Control
    Me._type_bio_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._type_bio_2.ForeColor = System.Drawing.SystemColors.ControlText
    Me.type_bio.SetIndex(Me._type_bio_2, CType(2, Short))
    Me._type_bio_2.Location = New System.Drawing.Point(12, 38)
    Me._type_bio_2.Name = "_type_bio_2"
    Me._type_bio_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._type_bio_2.Size = New System.Drawing.Size(189, 18)
    Me._type_bio_2.TabIndex = 173
    Me._type_bio_2.TabStop = True
    Me._type_bio_2.Text = "Variable de biologie numérique"
    Me._type_bio_2.UseVisualStyleBackColor = False
    '
    '_x_49
    '
    Me._x_49.AutoSize = True
    Me._x_49.BackColor = System.Drawing.SystemColors.Control
    Me._x_49.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_49.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_49, CType(49, Short))
    Me._x_49.Location = New System.Drawing.Point(20, 118)
    Me._x_49.Name = "_x_49"
    Me._x_49.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_49.Size = New System.Drawing.Size(30, 13)
    Me._x_49.TabIndex = 175
    Me._x_49.Text = "Min :"
    '
    '_x_48
    '
    Me._x_48.AutoSize = True
    Me._x_48.BackColor = System.Drawing.SystemColors.Control
    Me._x_48.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_48.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_48, CType(48, Short))
    Me._x_48.Location = New System.Drawing.Point(18, 152)
    Me._x_48.Name = "_x_48"
    Me._x_48.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_48.Size = New System.Drawing.Size(33, 13)
    Me._x_48.TabIndex = 174
    Me._x_48.Text = "Max :"
    '
    '_y_16
    '
    Me._y_16.BackColor = System.Drawing.SystemColors.Control
    Me._y_16.Controls.Add(Me._var_max_1)
    Me._y_16.Controls.Add(Me._var_min_1)
    Me._y_16.Controls.Add(Me._cvariable_2)
    Me._y_16.Controls.Add(Me._cvariable_3)
    Me._y_16.Controls.Add(Me._type_bio_1)
    Me._y_16.Controls.Add(Me._type_gen_1)
    Me._y_16.Controls.Add(Me._x_46)
    Me._y_16.Controls.Add(Me._x_47)
    Me._y_16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_16, CType(16, Short))
    Me._y_16.Location = New System.Drawing.Point(264, 124)
    Me._y_16.Name = "_y_16"
    Me._y_16.Padding = New System.Windows.Forms.Padding(0)
    Me._y_16.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_16.Size = New System.Drawing.Size(223, 187)
    Me._y_16.TabIndex = 158
    Me._y_16.TabStop = False
    Me._y_16.Text = "Variable N°2"
    '
    '_var_max_1
    '
    Me._var_max_1.AcceptsReturn = True
    Me._var_max_1.BackColor = System.Drawing.SystemColors.Window
    Me._var_max_1.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._var_max_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.var_max.SetIndex(Me._var_max_1, CType(1, Short))
    Me._var_max_1.Location = New System.Drawing.Point(52, 150)
    Me._var_max_1.MaxLength = 0
    Me._var_max_1.Name = "_var_max_1"
    Me._var_max_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._var_max_1.Size = New System.Drawing.Size(101, 20)
    Me._var_max_1.TabIndex = 162
    '
    '_var_min_1
    '
    Me._var_min_1.AcceptsReturn = True
    Me._var_min_1.BackColor = System.Drawing.SystemColors.Window
    Me._var_min_1.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._var_min_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.var_min.SetIndex(Me._var_min_1, CType(1, Short))
    Me._var_min_1.Location = New System.Drawing.Point(52, 116)
    Me._var_min_1.MaxLength = 0
    Me._var_min_1.Name = "_var_min_1"
    Me._var_min_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._var_min_1.Size = New System.Drawing.Size(101, 20)
    Me._var_min_1.TabIndex = 161
    '
    '_cvariable_2
    '
    Me._cvariable_2.BackColor = System.Drawing.SystemColors.Window
    Me._cvariable_2.Cursor = System.Windows.Forms.Cursors.Default
    Me._cvariable_2.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cvariable.SetIndex(Me._cvariable_2, CType(2, Short))
    Me._cvariable_2.Location = New System.Drawing.Point(12, 67)
    Me._cvariable_2.Name = "_cvariable_2"
    Me._cvariable_2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._cvariable_2.Size = New System.Drawing.Size(199, 21)
    Me._cvariable_2.TabIndex = 160
    '
    '_cvariable_3
    '
    Me._cvariable_3.BackColor = System.Drawing.SystemColors.Window
    Me._cvariable_3.Cursor = System.Windows.Forms.Cursors.Default
    Me._cvariable_3.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cvariable.SetIndex(Me._cvariable_3, CType(3, Short))
    Me._cvariable_3.Location = New System.Drawing.Point(12, 67)
    Me._cvariable_3.Name = "_cvariable_3"
    Me._cvariable_3.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._cvariable_3.Size = New System.Drawing.Size(199, 21)
    Me._cvariable_3.Sorted = True
    Me._cvariable_3.TabIndex = 159
    Me._cvariable_3.Text = "Combo1"
    '
    '_type_bio_1
    '
    Me._type_bio_1.BackColor = System.Drawing.SystemColors.Control
    Me._type_bio_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._type_bio_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.type_bio.SetIndex(Me._type_bio_1, CType(1, Short))
    Me._type_bio_1.Location = New System.Drawing.Point(12, 38)
    Me._type_bio_1.Name = "_type_bio_1"
    Me._type_bio_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._type_bio_1.Size = New System.Drawing.Size(189, 17)
    Me._type_bio_1.TabIndex = 163
    Me._type_bio_1.TabStop = True
    Me._type_bio_1.Text = "Variable de biologie numérique"
    Me._type_bio_1.UseVisualStyleBackColor = False
    '
    '_type_gen_1
    '
    Me._type_gen_1.BackColor = System.Drawing.SystemColors.Control
    Me._type_gen_1.Checked = True
    Me._type_gen_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._type_gen_1.ForeColor = System.Drawing.SystemColors.ControlText
    Me.type_gen.SetIndex(Me._type_gen_1, CType(1, Short))
    Me._type_gen_1.Location = New System.Drawing.Point(12, 18)
    Me._type_gen_1.Name = "_type_gen_1"
    Me._type_gen_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._type_gen_1.Size = New System.Drawing.Size(189, 15)
    Me._type_gen_1.TabIndex = 164
    Me._type_gen_1.TabStop = True
    Me._type_gen_1.Text = "Variable générale numérique"
    Me._type_gen_1.UseVisualStyleBackColor = False
    '
    '_x_46
    '
    Me._x_46.AutoSize = True
    Me._x_46.BackColor = System.Drawing.SystemColors.Control
    Me._x_46.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_46.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_46, CType(46, Short))
    Me._x_46.Location = New System.Drawing.Point(18, 152)
    Me._x_46.Name = "_x_46"
    Me._x_46.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_46.Size = New System.Drawing.Size(33, 13)
    Me._x_46.TabIndex = 166
    Me._x_46.Text = "Max :"
    '
    '_x_47
    '
    Me._x_47.AutoSize = True
    Me._x_47.BackColor = System.Drawing.SystemColors.Control
    Me._x_47.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_47.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_47, CType(47, Short))
    Me._x_47.Location = New System.Drawing.Point(20, 118)
    Me._x_47.Name = "_x_47"
    Me._x_47.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_47.Size = New System.Drawing.Size(30, 13)
    Me._x_47.TabIndex = 165
    Me._x_47.Text = "Min :"
    '
    '_y_15
    '
    Me._y_15.BackColor = System.Drawing.SystemColors.Control
    Me._y_15.Controls.Add(Me._cvariable_0)
    Me._y_15.Controls.Add(Me._var_min_0)
    Me._y_15.Controls.Add(Me._var_max_0)
    Me._y_15.Controls.Add(Me._cvariable_1)
    Me._y_15.Controls.Add(Me._type_gen_0)
    Me._y_15.Controls.Add(Me._type_bio_0)
    Me._y_15.Controls.Add(Me._x_44)
    Me._y_15.Controls.Add(Me._x_45)
    Me._y_15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_15, CType(15, Short))
    Me._y_15.Location = New System.Drawing.Point(24, 124)
    Me._y_15.Name = "_y_15"
    Me._y_15.Padding = New System.Windows.Forms.Padding(0)
    Me._y_15.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_15.Size = New System.Drawing.Size(223, 187)
    Me._y_15.TabIndex = 149
    Me._y_15.TabStop = False
    Me._y_15.Text = "Variable N°1"
    '
    '_cvariable_0
    '
    Me._cvariable_0.BackColor = System.Drawing.SystemColors.Window
    Me._cvariable_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._cvariable_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cvariable.SetIndex(Me._cvariable_0, CType(0, Short))
    Me._cvariable_0.Location = New System.Drawing.Point(12, 67)
    Me._cvariable_0.Name = "_cvariable_0"
    Me._cvariable_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._cvariable_0.Size = New System.Drawing.Size(199, 21)
    Me._cvariable_0.TabIndex = 153
    '
    '_var_min_0
    '
    Me._var_min_0.AcceptsReturn = True
    Me._var_min_0.BackColor = System.Drawing.SystemColors.Window
    Me._var_min_0.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._var_min_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me.var_min.SetIndex(Me._var_min_0, CType(0, Short))
    Me._var_min_0.Location = New System.Drawing.Point(52, 116)
    Me._var_min_0.MaxLength = 0
    Me._var_min_0.Name = "_var_min_0"
    Me._var_min_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._var_min_0.Size = New System.Drawing.Size(101, 20)
    Me._var_min_0.TabIndex = 152
    '
    '_var_max_0
    '
    Me._var_max_0.AcceptsReturn = True
    Me._var_max_0.BackColor = System.Drawing.SystemColors.Window
    Me._var_max_0.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._var_max_0.ForeColor = System.Drawing.SystemColors.WindowText
    Me.var_max.SetIndex(Me._var_max_0, CType(0, Short))
    Me._var_max_0.Location = New System.Drawing.Point(52, 150)
    Me._var_max_0.MaxLength = 0
    Me._var_max_0.Name = "_var_max_0"
    Me._var_max_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._var_max_0.Size = New System.Drawing.Size(101, 20)
    Me._var_max_0.TabIndex = 151
    '
    '_cvariable_1
    '
    Me._cvariable_1.BackColor = System.Drawing.SystemColors.Window
    Me._cvariable_1.Cursor = System.Windows.Forms.Cursors.Default
    Me._cvariable_1.ForeColor = System.Drawing.SystemColors.WindowText
    Me.cvariable.SetIndex(Me._cvariable_1, CType(1, Short))
    Me._cvariable_1.Location = New System.Drawing.Point(12, 68)
    Me._cvariable_1.Name = "_cvariable_1"
    Me._cvariable_1.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._cvariable_1.Size = New System.Drawing.Size(199, 21)
    Me._cvariable_1.Sorted = True
    Me._cvariable_1.TabIndex = 150
    Me._cvariable_1.Text = "Combo1"
    '
    '_type_gen_0
    '
    Me._type_gen_0.BackColor = System.Drawing.SystemColors.Control
    Me._type_gen_0.Checked = True
    Me._type_gen_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._type_gen_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.type_gen.SetIndex(Me._type_gen_0, CType(0, Short))
    Me._type_gen_0.Location = New System.Drawing.Point(12, 44)
    Me._type_gen_0.Name = "_type_gen_0"
    Me._type_gen_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._type_gen_0.Size = New System.Drawing.Size(189, 15)
    Me._type_gen_0.TabIndex = 154
    Me._type_gen_0.TabStop = True
    Me._type_gen_0.Text = "Variable générale numérique"
    Me._type_gen_0.UseVisualStyleBackColor = False
    '
    '_type_bio_0
    '
    Me._type_bio_0.BackColor = System.Drawing.SystemColors.Control
    Me._type_bio_0.Cursor = System.Windows.Forms.Cursors.Default
    Me._type_bio_0.ForeColor = System.Drawing.SystemColors.ControlText
    Me.type_bio.SetIndex(Me._type_bio_0, CType(0, Short))
    Me._type_bio_0.Location = New System.Drawing.Point(12, 20)
    Me._type_bio_0.Name = "_type_bio_0"
    Me._type_bio_0.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._type_bio_0.Size = New System.Drawing.Size(189, 19)
    Me._type_bio_0.TabIndex = 155
    Me._type_bio_0.TabStop = True
    Me._type_bio_0.Text = "Variable de biologie numérique"
    Me._type_bio_0.UseVisualStyleBackColor = False
    '
    '_x_44
    '
    Me._x_44.AutoSize = True
    Me._x_44.BackColor = System.Drawing.SystemColors.Control
    Me._x_44.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_44.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_44, CType(44, Short))
    Me._x_44.Location = New System.Drawing.Point(20, 118)
    Me._x_44.Name = "_x_44"
    Me._x_44.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_44.Size = New System.Drawing.Size(30, 13)
    Me._x_44.TabIndex = 157
    Me._x_44.Text = "Min :"
    '
    '_x_45
    '
    Me._x_45.AutoSize = True
    Me._x_45.BackColor = System.Drawing.SystemColors.Control
    Me._x_45.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_45.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_45, CType(45, Short))
    Me._x_45.Location = New System.Drawing.Point(18, 152)
    Me._x_45.Name = "_x_45"
    Me._x_45.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_45.Size = New System.Drawing.Size(33, 13)
    Me._x_45.TabIndex = 156
    Me._x_45.Text = "Max :"
    '
    '_y_14
    '
    Me._y_14.BackColor = System.Drawing.SystemColors.Control
    Me._y_14.Controls.Add(Me._age_12)
    Me._y_14.Controls.Add(Me._age_13)
    Me._y_14.Controls.Add(Me._age_14)
    Me._y_14.Controls.Add(Me._age_15)
    Me._y_14.Controls.Add(Me._x_30)
    Me._y_14.Controls.Add(Me._x_39)
    Me._y_14.Controls.Add(Me._x_40)
    Me._y_14.Controls.Add(Me._x_41)
    Me._y_14.Controls.Add(Me._x_42)
    Me._y_14.Controls.Add(Me._x_43)
    Me._y_14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_14, CType(14, Short))
    Me._y_14.Location = New System.Drawing.Point(361, 70)
    Me._y_14.Name = "_y_14"
    Me._y_14.Padding = New System.Windows.Forms.Padding(0)
    Me._y_14.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_14.Size = New System.Drawing.Size(371, 41)
    Me._y_14.TabIndex = 138
    Me._y_14.TabStop = False
    Me._y_14.Text = "Age du patient le jour de la saisie"
    '
    '_age_12
    '
    Me._age_12.AcceptsReturn = True
    Me._age_12.BackColor = System.Drawing.SystemColors.Window
    Me._age_12.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_12.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_12, CType(12, Short))
    Me._age_12.Location = New System.Drawing.Point(63, 13)
    Me._age_12.MaxLength = 0
    Me._age_12.Name = "_age_12"
    Me._age_12.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_12.Size = New System.Drawing.Size(27, 20)
    Me._age_12.TabIndex = 142
    '
    '_age_13
    '
    Me._age_13.AcceptsReturn = True
    Me._age_13.BackColor = System.Drawing.SystemColors.Window
    Me._age_13.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_13.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_13, CType(13, Short))
    Me._age_13.Location = New System.Drawing.Point(123, 13)
    Me._age_13.MaxLength = 0
    Me._age_13.Name = "_age_13"
    Me._age_13.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_13.Size = New System.Drawing.Size(27, 20)
    Me._age_13.TabIndex = 141
    '
    '_age_14
    '
    Me._age_14.AcceptsReturn = True
    Me._age_14.BackColor = System.Drawing.SystemColors.Window
    Me._age_14.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_14.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_14, CType(14, Short))
    Me._age_14.Location = New System.Drawing.Point(254, 13)
    Me._age_14.MaxLength = 0
    Me._age_14.Name = "_age_14"
    Me._age_14.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_14.Size = New System.Drawing.Size(27, 20)
    Me._age_14.TabIndex = 140
    '
    '_age_15
    '
    Me._age_15.AcceptsReturn = True
    Me._age_15.BackColor = System.Drawing.SystemColors.Window
    Me._age_15.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._age_15.ForeColor = System.Drawing.SystemColors.WindowText
    Me.age.SetIndex(Me._age_15, CType(15, Short))
    Me._age_15.Location = New System.Drawing.Point(310, 13)
    Me._age_15.MaxLength = 0
    Me._age_15.Name = "_age_15"
    Me._age_15.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._age_15.Size = New System.Drawing.Size(27, 20)
    Me._age_15.TabIndex = 139
    '
    '_x_30
    '
    Me._x_30.AutoSize = True
    Me._x_30.BackColor = System.Drawing.SystemColors.Control
    Me._x_30.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_30.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_30, CType(30, Short))
    Me._x_30.Location = New System.Drawing.Point(8, 16)
    Me._x_30.Name = "_x_30"
    Me._x_30.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_30.Size = New System.Drawing.Size(52, 13)
    Me._x_30.TabIndex = 148
    Me._x_30.Text = "Age Min :"
    '
    '_x_39
    '
    Me._x_39.AutoSize = True
    Me._x_39.BackColor = System.Drawing.SystemColors.Control
    Me._x_39.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_39.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_39, CType(39, Short))
    Me._x_39.Location = New System.Drawing.Point(93, 16)
    Me._x_39.Name = "_x_39"
    Me._x_39.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_39.Size = New System.Drawing.Size(25, 13)
    Me._x_39.TabIndex = 147
    Me._x_39.Text = "Ans"
    '
    '_x_40
    '
    Me._x_40.AutoSize = True
    Me._x_40.BackColor = System.Drawing.SystemColors.Control
    Me._x_40.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_40.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_40, CType(40, Short))
    Me._x_40.Location = New System.Drawing.Point(154, 16)
    Me._x_40.Name = "_x_40"
    Me._x_40.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_40.Size = New System.Drawing.Size(29, 13)
    Me._x_40.TabIndex = 146
    Me._x_40.Text = "Mois"
    '
    '_x_41
    '
    Me._x_41.AutoSize = True
    Me._x_41.BackColor = System.Drawing.SystemColors.Control
    Me._x_41.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_41.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_41, CType(41, Short))
    Me._x_41.Location = New System.Drawing.Point(200, 16)
    Me._x_41.Name = "_x_41"
    Me._x_41.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_41.Size = New System.Drawing.Size(55, 13)
    Me._x_41.TabIndex = 145
    Me._x_41.Text = "Age Max :"
    '
    '_x_42
    '
    Me._x_42.AutoSize = True
    Me._x_42.BackColor = System.Drawing.SystemColors.Control
    Me._x_42.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_42.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_42, CType(42, Short))
    Me._x_42.Location = New System.Drawing.Point(284, 16)
    Me._x_42.Name = "_x_42"
    Me._x_42.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_42.Size = New System.Drawing.Size(25, 13)
    Me._x_42.TabIndex = 144
    Me._x_42.Text = "Ans"
    '
    '_x_43
    '
    Me._x_43.AutoSize = True
    Me._x_43.BackColor = System.Drawing.SystemColors.Control
    Me._x_43.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_43.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_43, CType(43, Short))
    Me._x_43.Location = New System.Drawing.Point(339, 17)
    Me._x_43.Name = "_x_43"
    Me._x_43.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_43.Size = New System.Drawing.Size(29, 13)
    Me._x_43.TabIndex = 143
    Me._x_43.Text = "Mois"
    '
    '_y_13
    '
    Me._y_13.BackColor = System.Drawing.SystemColors.Control
    Me._y_13.Controls.Add(Me._tdate_8)
    Me._y_13.Controls.Add(Me._tdate_9)
    Me._y_13.Controls.Add(Me._x_28)
    Me._y_13.Controls.Add(Me._x_29)
    Me._y_13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
    Me.y.SetIndex(Me._y_13, CType(13, Short))
    Me._y_13.Location = New System.Drawing.Point(24, 70)
    Me._y_13.Name = "_y_13"
    Me._y_13.Padding = New System.Windows.Forms.Padding(0)
    Me._y_13.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._y_13.Size = New System.Drawing.Size(334, 41)
    Me._y_13.TabIndex = 133
    Me._y_13.TabStop = False
    Me._y_13.Text = "Date de saisie"
    '
    '_tdate_8
    '
    Me._tdate_8.AcceptsReturn = True
    Me._tdate_8.BackColor = System.Drawing.SystemColors.Window
    Me._tdate_8.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._tdate_8.ForeColor = System.Drawing.SystemColors.WindowText
    Me.tdate.SetIndex(Me._tdate_8, CType(8, Short))
    Me._tdate_8.Location = New System.Drawing.Point(78, 18)
    Me._tdate_8.MaxLength = 0
    Me._tdate_8.Name = "_tdate_8"
    Me._tdate_8.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._tdate_8.Size = New System.Drawing.Size(69, 20)
    Me._tdate_8.TabIndex = 135
    '
    '_tdate_9
    '
    Me._tdate_9.AcceptsReturn = True
    Me._tdate_9.BackColor = System.Drawing.SystemColors.Window
    Me._tdate_9.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._tdate_9.ForeColor = System.Drawing.SystemColors.WindowText
    Me.tdate.SetIndex(Me._tdate_9, CType(9, Short))
    Me._tdate_9.Location = New System.Drawing.Point(234, 16)
    Me._tdate_9.MaxLength = 0
    Me._tdate_9.Name = "_tdate_9"
    Me._tdate_9.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._tdate_9.Size = New System.Drawing.Size(69, 20)
    Me._tdate_9.TabIndex = 134
    '
    '_x_28
    '
    Me._x_28.AutoSize = True
    Me._x_28.BackColor = System.Drawing.SystemColors.Control
    Me._x_28.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_28.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_28, CType(28, Short))
    Me._x_28.Location = New System.Drawing.Point(26, 18)
    Me._x_28.Name = "_x_28"
    Me._x_28.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_28.Size = New System.Drawing.Size(55, 13)
    Me._x_28.TabIndex = 137
    Me._x_28.Text = "Date min :"
    '
    '_x_29
    '
    Me._x_29.AutoSize = True
    Me._x_29.BackColor = System.Drawing.SystemColors.Control
    Me._x_29.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_29.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_29, CType(29, Short))
    Me._x_29.Location = New System.Drawing.Point(180, 18)
    Me._x_29.Name = "_x_29"
    Me._x_29.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_29.Size = New System.Drawing.Size(58, 13)
    Me._x_29.TabIndex = 136
    Me._x_29.Text = "Date max :"
    '
    '_nom_4
    '
    Me._nom_4.AcceptsReturn = True
    Me._nom_4.BackColor = System.Drawing.SystemColors.Window
    Me._nom_4.Cursor = System.Windows.Forms.Cursors.IBeam
    Me._nom_4.ForeColor = System.Drawing.SystemColors.WindowText
    Me.nom.SetIndex(Me._nom_4, CType(4, Short))
    Me._nom_4.Location = New System.Drawing.Point(96, 24)
    Me._nom_4.MaxLength = 0
    Me._nom_4.Name = "_nom_4"
    Me._nom_4.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._nom_4.Size = New System.Drawing.Size(584, 20)
    Me._nom_4.TabIndex = 132
    '
    '_x_19
    '
    Me._x_19.BackColor = System.Drawing.SystemColors.Control
    Me._x_19.Cursor = System.Windows.Forms.Cursors.Default
    Me._x_19.ForeColor = System.Drawing.SystemColors.ControlText
    Me.x.SetIndex(Me._x_19, CType(19, Short))
    Me._x_19.Location = New System.Drawing.Point(8, 28)
    Me._x_19.Name = "_x_19"
    Me._x_19.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me._x_19.Size = New System.Drawing.Size(83, 13)
    Me._x_19.TabIndex = 176
    Me._x_19.Text = "Nom du critère :"
    '
    '_onglet_TabPage8
    '
    Me._onglet_TabPage8.Controls.Add(Me.HasUserControl1)
    Me._onglet_TabPage8.Location = New System.Drawing.Point(4, 22)
    Me._onglet_TabPage8.Name = "_onglet_TabPage8"
    Me._onglet_TabPage8.Size = New System.Drawing.Size(741, 404)
    Me._onglet_TabPage8.TabIndex = 8
    Me._onglet_TabPage8.Text = "Médicaments"
    '
    'HasUserControl1
    '
    Me.HasUserControl1.AutoSize = True
    Me.HasUserControl1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.HasUserControl1.Location = New System.Drawing.Point(0, 0)
    Me.HasUserControl1.Margin = New System.Windows.Forms.Padding(0)
    Me.HasUserControl1.Name = "HasUserControl1"
    Me.HasUserControl1.Size = New System.Drawing.Size(741, 404)
    Me.HasUserControl1.TabIndex = 0
    '
    't_aide
    '
    Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
    Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
    Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
    Me.t_aide.Location = New System.Drawing.Point(258, 58)
    Me.t_aide.Name = "t_aide"
    Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.t_aide.Size = New System.Drawing.Size(111, 57)
    Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
    Me.t_aide.TabIndex = 1
    Me.t_aide.TabStop = False
    Me.t_aide.Visible = False
    '
    'efface
    '
    Me.efface.BackColor = System.Drawing.SystemColors.Control
    Me.efface.Cursor = System.Windows.Forms.Cursors.Default
    Me.efface.Enabled = False
    Me.efface.ForeColor = System.Drawing.SystemColors.ControlText
    Me.efface.Location = New System.Drawing.Point(390, 444)
    Me.efface.Name = "efface"
    Me.efface.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.efface.Size = New System.Drawing.Size(113, 28)
    Me.efface.TabIndex = 7
    Me.efface.Text = "Supprimer"
    Me.efface.UseVisualStyleBackColor = False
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
    Me.ajoute.TabIndex = 6
    Me.ajoute.Text = "Ajouter"
    Me.ajoute.UseVisualStyleBackColor = False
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
    Me.annule.TabIndex = 5
    Me.annule.Text = "Annuler"
    Me.annule.UseVisualStyleBackColor = False
    '
    'imprime
    '
    Me.imprime.BackColor = System.Drawing.SystemColors.Control
    Me.imprime.Cursor = System.Windows.Forms.Cursors.Default
    Me.imprime.ForeColor = System.Drawing.SystemColors.ControlText
    Me.imprime.Location = New System.Drawing.Point(517, 444)
    Me.imprime.Name = "imprime"
    Me.imprime.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.imprime.Size = New System.Drawing.Size(113, 28)
    Me.imprime.TabIndex = 4
    Me.imprime.Text = "Imprimer"
    Me.imprime.UseVisualStyleBackColor = False
    '
    'retour
    '
    Me.retour.BackColor = System.Drawing.SystemColors.Control
    Me.retour.Cursor = System.Windows.Forms.Cursors.Default
    Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
    Me.retour.Location = New System.Drawing.Point(643, 444)
    Me.retour.Name = "retour"
    Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.retour.Size = New System.Drawing.Size(113, 28)
    Me.retour.TabIndex = 3
    Me.retour.Text = "Retour"
    Me.retour.UseVisualStyleBackColor = False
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
    Me.enregistre.TabIndex = 2
    Me.enregistre.Text = "Enregistrer"
    Me.enregistre.UseVisualStyleBackColor = False
    '
    'Label2
    '
    Me.Label2.BackColor = System.Drawing.SystemColors.Control
    Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
    Me.Label2.ForeColor = System.Drawing.Color.Blue
    Me.Label2.Location = New System.Drawing.Point(72, 160)
    Me.Label2.Name = "Label2"
    Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.Label2.Size = New System.Drawing.Size(593, 33)
    Me.Label2.TabIndex = 179
    Me.Label2.Text = "VEUILLEZ PATIENTER, LA RECHERCHE EST EN COURS . . ."
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
    '
    'frmrecherche
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
    Me.ClientSize = New System.Drawing.Size(898, 568)
    Me.ControlBox = False
    Me.Controls.Add(Me.tout)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.ForeColor = System.Drawing.SystemColors.WindowText
    Me.KeyPreview = True
    Me.Location = New System.Drawing.Point(-10, 102)
    Me.Name = "frmrecherche"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
    Me.Text = "Recherche Multi-Critères"
    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
    Me.tout.ResumeLayout(False)
    Me.tout.PerformLayout()
    Me.onglet.ResumeLayout(False)
    Me._onglet_TabPage0.ResumeLayout(False)
    Me.z.ResumeLayout(False)
    Me.Frame1.ResumeLayout(False)
    Me.Frame1.PerformLayout()
    Me._onglet_TabPage1.ResumeLayout(False)
    Me.SSFrame1.ResumeLayout(False)
    Me.SSFrame1.PerformLayout()
    Me._y_7.ResumeLayout(False)
    Me._y_7.PerformLayout()
    Me._y_6.ResumeLayout(False)
    Me._y_6.PerformLayout()
    Me._y_5.ResumeLayout(False)
    Me._y_4.ResumeLayout(False)
    Me._y_1.ResumeLayout(False)
    Me._y_1.PerformLayout()
    Me._y_2.ResumeLayout(False)
    Me._y_2.PerformLayout()
    Me._y_0.ResumeLayout(False)
    Me._y_3.ResumeLayout(False)
    Me._onglet_TabPage2.ResumeLayout(False)
    Me.SSFrame2.ResumeLayout(False)
    Me.SSFrame2.PerformLayout()
    Me._y_10.ResumeLayout(False)
    Me._y_10.PerformLayout()
    Me._y_8.ResumeLayout(False)
    Me._y_8.PerformLayout()
    Me._y_9.ResumeLayout(False)
    Me._onglet_TabPage3.ResumeLayout(False)
    Me.SSFrame3.ResumeLayout(False)
    Me.SSFrame3.PerformLayout()
    Me._y_20.ResumeLayout(False)
    Me._y_19.ResumeLayout(False)
    Me._y_18.ResumeLayout(False)
    Me._y_12.ResumeLayout(False)
    Me._y_12.PerformLayout()
    Me._y_11.ResumeLayout(False)
    Me._y_11.PerformLayout()
    Me._onglet_TabPage7.ResumeLayout(False)
    Me.SSFrame4.ResumeLayout(False)
    Me.SSFrame4.PerformLayout()
    Me._y_17.ResumeLayout(False)
    Me._y_17.PerformLayout()
    Me._y_16.ResumeLayout(False)
    Me._y_16.PerformLayout()
    Me._y_15.ResumeLayout(False)
    Me._y_15.PerformLayout()
    Me._y_14.ResumeLayout(False)
    Me._y_14.PerformLayout()
    Me._y_13.ResumeLayout(False)
    Me._y_13.PerformLayout()
    Me._onglet_TabPage8.ResumeLayout(False)
    Me._onglet_TabPage8.PerformLayout()
    CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.TAge, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.age, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.auto_Renamed, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.b_critere, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.critere, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.cvariable, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.liste, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.lprofession, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.nb_enfant, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.nom, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.osexe, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.sexe, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.situation, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.tdate, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.type_bio, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.type_gen, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.var_max, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.var_min, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.x, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.y, System.ComponentModel.ISupportInitialize).EndInit()
    CType(Me.zz, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
End Class
