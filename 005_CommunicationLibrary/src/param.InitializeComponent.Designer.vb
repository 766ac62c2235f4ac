Partial Class param
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(param))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Command45 = New System.Windows.Forms.Button
		Me.Command41 = New System.Windows.Forms.Button
		Me.bAutoCreate = New System.Windows.Forms.CheckBox
		Me.Check6 = New System.Windows.Forms.CheckBox
		Me.Text2 = New System.Windows.Forms.TextBox
		Me.fileOF = New System.Windows.Forms.TextBox
		Me.ExtOF = New System.Windows.Forms.TextBox
		Me.Text10 = New System.Windows.Forms.TextBox
		Me._Frame1_4 = New System.Windows.Forms.GroupBox
		Me.List4 = New System.Windows.Forms.ListBox
		Me.List3 = New System.Windows.Forms.ListBox
		Me.List2 = New System.Windows.Forms.ListBox
		Me.Combo7 = New System.Windows.Forms.ComboBox
		Me.Text11 = New System.Windows.Forms.TextBox
		Me.Text7 = New System.Windows.Forms.TextBox
		Me.Command17 = New System.Windows.Forms.Button
		Me.Command16 = New System.Windows.Forms.Button
		Me.Text5 = New System.Windows.Forms.TextBox
		Me.Command7 = New System.Windows.Forms.Button
		Me.Command6 = New System.Windows.Forms.Button
		Me.Command5 = New System.Windows.Forms.Button
		Me.Label37 = New System.Windows.Forms.Label
		Me.Label33 = New System.Windows.Forms.Label
		Me.Label36 = New System.Windows.Forms.Label
		Me.Label34 = New System.Windows.Forms.Label
		Me.Label16 = New System.Windows.Forms.Label
		Me.Label13 = New System.Windows.Forms.Label
		Me.Label10 = New System.Windows.Forms.Label
		Me.Label9 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Dialog1Open = New System.Windows.Forms.OpenFileDialog
		Me._Frame1_10 = New System.Windows.Forms.GroupBox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.Combo2 = New System.Windows.Forms.ComboBox
		Me.Combo3 = New System.Windows.Forms.ComboBox
		Me.Combo4 = New System.Windows.Forms.ComboBox
		Me.Combo5 = New System.Windows.Forms.ComboBox
		Me._Check1_0 = New System.Windows.Forms.CheckBox
		Me.Combo1 = New System.Windows.Forms.ComboBox
		Me.Combo6 = New System.Windows.Forms.ComboBox
		Me._chinit_1 = New System.Windows.Forms.TextBox
		Me._chinit_0 = New System.Windows.Forms.TextBox
		Me._chinit_2 = New System.Windows.Forms.TextBox
		Me._Check1_1 = New System.Windows.Forms.CheckBox
		Me.Label32 = New System.Windows.Forms.Label
		Me.Label31 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label15 = New System.Windows.Forms.Label
		Me.Label17 = New System.Windows.Forms.Label
		Me.Command38 = New System.Windows.Forms.Button
		Me.Command37 = New System.Windows.Forms.Button
		Me.Command36 = New System.Windows.Forms.Button
		Me._Frame1_9 = New System.Windows.Forms.GroupBox
		Me.Command39 = New System.Windows.Forms.Button
		Me.Picture6 = New System.Windows.Forms.PictureBox
		Me.Command35 = New System.Windows.Forms.Button
		Me.Command34 = New System.Windows.Forms.Button
		Me.Command33 = New System.Windows.Forms.Button
		Me.Picture5 = New System.Windows.Forms.PictureBox
		Me.Label30 = New System.Windows.Forms.Label
		Me._Frame1_11 = New System.Windows.Forms.GroupBox
		Me.FrameOF = New System.Windows.Forms.GroupBox
		Me.CheckOF = New System.Windows.Forms.CheckBox
		Me.Label35 = New System.Windows.Forms.Label
		Me.LabelOF2 = New System.Windows.Forms.Label
		Me.LabelOF = New System.Windows.Forms.Label
		Me.ListOF = New System.Windows.Forms.ListBox
		Me.Command44 = New System.Windows.Forms.Button
		Me.Command43 = New System.Windows.Forms.Button
		Me.Command42 = New System.Windows.Forms.Button
		Me._Frame1_7 = New System.Windows.Forms.GroupBox
		Me.Picture1 = New System.Windows.Forms.PictureBox
		Me.wanadoo_mail = New System.Windows.Forms.TextBox
		Me.wanadoo_pwd = New System.Windows.Forms.TextBox
		Me.wanadoo_id = New System.Windows.Forms.TextBox
		Me.Command23 = New System.Windows.Forms.Button
		Me.Command22 = New System.Windows.Forms.Button
		Me.Command19 = New System.Windows.Forms.Button
		Me.Label24 = New System.Windows.Forms.Label
		Me.Label23 = New System.Windows.Forms.Label
		Me.Label22 = New System.Windows.Forms.Label
		Me._Frame1_5 = New System.Windows.Forms.GroupBox
		Me.Command40 = New System.Windows.Forms.Button
		Me.Picture2 = New System.Windows.Forms.PictureBox
		Me.Command29 = New System.Windows.Forms.Button
		Me.Command28 = New System.Windows.Forms.Button
		Me.Command27 = New System.Windows.Forms.Button
		Me.Label27 = New System.Windows.Forms.Label
		Me._Frame1_6 = New System.Windows.Forms.GroupBox
		Me.bsvisible = New System.Windows.Forms.CheckBox
		Me.bsminutes = New System.Windows.Forms.TextBox
		Me.Command26 = New System.Windows.Forms.Button
		Me.Command25 = New System.Windows.Forms.Button
		Me.Command24 = New System.Windows.Forms.Button
		Me.bspass = New System.Windows.Forms.TextBox
		Me.bsuser = New System.Windows.Forms.TextBox
		Me.autoloadbs = New System.Windows.Forms.CheckBox
		Me.lienbs = New System.Windows.Forms.CheckBox
		Me.Picture3 = New System.Windows.Forms.PictureBox
		Me.Label28 = New System.Windows.Forms.Label
		Me.Label26 = New System.Windows.Forms.Label
		Me.Label25 = New System.Windows.Forms.Label
		Me._Frame1_8 = New System.Windows.Forms.GroupBox
		Me.cbAC_Ouvrir = New System.Windows.Forms.Button
		Me.cbAC_PJ = New System.Windows.Forms.CheckBox
		Me.tbAC_DossierAPIMAIL = New System.Windows.Forms.TextBox
		Me._obAC_Messagerie_0 = New System.Windows.Forms.RadioButton
		Me._obAC_Messagerie_1 = New System.Windows.Forms.RadioButton
		Me.Picture4 = New System.Windows.Forms.PictureBox
		Me.Command32 = New System.Windows.Forms.Button
		Me.Command31 = New System.Windows.Forms.Button
		Me.Command30 = New System.Windows.Forms.Button
		Me.lblAC_Info = New System.Windows.Forms.Label
		Me.Label38 = New System.Windows.Forms.Label
		Me.Label29 = New System.Windows.Forms.Label
		Me.Taboptions = New System.Windows.Forms.TabControl
		Me.TabPage1 = New System.Windows.Forms.TabPage
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.Command18 = New System.Windows.Forms.Button
		Me.Command20 = New System.Windows.Forms.Button
		Me.btnvalidation = New System.Windows.Forms.Button
		Me.Frame5 = New System.Windows.Forms.GroupBox
		Me.oRepAuto = New System.Windows.Forms.Button
		Me.activerrepauto = New System.Windows.Forms.CheckBox
		Me.delairepauto = New System.Windows.Forms.TextBox
		Me.repauto = New System.Windows.Forms.TextBox
		Me.Check5 = New System.Windows.Forms.CheckBox
		Me.Label21 = New System.Windows.Forms.Label
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.isp = New System.Windows.Forms.ComboBox
		Me.Text8 = New System.Windows.Forms.TextBox
		Me.Check4 = New System.Windows.Forms.CheckBox
		Me.Check3 = New System.Windows.Forms.CheckBox
		Me.Label18 = New System.Windows.Forms.Label
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.cgenererlog = New System.Windows.Forms.CheckBox
		Me.Text6 = New System.Windows.Forms.TextBox
		Me.Check2 = New System.Windows.Forms.CheckBox
		Me.Label14 = New System.Windows.Forms.Label
		Me.TabPage2 = New System.Windows.Forms.TabPage
		Me.List1 = New System.Windows.Forms.ListBox
		Me.Command21 = New System.Windows.Forms.Button
		Me.Text9 = New System.Windows.Forms.TextBox
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.Command4 = New System.Windows.Forms.Button
		Me.Command3 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.Command1 = New System.Windows.Forms.Button
		Me.Label20 = New System.Windows.Forms.Label
		Me.Label19 = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.TabPage3 = New System.Windows.Forms.TabPage
		Me._Frame1_2 = New System.Windows.Forms.GroupBox
		Me.List5 = New System.Windows.Forms.ListBox
		Me.Text3 = New System.Windows.Forms.TextBox
		Me.Command8 = New System.Windows.Forms.Button
		Me.Command9 = New System.Windows.Forms.Button
		Me.Command10 = New System.Windows.Forms.Button
		Me.Command11 = New System.Windows.Forms.Button
		Me.Label11 = New System.Windows.Forms.Label
		Me.TabPage4 = New System.Windows.Forms.TabPage
		Me._Frame1_3 = New System.Windows.Forms.GroupBox
		Me.List6 = New System.Windows.Forms.ListBox
		Me.Text4 = New System.Windows.Forms.TextBox
		Me.Command15 = New System.Windows.Forms.Button
		Me.Command14 = New System.Windows.Forms.Button
		Me.Command13 = New System.Windows.Forms.Button
		Me.Command12 = New System.Windows.Forms.Button
		Me.Label12 = New System.Windows.Forms.Label
		Me.TabPage5 = New System.Windows.Forms.TabPage
		Me.TabPage6 = New System.Windows.Forms.TabPage
		Me.TabPage7 = New System.Windows.Forms.TabPage
		Me.TabPage8 = New System.Windows.Forms.TabPage
		Me.TabPage9 = New System.Windows.Forms.TabPage
		Me.TabPage10 = New System.Windows.Forms.TabPage
		Me.TabPage11 = New System.Windows.Forms.TabPage
		Me.TabPage12 = New System.Windows.Forms.TabPage
		Me.TabPage13 = New System.Windows.Forms.TabPage
		Me.GroupBox2 = New System.Windows.Forms.GroupBox
		Me.Button1 = New System.Windows.Forms.Button
		Me.Button2 = New System.Windows.Forms.Button
		Me.Button3 = New System.Windows.Forms.Button
		Me.GroupBox3 = New System.Windows.Forms.GroupBox
		Me.ListView1 = New System.Windows.Forms.ListView
		Me.Email = New System.Windows.Forms.ColumnHeader
		Me.cbMSSanté = New System.Windows.Forms.CheckBox
		Me.btRecupMails = New System.Windows.Forms.Button
		Me.TextBox4 = New System.Windows.Forms.TextBox
		Me.Label39 = New System.Windows.Forms.Label
		Me.Label40 = New System.Windows.Forms.Label
		Me.Label41 = New System.Windows.Forms.Label
		Me.btDalneriaIni = New System.Windows.Forms.Button
		Me.TextDalneriaIni = New System.Windows.Forms.TextBox
		Me._Frame1_4.SuspendLayout()
		Me._Frame1_10.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me._Frame1_9.SuspendLayout()
		CType(Me.Picture6, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.Picture5, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._Frame1_11.SuspendLayout()
		Me.FrameOF.SuspendLayout()
		Me._Frame1_7.SuspendLayout()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._Frame1_5.SuspendLayout()
		CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._Frame1_6.SuspendLayout()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._Frame1_8.SuspendLayout()
		CType(Me.Picture4, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Taboptions.SuspendLayout()
		Me.TabPage1.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.Frame5.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.TabPage2.SuspendLayout()
		Me.TabPage3.SuspendLayout()
		Me._Frame1_2.SuspendLayout()
		Me.TabPage4.SuspendLayout()
		Me._Frame1_3.SuspendLayout()
		Me.TabPage5.SuspendLayout()
		Me.TabPage6.SuspendLayout()
		Me.TabPage7.SuspendLayout()
		Me.TabPage8.SuspendLayout()
		Me.TabPage9.SuspendLayout()
		Me.TabPage10.SuspendLayout()
		Me.TabPage11.SuspendLayout()
		Me.TabPage12.SuspendLayout()
		Me.TabPage13.SuspendLayout()
		Me.GroupBox2.SuspendLayout()
		Me.GroupBox3.SuspendLayout()
		Me.SuspendLayout()
		'
		'Command45
		'
		Me.Command45.BackColor = System.Drawing.SystemColors.Control
		Me.Command45.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command45.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command45.Location = New System.Drawing.Point(536, 33)
		Me.Command45.Name = "Command45"
		Me.Command45.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command45.Size = New System.Drawing.Size(32, 18)
		Me.Command45.TabIndex = 156
		Me.Command45.Text = ">"
		Me.ToolTip1.SetToolTip(Me.Command45, "Afficher l'association suivante")
		Me.Command45.UseVisualStyleBackColor = False
		'
		'Command41
		'
		Me.Command41.BackColor = System.Drawing.SystemColors.Control
		Me.Command41.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command41.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command41.Location = New System.Drawing.Point(343, 33)
		Me.Command41.Name = "Command41"
		Me.Command41.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command41.Size = New System.Drawing.Size(34, 20)
		Me.Command41.TabIndex = 155
		Me.Command41.Text = "<<<"
		Me.ToolTip1.SetToolTip(Me.Command41, "Afficher l'association précédente")
		Me.Command41.UseVisualStyleBackColor = False
		'
		'bAutoCreate
		'
		Me.bAutoCreate.BackColor = System.Drawing.SystemColors.Control
		Me.bAutoCreate.Cursor = System.Windows.Forms.Cursors.Default
		Me.bAutoCreate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bAutoCreate.Location = New System.Drawing.Point(12, 16)
		Me.bAutoCreate.Name = "bAutoCreate"
		Me.bAutoCreate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bAutoCreate.Size = New System.Drawing.Size(541, 15)
		Me.bAutoCreate.TabIndex = 32
		Me.bAutoCreate.Text = "Créer automatiquement les Emetteurs / Cabinets / Médecins / Associations non défi" & _
			"nis"
		Me.ToolTip1.SetToolTip(Me.bAutoCreate, "Les paramètres de l'association seront créés en fonction des paramètres de LABOFI" & _
				"SI/CABFISI/DALNERIA")
		Me.bAutoCreate.UseVisualStyleBackColor = False
		'
		'Check6
		'
		Me.Check6.BackColor = System.Drawing.SystemColors.Control
		Me.Check6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check6.Location = New System.Drawing.Point(347, 269)
		Me.Check6.Name = "Check6"
		Me.Check6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check6.Size = New System.Drawing.Size(209, 17)
		Me.Check6.TabIndex = 38
		Me.Check6.Text = "Intégrer dans l'écran Biologie"
		Me.ToolTip1.SetToolTip(Me.Check6, "Intégrer les résultats provenant de ce laboratoire dans l'écran Biologie de FISIm" & _
				"ed")
		Me.Check6.UseVisualStyleBackColor = False
		'
		'Text2
		'
		Me.Text2.AcceptsReturn = True
		Me.Text2.BackColor = System.Drawing.SystemColors.Window
		Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text2.Location = New System.Drawing.Point(484, 53)
		Me.Text2.MaxLength = 0
		Me.Text2.Name = "Text2"
		Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text2.Size = New System.Drawing.Size(84, 20)
		Me.Text2.TabIndex = 34
		Me.ToolTip1.SetToolTip(Me.Text2, "Mot de passe utilisé pour décoder les fichiers HPRIM brouillés")
		'
		'fileOF
		'
		Me.fileOF.AcceptsReturn = True
		Me.fileOF.BackColor = System.Drawing.SystemColors.Window
		Me.fileOF.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.fileOF.Enabled = False
		Me.fileOF.ForeColor = System.Drawing.SystemColors.WindowText
		Me.fileOF.Location = New System.Drawing.Point(34, 135)
		Me.fileOF.MaxLength = 0
		Me.fileOF.Multiline = True
		Me.fileOF.Name = "fileOF"
		Me.fileOF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fileOF.Size = New System.Drawing.Size(215, 49)
		Me.fileOF.TabIndex = 147
		Me.ToolTip1.SetToolTip(Me.fileOF, "Entrez les chaînes à recherche dans le nom du fichier séparées par des virgules (" & _
				"Exemple : LABO.DAT, Result.tmp)")
		'
		'ExtOF
		'
		Me.ExtOF.AcceptsReturn = True
		Me.ExtOF.BackColor = System.Drawing.SystemColors.Window
		Me.ExtOF.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.ExtOF.Enabled = False
		Me.ExtOF.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ExtOF.Location = New System.Drawing.Point(34, 64)
		Me.ExtOF.MaxLength = 0
		Me.ExtOF.Multiline = True
		Me.ExtOF.Name = "ExtOF"
		Me.ExtOF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ExtOF.Size = New System.Drawing.Size(215, 49)
		Me.ExtOF.TabIndex = 146
		Me.ToolTip1.SetToolTip(Me.ExtOF, "Entrez les extensions de fichiers à analyser, séparés par des virgules (Exemple :" & _
				" TXT,TMP)")
		'
		'Text10
		'
		Me.Text10.AcceptsReturn = True
		Me.Text10.BackColor = System.Drawing.SystemColors.Window
		Me.Text10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text10.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text10.Location = New System.Drawing.Point(405, 200)
		Me.Text10.MaxLength = 10
		Me.Text10.Name = "Text10"
		Me.Text10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text10.Size = New System.Drawing.Size(157, 20)
		Me.Text10.TabIndex = 168
		Me.ToolTip1.SetToolTip(Me.Text10, "Indiquez ici le type de logiciel utilisé par le laboratoire (pour une stricte com" & _
				"patibilité HPRIM, ne rien indiquer dans cette zone)")
		'
		'_Frame1_4
		'
		Me._Frame1_4.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_4.Controls.Add(Me.btDalneriaIni)
		Me._Frame1_4.Controls.Add(Me.TextDalneriaIni)
		Me._Frame1_4.Controls.Add(Me.Label41)
		Me._Frame1_4.Controls.Add(Me.List4)
		Me._Frame1_4.Controls.Add(Me.List3)
		Me._Frame1_4.Controls.Add(Me.List2)
		Me._Frame1_4.Controls.Add(Me.Command45)
		Me._Frame1_4.Controls.Add(Me.Command41)
		Me._Frame1_4.Controls.Add(Me.bAutoCreate)
		Me._Frame1_4.Controls.Add(Me.Combo7)
		Me._Frame1_4.Controls.Add(Me.Text11)
		Me._Frame1_4.Controls.Add(Me.Check6)
		Me._Frame1_4.Controls.Add(Me.Text7)
		Me._Frame1_4.Controls.Add(Me.Command17)
		Me._Frame1_4.Controls.Add(Me.Command16)
		Me._Frame1_4.Controls.Add(Me.Text5)
		Me._Frame1_4.Controls.Add(Me.Command7)
		Me._Frame1_4.Controls.Add(Me.Command6)
		Me._Frame1_4.Controls.Add(Me.Command5)
		Me._Frame1_4.Controls.Add(Me.Text2)
		Me._Frame1_4.Controls.Add(Me.Label37)
		Me._Frame1_4.Controls.Add(Me.Label33)
		Me._Frame1_4.Controls.Add(Me.Label36)
		Me._Frame1_4.Controls.Add(Me.Label34)
		Me._Frame1_4.Controls.Add(Me.Label16)
		Me._Frame1_4.Controls.Add(Me.Label13)
		Me._Frame1_4.Controls.Add(Me.Label10)
		Me._Frame1_4.Controls.Add(Me.Label9)
		Me._Frame1_4.Controls.Add(Me.Label8)
		Me._Frame1_4.Controls.Add(Me.Label7)
		Me._Frame1_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_4.Location = New System.Drawing.Point(0, 0)
		Me._Frame1_4.Name = "_Frame1_4"
		Me._Frame1_4.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_4.Size = New System.Drawing.Size(589, 333)
		Me._Frame1_4.TabIndex = 48
		Me._Frame1_4.TabStop = False
		Me._Frame1_4.Text = "Associations"
		'
		'List4
		'
		Me.List4.BackColor = System.Drawing.SystemColors.Window
		Me.List4.Cursor = System.Windows.Forms.Cursors.Default
		Me.List4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List4.Location = New System.Drawing.Point(234, 62)
		Me.List4.Name = "List4"
		Me.List4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List4.Size = New System.Drawing.Size(105, 186)
		Me.List4.TabIndex = 169
		'
		'List3
		'
		Me.List3.BackColor = System.Drawing.SystemColors.Window
		Me.List3.Cursor = System.Windows.Forms.Cursors.Default
		Me.List3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List3.Location = New System.Drawing.Point(122, 62)
		Me.List3.Name = "List3"
		Me.List3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List3.Size = New System.Drawing.Size(107, 186)
		Me.List3.TabIndex = 168
		'
		'List2
		'
		Me.List2.BackColor = System.Drawing.SystemColors.Window
		Me.List2.Cursor = System.Windows.Forms.Cursors.Default
		Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List2.Location = New System.Drawing.Point(12, 62)
		Me.List2.Name = "List2"
		Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List2.Size = New System.Drawing.Size(103, 186)
		Me.List2.TabIndex = 167
		'
		'Combo7
		'
		Me.Combo7.BackColor = System.Drawing.SystemColors.Window
		Me.Combo7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo7.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Combo7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo7.Items.AddRange(New Object() {"Ne jamais indiquer", "Indiquer dans la dernière consult.", "Créer une consult. si elle n'existe pas", "Créer systématiquement une consult."})
		Me.Combo7.Location = New System.Drawing.Point(347, 208)
		Me.Combo7.Name = "Combo7"
		Me.Combo7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo7.Size = New System.Drawing.Size(209, 21)
		Me.Combo7.TabIndex = 37
		'
		'Text11
		'
		Me.Text11.AcceptsReturn = True
		Me.Text11.BackColor = System.Drawing.SystemColors.Window
		Me.Text11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text11.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text11.Location = New System.Drawing.Point(347, 246)
		Me.Text11.MaxLength = 0
		Me.Text11.Name = "Text11"
		Me.Text11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text11.Size = New System.Drawing.Size(209, 20)
		Me.Text11.TabIndex = 39
		'
		'Text7
		'
		Me.Text7.AcceptsReturn = True
		Me.Text7.BackColor = System.Drawing.SystemColors.Window
		Me.Text7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text7.Enabled = False
		Me.Text7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text7.Location = New System.Drawing.Point(347, 168)
		Me.Text7.MaxLength = 0
		Me.Text7.Name = "Text7"
		Me.Text7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text7.Size = New System.Drawing.Size(209, 20)
		Me.Text7.TabIndex = 36
		'
		'Command17
		'
		Me.Command17.BackColor = System.Drawing.SystemColors.Control
		Me.Command17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command17.Enabled = False
		Me.Command17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command17.Location = New System.Drawing.Point(528, 128)
		Me.Command17.Name = "Command17"
		Me.Command17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command17.Size = New System.Drawing.Size(24, 21)
		Me.Command17.TabIndex = 44
		Me.Command17.Text = "..."
		Me.Command17.UseVisualStyleBackColor = False
		'
		'Command16
		'
		Me.Command16.BackColor = System.Drawing.SystemColors.Control
		Me.Command16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command16.Location = New System.Drawing.Point(12, 288)
		Me.Command16.Name = "Command16"
		Me.Command16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command16.Size = New System.Drawing.Size(158, 21)
		Me.Command16.TabIndex = 40
		Me.Command16.Text = "&Créer une association"
		Me.Command16.UseVisualStyleBackColor = False
		'
		'Text5
		'
		Me.Text5.AcceptsReturn = True
		Me.Text5.BackColor = System.Drawing.SystemColors.Window
		Me.Text5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text5.Enabled = False
		Me.Text5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text5.Location = New System.Drawing.Point(347, 128)
		Me.Text5.MaxLength = 0
		Me.Text5.Name = "Text5"
		Me.Text5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text5.Size = New System.Drawing.Size(177, 20)
		Me.Text5.TabIndex = 35
		'
		'Command7
		'
		Me.Command7.BackColor = System.Drawing.SystemColors.Control
		Me.Command7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command7.Location = New System.Drawing.Point(192, 288)
		Me.Command7.Name = "Command7"
		Me.Command7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command7.Size = New System.Drawing.Size(159, 21)
		Me.Command7.TabIndex = 41
		Me.Command7.Text = "Supprimer l'association"
		Me.Command7.UseVisualStyleBackColor = False
		'
		'Command6
		'
		Me.Command6.BackColor = System.Drawing.SystemColors.Control
		Me.Command6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command6.Location = New System.Drawing.Point(472, 288)
		Me.Command6.Name = "Command6"
		Me.Command6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command6.Size = New System.Drawing.Size(84, 21)
		Me.Command6.TabIndex = 43
		Me.Command6.Text = "&Fermer"
		Me.Command6.UseVisualStyleBackColor = False
		'
		'Command5
		'
		Me.Command5.BackColor = System.Drawing.SystemColors.Control
		Me.Command5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command5.Location = New System.Drawing.Point(376, 288)
		Me.Command5.Name = "Command5"
		Me.Command5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command5.Size = New System.Drawing.Size(90, 21)
		Me.Command5.TabIndex = 42
		Me.Command5.Text = "&Appliquer"
		Me.Command5.UseVisualStyleBackColor = False
		'
		'Label37
		'
		Me.Label37.BackColor = System.Drawing.SystemColors.Control
		Me.Label37.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label37.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label37.Location = New System.Drawing.Point(347, 192)
		Me.Label37.Name = "Label37"
		Me.Label37.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label37.Size = New System.Drawing.Size(236, 17)
		Me.Label37.TabIndex = 154
		Me.Label37.Text = "Indiquer par un objet dans les consultations"
		'
		'Label33
		'
		Me.Label33.BackColor = System.Drawing.SystemColors.Control
		Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label33.Location = New System.Drawing.Point(347, 230)
		Me.Label33.Name = "Label33"
		Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label33.Size = New System.Drawing.Size(186, 17)
		Me.Label33.TabIndex = 153
		Me.Label33.Text = "Consultant dans IxraNix"
		Me.Label33.Visible = False
		'
		'Label36
		'
		Me.Label36.BackColor = System.Drawing.SystemColors.Window
		Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label36.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label36.Location = New System.Drawing.Point(376, 34)
		Me.Label36.Name = "Label36"
		Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label36.Size = New System.Drawing.Size(171, 17)
		Me.Label36.TabIndex = 152
		Me.Label36.Text = "Paramètres IxraNix associés"
		Me.Label36.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label34
		'
		Me.Label34.BackColor = System.Drawing.SystemColors.Control
		Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label34.ForeColor = System.Drawing.Color.Red
		Me.Label34.Location = New System.Drawing.Point(16, 254)
		Me.Label34.Name = "Label34"
		Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label34.Size = New System.Drawing.Size(319, 27)
		Me.Label34.TabIndex = 151
		Me.Label34.Text = "L'association LABOFISI/CABFISI/DALNERIA sera attribuée automatiquement aux fichiers q" & _
			"ui n'ont pas d'entête HPRIM complet."
		'
		'Label16
		'
		Me.Label16.BackColor = System.Drawing.SystemColors.Control
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label16.Location = New System.Drawing.Point(347, 152)
		Me.Label16.Name = "Label16"
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.Size = New System.Drawing.Size(221, 17)
		Me.Label16.TabIndex = 60
		Me.Label16.Text = "Chemin des données dans IxraNix"
		'
		'Label13
		'
		Me.Label13.BackColor = System.Drawing.SystemColors.Control
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(347, 112)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(205, 17)
		Me.Label13.TabIndex = 58
		Me.Label13.Text = "Base de données IxraNix"
		'
		'Label10
		'
		Me.Label10.BackColor = System.Drawing.SystemColors.Control
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(345, 56)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(131, 17)
		Me.Label10.TabIndex = 52
		Me.Label10.Text = "Mot de passe HPRIM :"
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.SystemColors.Window
		Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label9.Location = New System.Drawing.Point(232, 43)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(105, 17)
		Me.Label9.TabIndex = 51
		Me.Label9.Text = "Médecin"
		Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.SystemColors.Window
		Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label8.Location = New System.Drawing.Point(122, 43)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(105, 17)
		Me.Label8.TabIndex = 50
		Me.Label8.Text = "Cabinet"
		Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.SystemColors.Window
		Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Label7.Location = New System.Drawing.Point(12, 43)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(105, 17)
		Me.Label7.TabIndex = 49
		Me.Label7.Text = "Emetteur"
		Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Dialog1Open
		'
		Me.Dialog1Open.FileName = "ixranix.mdb"
		Me.Dialog1Open.Filter = "Base de Données IXRANIX|ixranix.mdb"
		Me.Dialog1Open.InitialDirectory = "c:\ixranix\bd"
		Me.Dialog1Open.Title = "Base de données"
		'
		'_Frame1_10
		'
		Me._Frame1_10.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_10.Controls.Add(Me.Frame2)
		Me._Frame1_10.Controls.Add(Me.Command38)
		Me._Frame1_10.Controls.Add(Me.Command37)
		Me._Frame1_10.Controls.Add(Me.Command36)
		Me._Frame1_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_10.Location = New System.Drawing.Point(0, 0)
		Me._Frame1_10.Name = "_Frame1_10"
		Me._Frame1_10.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_10.Size = New System.Drawing.Size(589, 333)
		Me._Frame1_10.TabIndex = 108
		Me._Frame1_10.TabStop = False
		Me._Frame1_10.Text = "Kermit"
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.Combo2)
		Me.Frame2.Controls.Add(Me.Combo3)
		Me.Frame2.Controls.Add(Me.Combo4)
		Me.Frame2.Controls.Add(Me.Combo5)
		Me.Frame2.Controls.Add(Me._Check1_0)
		Me.Frame2.Controls.Add(Me.Combo1)
		Me.Frame2.Controls.Add(Me.Combo6)
		Me.Frame2.Controls.Add(Me._chinit_1)
		Me.Frame2.Controls.Add(Me._chinit_0)
		Me.Frame2.Controls.Add(Me._chinit_2)
		Me.Frame2.Controls.Add(Me._Check1_1)
		Me.Frame2.Controls.Add(Me.Label32)
		Me.Frame2.Controls.Add(Me.Label31)
		Me.Frame2.Controls.Add(Me.Label1)
		Me.Frame2.Controls.Add(Me.Label2)
		Me.Frame2.Controls.Add(Me.Label3)
		Me.Frame2.Controls.Add(Me.Label4)
		Me.Frame2.Controls.Add(Me.Label5)
		Me.Frame2.Controls.Add(Me.Label15)
		Me.Frame2.Controls.Add(Me.Label17)
		Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Frame2.Location = New System.Drawing.Point(25, 28)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(508, 228)
		Me.Frame2.TabIndex = 112
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Communications en mode Kermit"
		'
		'Combo2
		'
		Me.Combo2.BackColor = System.Drawing.SystemColors.Window
		Me.Combo2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo2.Enabled = False
		Me.Combo2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo2.Items.AddRange(New Object() {"1200", "2400", "4800", "9600", "14400", "19200", "28800"})
		Me.Combo2.Location = New System.Drawing.Point(150, 81)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo2.Size = New System.Drawing.Size(89, 21)
		Me.Combo2.TabIndex = 123
		'
		'Combo3
		'
		Me.Combo3.BackColor = System.Drawing.SystemColors.Window
		Me.Combo3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo3.Enabled = False
		Me.Combo3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo3.Items.AddRange(New Object() {"N", "E", "O"})
		Me.Combo3.Location = New System.Drawing.Point(150, 129)
		Me.Combo3.Name = "Combo3"
		Me.Combo3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo3.Size = New System.Drawing.Size(89, 21)
		Me.Combo3.TabIndex = 122
		'
		'Combo4
		'
		Me.Combo4.BackColor = System.Drawing.SystemColors.Window
		Me.Combo4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo4.Enabled = False
		Me.Combo4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo4.Items.AddRange(New Object() {"1", "2"})
		Me.Combo4.Location = New System.Drawing.Point(34, 177)
		Me.Combo4.Name = "Combo4"
		Me.Combo4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo4.Size = New System.Drawing.Size(89, 21)
		Me.Combo4.TabIndex = 121
		'
		'Combo5
		'
		Me.Combo5.BackColor = System.Drawing.SystemColors.Window
		Me.Combo5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo5.Enabled = False
		Me.Combo5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo5.Items.AddRange(New Object() {"Aucun", "Matériel", "XON-XOFF"})
		Me.Combo5.Location = New System.Drawing.Point(150, 177)
		Me.Combo5.Name = "Combo5"
		Me.Combo5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo5.Size = New System.Drawing.Size(89, 21)
		Me.Combo5.TabIndex = 120
		'
		'_Check1_0
		'
		Me._Check1_0.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_0.Checked = True
		Me._Check1_0.CheckState = System.Windows.Forms.CheckState.Indeterminate
		Me._Check1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_0.Enabled = False
		Me._Check1_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_0.Location = New System.Drawing.Point(263, 28)
		Me._Check1_0.Name = "_Check1_0"
		Me._Check1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_0.Size = New System.Drawing.Size(149, 21)
		Me._Check1_0.TabIndex = 119
		Me._Check1_0.Text = "Utilisation d'un modem"
		Me._Check1_0.UseVisualStyleBackColor = False
		'
		'Combo1
		'
		Me.Combo1.BackColor = System.Drawing.SystemColors.Window
		Me.Combo1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo1.Enabled = False
		Me.Combo1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo1.Items.AddRange(New Object() {"Com1", "Com2", "Com3", "Com4", "Com5", "Com6", "Com7", "Com8"})
		Me.Combo1.Location = New System.Drawing.Point(34, 81)
		Me.Combo1.Name = "Combo1"
		Me.Combo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo1.Size = New System.Drawing.Size(89, 21)
		Me.Combo1.TabIndex = 118
		'
		'Combo6
		'
		Me.Combo6.BackColor = System.Drawing.SystemColors.Window
		Me.Combo6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Combo6.Enabled = False
		Me.Combo6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Combo6.Location = New System.Drawing.Point(34, 129)
		Me.Combo6.Name = "Combo6"
		Me.Combo6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Combo6.Size = New System.Drawing.Size(89, 21)
		Me.Combo6.TabIndex = 117
		'
		'_chinit_1
		'
		Me._chinit_1.AcceptsReturn = True
		Me._chinit_1.BackColor = System.Drawing.SystemColors.Window
		Me._chinit_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._chinit_1.Enabled = False
		Me._chinit_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chinit_1.Location = New System.Drawing.Point(263, 131)
		Me._chinit_1.MaxLength = 0
		Me._chinit_1.Name = "_chinit_1"
		Me._chinit_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chinit_1.Size = New System.Drawing.Size(201, 20)
		Me._chinit_1.TabIndex = 116
		'
		'_chinit_0
		'
		Me._chinit_0.AcceptsReturn = True
		Me._chinit_0.BackColor = System.Drawing.SystemColors.Window
		Me._chinit_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._chinit_0.Enabled = False
		Me._chinit_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chinit_0.Location = New System.Drawing.Point(263, 81)
		Me._chinit_0.MaxLength = 0
		Me._chinit_0.Name = "_chinit_0"
		Me._chinit_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chinit_0.Size = New System.Drawing.Size(201, 20)
		Me._chinit_0.TabIndex = 115
		'
		'_chinit_2
		'
		Me._chinit_2.AcceptsReturn = True
		Me._chinit_2.BackColor = System.Drawing.SystemColors.Window
		Me._chinit_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._chinit_2.Enabled = False
		Me._chinit_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chinit_2.Location = New System.Drawing.Point(263, 177)
		Me._chinit_2.MaxLength = 0
		Me._chinit_2.Name = "_chinit_2"
		Me._chinit_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chinit_2.Size = New System.Drawing.Size(201, 20)
		Me._chinit_2.TabIndex = 114
		'
		'_Check1_1
		'
		Me._Check1_1.BackColor = System.Drawing.SystemColors.Control
		Me._Check1_1.Checked = True
		Me._Check1_1.CheckState = System.Windows.Forms.CheckState.Indeterminate
		Me._Check1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Check1_1.Enabled = False
		Me._Check1_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Check1_1.Location = New System.Drawing.Point(34, 28)
		Me._Check1_1.Name = "_Check1_1"
		Me._Check1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Check1_1.Size = New System.Drawing.Size(172, 21)
		Me._Check1_1.TabIndex = 113
		Me._Check1_1.Text = "Activer le  mode Kermit"
		Me._Check1_1.UseVisualStyleBackColor = False
		'
		'Label32
		'
		Me.Label32.BackColor = System.Drawing.SystemColors.Control
		Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label32.Location = New System.Drawing.Point(264, 161)
		Me.Label32.Name = "Label32"
		Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label32.Size = New System.Drawing.Size(129, 13)
		Me.Label32.TabIndex = 132
		Me.Label32.Text = "Chaîne d'initialisation 3 :"
		'
		'Label31
		'
		Me.Label31.BackColor = System.Drawing.SystemColors.Control
		Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label31.Location = New System.Drawing.Point(263, 115)
		Me.Label31.Name = "Label31"
		Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label31.Size = New System.Drawing.Size(129, 13)
		Me.Label31.TabIndex = 131
		Me.Label31.Text = "Chaîne d'initialisation 2 :"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(38, 65)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(65, 13)
		Me.Label1.TabIndex = 130
		Me.Label1.Text = "Port :"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(150, 65)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(41, 17)
		Me.Label2.TabIndex = 129
		Me.Label2.Text = "Vitesse :"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(150, 113)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(57, 17)
		Me.Label3.TabIndex = 128
		Me.Label3.Text = "Parité :"
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(38, 161)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(69, 17)
		Me.Label4.TabIndex = 127
		Me.Label4.Text = "Arrêt :"
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(150, 161)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(82, 17)
		Me.Label5.TabIndex = 126
		Me.Label5.Text = "Contrôle de flux :"
		'
		'Label15
		'
		Me.Label15.BackColor = System.Drawing.SystemColors.Control
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label15.Location = New System.Drawing.Point(38, 113)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(41, 13)
		Me.Label15.TabIndex = 125
		Me.Label15.Text = "Bits :"
		'
		'Label17
		'
		Me.Label17.BackColor = System.Drawing.SystemColors.Control
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label17.Location = New System.Drawing.Point(263, 65)
		Me.Label17.Name = "Label17"
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.Size = New System.Drawing.Size(129, 13)
		Me.Label17.TabIndex = 124
		Me.Label17.Text = "Chaîne d'initialisation 1 :"
		'
		'Command38
		'
		Me.Command38.BackColor = System.Drawing.SystemColors.Control
		Me.Command38.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command38.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command38.Location = New System.Drawing.Point(381, 270)
		Me.Command38.Name = "Command38"
		Me.Command38.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command38.Size = New System.Drawing.Size(65, 21)
		Me.Command38.TabIndex = 111
		Me.Command38.Text = "Annuler"
		Me.Command38.UseVisualStyleBackColor = False
		'
		'Command37
		'
		Me.Command37.BackColor = System.Drawing.SystemColors.Control
		Me.Command37.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command37.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command37.Location = New System.Drawing.Point(270, 270)
		Me.Command37.Name = "Command37"
		Me.Command37.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command37.Size = New System.Drawing.Size(89, 21)
		Me.Command37.TabIndex = 110
		Me.Command37.Text = "Appliquer"
		Me.Command37.UseVisualStyleBackColor = False
		'
		'Command36
		'
		Me.Command36.BackColor = System.Drawing.SystemColors.Control
		Me.Command36.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command36.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command36.Location = New System.Drawing.Point(468, 270)
		Me.Command36.Name = "Command36"
		Me.Command36.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command36.Size = New System.Drawing.Size(66, 21)
		Me.Command36.TabIndex = 109
		Me.Command36.Text = "Fermer"
		Me.Command36.UseVisualStyleBackColor = False
		'
		'_Frame1_9
		'
		Me._Frame1_9.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_9.Controls.Add(Me.Command39)
		Me._Frame1_9.Controls.Add(Me.Picture6)
		Me._Frame1_9.Controls.Add(Me.Command35)
		Me._Frame1_9.Controls.Add(Me.Command34)
		Me._Frame1_9.Controls.Add(Me.Command33)
		Me._Frame1_9.Controls.Add(Me.Picture5)
		Me._Frame1_9.Controls.Add(Me.Label30)
		Me._Frame1_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_9.Location = New System.Drawing.Point(0, 0)
		Me._Frame1_9.Name = "_Frame1_9"
		Me._Frame1_9.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_9.Size = New System.Drawing.Size(586, 330)
		Me._Frame1_9.TabIndex = 102
		Me._Frame1_9.TabStop = False
		Me._Frame1_9.Text = "Docteur Net CPS / Docteur Net HPRIM"
		'
		'Command39
		'
		Me.Command39.BackColor = System.Drawing.SystemColors.Control
		Me.Command39.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command39.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command39.Location = New System.Drawing.Point(122, 195)
		Me.Command39.Name = "Command39"
		Me.Command39.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command39.Size = New System.Drawing.Size(325, 44)
		Me.Command39.TabIndex = 133
		Me.Command39.Text = "Si vous désirez envoyer des fichiers, appuyez sur ce bouton pour configurer l'int" & _
			"erface de messagerie FISImail"
		Me.Command39.UseVisualStyleBackColor = False
		'
		'Picture6
		'
		Me.Picture6.BackColor = System.Drawing.SystemColors.Window
		Me.Picture6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Picture6.Image = CType(resources.GetObject("Picture6.Image"), System.Drawing.Image)
		Me.Picture6.Location = New System.Drawing.Point(296, 40)
		Me.Picture6.Name = "Picture6"
		Me.Picture6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture6.Size = New System.Drawing.Size(173, 90)
		Me.Picture6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.Picture6.TabIndex = 107
		Me.Picture6.TabStop = False
		'
		'Command35
		'
		Me.Command35.BackColor = System.Drawing.SystemColors.Control
		Me.Command35.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command35.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command35.Location = New System.Drawing.Point(468, 270)
		Me.Command35.Name = "Command35"
		Me.Command35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command35.Size = New System.Drawing.Size(66, 21)
		Me.Command35.TabIndex = 106
		Me.Command35.Text = "Fermer"
		Me.Command35.UseVisualStyleBackColor = False
		'
		'Command34
		'
		Me.Command34.BackColor = System.Drawing.SystemColors.Control
		Me.Command34.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command34.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command34.Location = New System.Drawing.Point(270, 269)
		Me.Command34.Name = "Command34"
		Me.Command34.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command34.Size = New System.Drawing.Size(89, 21)
		Me.Command34.TabIndex = 105
		Me.Command34.Text = "Appliquer"
		Me.Command34.UseVisualStyleBackColor = False
		Me.Command34.Visible = False
		'
		'Command33
		'
		Me.Command33.BackColor = System.Drawing.SystemColors.Control
		Me.Command33.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command33.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command33.Location = New System.Drawing.Point(381, 270)
		Me.Command33.Name = "Command33"
		Me.Command33.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command33.Size = New System.Drawing.Size(65, 21)
		Me.Command33.TabIndex = 104
		Me.Command33.Text = "Annuler"
		Me.Command33.UseVisualStyleBackColor = False
		Me.Command33.Visible = False
		'
		'Picture5
		'
		Me.Picture5.BackColor = System.Drawing.SystemColors.Window
		Me.Picture5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Picture5.Image = CType(resources.GetObject("Picture5.Image"), System.Drawing.Image)
		Me.Picture5.Location = New System.Drawing.Point(94, 39)
		Me.Picture5.Name = "Picture5"
		Me.Picture5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture5.Size = New System.Drawing.Size(164, 97)
		Me.Picture5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.Picture5.TabIndex = 103
		Me.Picture5.TabStop = False
		'
		'Label30
		'
		Me.Label30.BackColor = System.Drawing.SystemColors.Control
		Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label30.ForeColor = System.Drawing.Color.Red
		Me.Label30.Location = New System.Drawing.Point(119, 151)
		Me.Label30.Name = "Label30"
		Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label30.Size = New System.Drawing.Size(334, 36)
		Me.Label30.TabIndex = 136
		Me.Label30.Text = "La configuration de la réception de résultats HPRIM-Net se fait dans les menus de" & _
			" paramétrage de Docteur Net."
		Me.Label30.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_Frame1_11
		'
		Me._Frame1_11.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_11.Controls.Add(Me.FrameOF)
		Me._Frame1_11.Controls.Add(Me.ListOF)
		Me._Frame1_11.Controls.Add(Me.Command44)
		Me._Frame1_11.Controls.Add(Me.Command43)
		Me._Frame1_11.Controls.Add(Me.Command42)
		Me._Frame1_11.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_11.Location = New System.Drawing.Point(0, 0)
		Me._Frame1_11.Name = "_Frame1_11"
		Me._Frame1_11.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_11.Size = New System.Drawing.Size(589, 330)
		Me._Frame1_11.TabIndex = 138
		Me._Frame1_11.TabStop = False
		Me._Frame1_11.Text = "Autres formats"
		'
		'FrameOF
		'
		Me.FrameOF.BackColor = System.Drawing.SystemColors.Control
		Me.FrameOF.Controls.Add(Me.fileOF)
		Me.FrameOF.Controls.Add(Me.ExtOF)
		Me.FrameOF.Controls.Add(Me.CheckOF)
		Me.FrameOF.Controls.Add(Me.Label35)
		Me.FrameOF.Controls.Add(Me.LabelOF2)
		Me.FrameOF.Controls.Add(Me.LabelOF)
		Me.FrameOF.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrameOF.Location = New System.Drawing.Point(288, 32)
		Me.FrameOF.Name = "FrameOF"
		Me.FrameOF.Padding = New System.Windows.Forms.Padding(0)
		Me.FrameOF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrameOF.Size = New System.Drawing.Size(265, 233)
		Me.FrameOF.TabIndex = 143
		Me.FrameOF.TabStop = False
		'
		'CheckOF
		'
		Me.CheckOF.BackColor = System.Drawing.SystemColors.Control
		Me.CheckOF.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckOF.Enabled = False
		Me.CheckOF.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckOF.Location = New System.Drawing.Point(16, 16)
		Me.CheckOF.Name = "CheckOF"
		Me.CheckOF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckOF.Size = New System.Drawing.Size(246, 25)
		Me.CheckOF.TabIndex = 144
		Me.CheckOF.Text = "Activer la reconnaissance de ce format"
		Me.CheckOF.UseVisualStyleBackColor = False
		'
		'Label35
		'
		Me.Label35.BackColor = System.Drawing.SystemColors.Control
		Me.Label35.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label35.ForeColor = System.Drawing.Color.Red
		Me.Label35.Location = New System.Drawing.Point(16, 192)
		Me.Label35.Name = "Label35"
		Me.Label35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label35.Size = New System.Drawing.Size(238, 36)
		Me.Label35.TabIndex = 149
		Me.Label35.Text = "(xxx)"
		Me.Label35.TextAlign = System.Drawing.ContentAlignment.TopCenter
		Me.Label35.Visible = False
		'
		'LabelOF2
		'
		Me.LabelOF2.BackColor = System.Drawing.SystemColors.Control
		Me.LabelOF2.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelOF2.Enabled = False
		Me.LabelOF2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelOF2.Location = New System.Drawing.Point(31, 119)
		Me.LabelOF2.Name = "LabelOF2"
		Me.LabelOF2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelOF2.Size = New System.Drawing.Size(218, 17)
		Me.LabelOF2.TabIndex = 148
		Me.LabelOF2.Text = "Et dont le nom contient :"
		'
		'LabelOF
		'
		Me.LabelOF.BackColor = System.Drawing.SystemColors.Control
		Me.LabelOF.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelOF.Enabled = False
		Me.LabelOF.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelOF.Location = New System.Drawing.Point(31, 49)
		Me.LabelOF.Name = "LabelOF"
		Me.LabelOF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelOF.Size = New System.Drawing.Size(218, 17)
		Me.LabelOF.TabIndex = 145
		Me.LabelOF.Text = "Pour les fichiers dont l'extension est :"
		'
		'ListOF
		'
		Me.ListOF.BackColor = System.Drawing.SystemColors.Window
		Me.ListOF.Cursor = System.Windows.Forms.Cursors.Default
		Me.ListOF.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ListOF.Location = New System.Drawing.Point(16, 32)
		Me.ListOF.Name = "ListOF"
		Me.ListOF.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ListOF.Size = New System.Drawing.Size(257, 264)
		Me.ListOF.TabIndex = 142
		'
		'Command44
		'
		Me.Command44.BackColor = System.Drawing.SystemColors.Control
		Me.Command44.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command44.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command44.Location = New System.Drawing.Point(400, 275)
		Me.Command44.Name = "Command44"
		Me.Command44.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command44.Size = New System.Drawing.Size(65, 21)
		Me.Command44.TabIndex = 141
		Me.Command44.Text = "Annuler"
		Me.Command44.UseVisualStyleBackColor = False
		'
		'Command43
		'
		Me.Command43.BackColor = System.Drawing.SystemColors.Control
		Me.Command43.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command43.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command43.Location = New System.Drawing.Point(288, 275)
		Me.Command43.Name = "Command43"
		Me.Command43.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command43.Size = New System.Drawing.Size(89, 21)
		Me.Command43.TabIndex = 140
		Me.Command43.Text = "Appliquer"
		Me.Command43.UseVisualStyleBackColor = False
		'
		'Command42
		'
		Me.Command42.BackColor = System.Drawing.SystemColors.Control
		Me.Command42.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command42.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command42.Location = New System.Drawing.Point(487, 275)
		Me.Command42.Name = "Command42"
		Me.Command42.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command42.Size = New System.Drawing.Size(66, 21)
		Me.Command42.TabIndex = 139
		Me.Command42.Text = "Fermer"
		Me.Command42.UseVisualStyleBackColor = False
		'
		'_Frame1_7
		'
		Me._Frame1_7.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_7.Controls.Add(Me.Picture1)
		Me._Frame1_7.Controls.Add(Me.wanadoo_mail)
		Me._Frame1_7.Controls.Add(Me.wanadoo_pwd)
		Me._Frame1_7.Controls.Add(Me.wanadoo_id)
		Me._Frame1_7.Controls.Add(Me.Command23)
		Me._Frame1_7.Controls.Add(Me.Command22)
		Me._Frame1_7.Controls.Add(Me.Command19)
		Me._Frame1_7.Controls.Add(Me.Label24)
		Me._Frame1_7.Controls.Add(Me.Label23)
		Me._Frame1_7.Controls.Add(Me.Label22)
		Me._Frame1_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_7.Location = New System.Drawing.Point(6, 6)
		Me._Frame1_7.Name = "_Frame1_7"
		Me._Frame1_7.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_7.Size = New System.Drawing.Size(577, 321)
		Me._Frame1_7.TabIndex = 67
		Me._Frame1_7.TabStop = False
		Me._Frame1_7.Text = "Wanadoo"
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.SystemColors.Window
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Picture1.Image = CType(resources.GetObject("Picture1.Image"), System.Drawing.Image)
		Me.Picture1.Location = New System.Drawing.Point(39, 42)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(193, 44)
		Me.Picture1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.Picture1.TabIndex = 79
		Me.Picture1.TabStop = False
		'
		'wanadoo_mail
		'
		Me.wanadoo_mail.AcceptsReturn = True
		Me.wanadoo_mail.BackColor = System.Drawing.SystemColors.Window
		Me.wanadoo_mail.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.wanadoo_mail.ForeColor = System.Drawing.SystemColors.WindowText
		Me.wanadoo_mail.Location = New System.Drawing.Point(304, 204)
		Me.wanadoo_mail.MaxLength = 0
		Me.wanadoo_mail.Name = "wanadoo_mail"
		Me.wanadoo_mail.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.wanadoo_mail.Size = New System.Drawing.Size(265, 20)
		Me.wanadoo_mail.TabIndex = 72
		'
		'wanadoo_pwd
		'
		Me.wanadoo_pwd.AcceptsReturn = True
		Me.wanadoo_pwd.BackColor = System.Drawing.SystemColors.Window
		Me.wanadoo_pwd.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.wanadoo_pwd.ForeColor = System.Drawing.SystemColors.WindowText
		Me.wanadoo_pwd.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.wanadoo_pwd.Location = New System.Drawing.Point(304, 158)
		Me.wanadoo_pwd.MaxLength = 0
		Me.wanadoo_pwd.Name = "wanadoo_pwd"
		Me.wanadoo_pwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.wanadoo_pwd.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.wanadoo_pwd.Size = New System.Drawing.Size(265, 20)
		Me.wanadoo_pwd.TabIndex = 71
		'
		'wanadoo_id
		'
		Me.wanadoo_id.AcceptsReturn = True
		Me.wanadoo_id.BackColor = System.Drawing.SystemColors.Window
		Me.wanadoo_id.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.wanadoo_id.ForeColor = System.Drawing.SystemColors.WindowText
		Me.wanadoo_id.Location = New System.Drawing.Point(304, 113)
		Me.wanadoo_id.MaxLength = 0
		Me.wanadoo_id.Name = "wanadoo_id"
		Me.wanadoo_id.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.wanadoo_id.Size = New System.Drawing.Size(265, 20)
		Me.wanadoo_id.TabIndex = 70
		'
		'Command23
		'
		Me.Command23.BackColor = System.Drawing.SystemColors.Control
		Me.Command23.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command23.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command23.Location = New System.Drawing.Point(483, 273)
		Me.Command23.Name = "Command23"
		Me.Command23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command23.Size = New System.Drawing.Size(75, 21)
		Me.Command23.TabIndex = 76
		Me.Command23.Text = "Fermer"
		Me.Command23.UseVisualStyleBackColor = False
		'
		'Command22
		'
		Me.Command22.BackColor = System.Drawing.SystemColors.Control
		Me.Command22.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command22.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command22.Location = New System.Drawing.Point(285, 273)
		Me.Command22.Name = "Command22"
		Me.Command22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command22.Size = New System.Drawing.Size(89, 21)
		Me.Command22.TabIndex = 73
		Me.Command22.Text = "Appliquer"
		Me.Command22.UseVisualStyleBackColor = False
		'
		'Command19
		'
		Me.Command19.BackColor = System.Drawing.SystemColors.Control
		Me.Command19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command19.Location = New System.Drawing.Point(396, 273)
		Me.Command19.Name = "Command19"
		Me.Command19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command19.Size = New System.Drawing.Size(81, 21)
		Me.Command19.TabIndex = 74
		Me.Command19.Text = "Annuler"
		Me.Command19.UseVisualStyleBackColor = False
		'
		'Label24
		'
		Me.Label24.BackColor = System.Drawing.SystemColors.Control
		Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label24.Location = New System.Drawing.Point(21, 207)
		Me.Label24.Name = "Label24"
		Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label24.Size = New System.Drawing.Size(277, 16)
		Me.Label24.TabIndex = 78
		Me.Label24.Text = "Adresse de boite aux lettres Wanadoo Santé : "
		Me.Label24.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label23
		'
		Me.Label23.BackColor = System.Drawing.SystemColors.Control
		Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label23.Location = New System.Drawing.Point(21, 162)
		Me.Label23.Name = "Label23"
		Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label23.Size = New System.Drawing.Size(277, 16)
		Me.Label23.TabIndex = 77
		Me.Label23.Text = "Mot de passe de boite aux lettres Wanadoo Santé : "
		Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label22
		'
		Me.Label22.BackColor = System.Drawing.SystemColors.Control
		Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label22.Location = New System.Drawing.Point(3, 117)
		Me.Label22.Name = "Label22"
		Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label22.Size = New System.Drawing.Size(295, 16)
		Me.Label22.TabIndex = 75
		Me.Label22.Text = "Identifiant de boite aux lettres Wanadoo Santé : "
		Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Frame1_5
		'
		Me._Frame1_5.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_5.Controls.Add(Me.Command40)
		Me._Frame1_5.Controls.Add(Me.Picture2)
		Me._Frame1_5.Controls.Add(Me.Command29)
		Me._Frame1_5.Controls.Add(Me.Command28)
		Me._Frame1_5.Controls.Add(Me.Command27)
		Me._Frame1_5.Controls.Add(Me.Label27)
		Me._Frame1_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_5.Location = New System.Drawing.Point(6, 6)
		Me._Frame1_5.Name = "_Frame1_5"
		Me._Frame1_5.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_5.Size = New System.Drawing.Size(577, 321)
		Me._Frame1_5.TabIndex = 69
		Me._Frame1_5.TabStop = False
		Me._Frame1_5.Text = " Sermentis"
		'
		'Command40
		'
		Me.Command40.BackColor = System.Drawing.SystemColors.Control
		Me.Command40.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command40.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command40.Location = New System.Drawing.Point(135, 197)
		Me.Command40.Name = "Command40"
		Me.Command40.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command40.Size = New System.Drawing.Size(325, 44)
		Me.Command40.TabIndex = 134
		Me.Command40.Text = "Si vous désirez envoyer des fichiers, appuyez sur ce bouton pour configurer l'int" & _
			"erface de messagerie FISImail"
		Me.Command40.UseVisualStyleBackColor = False
		'
		'Picture2
		'
		Me.Picture2.BackColor = System.Drawing.SystemColors.Window
		Me.Picture2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Picture2.Image = CType(resources.GetObject("Picture2.Image"), System.Drawing.Image)
		Me.Picture2.Location = New System.Drawing.Point(218, 36)
		Me.Picture2.Name = "Picture2"
		Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture2.Size = New System.Drawing.Size(151, 104)
		Me.Picture2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.Picture2.TabIndex = 101
		Me.Picture2.TabStop = False
		'
		'Command29
		'
		Me.Command29.BackColor = System.Drawing.SystemColors.Control
		Me.Command29.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command29.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command29.Location = New System.Drawing.Point(468, 270)
		Me.Command29.Name = "Command29"
		Me.Command29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command29.Size = New System.Drawing.Size(66, 21)
		Me.Command29.TabIndex = 93
		Me.Command29.Text = "Fermer"
		Me.Command29.UseVisualStyleBackColor = False
		'
		'Command28
		'
		Me.Command28.BackColor = System.Drawing.SystemColors.Control
		Me.Command28.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command28.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command28.Location = New System.Drawing.Point(270, 270)
		Me.Command28.Name = "Command28"
		Me.Command28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command28.Size = New System.Drawing.Size(89, 21)
		Me.Command28.TabIndex = 91
		Me.Command28.Text = "Appliquer"
		Me.Command28.UseVisualStyleBackColor = False
		Me.Command28.Visible = False
		'
		'Command27
		'
		Me.Command27.BackColor = System.Drawing.SystemColors.Control
		Me.Command27.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command27.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command27.Location = New System.Drawing.Point(381, 270)
		Me.Command27.Name = "Command27"
		Me.Command27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command27.Size = New System.Drawing.Size(65, 21)
		Me.Command27.TabIndex = 92
		Me.Command27.Text = "Annuler"
		Me.Command27.UseVisualStyleBackColor = False
		Me.Command27.Visible = False
		'
		'Label27
		'
		Me.Label27.BackColor = System.Drawing.SystemColors.Control
		Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label27.ForeColor = System.Drawing.Color.Red
		Me.Label27.Location = New System.Drawing.Point(130, 152)
		Me.Label27.Name = "Label27"
		Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label27.Size = New System.Drawing.Size(334, 36)
		Me.Label27.TabIndex = 135
		Me.Label27.Text = "La configuration de la réception de résultats HPRIM-Net se fait dans les menus de" & _
			" paramétrage de Sermentis."
		Me.Label27.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_Frame1_6
		'
		Me._Frame1_6.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_6.Controls.Add(Me.bsvisible)
		Me._Frame1_6.Controls.Add(Me.bsminutes)
		Me._Frame1_6.Controls.Add(Me.Command26)
		Me._Frame1_6.Controls.Add(Me.Command25)
		Me._Frame1_6.Controls.Add(Me.Command24)
		Me._Frame1_6.Controls.Add(Me.bspass)
		Me._Frame1_6.Controls.Add(Me.bsuser)
		Me._Frame1_6.Controls.Add(Me.autoloadbs)
		Me._Frame1_6.Controls.Add(Me.lienbs)
		Me._Frame1_6.Controls.Add(Me.Picture3)
		Me._Frame1_6.Controls.Add(Me.Label28)
		Me._Frame1_6.Controls.Add(Me.Label26)
		Me._Frame1_6.Controls.Add(Me.Label25)
		Me._Frame1_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_6.Location = New System.Drawing.Point(6, 6)
		Me._Frame1_6.Name = "_Frame1_6"
		Me._Frame1_6.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_6.Size = New System.Drawing.Size(577, 321)
		Me._Frame1_6.TabIndex = 68
		Me._Frame1_6.TabStop = False
		Me._Frame1_6.Text = "Bioserveur"
		'
		'bsvisible
		'
		Me.bsvisible.BackColor = System.Drawing.SystemColors.Control
		Me.bsvisible.Cursor = System.Windows.Forms.Cursors.Default
		Me.bsvisible.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bsvisible.Location = New System.Drawing.Point(34, 234)
		Me.bsvisible.Name = "bsvisible"
		Me.bsvisible.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bsvisible.Size = New System.Drawing.Size(315, 21)
		Me.bsvisible.TabIndex = 85
		Me.bsvisible.Text = "Afficher la fenêtre de téléchargement"
		Me.bsvisible.UseVisualStyleBackColor = False
		'
		'bsminutes
		'
		Me.bsminutes.AcceptsReturn = True
		Me.bsminutes.BackColor = System.Drawing.SystemColors.Window
		Me.bsminutes.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.bsminutes.ForeColor = System.Drawing.SystemColors.WindowText
		Me.bsminutes.Location = New System.Drawing.Point(381, 208)
		Me.bsminutes.MaxLength = 0
		Me.bsminutes.Name = "bsminutes"
		Me.bsminutes.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bsminutes.Size = New System.Drawing.Size(31, 20)
		Me.bsminutes.TabIndex = 95
		'
		'Command26
		'
		Me.Command26.BackColor = System.Drawing.SystemColors.Control
		Me.Command26.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command26.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command26.Location = New System.Drawing.Point(384, 273)
		Me.Command26.Name = "Command26"
		Me.Command26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command26.Size = New System.Drawing.Size(81, 21)
		Me.Command26.TabIndex = 87
		Me.Command26.Text = "Annuler"
		Me.Command26.UseVisualStyleBackColor = False
		'
		'Command25
		'
		Me.Command25.BackColor = System.Drawing.SystemColors.Control
		Me.Command25.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command25.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command25.Location = New System.Drawing.Point(273, 273)
		Me.Command25.Name = "Command25"
		Me.Command25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command25.Size = New System.Drawing.Size(89, 21)
		Me.Command25.TabIndex = 86
		Me.Command25.Text = "Appliquer"
		Me.Command25.UseVisualStyleBackColor = False
		'
		'Command24
		'
		Me.Command24.BackColor = System.Drawing.SystemColors.Control
		Me.Command24.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command24.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command24.Location = New System.Drawing.Point(471, 273)
		Me.Command24.Name = "Command24"
		Me.Command24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command24.Size = New System.Drawing.Size(79, 21)
		Me.Command24.TabIndex = 88
		Me.Command24.Text = "Fermer"
		Me.Command24.UseVisualStyleBackColor = False
		'
		'bspass
		'
		Me.bspass.AcceptsReturn = True
		Me.bspass.BackColor = System.Drawing.SystemColors.Window
		Me.bspass.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.bspass.ForeColor = System.Drawing.SystemColors.WindowText
		Me.bspass.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.bspass.Location = New System.Drawing.Point(215, 173)
		Me.bspass.MaxLength = 0
		Me.bspass.Name = "bspass"
		Me.bspass.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.bspass.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bspass.Size = New System.Drawing.Size(226, 20)
		Me.bspass.TabIndex = 83
		'
		'bsuser
		'
		Me.bsuser.AcceptsReturn = True
		Me.bsuser.BackColor = System.Drawing.SystemColors.Window
		Me.bsuser.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.bsuser.ForeColor = System.Drawing.SystemColors.WindowText
		Me.bsuser.Location = New System.Drawing.Point(215, 145)
		Me.bsuser.MaxLength = 0
		Me.bsuser.Name = "bsuser"
		Me.bsuser.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bsuser.Size = New System.Drawing.Size(226, 20)
		Me.bsuser.TabIndex = 82
		'
		'autoloadbs
		'
		Me.autoloadbs.BackColor = System.Drawing.SystemColors.Control
		Me.autoloadbs.Cursor = System.Windows.Forms.Cursors.Default
		Me.autoloadbs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.autoloadbs.Location = New System.Drawing.Point(36, 210)
		Me.autoloadbs.Name = "autoloadbs"
		Me.autoloadbs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.autoloadbs.Size = New System.Drawing.Size(339, 16)
		Me.autoloadbs.TabIndex = 84
		Me.autoloadbs.Text = "Activer le téléchargement automatique des résultats toutes les "
		Me.autoloadbs.UseVisualStyleBackColor = False
		'
		'lienbs
		'
		Me.lienbs.BackColor = System.Drawing.SystemColors.Control
		Me.lienbs.Cursor = System.Windows.Forms.Cursors.Default
		Me.lienbs.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lienbs.Location = New System.Drawing.Point(33, 120)
		Me.lienbs.Name = "lienbs"
		Me.lienbs.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lienbs.Size = New System.Drawing.Size(268, 16)
		Me.lienbs.TabIndex = 81
		Me.lienbs.Text = "Activer le lien avec BioServeur"
		Me.lienbs.UseVisualStyleBackColor = False
		'
		'Picture3
		'
		Me.Picture3.BackColor = System.Drawing.SystemColors.Window
		Me.Picture3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Picture3.Image = CType(resources.GetObject("Picture3.Image"), System.Drawing.Image)
		Me.Picture3.Location = New System.Drawing.Point(30, 33)
		Me.Picture3.Name = "Picture3"
		Me.Picture3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture3.Size = New System.Drawing.Size(219, 69)
		Me.Picture3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.Picture3.TabIndex = 80
		Me.Picture3.TabStop = False
		'
		'Label28
		'
		Me.Label28.BackColor = System.Drawing.SystemColors.Control
		Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label28.Location = New System.Drawing.Point(418, 210)
		Me.Label28.Name = "Label28"
		Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label28.Size = New System.Drawing.Size(55, 16)
		Me.Label28.TabIndex = 94
		Me.Label28.Text = "mn"
		'
		'Label26
		'
		Me.Label26.BackColor = System.Drawing.SystemColors.Control
		Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label26.Location = New System.Drawing.Point(33, 178)
		Me.Label26.Name = "Label26"
		Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label26.Size = New System.Drawing.Size(176, 16)
		Me.Label26.TabIndex = 90
		Me.Label26.Text = "Mot de passe  BioServeur :"
		Me.Label26.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label25
		'
		Me.Label25.BackColor = System.Drawing.SystemColors.Control
		Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label25.Location = New System.Drawing.Point(33, 149)
		Me.Label25.Name = "Label25"
		Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label25.Size = New System.Drawing.Size(176, 16)
		Me.Label25.TabIndex = 89
		Me.Label25.Text = "Utilisateur BioServeur :"
		Me.Label25.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'_Frame1_8
		'
		Me._Frame1_8.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_8.Controls.Add(Me.cbAC_Ouvrir)
		Me._Frame1_8.Controls.Add(Me.cbAC_PJ)
		Me._Frame1_8.Controls.Add(Me.tbAC_DossierAPIMAIL)
		Me._Frame1_8.Controls.Add(Me._obAC_Messagerie_0)
		Me._Frame1_8.Controls.Add(Me._obAC_Messagerie_1)
		Me._Frame1_8.Controls.Add(Me.Picture4)
		Me._Frame1_8.Controls.Add(Me.Command32)
		Me._Frame1_8.Controls.Add(Me.Command31)
		Me._Frame1_8.Controls.Add(Me.Command30)
		Me._Frame1_8.Controls.Add(Me.lblAC_Info)
		Me._Frame1_8.Controls.Add(Me.Label38)
		Me._Frame1_8.Controls.Add(Me.Label29)
		Me._Frame1_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_8.Location = New System.Drawing.Point(0, 0)
		Me._Frame1_8.Name = "_Frame1_8"
		Me._Frame1_8.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_8.Size = New System.Drawing.Size(583, 327)
		Me._Frame1_8.TabIndex = 96
		Me._Frame1_8.TabStop = False
		Me._Frame1_8.Text = "Apicrypt"
		'
		'cbAC_Ouvrir
		'
		Me.cbAC_Ouvrir.BackColor = System.Drawing.SystemColors.Control
		Me.cbAC_Ouvrir.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbAC_Ouvrir.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbAC_Ouvrir.Location = New System.Drawing.Point(526, 197)
		Me.cbAC_Ouvrir.Name = "cbAC_Ouvrir"
		Me.cbAC_Ouvrir.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbAC_Ouvrir.Size = New System.Drawing.Size(53, 21)
		Me.cbAC_Ouvrir.TabIndex = 160
		Me.cbAC_Ouvrir.Text = "Ouvrir"
		Me.cbAC_Ouvrir.UseVisualStyleBackColor = False
		'
		'cbAC_PJ
		'
		Me.cbAC_PJ.BackColor = System.Drawing.SystemColors.Control
		Me.cbAC_PJ.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbAC_PJ.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbAC_PJ.Location = New System.Drawing.Point(32, 146)
		Me.cbAC_PJ.Name = "cbAC_PJ"
		Me.cbAC_PJ.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbAC_PJ.Size = New System.Drawing.Size(327, 17)
		Me.cbAC_PJ.TabIndex = 158
		Me.cbAC_PJ.Text = "Intégrer les pièces jointes"
		Me.cbAC_PJ.UseVisualStyleBackColor = False
		'
		'tbAC_DossierAPIMAIL
		'
		Me.tbAC_DossierAPIMAIL.AcceptsReturn = True
		Me.tbAC_DossierAPIMAIL.BackColor = System.Drawing.SystemColors.Window
		Me.tbAC_DossierAPIMAIL.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tbAC_DossierAPIMAIL.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbAC_DossierAPIMAIL.Location = New System.Drawing.Point(133, 198)
		Me.tbAC_DossierAPIMAIL.MaxLength = 0
		Me.tbAC_DossierAPIMAIL.Name = "tbAC_DossierAPIMAIL"
		Me.tbAC_DossierAPIMAIL.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbAC_DossierAPIMAIL.Size = New System.Drawing.Size(387, 20)
		Me.tbAC_DossierAPIMAIL.TabIndex = 159
		'
		'_obAC_Messagerie_0
		'
		Me._obAC_Messagerie_0.BackColor = System.Drawing.SystemColors.Control
		Me._obAC_Messagerie_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._obAC_Messagerie_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._obAC_Messagerie_0.Location = New System.Drawing.Point(12, 122)
		Me._obAC_Messagerie_0.Name = "_obAC_Messagerie_0"
		Me._obAC_Messagerie_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._obAC_Messagerie_0.Size = New System.Drawing.Size(531, 23)
		Me._obAC_Messagerie_0.TabIndex = 157
		Me._obAC_Messagerie_0.TabStop = True
		Me._obAC_Messagerie_0.Text = "Utilisation du client de messagerie APIMAIL ou APIMAIL-A développé par APICRYPT"
		Me._obAC_Messagerie_0.UseVisualStyleBackColor = False
		'
		'_obAC_Messagerie_1
		'
		Me._obAC_Messagerie_1.BackColor = System.Drawing.SystemColors.Control
		Me._obAC_Messagerie_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._obAC_Messagerie_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._obAC_Messagerie_1.Location = New System.Drawing.Point(12, 236)
		Me._obAC_Messagerie_1.Name = "_obAC_Messagerie_1"
		Me._obAC_Messagerie_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._obAC_Messagerie_1.Size = New System.Drawing.Size(493, 23)
		Me._obAC_Messagerie_1.TabIndex = 161
		Me._obAC_Messagerie_1.TabStop = True
		Me._obAC_Messagerie_1.Text = "Utilisation d'un autre client de messagerie (Eudora, Outlook, ...)"
		Me._obAC_Messagerie_1.UseVisualStyleBackColor = False
		'
		'Picture4
		'
		Me.Picture4.BackColor = System.Drawing.SystemColors.Window
		Me.Picture4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Picture4.Image = CType(resources.GetObject("Picture4.Image"), System.Drawing.Image)
		Me.Picture4.Location = New System.Drawing.Point(10, 16)
		Me.Picture4.Name = "Picture4"
		Me.Picture4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture4.Size = New System.Drawing.Size(249, 92)
		Me.Picture4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.Picture4.TabIndex = 100
		Me.Picture4.TabStop = False
		'
		'Command32
		'
		Me.Command32.BackColor = System.Drawing.SystemColors.Control
		Me.Command32.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command32.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command32.Location = New System.Drawing.Point(381, 270)
		Me.Command32.Name = "Command32"
		Me.Command32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command32.Size = New System.Drawing.Size(81, 21)
		Me.Command32.TabIndex = 99
		Me.Command32.Text = "Annuler"
		Me.Command32.UseVisualStyleBackColor = False
		Me.Command32.Visible = False
		'
		'Command31
		'
		Me.Command31.BackColor = System.Drawing.SystemColors.Control
		Me.Command31.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command31.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command31.Location = New System.Drawing.Point(270, 270)
		Me.Command31.Name = "Command31"
		Me.Command31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command31.Size = New System.Drawing.Size(89, 21)
		Me.Command31.TabIndex = 98
		Me.Command31.Text = "Appliquer"
		Me.Command31.UseVisualStyleBackColor = False
		Me.Command31.Visible = False
		'
		'Command30
		'
		Me.Command30.BackColor = System.Drawing.SystemColors.Control
		Me.Command30.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command30.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command30.Location = New System.Drawing.Point(480, 270)
		Me.Command30.Name = "Command30"
		Me.Command30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command30.Size = New System.Drawing.Size(75, 21)
		Me.Command30.TabIndex = 97
		Me.Command30.Text = "Fermer"
		Me.Command30.UseVisualStyleBackColor = False
		'
		'lblAC_Info
		'
		Me.lblAC_Info.BackColor = System.Drawing.SystemColors.Control
		Me.lblAC_Info.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblAC_Info.ForeColor = System.Drawing.Color.Red
		Me.lblAC_Info.Location = New System.Drawing.Point(50, 166)
		Me.lblAC_Info.Name = "lblAC_Info"
		Me.lblAC_Info.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblAC_Info.Size = New System.Drawing.Size(385, 27)
		Me.lblAC_Info.TabIndex = 163
		Me.lblAC_Info.Text = "ATTENTION : l'intégration des pièces jointes n'est possible que si le paramétrage " & _
			"des noms de fichiers dans APIMAIL est en mode ""Classique apimail"""
		Me.lblAC_Info.Visible = False
		'
		'Label38
		'
		Me.Label38.BackColor = System.Drawing.SystemColors.Control
		Me.Label38.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label38.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label38.Location = New System.Drawing.Point(9, 201)
		Me.Label38.Name = "Label38"
		Me.Label38.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label38.Size = New System.Drawing.Size(125, 17)
		Me.Label38.TabIndex = 162
		Me.Label38.Text = "Dossier utilisateur"
		'
		'Label29
		'
		Me.Label29.BackColor = System.Drawing.SystemColors.Window
		Me.Label29.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label29.ForeColor = System.Drawing.Color.Red
		Me.Label29.Location = New System.Drawing.Point(306, 26)
		Me.Label29.Name = "Label29"
		Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label29.Size = New System.Drawing.Size(249, 70)
		Me.Label29.TabIndex = 137
		Me.Label29.Text = "La configuration de la réception de résultats se fait dans les menus de paramétra" & _
			"ge de la messagerie utilisée (APIMAIL, Eudora, Outlook,  ...)"
		Me.Label29.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Taboptions
		'
		Me.Taboptions.Controls.Add(Me.TabPage1)
		Me.Taboptions.Controls.Add(Me.TabPage2)
		Me.Taboptions.Controls.Add(Me.TabPage3)
		Me.Taboptions.Controls.Add(Me.TabPage4)
		Me.Taboptions.Controls.Add(Me.TabPage5)
		Me.Taboptions.Controls.Add(Me.TabPage6)
		Me.Taboptions.Controls.Add(Me.TabPage7)
		Me.Taboptions.Controls.Add(Me.TabPage8)
		Me.Taboptions.Controls.Add(Me.TabPage9)
		Me.Taboptions.Controls.Add(Me.TabPage10)
		Me.Taboptions.Controls.Add(Me.TabPage11)
		Me.Taboptions.Controls.Add(Me.TabPage12)
		Me.Taboptions.Controls.Add(Me.TabPage13)
		Me.Taboptions.Location = New System.Drawing.Point(9, 11)
		Me.Taboptions.Multiline = True
		Me.Taboptions.Name = "Taboptions"
		Me.Taboptions.SelectedIndex = 0
		Me.Taboptions.Size = New System.Drawing.Size(597, 377)
		Me.Taboptions.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
		Me.Taboptions.TabIndex = 139
		'
		'TabPage1
		'
		Me.TabPage1.Controls.Add(Me.GroupBox1)
		Me.TabPage1.Location = New System.Drawing.Point(4, 58)
		Me.TabPage1.Name = "TabPage1"
		Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage1.Size = New System.Drawing.Size(589, 315)
		Me.TabPage1.TabIndex = 0
		Me.TabPage1.Text = "Général"
		Me.TabPage1.UseVisualStyleBackColor = True
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.Command18)
		Me.GroupBox1.Controls.Add(Me.Command20)
		Me.GroupBox1.Controls.Add(Me.btnvalidation)
		Me.GroupBox1.Controls.Add(Me.Frame5)
		Me.GroupBox1.Controls.Add(Me.Frame4)
		Me.GroupBox1.Controls.Add(Me.Frame3)
		Me.GroupBox1.Location = New System.Drawing.Point(4, 5)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(573, 322)
		Me.GroupBox1.TabIndex = 0
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Général"
		'
		'Command18
		'
		Me.Command18.BackColor = System.Drawing.SystemColors.Control
		Me.Command18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command18.Location = New System.Drawing.Point(374, 253)
		Me.Command18.Name = "Command18"
		Me.Command18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command18.Size = New System.Drawing.Size(69, 21)
		Me.Command18.TabIndex = 172
		Me.Command18.Text = "Annuler"
		Me.Command18.UseVisualStyleBackColor = False
		'
		'Command20
		'
		Me.Command20.BackColor = System.Drawing.SystemColors.Control
		Me.Command20.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command20.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command20.Location = New System.Drawing.Point(473, 253)
		Me.Command20.Name = "Command20"
		Me.Command20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command20.Size = New System.Drawing.Size(69, 21)
		Me.Command20.TabIndex = 171
		Me.Command20.Text = "&Fermer"
		Me.Command20.UseVisualStyleBackColor = False
		'
		'btnvalidation
		'
		Me.btnvalidation.BackColor = System.Drawing.SystemColors.Control
		Me.btnvalidation.Cursor = System.Windows.Forms.Cursors.Default
		Me.btnvalidation.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btnvalidation.Location = New System.Drawing.Point(280, 253)
		Me.btnvalidation.Name = "btnvalidation"
		Me.btnvalidation.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btnvalidation.Size = New System.Drawing.Size(77, 21)
		Me.btnvalidation.TabIndex = 170
		Me.btnvalidation.Text = "&Appliquer"
		Me.btnvalidation.UseVisualStyleBackColor = False
		'
		'Frame5
		'
		Me.Frame5.BackColor = System.Drawing.SystemColors.Control
		Me.Frame5.Controls.Add(Me.oRepAuto)
		Me.Frame5.Controls.Add(Me.activerrepauto)
		Me.Frame5.Controls.Add(Me.delairepauto)
		Me.Frame5.Controls.Add(Me.repauto)
		Me.Frame5.Controls.Add(Me.Check5)
		Me.Frame5.Controls.Add(Me.Label21)
		Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame5.Location = New System.Drawing.Point(6, 131)
		Me.Frame5.Name = "Frame5"
		Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame5.Size = New System.Drawing.Size(323, 95)
		Me.Frame5.TabIndex = 68
		Me.Frame5.TabStop = False
		Me.Frame5.Text = "Analyse automatique d'un dossier de réception"
		'
		'oRepAuto
		'
		Me.oRepAuto.BackColor = System.Drawing.SystemColors.Control
		Me.oRepAuto.Cursor = System.Windows.Forms.Cursors.Default
		Me.oRepAuto.ForeColor = System.Drawing.SystemColors.ControlText
		Me.oRepAuto.Location = New System.Drawing.Point(248, 38)
		Me.oRepAuto.Name = "oRepAuto"
		Me.oRepAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.oRepAuto.Size = New System.Drawing.Size(59, 21)
		Me.oRepAuto.TabIndex = 150
		Me.oRepAuto.Text = "Ouvrir"
		Me.oRepAuto.UseVisualStyleBackColor = False
		'
		'activerrepauto
		'
		Me.activerrepauto.BackColor = System.Drawing.SystemColors.Control
		Me.activerrepauto.Cursor = System.Windows.Forms.Cursors.Default
		Me.activerrepauto.ForeColor = System.Drawing.SystemColors.ControlText
		Me.activerrepauto.Location = New System.Drawing.Point(14, 66)
		Me.activerrepauto.Name = "activerrepauto"
		Me.activerrepauto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.activerrepauto.Size = New System.Drawing.Size(205, 17)
		Me.activerrepauto.TabIndex = 7
		Me.activerrepauto.Text = "Analyse automatique toutes les "
		Me.activerrepauto.UseVisualStyleBackColor = False
		'
		'delairepauto
		'
		Me.delairepauto.AcceptsReturn = True
		Me.delairepauto.BackColor = System.Drawing.SystemColors.Window
		Me.delairepauto.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.delairepauto.ForeColor = System.Drawing.SystemColors.WindowText
		Me.delairepauto.Location = New System.Drawing.Point(232, 66)
		Me.delairepauto.MaxLength = 3
		Me.delairepauto.Name = "delairepauto"
		Me.delairepauto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.delairepauto.Size = New System.Drawing.Size(33, 20)
		Me.delairepauto.TabIndex = 8
		'
		'repauto
		'
		Me.repauto.AcceptsReturn = True
		Me.repauto.BackColor = System.Drawing.SystemColors.Window
		Me.repauto.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.repauto.ForeColor = System.Drawing.SystemColors.WindowText
		Me.repauto.Location = New System.Drawing.Point(28, 38)
		Me.repauto.MaxLength = 0
		Me.repauto.Name = "repauto"
		Me.repauto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.repauto.Size = New System.Drawing.Size(201, 20)
		Me.repauto.TabIndex = 6
		'
		'Check5
		'
		Me.Check5.BackColor = System.Drawing.SystemColors.Control
		Me.Check5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check5.Location = New System.Drawing.Point(12, 16)
		Me.Check5.Name = "Check5"
		Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check5.Size = New System.Drawing.Size(269, 19)
		Me.Check5.TabIndex = 5
		Me.Check5.Text = "Activer l'analyse du dossier :"
		Me.Check5.UseVisualStyleBackColor = False
		'
		'Label21
		'
		Me.Label21.BackColor = System.Drawing.SystemColors.Control
		Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label21.Location = New System.Drawing.Point(271, 64)
		Me.Label21.Name = "Label21"
		Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label21.Size = New System.Drawing.Size(36, 17)
		Me.Label21.TabIndex = 66
		Me.Label21.Text = "mn"
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.SystemColors.Control
		Me.Frame4.Controls.Add(Me.isp)
		Me.Frame4.Controls.Add(Me.Text8)
		Me.Frame4.Controls.Add(Me.Check4)
		Me.Frame4.Controls.Add(Me.Check3)
		Me.Frame4.Controls.Add(Me.Label18)
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(6, 36)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(323, 79)
		Me.Frame4.TabIndex = 67
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "HPRIM-Net"
		'
		'isp
		'
		Me.isp.BackColor = System.Drawing.SystemColors.Window
		Me.isp.Cursor = System.Windows.Forms.Cursors.Default
		Me.isp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.isp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.isp.Items.AddRange(New Object() {"Sermentis", "Wanadoo Santé", "Docteur Net CPS", "Docteur Net HPRIM"})
		Me.isp.Location = New System.Drawing.Point(188, 17)
		Me.isp.Name = "isp"
		Me.isp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.isp.Size = New System.Drawing.Size(129, 21)
		Me.isp.TabIndex = 2
		'
		'Text8
		'
		Me.Text8.AcceptsReturn = True
		Me.Text8.BackColor = System.Drawing.SystemColors.Window
		Me.Text8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text8.Location = New System.Drawing.Point(241, 44)
		Me.Text8.MaxLength = 3
		Me.Text8.Name = "Text8"
		Me.Text8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text8.Size = New System.Drawing.Size(33, 20)
		Me.Text8.TabIndex = 4
		'
		'Check4
		'
		Me.Check4.BackColor = System.Drawing.SystemColors.Control
		Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check4.Location = New System.Drawing.Point(6, 46)
		Me.Check4.Name = "Check4"
		Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check4.Size = New System.Drawing.Size(213, 17)
		Me.Check4.TabIndex = 3
		Me.Check4.Text = "Réception automatique toutes les "
		Me.Check4.UseVisualStyleBackColor = False
		'
		'Check3
		'
		Me.Check3.BackColor = System.Drawing.SystemColors.Control
		Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check3.Location = New System.Drawing.Point(6, 20)
		Me.Check3.Name = "Check3"
		Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check3.Size = New System.Drawing.Size(176, 17)
		Me.Check3.TabIndex = 1
		Me.Check3.Text = "Activer HPRIM-Net avec :"
		Me.Check3.UseVisualStyleBackColor = False
		'
		'Label18
		'
		Me.Label18.BackColor = System.Drawing.SystemColors.Control
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(290, 46)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(27, 17)
		Me.Label18.TabIndex = 62
		Me.Label18.Text = "mn"
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me.cgenererlog)
		Me.Frame3.Controls.Add(Me.Text6)
		Me.Frame3.Controls.Add(Me.Check2)
		Me.Frame3.Controls.Add(Me.Label14)
		Me.Frame3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Frame3.Location = New System.Drawing.Point(335, 36)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(225, 172)
		Me.Frame3.TabIndex = 66
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Paramètres"
		'
		'cgenererlog
		'
		Me.cgenererlog.BackColor = System.Drawing.SystemColors.Control
		Me.cgenererlog.Cursor = System.Windows.Forms.Cursors.Default
		Me.cgenererlog.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cgenererlog.Location = New System.Drawing.Point(8, 114)
		Me.cgenererlog.Name = "cgenererlog"
		Me.cgenererlog.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cgenererlog.Size = New System.Drawing.Size(199, 48)
		Me.cgenererlog.TabIndex = 11
		Me.cgenererlog.Text = "Générer un journal des événements"
		Me.cgenererlog.UseVisualStyleBackColor = False
		'
		'Text6
		'
		Me.Text6.AcceptsReturn = True
		Me.Text6.BackColor = System.Drawing.SystemColors.Window
		Me.Text6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text6.Location = New System.Drawing.Point(109, 77)
		Me.Text6.MaxLength = 20
		Me.Text6.Name = "Text6"
		Me.Text6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text6.Size = New System.Drawing.Size(98, 20)
		Me.Text6.TabIndex = 10
		'
		'Check2
		'
		Me.Check2.BackColor = System.Drawing.SystemColors.Control
		Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Check2.Location = New System.Drawing.Point(8, 23)
		Me.Check2.Name = "Check2"
		Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Check2.Size = New System.Drawing.Size(170, 41)
		Me.Check2.TabIndex = 9
		Me.Check2.Text = "Pas de contrôle du nom du fichier reçu"
		Me.Check2.UseVisualStyleBackColor = False
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.SystemColors.Control
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label14.Location = New System.Drawing.Point(5, 67)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(90, 51)
		Me.Label14.TabIndex = 59
		Me.Label14.Text = "Mot de Passe pour le paramétrage:"
		'
		'TabPage2
		'
		Me.TabPage2.Controls.Add(Me.List1)
		Me.TabPage2.Controls.Add(Me.Text10)
		Me.TabPage2.Controls.Add(Me.Command21)
		Me.TabPage2.Controls.Add(Me.Text9)
		Me.TabPage2.Controls.Add(Me.Text1)
		Me.TabPage2.Controls.Add(Me.Command4)
		Me.TabPage2.Controls.Add(Me.Command3)
		Me.TabPage2.Controls.Add(Me.Command2)
		Me.TabPage2.Controls.Add(Me.Command1)
		Me.TabPage2.Controls.Add(Me.Label20)
		Me.TabPage2.Controls.Add(Me.Label19)
		Me.TabPage2.Controls.Add(Me.Label6)
		Me.TabPage2.Location = New System.Drawing.Point(4, 58)
		Me.TabPage2.Name = "TabPage2"
		Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage2.Size = New System.Drawing.Size(589, 315)
		Me.TabPage2.TabIndex = 1
		Me.TabPage2.Text = "Emetteurs"
		Me.TabPage2.UseVisualStyleBackColor = True
		'
		'List1
		'
		Me.List1.BackColor = System.Drawing.SystemColors.Window
		Me.List1.Cursor = System.Windows.Forms.Cursors.Default
		Me.List1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List1.Location = New System.Drawing.Point(27, 64)
		Me.List1.Name = "List1"
		Me.List1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List1.Size = New System.Drawing.Size(171, 212)
		Me.List1.TabIndex = 176
		'
		'Command21
		'
		Me.Command21.BackColor = System.Drawing.SystemColors.Control
		Me.Command21.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command21.Enabled = False
		Me.Command21.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command21.Location = New System.Drawing.Point(221, 155)
		Me.Command21.Name = "Command21"
		Me.Command21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command21.Size = New System.Drawing.Size(175, 21)
		Me.Command21.TabIndex = 166
		Me.Command21.Text = "Envoyer le certificat HPRIM-Net"
		Me.Command21.UseVisualStyleBackColor = False
		'
		'Text9
		'
		Me.Text9.AcceptsReturn = True
		Me.Text9.BackColor = System.Drawing.SystemColors.Window
		Me.Text9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text9.Location = New System.Drawing.Point(221, 119)
		Me.Text9.MaxLength = 0
		Me.Text9.Name = "Text9"
		Me.Text9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text9.Size = New System.Drawing.Size(341, 20)
		Me.Text9.TabIndex = 167
		'
		'Text1
		'
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(221, 68)
		Me.Text1.MaxLength = 0
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(341, 20)
		Me.Text1.TabIndex = 165
		'
		'Command4
		'
		Me.Command4.BackColor = System.Drawing.SystemColors.Control
		Me.Command4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command4.Location = New System.Drawing.Point(484, 260)
		Me.Command4.Name = "Command4"
		Me.Command4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command4.Size = New System.Drawing.Size(69, 21)
		Me.Command4.TabIndex = 172
		Me.Command4.Text = "Supprimer"
		Me.Command4.UseVisualStyleBackColor = False
		'
		'Command3
		'
		Me.Command3.BackColor = System.Drawing.SystemColors.Control
		Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command3.Location = New System.Drawing.Point(312, 260)
		Me.Command3.Name = "Command3"
		Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command3.Size = New System.Drawing.Size(69, 21)
		Me.Command3.TabIndex = 170
		Me.Command3.Text = "&Fermer"
		Me.Command3.UseVisualStyleBackColor = False
		'
		'Command2
		'
		Me.Command2.BackColor = System.Drawing.SystemColors.Control
		Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command2.Location = New System.Drawing.Point(224, 260)
		Me.Command2.Name = "Command2"
		Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command2.Size = New System.Drawing.Size(77, 21)
		Me.Command2.TabIndex = 169
		Me.Command2.Text = "&Valider"
		Me.Command2.UseVisualStyleBackColor = False
		Me.Command2.Visible = False
		'
		'Command1
		'
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Location = New System.Drawing.Point(392, 260)
		Me.Command1.Name = "Command1"
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.Size = New System.Drawing.Size(77, 21)
		Me.Command1.TabIndex = 171
		Me.Command1.Text = "&Nouveau"
		Me.Command1.UseVisualStyleBackColor = False
		'
		'Label20
		'
		Me.Label20.BackColor = System.Drawing.SystemColors.Control
		Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label20.Location = New System.Drawing.Point(221, 196)
		Me.Label20.Name = "Label20"
		Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label20.Size = New System.Drawing.Size(173, 47)
		Me.Label20.TabIndex = 175
		Me.Label20.Text = "Type de logiciel HPRIM (pour une stricte compatibilité HPRIM, ne rien indiquer da" & _
			"ns cette zone) :"
		'
		'Label19
		'
		Me.Label19.BackColor = System.Drawing.SystemColors.Control
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label19.Location = New System.Drawing.Point(221, 102)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(193, 21)
		Me.Label19.TabIndex = 174
		Me.Label19.Text = "Adresse e-mail de l'émetteur :"
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(221, 52)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(332, 21)
		Me.Label6.TabIndex = 173
		Me.Label6.Text = "Nom de l'émetteur des résultats HPRIM :"
		'
		'TabPage3
		'
		Me.TabPage3.Controls.Add(Me._Frame1_2)
		Me.TabPage3.Location = New System.Drawing.Point(4, 58)
		Me.TabPage3.Name = "TabPage3"
		Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage3.Size = New System.Drawing.Size(589, 315)
		Me.TabPage3.TabIndex = 2
		Me.TabPage3.Text = "Cabinets"
		Me.TabPage3.UseVisualStyleBackColor = True
		'
		'_Frame1_2
		'
		Me._Frame1_2.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_2.Controls.Add(Me.List5)
		Me._Frame1_2.Controls.Add(Me.Text3)
		Me._Frame1_2.Controls.Add(Me.Command8)
		Me._Frame1_2.Controls.Add(Me.Command9)
		Me._Frame1_2.Controls.Add(Me.Command10)
		Me._Frame1_2.Controls.Add(Me.Command11)
		Me._Frame1_2.Controls.Add(Me.Label11)
		Me._Frame1_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_2.Location = New System.Drawing.Point(3, 6)
		Me._Frame1_2.Name = "_Frame1_2"
		Me._Frame1_2.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_2.Size = New System.Drawing.Size(580, 321)
		Me._Frame1_2.TabIndex = 55
		Me._Frame1_2.TabStop = False
		Me._Frame1_2.Text = "Cabinets"
		'
		'List5
		'
		Me.List5.BackColor = System.Drawing.SystemColors.Window
		Me.List5.Cursor = System.Windows.Forms.Cursors.Default
		Me.List5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List5.Location = New System.Drawing.Point(14, 44)
		Me.List5.Name = "List5"
		Me.List5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List5.Size = New System.Drawing.Size(181, 212)
		Me.List5.TabIndex = 166
		'
		'Text3
		'
		Me.Text3.AcceptsReturn = True
		Me.Text3.BackColor = System.Drawing.SystemColors.Window
		Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text3.Location = New System.Drawing.Point(208, 48)
		Me.Text3.MaxLength = 0
		Me.Text3.Name = "Text3"
		Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text3.Size = New System.Drawing.Size(332, 20)
		Me.Text3.TabIndex = 23
		'
		'Command8
		'
		Me.Command8.BackColor = System.Drawing.SystemColors.Control
		Me.Command8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command8.Location = New System.Drawing.Point(471, 240)
		Me.Command8.Name = "Command8"
		Me.Command8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command8.Size = New System.Drawing.Size(69, 21)
		Me.Command8.TabIndex = 27
		Me.Command8.Text = "Supprimer"
		Me.Command8.UseVisualStyleBackColor = False
		'
		'Command9
		'
		Me.Command9.BackColor = System.Drawing.SystemColors.Control
		Me.Command9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command9.Location = New System.Drawing.Point(299, 240)
		Me.Command9.Name = "Command9"
		Me.Command9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command9.Size = New System.Drawing.Size(69, 21)
		Me.Command9.TabIndex = 25
		Me.Command9.Text = "&Fermer"
		Me.Command9.UseVisualStyleBackColor = False
		'
		'Command10
		'
		Me.Command10.BackColor = System.Drawing.SystemColors.Control
		Me.Command10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command10.Location = New System.Drawing.Point(211, 240)
		Me.Command10.Name = "Command10"
		Me.Command10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command10.Size = New System.Drawing.Size(77, 21)
		Me.Command10.TabIndex = 24
		Me.Command10.Text = "&Valider"
		Me.Command10.UseVisualStyleBackColor = False
		Me.Command10.Visible = False
		'
		'Command11
		'
		Me.Command11.BackColor = System.Drawing.SystemColors.Control
		Me.Command11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command11.Location = New System.Drawing.Point(379, 240)
		Me.Command11.Name = "Command11"
		Me.Command11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command11.Size = New System.Drawing.Size(77, 21)
		Me.Command11.TabIndex = 26
		Me.Command11.Text = "&Nouveau"
		Me.Command11.UseVisualStyleBackColor = False
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.SystemColors.Control
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(208, 32)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(331, 21)
		Me.Label11.TabIndex = 55
		Me.Label11.Text = "Nom du Cabinet destinataire des résultats HPRIM :"
		'
		'TabPage4
		'
		Me.TabPage4.Controls.Add(Me._Frame1_3)
		Me.TabPage4.Location = New System.Drawing.Point(4, 58)
		Me.TabPage4.Name = "TabPage4"
		Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage4.Size = New System.Drawing.Size(589, 315)
		Me.TabPage4.TabIndex = 3
		Me.TabPage4.Text = "Médecins"
		Me.TabPage4.UseVisualStyleBackColor = True
		'
		'_Frame1_3
		'
		Me._Frame1_3.BackColor = System.Drawing.SystemColors.Control
		Me._Frame1_3.Controls.Add(Me.List6)
		Me._Frame1_3.Controls.Add(Me.Text4)
		Me._Frame1_3.Controls.Add(Me.Command15)
		Me._Frame1_3.Controls.Add(Me.Command14)
		Me._Frame1_3.Controls.Add(Me.Command13)
		Me._Frame1_3.Controls.Add(Me.Command12)
		Me._Frame1_3.Controls.Add(Me.Label12)
		Me._Frame1_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Frame1_3.Location = New System.Drawing.Point(6, 11)
		Me._Frame1_3.Name = "_Frame1_3"
		Me._Frame1_3.Padding = New System.Windows.Forms.Padding(0)
		Me._Frame1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Frame1_3.Size = New System.Drawing.Size(555, 281)
		Me._Frame1_3.TabIndex = 57
		Me._Frame1_3.TabStop = False
		Me._Frame1_3.Text = "Médecins"
		'
		'List6
		'
		Me.List6.BackColor = System.Drawing.SystemColors.Window
		Me.List6.Cursor = System.Windows.Forms.Cursors.Default
		Me.List6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.List6.Location = New System.Drawing.Point(14, 46)
		Me.List6.Name = "List6"
		Me.List6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.List6.Size = New System.Drawing.Size(173, 212)
		Me.List6.TabIndex = 165
		'
		'Text4
		'
		Me.Text4.AcceptsReturn = True
		Me.Text4.BackColor = System.Drawing.SystemColors.Window
		Me.Text4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text4.Location = New System.Drawing.Point(208, 48)
		Me.Text4.MaxLength = 0
		Me.Text4.Name = "Text4"
		Me.Text4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text4.Size = New System.Drawing.Size(329, 20)
		Me.Text4.TabIndex = 28
		'
		'Command15
		'
		Me.Command15.BackColor = System.Drawing.SystemColors.Control
		Me.Command15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command15.Location = New System.Drawing.Point(471, 240)
		Me.Command15.Name = "Command15"
		Me.Command15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command15.Size = New System.Drawing.Size(69, 21)
		Me.Command15.TabIndex = 33
		Me.Command15.Text = "Supprimer"
		Me.Command15.UseVisualStyleBackColor = False
		'
		'Command14
		'
		Me.Command14.BackColor = System.Drawing.SystemColors.Control
		Me.Command14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command14.Location = New System.Drawing.Point(299, 240)
		Me.Command14.Name = "Command14"
		Me.Command14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command14.Size = New System.Drawing.Size(69, 21)
		Me.Command14.TabIndex = 30
		Me.Command14.Text = "&Fermer"
		Me.Command14.UseVisualStyleBackColor = False
		'
		'Command13
		'
		Me.Command13.BackColor = System.Drawing.SystemColors.Control
		Me.Command13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command13.Location = New System.Drawing.Point(211, 240)
		Me.Command13.Name = "Command13"
		Me.Command13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command13.Size = New System.Drawing.Size(77, 21)
		Me.Command13.TabIndex = 29
		Me.Command13.Text = "&Valider"
		Me.Command13.UseVisualStyleBackColor = False
		Me.Command13.Visible = False
		'
		'Command12
		'
		Me.Command12.BackColor = System.Drawing.SystemColors.Control
		Me.Command12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command12.Location = New System.Drawing.Point(379, 240)
		Me.Command12.Name = "Command12"
		Me.Command12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command12.Size = New System.Drawing.Size(77, 21)
		Me.Command12.TabIndex = 31
		Me.Command12.Text = "&Nouveau"
		Me.Command12.UseVisualStyleBackColor = False
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.SystemColors.Control
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(208, 32)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(327, 21)
		Me.Label12.TabIndex = 57
		Me.Label12.Text = "Nom du Médecin destinataire des résultats HPRIM  :"
		'
		'TabPage5
		'
		Me.TabPage5.Controls.Add(Me._Frame1_4)
		Me.TabPage5.Location = New System.Drawing.Point(4, 58)
		Me.TabPage5.Name = "TabPage5"
		Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage5.Size = New System.Drawing.Size(589, 315)
		Me.TabPage5.TabIndex = 4
		Me.TabPage5.Text = "Associations"
		Me.TabPage5.UseVisualStyleBackColor = True
		'
		'TabPage6
		'
		Me.TabPage6.Controls.Add(Me._Frame1_5)
		Me.TabPage6.Location = New System.Drawing.Point(4, 58)
		Me.TabPage6.Name = "TabPage6"
		Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage6.Size = New System.Drawing.Size(589, 315)
		Me.TabPage6.TabIndex = 5
		Me.TabPage6.Text = "Sermentis"
		Me.TabPage6.UseVisualStyleBackColor = True
		'
		'TabPage7
		'
		Me.TabPage7.Controls.Add(Me._Frame1_6)
		Me.TabPage7.Location = New System.Drawing.Point(4, 58)
		Me.TabPage7.Name = "TabPage7"
		Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage7.Size = New System.Drawing.Size(589, 315)
		Me.TabPage7.TabIndex = 6
		Me.TabPage7.Text = "Bioserveur"
		Me.TabPage7.UseVisualStyleBackColor = True
		'
		'TabPage8
		'
		Me.TabPage8.Controls.Add(Me._Frame1_7)
		Me.TabPage8.Location = New System.Drawing.Point(4, 58)
		Me.TabPage8.Name = "TabPage8"
		Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage8.Size = New System.Drawing.Size(589, 315)
		Me.TabPage8.TabIndex = 7
		Me.TabPage8.Text = "Wanadoo"
		Me.TabPage8.UseVisualStyleBackColor = True
		'
		'TabPage9
		'
		Me.TabPage9.Controls.Add(Me._Frame1_8)
		Me.TabPage9.Location = New System.Drawing.Point(4, 58)
		Me.TabPage9.Name = "TabPage9"
		Me.TabPage9.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage9.Size = New System.Drawing.Size(589, 315)
		Me.TabPage9.TabIndex = 8
		Me.TabPage9.Text = "Apicrypt"
		Me.TabPage9.UseVisualStyleBackColor = True
		'
		'TabPage10
		'
		Me.TabPage10.Controls.Add(Me._Frame1_9)
		Me.TabPage10.Location = New System.Drawing.Point(4, 58)
		Me.TabPage10.Name = "TabPage10"
		Me.TabPage10.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage10.Size = New System.Drawing.Size(589, 315)
		Me.TabPage10.TabIndex = 9
		Me.TabPage10.Text = "Docteur Net"
		Me.TabPage10.UseVisualStyleBackColor = True
		'
		'TabPage11
		'
		Me.TabPage11.Controls.Add(Me._Frame1_10)
		Me.TabPage11.Location = New System.Drawing.Point(4, 58)
		Me.TabPage11.Name = "TabPage11"
		Me.TabPage11.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage11.Size = New System.Drawing.Size(589, 315)
		Me.TabPage11.TabIndex = 10
		Me.TabPage11.Text = "Kermit"
		Me.TabPage11.UseVisualStyleBackColor = True
		'
		'TabPage12
		'
		Me.TabPage12.Controls.Add(Me._Frame1_11)
		Me.TabPage12.Location = New System.Drawing.Point(4, 58)
		Me.TabPage12.Name = "TabPage12"
		Me.TabPage12.Padding = New System.Windows.Forms.Padding(3)
		Me.TabPage12.Size = New System.Drawing.Size(589, 315)
		Me.TabPage12.TabIndex = 11
		Me.TabPage12.Text = "Convertisseurs"
		Me.TabPage12.UseVisualStyleBackColor = True
		'
		'TabPage13
		'
		Me.TabPage13.Controls.Add(Me.GroupBox2)
		Me.TabPage13.Location = New System.Drawing.Point(4, 58)
		Me.TabPage13.Name = "TabPage13"
		Me.TabPage13.Size = New System.Drawing.Size(589, 315)
		Me.TabPage13.TabIndex = 12
		Me.TabPage13.Text = "MsSanté"
		Me.TabPage13.UseVisualStyleBackColor = True
		'
		'GroupBox2
		'
		Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
		Me.GroupBox2.Controls.Add(Me.Button1)
		Me.GroupBox2.Controls.Add(Me.Button2)
		Me.GroupBox2.Controls.Add(Me.Button3)
		Me.GroupBox2.Controls.Add(Me.GroupBox3)
		Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GroupBox2.Location = New System.Drawing.Point(-54, -19)
		Me.GroupBox2.Name = "GroupBox2"
		Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
		Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.GroupBox2.Size = New System.Drawing.Size(697, 353)
		Me.GroupBox2.TabIndex = 59
		Me.GroupBox2.TabStop = False
		'
		'Button1
		'
		Me.Button1.BackColor = System.Drawing.SystemColors.Control
		Me.Button1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button1.Location = New System.Drawing.Point(430, 313)
		Me.Button1.Name = "Button1"
		Me.Button1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button1.Size = New System.Drawing.Size(81, 21)
		Me.Button1.TabIndex = 102
		Me.Button1.Text = "Annuler"
		Me.Button1.UseVisualStyleBackColor = False
		Me.Button1.Visible = False
		'
		'Button2
		'
		Me.Button2.BackColor = System.Drawing.SystemColors.Control
		Me.Button2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button2.Location = New System.Drawing.Point(319, 313)
		Me.Button2.Name = "Button2"
		Me.Button2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button2.Size = New System.Drawing.Size(89, 21)
		Me.Button2.TabIndex = 101
		Me.Button2.Text = "Appliquer"
		Me.Button2.UseVisualStyleBackColor = False
		Me.Button2.Visible = False
		'
		'Button3
		'
		Me.Button3.BackColor = System.Drawing.SystemColors.Control
		Me.Button3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Button3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Button3.Location = New System.Drawing.Point(529, 313)
		Me.Button3.Name = "Button3"
		Me.Button3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Button3.Size = New System.Drawing.Size(75, 21)
		Me.Button3.TabIndex = 100
		Me.Button3.Text = "Fermer"
		Me.Button3.UseVisualStyleBackColor = False
		'
		'GroupBox3
		'
		Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
		Me.GroupBox3.Controls.Add(Me.ListView1)
		Me.GroupBox3.Controls.Add(Me.cbMSSanté)
		Me.GroupBox3.Controls.Add(Me.btRecupMails)
		Me.GroupBox3.Controls.Add(Me.TextBox4)
		Me.GroupBox3.Controls.Add(Me.Label39)
		Me.GroupBox3.Controls.Add(Me.Label40)
		Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.GroupBox3.Location = New System.Drawing.Point(54, 22)
		Me.GroupBox3.Name = "GroupBox3"
		Me.GroupBox3.Padding = New System.Windows.Forms.Padding(0)
		Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.GroupBox3.Size = New System.Drawing.Size(563, 285)
		Me.GroupBox3.TabIndex = 59
		Me.GroupBox3.TabStop = False
		Me.GroupBox3.Text = "Boites Emails Compatibles MSSanté"
		'
		'ListView1
		'
		Me.ListView1.CheckBoxes = True
		Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Email})
		Me.ListView1.FullRowSelect = True
		Me.ListView1.HoverSelection = True
		Me.ListView1.Location = New System.Drawing.Point(95, 68)
		Me.ListView1.Name = "ListView1"
		Me.ListView1.Size = New System.Drawing.Size(337, 188)
		Me.ListView1.TabIndex = 68
		Me.ListView1.UseCompatibleStateImageBehavior = False
		'
		'cbMSSanté
		'
		Me.cbMSSanté.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbMSSanté.Location = New System.Drawing.Point(13, 17)
		Me.cbMSSanté.Name = "cbMSSanté"
		Me.cbMSSanté.Size = New System.Drawing.Size(537, 48)
		Me.cbMSSanté.TabIndex = 67
		Me.cbMSSanté.Text = "Activer la récupération des messages sur les boites MSSanté"
		Me.cbMSSanté.UseVisualStyleBackColor = True
		'
		'btRecupMails
		'
		Me.btRecupMails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btRecupMails.Location = New System.Drawing.Point(438, 97)
		Me.btRecupMails.Name = "btRecupMails"
		Me.btRecupMails.Size = New System.Drawing.Size(116, 81)
		Me.btRecupMails.TabIndex = 66
		Me.btRecupMails.Text = "Récupérer les Emails associés à la carte CPS"
		'
		'TextBox4
		'
		Me.TextBox4.AcceptsReturn = True
		Me.TextBox4.BackColor = System.Drawing.SystemColors.Window
		Me.TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextBox4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextBox4.Location = New System.Drawing.Point(450, 256)
		Me.TextBox4.MaxLength = 50
		Me.TextBox4.Name = "TextBox4"
		Me.TextBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextBox4.Size = New System.Drawing.Size(100, 26)
		Me.TextBox4.TabIndex = 2
		Me.TextBox4.Visible = False
		'
		'Label39
		'
		Me.Label39.AutoSize = True
		Me.Label39.BackColor = System.Drawing.SystemColors.Control
		Me.Label39.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label39.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label39.Location = New System.Drawing.Point(9, 68)
		Me.Label39.Name = "Label39"
		Me.Label39.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label39.Size = New System.Drawing.Size(72, 20)
		Me.Label39.TabIndex = 62
		Me.Label39.Text = "E Mails  :"
		'
		'Label40
		'
		Me.Label40.AutoSize = True
		Me.Label40.BackColor = System.Drawing.SystemColors.Control
		Me.Label40.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label40.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label40.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label40.Location = New System.Drawing.Point(41, 262)
		Me.Label40.Name = "Label40"
		Me.Label40.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label40.Size = New System.Drawing.Size(403, 16)
		Me.Label40.TabIndex = 61
		Me.Label40.Text = "idUtilisateur (numéro en dessous du nom affiché sur la carte CPS) : "
		Me.Label40.Visible = False
		'
		'Label41
		'
		Me.Label41.BackColor = System.Drawing.SystemColors.Control
		Me.Label41.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label41.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label41.Location = New System.Drawing.Point(348, 73)
		Me.Label41.Name = "Label41"
		Me.Label41.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label41.Size = New System.Drawing.Size(205, 17)
		Me.Label41.TabIndex = 170
		Me.Label41.Text = "Fichier Ini de IxraNix"
		'
		'btDalneriaIni
		'
		Me.btDalneriaIni.BackColor = System.Drawing.SystemColors.Control
		Me.btDalneriaIni.Cursor = System.Windows.Forms.Cursors.Default
		Me.btDalneriaIni.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btDalneriaIni.Location = New System.Drawing.Point(529, 89)
		Me.btDalneriaIni.Name = "btDalneriaIni"
		Me.btDalneriaIni.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btDalneriaIni.Size = New System.Drawing.Size(24, 21)
		Me.btDalneriaIni.TabIndex = 172
		Me.btDalneriaIni.Text = "..."
		Me.btDalneriaIni.UseVisualStyleBackColor = False
		'
		'TextDalneriaIni
		'
		Me.TextDalneriaIni.AcceptsReturn = True
		Me.TextDalneriaIni.BackColor = System.Drawing.SystemColors.Window
		Me.TextDalneriaIni.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TextDalneriaIni.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TextDalneriaIni.Location = New System.Drawing.Point(347, 89)
		Me.TextDalneriaIni.MaxLength = 0
		Me.TextDalneriaIni.Name = "TextDalneriaIni"
		Me.TextDalneriaIni.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextDalneriaIni.Size = New System.Drawing.Size(177, 20)
		Me.TextDalneriaIni.TabIndex = 171
		'
		'param
		'
		Me.AcceptButton = Me.Command38
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(1264, 702)
		Me.Controls.Add(Me.Taboptions)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(12, 63)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "param"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Paramètres du module de communication"
		Me._Frame1_4.ResumeLayout(False)
		Me._Frame1_4.PerformLayout()
		Me._Frame1_10.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me._Frame1_9.ResumeLayout(False)
		Me._Frame1_9.PerformLayout()
		CType(Me.Picture6, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.Picture5, System.ComponentModel.ISupportInitialize).EndInit()
		Me._Frame1_11.ResumeLayout(False)
		Me.FrameOF.ResumeLayout(False)
		Me.FrameOF.PerformLayout()
		Me._Frame1_7.ResumeLayout(False)
		Me._Frame1_7.PerformLayout()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		Me._Frame1_5.ResumeLayout(False)
		Me._Frame1_5.PerformLayout()
		CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
		Me._Frame1_6.ResumeLayout(False)
		Me._Frame1_6.PerformLayout()
		CType(Me.Picture3, System.ComponentModel.ISupportInitialize).EndInit()
		Me._Frame1_8.ResumeLayout(False)
		Me._Frame1_8.PerformLayout()
		CType(Me.Picture4, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Taboptions.ResumeLayout(False)
		Me.TabPage1.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		Me.Frame5.ResumeLayout(False)
		Me.Frame5.PerformLayout()
		Me.Frame4.ResumeLayout(False)
		Me.Frame4.PerformLayout()
		Me.Frame3.ResumeLayout(False)
		Me.Frame3.PerformLayout()
		Me.TabPage2.ResumeLayout(False)
		Me.TabPage2.PerformLayout()
		Me.TabPage3.ResumeLayout(False)
		Me._Frame1_2.ResumeLayout(False)
		Me._Frame1_2.PerformLayout()
		Me.TabPage4.ResumeLayout(False)
		Me._Frame1_3.ResumeLayout(False)
		Me._Frame1_3.PerformLayout()
		Me.TabPage5.ResumeLayout(False)
		Me.TabPage6.ResumeLayout(False)
		Me.TabPage7.ResumeLayout(False)
		Me.TabPage8.ResumeLayout(False)
		Me.TabPage9.ResumeLayout(False)
		Me.TabPage10.ResumeLayout(False)
		Me.TabPage11.ResumeLayout(False)
		Me.TabPage12.ResumeLayout(False)
		Me.TabPage13.ResumeLayout(False)
		Me.GroupBox2.ResumeLayout(False)
		Me.GroupBox3.ResumeLayout(False)
		Me.GroupBox3.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
