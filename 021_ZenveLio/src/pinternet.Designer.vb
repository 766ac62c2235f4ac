Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class pinternet
	Inherits System.Windows.Forms.Form
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso components IsNot Nothing Then components.Dispose()
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents cProtocole As System.Windows.Forms.ComboBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents ckCompression As System.Windows.Forms.CheckBox
	Public WithEvents tNbMax As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents tDelaiARL As System.Windows.Forms.TextBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents ckSituationCourante As System.Windows.Forms.CheckBox
	Public WithEvents ckRAS As System.Windows.Forms.CheckBox
	Public WithEvents tRASnom As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents tRASuser As System.Windows.Forms.TextBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents tRASpass As System.Windows.Forms.TextBox
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents tAttente As System.Windows.Forms.TextBox
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents tConnexion As System.Windows.Forms.TextBox
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents tDeconnexion As System.Windows.Forms.TextBox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents ckEnvoiAuto As System.Windows.Forms.CheckBox
	Public WithEvents tHeure As System.Windows.Forms.TextBox
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents ckJour1 As System.Windows.Forms.CheckBox
	Public WithEvents ckJour2 As System.Windows.Forms.CheckBox
	Public WithEvents ckJour3 As System.Windows.Forms.CheckBox
	Public WithEvents ckJour4 As System.Windows.Forms.CheckBox
	Public WithEvents ckJour5 As System.Windows.Forms.CheckBox
	Public WithEvents ckJour6 As System.Windows.Forms.CheckBox
	Public WithEvents ckJour7 As System.Windows.Forms.CheckBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.Frame3 = New System.Windows.Forms.GroupBox()
		Me.cProtocole = New System.Windows.Forms.ComboBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.ckCompression = New System.Windows.Forms.CheckBox()
		Me.tNbMax = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.tDelaiARL = New System.Windows.Forms.TextBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.ckSituationCourante = New System.Windows.Forms.CheckBox()
		Me.ckRAS = New System.Windows.Forms.CheckBox()
		Me.tRASnom = New System.Windows.Forms.TextBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.tRASuser = New System.Windows.Forms.TextBox()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.tRASpass = New System.Windows.Forms.TextBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.tAttente = New System.Windows.Forms.TextBox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.tConnexion = New System.Windows.Forms.TextBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.tDeconnexion = New System.Windows.Forms.TextBox()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.ckEnvoiAuto = New System.Windows.Forms.CheckBox()
		Me.tHeure = New System.Windows.Forms.TextBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.ckJour1 = New System.Windows.Forms.CheckBox()
		Me.ckJour2 = New System.Windows.Forms.CheckBox()
		Me.ckJour3 = New System.Windows.Forms.CheckBox()
		Me.ckJour4 = New System.Windows.Forms.CheckBox()
		Me.ckJour5 = New System.Windows.Forms.CheckBox()
		Me.ckJour6 = New System.Windows.Forms.CheckBox()
		Me.ckJour7 = New System.Windows.Forms.CheckBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		Me.Frame1.Location = New System.Drawing.Point(8, 8)
		Me.Frame1.Size = New System.Drawing.Size(700, 150)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Text = "Envoi"
		Me.Controls.Add(Me.Frame1)
		Me.Frame2.Location = New System.Drawing.Point(8, 164)
		Me.Frame2.Size = New System.Drawing.Size(700, 190)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Text = "Connexion"
		Me.Controls.Add(Me.Frame2)
		Me.Frame3.Location = New System.Drawing.Point(8, 360)
		Me.Frame3.Size = New System.Drawing.Size(700, 100)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Text = "Envoi automatique"
		Me.Controls.Add(Me.Frame3)
		Me.Label1.Location = New System.Drawing.Point(10, 23)
		Me.Label1.Size = New System.Drawing.Size(260, 18)
		Me.Label1.Text = "Protocole de transmission"
		Me.Frame1.Controls.Add(Me.Label1)
		Me.cProtocole.Location = New System.Drawing.Point(276, 20)
		Me.cProtocole.Size = New System.Drawing.Size(400, 20)
		Me.cProtocole.Name = "cProtocole"
		Me.cProtocole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Frame1.Controls.Add(Me.cProtocole)
		Me.ckCompression.Location = New System.Drawing.Point(10, 44)
		Me.ckCompression.Size = New System.Drawing.Size(400, 20)
		Me.ckCompression.Name = "ckCompression"
		Me.ckCompression.Text = "Compresser les lots"
		Me.Frame1.Controls.Add(Me.ckCompression)
		Me.Label2.Location = New System.Drawing.Point(10, 71)
		Me.Label2.Size = New System.Drawing.Size(260, 18)
		Me.Label2.Text = "Nombre maximum de transmissions d'un lot"
		Me.Frame1.Controls.Add(Me.Label2)
		Me.tNbMax.Location = New System.Drawing.Point(276, 68)
		Me.tNbMax.Size = New System.Drawing.Size(50, 20)
		Me.tNbMax.Name = "tNbMax"
		Me.Frame1.Controls.Add(Me.tNbMax)
		Me.Label3.Location = New System.Drawing.Point(10, 95)
		Me.Label3.Size = New System.Drawing.Size(260, 18)
		Me.Label3.Text = "Délai après un ARL provisoire (jours)"
		Me.Frame1.Controls.Add(Me.Label3)
		Me.tDelaiARL.Location = New System.Drawing.Point(276, 92)
		Me.tDelaiARL.Size = New System.Drawing.Size(50, 20)
		Me.tDelaiARL.Name = "tDelaiARL"
		Me.Frame1.Controls.Add(Me.tDelaiARL)
		Me.ckSituationCourante.Location = New System.Drawing.Point(10, 116)
		Me.ckSituationCourante.Size = New System.Drawing.Size(400, 20)
		Me.ckSituationCourante.Name = "ckSituationCourante"
		Me.ckSituationCourante.Text = "Envoyer avec la situation courante seulement"
		Me.Frame1.Controls.Add(Me.ckSituationCourante)
		Me.ckRAS.Location = New System.Drawing.Point(10, 20)
		Me.ckRAS.Size = New System.Drawing.Size(400, 20)
		Me.ckRAS.Name = "ckRAS"
		Me.ckRAS.Text = "Connexion d'accès à distance (rasdial)"
		Me.Frame2.Controls.Add(Me.ckRAS)
		Me.Label4.Location = New System.Drawing.Point(10, 47)
		Me.Label4.Size = New System.Drawing.Size(260, 18)
		Me.Label4.Text = "Nom de la connexion"
		Me.Frame2.Controls.Add(Me.Label4)
		Me.tRASnom.Location = New System.Drawing.Point(276, 44)
		Me.tRASnom.Size = New System.Drawing.Size(400, 20)
		Me.tRASnom.Name = "tRASnom"
		Me.Frame2.Controls.Add(Me.tRASnom)
		Me.Label5.Location = New System.Drawing.Point(10, 71)
		Me.Label5.Size = New System.Drawing.Size(260, 18)
		Me.Label5.Text = "Utilisateur"
		Me.Frame2.Controls.Add(Me.Label5)
		Me.tRASuser.Location = New System.Drawing.Point(276, 68)
		Me.tRASuser.Size = New System.Drawing.Size(400, 20)
		Me.tRASuser.Name = "tRASuser"
		Me.Frame2.Controls.Add(Me.tRASuser)
		Me.Label6.Location = New System.Drawing.Point(10, 95)
		Me.Label6.Size = New System.Drawing.Size(260, 18)
		Me.Label6.Text = "Mot de passe"
		Me.Frame2.Controls.Add(Me.Label6)
		Me.tRASpass.Location = New System.Drawing.Point(276, 92)
		Me.tRASpass.Size = New System.Drawing.Size(400, 20)
		Me.tRASpass.Name = "tRASpass"
		Me.tRASpass.PasswordChar = "*"c
		Me.Frame2.Controls.Add(Me.tRASpass)
		Me.Label7.Location = New System.Drawing.Point(10, 119)
		Me.Label7.Size = New System.Drawing.Size(260, 18)
		Me.Label7.Text = "Attente après la connexion (secondes)"
		Me.Frame2.Controls.Add(Me.Label7)
		Me.tAttente.Location = New System.Drawing.Point(276, 116)
		Me.tAttente.Size = New System.Drawing.Size(50, 20)
		Me.tAttente.Name = "tAttente"
		Me.Frame2.Controls.Add(Me.tAttente)
		Me.Label8.Location = New System.Drawing.Point(10, 143)
		Me.Label8.Size = New System.Drawing.Size(260, 18)
		Me.Label8.Text = "Commande de connexion"
		Me.Frame2.Controls.Add(Me.Label8)
		Me.tConnexion.Location = New System.Drawing.Point(276, 140)
		Me.tConnexion.Size = New System.Drawing.Size(400, 20)
		Me.tConnexion.Name = "tConnexion"
		Me.Frame2.Controls.Add(Me.tConnexion)
		Me.Label9.Location = New System.Drawing.Point(10, 167)
		Me.Label9.Size = New System.Drawing.Size(260, 18)
		Me.Label9.Text = "Commande de déconnexion"
		Me.Frame2.Controls.Add(Me.Label9)
		Me.tDeconnexion.Location = New System.Drawing.Point(276, 164)
		Me.tDeconnexion.Size = New System.Drawing.Size(400, 20)
		Me.tDeconnexion.Name = "tDeconnexion"
		Me.Frame2.Controls.Add(Me.tDeconnexion)
		Me.ckEnvoiAuto.Location = New System.Drawing.Point(10, 20)
		Me.ckEnvoiAuto.Size = New System.Drawing.Size(400, 20)
		Me.ckEnvoiAuto.Name = "ckEnvoiAuto"
		Me.ckEnvoiAuto.Text = "Envoi automatique"
		Me.Frame3.Controls.Add(Me.ckEnvoiAuto)
		Me.Label10.Location = New System.Drawing.Point(10, 47)
		Me.Label10.Size = New System.Drawing.Size(260, 18)
		Me.Label10.Text = "Heure d'envoi (hh:mm)"
		Me.Frame3.Controls.Add(Me.Label10)
		Me.tHeure.Location = New System.Drawing.Point(276, 44)
		Me.tHeure.Size = New System.Drawing.Size(60, 20)
		Me.tHeure.Name = "tHeure"
		Me.Frame3.Controls.Add(Me.tHeure)
		Me.ckJour1.Location = New System.Drawing.Point(10, 70)
		Me.ckJour1.Size = New System.Drawing.Size(92, 20)
		Me.ckJour1.Name = "ckJour1"
		Me.ckJour1.Text = "Lundi"
		Me.Frame3.Controls.Add(Me.ckJour1)
		Me.ckJour2.Location = New System.Drawing.Point(106, 70)
		Me.ckJour2.Size = New System.Drawing.Size(92, 20)
		Me.ckJour2.Name = "ckJour2"
		Me.ckJour2.Text = "Mardi"
		Me.Frame3.Controls.Add(Me.ckJour2)
		Me.ckJour3.Location = New System.Drawing.Point(202, 70)
		Me.ckJour3.Size = New System.Drawing.Size(92, 20)
		Me.ckJour3.Name = "ckJour3"
		Me.ckJour3.Text = "Mercredi"
		Me.Frame3.Controls.Add(Me.ckJour3)
		Me.ckJour4.Location = New System.Drawing.Point(298, 70)
		Me.ckJour4.Size = New System.Drawing.Size(92, 20)
		Me.ckJour4.Name = "ckJour4"
		Me.ckJour4.Text = "Jeudi"
		Me.Frame3.Controls.Add(Me.ckJour4)
		Me.ckJour5.Location = New System.Drawing.Point(394, 70)
		Me.ckJour5.Size = New System.Drawing.Size(92, 20)
		Me.ckJour5.Name = "ckJour5"
		Me.ckJour5.Text = "Vendredi"
		Me.Frame3.Controls.Add(Me.ckJour5)
		Me.ckJour6.Location = New System.Drawing.Point(490, 70)
		Me.ckJour6.Size = New System.Drawing.Size(92, 20)
		Me.ckJour6.Name = "ckJour6"
		Me.ckJour6.Text = "Samedi"
		Me.Frame3.Controls.Add(Me.ckJour6)
		Me.ckJour7.Location = New System.Drawing.Point(586, 70)
		Me.ckJour7.Size = New System.Drawing.Size(92, 20)
		Me.ckJour7.Name = "ckJour7"
		Me.ckJour7.Text = "Dimanche"
		Me.Frame3.Controls.Add(Me.ckJour7)
		Me.Command1.Location = New System.Drawing.Point(520, 468)
		Me.Command1.Size = New System.Drawing.Size(90, 25)
		Me.Command1.Name = "Command1"
		Me.Command1.Text = "&OK"
		Me.Controls.Add(Me.Command1)
		Me.Command2.Location = New System.Drawing.Point(618, 468)
		Me.Command2.Size = New System.Drawing.Size(90, 25)
		Me.Command2.Name = "Command2"
		Me.Command2.Text = "&Annuler"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Controls.Add(Me.Command2)
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(716, 501)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "pinternet"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Paramètres de transmission"
		Me.ResumeLayout(False)
	End Sub
End Class
End Namespace
