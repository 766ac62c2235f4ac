Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FormCreateActeCCAM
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
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Text3 As System.Windows.Forms.TextBox
	Public WithEvents Text4 As System.Windows.Forms.TextBox
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Text3 = New System.Windows.Forms.TextBox()
		Me.Text4 = New System.Windows.Forms.TextBox()
		Me.Check1 = New System.Windows.Forms.CheckBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		Me.Label1.Location = New System.Drawing.Point(12, 15)
		Me.Label1.Size = New System.Drawing.Size(90, 20)
		Me.Label1.Text = "Code"
		Me.Text1.Location = New System.Drawing.Point(108, 12)
		Me.Text1.Name = "Text1"
		Me.Text1.ReadOnly = True
		Me.Text1.Size = New System.Drawing.Size(90, 20)
		Me.Label2.Location = New System.Drawing.Point(12, 43)
		Me.Label2.Size = New System.Drawing.Size(90, 20)
		Me.Label2.Text = "Libellé"
		Me.Text2.Location = New System.Drawing.Point(108, 40)
		Me.Text2.Name = "Text2"
		Me.Text2.Size = New System.Drawing.Size(340, 20)
		Me.Text2.TabIndex = 0
		Me.Label3.Location = New System.Drawing.Point(12, 71)
		Me.Label3.Size = New System.Drawing.Size(90, 20)
		Me.Label3.Text = "Regroupement"
		Me.Text3.Location = New System.Drawing.Point(108, 68)
		Me.Text3.MaxLength = 3
		Me.Text3.Name = "Text3"
		Me.Text3.Size = New System.Drawing.Size(50, 20)
		Me.Text3.TabIndex = 1
		Me.Label4.Location = New System.Drawing.Point(12, 99)
		Me.Label4.Size = New System.Drawing.Size(90, 20)
		Me.Label4.Text = "Prix unitaire"
		Me.Text4.Location = New System.Drawing.Point(108, 96)
		Me.Text4.Name = "Text4"
		Me.Text4.Size = New System.Drawing.Size(90, 20)
		Me.Text4.TabIndex = 2
		Me.Check1.Checked = True
		Me.Check1.Location = New System.Drawing.Point(108, 124)
		Me.Check1.Name = "Check1"
		Me.Check1.Size = New System.Drawing.Size(340, 20)
		Me.Check1.TabIndex = 3
		Me.Check1.Text = "Ajouter aux actes personnels"
		Me.Command1.Location = New System.Drawing.Point(260, 156)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(90, 25)
		Me.Command1.TabIndex = 4
		Me.Command1.Text = "&Créer"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.Location = New System.Drawing.Point(358, 156)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(90, 25)
		Me.Command2.TabIndex = 5
		Me.Command2.Text = "&Annuler"
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(460, 193)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Text3)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Text4)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FormCreateActeCCAM"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Création d'un acte CCAM hors cabinet"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
End Namespace
