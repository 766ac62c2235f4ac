Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ErreurCorrection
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
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Check1 = New System.Windows.Forms.CheckBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(436, 46)
		Me.Label2.Location = New System.Drawing.Point(12, 60)
		Me.Label2.Size = New System.Drawing.Size(436, 18)
		Me.Label2.Text = "Remarques :"
		Me.Text1.Location = New System.Drawing.Point(12, 80)
		Me.Text1.MaxLength = 255
		Me.Text1.Multiline = True
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(436, 60)
		Me.Text1.TabIndex = 0
		Me.Check1.Location = New System.Drawing.Point(12, 148)
		Me.Check1.Name = "Check1"
		Me.Check1.Size = New System.Drawing.Size(200, 20)
		Me.Check1.TabIndex = 1
		Me.Check1.Text = "Erreur corrigée"
		Me.Command1.Location = New System.Drawing.Point(260, 176)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(90, 25)
		Me.Command1.TabIndex = 2
		Me.Command1.Text = "&OK"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.Location = New System.Drawing.Point(358, 176)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(90, 25)
		Me.Command2.TabIndex = 3
		Me.Command2.Text = "&Annuler"
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(460, 213)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "ErreurCorrection"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Correction de l'erreur"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
End Namespace
