Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class majSaisies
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
	Public WithEvents List1 As System.Windows.Forms.CheckedListBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.List1 = New System.Windows.Forms.CheckedListBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(496, 32)
		Me.Label1.Text = "Les actes des saisies enregistrées suivantes ont changé avec la mise à jour de la CCAM. Cochez celles à supprimer :"
		Me.List1.CheckOnClick = True
		Me.List1.Location = New System.Drawing.Point(12, 44)
		Me.List1.Name = "List1"
		Me.List1.Size = New System.Drawing.Size(496, 214)
		Me.List1.TabIndex = 0
		Me.Command1.Location = New System.Drawing.Point(262, 266)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(150, 25)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "&Supprimer les cochées"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.Location = New System.Drawing.Point(418, 266)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(90, 25)
		Me.Command2.TabIndex = 2
		Me.Command2.Text = "&Fermer"
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(520, 303)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.List1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "majSaisies"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Saisies CCAM enregistrées"
		Me.ResumeLayout(False)
	End Sub
End Class
End Namespace
