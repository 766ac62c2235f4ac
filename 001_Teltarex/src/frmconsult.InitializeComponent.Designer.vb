Partial Class frmconsult
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmconsult))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tout = New System.Windows.Forms.GroupBox()
        Me.WebView21 = New Microsoft.Web.WebView2.WinForms.WebView2()
        Me.Bt_DMP = New System.Windows.Forms.Button()
        Me.lmessage = New System.Windows.Forms.GroupBox()
        Me.TMessage = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.observation = New System.Windows.Forms.TextBox()
        Me.Protection = New Teltarex.protectionbouton()
        Me.scode = New System.Windows.Forms.GroupBox()
        Me.lcode = New System.Windows.Forms.ListBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.t_aide = New System.Windows.Forms.PictureBox()
        Me.post_it = New System.Windows.Forms.TextBox()
        Me._z_0 = New System.Windows.Forms.GroupBox()
        Me.cnom = New System.Windows.Forms.ComboBox()
        Me.diagnostics = New System.Windows.Forms.TextBox()
        Me._z_2 = New System.Windows.Forms.GroupBox()
        Me.b_code = New System.Windows.Forms.ComboBox()
        Me.edition_ordonnance = New CTRLTeltarex.Altysecheck()
        Me.edition_feuille = New CTRLTeltarex.Altysecheck()
        Me.Lb_code = New System.Windows.Forms.Label()
        Me._z_1 = New System.Windows.Forms.GroupBox()
        Me._z_3 = New System.Windows.Forms.GroupBox()
        Me.ledition = New System.Windows.Forms.ListBox()
        Me.s_variable = New System.Windows.Forms.GroupBox()
        Me._v_5 = New System.Windows.Forms.TextBox()
        Me._v_4 = New System.Windows.Forms.TextBox()
        Me._v_3 = New System.Windows.Forms.TextBox()
        Me._v_2 = New System.Windows.Forms.TextBox()
        Me._v_1 = New System.Windows.Forms.TextBox()
        Me._v_0 = New System.Windows.Forms.TextBox()
        Me._v_6 = New System.Windows.Forms.TextBox()
        Me._v_7 = New System.Windows.Forms.TextBox()
        Me._v_8 = New System.Windows.Forms.TextBox()
        Me._unite_8 = New System.Windows.Forms.Label()
        Me._unite_7 = New System.Windows.Forms.Label()
        Me._unite_6 = New System.Windows.Forms.Label()
        Me._libelle_8 = New System.Windows.Forms.Label()
        Me._libelle_7 = New System.Windows.Forms.Label()
        Me._libelle_6 = New System.Windows.Forms.Label()
        Me._unite_5 = New System.Windows.Forms.Label()
        Me._unite_4 = New System.Windows.Forms.Label()
        Me._unite_3 = New System.Windows.Forms.Label()
        Me._unite_2 = New System.Windows.Forms.Label()
        Me._unite_1 = New System.Windows.Forms.Label()
        Me._unite_0 = New System.Windows.Forms.Label()
        Me._libelle_5 = New System.Windows.Forms.Label()
        Me._libelle_4 = New System.Windows.Forms.Label()
        Me._libelle_3 = New System.Windows.Forms.Label()
        Me._libelle_2 = New System.Windows.Forms.Label()
        Me._libelle_1 = New System.Windows.Forms.Label()
        Me._libelle_0 = New System.Windows.Forms.Label()
        Me.bouton_doc = New System.Windows.Forms.TextBox()
        Me.efface = New System.Windows.Forms.Button()
        Me.b_nomenNGAP = New System.Windows.Forms.Button()
        Me.bouton_doc_fin = New System.Windows.Forms.Button()
        Me.bouton_doc_suivant = New System.Windows.Forms.Button()
        Me.bouton_doc_debut = New System.Windows.Forms.Button()
        Me.bouton_doc_precedent = New System.Windows.Forms.Button()
        Me.edition = New System.Windows.Forms.Button()
        Me.b_fse = New System.Windows.Forms.Button()
        Me.ajoute = New System.Windows.Forms.Button()
        Me.protocole = New System.Windows.Forms.Button()
        Me.carnet = New System.Windows.Forms.Button()
        Me.administration = New System.Windows.Forms.Button()
        Me.Anteriorite = New System.Windows.Forms.Button()
        Me.b_nomenCCAM = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.imprime = New System.Windows.Forms.Button()
        Me.retour = New System.Windows.Forms.Button()
        Me.enregistre = New System.Windows.Forms.Button()
        Me.s_protocole = New System.Windows.Forms.GroupBox()
        Me.lmaquette = New System.Windows.Forms.ListBox()
        Me.bExecutant = New System.Windows.Forms.Button()
        Me.lfse = New System.Windows.Forms.GroupBox()
        Me.btDetailAld = New System.Windows.Forms.Button()
        Me.btSigner = New System.Windows.Forms.Button()
        Me.bdepasse = New System.Windows.Forms.Button()
        Me.FrBascule = New System.Windows.Forms.GroupBox()
        Me.SSngap = New System.Windows.Forms.CheckBox()
        Me.SSccam = New System.Windows.Forms.CheckBox()
        Me._choix_0 = New CTRLTeltarex.Altysecheck()
        Me.cnomenCCAM = New System.Windows.Forms.ComboBox()
        Me.montant = New System.Windows.Forms.TextBox()
        Me._choix_5 = New CTRLTeltarex.Altysecheck()
        Me._choix_4 = New CTRLTeltarex.Altysecheck()
        Me.cnomenclature = New System.Windows.Forms.ComboBox()
        Me.consult_precedente = New System.Windows.Forms.ComboBox()
        Me._choix_3 = New CTRLTeltarex.Altysecheck()
        Me._choix_2 = New CTRLTeltarex.Altysecheck()
        Me._choix_1 = New CTRLTeltarex.Altysecheck()
        Me._zzz_3 = New System.Windows.Forms.Label()
        Me.ltiers = New System.Windows.Forms.Label()
        Me._zzz_2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.v = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.tout.SuspendLayout()
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lmessage.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scode.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._z_2.SuspendLayout()
        Me._z_3.SuspendLayout()
        Me.s_variable.SuspendLayout()
        Me.s_protocole.SuspendLayout()
        Me.lfse.SuspendLayout()
        Me.FrBascule.SuspendLayout()
        CType(Me.v, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.Bt_DMP)
        Me.tout.Controls.Add(Me.lmessage)
        Me.tout.Controls.Add(Me.observation)
        Me.tout.Controls.Add(Me.Protection)
        Me.tout.Controls.Add(Me.scode)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me.post_it)
        Me.tout.Controls.Add(Me._z_0)
        Me.tout.Controls.Add(Me.cnom)
        Me.tout.Controls.Add(Me.diagnostics)
        Me.tout.Controls.Add(Me._z_2)
        Me.tout.Controls.Add(Me._z_1)
        Me.tout.Controls.Add(Me._z_3)
        Me.tout.Controls.Add(Me.s_variable)
        Me.tout.Controls.Add(Me.bouton_doc)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.Controls.Add(Me.b_nomenNGAP)
        Me.tout.Controls.Add(Me.bouton_doc_fin)
        Me.tout.Controls.Add(Me.bouton_doc_suivant)
        Me.tout.Controls.Add(Me.bouton_doc_debut)
        Me.tout.Controls.Add(Me.bouton_doc_precedent)
        Me.tout.Controls.Add(Me.edition)
        Me.tout.Controls.Add(Me.b_fse)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.protocole)
        Me.tout.Controls.Add(Me.carnet)
        Me.tout.Controls.Add(Me.administration)
        Me.tout.Controls.Add(Me.Anteriorite)
        Me.tout.Controls.Add(Me.b_nomenCCAM)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.imprime)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.enregistre)
        Me.tout.Controls.Add(Me.s_protocole)
        Me.tout.Controls.Add(Me.bExecutant)
        Me.tout.Controls.Add(Me.lfse)
        Me.tout.Location = New System.Drawing.Point(15, 7)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(821, 484)
        Me.tout.TabIndex = 50
        Me.tout.TabStop = False
        Me.tout.Visible = False
        '
        'WebView21
        '
        Me.WebView21.AllowExternalDrop = True
        Me.WebView21.CreationProperties = Nothing
        Me.WebView21.DefaultBackgroundColor = System.Drawing.Color.White
        Me.WebView21.Location = New System.Drawing.Point(-29, -42)
        Me.WebView21.Name = "WebView21"
        Me.WebView21.Size = New System.Drawing.Size(375, 274)
        Me.WebView21.TabIndex = 186
        Me.WebView21.Visible = False
        Me.WebView21.ZoomFactor = 1.0R
        '
        'Bt_DMP
        '
        Me.Bt_DMP.AutoSize = True
        Me.Bt_DMP.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Bt_DMP.BackColor = System.Drawing.Color.White
        Me.Bt_DMP.BackgroundImage = CType(resources.GetObject("Bt_DMP.BackgroundImage"), System.Drawing.Image)
        Me.Bt_DMP.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Bt_DMP.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(49, Byte), Integer), CType(CType(84, Byte), Integer), CType(CType(142, Byte), Integer))
        Me.Bt_DMP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Bt_DMP.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bt_DMP.ForeColor = System.Drawing.Color.Red
        Me.Bt_DMP.Location = New System.Drawing.Point(770, 245)
        Me.Bt_DMP.Margin = New System.Windows.Forms.Padding(0, 1, 2, 1)
        Me.Bt_DMP.MaximumSize = New System.Drawing.Size(30, 30)
        Me.Bt_DMP.MinimumSize = New System.Drawing.Size(30, 30)
        Me.Bt_DMP.Name = "Bt_DMP"
        Me.Bt_DMP.Size = New System.Drawing.Size(30, 30)
        Me.Bt_DMP.TabIndex = 185
        Me.Bt_DMP.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.Bt_DMP.UseCompatibleTextRendering = True
        Me.Bt_DMP.UseVisualStyleBackColor = False
        Me.Bt_DMP.Visible = False
        '
        'lmessage
        '
        Me.lmessage.Controls.Add(Me.WebView21)
        Me.lmessage.Controls.Add(Me.TMessage)
        Me.lmessage.Controls.Add(Me.Image1)
        Me.lmessage.Location = New System.Drawing.Point(35, 74)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Size = New System.Drawing.Size(563, 71)
        Me.lmessage.TabIndex = 81
        Me.lmessage.TabStop = False
        Me.lmessage.Visible = False
        '
        'TMessage
        '
        Me.TMessage.BackColor = System.Drawing.SystemColors.Control
        Me.TMessage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TMessage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TMessage.Location = New System.Drawing.Point(67, 26)
        Me.TMessage.Name = "TMessage"
        Me.TMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TMessage.Size = New System.Drawing.Size(486, 13)
        Me.TMessage.TabIndex = 82
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(24, 16)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.TabIndex = 83
        Me.Image1.TabStop = False
        '
        'observation
        '
        Me.observation.AcceptsReturn = True
        Me.observation.BackColor = System.Drawing.Color.Yellow
        Me.observation.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.observation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.observation.ForeColor = System.Drawing.Color.Blue
        Me.observation.Location = New System.Drawing.Point(394, 52)
        Me.observation.MaxLength = 50000
        Me.observation.Multiline = True
        Me.observation.Name = "observation"
        Me.observation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.observation.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.observation.Size = New System.Drawing.Size(404, 112)
        Me.observation.TabIndex = 3
        Me.observation.Text = "observation" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'Protection
        '
        Me.Protection.BackColor = System.Drawing.Color.Gray
        Me.Protection.BackgroundImage = CType(resources.GetObject("Protection.BackgroundImage"), System.Drawing.Image)
        Me.Protection.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.Protection.ForeColor = System.Drawing.Color.Black
        Me.Protection.Location = New System.Drawing.Point(700, 10)
        Me.Protection.Margin = New System.Windows.Forms.Padding(0)
        Me.Protection.Name = "Protection"
        Me.Protection.Size = New System.Drawing.Size(33, 25)
        Me.Protection.TabIndex = 82
        Me.Protection.value = 0
        '
        'scode
        '
        Me.scode.Controls.Add(Me.lcode)
        Me.scode.Controls.Add(Me.Label2)
        Me.scode.Location = New System.Drawing.Point(386, 210)
        Me.scode.Name = "scode"
        Me.scode.Size = New System.Drawing.Size(425, 119)
        Me.scode.TabIndex = 79
        Me.scode.TabStop = False
        Me.scode.Visible = False
        '
        'lcode
        '
        Me.lcode.BackColor = System.Drawing.SystemColors.Window
        Me.lcode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lcode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lcode.Location = New System.Drawing.Point(7, 27)
        Me.lcode.Name = "lcode"
        Me.lcode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lcode.Size = New System.Drawing.Size(407, 43)
        Me.lcode.TabIndex = 42
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Maroon
        Me.Label2.Location = New System.Drawing.Point(63, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(291, 14)
        Me.Label2.TabIndex = 80
        Me.Label2.Text = "Codage de cette consultation"
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(35, 74)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 70
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        'post_it
        '
        Me.post_it.AcceptsReturn = True
        Me.post_it.BackColor = System.Drawing.SystemColors.Window
        Me.post_it.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.post_it.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.post_it.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.post_it.Location = New System.Drawing.Point(21, 55)
        Me.post_it.MaxLength = 0
        Me.post_it.Multiline = True
        Me.post_it.Name = "post_it"
        Me.post_it.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.post_it.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.post_it.Size = New System.Drawing.Size(352, 60)
        Me.post_it.TabIndex = 1
        Me.post_it.Text = "post_it" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "120" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "123" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        '_z_0
        '
        Me._z_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._z_0.ForeColor = System.Drawing.Color.Maroon
        Me._z_0.Location = New System.Drawing.Point(8, 34)
        Me._z_0.Name = "_z_0"
        Me._z_0.Size = New System.Drawing.Size(373, 88)
        Me._z_0.TabIndex = 55
        Me._z_0.TabStop = False
        Me._z_0.Text = "A retenir (= ""post it"")"
        '
        'cnom
        '
        Me.cnom.BackColor = System.Drawing.Color.White
        Me.cnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cnom.ForeColor = System.Drawing.Color.Blue
        Me.cnom.Location = New System.Drawing.Point(15, 10)
        Me.cnom.Name = "cnom"
        Me.cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnom.Size = New System.Drawing.Size(567, 21)
        Me.cnom.TabIndex = 0
        '
        'diagnostics
        '
        Me.diagnostics.AcceptsReturn = True
        Me.diagnostics.BackColor = System.Drawing.Color.Yellow
        Me.diagnostics.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.diagnostics.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.diagnostics.ForeColor = System.Drawing.SystemColors.WindowText
        Me.diagnostics.Location = New System.Drawing.Point(19, 140)
        Me.diagnostics.MaxLength = 10000
        Me.diagnostics.Multiline = True
        Me.diagnostics.Name = "diagnostics"
        Me.diagnostics.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.diagnostics.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.diagnostics.Size = New System.Drawing.Size(352, 68)
        Me.diagnostics.TabIndex = 2
        Me.diagnostics.Text = "diagnostics" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ii" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "iii" & Global.Microsoft.VisualBasic.ChrW(13) & _
            Global.Microsoft.VisualBasic.ChrW(10)
        '
        '_z_2
        '
        Me._z_2.Controls.Add(Me.b_code)
        Me._z_2.Controls.Add(Me.edition_ordonnance)
        Me._z_2.Controls.Add(Me.edition_feuille)
        Me._z_2.Controls.Add(Me.Lb_code)
        Me._z_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._z_2.ForeColor = System.Drawing.Color.Maroon
        Me._z_2.Location = New System.Drawing.Point(385, 34)
        Me._z_2.Name = "_z_2"
        Me._z_2.Size = New System.Drawing.Size(426, 175)
        Me._z_2.TabIndex = 52
        Me._z_2.TabStop = False
        Me._z_2.Text = "Observation médicale du jour"
        '
        'b_code
        '
        Me.b_code.BackColor = System.Drawing.SystemColors.Window
        Me.b_code.Cursor = System.Windows.Forms.Cursors.Default
        Me.b_code.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_code.ForeColor = System.Drawing.SystemColors.WindowText
        Me.b_code.Location = New System.Drawing.Point(59, 136)
        Me.b_code.Name = "b_code"
        Me.b_code.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.b_code.Size = New System.Drawing.Size(354, 21)
        Me.b_code.Sorted = True
        Me.b_code.TabIndex = 4
        Me.b_code.Text = "b_code"
        '
        'edition_ordonnance
        '
        Me.edition_ordonnance.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edition_ordonnance.ForeColor = System.Drawing.Color.Blue
        Me.edition_ordonnance.Location = New System.Drawing.Point(48, 157)
        Me.edition_ordonnance.Name = "edition_ordonnance"
        Me.edition_ordonnance.Size = New System.Drawing.Size(146, 15)
        Me.edition_ordonnance.TabIndex = 5
        Me.edition_ordonnance.Text = "Ordonnance Imprimée"
        '
        'edition_feuille
        '
        Me.edition_feuille.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edition_feuille.ForeColor = System.Drawing.Color.Blue
        Me.edition_feuille.Location = New System.Drawing.Point(200, 157)
        Me.edition_feuille.Name = "edition_feuille"
        Me.edition_feuille.Size = New System.Drawing.Size(160, 15)
        Me.edition_feuille.TabIndex = 6
        Me.edition_feuille.Text = "Feuille de Soins Imprimée"
        '
        'Lb_code
        '
        Me.Lb_code.AutoSize = True
        Me.Lb_code.BackColor = System.Drawing.SystemColors.Control
        Me.Lb_code.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lb_code.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lb_code.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Lb_code.Location = New System.Drawing.Point(5, 138)
        Me.Lb_code.Name = "Lb_code"
        Me.Lb_code.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lb_code.Size = New System.Drawing.Size(48, 15)
        Me.Lb_code.TabIndex = 71
        Me.Lb_code.Text = "Code :"
        '
        '_z_1
        '
        Me._z_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._z_1.ForeColor = System.Drawing.Color.Maroon
        Me._z_1.Location = New System.Drawing.Point(8, 121)
        Me._z_1.Name = "_z_1"
        Me._z_1.Size = New System.Drawing.Size(373, 95)
        Me._z_1.TabIndex = 51
        Me._z_1.TabStop = False
        Me._z_1.Text = "Conclusions de la consultation (= titre) "
        '
        '_z_3
        '
        Me._z_3.Controls.Add(Me.ledition)
        Me._z_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._z_3.ForeColor = System.Drawing.Color.Maroon
        Me._z_3.Location = New System.Drawing.Point(8, 215)
        Me._z_3.Name = "_z_3"
        Me._z_3.Size = New System.Drawing.Size(792, 100)
        Me._z_3.TabIndex = 53
        Me._z_3.TabStop = False
        Me._z_3.Text = "Editions du jour / courriers et résultats reçus depuis la précédente consultation"
        '
        'ledition
        '
        Me.ledition.BackColor = System.Drawing.SystemColors.Window
        Me.ledition.Cursor = System.Windows.Forms.Cursors.Default
        Me.ledition.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ledition.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ledition.Location = New System.Drawing.Point(7, 21)
        Me.ledition.Name = "ledition"
        Me.ledition.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ledition.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.ledition.Size = New System.Drawing.Size(730, 43)
        Me.ledition.TabIndex = 43
        '
        's_variable
        '
        Me.s_variable.Controls.Add(Me._v_5)
        Me.s_variable.Controls.Add(Me._v_4)
        Me.s_variable.Controls.Add(Me._v_3)
        Me.s_variable.Controls.Add(Me._v_2)
        Me.s_variable.Controls.Add(Me._v_1)
        Me.s_variable.Controls.Add(Me._v_0)
        Me.s_variable.Controls.Add(Me._v_6)
        Me.s_variable.Controls.Add(Me._v_7)
        Me.s_variable.Controls.Add(Me._v_8)
        Me.s_variable.Controls.Add(Me._unite_8)
        Me.s_variable.Controls.Add(Me._unite_7)
        Me.s_variable.Controls.Add(Me._unite_6)
        Me.s_variable.Controls.Add(Me._libelle_8)
        Me.s_variable.Controls.Add(Me._libelle_7)
        Me.s_variable.Controls.Add(Me._libelle_6)
        Me.s_variable.Controls.Add(Me._unite_5)
        Me.s_variable.Controls.Add(Me._unite_4)
        Me.s_variable.Controls.Add(Me._unite_3)
        Me.s_variable.Controls.Add(Me._unite_2)
        Me.s_variable.Controls.Add(Me._unite_1)
        Me.s_variable.Controls.Add(Me._unite_0)
        Me.s_variable.Controls.Add(Me._libelle_5)
        Me.s_variable.Controls.Add(Me._libelle_4)
        Me.s_variable.Controls.Add(Me._libelle_3)
        Me.s_variable.Controls.Add(Me._libelle_2)
        Me.s_variable.Controls.Add(Me._libelle_1)
        Me.s_variable.Controls.Add(Me._libelle_0)
        Me.s_variable.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.s_variable.ForeColor = System.Drawing.Color.Maroon
        Me.s_variable.Location = New System.Drawing.Point(8, 316)
        Me.s_variable.Name = "s_variable"
        Me.s_variable.Size = New System.Drawing.Size(349, 99)
        Me.s_variable.TabIndex = 57
        Me.s_variable.TabStop = False
        Me.s_variable.Text = "Mini protocole"
        '
        '_v_5
        '
        Me._v_5.AcceptsReturn = True
        Me._v_5.BackColor = System.Drawing.SystemColors.Window
        Me._v_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._v_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.v.SetIndex(Me._v_5, CType(5, Short))
        Me._v_5.Location = New System.Drawing.Point(152, 75)
        Me._v_5.MaxLength = 0
        Me._v_5.Name = "_v_5"
        Me._v_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_5.Size = New System.Drawing.Size(51, 26)
        Me._v_5.TabIndex = 12
        Me._v_5.Visible = False
        '
        '_v_4
        '
        Me._v_4.AcceptsReturn = True
        Me._v_4.BackColor = System.Drawing.SystemColors.Window
        Me._v_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._v_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.v.SetIndex(Me._v_4, CType(4, Short))
        Me._v_4.Location = New System.Drawing.Point(152, 49)
        Me._v_4.MaxLength = 0
        Me._v_4.Name = "_v_4"
        Me._v_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_4.Size = New System.Drawing.Size(51, 26)
        Me._v_4.TabIndex = 11
        Me._v_4.Visible = False
        '
        '_v_3
        '
        Me._v_3.AcceptsReturn = True
        Me._v_3.BackColor = System.Drawing.SystemColors.Window
        Me._v_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._v_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.v.SetIndex(Me._v_3, CType(3, Short))
        Me._v_3.Location = New System.Drawing.Point(152, 23)
        Me._v_3.MaxLength = 0
        Me._v_3.Name = "_v_3"
        Me._v_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_3.Size = New System.Drawing.Size(51, 26)
        Me._v_3.TabIndex = 10
        Me._v_3.Visible = False
        '
        '_v_2
        '
        Me._v_2.AcceptsReturn = True
        Me._v_2.BackColor = System.Drawing.SystemColors.Window
        Me._v_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._v_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.v.SetIndex(Me._v_2, CType(2, Short))
        Me._v_2.Location = New System.Drawing.Point(48, 75)
        Me._v_2.MaxLength = 0
        Me._v_2.Name = "_v_2"
        Me._v_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_2.Size = New System.Drawing.Size(51, 26)
        Me._v_2.TabIndex = 9
        Me._v_2.Visible = False
        '
        '_v_1
        '
        Me._v_1.AcceptsReturn = True
        Me._v_1.BackColor = System.Drawing.SystemColors.Window
        Me._v_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._v_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.v.SetIndex(Me._v_1, CType(1, Short))
        Me._v_1.Location = New System.Drawing.Point(49, 49)
        Me._v_1.MaxLength = 0
        Me._v_1.Name = "_v_1"
        Me._v_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_1.Size = New System.Drawing.Size(51, 26)
        Me._v_1.TabIndex = 8
        Me._v_1.Visible = False
        '
        '_v_0
        '
        Me._v_0.AcceptsReturn = True
        Me._v_0.BackColor = System.Drawing.SystemColors.Window
        Me._v_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._v_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.v.SetIndex(Me._v_0, CType(0, Short))
        Me._v_0.Location = New System.Drawing.Point(49, 22)
        Me._v_0.MaxLength = 0
        Me._v_0.Name = "_v_0"
        Me._v_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_0.Size = New System.Drawing.Size(51, 26)
        Me._v_0.TabIndex = 7
        Me._v_0.Visible = False
        '
        '_v_6
        '
        Me._v_6.AcceptsReturn = True
        Me._v_6.BackColor = System.Drawing.SystemColors.Window
        Me._v_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._v_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.v.SetIndex(Me._v_6, CType(6, Short))
        Me._v_6.Location = New System.Drawing.Point(287, 23)
        Me._v_6.MaxLength = 0
        Me._v_6.Name = "_v_6"
        Me._v_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_6.Size = New System.Drawing.Size(51, 26)
        Me._v_6.TabIndex = 13
        Me._v_6.Visible = False
        '
        '_v_7
        '
        Me._v_7.AcceptsReturn = True
        Me._v_7.BackColor = System.Drawing.SystemColors.Window
        Me._v_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._v_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.v.SetIndex(Me._v_7, CType(7, Short))
        Me._v_7.Location = New System.Drawing.Point(287, 49)
        Me._v_7.MaxLength = 0
        Me._v_7.Name = "_v_7"
        Me._v_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_7.Size = New System.Drawing.Size(51, 26)
        Me._v_7.TabIndex = 14
        Me._v_7.Visible = False
        '
        '_v_8
        '
        Me._v_8.AcceptsReturn = True
        Me._v_8.BackColor = System.Drawing.SystemColors.Window
        Me._v_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_8.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._v_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.v.SetIndex(Me._v_8, CType(8, Short))
        Me._v_8.Location = New System.Drawing.Point(286, 75)
        Me._v_8.MaxLength = 0
        Me._v_8.Name = "_v_8"
        Me._v_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_8.Size = New System.Drawing.Size(51, 26)
        Me._v_8.TabIndex = 15
        Me._v_8.Visible = False
        '
        '_unite_8
        '
        Me._unite_8.BackColor = System.Drawing.SystemColors.Control
        Me._unite_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._unite_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._unite_8.Location = New System.Drawing.Point(306, 27)
        Me._unite_8.Name = "_unite_8"
        Me._unite_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._unite_8.Size = New System.Drawing.Size(27, 13)
        Me._unite_8.TabIndex = 88
        Me._unite_8.Text = "- - - - - - -"
        Me._unite_8.Visible = False
        '
        '_unite_7
        '
        Me._unite_7.BackColor = System.Drawing.SystemColors.Control
        Me._unite_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._unite_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._unite_7.Location = New System.Drawing.Point(306, 53)
        Me._unite_7.Name = "_unite_7"
        Me._unite_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._unite_7.Size = New System.Drawing.Size(27, 13)
        Me._unite_7.TabIndex = 87
        Me._unite_7.Text = "- - - - - - -"
        Me._unite_7.Visible = False
        '
        '_unite_6
        '
        Me._unite_6.BackColor = System.Drawing.SystemColors.Control
        Me._unite_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._unite_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._unite_6.Location = New System.Drawing.Point(306, 79)
        Me._unite_6.Name = "_unite_6"
        Me._unite_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._unite_6.Size = New System.Drawing.Size(27, 13)
        Me._unite_6.TabIndex = 86
        Me._unite_6.Text = "- - - - - - -"
        Me._unite_6.Visible = False
        '
        '_libelle_8
        '
        Me._libelle_8.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_8.Location = New System.Drawing.Point(243, 78)
        Me._libelle_8.Name = "_libelle_8"
        Me._libelle_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_8.Size = New System.Drawing.Size(38, 13)
        Me._libelle_8.TabIndex = 85
        Me._libelle_8.Text = "- - - - - - -"
        Me._libelle_8.Visible = False
        '
        '_libelle_7
        '
        Me._libelle_7.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_7.Location = New System.Drawing.Point(243, 51)
        Me._libelle_7.Name = "_libelle_7"
        Me._libelle_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_7.Size = New System.Drawing.Size(38, 13)
        Me._libelle_7.TabIndex = 84
        Me._libelle_7.Text = "- - - - - - -"
        Me._libelle_7.Visible = False
        '
        '_libelle_6
        '
        Me._libelle_6.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_6.Location = New System.Drawing.Point(243, 25)
        Me._libelle_6.Name = "_libelle_6"
        Me._libelle_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_6.Size = New System.Drawing.Size(38, 13)
        Me._libelle_6.TabIndex = 83
        Me._libelle_6.Text = "- - - - -"
        Me._libelle_6.Visible = False
        '
        '_unite_5
        '
        Me._unite_5.BackColor = System.Drawing.SystemColors.Control
        Me._unite_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._unite_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._unite_5.Location = New System.Drawing.Point(212, 77)
        Me._unite_5.Name = "_unite_5"
        Me._unite_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._unite_5.Size = New System.Drawing.Size(27, 13)
        Me._unite_5.TabIndex = 69
        Me._unite_5.Text = "- - -"
        '
        '_unite_4
        '
        Me._unite_4.BackColor = System.Drawing.SystemColors.Control
        Me._unite_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._unite_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._unite_4.Location = New System.Drawing.Point(212, 51)
        Me._unite_4.Name = "_unite_4"
        Me._unite_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._unite_4.Size = New System.Drawing.Size(27, 13)
        Me._unite_4.TabIndex = 68
        Me._unite_4.Text = "- - -"
        '
        '_unite_3
        '
        Me._unite_3.BackColor = System.Drawing.SystemColors.Control
        Me._unite_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._unite_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._unite_3.Location = New System.Drawing.Point(212, 25)
        Me._unite_3.Name = "_unite_3"
        Me._unite_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._unite_3.Size = New System.Drawing.Size(27, 23)
        Me._unite_3.TabIndex = 67
        Me._unite_3.Text = "- - -"
        '
        '_unite_2
        '
        Me._unite_2.BackColor = System.Drawing.SystemColors.Control
        Me._unite_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._unite_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._unite_2.Location = New System.Drawing.Point(66, 78)
        Me._unite_2.Name = "_unite_2"
        Me._unite_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._unite_2.Size = New System.Drawing.Size(33, 13)
        Me._unite_2.TabIndex = 66
        Me._unite_2.Text = "- - -"
        '
        '_unite_1
        '
        Me._unite_1.BackColor = System.Drawing.SystemColors.Control
        Me._unite_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._unite_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._unite_1.Location = New System.Drawing.Point(66, 52)
        Me._unite_1.Name = "_unite_1"
        Me._unite_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._unite_1.Size = New System.Drawing.Size(33, 13)
        Me._unite_1.TabIndex = 65
        Me._unite_1.Text = "- - -"
        '
        '_unite_0
        '
        Me._unite_0.BackColor = System.Drawing.SystemColors.Control
        Me._unite_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._unite_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._unite_0.Location = New System.Drawing.Point(66, 26)
        Me._unite_0.Name = "_unite_0"
        Me._unite_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._unite_0.Size = New System.Drawing.Size(33, 13)
        Me._unite_0.TabIndex = 64
        Me._unite_0.Text = "- - -"
        '
        '_libelle_5
        '
        Me._libelle_5.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_5.Location = New System.Drawing.Point(108, 78)
        Me._libelle_5.Name = "_libelle_5"
        Me._libelle_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_5.Size = New System.Drawing.Size(45, 13)
        Me._libelle_5.TabIndex = 63
        Me._libelle_5.Text = "- - - - - -"
        Me._libelle_5.Visible = False
        '
        '_libelle_4
        '
        Me._libelle_4.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_4.Location = New System.Drawing.Point(108, 52)
        Me._libelle_4.Name = "_libelle_4"
        Me._libelle_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_4.Size = New System.Drawing.Size(45, 13)
        Me._libelle_4.TabIndex = 62
        Me._libelle_4.Text = "- - - - - -"
        Me._libelle_4.Visible = False
        '
        '_libelle_3
        '
        Me._libelle_3.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_3.Location = New System.Drawing.Point(107, 26)
        Me._libelle_3.Name = "_libelle_3"
        Me._libelle_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_3.Size = New System.Drawing.Size(45, 13)
        Me._libelle_3.TabIndex = 61
        Me._libelle_3.Text = "- - - - - -"
        Me._libelle_3.Visible = False
        '
        '_libelle_2
        '
        Me._libelle_2.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_2.Location = New System.Drawing.Point(4, 79)
        Me._libelle_2.Name = "_libelle_2"
        Me._libelle_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_2.Size = New System.Drawing.Size(45, 13)
        Me._libelle_2.TabIndex = 60
        Me._libelle_2.Text = "- - - - - -"
        Me._libelle_2.Visible = False
        '
        '_libelle_1
        '
        Me._libelle_1.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_1.Location = New System.Drawing.Point(4, 51)
        Me._libelle_1.Name = "_libelle_1"
        Me._libelle_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_1.Size = New System.Drawing.Size(45, 13)
        Me._libelle_1.TabIndex = 59
        Me._libelle_1.Text = "- - - - - -"
        Me._libelle_1.Visible = False
        '
        '_libelle_0
        '
        Me._libelle_0.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_0.Location = New System.Drawing.Point(4, 25)
        Me._libelle_0.Name = "_libelle_0"
        Me._libelle_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_0.Size = New System.Drawing.Size(47, 13)
        Me._libelle_0.TabIndex = 58
        Me._libelle_0.Text = "- - - - - -"
        Me._libelle_0.Visible = False
        '
        'bouton_doc
        '
        Me.bouton_doc.AcceptsReturn = True
        Me.bouton_doc.BackColor = System.Drawing.SystemColors.Window
        Me.bouton_doc.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.bouton_doc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.bouton_doc.Location = New System.Drawing.Point(488, 12)
        Me.bouton_doc.MaxLength = 0
        Me.bouton_doc.Name = "bouton_doc"
        Me.bouton_doc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bouton_doc.Size = New System.Drawing.Size(15, 20)
        Me.bouton_doc.TabIndex = 56
        Me.bouton_doc.Visible = False
        '
        'efface
        '
        Me.efface.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.efface.ForeColor = System.Drawing.Color.Purple
        Me.efface.Location = New System.Drawing.Point(418, 444)
        Me.efface.Name = "efface"
        Me.efface.Size = New System.Drawing.Size(113, 28)
        Me.efface.TabIndex = 38
        Me.efface.Text = "Supprimer"
        '
        'b_nomenNGAP
        '
        Me.b_nomenNGAP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_nomenNGAP.ForeColor = System.Drawing.Color.Teal
        Me.b_nomenNGAP.Location = New System.Drawing.Point(458, 417)
        Me.b_nomenNGAP.Name = "b_nomenNGAP"
        Me.b_nomenNGAP.Size = New System.Drawing.Size(80, 20)
        Me.b_nomenNGAP.TabIndex = 31
        Me.b_nomenNGAP.Text = "Liste NGAP"
        '
        'bouton_doc_fin
        '
        Me.bouton_doc_fin.Location = New System.Drawing.Point(765, 10)
        Me.bouton_doc_fin.Name = "bouton_doc_fin"
        Me.bouton_doc_fin.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_fin.TabIndex = 49
        Me.bouton_doc_fin.Text = ">>"
        '
        'bouton_doc_suivant
        '
        Me.bouton_doc_suivant.Location = New System.Drawing.Point(732, 10)
        Me.bouton_doc_suivant.Name = "bouton_doc_suivant"
        Me.bouton_doc_suivant.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_suivant.TabIndex = 48
        Me.bouton_doc_suivant.Text = ">"
        '
        'bouton_doc_debut
        '
        Me.bouton_doc_debut.Location = New System.Drawing.Point(634, 10)
        Me.bouton_doc_debut.Name = "bouton_doc_debut"
        Me.bouton_doc_debut.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_debut.TabIndex = 46
        Me.bouton_doc_debut.Text = "<<"
        '
        'bouton_doc_precedent
        '
        Me.bouton_doc_precedent.Location = New System.Drawing.Point(667, 10)
        Me.bouton_doc_precedent.Name = "bouton_doc_precedent"
        Me.bouton_doc_precedent.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_precedent.TabIndex = 47
        Me.bouton_doc_precedent.Text = "<"
        '
        'edition
        '
        Me.edition.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.edition.ForeColor = System.Drawing.Color.Teal
        Me.edition.Location = New System.Drawing.Point(731, 417)
        Me.edition.Name = "edition"
        Me.edition.Size = New System.Drawing.Size(80, 20)
        Me.edition.TabIndex = 34
        Me.edition.Text = "Editions"
        '
        'b_fse
        '
        Me.b_fse.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_fse.ForeColor = System.Drawing.Color.Teal
        Me.b_fse.Location = New System.Drawing.Point(630, 417)
        Me.b_fse.Name = "b_fse"
        Me.b_fse.Size = New System.Drawing.Size(90, 20)
        Me.b_fse.TabIndex = 33
        Me.b_fse.Text = "Détails fse/dre"
        '
        'ajoute
        '
        Me.ajoute.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ajoute.ForeColor = System.Drawing.Color.Purple
        Me.ajoute.Location = New System.Drawing.Point(146, 444)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.Size = New System.Drawing.Size(113, 28)
        Me.ajoute.TabIndex = 36
        Me.ajoute.Text = "Ajouter"
        '
        'protocole
        '
        Me.protocole.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.protocole.ForeColor = System.Drawing.Color.Teal
        Me.protocole.Location = New System.Drawing.Point(189, 417)
        Me.protocole.Name = "protocole"
        Me.protocole.Size = New System.Drawing.Size(80, 20)
        Me.protocole.TabIndex = 28
        Me.protocole.Text = "Protocoles"
        '
        'carnet
        '
        Me.carnet.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.carnet.ForeColor = System.Drawing.Color.Teal
        Me.carnet.Location = New System.Drawing.Point(100, 417)
        Me.carnet.Name = "carnet"
        Me.carnet.Size = New System.Drawing.Size(80, 20)
        Me.carnet.TabIndex = 27
        Me.carnet.Text = "Carnet"
        '
        'administration
        '
        Me.administration.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.administration.ForeColor = System.Drawing.Color.Teal
        Me.administration.Location = New System.Drawing.Point(10, 417)
        Me.administration.Name = "administration"
        Me.administration.Size = New System.Drawing.Size(84, 20)
        Me.administration.TabIndex = 26
        Me.administration.Text = "Administration"
        '
        'Anteriorite
        '
        Me.Anteriorite.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Anteriorite.ForeColor = System.Drawing.Color.Teal
        Me.Anteriorite.Location = New System.Drawing.Point(278, 417)
        Me.Anteriorite.Name = "Anteriorite"
        Me.Anteriorite.Size = New System.Drawing.Size(80, 20)
        Me.Anteriorite.TabIndex = 29
        Me.Anteriorite.Text = "Antériorité"
        '
        'b_nomenCCAM
        '
        Me.b_nomenCCAM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.b_nomenCCAM.ForeColor = System.Drawing.Color.Teal
        Me.b_nomenCCAM.Location = New System.Drawing.Point(548, 417)
        Me.b_nomenCCAM.Name = "b_nomenCCAM"
        Me.b_nomenCCAM.Size = New System.Drawing.Size(77, 20)
        Me.b_nomenCCAM.TabIndex = 32
        Me.b_nomenCCAM.Text = "Liste CCAM"
        '
        'annule
        '
        Me.annule.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.annule.ForeColor = System.Drawing.Color.Purple
        Me.annule.Location = New System.Drawing.Point(10, 444)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 35
        Me.annule.Text = "Annuler"
        '
        'imprime
        '
        Me.imprime.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.imprime.ForeColor = System.Drawing.Color.Purple
        Me.imprime.Location = New System.Drawing.Point(556, 444)
        Me.imprime.Name = "imprime"
        Me.imprime.Size = New System.Drawing.Size(113, 28)
        Me.imprime.TabIndex = 39
        Me.imprime.Text = "Imprimer"
        '
        'retour
        '
        Me.retour.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.retour.ForeColor = System.Drawing.Color.Purple
        Me.retour.Location = New System.Drawing.Point(698, 444)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 40
        Me.retour.Text = "Retour"
        '
        'enregistre
        '
        Me.enregistre.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.enregistre.ForeColor = System.Drawing.Color.Purple
        Me.enregistre.Location = New System.Drawing.Point(282, 443)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.Size = New System.Drawing.Size(113, 28)
        Me.enregistre.TabIndex = 37
        Me.enregistre.Text = "Enregistrer"
        '
        's_protocole
        '
        Me.s_protocole.Controls.Add(Me.lmaquette)
        Me.s_protocole.Location = New System.Drawing.Point(8, 312)
        Me.s_protocole.Name = "s_protocole"
        Me.s_protocole.Size = New System.Drawing.Size(349, 99)
        Me.s_protocole.TabIndex = 54
        Me.s_protocole.TabStop = False
        Me.s_protocole.Visible = False
        '
        'lmaquette
        '
        Me.lmaquette.BackColor = System.Drawing.SystemColors.Window
        Me.lmaquette.Cursor = System.Windows.Forms.Cursors.Default
        Me.lmaquette.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lmaquette.Location = New System.Drawing.Point(9, 20)
        Me.lmaquette.Name = "lmaquette"
        Me.lmaquette.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lmaquette.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lmaquette.Size = New System.Drawing.Size(328, 69)
        Me.lmaquette.TabIndex = 45
        '
        'bExecutant
        '
        Me.bExecutant.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bExecutant.ForeColor = System.Drawing.Color.Teal
        Me.bExecutant.Location = New System.Drawing.Point(368, 417)
        Me.bExecutant.Name = "bExecutant"
        Me.bExecutant.Size = New System.Drawing.Size(80, 20)
        Me.bExecutant.TabIndex = 30
        Me.bExecutant.Text = "Exécutant"
        '
        'lfse
        '
        Me.lfse.Controls.Add(Me.btDetailAld)
        Me.lfse.Controls.Add(Me.btSigner)
        Me.lfse.Controls.Add(Me.bdepasse)
        Me.lfse.Controls.Add(Me.FrBascule)
        Me.lfse.Controls.Add(Me._choix_0)
        Me.lfse.Controls.Add(Me.cnomenCCAM)
        Me.lfse.Controls.Add(Me.montant)
        Me.lfse.Controls.Add(Me._choix_5)
        Me.lfse.Controls.Add(Me._choix_4)
        Me.lfse.Controls.Add(Me.cnomenclature)
        Me.lfse.Controls.Add(Me.consult_precedente)
        Me.lfse.Controls.Add(Me._choix_3)
        Me.lfse.Controls.Add(Me._choix_2)
        Me.lfse.Controls.Add(Me._choix_1)
        Me.lfse.Controls.Add(Me._zzz_3)
        Me.lfse.Controls.Add(Me.ltiers)
        Me.lfse.Controls.Add(Me._zzz_2)
        Me.lfse.Controls.Add(Me.Label1)
        Me.lfse.Font = New System.Drawing.Font("Microsoft Sans Serif", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lfse.Location = New System.Drawing.Point(380, 316)
        Me.lfse.Name = "lfse"
        Me.lfse.Size = New System.Drawing.Size(431, 99)
        Me.lfse.TabIndex = 72
        Me.lfse.TabStop = False
        Me.lfse.Text = "lfse."
        '
        'btDetailAld
        '
        Me.btDetailAld.Location = New System.Drawing.Point(140, 72)
        Me.btDetailAld.Name = "btDetailAld"
        Me.btDetailAld.Size = New System.Drawing.Size(22, 19)
        Me.btDetailAld.TabIndex = 92
        Me.btDetailAld.Text = "+"
        Me.btDetailAld.UseVisualStyleBackColor = True
        Me.btDetailAld.Visible = False
        '
        'btSigner
        '
        Me.btSigner.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btSigner.ForeColor = System.Drawing.Color.Red
        Me.btSigner.Location = New System.Drawing.Point(0, 72)
        Me.btSigner.Name = "btSigner"
        Me.btSigner.Size = New System.Drawing.Size(53, 25)
        Me.btSigner.TabIndex = 83
        Me.btSigner.Text = "Signer"
        Me.btSigner.Visible = False
        '
        'bdepasse
        '
        Me.bdepasse.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bdepasse.Location = New System.Drawing.Point(275, 44)
        Me.bdepasse.Name = "bdepasse"
        Me.bdepasse.Size = New System.Drawing.Size(57, 16)
        Me.bdepasse.TabIndex = 21
        '
        'FrBascule
        '
        Me.FrBascule.Controls.Add(Me.SSngap)
        Me.FrBascule.Controls.Add(Me.SSccam)
        Me.FrBascule.Location = New System.Drawing.Point(350, 44)
        Me.FrBascule.Name = "FrBascule"
        Me.FrBascule.Size = New System.Drawing.Size(59, 52)
        Me.FrBascule.TabIndex = 89
        Me.FrBascule.TabStop = False
        '
        'SSngap
        '
        Me.SSngap.Appearance = System.Windows.Forms.Appearance.Button
        Me.SSngap.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSngap.Location = New System.Drawing.Point(5, 30)
        Me.SSngap.Name = "SSngap"
        Me.SSngap.Size = New System.Drawing.Size(49, 17)
        Me.SSngap.TabIndex = 25
        Me.SSngap.Text = "NGAP"
        Me.SSngap.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'SSccam
        '
        Me.SSccam.Appearance = System.Windows.Forms.Appearance.Button
        Me.SSccam.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSccam.Location = New System.Drawing.Point(5, 8)
        Me.SSccam.Name = "SSccam"
        Me.SSccam.Size = New System.Drawing.Size(49, 17)
        Me.SSccam.TabIndex = 24
        Me.SSccam.Text = "CCAM"
        Me.SSccam.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_choix_0
        '
        Me._choix_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._choix_0.ForeColor = System.Drawing.Color.Blue
        Me._choix_0.Location = New System.Drawing.Point(96, 76)
        Me._choix_0.Name = "_choix_0"
        Me._choix_0.Size = New System.Drawing.Size(74, 15)
        Me._choix_0.TabIndex = 18
        Me._choix_0.Text = "ALD"
        '
        'cnomenCCAM
        '
        Me.cnomenCCAM.BackColor = System.Drawing.SystemColors.Window
        Me.cnomenCCAM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnomenCCAM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cnomenCCAM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cnomenCCAM.Location = New System.Drawing.Point(9, 20)
        Me.cnomenCCAM.Name = "cnomenCCAM"
        Me.cnomenCCAM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnomenCCAM.Size = New System.Drawing.Size(258, 24)
        Me.cnomenCCAM.TabIndex = 16
        Me.cnomenCCAM.Visible = False
        '
        'montant
        '
        Me.montant.AcceptsReturn = True
        Me.montant.BackColor = System.Drawing.Color.White
        Me.montant.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.montant.Enabled = False
        Me.montant.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.montant.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.Location = New System.Drawing.Point(275, 20)
        Me.montant.MaxLength = 0
        Me.montant.Name = "montant"
        Me.montant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.montant.Size = New System.Drawing.Size(85, 26)
        Me.montant.TabIndex = 20
        Me.montant.Text = "montant"
        '
        '_choix_5
        '
        Me._choix_5.BackColor = System.Drawing.SystemColors.Control
        Me._choix_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._choix_5.ForeColor = System.Drawing.Color.Blue
        Me._choix_5.Location = New System.Drawing.Point(270, 79)
        Me._choix_5.Name = "_choix_5"
        Me._choix_5.Size = New System.Drawing.Size(90, 15)
        Me._choix_5.TabIndex = 23
        Me._choix_5.Text = "Mutuelle"
        Me._choix_5.UseVisualStyleBackColor = False
        '
        '_choix_4
        '
        Me._choix_4.BackColor = System.Drawing.SystemColors.Control
        Me._choix_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._choix_4.ForeColor = System.Drawing.Color.Blue
        Me._choix_4.Location = New System.Drawing.Point(270, 63)
        Me._choix_4.Name = "_choix_4"
        Me._choix_4.Size = New System.Drawing.Size(90, 15)
        Me._choix_4.TabIndex = 22
        Me._choix_4.Text = "Séc soc."
        Me._choix_4.UseVisualStyleBackColor = False
        '
        'cnomenclature
        '
        Me.cnomenclature.BackColor = System.Drawing.SystemColors.Window
        Me.cnomenclature.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnomenclature.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cnomenclature.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cnomenclature.Location = New System.Drawing.Point(9, 20)
        Me.cnomenclature.Name = "cnomenclature"
        Me.cnomenclature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnomenclature.Size = New System.Drawing.Size(258, 24)
        Me.cnomenclature.TabIndex = 44
        '
        'consult_precedente
        '
        Me.consult_precedente.BackColor = System.Drawing.SystemColors.Window
        Me.consult_precedente.Cursor = System.Windows.Forms.Cursors.Default
        Me.consult_precedente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.consult_precedente.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.consult_precedente.ForeColor = System.Drawing.SystemColors.WindowText
        Me.consult_precedente.Location = New System.Drawing.Point(92, 50)
        Me.consult_precedente.Name = "consult_precedente"
        Me.consult_precedente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.consult_precedente.Size = New System.Drawing.Size(176, 21)
        Me.consult_precedente.TabIndex = 17
        '
        '_choix_3
        '
        Me._choix_3.Location = New System.Drawing.Point(368, 8)
        Me._choix_3.Name = "_choix_3"
        Me._choix_3.Size = New System.Drawing.Size(40, 15)
        Me._choix_3.TabIndex = 75
        Me._choix_3.Visible = False
        '
        '_choix_2
        '
        Me._choix_2.Location = New System.Drawing.Point(368, 24)
        Me._choix_2.Name = "_choix_2"
        Me._choix_2.Size = New System.Drawing.Size(33, 15)
        Me._choix_2.TabIndex = 74
        Me._choix_2.Visible = False
        '
        '_choix_1
        '
        Me._choix_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._choix_1.ForeColor = System.Drawing.Color.Blue
        Me._choix_1.Location = New System.Drawing.Point(176, 76)
        Me._choix_1.Name = "_choix_1"
        Me._choix_1.Size = New System.Drawing.Size(74, 15)
        Me._choix_1.TabIndex = 19
        Me._choix_1.Text = "CMU"
        '
        '_zzz_3
        '
        Me._zzz_3.AutoSize = True
        Me._zzz_3.BackColor = System.Drawing.SystemColors.Control
        Me._zzz_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._zzz_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._zzz_3.ForeColor = System.Drawing.Color.Black
        Me._zzz_3.Location = New System.Drawing.Point(294, 30)
        Me._zzz_3.Name = "_zzz_3"
        Me._zzz_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zzz_3.Size = New System.Drawing.Size(48, 20)
        Me._zzz_3.TabIndex = 77
        Me._zzz_3.Text = "Tarif :"
        Me._zzz_3.Visible = False
        '
        'ltiers
        '
        Me.ltiers.BackColor = System.Drawing.SystemColors.Control
        Me.ltiers.Cursor = System.Windows.Forms.Cursors.Default
        Me.ltiers.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ltiers.Location = New System.Drawing.Point(279, 64)
        Me.ltiers.Name = "ltiers"
        Me.ltiers.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ltiers.Size = New System.Drawing.Size(49, 12)
        Me.ltiers.TabIndex = 78
        Me.ltiers.Text = "Tiers Payant"
        Me.ltiers.Visible = False
        '
        '_zzz_2
        '
        Me._zzz_2.AutoSize = True
        Me._zzz_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._zzz_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._zzz_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._zzz_2.ForeColor = System.Drawing.Color.Black
        Me._zzz_2.Location = New System.Drawing.Point(9, 24)
        Me._zzz_2.Name = "_zzz_2"
        Me._zzz_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zzz_2.Size = New System.Drawing.Size(97, 16)
        Me._zzz_2.TabIndex = 76
        Me._zzz_2.Text = "Nomenclature :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(9, 54)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(82, 16)
        Me.Label1.TabIndex = 73
        Me.Label1.Text = "Précédents :"
        '
        'frmconsult
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(896, 520)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-1, 82)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmconsult"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Consultation"
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        CType(Me.WebView21, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lmessage.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scode.ResumeLayout(False)
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._z_2.ResumeLayout(False)
        Me._z_2.PerformLayout()
        Me._z_3.ResumeLayout(False)
        Me.s_variable.ResumeLayout(False)
        Me.s_variable.PerformLayout()
        Me.s_protocole.ResumeLayout(False)
        Me.lfse.ResumeLayout(False)
        Me.lfse.PerformLayout()
        Me.FrBascule.ResumeLayout(False)
        CType(Me.v, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
