' A dialog that edits the path of the TransCAM settings file. Load copies setupo.filenameini into
' the text box, and the browse button can replace it from a file dialog. OK writes the trimmed
' text back, while Annuler only sets setupo.abandon and leaves the path as it was.
Option Compare Text
''' <summary>
''' Asks where the TransCAM settings file (tcsoin.ini) goes: OK sets setupo.filenameini, Annuler
''' sets setupo.abandon.
''' </summary>
Friend Class Formtcini
	Inherits System.Windows.Forms.Form
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public cd1Open As System.Windows.Forms.OpenFileDialog
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Command3 = New System.Windows.Forms.Button()
		Me.cd1Open = New System.Windows.Forms.OpenFileDialog()
		Me.SuspendLayout()
		Me.Label1.Location = New System.Drawing.Point(8, 12)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(392, 16)
		Me.Label1.Text = "Fichier de paramètres de TransCAM :"
		Me.Text1.Location = New System.Drawing.Point(8, 32)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(360, 20)
		Me.Command3.Location = New System.Drawing.Point(374, 31)
		Me.Command3.Name = "Command3"
		Me.Command3.Size = New System.Drawing.Size(26, 22)
		Me.Command3.Text = "..."
		Me.Command1.Location = New System.Drawing.Point(224, 64)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(84, 23)
		Me.Command1.Text = "&OK"
		Me.Command2.Location = New System.Drawing.Point(316, 64)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(84, 23)
		Me.Command2.Text = "&Annuler"
		Me.ClientSize = New System.Drawing.Size(408, 96)
		Me.ControlBox = False
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "Formtcini"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Installation TransCAM"
		Me.ResumeLayout(False)
	End Sub
	Private Sub Formtcini_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Text1.Text = setupo.filenameini
	End Sub
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' The text is trimmed so spaces typed around the path are not stored, and an empty box
		' stores an empty path.
		setupo.filenameini = Trim(Text1.Text)
		Me.Close()
	End Sub
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		setupo.abandon = True
		Me.Close()
	End Sub
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		cd1Open.Filter = "tcsoin.ini|*.ini"
		' The dialog opens on the current entry, and if it is cancelled the box keeps its text.
		cd1Open.FileName = Text1.Text
		If cd1Open.ShowDialog() = DialogResult.OK Then Text1.Text = cd1Open.FileName
	End Sub
End Class
