Partial Class frmdocument
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.tout = New System.Windows.Forms.Panel
		Me.imprimeSansConsentement = New System.Windows.Forms.Button
		Me.lblConsentement = New System.Windows.Forms.Label
		Me.DatePrescription = New System.Windows.Forms.TextBox
		Me.Ldateprescription = New System.Windows.Forms.Label
		Me.ascenseur = New System.Windows.Forms.VScrollBar
		Me.feuille = New System.Windows.Forms.PictureBox
		Me.t_aide = New System.Windows.Forms.PictureBox
		Me.memo = New System.Windows.Forms.TextBox
		Me.tnom = New System.Windows.Forms.TextBox
		Me._zz_0 = New System.Windows.Forms.Panel
		Me.ordo_anc = New ColoredCombobox
		Me.ordo_standard = New System.Windows.Forms.ComboBox
		Me._zz_2 = New System.Windows.Forms.Panel
		Me.clasthe01 = New System.Windows.Forms.ComboBox
		Me.tclasse = New System.Windows.Forms.TextBox
		Me.anteriorite = New System.Windows.Forms.Button
		Me._recherche_1 = New System.Windows.Forms.RadioButton
		Me._recherche_0 = New System.Windows.Forms.RadioButton
		Me.pmesure = New System.Windows.Forms.PictureBox
		Me.optimise = New System.Windows.Forms.Button
		Me.enregistre = New System.Windows.Forms.Button
		Me.retour = New System.Windows.Forms.Button
		Me.imprime = New System.Windows.Forms.Button
		Me.annule = New System.Windows.Forms.Button
		Me.efface = New System.Windows.Forms.Button
		Me.renouvele_ordo = New System.Windows.Forms.Button
		Me._hr_0 = New System.Windows.Forms.CheckBox
		Me._hr_1 = New System.Windows.Forms.CheckBox
		Me.standard = New System.Windows.Forms.CheckBox
		Me.chronique = New System.Windows.Forms.CheckBox
		Me.TMessage = New System.Windows.Forms.TextBox
		Me.frame_poso = New System.Windows.Forms.Panel
		Me.cbHN = New System.Windows.Forms.CheckBox()
		Me.NS = New System.Windows.Forms.CheckBox
		Me.tpat = New System.Windows.Forms.TextBox
		Me.TDosage = New System.Windows.Forms.TextBox
		Me.nposo = New System.Windows.Forms.TextBox
		Me.nb_boite = New System.Windows.Forms.TextBox
		Me.duree_poso = New System.Windows.Forms.ComboBox
		Me.frequence_poso = New System.Windows.Forms.ComboBox
		Me.unite_poso = New System.Windows.Forms.ComboBox
		Me.nb_duree_poso = New System.Windows.Forms.TextBox
		Me.nb_frequence_poso = New System.Windows.Forms.TextBox
		Me.nb_unite_poso = New System.Windows.Forms.TextBox
		Me.cposo = New System.Windows.Forms.ComboBox
		Me.tmed = New System.Windows.Forms.TextBox
		Me.informations = New System.Windows.Forms.Button
		Me.renouvele_poso = New System.Windows.Forms.Button
		Me.chainage = New System.Windows.Forms.Button
		Me.enr_poso = New System.Windows.Forms.Button
		Me.nr = New System.Windows.Forms.CheckBox
		Me.tcontexte = New System.Windows.Forms.TextBox
		Me.LDosage = New System.Windows.Forms.Label
		Me.label_liste = New System.Windows.Forms.Label
		Me.label_boite = New System.Windows.Forms.Label
		Me.lnom = New System.Windows.Forms.ListBox
		Me.cbConsentement = New System.Windows.Forms.CheckBox
		Me.cbEpresc = New System.Windows.Forms.CheckBox
		Me.cbDMP = New System.Windows.Forms.CheckBox
		Me.Timer1 = New System.Windows.Forms.Timer(components)
		Me.Administration = New System.Windows.Forms.Button
		Me.btMsSante = New System.Windows.Forms.Button
		Me.tout.SuspendLayout()
		CType(Me.feuille, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._zz_0.SuspendLayout()
		Me._zz_2.SuspendLayout()
		CType(Me.pmesure, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.frame_poso.SuspendLayout()
		Me.SuspendLayout()
		'
		'tout
		'
		Me.tout.BackColor = System.Drawing.SystemColors.Control
		Me.tout.Controls.Add(Me.btMsSante)
		Me.tout.Controls.Add(Me.imprimeSansConsentement)
		Me.tout.Controls.Add(Me.lblConsentement)
		Me.tout.Controls.Add(Me.DatePrescription)
		Me.tout.Controls.Add(Me.Ldateprescription)
		Me.tout.Controls.Add(Me.ascenseur)
		Me.tout.Controls.Add(Me.feuille)
		Me.tout.Controls.Add(Me.t_aide)
		Me.tout.Controls.Add(Me.memo)
		Me.tout.Controls.Add(Me.tnom)
		Me.tout.Controls.Add(Me._zz_0)
		Me.tout.Controls.Add(Me._zz_2)
		Me.tout.Controls.Add(Me.pmesure)
		Me.tout.Controls.Add(Me.optimise)
		Me.tout.Controls.Add(Me.enregistre)
		Me.tout.Controls.Add(Me.retour)
		Me.tout.Controls.Add(Me.imprime)
		Me.tout.Controls.Add(Me.annule)
		Me.tout.Controls.Add(Me.efface)
		Me.tout.Controls.Add(Me.renouvele_ordo)
		Me.tout.Controls.Add(Me._hr_0)
		Me.tout.Controls.Add(Me._hr_1)
		Me.tout.Controls.Add(Me.standard)
		Me.tout.Controls.Add(Me.chronique)
		Me.tout.Controls.Add(Me.TMessage)
		Me.tout.Controls.Add(Me.frame_poso)
		Me.tout.Controls.Add(Me.lnom)
		Me.tout.Controls.Add(Me.cbConsentement)
		Me.tout.Controls.Add(Me.cbEpresc)
		Me.tout.Controls.Add(Me.cbDMP)
		Me.tout.Location = New System.Drawing.Point(28, 12)
		Me.tout.Name = "tout"
		Me.tout.Size = New System.Drawing.Size(767, 480)
		Me.tout.TabIndex = 47
		'
		'imprimeSansConsentement
		'
		Me.imprimeSansConsentement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.imprimeSansConsentement.Location = New System.Drawing.Point(559, 443)
		Me.imprimeSansConsentement.Name = "imprimeSansConsentement"
		Me.imprimeSansConsentement.Size = New System.Drawing.Size(72, 35)
		Me.imprimeSansConsentement.TabIndex = 102
		Me.imprimeSansConsentement.Text = "Imprimer Sans" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Consentement"
		'
		'lblConsentement
		'
		Me.lblConsentement.AutoSize = True
		Me.lblConsentement.Font = New System.Drawing.Font("Microsoft Sans Serif", 5.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblConsentement.Location = New System.Drawing.Point(8, 0)
		Me.lblConsentement.Name = "lblConsentement"
		Me.lblConsentement.Size = New System.Drawing.Size(528, 7)
		Me.lblConsentement.TabIndex = 101
		Me.lblConsentement.Text = "Mon  patient ou et  le  ou  les  titulaire(s) de l’autorité parentale a (ont) acce" & _
			"pté que je puisse consulter ce qui a été délivré ou exécuté sur la présente pres" & _
			"cription."
		Me.lblConsentement.Visible = False
		'
		'DatePrescription
		'
		Me.DatePrescription.AcceptsReturn = True
		Me.DatePrescription.BackColor = System.Drawing.SystemColors.Window
		Me.DatePrescription.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.DatePrescription.ForeColor = System.Drawing.SystemColors.WindowText
		Me.DatePrescription.Location = New System.Drawing.Point(279, 418)
		Me.DatePrescription.MaxLength = 0
		Me.DatePrescription.Name = "DatePrescription"
		Me.DatePrescription.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.DatePrescription.Size = New System.Drawing.Size(76, 20)
		Me.DatePrescription.TabIndex = 83
		'
		'Ldateprescription
		'
		Me.Ldateprescription.AutoSize = True
		Me.Ldateprescription.BackColor = System.Drawing.SystemColors.Control
		Me.Ldateprescription.Cursor = System.Windows.Forms.Cursors.Default
		Me.Ldateprescription.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Ldateprescription.Location = New System.Drawing.Point(148, 420)
		Me.Ldateprescription.Name = "Ldateprescription"
		Me.Ldateprescription.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Ldateprescription.Size = New System.Drawing.Size(119, 13)
		Me.Ldateprescription.TabIndex = 84
		Me.Ldateprescription.Text = "Date de la prescription :"
		'
		'ascenseur
		'
		Me.ascenseur.Cursor = System.Windows.Forms.Cursors.Default
		Me.ascenseur.Enabled = False
		Me.ascenseur.LargeChange = 1
		Me.ascenseur.Location = New System.Drawing.Point(387, 40)
		Me.ascenseur.Maximum = 32767
		Me.ascenseur.Name = "ascenseur"
		Me.ascenseur.Size = New System.Drawing.Size(17, 341)
		Me.ascenseur.TabIndex = 49
		Me.ascenseur.TabStop = True
		'
		'feuille
		'
		Me.feuille.BackColor = System.Drawing.Color.White
		Me.feuille.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.feuille.Cursor = System.Windows.Forms.Cursors.Default
		Me.feuille.ForeColor = System.Drawing.SystemColors.ControlText
		Me.feuille.Location = New System.Drawing.Point(16, 40)
		Me.feuille.Name = "feuille"
		Me.feuille.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.feuille.Size = New System.Drawing.Size(371, 339)
		Me.feuille.TabIndex = 48
		Me.feuille.TabStop = False
		'
		't_aide
		'
		Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
		Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.t_aide.Location = New System.Drawing.Point(82, 80)
		Me.t_aide.Name = "t_aide"
		Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.t_aide.Size = New System.Drawing.Size(111, 57)
		Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.t_aide.TabIndex = 44
		Me.t_aide.TabStop = False
		Me.t_aide.Visible = False
		'
		'memo
		'
		Me.memo.AcceptsReturn = True
		Me.memo.BackColor = System.Drawing.SystemColors.Window
		Me.memo.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.memo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.memo.Location = New System.Drawing.Point(10, 390)
		Me.memo.MaxLength = 0
		Me.memo.Multiline = True
		Me.memo.Name = "memo"
		Me.memo.ReadOnly = True
		Me.memo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.memo.Size = New System.Drawing.Size(133, 49)
		Me.memo.TabIndex = 41
		'
		'tnom
		'
		Me.tnom.AcceptsReturn = True
		Me.tnom.BackColor = System.Drawing.SystemColors.Window
		Me.tnom.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tnom.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tnom.Location = New System.Drawing.Point(415, 134)
		Me.tnom.MaxLength = 0
		Me.tnom.Name = "tnom"
		Me.tnom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tnom.Size = New System.Drawing.Size(344, 20)
		Me.tnom.TabIndex = 0
		'
		'_zz_0
		'
		Me._zz_0.BackColor = System.Drawing.SystemColors.Control
		Me._zz_0.Controls.Add(Me.ordo_anc)
		Me._zz_0.Controls.Add(Me.ordo_standard)
		Me._zz_0.Location = New System.Drawing.Point(8, 3)
		Me._zz_0.Name = "_zz_0"
		Me._zz_0.Size = New System.Drawing.Size(401, 383)
		Me._zz_0.TabIndex = 35
		'
		'ordo_anc
		'
		Me.ordo_anc.BackColor = System.Drawing.Color.White
		Me.ordo_anc.Cursor = System.Windows.Forms.Cursors.Default
		Me.ordo_anc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
		Me.ordo_anc.ForeColor = System.Drawing.Color.Black
		Me.ordo_anc.Location = New System.Drawing.Point(10, 10)
		Me.ordo_anc.Name = "ordo_anc"
		Me.ordo_anc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ordo_anc.Size = New System.Drawing.Size(187, 21)
		Me.ordo_anc.TabIndex = 23
		Me.ordo_anc.Text = "Anciennes prescriptions"
		'
		'ordo_standard
		'
		Me.ordo_standard.BackColor = System.Drawing.Color.White
		Me.ordo_standard.Cursor = System.Windows.Forms.Cursors.Default
		Me.ordo_standard.ForeColor = System.Drawing.Color.Black
		Me.ordo_standard.Location = New System.Drawing.Point(208, 11)
		Me.ordo_standard.Name = "ordo_standard"
		Me.ordo_standard.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ordo_standard.Size = New System.Drawing.Size(187, 21)
		Me.ordo_standard.Sorted = True
		Me.ordo_standard.TabIndex = 24
		Me.ordo_standard.Text = "Prescriptions standards"
		'
		'_zz_2
		'
		Me._zz_2.Controls.Add(Me.clasthe01)
		Me._zz_2.Controls.Add(Me.tclasse)
		Me._zz_2.Controls.Add(Me.anteriorite)
		Me._zz_2.Controls.Add(Me._recherche_1)
		Me._zz_2.Controls.Add(Me._recherche_0)
		Me._zz_2.Location = New System.Drawing.Point(415, 3)
		Me._zz_2.Name = "_zz_2"
		Me._zz_2.Size = New System.Drawing.Size(343, 127)
		Me._zz_2.TabIndex = 34
		'
		'clasthe01
		'
		Me.clasthe01.BackColor = System.Drawing.Color.White
		Me.clasthe01.Cursor = System.Windows.Forms.Cursors.Default
		Me.clasthe01.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.clasthe01.Enabled = False
		Me.clasthe01.ForeColor = System.Drawing.Color.Black
		Me.clasthe01.Location = New System.Drawing.Point(8, 28)
		Me.clasthe01.Name = "clasthe01"
		Me.clasthe01.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.clasthe01.Size = New System.Drawing.Size(327, 21)
		Me.clasthe01.TabIndex = 27
		'
		'tclasse
		'
		Me.tclasse.AcceptsReturn = True
		Me.tclasse.BackColor = System.Drawing.SystemColors.Window
		Me.tclasse.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tclasse.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tclasse.Location = New System.Drawing.Point(8, 26)
		Me.tclasse.MaxLength = 0
		Me.tclasse.Multiline = True
		Me.tclasse.Name = "tclasse"
		Me.tclasse.ReadOnly = True
		Me.tclasse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tclasse.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.tclasse.Size = New System.Drawing.Size(329, 95)
		Me.tclasse.TabIndex = 46
		Me.tclasse.Text = "Text1"
		Me.tclasse.Visible = False
		'
		'anteriorite
		'
		Me.anteriorite.Location = New System.Drawing.Point(92, 68)
		Me.anteriorite.Name = "anteriorite"
		Me.anteriorite.Size = New System.Drawing.Size(165, 35)
		Me.anteriorite.TabIndex = 38
		Me.anteriorite.Text = "Antériorité"
		'
		'_recherche_1
		'
		Me._recherche_1.Location = New System.Drawing.Point(178, 8)
		Me._recherche_1.Name = "_recherche_1"
		Me._recherche_1.Size = New System.Drawing.Size(149, 17)
		Me._recherche_1.TabIndex = 26
		Me._recherche_1.Text = "Recherche par classe"
		'
		'_recherche_0
		'
		Me._recherche_0.Location = New System.Drawing.Point(8, 8)
		Me._recherche_0.Name = "_recherche_0"
		Me._recherche_0.Size = New System.Drawing.Size(167, 17)
		Me._recherche_0.TabIndex = 25
		Me._recherche_0.Text = "Recherche par nom"
		'
		'pmesure
		'
		Me.pmesure.BackColor = System.Drawing.SystemColors.Window
		Me.pmesure.Cursor = System.Windows.Forms.Cursors.Default
		Me.pmesure.ForeColor = System.Drawing.SystemColors.WindowText
		Me.pmesure.Location = New System.Drawing.Point(0, 0)
		Me.pmesure.Name = "pmesure"
		Me.pmesure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.pmesure.Size = New System.Drawing.Size(41, 19)
		Me.pmesure.TabIndex = 40
		Me.pmesure.TabStop = False
		Me.pmesure.Visible = False
		'
		'optimise
		'
		Me.optimise.Location = New System.Drawing.Point(138, 443)
		Me.optimise.Name = "optimise"
		Me.optimise.Size = New System.Drawing.Size(113, 28)
		Me.optimise.TabIndex = 29
		Me.optimise.Text = "Optimiser"
		'
		'enregistre
		'
		Me.enregistre.Location = New System.Drawing.Point(265, 443)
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
		Me.imprime.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.imprime.Location = New System.Drawing.Point(484, 444)
		Me.imprime.Name = "imprime"
		Me.imprime.Size = New System.Drawing.Size(72, 35)
		Me.imprime.TabIndex = 32
		Me.imprime.Text = "Imprimer Avec" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Consentement"
		'
		'annule
		'
		Me.annule.Location = New System.Drawing.Point(10, 444)
		Me.annule.Name = "annule"
		Me.annule.Size = New System.Drawing.Size(113, 28)
		Me.annule.TabIndex = 28
		Me.annule.Text = "Annuler"
		'
		'efface
		'
		Me.efface.Location = New System.Drawing.Point(390, 444)
		Me.efface.Name = "efface"
		Me.efface.Size = New System.Drawing.Size(67, 28)
		Me.efface.TabIndex = 31
		Me.efface.Text = "Effacer"
		'
		'renouvele_ordo
		'
		Me.renouvele_ordo.Location = New System.Drawing.Point(285, 401)
		Me.renouvele_ordo.Name = "renouvele_ordo"
		Me.renouvele_ordo.Size = New System.Drawing.Size(120, 15)
		Me.renouvele_ordo.TabIndex = 22
		Me.renouvele_ordo.Text = "Renouveler Ordo."
		'
		'_hr_0
		'
		Me._hr_0.Location = New System.Drawing.Point(372, 392)
		Me._hr_0.Name = "_hr_0"
		Me._hr_0.Size = New System.Drawing.Size(29, 17)
		Me._hr_0.TabIndex = 43
		Me._hr_0.Visible = False
		'
		'_hr_1
		'
		Me._hr_1.Location = New System.Drawing.Point(318, 392)
		Me._hr_1.Name = "_hr_1"
		Me._hr_1.Size = New System.Drawing.Size(37, 17)
		Me._hr_1.TabIndex = 42
		Me._hr_1.Visible = False
		'
		'standard
		'
		Me.standard.Location = New System.Drawing.Point(219, 387)
		Me.standard.Name = "standard"
		Me.standard.Size = New System.Drawing.Size(60, 17)
		Me.standard.TabIndex = 21
		Me.standard.Text = "Standard"
		'
		'chronique
		'
		Me.chronique.Location = New System.Drawing.Point(148, 387)
		Me.chronique.Name = "chronique"
		Me.chronique.Size = New System.Drawing.Size(74, 17)
		Me.chronique.TabIndex = 20
		Me.chronique.Text = "Chronique"
		'
		'TMessage
		'
		Me.TMessage.AcceptsReturn = True
		Me.TMessage.BackColor = System.Drawing.SystemColors.Window
		Me.TMessage.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TMessage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.TMessage.Location = New System.Drawing.Point(428, 392)
		Me.TMessage.MaxLength = 0
		Me.TMessage.Multiline = True
		Me.TMessage.Name = "TMessage"
		Me.TMessage.ReadOnly = True
		Me.TMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TMessage.Size = New System.Drawing.Size(310, 53)
		Me.TMessage.TabIndex = 50
		Me.TMessage.Text = "    Liste de médicaments incomplète." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "le nombre d" & _
			"e médicaments est trop important." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Pour avoir la liste complèt" & _
			"e, cliquer sur ce message." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
		Me.TMessage.Visible = False
		'
		'frame_poso
		'
		Me.frame_poso.Controls.Add(Me.cbHN)
		Me.frame_poso.Controls.Add(Me.NS)
		Me.frame_poso.Controls.Add(Me.tpat)
		Me.frame_poso.Controls.Add(Me.TDosage)
		Me.frame_poso.Controls.Add(Me.nposo)
		Me.frame_poso.Controls.Add(Me.nb_boite)
		Me.frame_poso.Controls.Add(Me.duree_poso)
		Me.frame_poso.Controls.Add(Me.frequence_poso)
		Me.frame_poso.Controls.Add(Me.unite_poso)
		Me.frame_poso.Controls.Add(Me.nb_duree_poso)
		Me.frame_poso.Controls.Add(Me.nb_frequence_poso)
		Me.frame_poso.Controls.Add(Me.nb_unite_poso)
		Me.frame_poso.Controls.Add(Me.cposo)
		Me.frame_poso.Controls.Add(Me.tmed)
		Me.frame_poso.Controls.Add(Me.informations)
		Me.frame_poso.Controls.Add(Me.renouvele_poso)
		Me.frame_poso.Controls.Add(Me.chainage)
		Me.frame_poso.Controls.Add(Me.enr_poso)
		Me.frame_poso.Controls.Add(Me.nr)
		Me.frame_poso.Controls.Add(Me.tcontexte)
		Me.frame_poso.Controls.Add(Me.LDosage)
		Me.frame_poso.Controls.Add(Me.label_liste)
		Me.frame_poso.Controls.Add(Me.label_boite)
		Me.frame_poso.Location = New System.Drawing.Point(414, 160)
		Me.frame_poso.Name = "frame_poso"
		Me.frame_poso.Size = New System.Drawing.Size(343, 283)
		Me.frame_poso.TabIndex = 37
		'
		'cbHN
		'
		Me.cbHN.BackColor = System.Drawing.Color.Transparent
		Me.cbHN.Location = New System.Drawing.Point(300, 92)
		Me.cbHN.Name = "cbHN"
		Me.cbHN.Size = New System.Drawing.Size(44, 22)
		Me.cbHN.TabIndex = 53
		Me.cbHN.Text = "HN"
		Me.cbHN.UseVisualStyleBackColor = False
		'
		'NS
		'
		Me.NS.BackColor = System.Drawing.Color.Transparent
		Me.NS.Location = New System.Drawing.Point(300, 70)
		Me.NS.Name = "NS"
		Me.NS.Size = New System.Drawing.Size(44, 22)
		Me.NS.TabIndex = 11
		Me.NS.Text = "NS"
		Me.NS.UseVisualStyleBackColor = False
		'
		'tpat
		'
		Me.tpat.AcceptsReturn = True
		Me.tpat.BackColor = System.Drawing.SystemColors.Window
		Me.tpat.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tpat.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tpat.Location = New System.Drawing.Point(10, 167)
		Me.tpat.MaxLength = 0
		Me.tpat.Multiline = True
		Me.tpat.Name = "tpat"
		Me.tpat.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tpat.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.tpat.Size = New System.Drawing.Size(325, 52)
		Me.tpat.TabIndex = 18
		Me.tpat.Text = "Commentaire pour le patient"
		'
		'TDosage
		'
		Me.TDosage.AcceptsReturn = True
		Me.TDosage.BackColor = System.Drawing.SystemColors.Window
		Me.TDosage.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TDosage.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TDosage.Location = New System.Drawing.Point(268, 21)
		Me.TDosage.MaxLength = 0
		Me.TDosage.Name = "TDosage"
		Me.TDosage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TDosage.Size = New System.Drawing.Size(66, 20)
		Me.TDosage.TabIndex = 51
		Me.TDosage.Text = "Text1"
		'
		'nposo
		'
		Me.nposo.AcceptsReturn = True
		Me.nposo.BackColor = System.Drawing.SystemColors.Window
		Me.nposo.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.nposo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.nposo.Location = New System.Drawing.Point(10, 22)
		Me.nposo.MaxLength = 0
		Me.nposo.Name = "nposo"
		Me.nposo.ReadOnly = True
		Me.nposo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.nposo.Size = New System.Drawing.Size(33, 20)
		Me.nposo.TabIndex = 1
		Me.nposo.Text = "1/5"
		'
		'nb_boite
		'
		Me.nb_boite.AcceptsReturn = True
		Me.nb_boite.BackColor = System.Drawing.SystemColors.Window
		Me.nb_boite.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.nb_boite.ForeColor = System.Drawing.SystemColors.WindowText
		Me.nb_boite.Location = New System.Drawing.Point(192, 48)
		Me.nb_boite.MaxLength = 0
		Me.nb_boite.Name = "nb_boite"
		Me.nb_boite.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.nb_boite.Size = New System.Drawing.Size(25, 20)
		Me.nb_boite.TabIndex = 9
		'
		'duree_poso
		'
		Me.duree_poso.BackColor = System.Drawing.SystemColors.Window
		Me.duree_poso.Cursor = System.Windows.Forms.Cursors.Default
		Me.duree_poso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.duree_poso.ForeColor = System.Drawing.SystemColors.WindowText
		Me.duree_poso.Location = New System.Drawing.Point(70, 92)
		Me.duree_poso.Name = "duree_poso"
		Me.duree_poso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.duree_poso.Size = New System.Drawing.Size(117, 21)
		Me.duree_poso.TabIndex = 8
		'
		'frequence_poso
		'
		Me.frequence_poso.BackColor = System.Drawing.SystemColors.Window
		Me.frequence_poso.Cursor = System.Windows.Forms.Cursors.Default
		Me.frequence_poso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.frequence_poso.ForeColor = System.Drawing.SystemColors.WindowText
		Me.frequence_poso.Location = New System.Drawing.Point(70, 70)
		Me.frequence_poso.Name = "frequence_poso"
		Me.frequence_poso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.frequence_poso.Size = New System.Drawing.Size(117, 21)
		Me.frequence_poso.TabIndex = 6
		'
		'unite_poso
		'
		Me.unite_poso.BackColor = System.Drawing.SystemColors.Window
		Me.unite_poso.Cursor = System.Windows.Forms.Cursors.Default
		Me.unite_poso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.unite_poso.ForeColor = System.Drawing.SystemColors.WindowText
		Me.unite_poso.Location = New System.Drawing.Point(70, 48)
		Me.unite_poso.Name = "unite_poso"
		Me.unite_poso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.unite_poso.Size = New System.Drawing.Size(117, 21)
		Me.unite_poso.TabIndex = 4
		'
		'nb_duree_poso
		'
		Me.nb_duree_poso.AcceptsReturn = True
		Me.nb_duree_poso.BackColor = System.Drawing.SystemColors.Window
		Me.nb_duree_poso.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.nb_duree_poso.ForeColor = System.Drawing.SystemColors.WindowText
		Me.nb_duree_poso.Location = New System.Drawing.Point(11, 92)
		Me.nb_duree_poso.MaxLength = 0
		Me.nb_duree_poso.Name = "nb_duree_poso"
		Me.nb_duree_poso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.nb_duree_poso.Size = New System.Drawing.Size(54, 20)
		Me.nb_duree_poso.TabIndex = 7
		'
		'nb_frequence_poso
		'
		Me.nb_frequence_poso.AcceptsReturn = True
		Me.nb_frequence_poso.BackColor = System.Drawing.SystemColors.Window
		Me.nb_frequence_poso.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.nb_frequence_poso.ForeColor = System.Drawing.SystemColors.WindowText
		Me.nb_frequence_poso.Location = New System.Drawing.Point(11, 70)
		Me.nb_frequence_poso.MaxLength = 0
		Me.nb_frequence_poso.Name = "nb_frequence_poso"
		Me.nb_frequence_poso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.nb_frequence_poso.Size = New System.Drawing.Size(54, 20)
		Me.nb_frequence_poso.TabIndex = 5
		'
		'nb_unite_poso
		'
		Me.nb_unite_poso.AcceptsReturn = True
		Me.nb_unite_poso.BackColor = System.Drawing.SystemColors.Window
		Me.nb_unite_poso.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.nb_unite_poso.ForeColor = System.Drawing.SystemColors.WindowText
		Me.nb_unite_poso.Location = New System.Drawing.Point(11, 48)
		Me.nb_unite_poso.MaxLength = 0
		Me.nb_unite_poso.Name = "nb_unite_poso"
		Me.nb_unite_poso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.nb_unite_poso.Size = New System.Drawing.Size(54, 20)
		Me.nb_unite_poso.TabIndex = 3
		Me.nb_unite_poso.Text = "123456"
		'
		'cposo
		'
		Me.cposo.BackColor = System.Drawing.SystemColors.Window
		Me.cposo.Cursor = System.Windows.Forms.Cursors.Default
		Me.cposo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cposo.Location = New System.Drawing.Point(48, 22)
		Me.cposo.Name = "cposo"
		Me.cposo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cposo.Size = New System.Drawing.Size(214, 21)
		Me.cposo.TabIndex = 2
		Me.cposo.Text = "cposo"
		'
		'tmed
		'
		Me.tmed.AcceptsReturn = True
		Me.tmed.BackColor = System.Drawing.SystemColors.Window
		Me.tmed.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tmed.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tmed.Location = New System.Drawing.Point(10, 223)
		Me.tmed.MaxLength = 0
		Me.tmed.Multiline = True
		Me.tmed.Name = "tmed"
		Me.tmed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tmed.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.tmed.Size = New System.Drawing.Size(325, 52)
		Me.tmed.TabIndex = 19
		Me.tmed.Text = "Informations pour le médecin"
		'
		'informations
		'
		Me.informations.Location = New System.Drawing.Point(184, 118)
		Me.informations.Name = "informations"
		Me.informations.Size = New System.Drawing.Size(133, 20)
		Me.informations.TabIndex = 14
		Me.informations.Text = "Informations"
		'
		'renouvele_poso
		'
		Me.renouvele_poso.Location = New System.Drawing.Point(184, 144)
		Me.renouvele_poso.Name = "renouvele_poso"
		Me.renouvele_poso.Size = New System.Drawing.Size(133, 20)
		Me.renouvele_poso.TabIndex = 16
		'
		'chainage
		'
		Me.chainage.Location = New System.Drawing.Point(24, 118)
		Me.chainage.Name = "chainage"
		Me.chainage.Size = New System.Drawing.Size(133, 20)
		Me.chainage.TabIndex = 13
		Me.chainage.Text = "Chainage"
		'
		'enr_poso
		'
		Me.enr_poso.Location = New System.Drawing.Point(24, 144)
		Me.enr_poso.Name = "enr_poso"
		Me.enr_poso.Size = New System.Drawing.Size(133, 20)
		Me.enr_poso.TabIndex = 15
		'
		'nr
		'
		Me.nr.BackColor = System.Drawing.Color.Transparent
		Me.nr.Location = New System.Drawing.Point(300, 47)
		Me.nr.Name = "nr"
		Me.nr.Size = New System.Drawing.Size(44, 22)
		Me.nr.TabIndex = 10
		Me.nr.Text = "NR"
		Me.nr.UseVisualStyleBackColor = False
		'
		'tcontexte
		'
		Me.tcontexte.AcceptsReturn = True
		Me.tcontexte.BackColor = System.Drawing.SystemColors.Window
		Me.tcontexte.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tcontexte.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tcontexte.Location = New System.Drawing.Point(11, 48)
		Me.tcontexte.MaxLength = 0
		Me.tcontexte.Multiline = True
		Me.tcontexte.Name = "tcontexte"
		Me.tcontexte.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tcontexte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.tcontexte.Size = New System.Drawing.Size(325, 71)
		Me.tcontexte.TabIndex = 17
		'
		'LDosage
		'
		Me.LDosage.AutoSize = True
		Me.LDosage.BackColor = System.Drawing.SystemColors.Control
		Me.LDosage.Cursor = System.Windows.Forms.Cursors.Default
		Me.LDosage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.LDosage.Location = New System.Drawing.Point(272, 9)
		Me.LDosage.Name = "LDosage"
		Me.LDosage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LDosage.Size = New System.Drawing.Size(65, 13)
		Me.LDosage.TabIndex = 52
		Me.LDosage.Text = "Dosage DCI"
		'
		'label_liste
		'
		Me.label_liste.BackColor = System.Drawing.Color.White
		Me.label_liste.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.label_liste.Cursor = System.Windows.Forms.Cursors.Default
		Me.label_liste.ForeColor = System.Drawing.SystemColors.ControlText
		Me.label_liste.Location = New System.Drawing.Point(192, 70)
		Me.label_liste.Name = "label_liste"
		Me.label_liste.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.label_liste.Size = New System.Drawing.Size(140, 42)
		Me.label_liste.TabIndex = 12
		'
		'label_boite
		'
		Me.label_boite.BackColor = System.Drawing.Color.Transparent
		Me.label_boite.Cursor = System.Windows.Forms.Cursors.Default
		Me.label_boite.ForeColor = System.Drawing.SystemColors.WindowText
		Me.label_boite.Location = New System.Drawing.Point(222, 51)
		Me.label_boite.Name = "label_boite"
		Me.label_boite.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.label_boite.Size = New System.Drawing.Size(55, 13)
		Me.label_boite.TabIndex = 36
		Me.label_boite.Text = "Boites"
		'
		'lnom
		'
		Me.lnom.BackColor = System.Drawing.SystemColors.Window
		Me.lnom.Cursor = System.Windows.Forms.Cursors.Default
		Me.lnom.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lnom.Location = New System.Drawing.Point(415, 158)
		Me.lnom.Name = "lnom"
		Me.lnom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lnom.Size = New System.Drawing.Size(343, 277)
		Me.lnom.TabIndex = 39
		'
		'cbConsentement
		'
		Me.cbConsentement.Checked = True
		Me.cbConsentement.CheckState = System.Windows.Forms.CheckState.Checked
		Me.cbConsentement.Location = New System.Drawing.Point(148, 405)
		Me.cbConsentement.Name = "cbConsentement"
		Me.cbConsentement.Size = New System.Drawing.Size(110, 17)
		Me.cbConsentement.TabIndex = 101
		Me.cbConsentement.Text = "Consentement"
		Me.cbConsentement.Visible = False
		'
		'cbEpresc
		'
		Me.cbEpresc.Checked = True
		Me.cbEpresc.CheckState = System.Windows.Forms.CheckState.Checked
		Me.cbEpresc.Location = New System.Drawing.Point(282, 385)
		Me.cbEpresc.Name = "cbEpresc"
		Me.cbEpresc.Size = New System.Drawing.Size(80, 17)
		Me.cbEpresc.TabIndex = 99
		Me.cbEpresc.Text = "ePrescription"
		Me.cbEpresc.Visible = False
		'
		'cbDMP
		'
		Me.cbDMP.Checked = True
		Me.cbDMP.CheckState = System.Windows.Forms.CheckState.Checked
		Me.cbDMP.Location = New System.Drawing.Point(361, 385)
		Me.cbDMP.Name = "cbDMP"
		Me.cbDMP.Size = New System.Drawing.Size(50, 17)
		Me.cbDMP.TabIndex = 100
		Me.cbDMP.Text = "DMP"
		Me.cbDMP.Visible = False
		'
		'Timer1
		'
		Me.Timer1.Interval = 500
		'
		'Administration
		'
		Me.Administration.Location = New System.Drawing.Point(689, -1)
		Me.Administration.Name = "Administration"
		Me.Administration.Size = New System.Drawing.Size(80, 20)
		Me.Administration.TabIndex = 85
		Me.Administration.Text = "Administration"
		Me.Administration.Visible = False
		'
		'btMsSante
		'
		Me.btMsSante.BackColor = System.Drawing.Color.White
		Me.btMsSante.FlatAppearance.BorderColor = System.Drawing.Color.Yellow
		Me.btMsSante.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.btMsSante.ForeColor = System.Drawing.Color.Black
		Me.btMsSante.Image = Global.Teltarex.My.Resources.Resources.paperplane_78358
		Me.btMsSante.Location = New System.Drawing.Point(381, 418)
		Me.btMsSante.Name = "btMsSante"
		Me.btMsSante.Size = New System.Drawing.Size(24, 24)
		Me.btMsSante.TabIndex = 104
		Me.btMsSante.UseVisualStyleBackColor = False
		Me.btMsSante.Visible = False
		'
		'frmdocument
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(908, 567)
		Me.ControlBox = False
		Me.protection = New Teltarex.protectionbouton()
		Me.protection.Location = New System.Drawing.Point(650, 0)
		Me.protection.Name = "protection"
		Me.protection.Size = New System.Drawing.Size(33, 25)
		Me.Controls.Add(Me.protection)
		Me.Controls.Add(Me.tout)
		Me.Controls.Add(Me.Administration)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(4, 92)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmdocument"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "Prescriptions"
		Me.tout.ResumeLayout(False)
		Me.tout.PerformLayout()
		CType(Me.feuille, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
		Me._zz_0.ResumeLayout(False)
		Me._zz_2.ResumeLayout(False)
		Me._zz_2.PerformLayout()
		CType(Me.pmesure, System.ComponentModel.ISupportInitialize).EndInit()
		Me.frame_poso.ResumeLayout(False)
		Me.frame_poso.PerformLayout()
		Me.ResumeLayout(False)
	End Sub
#End Region 
End Class
