Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmConfigOCT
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
	Public WithEvents octType1 As System.Windows.Forms.RadioButton
	Public WithEvents octType2 As System.Windows.Forms.RadioButton
	Public WithEvents FseEnrichieCb As System.Windows.Forms.CheckBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents octApplication As System.Windows.Forms.TextBox
	Public WithEvents octAdresseDeDestination As System.Windows.Forms.TextBox
	Public WithEvents octNumeroDuDestinataire As System.Windows.Forms.TextBox
	Public WithEvents octTypeDestinataire As System.Windows.Forms.TextBox
	Public WithEvents CertificatCombo As System.Windows.Forms.ComboBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.octType1 = New System.Windows.Forms.RadioButton()
		Me.octType2 = New System.Windows.Forms.RadioButton()
		Me.FseEnrichieCb = New System.Windows.Forms.CheckBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.octApplication = New System.Windows.Forms.TextBox()
		Me.octAdresseDeDestination = New System.Windows.Forms.TextBox()
		Me.octNumeroDuDestinataire = New System.Windows.Forms.TextBox()
		Me.octTypeDestinataire = New System.Windows.Forms.TextBox()
		Me.CertificatCombo = New System.Windows.Forms.ComboBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.Frame1.Controls.Add(Me.octType1)
		Me.Frame1.Controls.Add(Me.octType2)
		Me.Frame1.Location = New System.Drawing.Point(12, 8)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Size = New System.Drawing.Size(436, 70)
		Me.Frame1.Text = "Routage des factures vers l'OCT"
		Me.octType1.Checked = True
		Me.octType1.Location = New System.Drawing.Point(10, 20)
		Me.octType1.Name = "octType1"
		Me.octType1.Size = New System.Drawing.Size(410, 20)
		Me.octType1.Text = "Destinataire déterminé par le régime de l'assuré"
		Me.octType2.Location = New System.Drawing.Point(10, 42)
		Me.octType2.Name = "octType2"
		Me.octType2.Size = New System.Drawing.Size(410, 20)
		Me.octType2.Text = "Destinataire unique (paramètres ci-dessous)"
		Me.FseEnrichieCb.Location = New System.Drawing.Point(12, 84)
		Me.FseEnrichieCb.Name = "FseEnrichieCb"
		Me.FseEnrichieCb.Size = New System.Drawing.Size(436, 20)
		Me.FseEnrichieCb.Text = "Feuilles de soins enrichies"
		Me.Label1.Location = New System.Drawing.Point(12, 115)
		Me.Label1.Size = New System.Drawing.Size(180, 18)
		Me.Label1.Text = "Application"
		Me.octApplication.Location = New System.Drawing.Point(198, 112)
		Me.octApplication.MaxLength = 2
		Me.octApplication.Name = "octApplication"
		Me.octApplication.Size = New System.Drawing.Size(50, 20)
		Me.Label2.Location = New System.Drawing.Point(12, 141)
		Me.Label2.Size = New System.Drawing.Size(180, 18)
		Me.Label2.Text = "Type de destinataire"
		Me.octTypeDestinataire.Location = New System.Drawing.Point(198, 138)
		Me.octTypeDestinataire.MaxLength = 2
		Me.octTypeDestinataire.Name = "octTypeDestinataire"
		Me.octTypeDestinataire.Size = New System.Drawing.Size(50, 20)
		Me.Label3.Location = New System.Drawing.Point(12, 167)
		Me.Label3.Size = New System.Drawing.Size(180, 18)
		Me.Label3.Text = "Numéro du destinataire"
		Me.octNumeroDuDestinataire.Location = New System.Drawing.Point(198, 164)
		Me.octNumeroDuDestinataire.Name = "octNumeroDuDestinataire"
		Me.octNumeroDuDestinataire.Size = New System.Drawing.Size(160, 20)
		Me.Label4.Location = New System.Drawing.Point(12, 193)
		Me.Label4.Size = New System.Drawing.Size(180, 18)
		Me.Label4.Text = "Adresse de destination"
		Me.octAdresseDeDestination.Location = New System.Drawing.Point(198, 190)
		Me.octAdresseDeDestination.Name = "octAdresseDeDestination"
		Me.octAdresseDeDestination.Size = New System.Drawing.Size(250, 20)
		Me.Label5.Location = New System.Drawing.Point(12, 219)
		Me.Label5.Size = New System.Drawing.Size(180, 18)
		Me.Label5.Text = "Certificat de messagerie"
		Me.CertificatCombo.Location = New System.Drawing.Point(198, 216)
		Me.CertificatCombo.Name = "CertificatCombo"
		Me.CertificatCombo.Size = New System.Drawing.Size(250, 21)
		Me.Command1.Location = New System.Drawing.Point(260, 252)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(90, 25)
		Me.Command1.Text = "&OK"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.Location = New System.Drawing.Point(358, 252)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(90, 25)
		Me.Command2.Text = "&Annuler"
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(460, 289)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.FseEnrichieCb)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.octApplication)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.octTypeDestinataire)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.octNumeroDuDestinataire)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.octAdresseDeDestination)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.CertificatCombo)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmConfigOCT"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Configuration OCT"
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
End Namespace
