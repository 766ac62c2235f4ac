' Prompt that stores the trimmed name and first name in nomdoc and prenomdoc, then closes. With
' ControlBox off, OK is its only button.
Option Compare Text
''' <summary>
''' Name of the practitioner of a new IxraNix installation (IxraNix.nomdoc, prenomdoc).
''' </summary>
Friend Class namebox
	Inherits System.Windows.Forms.Form
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		Me.Label1.Location = New System.Drawing.Point(8, 14)
		Me.Label1.Size = New System.Drawing.Size(80, 16)
		Me.Label1.Text = "Nom :"
		Me.Text1.Location = New System.Drawing.Point(92, 12)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(220, 20)
		Me.Label2.Location = New System.Drawing.Point(8, 42)
		Me.Label2.Size = New System.Drawing.Size(80, 16)
		Me.Label2.Text = "Prénom :"
		Me.Text2.Location = New System.Drawing.Point(92, 40)
		Me.Text2.Name = "Text2"
		Me.Text2.Size = New System.Drawing.Size(220, 20)
		Me.Command1.Location = New System.Drawing.Point(228, 72)
		Me.Command1.Size = New System.Drawing.Size(84, 23)
		Me.Command1.Text = "&OK"
		Me.ClientSize = New System.Drawing.Size(320, 104)
		Me.ControlBox = False
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Text2)
		Me.Controls.Add(Me.Command1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "namebox"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Praticien"
		Me.ResumeLayout(False)
	End Sub
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' Trim removes the surrounding spaces, and empty fields are accepted and stored as empty
		' strings.
		nomdoc = Trim(Text1.Text)
		prenomdoc = Trim(Text2.Text)
		Me.Close()
	End Sub
End Class
