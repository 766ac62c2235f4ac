Partial Class FrmOrdonnance
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmOrdonnance))
        Me.Tout = New System.Windows.Forms.GroupBox()
        Me.btAutre = New System.Windows.Forms.Button()
        Me.btGenerique = New System.Windows.Forms.Button()
        Me.btMsSante = New System.Windows.Forms.Button()
        Me.btPharmacie = New System.Windows.Forms.Button()
        Me.ProgressMaj = New ZenveLio.ProgressBarText()
        Me.cbConsentement = New System.Windows.Forms.CheckBox()
        Me.cbDMP = New System.Windows.Forms.CheckBox()
        Me.cbEpresc = New System.Windows.Forms.CheckBox()
        Me.BOptimiser = New System.Windows.Forms.Button()
        Me.SSCodeCouleur = New System.Windows.Forms.GroupBox()
        Me.TCodeCouleur = New System.Windows.Forms.RichTextBox()
        Me.BListeAtc = New System.Windows.Forms.Button()
        Me.TOrdoEnV8 = New System.Windows.Forms.TextBox()
        Me.FOption = New System.Windows.Forms.GroupBox()
        Me.cbSansEntete = New System.Windows.Forms.CheckBox()
        Me.SSRetire = New System.Windows.Forms.CheckBox()
        Me._SSubstitution_1 = New System.Windows.Forms.CheckBox()
        Me.SSHopital = New System.Windows.Forms.CheckBox()
        Me._SSubstitution_0 = New System.Windows.Forms.CheckBox()
        Me.DatePrescription = New System.Windows.Forms.TextBox()
        Me.FClasseSemp = New System.Windows.Forms.GroupBox()
        Me._SSClasseSemp_0 = New System.Windows.Forms.CheckBox()
        Me._SSClasseSemp_1 = New System.Windows.Forms.CheckBox()
        Me._SSClasseSemp_2 = New System.Windows.Forms.CheckBox()
        Me._SSClasseSemp_3 = New System.Windows.Forms.CheckBox()
        Me._SSClasseSemp_4 = New System.Windows.Forms.CheckBox()
        Me._SSClasseSemp_5 = New System.Windows.Forms.CheckBox()
        Me._SSClasseSemp_6 = New System.Windows.Forms.CheckBox()
        Me.TNom = New System.Windows.Forms.TextBox()
        Me.FPrescription = New System.Windows.Forms.GroupBox()
        Me._SSResultat_0 = New System.Windows.Forms.RadioButton()
        Me._SSResultat_1 = New System.Windows.Forms.RadioButton()
        Me._SSResultat_2 = New System.Windows.Forms.RadioButton()
        Me._SSResultat_3 = New System.Windows.Forms.RadioButton()
        Me.FTri = New System.Windows.Forms.GroupBox()
        Me._SSTri_0 = New System.Windows.Forms.RadioButton()
        Me._SSTri_1 = New System.Windows.Forms.RadioButton()
        Me.FRecherche = New System.Windows.Forms.GroupBox()
        Me._SSRecherche_0 = New System.Windows.Forms.RadioButton()
        Me._SSRecherche_1 = New System.Windows.Forms.RadioButton()
        Me._SSRecherche_2 = New System.Windows.Forms.RadioButton()
        Me._SSRecherche_3 = New System.Windows.Forms.RadioButton()
        Me.t_aide = New System.Windows.Forms.PictureBox()
        Me.memo = New System.Windows.Forms.TextBox()
        Me.BEnregistrer = New System.Windows.Forms.Button()
        Me.BRetour = New System.Windows.Forms.Button()
        Me.BImprimer = New System.Windows.Forms.Button()
        Me.BImprimerSansConsentement = New System.Windows.Forms.Button()
        Me.BAnnuler = New System.Windows.Forms.Button()
        Me.BAlerte = New System.Windows.Forms.Button()
        Me.BSupprimer = New System.Windows.Forms.Button()
        Me.BRenouvelementOrdo = New System.Windows.Forms.Button()
        Me.BRmo = New System.Windows.Forms.Button()
        Me._zz_0 = New System.Windows.Forms.Panel()
        Me.lblConsentement = New System.Windows.Forms.Label()
        Me.COrdoAnc = New ColoredCombobox()
        Me.COrdoStandard = New System.Windows.Forms.ComboBox()
        Me.Feuille = New System.Windows.Forms.PictureBox()
        Me.ascenseur = New System.Windows.Forms.VScrollBar()
        Me.FlgAutreMedecin = New System.Windows.Forms.CheckBox()
        Me.BEnCours = New System.Windows.Forms.Button()
        Me.FlgAncien = New System.Windows.Forms.CheckBox()
        Me.BDecale4_3 = New System.Windows.Forms.Button()
        Me.BDupliquer = New System.Windows.Forms.Button()
        Me.FNom = New System.Windows.Forms.GroupBox()
        Me.lnom = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LRubrique = New System.Windows.Forms.ListBox()
        Me.FClasse = New System.Windows.Forms.GroupBox()
        Me._CClasse_4 = New System.Windows.Forms.ComboBox()
        Me._CClasse_3 = New System.Windows.Forms.ComboBox()
        Me._CClasse_2 = New System.Windows.Forms.ComboBox()
        Me._CClasse_1 = New System.Windows.Forms.ComboBox()
        Me._CClasse_0 = New System.Windows.Forms.ComboBox()
        Me.Ldateprescription = New System.Windows.Forms.Label()
        Me.FPoso = New System.Windows.Forms.GroupBox()
        Me.ComboMentionNS = New System.Windows.Forms.ComboBox()
        Me.ComboMentionsSpeciales = New AdvancedCombobox()
        Me.TPrix = New System.Windows.Forms.TextBox()
        Me.CVoiePoso = New System.Windows.Forms.ComboBox()
        Me.TPoso = New System.Windows.Forms.TextBox()
        Me.TNumPoso = New System.Windows.Forms.TextBox()
        Me.TNbBoite = New System.Windows.Forms.TextBox()
        Me.CDureePoso = New System.Windows.Forms.ComboBox()
        Me.CFrequencePoso = New System.Windows.Forms.ComboBox()
        Me.btFrequence = New System.Windows.Forms.Button()
        Me.CQuantitePoso = New System.Windows.Forms.ComboBox()
        Me.NbDureePoso = New System.Windows.Forms.TextBox()
        Me.NbFrequencePoso = New System.Windows.Forms.TextBox()
        Me.NbUnitePoso = New System.Windows.Forms.TextBox()
        Me.CPosologie = New System.Windows.Forms.ComboBox()
        Me.TCommentairePat = New System.Windows.Forms.TextBox()
        Me.TCommentaireMed = New System.Windows.Forms.TextBox()
        Me.FlgNs = New System.Windows.Forms.CheckBox()
        Me.FlgLie = New System.Windows.Forms.CheckBox()
        Me.FlgSuivant = New System.Windows.Forms.CheckBox()
        Me.FlgNr = New System.Windows.Forms.CheckBox()
        Me.BInformation = New System.Windows.Forms.Button()
        Me.BrenouvelementPoso = New System.Windows.Forms.Button()
        Me.BChainage = New System.Windows.Forms.Button()
        Me.BEnregistrePoso = New System.Windows.Forms.Button()
        Me.TDosage = New System.Windows.Forms.TextBox()
        Me.LParVoie = New System.Windows.Forms.Label()
        Me.LDosage = New System.Windows.Forms.Label()
        Me.label_boite = New System.Windows.Forms.Label()
        Me.btDetails = New System.Windows.Forms.Button()
        Me.FlgStandard = New System.Windows.Forms.CheckBox()
        Me.FlgChronique = New System.Windows.Forms.CheckBox()
        Me.FlgToutesLesAlertes = New System.Windows.Forms.CheckBox()
        Me.LMessage = New System.Windows.Forms.Panel()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.TMessage = New System.Windows.Forms.Label()
        Me.PrintDlg = New System.Windows.Forms.PrintDialog()
        Me.PrintDoc = New System.Drawing.Printing.PrintDocument()
        Me.Administration = New System.Windows.Forms.Button()
        Me.pmesure = New System.Windows.Forms.PictureBox()
        Me.protection = New Teltarex.protectionbouton()
        Me.Tout.SuspendLayout()
        Me.SSCodeCouleur.SuspendLayout()
        Me.FOption.SuspendLayout()
        Me.FClasseSemp.SuspendLayout()
        Me.FPrescription.SuspendLayout()
        Me.FTri.SuspendLayout()
        Me.FRecherche.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._zz_0.SuspendLayout()
        CType(Me.Feuille, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FNom.SuspendLayout()
        Me.FClasse.SuspendLayout()
        Me.FPoso.SuspendLayout()
        Me.LMessage.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pmesure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Tout
        '
        Me.Tout.BackColor = System.Drawing.SystemColors.Control
        Me.Tout.Controls.Add(Me.btAutre)
        Me.Tout.Controls.Add(Me.btGenerique)
        Me.Tout.Controls.Add(Me.btMsSante)
        Me.Tout.Controls.Add(Me.btPharmacie)
        Me.Tout.Controls.Add(Me.ProgressMaj)
        Me.Tout.Controls.Add(Me.cbConsentement)
        Me.Tout.Controls.Add(Me.cbDMP)
        Me.Tout.Controls.Add(Me.cbEpresc)
        Me.Tout.Controls.Add(Me.BOptimiser)
        Me.Tout.Controls.Add(Me.SSCodeCouleur)
        Me.Tout.Controls.Add(Me.BListeAtc)
        Me.Tout.Controls.Add(Me.TOrdoEnV8)
        Me.Tout.Controls.Add(Me.FOption)
        Me.Tout.Controls.Add(Me.DatePrescription)
        Me.Tout.Controls.Add(Me.FClasseSemp)
        Me.Tout.Controls.Add(Me.TNom)
        Me.Tout.Controls.Add(Me.FPrescription)
        Me.Tout.Controls.Add(Me.FTri)
        Me.Tout.Controls.Add(Me.FRecherche)
        Me.Tout.Controls.Add(Me.t_aide)
        Me.Tout.Controls.Add(Me.memo)
        Me.Tout.Controls.Add(Me.BEnregistrer)
        Me.Tout.Controls.Add(Me.BRetour)
        Me.Tout.Controls.Add(Me.BImprimer)
        Me.Tout.Controls.Add(Me.BImprimerSansConsentement)
        Me.Tout.Controls.Add(Me.BAnnuler)
        Me.Tout.Controls.Add(Me.BAlerte)
        Me.Tout.Controls.Add(Me.BSupprimer)
        Me.Tout.Controls.Add(Me.BRenouvelementOrdo)
        Me.Tout.Controls.Add(Me.BRmo)
        Me.Tout.Controls.Add(Me._zz_0)
        Me.Tout.Controls.Add(Me.FlgAutreMedecin)
        Me.Tout.Controls.Add(Me.BEnCours)
        Me.Tout.Controls.Add(Me.FlgAncien)
        Me.Tout.Controls.Add(Me.BDecale4_3)
        Me.Tout.Controls.Add(Me.BDupliquer)
        Me.Tout.Controls.Add(Me.FNom)
        Me.Tout.Controls.Add(Me.FClasse)
        Me.Tout.Controls.Add(Me.Ldateprescription)
        Me.Tout.Controls.Add(Me.FPoso)
        Me.Tout.Controls.Add(Me.FlgStandard)
        Me.Tout.Controls.Add(Me.FlgChronique)
        Me.Tout.Controls.Add(Me.FlgToutesLesAlertes)
        Me.Tout.Location = New System.Drawing.Point(17, 23)
        Me.Tout.Name = "Tout"
        Me.Tout.Size = New System.Drawing.Size(1538, 720)
        Me.Tout.TabIndex = 65
        Me.Tout.TabStop = False
        Me.Tout.Visible = False
        '
        'btAutre
        '
        Me.btAutre.ForeColor = System.Drawing.Color.Maroon
        Me.btAutre.Location = New System.Drawing.Point(683, 577)
        Me.btAutre.Name = "btAutre"
        Me.btAutre.Size = New System.Drawing.Size(22, 19)
        Me.btAutre.TabIndex = 105
        Me.btAutre.Text = "+"
        Me.btAutre.UseVisualStyleBackColor = True
        Me.btAutre.Visible = False
        '
        'btGenerique
        '
        Me.btGenerique.Location = New System.Drawing.Point(1231, 193)
        Me.btGenerique.Name = "btGenerique"
        Me.btGenerique.Size = New System.Drawing.Size(19, 22)
        Me.btGenerique.TabIndex = 104
        Me.btGenerique.Text = "R"
        Me.btGenerique.UseVisualStyleBackColor = True
        Me.btGenerique.Visible = False
        '
        'btMsSante
        '
        Me.btMsSante.BackColor = System.Drawing.Color.White
        Me.btMsSante.FlatAppearance.BorderColor = System.Drawing.Color.Yellow
        Me.btMsSante.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btMsSante.ForeColor = System.Drawing.Color.Black
        Me.btMsSante.Image = Global.Teltarex.My.Resources.Resources.paperplane_78358
        Me.btMsSante.Location = New System.Drawing.Point(709, 570)
        Me.btMsSante.Name = "btMsSante"
        Me.btMsSante.Size = New System.Drawing.Size(24, 24)
        Me.btMsSante.TabIndex = 103
        Me.btMsSante.UseVisualStyleBackColor = False
        Me.btMsSante.Visible = False
        '
        'btPharmacie
        '
        Me.btPharmacie.BackColor = System.Drawing.Color.White
        Me.btPharmacie.FlatAppearance.BorderColor = System.Drawing.Color.Yellow
        Me.btPharmacie.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btPharmacie.ForeColor = System.Drawing.Color.Black
        Me.btPharmacie.Image = Global.Teltarex.My.Resources.Resources.executant_ordo2
        Me.btPharmacie.Location = New System.Drawing.Point(710, 600)
        Me.btPharmacie.Name = "btPharmacie"
        Me.btPharmacie.Size = New System.Drawing.Size(24, 24)
        Me.btPharmacie.TabIndex = 102
        Me.btPharmacie.UseVisualStyleBackColor = False
        Me.btPharmacie.Visible = False
        '
        'ProgressMaj
        '
        Me.ProgressMaj.BackColor = System.Drawing.Color.White
        Me.ProgressMaj.Location = New System.Drawing.Point(6, -5)
        Me.ProgressMaj.Margin = New System.Windows.Forms.Padding(3, 5, 3, 0)
        Me.ProgressMaj.MarqueeAnimationSpeed = 50
        Me.ProgressMaj.Maximum = 1000
        Me.ProgressMaj.Name = "ProgressMaj"
        Me.ProgressMaj.Size = New System.Drawing.Size(1251, 25)
        Me.ProgressMaj.Step = 20
        Me.ProgressMaj.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressMaj.TabIndex = 101
        Me.ProgressMaj.Visible = False
        '
        'cbConsentement
        '
        Me.cbConsentement.Checked = True
        Me.cbConsentement.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbConsentement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbConsentement.Location = New System.Drawing.Point(614, 603)
        Me.cbConsentement.Name = "cbConsentement"
        Me.cbConsentement.Size = New System.Drawing.Size(119, 21)
        Me.cbConsentement.TabIndex = 99
        Me.cbConsentement.Text = "Consentement"
        Me.cbConsentement.Visible = False
        '
        'cbDMP
        '
        Me.cbDMP.Checked = True
        Me.cbDMP.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbDMP.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDMP.Location = New System.Drawing.Point(562, 603)
        Me.cbDMP.Name = "cbDMP"
        Me.cbDMP.Size = New System.Drawing.Size(67, 21)
        Me.cbDMP.TabIndex = 98
        Me.cbDMP.Text = "DMP"
        Me.cbDMP.Visible = False
        '
        'cbEpresc
        '
        Me.cbEpresc.Checked = True
        Me.cbEpresc.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbEpresc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbEpresc.Location = New System.Drawing.Point(461, 603)
        Me.cbEpresc.Name = "cbEpresc"
        Me.cbEpresc.Size = New System.Drawing.Size(108, 21)
        Me.cbEpresc.TabIndex = 97
        Me.cbEpresc.Text = "ePrescription"
        Me.cbEpresc.Visible = False
        '
        'BOptimiser
        '
        Me.BOptimiser.BackColor = System.Drawing.SystemColors.Control
        Me.BOptimiser.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BOptimiser.ForeColor = System.Drawing.Color.Purple
        Me.BOptimiser.Location = New System.Drawing.Point(195, 666)
        Me.BOptimiser.Name = "BOptimiser"
        Me.BOptimiser.Size = New System.Drawing.Size(169, 42)
        Me.BOptimiser.TabIndex = 27
        Me.BOptimiser.UseVisualStyleBackColor = False
        '
        'SSCodeCouleur
        '
        Me.SSCodeCouleur.Controls.Add(Me.TCodeCouleur)
        Me.SSCodeCouleur.ForeColor = System.Drawing.Color.Maroon
        Me.SSCodeCouleur.Location = New System.Drawing.Point(1259, 462)
        Me.SSCodeCouleur.Name = "SSCodeCouleur"
        Me.SSCodeCouleur.Size = New System.Drawing.Size(262, 109)
        Me.SSCodeCouleur.TabIndex = 93
        Me.SSCodeCouleur.TabStop = False
        '
        'TCodeCouleur
        '
        Me.TCodeCouleur.Location = New System.Drawing.Point(9, 17)
        Me.TCodeCouleur.Name = "TCodeCouleur"
        Me.TCodeCouleur.ReadOnly = True
        Me.TCodeCouleur.Size = New System.Drawing.Size(262, 79)
        Me.TCodeCouleur.TabIndex = 94
        Me.TCodeCouleur.Text = "Code Couleurs"
        '
        'BListeAtc
        '
        Me.BListeAtc.BackColor = System.Drawing.SystemColors.Control
        Me.BListeAtc.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BListeAtc.ForeColor = System.Drawing.Color.Black
        Me.BListeAtc.Location = New System.Drawing.Point(345, 630)
        Me.BListeAtc.Name = "BListeAtc"
        Me.BListeAtc.Size = New System.Drawing.Size(105, 24)
        Me.BListeAtc.TabIndex = 92
        Me.BListeAtc.Text = "Liste ATC"
        Me.BListeAtc.UseVisualStyleBackColor = False
        '
        'TOrdoEnV8
        '
        Me.TOrdoEnV8.AcceptsReturn = True
        Me.TOrdoEnV8.BackColor = System.Drawing.Color.White
        Me.TOrdoEnV8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TOrdoEnV8.Font = New System.Drawing.Font("Arial", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TOrdoEnV8.ForeColor = System.Drawing.Color.Red
        Me.TOrdoEnV8.Location = New System.Drawing.Point(73, 298)
        Me.TOrdoEnV8.MaxLength = 0
        Me.TOrdoEnV8.Multiline = True
        Me.TOrdoEnV8.Name = "TOrdoEnV8"
        Me.TOrdoEnV8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TOrdoEnV8.Size = New System.Drawing.Size(567, 37)
        Me.TOrdoEnV8.TabIndex = 86
        Me.TOrdoEnV8.Text = "Text1"
        Me.TOrdoEnV8.Visible = False
        '
        'FOption
        '
        Me.FOption.BackColor = System.Drawing.SystemColors.Control
        Me.FOption.Controls.Add(Me.cbSansEntete)
        Me.FOption.Controls.Add(Me.SSRetire)
        Me.FOption.Controls.Add(Me._SSubstitution_1)
        Me.FOption.Controls.Add(Me.SSHopital)
        Me.FOption.Controls.Add(Me._SSubstitution_0)
        Me.FOption.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FOption.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FOption.Location = New System.Drawing.Point(1259, 155)
        Me.FOption.Name = "FOption"
        Me.FOption.Padding = New System.Windows.Forms.Padding(0)
        Me.FOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FOption.Size = New System.Drawing.Size(262, 86)
        Me.FOption.TabIndex = 85
        Me.FOption.TabStop = False
        Me.FOption.Text = "Options"
        '
        'cbSansEntete
        '
        Me.cbSansEntete.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbSansEntete.ForeColor = System.Drawing.Color.Black
        Me.cbSansEntete.Location = New System.Drawing.Point(156, 16)
        Me.cbSansEntete.Name = "cbSansEntete"
        Me.cbSansEntete.Size = New System.Drawing.Size(96, 20)
        Me.cbSansEntete.TabIndex = 42
        Me.cbSansEntete.Text = "Sans Entete"
        '
        'SSRetire
        '
        Me.SSRetire.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSRetire.ForeColor = System.Drawing.Color.Black
        Me.SSRetire.Location = New System.Drawing.Point(11, 37)
        Me.SSRetire.Name = "SSRetire"
        Me.SSRetire.Size = New System.Drawing.Size(245, 20)
        Me.SSRetire.TabIndex = 39
        Me.SSRetire.Text = "Avec Medicaments Retirés du Marché"
        '
        '_SSubstitution_1
        '
        Me._SSubstitution_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSubstitution_1.ForeColor = System.Drawing.Color.Black
        Me._SSubstitution_1.Location = New System.Drawing.Point(11, 18)
        Me._SSubstitution_1.Name = "_SSubstitution_1"
        Me._SSubstitution_1.Size = New System.Drawing.Size(159, 20)
        Me._SSubstitution_1.TabIndex = 38
        Me._SSubstitution_1.Text = "Ordonnance en  D.C."
        '
        'SSHopital
        '
        Me.SSHopital.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SSHopital.ForeColor = System.Drawing.Color.Black
        Me.SSHopital.Location = New System.Drawing.Point(11, 59)
        Me.SSHopital.Name = "SSHopital"
        Me.SSHopital.Size = New System.Drawing.Size(245, 20)
        Me.SSHopital.TabIndex = 40
        Me.SSHopital.Text = "Avec Medicaments Hospitaliers"
        '
        '_SSubstitution_0
        '
        Me._SSubstitution_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSubstitution_0.Location = New System.Drawing.Point(14, 74)
        Me._SSubstitution_0.Name = "_SSubstitution_0"
        Me._SSubstitution_0.Size = New System.Drawing.Size(245, 20)
        Me._SSubstitution_0.TabIndex = 41
        Me._SSubstitution_0.Text = "Ordonnance en  Générique"
        Me._SSubstitution_0.Visible = False
        '
        'DatePrescription
        '
        Me.DatePrescription.AcceptsReturn = True
        Me.DatePrescription.BackColor = System.Drawing.SystemColors.Window
        Me.DatePrescription.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DatePrescription.Location = New System.Drawing.Point(372, 600)
        Me.DatePrescription.MaxLength = 0
        Me.DatePrescription.Name = "DatePrescription"
        Me.DatePrescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DatePrescription.Size = New System.Drawing.Size(76, 20)
        Me.DatePrescription.TabIndex = 81
        '
        'FClasseSemp
        '
        Me.FClasseSemp.Controls.Add(Me._SSClasseSemp_0)
        Me.FClasseSemp.Controls.Add(Me._SSClasseSemp_1)
        Me.FClasseSemp.Controls.Add(Me._SSClasseSemp_2)
        Me.FClasseSemp.Controls.Add(Me._SSClasseSemp_3)
        Me.FClasseSemp.Controls.Add(Me._SSClasseSemp_4)
        Me.FClasseSemp.Controls.Add(Me._SSClasseSemp_5)
        Me.FClasseSemp.Controls.Add(Me._SSClasseSemp_6)
        Me.FClasseSemp.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FClasseSemp.ForeColor = System.Drawing.Color.Maroon
        Me.FClasseSemp.Location = New System.Drawing.Point(1259, 275)
        Me.FClasseSemp.Name = "FClasseSemp"
        Me.FClasseSemp.Size = New System.Drawing.Size(262, 178)
        Me.FClasseSemp.TabIndex = 78
        Me.FClasseSemp.TabStop = False
        Me.FClasseSemp.Text = "Recherche dans"
        '
        '_SSClasseSemp_0
        '
        Me._SSClasseSemp_0.BackColor = System.Drawing.SystemColors.Control
        Me._SSClasseSemp_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSClasseSemp_0.ForeColor = System.Drawing.Color.Black
        Me._SSClasseSemp_0.Location = New System.Drawing.Point(11, 20)
        Me._SSClasseSemp_0.Name = "_SSClasseSemp_0"
        Me._SSClasseSemp_0.Size = New System.Drawing.Size(241, 17)
        Me._SSClasseSemp_0.TabIndex = 42
        Me._SSClasseSemp_0.UseVisualStyleBackColor = False
        '
        '_SSClasseSemp_1
        '
        Me._SSClasseSemp_1.BackColor = System.Drawing.SystemColors.Control
        Me._SSClasseSemp_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSClasseSemp_1.ForeColor = System.Drawing.Color.Black
        Me._SSClasseSemp_1.Location = New System.Drawing.Point(11, 40)
        Me._SSClasseSemp_1.Name = "_SSClasseSemp_1"
        Me._SSClasseSemp_1.Size = New System.Drawing.Size(241, 17)
        Me._SSClasseSemp_1.TabIndex = 43
        Me._SSClasseSemp_1.UseVisualStyleBackColor = False
        '
        '_SSClasseSemp_2
        '
        Me._SSClasseSemp_2.BackColor = System.Drawing.SystemColors.Control
        Me._SSClasseSemp_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSClasseSemp_2.ForeColor = System.Drawing.Color.Black
        Me._SSClasseSemp_2.Location = New System.Drawing.Point(11, 60)
        Me._SSClasseSemp_2.Name = "_SSClasseSemp_2"
        Me._SSClasseSemp_2.Size = New System.Drawing.Size(241, 17)
        Me._SSClasseSemp_2.TabIndex = 44
        Me._SSClasseSemp_2.UseVisualStyleBackColor = False
        '
        '_SSClasseSemp_3
        '
        Me._SSClasseSemp_3.BackColor = System.Drawing.SystemColors.Control
        Me._SSClasseSemp_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSClasseSemp_3.ForeColor = System.Drawing.Color.Black
        Me._SSClasseSemp_3.Location = New System.Drawing.Point(11, 80)
        Me._SSClasseSemp_3.Name = "_SSClasseSemp_3"
        Me._SSClasseSemp_3.Size = New System.Drawing.Size(241, 17)
        Me._SSClasseSemp_3.TabIndex = 45
        Me._SSClasseSemp_3.UseVisualStyleBackColor = False
        '
        '_SSClasseSemp_4
        '
        Me._SSClasseSemp_4.BackColor = System.Drawing.SystemColors.Control
        Me._SSClasseSemp_4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSClasseSemp_4.ForeColor = System.Drawing.Color.Black
        Me._SSClasseSemp_4.Location = New System.Drawing.Point(11, 100)
        Me._SSClasseSemp_4.Name = "_SSClasseSemp_4"
        Me._SSClasseSemp_4.Size = New System.Drawing.Size(241, 17)
        Me._SSClasseSemp_4.TabIndex = 46
        Me._SSClasseSemp_4.UseVisualStyleBackColor = False
        '
        '_SSClasseSemp_5
        '
        Me._SSClasseSemp_5.BackColor = System.Drawing.SystemColors.Control
        Me._SSClasseSemp_5.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSClasseSemp_5.ForeColor = System.Drawing.Color.Black
        Me._SSClasseSemp_5.Location = New System.Drawing.Point(11, 119)
        Me._SSClasseSemp_5.Name = "_SSClasseSemp_5"
        Me._SSClasseSemp_5.Size = New System.Drawing.Size(241, 17)
        Me._SSClasseSemp_5.TabIndex = 47
        Me._SSClasseSemp_5.UseVisualStyleBackColor = False
        '
        '_SSClasseSemp_6
        '
        Me._SSClasseSemp_6.BackColor = System.Drawing.SystemColors.Control
        Me._SSClasseSemp_6.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSClasseSemp_6.ForeColor = System.Drawing.Color.Black
        Me._SSClasseSemp_6.Location = New System.Drawing.Point(11, 139)
        Me._SSClasseSemp_6.Name = "_SSClasseSemp_6"
        Me._SSClasseSemp_6.Size = New System.Drawing.Size(241, 17)
        Me._SSClasseSemp_6.TabIndex = 48
        Me._SSClasseSemp_6.UseVisualStyleBackColor = False
        '
        'TNom
        '
        Me.TNom.AcceptsReturn = True
        Me.TNom.BackColor = System.Drawing.SystemColors.Window
        Me.TNom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TNom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TNom.Location = New System.Drawing.Point(744, 193)
        Me.TNom.MaxLength = 0
        Me.TNom.Name = "TNom"
        Me.TNom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TNom.Size = New System.Drawing.Size(506, 22)
        Me.TNom.TabIndex = 1
        '
        'FPrescription
        '
        Me.FPrescription.Controls.Add(Me._SSResultat_0)
        Me.FPrescription.Controls.Add(Me._SSResultat_1)
        Me.FPrescription.Controls.Add(Me._SSResultat_2)
        Me.FPrescription.Controls.Add(Me._SSResultat_3)
        Me.FPrescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FPrescription.Location = New System.Drawing.Point(1260, 478)
        Me.FPrescription.Name = "FPrescription"
        Me.FPrescription.Size = New System.Drawing.Size(262, 95)
        Me.FPrescription.TabIndex = 76
        Me.FPrescription.TabStop = False
        Me.FPrescription.Text = "Prescription en"
        '
        '_SSResultat_0
        '
        Me._SSResultat_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSResultat_0.Location = New System.Drawing.Point(14, 21)
        Me._SSResultat_0.Name = "_SSResultat_0"
        Me._SSResultat_0.Size = New System.Drawing.Size(241, 17)
        Me._SSResultat_0.TabIndex = 49
        Me._SSResultat_0.Text = "Unité de Vente"
        '
        '_SSResultat_1
        '
        Me._SSResultat_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSResultat_1.Location = New System.Drawing.Point(14, 44)
        Me._SSResultat_1.Name = "_SSResultat_1"
        Me._SSResultat_1.Size = New System.Drawing.Size(241, 17)
        Me._SSResultat_1.TabIndex = 50
        Me._SSResultat_1.Text = "Spécialité"
        '
        '_SSResultat_2
        '
        Me._SSResultat_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSResultat_2.Location = New System.Drawing.Point(14, 65)
        Me._SSResultat_2.Name = "_SSResultat_2"
        Me._SSResultat_2.Size = New System.Drawing.Size(241, 17)
        Me._SSResultat_2.TabIndex = 51
        Me._SSResultat_2.Text = "D.C."
        '
        '_SSResultat_3
        '
        Me._SSResultat_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSResultat_3.Location = New System.Drawing.Point(70, 21)
        Me._SSResultat_3.Name = "_SSResultat_3"
        Me._SSResultat_3.Size = New System.Drawing.Size(241, 17)
        Me._SSResultat_3.TabIndex = 51
        Me._SSResultat_3.Text = "LPP"
        '
        'FTri
        '
        Me.FTri.Controls.Add(Me._SSTri_0)
        Me.FTri.Controls.Add(Me._SSTri_1)
        Me.FTri.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FTri.ForeColor = System.Drawing.Color.Maroon
        Me.FTri.Location = New System.Drawing.Point(1259, 583)
        Me.FTri.Name = "FTri"
        Me.FTri.Size = New System.Drawing.Size(262, 75)
        Me.FTri.TabIndex = 75
        Me.FTri.TabStop = False
        Me.FTri.Text = "Tri des résultats de la recherche"
        '
        '_SSTri_0
        '
        Me._SSTri_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSTri_0.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me._SSTri_0.Location = New System.Drawing.Point(11, 18)
        Me._SSTri_0.Name = "_SSTri_0"
        Me._SSTri_0.Size = New System.Drawing.Size(242, 20)
        Me._SSTri_0.TabIndex = 52
        Me._SSTri_0.Text = "Tri par ordre alphabétique"
        '
        '_SSTri_1
        '
        Me._SSTri_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSTri_1.ForeColor = System.Drawing.SystemColors.ActiveCaptionText
        Me._SSTri_1.Location = New System.Drawing.Point(11, 44)
        Me._SSTri_1.Name = "_SSTri_1"
        Me._SSTri_1.Size = New System.Drawing.Size(242, 24)
        Me._SSTri_1.TabIndex = 53
        Me._SSTri_1.Text = "Tri par ordre de prix UCD"
        '
        'FRecherche
        '
        Me.FRecherche.Controls.Add(Me._SSRecherche_0)
        Me.FRecherche.Controls.Add(Me._SSRecherche_1)
        Me.FRecherche.Controls.Add(Me._SSRecherche_2)
        Me.FRecherche.Controls.Add(Me._SSRecherche_3)
        Me.FRecherche.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FRecherche.ForeColor = System.Drawing.Color.Maroon
        Me.FRecherche.Location = New System.Drawing.Point(1259, 8)
        Me.FRecherche.Name = "FRecherche"
        Me.FRecherche.Size = New System.Drawing.Size(262, 141)
        Me.FRecherche.TabIndex = 74
        Me.FRecherche.TabStop = False
        Me.FRecherche.Text = "Critères de Recherche"
        '
        '_SSRecherche_0
        '
        Me._SSRecherche_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSRecherche_0.Location = New System.Drawing.Point(10, 22)
        Me._SSRecherche_0.Name = "_SSRecherche_0"
        Me._SSRecherche_0.Size = New System.Drawing.Size(245, 18)
        Me._SSRecherche_0.TabIndex = 34
        Me._SSRecherche_0.Text = "Recherche Par Nom"
        '
        '_SSRecherche_1
        '
        Me._SSRecherche_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSRecherche_1.Location = New System.Drawing.Point(10, 46)
        Me._SSRecherche_1.Name = "_SSRecherche_1"
        Me._SSRecherche_1.Size = New System.Drawing.Size(245, 18)
        Me._SSRecherche_1.TabIndex = 35
        Me._SSRecherche_1.Text = "Recherche Par Classe ATC"
        '
        '_SSRecherche_2
        '
        Me._SSRecherche_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSRecherche_2.Location = New System.Drawing.Point(10, 68)
        Me._SSRecherche_2.Name = "_SSRecherche_2"
        Me._SSRecherche_2.Size = New System.Drawing.Size(245, 18)
        Me._SSRecherche_2.TabIndex = 36
        Me._SSRecherche_2.Text = "Recherche Par Substance"
        '
        '_SSRecherche_3
        '
        Me._SSRecherche_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._SSRecherche_3.Location = New System.Drawing.Point(10, 92)
        Me._SSRecherche_3.Name = "_SSRecherche_3"
        Me._SSRecherche_3.Size = New System.Drawing.Size(245, 18)
        Me._SSRecherche_3.TabIndex = 37
        Me._SSRecherche_3.Text = "Recherche Par Intention Th."
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(82, 80)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 63
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        'memo
        '
        Me.memo.AcceptsReturn = True
        Me.memo.BackColor = System.Drawing.SystemColors.Window
        Me.memo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.memo.Location = New System.Drawing.Point(16, 577)
        Me.memo.MaxLength = 0
        Me.memo.Multiline = True
        Me.memo.Name = "memo"
        Me.memo.ReadOnly = True
        Me.memo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.memo.Size = New System.Drawing.Size(200, 74)
        Me.memo.TabIndex = 62
        '
        'BEnregistrer
        '
        Me.BEnregistrer.BackColor = System.Drawing.SystemColors.Control
        Me.BEnregistrer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BEnregistrer.ForeColor = System.Drawing.Color.Purple
        Me.BEnregistrer.Location = New System.Drawing.Point(373, 666)
        Me.BEnregistrer.Name = "BEnregistrer"
        Me.BEnregistrer.Size = New System.Drawing.Size(169, 42)
        Me.BEnregistrer.TabIndex = 28
        Me.BEnregistrer.Text = "Enregistrer"
        Me.BEnregistrer.UseVisualStyleBackColor = False
        '
        'BRetour
        '
        Me.BRetour.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BRetour.ForeColor = System.Drawing.Color.Purple
        Me.BRetour.Location = New System.Drawing.Point(1348, 666)
        Me.BRetour.Name = "BRetour"
        Me.BRetour.Size = New System.Drawing.Size(169, 42)
        Me.BRetour.TabIndex = 33
        Me.BRetour.Text = "Retour"
        '
        'BImprimer
        '
        Me.BImprimer.BackColor = System.Drawing.SystemColors.Control
        Me.BImprimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BImprimer.ForeColor = System.Drawing.Color.Purple
        Me.BImprimer.Location = New System.Drawing.Point(729, 666)
        Me.BImprimer.Name = "BImprimer"
        Me.BImprimer.Size = New System.Drawing.Size(100, 42)
        Me.BImprimer.TabIndex = 30
        Me.BImprimer.Text = "Imprimer Avec" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Consentement"
        Me.BImprimer.UseVisualStyleBackColor = False
        '
        'BImprimerSansConsentement
        '
        Me.BImprimerSansConsentement.BackColor = System.Drawing.SystemColors.Control
        Me.BImprimerSansConsentement.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BImprimerSansConsentement.ForeColor = System.Drawing.Color.Purple
        Me.BImprimerSansConsentement.Location = New System.Drawing.Point(829, 666)
        Me.BImprimerSansConsentement.Name = "BImprimerSansConsentement"
        Me.BImprimerSansConsentement.Size = New System.Drawing.Size(100, 42)
        Me.BImprimerSansConsentement.TabIndex = 30
        Me.BImprimerSansConsentement.Text = "Imprimer Sans" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Consentement"
        Me.BImprimerSansConsentement.UseVisualStyleBackColor = False
        '
        'BAnnuler
        '
        Me.BAnnuler.BackColor = System.Drawing.SystemColors.Control
        Me.BAnnuler.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAnnuler.ForeColor = System.Drawing.Color.Purple
        Me.BAnnuler.Location = New System.Drawing.Point(17, 666)
        Me.BAnnuler.Name = "BAnnuler"
        Me.BAnnuler.Size = New System.Drawing.Size(169, 42)
        Me.BAnnuler.TabIndex = 26
        Me.BAnnuler.Text = "Annuler"
        Me.BAnnuler.UseVisualStyleBackColor = False
        '
        'BAlerte
        '
        Me.BAlerte.BackColor = System.Drawing.SystemColors.Control
        Me.BAlerte.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BAlerte.ForeColor = System.Drawing.Color.Red
        Me.BAlerte.Location = New System.Drawing.Point(230, 630)
        Me.BAlerte.Name = "BAlerte"
        Me.BAlerte.Size = New System.Drawing.Size(105, 24)
        Me.BAlerte.TabIndex = 22
        Me.BAlerte.Text = "Alerte"
        Me.BAlerte.UseVisualStyleBackColor = False
        '
        'BSupprimer
        '
        Me.BSupprimer.BackColor = System.Drawing.SystemColors.Control
        Me.BSupprimer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BSupprimer.ForeColor = System.Drawing.Color.Purple
        Me.BSupprimer.Location = New System.Drawing.Point(551, 666)
        Me.BSupprimer.Name = "BSupprimer"
        Me.BSupprimer.Size = New System.Drawing.Size(169, 42)
        Me.BSupprimer.TabIndex = 29
        Me.BSupprimer.Text = "Supprimer"
        Me.BSupprimer.UseVisualStyleBackColor = False
        '
        'BRenouvelementOrdo
        '
        Me.BRenouvelementOrdo.BackColor = System.Drawing.SystemColors.Control
        Me.BRenouvelementOrdo.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BRenouvelementOrdo.ForeColor = System.Drawing.Color.Black
        Me.BRenouvelementOrdo.Location = New System.Drawing.Point(575, 630)
        Me.BRenouvelementOrdo.Name = "BRenouvelementOrdo"
        Me.BRenouvelementOrdo.Size = New System.Drawing.Size(153, 24)
        Me.BRenouvelementOrdo.TabIndex = 25
        Me.BRenouvelementOrdo.Text = "Renouveler Ordo."
        Me.BRenouvelementOrdo.UseVisualStyleBackColor = False
        '
        'BRmo
        '
        Me.BRmo.Location = New System.Drawing.Point(345, 630)
        Me.BRmo.Name = "BRmo"
        Me.BRmo.Size = New System.Drawing.Size(105, 24)
        Me.BRmo.TabIndex = 23
        Me.BRmo.Text = "RMO"
        Me.BRmo.Visible = False
        '
        '_zz_0
        '
        Me._zz_0.BackColor = System.Drawing.SystemColors.Control
        Me._zz_0.Controls.Add(Me.lblConsentement)
        Me._zz_0.Controls.Add(Me.COrdoAnc)
        Me._zz_0.Controls.Add(Me.COrdoStandard)
        Me._zz_0.Controls.Add(Me.Feuille)
        Me._zz_0.Controls.Add(Me.ascenseur)
        Me._zz_0.Location = New System.Drawing.Point(0, 8)
        Me._zz_0.Name = "_zz_0"
        Me._zz_0.Size = New System.Drawing.Size(684, 552)
        Me._zz_0.TabIndex = 59
        '
        'lblConsentement
        '
        Me.lblConsentement.AutoSize = True
        Me.lblConsentement.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblConsentement.Location = New System.Drawing.Point(1, -2)
        Me.lblConsentement.Name = "lblConsentement"
        Me.lblConsentement.Size = New System.Drawing.Size(651, 12)
        Me.lblConsentement.TabIndex = 68
        Me.lblConsentement.Text = "Mon  patient ou et  le  ou  les  titulaire(s) de l’autorité parentale a (ont) acce" &
    "pté que je puisse consulter ce qui a été délivré ou exécuté sur la présente pres" &
    "cription."
        Me.lblConsentement.Visible = False
        '
        'COrdoAnc
        '
        Me.COrdoAnc.BackColor = System.Drawing.Color.White
        Me.COrdoAnc.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.COrdoAnc.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COrdoAnc.ForeColor = System.Drawing.Color.Black
        Me.COrdoAnc.Location = New System.Drawing.Point(10, 11)
        Me.COrdoAnc.Name = "COrdoAnc"
        Me.COrdoAnc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.COrdoAnc.Size = New System.Drawing.Size(337, 27)
        Me.COrdoAnc.TabIndex = 55
        Me.COrdoAnc.Text = "ordo_anc"
        '
        'COrdoStandard
        '
        Me.COrdoStandard.BackColor = System.Drawing.Color.White
        Me.COrdoStandard.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.COrdoStandard.ForeColor = System.Drawing.Color.Black
        Me.COrdoStandard.Location = New System.Drawing.Point(353, 11)
        Me.COrdoStandard.Name = "COrdoStandard"
        Me.COrdoStandard.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.COrdoStandard.Size = New System.Drawing.Size(325, 26)
        Me.COrdoStandard.Sorted = True
        Me.COrdoStandard.TabIndex = 56
        Me.COrdoStandard.Text = "ordo_standard"
        '
        'Feuille
        '
        Me.Feuille.BackColor = System.Drawing.Color.White
        Me.Feuille.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Feuille.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Feuille.Location = New System.Drawing.Point(10, 39)
        Me.Feuille.Name = "Feuille"
        Me.Feuille.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Feuille.Size = New System.Drawing.Size(630, 511)
        Me.Feuille.TabIndex = 66
        Me.Feuille.TabStop = False
        '
        'ascenseur
        '
        Me.ascenseur.Enabled = False
        Me.ascenseur.LargeChange = 1
        Me.ascenseur.Location = New System.Drawing.Point(643, 46)
        Me.ascenseur.Maximum = 32767
        Me.ascenseur.Name = "ascenseur"
        Me.ascenseur.Size = New System.Drawing.Size(22, 494)
        Me.ascenseur.TabIndex = 67
        Me.ascenseur.TabStop = True
        '
        'FlgAutreMedecin
        '
        Me.FlgAutreMedecin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlgAutreMedecin.Location = New System.Drawing.Point(575, 578)
        Me.FlgAutreMedecin.Name = "FlgAutreMedecin"
        Me.FlgAutreMedecin.Size = New System.Drawing.Size(167, 21)
        Me.FlgAutreMedecin.TabIndex = 21
        Me.FlgAutreMedecin.Text = "Autre Medecin"
        '
        'BEnCours
        '
        Me.BEnCours.BackColor = System.Drawing.SystemColors.Control
        Me.BEnCours.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BEnCours.ForeColor = System.Drawing.Color.Black
        Me.BEnCours.Location = New System.Drawing.Point(460, 630)
        Me.BEnCours.Name = "BEnCours"
        Me.BEnCours.Size = New System.Drawing.Size(105, 24)
        Me.BEnCours.TabIndex = 24
        Me.BEnCours.Text = "Traitements"
        Me.BEnCours.UseVisualStyleBackColor = False
        '
        'FlgAncien
        '
        Me.FlgAncien.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlgAncien.Location = New System.Drawing.Point(575, 554)
        Me.FlgAncien.Name = "FlgAncien"
        Me.FlgAncien.Size = New System.Drawing.Size(122, 19)
        Me.FlgAncien.TabIndex = 18
        Me.FlgAncien.Text = "Ancienne Ordo."
        '
        'BDecale4_3
        '
        Me.BDecale4_3.BackColor = System.Drawing.SystemColors.Control
        Me.BDecale4_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 20.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BDecale4_3.ForeColor = System.Drawing.Color.Purple
        Me.BDecale4_3.Location = New System.Drawing.Point(1168, 666)
        Me.BDecale4_3.Name = "BDecale4_3"
        Me.BDecale4_3.Size = New System.Drawing.Size(42, 42)
        Me.BDecale4_3.TabIndex = 32
        Me.BDecale4_3.Text = ">"
        Me.BDecale4_3.UseVisualStyleBackColor = False
        '
        'BDupliquer
        '
        Me.BDupliquer.BackColor = System.Drawing.SystemColors.Control
        Me.BDupliquer.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BDupliquer.ForeColor = System.Drawing.Color.Purple
        Me.BDupliquer.Location = New System.Drawing.Point(1000, 666)
        Me.BDupliquer.Name = "BDupliquer"
        Me.BDupliquer.Size = New System.Drawing.Size(169, 42)
        Me.BDupliquer.TabIndex = 31
        Me.BDupliquer.Text = "Dupliquer"
        Me.BDupliquer.UseVisualStyleBackColor = False
        '
        'FNom
        '
        Me.FNom.BackColor = System.Drawing.SystemColors.Control
        Me.FNom.Controls.Add(Me.lnom)
        Me.FNom.Controls.Add(Me.Label1)
        Me.FNom.Controls.Add(Me.LRubrique)
        Me.FNom.Location = New System.Drawing.Point(748, 224)
        Me.FNom.Name = "FNom"
        Me.FNom.Size = New System.Drawing.Size(509, 436)
        Me.FNom.TabIndex = 0
        Me.FNom.TabStop = False
        '
        'lnom
        '
        Me.lnom.BackColor = System.Drawing.SystemColors.Window
        Me.lnom.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lnom.ItemHeight = 15
        Me.lnom.Location = New System.Drawing.Point(8, 19)
        Me.lnom.Name = "lnom"
        Me.lnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lnom.Size = New System.Drawing.Size(489, 394)
        Me.lnom.TabIndex = 77
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(396, 38)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 13)
        Me.Label1.TabIndex = 80
        Me.Label1.Text = "Mention Spéciales"
        '
        'LRubrique
        '
        Me.LRubrique.BackColor = System.Drawing.SystemColors.Window
        Me.LRubrique.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LRubrique.Location = New System.Drawing.Point(8, 19)
        Me.LRubrique.Name = "LRubrique"
        Me.LRubrique.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LRubrique.Size = New System.Drawing.Size(489, 147)
        Me.LRubrique.TabIndex = 79
        '
        'FClasse
        '
        Me.FClasse.Controls.Add(Me._CClasse_4)
        Me.FClasse.Controls.Add(Me._CClasse_3)
        Me.FClasse.Controls.Add(Me._CClasse_2)
        Me.FClasse.Controls.Add(Me._CClasse_1)
        Me.FClasse.Controls.Add(Me._CClasse_0)
        Me.FClasse.Location = New System.Drawing.Point(740, 8)
        Me.FClasse.Name = "FClasse"
        Me.FClasse.Size = New System.Drawing.Size(507, 180)
        Me.FClasse.TabIndex = 58
        Me.FClasse.TabStop = False
        '
        '_CClasse_4
        '
        Me._CClasse_4.BackColor = System.Drawing.Color.White
        Me._CClasse_4.Enabled = False
        Me._CClasse_4.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._CClasse_4.ForeColor = System.Drawing.Color.Black
        Me._CClasse_4.Location = New System.Drawing.Point(8, 148)
        Me._CClasse_4.Name = "_CClasse_4"
        Me._CClasse_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CClasse_4.Size = New System.Drawing.Size(485, 26)
        Me._CClasse_4.TabIndex = 73
        Me._CClasse_4.Visible = False
        '
        '_CClasse_3
        '
        Me._CClasse_3.BackColor = System.Drawing.Color.White
        Me._CClasse_3.Enabled = False
        Me._CClasse_3.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._CClasse_3.ForeColor = System.Drawing.Color.Black
        Me._CClasse_3.Location = New System.Drawing.Point(8, 115)
        Me._CClasse_3.Name = "_CClasse_3"
        Me._CClasse_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CClasse_3.Size = New System.Drawing.Size(485, 26)
        Me._CClasse_3.TabIndex = 72
        Me._CClasse_3.Visible = False
        '
        '_CClasse_2
        '
        Me._CClasse_2.BackColor = System.Drawing.Color.White
        Me._CClasse_2.Enabled = False
        Me._CClasse_2.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._CClasse_2.ForeColor = System.Drawing.Color.Black
        Me._CClasse_2.Location = New System.Drawing.Point(8, 82)
        Me._CClasse_2.Name = "_CClasse_2"
        Me._CClasse_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CClasse_2.Size = New System.Drawing.Size(485, 26)
        Me._CClasse_2.TabIndex = 71
        Me._CClasse_2.Visible = False
        '
        '_CClasse_1
        '
        Me._CClasse_1.BackColor = System.Drawing.Color.White
        Me._CClasse_1.Enabled = False
        Me._CClasse_1.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._CClasse_1.ForeColor = System.Drawing.Color.Black
        Me._CClasse_1.Location = New System.Drawing.Point(8, 50)
        Me._CClasse_1.Name = "_CClasse_1"
        Me._CClasse_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CClasse_1.Size = New System.Drawing.Size(485, 26)
        Me._CClasse_1.TabIndex = 70
        Me._CClasse_1.Visible = False
        '
        '_CClasse_0
        '
        Me._CClasse_0.BackColor = System.Drawing.Color.White
        Me._CClasse_0.Enabled = False
        Me._CClasse_0.Font = New System.Drawing.Font("Arial", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._CClasse_0.ForeColor = System.Drawing.Color.Black
        Me._CClasse_0.Location = New System.Drawing.Point(8, 17)
        Me._CClasse_0.Name = "_CClasse_0"
        Me._CClasse_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CClasse_0.Size = New System.Drawing.Size(485, 26)
        Me._CClasse_0.TabIndex = 57
        Me._CClasse_0.Visible = False
        '
        'Ldateprescription
        '
        Me.Ldateprescription.BackColor = System.Drawing.SystemColors.Control
        Me.Ldateprescription.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Ldateprescription.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ldateprescription.Location = New System.Drawing.Point(222, 601)
        Me.Ldateprescription.Name = "Ldateprescription"
        Me.Ldateprescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ldateprescription.Size = New System.Drawing.Size(170, 16)
        Me.Ldateprescription.TabIndex = 82
        Me.Ldateprescription.Text = "Date de la prescription :"
        '
        'FPoso
        '
        Me.FPoso.Controls.Add(Me.ComboMentionNS)
        Me.FPoso.Controls.Add(Me.ComboMentionsSpeciales)
        Me.FPoso.Controls.Add(Me.TPrix)
        Me.FPoso.Controls.Add(Me.CVoiePoso)
        Me.FPoso.Controls.Add(Me.TPoso)
        Me.FPoso.Controls.Add(Me.TNumPoso)
        Me.FPoso.Controls.Add(Me.TNbBoite)
        Me.FPoso.Controls.Add(Me.CDureePoso)
        Me.FPoso.Controls.Add(Me.CFrequencePoso)
        Me.FPoso.Controls.Add(Me.btFrequence)
        Me.FPoso.Controls.Add(Me.CQuantitePoso)
        Me.FPoso.Controls.Add(Me.NbDureePoso)
        Me.FPoso.Controls.Add(Me.NbFrequencePoso)
        Me.FPoso.Controls.Add(Me.NbUnitePoso)
        Me.FPoso.Controls.Add(Me.CPosologie)
        Me.FPoso.Controls.Add(Me.TCommentairePat)
        Me.FPoso.Controls.Add(Me.TCommentaireMed)
        Me.FPoso.Controls.Add(Me.FlgNs)
        Me.FPoso.Controls.Add(Me.FlgLie)
        Me.FPoso.Controls.Add(Me.FlgSuivant)
        Me.FPoso.Controls.Add(Me.FlgNr)
        Me.FPoso.Controls.Add(Me.BInformation)
        Me.FPoso.Controls.Add(Me.BrenouvelementPoso)
        Me.FPoso.Controls.Add(Me.BChainage)
        Me.FPoso.Controls.Add(Me.BEnregistrePoso)
        Me.FPoso.Controls.Add(Me.TDosage)
        Me.FPoso.Controls.Add(Me.LParVoie)
        Me.FPoso.Controls.Add(Me.LDosage)
        Me.FPoso.Controls.Add(Me.label_boite)
        Me.FPoso.Controls.Add(Me.btDetails)
        Me.FPoso.ForeColor = System.Drawing.Color.Maroon
        Me.FPoso.Location = New System.Drawing.Point(790, 250)
        Me.FPoso.Name = "FPoso"
        Me.FPoso.Size = New System.Drawing.Size(509, 431)
        Me.FPoso.TabIndex = 61
        Me.FPoso.TabStop = False
        Me.FPoso.Text = "Posologie"
        '
        'ComboMentionNS
        '
        Me.ComboMentionNS.FormattingEnabled = True
        Me.ComboMentionNS.Items.AddRange(New Object() {"MTE - Médicament à Marge Thérapeutique Etroite", "EFG - Enfant de Moins de 6 Ans", "CIF - Contre Indication Formelle"})
        Me.ComboMentionNS.Location = New System.Drawing.Point(255, 32)
        Me.ComboMentionNS.Name = "ComboMentionNS"
        Me.ComboMentionNS.Size = New System.Drawing.Size(121, 21)
        Me.ComboMentionNS.TabIndex = 97
        Me.ComboMentionNS.Visible = False
        '
        'ComboMentionsSpeciales
        '
        Me.ComboMentionsSpeciales.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboMentionsSpeciales.FormattingEnabled = True
        Me.ComboMentionsSpeciales.Items.AddRange(New Object() {"Normal", "hors AMM", "RTU - Recommandation Temporaire d’Utilisation", "MEX - Médicaments d'Exception", "Traitement antibiotique soumis à protocole", "AAC - Accès compassionnel en dehors du cadre d'une AMM", "Conditionnée par des résultats de biologie", "Usage Professionnel", "AAP - Prise en charge ""précoce"" par l'Assurance Maladie", "But thérapeutique en l'absence de spécialités équivalentes disponibles"})
        Me.ComboMentionsSpeciales.Location = New System.Drawing.Point(380, 32)
        Me.ComboMentionsSpeciales.Name = "ComboMentionsSpeciales"
        Me.ComboMentionsSpeciales.Size = New System.Drawing.Size(121, 21)
        Me.ComboMentionsSpeciales.TabIndex = 97
        '
        'TPrix
        '
        Me.TPrix.AcceptsReturn = True
        Me.TPrix.BackColor = System.Drawing.SystemColors.Window
        Me.TPrix.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TPrix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TPrix.Location = New System.Drawing.Point(293, 77)
        Me.TPrix.MaxLength = 0
        Me.TPrix.Multiline = True
        Me.TPrix.Name = "TPrix"
        Me.TPrix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TPrix.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TPrix.Size = New System.Drawing.Size(189, 51)
        Me.TPrix.TabIndex = 87
        '
        'CVoiePoso
        '
        Me.CVoiePoso.BackColor = System.Drawing.SystemColors.Window
        Me.CVoiePoso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CVoiePoso.Location = New System.Drawing.Point(380, 8)
        Me.CVoiePoso.Name = "CVoiePoso"
        Me.CVoiePoso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CVoiePoso.Size = New System.Drawing.Size(121, 21)
        Me.CVoiePoso.TabIndex = 83
        '
        'TPoso
        '
        Me.TPoso.AcceptsReturn = True
        Me.TPoso.BackColor = System.Drawing.SystemColors.Window
        Me.TPoso.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TPoso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TPoso.Location = New System.Drawing.Point(7, 355)
        Me.TPoso.MaxLength = 0
        Me.TPoso.Multiline = True
        Me.TPoso.Name = "TPoso"
        Me.TPoso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TPoso.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TPoso.Size = New System.Drawing.Size(494, 70)
        Me.TPoso.TabIndex = 80
        '
        'TNumPoso
        '
        Me.TNumPoso.AcceptsReturn = True
        Me.TNumPoso.BackColor = System.Drawing.SystemColors.Window
        Me.TNumPoso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TNumPoso.Location = New System.Drawing.Point(16, 25)
        Me.TNumPoso.MaxLength = 0
        Me.TNumPoso.Name = "TNumPoso"
        Me.TNumPoso.ReadOnly = True
        Me.TNumPoso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TNumPoso.Size = New System.Drawing.Size(33, 20)
        Me.TNumPoso.TabIndex = 54
        Me.TNumPoso.Text = "1/5"
        '
        'TNbBoite
        '
        Me.TNbBoite.AcceptsReturn = True
        Me.TNbBoite.BackColor = System.Drawing.SystemColors.Window
        Me.TNbBoite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TNbBoite.Location = New System.Drawing.Point(293, 50)
        Me.TNbBoite.MaxLength = 0
        Me.TNbBoite.Name = "TNbBoite"
        Me.TNbBoite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TNbBoite.Size = New System.Drawing.Size(25, 20)
        Me.TNbBoite.TabIndex = 8
        '
        'CDureePoso
        '
        Me.CDureePoso.BackColor = System.Drawing.SystemColors.Window
        Me.CDureePoso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CDureePoso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CDureePoso.Location = New System.Drawing.Point(76, 102)
        Me.CDureePoso.Name = "CDureePoso"
        Me.CDureePoso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CDureePoso.Size = New System.Drawing.Size(157, 21)
        Me.CDureePoso.TabIndex = 7
        '
        'CFrequencePoso
        '
        Me.CFrequencePoso.BackColor = System.Drawing.SystemColors.Window
        Me.CFrequencePoso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CFrequencePoso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CFrequencePoso.Location = New System.Drawing.Point(76, 77)
        Me.CFrequencePoso.Name = "CFrequencePoso"
        Me.CFrequencePoso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CFrequencePoso.Size = New System.Drawing.Size(157, 21)
        Me.CFrequencePoso.TabIndex = 5
        '
        'btFrequence
        '
        Me.btFrequence.BackgroundImage = Global.Teltarex.My.Resources.Resources.image_duree2
        Me.btFrequence.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btFrequence.Location = New System.Drawing.Point(243, 77)
        Me.btFrequence.Name = "btFrequence"
        Me.btFrequence.Size = New System.Drawing.Size(20, 20)
        Me.btFrequence.TabIndex = 106
        Me.btFrequence.UseVisualStyleBackColor = True
        Me.btFrequence.Visible = False
        '
        'CQuantitePoso
        '
        Me.CQuantitePoso.BackColor = System.Drawing.SystemColors.Window
        Me.CQuantitePoso.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CQuantitePoso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CQuantitePoso.Location = New System.Drawing.Point(76, 50)
        Me.CQuantitePoso.Name = "CQuantitePoso"
        Me.CQuantitePoso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CQuantitePoso.Size = New System.Drawing.Size(157, 21)
        Me.CQuantitePoso.TabIndex = 3
        '
        'NbDureePoso
        '
        Me.NbDureePoso.AcceptsReturn = True
        Me.NbDureePoso.BackColor = System.Drawing.SystemColors.Window
        Me.NbDureePoso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NbDureePoso.Location = New System.Drawing.Point(16, 102)
        Me.NbDureePoso.MaxLength = 0
        Me.NbDureePoso.Name = "NbDureePoso"
        Me.NbDureePoso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NbDureePoso.Size = New System.Drawing.Size(54, 20)
        Me.NbDureePoso.TabIndex = 6
        '
        'NbFrequencePoso
        '
        Me.NbFrequencePoso.AcceptsReturn = True
        Me.NbFrequencePoso.BackColor = System.Drawing.SystemColors.Window
        Me.NbFrequencePoso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NbFrequencePoso.Location = New System.Drawing.Point(16, 77)
        Me.NbFrequencePoso.MaxLength = 0
        Me.NbFrequencePoso.Name = "NbFrequencePoso"
        Me.NbFrequencePoso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NbFrequencePoso.Size = New System.Drawing.Size(54, 20)
        Me.NbFrequencePoso.TabIndex = 4
        '
        'NbUnitePoso
        '
        Me.NbUnitePoso.AcceptsReturn = True
        Me.NbUnitePoso.BackColor = System.Drawing.SystemColors.Window
        Me.NbUnitePoso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NbUnitePoso.Location = New System.Drawing.Point(16, 51)
        Me.NbUnitePoso.MaxLength = 0
        Me.NbUnitePoso.Name = "NbUnitePoso"
        Me.NbUnitePoso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NbUnitePoso.Size = New System.Drawing.Size(54, 20)
        Me.NbUnitePoso.TabIndex = 2
        Me.NbUnitePoso.Text = "123456"
        '
        'CPosologie
        '
        Me.CPosologie.BackColor = System.Drawing.SystemColors.Window
        Me.CPosologie.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CPosologie.Location = New System.Drawing.Point(56, 25)
        Me.CPosologie.Name = "CPosologie"
        Me.CPosologie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CPosologie.Size = New System.Drawing.Size(180, 21)
        Me.CPosologie.TabIndex = 11
        Me.CPosologie.Text = "cposo"
        '
        'TCommentairePat
        '
        Me.TCommentairePat.AcceptsReturn = True
        Me.TCommentairePat.BackColor = System.Drawing.SystemColors.Window
        Me.TCommentairePat.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TCommentairePat.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TCommentairePat.Location = New System.Drawing.Point(7, 196)
        Me.TCommentairePat.MaxLength = 0
        Me.TCommentairePat.Multiline = True
        Me.TCommentairePat.Name = "TCommentairePat"
        Me.TCommentairePat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TCommentairePat.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TCommentairePat.Size = New System.Drawing.Size(494, 76)
        Me.TCommentairePat.TabIndex = 16
        Me.TCommentairePat.Text = "Commentaire pour le patient"
        '
        'TCommentaireMed
        '
        Me.TCommentaireMed.AcceptsReturn = True
        Me.TCommentaireMed.BackColor = System.Drawing.SystemColors.Window
        Me.TCommentaireMed.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TCommentaireMed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TCommentaireMed.Location = New System.Drawing.Point(7, 275)
        Me.TCommentaireMed.MaxLength = 0
        Me.TCommentaireMed.Multiline = True
        Me.TCommentaireMed.Name = "TCommentaireMed"
        Me.TCommentaireMed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TCommentaireMed.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.TCommentaireMed.Size = New System.Drawing.Size(494, 75)
        Me.TCommentaireMed.TabIndex = 17
        Me.TCommentaireMed.Text = "Informations pour le médecin"
        '
        'FlgNs
        '
        Me.FlgNs.BackColor = System.Drawing.SystemColors.Control
        Me.FlgNs.ForeColor = System.Drawing.Color.Black
        Me.FlgNs.Location = New System.Drawing.Point(235, 32)
        Me.FlgNs.Name = "FlgNs"
        Me.FlgNs.Size = New System.Drawing.Size(45, 21)
        Me.FlgNs.TabIndex = 10
        Me.FlgNs.Text = "NS"
        Me.FlgNs.UseVisualStyleBackColor = False
        '
        'FlgLie
        '
        Me.FlgLie.BackColor = System.Drawing.SystemColors.Control
        Me.FlgLie.ForeColor = System.Drawing.Color.Black
        Me.FlgLie.Location = New System.Drawing.Point(310, 8)
        Me.FlgLie.Name = "FlgLie"
        Me.FlgLie.Size = New System.Drawing.Size(52, 31)
        Me.FlgLie.TabIndex = 9
        Me.FlgLie.Text = "Lié"
        Me.FlgLie.UseVisualStyleBackColor = False
        Me.FlgLie.Visible = False
        '
        'FlgSuivant
        '
        Me.FlgSuivant.BackColor = System.Drawing.SystemColors.Control
        Me.FlgSuivant.ForeColor = System.Drawing.Color.Black
        Me.FlgSuivant.Location = New System.Drawing.Point(235, 164)
        Me.FlgSuivant.Name = "FlgSuivant"
        Me.FlgSuivant.Size = New System.Drawing.Size(62, 31)
        Me.FlgSuivant.TabIndex = 9
        Me.FlgSuivant.Text = "Suivant"
        Me.FlgSuivant.UseVisualStyleBackColor = False
        Me.FlgSuivant.Visible = False
        '
        'FlgNr
        '
        Me.FlgNr.BackColor = System.Drawing.SystemColors.Control
        Me.FlgNr.ForeColor = System.Drawing.Color.Black
        Me.FlgNr.Location = New System.Drawing.Point(393, 47)
        Me.FlgNr.Name = "FlgNr"
        Me.FlgNr.Size = New System.Drawing.Size(52, 31)
        Me.FlgNr.TabIndex = 9
        Me.FlgNr.Text = "NR"
        Me.FlgNr.UseVisualStyleBackColor = False
        '
        'BInformation
        '
        Me.BInformation.BackColor = System.Drawing.SystemColors.Control
        Me.BInformation.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BInformation.ForeColor = System.Drawing.Color.Black
        Me.BInformation.Location = New System.Drawing.Point(293, 130)
        Me.BInformation.Name = "BInformation"
        Me.BInformation.Size = New System.Drawing.Size(186, 30)
        Me.BInformation.TabIndex = 14
        Me.BInformation.Text = "Informations"
        Me.BInformation.UseVisualStyleBackColor = False
        '
        'BrenouvelementPoso
        '
        Me.BrenouvelementPoso.ForeColor = System.Drawing.SystemColors.InfoText
        Me.BrenouvelementPoso.Location = New System.Drawing.Point(293, 164)
        Me.BrenouvelementPoso.Name = "BrenouvelementPoso"
        Me.BrenouvelementPoso.Size = New System.Drawing.Size(186, 30)
        Me.BrenouvelementPoso.TabIndex = 15
        Me.BrenouvelementPoso.Text = "Renouveler Médic."
        '
        'BChainage
        '
        Me.BChainage.BackColor = System.Drawing.SystemColors.Control
        Me.BChainage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BChainage.ForeColor = System.Drawing.Color.Black
        Me.BChainage.Location = New System.Drawing.Point(28, 130)
        Me.BChainage.Name = "BChainage"
        Me.BChainage.Size = New System.Drawing.Size(200, 30)
        Me.BChainage.TabIndex = 12
        Me.BChainage.Text = "Chainage de posologies"
        Me.BChainage.UseVisualStyleBackColor = False
        '
        'BEnregistrePoso
        '
        Me.BEnregistrePoso.BackColor = System.Drawing.SystemColors.Control
        Me.BEnregistrePoso.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BEnregistrePoso.ForeColor = System.Drawing.Color.Black
        Me.BEnregistrePoso.Location = New System.Drawing.Point(28, 164)
        Me.BEnregistrePoso.Name = "BEnregistrePoso"
        Me.BEnregistrePoso.Size = New System.Drawing.Size(200, 30)
        Me.BEnregistrePoso.TabIndex = 13
        Me.BEnregistrePoso.Text = "Nouvelle posologie"
        Me.BEnregistrePoso.UseVisualStyleBackColor = False
        '
        'TDosage
        '
        Me.TDosage.AcceptsReturn = True
        Me.TDosage.BackColor = System.Drawing.SystemColors.Window
        Me.TDosage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TDosage.Location = New System.Drawing.Point(441, 0)
        Me.TDosage.MaxLength = 0
        Me.TDosage.Name = "TDosage"
        Me.TDosage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TDosage.Size = New System.Drawing.Size(66, 20)
        Me.TDosage.TabIndex = 68
        Me.TDosage.Text = "Text1"
        '
        'LParVoie
        '
        Me.LParVoie.AutoSize = True
        Me.LParVoie.BackColor = System.Drawing.SystemColors.Control
        Me.LParVoie.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LParVoie.Location = New System.Drawing.Point(330, 8)
        Me.LParVoie.Name = "LParVoie"
        Me.LParVoie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LParVoie.Size = New System.Drawing.Size(47, 13)
        Me.LParVoie.TabIndex = 84
        Me.LParVoie.Text = "Par Voie"
        '
        'LDosage
        '
        Me.LDosage.AutoSize = True
        Me.LDosage.BackColor = System.Drawing.SystemColors.Control
        Me.LDosage.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LDosage.Location = New System.Drawing.Point(324, 6)
        Me.LDosage.Name = "LDosage"
        Me.LDosage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LDosage.Size = New System.Drawing.Size(65, 13)
        Me.LDosage.TabIndex = 69
        Me.LDosage.Text = "Dosage DCI"
        '
        'label_boite
        '
        Me.label_boite.BackColor = System.Drawing.SystemColors.Control
        Me.label_boite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.label_boite.Location = New System.Drawing.Point(330, 56)
        Me.label_boite.Name = "label_boite"
        Me.label_boite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.label_boite.Size = New System.Drawing.Size(49, 13)
        Me.label_boite.TabIndex = 60
        Me.label_boite.Text = "Boites"
        '
        'btDetails
        '
        Me.btDetails.Location = New System.Drawing.Point(450, 10)
        Me.btDetails.Name = "btDetails"
        Me.btDetails.Size = New System.Drawing.Size(32, 19)
        Me.btDetails.TabIndex = 100
        Me.btDetails.Text = "..."
        Me.btDetails.UseVisualStyleBackColor = True
        Me.btDetails.Visible = False
        '
        'FlgStandard
        '
        Me.FlgStandard.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlgStandard.Location = New System.Drawing.Point(476, 578)
        Me.FlgStandard.Name = "FlgStandard"
        Me.FlgStandard.Size = New System.Drawing.Size(106, 21)
        Me.FlgStandard.TabIndex = 20
        Me.FlgStandard.Text = "Standard"
        '
        'FlgChronique
        '
        Me.FlgChronique.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlgChronique.Location = New System.Drawing.Point(372, 578)
        Me.FlgChronique.Name = "FlgChronique"
        Me.FlgChronique.Size = New System.Drawing.Size(110, 21)
        Me.FlgChronique.TabIndex = 19
        Me.FlgChronique.Text = "Chronique"
        '
        'FlgToutesLesAlertes
        '
        Me.FlgToutesLesAlertes.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FlgToutesLesAlertes.Location = New System.Drawing.Point(229, 578)
        Me.FlgToutesLesAlertes.Name = "FlgToutesLesAlertes"
        Me.FlgToutesLesAlertes.Size = New System.Drawing.Size(152, 21)
        Me.FlgToutesLesAlertes.TabIndex = 88
        Me.FlgToutesLesAlertes.Text = "Toutes Les Alertes"
        '
        'LMessage
        '
        Me.LMessage.BackColor = System.Drawing.SystemColors.Control
        Me.LMessage.Controls.Add(Me.Image1)
        Me.LMessage.Controls.Add(Me.TMessage)
        Me.LMessage.Location = New System.Drawing.Point(0, 0)
        Me.LMessage.Name = "LMessage"
        Me.LMessage.Size = New System.Drawing.Size(611, 51)
        Me.LMessage.TabIndex = 90
        '
        'Image1
        '
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(23, 9)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 0
        Me.Image1.TabStop = False
        '
        'TMessage
        '
        Me.TMessage.AutoSize = True
        Me.TMessage.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.TMessage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TMessage.Location = New System.Drawing.Point(66, 19)
        Me.TMessage.Name = "TMessage"
        Me.TMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TMessage.Size = New System.Drawing.Size(120, 14)
        Me.TMessage.TabIndex = 91
        Me.TMessage.Text = "Ouverture de la fenetre"
        '
        'PrintDlg
        '
        Me.PrintDlg.UseEXDialog = True
        '
        'Administration
        '
        Me.Administration.Location = New System.Drawing.Point(147, -4)
        Me.Administration.Name = "Administration"
        Me.Administration.Size = New System.Drawing.Size(80, 20)
        Me.Administration.TabIndex = 40
        Me.Administration.Text = "Administration"
        Me.Administration.Visible = False
        '
        'pmesure
        '
        Me.pmesure.BackColor = System.Drawing.SystemColors.Window
        Me.pmesure.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pmesure.Location = New System.Drawing.Point(19, 8)
        Me.pmesure.Name = "pmesure"
        Me.pmesure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pmesure.Size = New System.Drawing.Size(405, 150)
        Me.pmesure.TabIndex = 89
        Me.pmesure.TabStop = False
        Me.pmesure.Visible = False
        '
        'protection
        '
        Me.protection.BackColor = System.Drawing.Color.Gray
        Me.protection.BackgroundImage = CType(resources.GetObject("protection.BackgroundImage"), System.Drawing.Image)
        Me.protection.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.protection.Location = New System.Drawing.Point(682, 0)
        Me.protection.Name = "protection"
        Me.protection.Size = New System.Drawing.Size(33, 25)
        Me.protection.TabIndex = 64
        Me.protection.value = 0
        Me.protection.Visible = False
        '
        'FrmOrdonnance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1502, 877)
        Me.ControlBox = False
        Me.Controls.Add(Me.Tout)
        Me.Controls.Add(Me.pmesure)
        Me.Controls.Add(Me.LMessage)
        Me.Controls.Add(Me.protection)
        Me.Controls.Add(Me.Administration)
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(4, 92)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOrdonnance"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Prescriptions"
        Me.Tout.ResumeLayout(False)
        Me.Tout.PerformLayout()
        Me.SSCodeCouleur.ResumeLayout(False)
        Me.FOption.ResumeLayout(False)
        Me.FClasseSemp.ResumeLayout(False)
        Me.FPrescription.ResumeLayout(False)
        Me.FTri.ResumeLayout(False)
        Me.FRecherche.ResumeLayout(False)
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._zz_0.ResumeLayout(False)
        Me._zz_0.PerformLayout()
        CType(Me.Feuille, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FNom.ResumeLayout(False)
        Me.FNom.PerformLayout()
        Me.FClasse.ResumeLayout(False)
        Me.FPoso.ResumeLayout(False)
        Me.FPoso.PerformLayout()
        Me.LMessage.ResumeLayout(False)
        Me.LMessage.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pmesure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region
End Class
