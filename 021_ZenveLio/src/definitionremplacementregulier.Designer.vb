Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class definitionremplacementregulier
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
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents Check2 As System.Windows.Forms.CheckBox
	Public WithEvents Check3 As System.Windows.Forms.CheckBox
	Public WithEvents Check4 As System.Windows.Forms.CheckBox
	Public WithEvents Check5 As System.Windows.Forms.CheckBox
	Public WithEvents Check6 As System.Windows.Forms.CheckBox
	Public WithEvents Check7 As System.Windows.Forms.CheckBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Check8 As System.Windows.Forms.CheckBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Check1 = New System.Windows.Forms.CheckBox()
		Me.Check2 = New System.Windows.Forms.CheckBox()
		Me.Check3 = New System.Windows.Forms.CheckBox()
		Me.Check4 = New System.Windows.Forms.CheckBox()
		Me.Check5 = New System.Windows.Forms.CheckBox()
		Me.Check6 = New System.Windows.Forms.CheckBox()
		Me.Check7 = New System.Windows.Forms.CheckBox()
		Me.Check8 = New System.Windows.Forms.CheckBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.Frame1.Controls.Add(Me.Check1)
		Me.Frame1.Controls.Add(Me.Check2)
		Me.Frame1.Controls.Add(Me.Check3)
		Me.Frame1.Controls.Add(Me.Check4)
		Me.Frame1.Controls.Add(Me.Check5)
		Me.Frame1.Controls.Add(Me.Check6)
		Me.Frame1.Controls.Add(Me.Check7)
		Me.Frame1.Location = New System.Drawing.Point(12, 8)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Size = New System.Drawing.Size(344, 74)
		Me.Frame1.Text = "Jours de remplacement"
		Me.Check1.Location = New System.Drawing.Point(10, 20)
		Me.Check1.Size = New System.Drawing.Size(80, 20)
		Me.Check1.Text = "Lundi"
		Me.Check2.Location = New System.Drawing.Point(92, 20)
		Me.Check2.Size = New System.Drawing.Size(80, 20)
		Me.Check2.Text = "Mardi"
		Me.Check3.Location = New System.Drawing.Point(174, 20)
		Me.Check3.Size = New System.Drawing.Size(80, 20)
		Me.Check3.Text = "Mercredi"
		Me.Check4.Location = New System.Drawing.Point(256, 20)
		Me.Check4.Size = New System.Drawing.Size(80, 20)
		Me.Check4.Text = "Jeudi"
		Me.Check5.Location = New System.Drawing.Point(10, 44)
		Me.Check5.Size = New System.Drawing.Size(80, 20)
		Me.Check5.Text = "Vendredi"
		Me.Check6.Location = New System.Drawing.Point(92, 44)
		Me.Check6.Size = New System.Drawing.Size(80, 20)
		Me.Check6.Text = "Samedi"
		Me.Check7.Location = New System.Drawing.Point(174, 44)
		Me.Check7.Size = New System.Drawing.Size(80, 20)
		Me.Check7.Text = "Dimanche"
		Me.Check8.Location = New System.Drawing.Point(12, 90)
		Me.Check8.Name = "Check8"
		Me.Check8.Size = New System.Drawing.Size(300, 20)
		Me.Check8.Text = "Seulement pendant la période"
		Me.Label1.Location = New System.Drawing.Point(30, 118)
		Me.Label1.Size = New System.Drawing.Size(30, 20)
		Me.Label1.Text = "du"
		Me.Text1.Location = New System.Drawing.Point(62, 116)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(90, 20)
		Me.Label2.Location = New System.Drawing.Point(164, 118)
		Me.Label2.Size = New System.Drawing.Size(30, 20)
		Me.Label2.Text = "au"
		Me.Text2.Location = New System.Drawing.Point(196, 116)
		Me.Text2.Name = "Text2"
		Me.Text2.Size = New System.Drawing.Size(90, 20)
		Me.Command1.Location = New System.Drawing.Point(168, 152)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(90, 25)
		Me.Command1.Text = "&OK"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.Location = New System.Drawing.Point(266, 152)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(90, 25)
		Me.Command2.Text = "&Annuler"
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(368, 189)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Check8)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "definitionremplacementregulier"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Remplacement régulier"
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
End Namespace
