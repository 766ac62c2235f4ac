Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmchoixtypetpamosocial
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
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		Me.Label1.Location = New System.Drawing.Point(12, 12)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(396, 48)
		Me.Label1.Text = "Pour les bénéficiaires de l'ACS, le tiers payant est-il coordonné par l'assurance maladie obligatoire ?"
		Me.Command1.Location = New System.Drawing.Point(12, 72)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(192, 27)
		Me.Command1.TabIndex = 0
		Me.Command1.Text = "Tiers payant coordonné par l'AMO"
		Me.Command2.Location = New System.Drawing.Point(216, 72)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(192, 27)
		Me.Command2.TabIndex = 1
		Me.Command2.Text = "Tiers payant non coordonné"
		Me.AcceptButton = Me.Command1
		Me.ClientSize = New System.Drawing.Size(420, 111)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmchoixtypetpamosocial"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Tiers payant des bénéficiaires de l'ACS"
		Me.ResumeLayout(False)
	End Sub
End Class
End Namespace
