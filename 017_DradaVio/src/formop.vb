' Loads seven installation paths from the ini file into the text boxes and ticks the IxraNix box
' when the patients path (index 4) is filled. OK saves all seven only after controle_ok accepts
' them.
Option Compare Text
''' <summary>
''' Options of the TransCAM installation: the paths Text1(0) to Text1(6), keys of tcsoin.ini [general]
''' (setupo.filenameini), and Check1(0), checked by setupo.controle_ok. OK writes them back and sets
''' okformop, Annuler sets setupo.abandon.
''' </summary>
Friend Class formop
	Inherits System.Windows.Forms.Form
	Private components As System.ComponentModel.IContainer
	Public Text1 As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public Check1 As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	''' <summary>
	''' Ini keys by index: cles(i) goes with Text1(i) in both Load and OK, so this order must match
	''' the libelles labels.
	''' </summary>
	Private ReadOnly cles() As String = {"transcamini", "basefactu", "basebrouillon", "baseenvoi", "basepatient", "basedetail", "balpath"}
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim libelles() As String = {"Définition des écrans", "Base de facturation", "Base brouillon", "Base d'envoi", "Base patients IxraNix", "Base détail", "Boîtes aux lettres"}
		Dim i As Short
		Dim lbl As System.Windows.Forms.Label
		Dim txt As System.Windows.Forms.TextBox
		Dim chk As System.Windows.Forms.CheckBox
		Me.components = New System.ComponentModel.Container()
		Me.Text1 = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.Check1 = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		For i = 0 To 6
			lbl = New System.Windows.Forms.Label()
			lbl.Location = New System.Drawing.Point(8, 12 + i * 26)
			lbl.Size = New System.Drawing.Size(150, 16)
			lbl.Text = libelles(i)
			txt = New System.Windows.Forms.TextBox()
			txt.Location = New System.Drawing.Point(160, 10 + i * 26)
			txt.Size = New System.Drawing.Size(320, 20)
			txt.Name = "_Text1_" & i
			Me.Text1.SetIndex(txt, i)
			Me.Controls.Add(lbl)
			Me.Controls.Add(txt)
		Next
		chk = New System.Windows.Forms.CheckBox()
		chk.Location = New System.Drawing.Point(160, 194)
		chk.Size = New System.Drawing.Size(320, 20)
		chk.Name = "_Check1_0"
		chk.Text = "Liaison avec IxraNix"
		Me.Check1.SetIndex(chk, 0)
		Me.Controls.Add(chk)
		Me.Command1.Location = New System.Drawing.Point(304, 224)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(84, 23)
		Me.Command1.Text = "&OK"
		Me.Command2.Location = New System.Drawing.Point(396, 224)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(84, 23)
		Me.Command2.Text = "&Annuler"
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.ClientSize = New System.Drawing.Size(488, 256)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "formop"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Options de l'installation TransCAM"
		Me.ResumeLayout(False)
	End Sub
	Private Sub formop_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim i As Short
		For i = 0 To 6
			Text1(i).Text = ReadIniFile(setupo.filenameini, "general", cles(i))
		Next
		' An empty patients path leaves the box unchecked, as it was built.
		If Text1(4).Text <> "" Then Check1(0).CheckState = System.Windows.Forms.CheckState.Checked
	End Sub
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		Dim i As Short
		' If controle_ok refuses, nothing is written and the form stays open.
		If controle_ok() Then
			For i = 0 To 6
				WritePrivateProfileString("general", cles(i), Text1(i).Text, setupo.filenameini)
			Next
			okformop = True
			Me.Close()
		End If
	End Sub
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		setupo.abandon = True
		Me.Close()
	End Sub
End Class
