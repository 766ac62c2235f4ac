Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class choixconvention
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
	Public WithEvents lv1 As System.Windows.Forms.ListView
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.lv1 = New System.Windows.Forms.ListView()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(536, 20)
		Me.Label1.Text = "Plusieurs conventions correspondent ; choisissez celle à appliquer :"
		Me.lv1.FullRowSelect = True
		Me.lv1.HideSelection = False
		Me.lv1.Location = New System.Drawing.Point(12, 32)
		Me.lv1.MultiSelect = False
		Me.lv1.Name = "lv1"
		Me.lv1.Size = New System.Drawing.Size(536, 220)
		Me.lv1.TabIndex = 0
		Me.lv1.View = System.Windows.Forms.View.Details
		Me.lv1.Columns.Add("Réseau", 190)
		Me.lv1.Columns.Add("Organisme", 190)
		Me.lv1.Columns.Add("Type de convention", 130)
		Me.Command1.Location = New System.Drawing.Point(360, 262)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(90, 25)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "&OK"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.Location = New System.Drawing.Point(458, 262)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(90, 25)
		Me.Command2.TabIndex = 2
		Me.Command2.Text = "&Annuler"
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(560, 299)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.lv1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "choixconvention"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Choix de la convention"
		Me.ResumeLayout(False)
	End Sub
End Class
End Namespace
