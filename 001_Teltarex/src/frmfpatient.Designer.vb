<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmfpatient
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = My.Forms.FrmMdi
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public adrErreurToolTip As System.Windows.Forms.ToolTip
    Public WithEvents tout As System.Windows.Forms.GroupBox
    Public WithEvents _z_0 As System.Windows.Forms.Label
    Public WithEvents nom As System.Windows.Forms.TextBox
    Public WithEvents _z_1 As System.Windows.Forms.Label
    Public WithEvents nom_fille As System.Windows.Forms.TextBox
    Public WithEvents _z_2 As System.Windows.Forms.Label
    Public WithEvents prenom As System.Windows.Forms.TextBox
    Public WithEvents _z_3 As System.Windows.Forms.Label
    Public WithEvents prenomUtilise As System.Windows.Forms.TextBox
    Public WithEvents _z_4 As System.Windows.Forms.Label
    Public WithEvents date_nais As System.Windows.Forms.TextBox
    Public WithEvents _z_5 As System.Windows.Forms.Label
    Public WithEvents lieu_nais As System.Windows.Forms.TextBox
    Public WithEvents _z_6 As System.Windows.Forms.Label
    Public WithEvents pays_nais As System.Windows.Forms.TextBox
    Public WithEvents _z_7 As System.Windows.Forms.Label
    Public WithEvents num_ss As System.Windows.Forms.TextBox
    Public WithEvents _z_8 As System.Windows.Forms.Label
    Public WithEvents adr1 As System.Windows.Forms.TextBox
    Public WithEvents _z_9 As System.Windows.Forms.Label
    Public WithEvents adr_rue As System.Windows.Forms.TextBox
    Public WithEvents _z_10 As System.Windows.Forms.Label
    Public WithEvents adr2 As System.Windows.Forms.TextBox
    Public WithEvents _z_11 As System.Windows.Forms.Label
    Public WithEvents cp As System.Windows.Forms.TextBox
    Public WithEvents _z_12 As System.Windows.Forms.Label
    Public WithEvents ville As System.Windows.Forms.TextBox
    Public WithEvents _z_13 As System.Windows.Forms.Label
    Public WithEvents tel_pers As System.Windows.Forms.TextBox
    Public WithEvents _z_14 As System.Windows.Forms.Label
    Public WithEvents tel_buro As System.Windows.Forms.TextBox
    Public WithEvents _z_sexe As System.Windows.Forms.Label
    Public WithEvents _sexe_0 As System.Windows.Forms.RadioButton
    Public WithEvents _sexe_1 As System.Windows.Forms.RadioButton
    Public WithEvents ajoute As System.Windows.Forms.Button
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents rechercher As System.Windows.Forms.Button
    Public WithEvents securite As System.Windows.Forms.Button
    Public WithEvents bADR As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents Label_ADR As System.Windows.Forms.Label
    Public WithEvents ProgressADR As System.Windows.Forms.ProgressBar

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.adrErreurToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.tout = New System.Windows.Forms.GroupBox()
        Me._z_0 = New System.Windows.Forms.Label()
        Me.nom = New System.Windows.Forms.TextBox()
        Me._z_1 = New System.Windows.Forms.Label()
        Me.nom_fille = New System.Windows.Forms.TextBox()
        Me._z_2 = New System.Windows.Forms.Label()
        Me.prenom = New System.Windows.Forms.TextBox()
        Me._z_3 = New System.Windows.Forms.Label()
        Me.prenomUtilise = New System.Windows.Forms.TextBox()
        Me._z_4 = New System.Windows.Forms.Label()
        Me.date_nais = New System.Windows.Forms.TextBox()
        Me._z_5 = New System.Windows.Forms.Label()
        Me.lieu_nais = New System.Windows.Forms.TextBox()
        Me._z_6 = New System.Windows.Forms.Label()
        Me.pays_nais = New System.Windows.Forms.TextBox()
        Me._z_7 = New System.Windows.Forms.Label()
        Me.num_ss = New System.Windows.Forms.TextBox()
        Me._z_8 = New System.Windows.Forms.Label()
        Me.adr1 = New System.Windows.Forms.TextBox()
        Me._z_9 = New System.Windows.Forms.Label()
        Me.adr_rue = New System.Windows.Forms.TextBox()
        Me._z_10 = New System.Windows.Forms.Label()
        Me.adr2 = New System.Windows.Forms.TextBox()
        Me._z_11 = New System.Windows.Forms.Label()
        Me.cp = New System.Windows.Forms.TextBox()
        Me._z_12 = New System.Windows.Forms.Label()
        Me.ville = New System.Windows.Forms.TextBox()
        Me._z_13 = New System.Windows.Forms.Label()
        Me.tel_pers = New System.Windows.Forms.TextBox()
        Me._z_14 = New System.Windows.Forms.Label()
        Me.tel_buro = New System.Windows.Forms.TextBox()
        Me._z_sexe = New System.Windows.Forms.Label()
        Me._sexe_0 = New System.Windows.Forms.RadioButton()
        Me._sexe_1 = New System.Windows.Forms.RadioButton()
        Me.ajoute = New System.Windows.Forms.Button()
        Me.enregistre = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.rechercher = New System.Windows.Forms.Button()
        Me.securite = New System.Windows.Forms.Button()
        Me.bADR = New System.Windows.Forms.Button()
        Me.retour = New System.Windows.Forms.Button()
        Me.Label_ADR = New System.Windows.Forms.Label()
        Me.ProgressADR = New System.Windows.Forms.ProgressBar()
        Me.tout.SuspendLayout()
        Me.SuspendLayout()
        Me._z_0.Location = New System.Drawing.Point(12, 23)
        Me._z_0.Size = New System.Drawing.Size(118, 20)
        Me._z_0.Text = "Nom"
        Me.nom.Location = New System.Drawing.Point(132, 20)
        Me.nom.Name = "nom"
        Me.nom.Size = New System.Drawing.Size(200, 20)
        Me.nom.TabIndex = 0
        Me._z_1.Location = New System.Drawing.Point(345, 23)
        Me._z_1.Size = New System.Drawing.Size(118, 20)
        Me._z_1.Text = "Nom de naissance"
        Me.nom_fille.Location = New System.Drawing.Point(465, 20)
        Me.nom_fille.Name = "nom_fille"
        Me.nom_fille.Size = New System.Drawing.Size(200, 20)
        Me.nom_fille.TabIndex = 1
        Me._z_2.Location = New System.Drawing.Point(12, 51)
        Me._z_2.Size = New System.Drawing.Size(118, 20)
        Me._z_2.Text = "Prénom"
        Me.prenom.Location = New System.Drawing.Point(132, 48)
        Me.prenom.Name = "prenom"
        Me.prenom.Size = New System.Drawing.Size(200, 20)
        Me.prenom.TabIndex = 2
        Me._z_3.Location = New System.Drawing.Point(345, 51)
        Me._z_3.Size = New System.Drawing.Size(118, 20)
        Me._z_3.Text = "Prénom utilisé"
        Me.prenomUtilise.Location = New System.Drawing.Point(465, 48)
        Me.prenomUtilise.Name = "prenomUtilise"
        Me.prenomUtilise.Size = New System.Drawing.Size(200, 20)
        Me.prenomUtilise.TabIndex = 3
        Me._z_4.Location = New System.Drawing.Point(12, 79)
        Me._z_4.Size = New System.Drawing.Size(118, 20)
        Me._z_4.Text = "Date de naissance"
        Me.date_nais.Location = New System.Drawing.Point(132, 76)
        Me.date_nais.Name = "date_nais"
        Me.date_nais.Size = New System.Drawing.Size(90, 20)
        Me.date_nais.TabIndex = 4
        Me._z_5.Location = New System.Drawing.Point(12, 107)
        Me._z_5.Size = New System.Drawing.Size(118, 20)
        Me._z_5.Text = "Lieu de naissance"
        Me.lieu_nais.Location = New System.Drawing.Point(132, 104)
        Me.lieu_nais.Name = "lieu_nais"
        Me.lieu_nais.Size = New System.Drawing.Size(200, 20)
        Me.lieu_nais.TabIndex = 5
        Me._z_6.Location = New System.Drawing.Point(345, 107)
        Me._z_6.Size = New System.Drawing.Size(118, 20)
        Me._z_6.Text = "Pays de naissance"
        Me.pays_nais.Location = New System.Drawing.Point(465, 104)
        Me.pays_nais.Name = "pays_nais"
        Me.pays_nais.Size = New System.Drawing.Size(200, 20)
        Me.pays_nais.TabIndex = 6
        Me._z_7.Location = New System.Drawing.Point(12, 135)
        Me._z_7.Size = New System.Drawing.Size(118, 20)
        Me._z_7.Text = "N° de sécurité sociale"
        Me.num_ss.Location = New System.Drawing.Point(132, 132)
        Me.num_ss.Name = "num_ss"
        Me.num_ss.Size = New System.Drawing.Size(150, 20)
        Me.num_ss.TabIndex = 7
        Me._z_8.Location = New System.Drawing.Point(12, 163)
        Me._z_8.Size = New System.Drawing.Size(118, 20)
        Me._z_8.Text = "Résidence"
        Me.adr1.Location = New System.Drawing.Point(132, 160)
        Me.adr1.Name = "adr1"
        Me.adr1.Size = New System.Drawing.Size(540, 20)
        Me.adr1.TabIndex = 8
        Me._z_9.Location = New System.Drawing.Point(12, 191)
        Me._z_9.Size = New System.Drawing.Size(118, 20)
        Me._z_9.Text = "Rue"
        Me.adr_rue.Location = New System.Drawing.Point(132, 188)
        Me.adr_rue.Name = "adr_rue"
        Me.adr_rue.Size = New System.Drawing.Size(540, 44)
        Me.adr_rue.TabIndex = 9
        Me.adr_rue.Multiline = True
        Me.adr_rue.AcceptsReturn = True
        Me._z_10.Location = New System.Drawing.Point(12, 241)
        Me._z_10.Size = New System.Drawing.Size(118, 20)
        Me._z_10.Text = "Complément"
        Me.adr2.Location = New System.Drawing.Point(132, 238)
        Me.adr2.Name = "adr2"
        Me.adr2.Size = New System.Drawing.Size(540, 20)
        Me.adr2.TabIndex = 10
        Me._z_11.Location = New System.Drawing.Point(12, 269)
        Me._z_11.Size = New System.Drawing.Size(118, 20)
        Me._z_11.Text = "Code postal"
        Me.cp.Location = New System.Drawing.Point(132, 266)
        Me.cp.Name = "cp"
        Me.cp.Size = New System.Drawing.Size(60, 20)
        Me.cp.TabIndex = 11
        Me._z_12.Location = New System.Drawing.Point(345, 269)
        Me._z_12.Size = New System.Drawing.Size(118, 20)
        Me._z_12.Text = "Ville"
        Me.ville.Location = New System.Drawing.Point(465, 266)
        Me.ville.Name = "ville"
        Me.ville.Size = New System.Drawing.Size(200, 20)
        Me.ville.TabIndex = 12
        Me._z_13.Location = New System.Drawing.Point(12, 297)
        Me._z_13.Size = New System.Drawing.Size(118, 20)
        Me._z_13.Text = "Tél. personnel"
        Me.tel_pers.Location = New System.Drawing.Point(132, 294)
        Me.tel_pers.Name = "tel_pers"
        Me.tel_pers.Size = New System.Drawing.Size(120, 20)
        Me.tel_pers.TabIndex = 13
        Me._z_14.Location = New System.Drawing.Point(345, 297)
        Me._z_14.Size = New System.Drawing.Size(118, 20)
        Me._z_14.Text = "Tél. bureau"
        Me.tel_buro.Location = New System.Drawing.Point(465, 294)
        Me.tel_buro.Name = "tel_buro"
        Me.tel_buro.Size = New System.Drawing.Size(120, 20)
        Me.tel_buro.TabIndex = 14
        Me._z_sexe.Location = New System.Drawing.Point(345, 79)
        Me._z_sexe.Size = New System.Drawing.Size(118, 20)
        Me._z_sexe.Text = "Sexe"
        Me._sexe_0.Location = New System.Drawing.Point(465, 76)
        Me._sexe_0.Name = "_sexe_0"
        Me._sexe_0.Size = New System.Drawing.Size(90, 22)
        Me._sexe_0.Text = "Masculin"
        Me._sexe_1.Location = New System.Drawing.Point(560, 76)
        Me._sexe_1.Name = "_sexe_1"
        Me._sexe_1.Size = New System.Drawing.Size(90, 22)
        Me._sexe_1.Text = "Féminin"
        Me.ajoute.Location = New System.Drawing.Point(12, 330)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.Size = New System.Drawing.Size(92, 28)
        Me.ajoute.TabIndex = 15
        Me.ajoute.Text = "Nouveau"
        Me.enregistre.Location = New System.Drawing.Point(108, 330)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.Size = New System.Drawing.Size(92, 28)
        Me.enregistre.TabIndex = 16
        Me.enregistre.Text = "Enregistrer"
        Me.annule.Location = New System.Drawing.Point(204, 330)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(92, 28)
        Me.annule.TabIndex = 17
        Me.annule.Text = "Annuler"
        Me.rechercher.Location = New System.Drawing.Point(300, 330)
        Me.rechercher.Name = "rechercher"
        Me.rechercher.Size = New System.Drawing.Size(92, 28)
        Me.rechercher.TabIndex = 18
        Me.rechercher.Text = "Rechercher"
        Me.securite.Location = New System.Drawing.Point(396, 330)
        Me.securite.Name = "securite"
        Me.securite.Size = New System.Drawing.Size(92, 28)
        Me.securite.TabIndex = 19
        Me.securite.Text = "Sécu / Mutuelle"
        Me.bADR.Location = New System.Drawing.Point(492, 330)
        Me.bADR.Name = "bADR"
        Me.bADR.Size = New System.Drawing.Size(92, 28)
        Me.bADR.TabIndex = 20
        Me.bADR.Text = "Droits (ADR)"
        Me.retour.Location = New System.Drawing.Point(588, 330)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(92, 28)
        Me.retour.TabIndex = 21
        Me.retour.Text = "Retour"
        Me.Label_ADR.Location = New System.Drawing.Point(12, 368)
        Me.Label_ADR.Name = "Label_ADR"
        Me.Label_ADR.Size = New System.Drawing.Size(660, 20)
        Me.ProgressADR.Location = New System.Drawing.Point(12, 368)
        Me.ProgressADR.Name = "ProgressADR"
        Me.ProgressADR.Size = New System.Drawing.Size(300, 18)
        Me.ProgressADR.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        Me.ProgressADR.Visible = False
        Me.tout.Controls.AddRange(New System.Windows.Forms.Control() {Me._z_0, Me.nom, Me._z_1, Me.nom_fille, Me._z_2, Me.prenom, Me._z_3, Me.prenomUtilise, Me._z_4, Me.date_nais, Me._z_5, Me.lieu_nais, Me._z_6, Me.pays_nais, Me._z_7, Me.num_ss, Me._z_8, Me.adr1, Me._z_9, Me.adr_rue, Me._z_10, Me.adr2, Me._z_11, Me.cp, Me._z_12, Me.ville, Me._z_13, Me.tel_pers, Me._z_14, Me.tel_buro, Me._z_sexe, Me._sexe_0, Me._sexe_1, Me.ajoute, Me.enregistre, Me.annule, Me.rechercher, Me.securite, Me.bADR, Me.retour, Me.Label_ADR, Me.ProgressADR})
        Me.tout.Location = New System.Drawing.Point(0, 0)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(690, 400)
        Me.tout.Text = "Etat civil"
        Me.ClientSize = New System.Drawing.Size(700, 410)
        Me.Controls.Add(Me.tout)
        Me.KeyPreview = True
        Me.Name = "frmfpatient"
        Me.Text = "Etat civil"
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        Me.ResumeLayout(False)
    End Sub
End Class
