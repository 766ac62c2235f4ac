' Three-button prompt whose handlers only set shared flags on setupo and close. The caller reads
' miseajour and abandon once the dialog has ended.
Option Compare Text
''' <summary>
''' Asked when the TransCAM settings file already exists: update it (setupo.miseajour) or install
''' anew; Abandonner sets setupo.abandon.
''' </summary>
Friend Class frmchoix
	Inherits System.Windows.Forms.Form
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Command3 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		Me.Label1.Location = New System.Drawing.Point(8, 12)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(392, 40)
		Me.Label1.Text = "TransCAM est déjà installé sur ce poste."
		Me.Command1.Location = New System.Drawing.Point(8, 64)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(124, 23)
		Me.Command1.Text = "&Mise à jour"
		Me.Command2.Location = New System.Drawing.Point(142, 64)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(124, 23)
		Me.Command2.Text = "&Nouvelle installation"
		Me.Command3.Location = New System.Drawing.Point(276, 64)
		Me.Command3.Name = "Command3"
		Me.Command3.Size = New System.Drawing.Size(124, 23)
		Me.Command3.Text = "A&bandonner"
		Me.ClientSize = New System.Drawing.Size(408, 96)
		Me.ControlBox = False
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command3)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "frmchoix"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Installation TransCAM"
		Me.ResumeLayout(False)
	End Sub
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		setupo.miseajour = True
		Me.Close()
	End Sub
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		' Clearing miseajour here keeps a value left over from earlier from selecting an update.
		setupo.miseajour = False
		Me.Close()
	End Sub
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		' Abandon leaves miseajour unchanged.
		setupo.abandon = True
		Me.Close()
	End Sub
End Class
