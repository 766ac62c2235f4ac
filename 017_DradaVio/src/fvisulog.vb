' Read-only viewer that loads the whole log into a scrolling text box when it opens and closes on
' Fermer.
Option Compare Text
''' <summary>
''' Shows the installation log (fcDeclar.VBLogFile).
''' </summary>
Friend Class fvisulog
	Inherits System.Windows.Forms.Form
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		Me.Text1.Location = New System.Drawing.Point(8, 8)
		Me.Text1.Multiline = True
		Me.Text1.Name = "Text1"
		Me.Text1.ReadOnly = True
		Me.Text1.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.Text1.Size = New System.Drawing.Size(472, 280)
		Me.Command1.Location = New System.Drawing.Point(396, 296)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(84, 23)
		Me.Command1.Text = "&Fermer"
		Me.ClientSize = New System.Drawing.Size(488, 328)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Command1)
		Me.Name = "fvisulog"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Journal de l'installation"
		Me.ResumeLayout(False)
	End Sub
	Private Sub fvisulog_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' Encoding.Default reads the log in the system ANSI code page, and a missing file makes
		' this throw during Load.
		Text1.Text = System.IO.File.ReadAllText(VBLogFile, System.Text.Encoding.Default)
	End Sub
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Me.Close()
	End Sub
End Class
