Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ParamImportConventions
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
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command3 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Check1 = New System.Windows.Forms.CheckBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Command3 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(436, 32)
		Me.Label1.Text = "Les fichiers de conventions et de regroupements reçus sont déposés dans un dossier de la boîte aux lettres, puis importés."
		Me.Label2.Location = New System.Drawing.Point(12, 50)
		Me.Label2.Size = New System.Drawing.Size(180, 18)
		Me.Label2.Text = "Dossier des fichiers reçus :"
		Me.Text1.Location = New System.Drawing.Point(196, 47)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(252, 20)
		Me.Text1.TabIndex = 0
		Me.Check1.Location = New System.Drawing.Point(12, 76)
		Me.Check1.Name = "Check1"
		Me.Check1.Size = New System.Drawing.Size(436, 20)
		Me.Check1.TabIndex = 1
		Me.Check1.Text = "Proposer le choix même quand l'annuaire ne trouve qu'une convention"
		Me.Command3.Location = New System.Drawing.Point(12, 110)
		Me.Command3.Name = "Command3"
		Me.Command3.Size = New System.Drawing.Size(150, 25)
		Me.Command3.TabIndex = 2
		Me.Command3.Text = "&Importer maintenant"
		Me.Command1.Location = New System.Drawing.Point(260, 110)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(90, 25)
		Me.Command1.TabIndex = 3
		Me.Command1.Text = "&OK"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.Location = New System.Drawing.Point(358, 110)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(90, 25)
		Me.Command2.TabIndex = 4
		Me.Command2.Text = "&Annuler"
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(460, 147)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ParamImportConventions"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Mise à jour automatique des conventions"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
End Namespace
