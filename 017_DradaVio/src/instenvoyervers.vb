' Builds seven check boxes from the ecrans captions, with the window title set from cpfrm when the
' form is constructed. OK runs updbasemajenvoyervers while the form is still open, then closes it.
Option Compare Text
''' <summary>
''' Screens of a module sent to the envoyervers table: Check1(0) to Check1(6) feed
''' setupo.updbasemajenvoyervers on OK; Annuler sets setupo.abandon.
''' </summary>
Friend Class instenvoyervers
	Inherits System.Windows.Forms.Form
	Private components As System.ComponentModel.IContainer
	Public Check1 As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim ecrans() As String = {"Fiche descriptive", "Consultation", "Ordonnance", "Certificat", "Courrier", "CRO", "Correspondance"}
		Dim i As Short
		Dim chk As System.Windows.Forms.CheckBox
		Me.components = New System.ComponentModel.Container()
		Me.Check1 = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		For i = 0 To 6
			chk = New System.Windows.Forms.CheckBox()
			chk.Location = New System.Drawing.Point(8, 8 + i * 24)
			chk.Size = New System.Drawing.Size(240, 20)
			chk.Name = "_Check1_" & i
			chk.Text = ecrans(i)
			Me.Check1.SetIndex(chk, i)
			Me.Controls.Add(chk)
		Next
		Me.Command1.Location = New System.Drawing.Point(72, 180)
		Me.Command1.Size = New System.Drawing.Size(84, 23)
		Me.Command1.Text = "&OK"
		Me.Command2.Location = New System.Drawing.Point(164, 180)
		Me.Command2.Size = New System.Drawing.Size(84, 23)
		Me.Command2.Text = "&Annuler"
		Me.ClientSize = New System.Drawing.Size(256, 212)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "instenvoyervers"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = cpfrm
		Me.ResumeLayout(False)
	End Sub
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' The update runs before Close, so the check states are still on the form while it
		' executes.
		updbasemajenvoyervers()
		Me.Close()
	End Sub
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		setupo.abandon = True
		Me.Close()
	End Sub
End Class
