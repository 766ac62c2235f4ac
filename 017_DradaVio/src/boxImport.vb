' Two groups of radio buttons pick the drug dictionary and the scanning software. OK turns the two
' choices into short codes in typevidal and typeimport, and Annuler puts "exit" in both.
Option Compare Text
''' <summary>
''' Choice of the drug dictionary (ImpVidAg.typevidal, for the Vidal link) and of the scanning
''' software (ImpVidAg.typeimport, for the import module); Annuler gives "exit" to both.
''' </summary>
Friend Class boxImport
	Inherits System.Windows.Forms.Form
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents OptDico As System.Windows.Forms.RadioButton
	Public WithEvents OptMdvidal As System.Windows.Forms.RadioButton
	Public WithEvents OptThesaurus As System.Windows.Forms.RadioButton
	Public WithEvents OptPaperport As System.Windows.Forms.RadioButton
	Public WithEvents OptPagekeeper As System.Windows.Forms.RadioButton
	Public WithEvents OptImport As System.Windows.Forms.RadioButton
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.OptDico = New System.Windows.Forms.RadioButton()
		Me.OptMdvidal = New System.Windows.Forms.RadioButton()
		Me.OptThesaurus = New System.Windows.Forms.RadioButton()
		Me.OptPaperport = New System.Windows.Forms.RadioButton()
		Me.OptPagekeeper = New System.Windows.Forms.RadioButton()
		Me.OptImport = New System.Windows.Forms.RadioButton()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		Me.Frame1.Location = New System.Drawing.Point(8, 8)
		Me.Frame1.Size = New System.Drawing.Size(196, 100)
		Me.Frame1.Text = "Dictionnaire"
		Me.Frame2.Location = New System.Drawing.Point(212, 8)
		Me.Frame2.Size = New System.Drawing.Size(196, 100)
		Me.Frame2.Text = "Numérisation"
		Me.OptDico.Checked = True
		Me.OptDico.Location = New System.Drawing.Point(8, 20)
		Me.OptDico.Size = New System.Drawing.Size(180, 20)
		Me.OptDico.Text = "Dictionnaire VIDAL CD-ROM"
		Me.OptMdvidal.Location = New System.Drawing.Point(8, 44)
		Me.OptMdvidal.Size = New System.Drawing.Size(180, 20)
		Me.OptMdvidal.Text = "MédiaVidal"
		Me.OptThesaurus.Location = New System.Drawing.Point(8, 68)
		Me.OptThesaurus.Size = New System.Drawing.Size(180, 20)
		Me.OptThesaurus.Text = "Thésaurus Vidal"
		Me.OptPaperport.Checked = True
		Me.OptPaperport.Location = New System.Drawing.Point(8, 20)
		Me.OptPaperport.Size = New System.Drawing.Size(180, 20)
		Me.OptPaperport.Text = "PaperPort"
		Me.OptPagekeeper.Location = New System.Drawing.Point(8, 44)
		Me.OptPagekeeper.Size = New System.Drawing.Size(180, 20)
		Me.OptPagekeeper.Text = "PageKeeper"
		Me.OptImport.Location = New System.Drawing.Point(8, 68)
		Me.OptImport.Size = New System.Drawing.Size(180, 20)
		Me.OptImport.Text = "Module Import"
		Me.Frame1.Controls.Add(Me.OptDico)
		Me.Frame1.Controls.Add(Me.OptMdvidal)
		Me.Frame1.Controls.Add(Me.OptThesaurus)
		Me.Frame2.Controls.Add(Me.OptPaperport)
		Me.Frame2.Controls.Add(Me.OptPagekeeper)
		Me.Frame2.Controls.Add(Me.OptImport)
		Me.Command1.Location = New System.Drawing.Point(232, 116)
		Me.Command1.Size = New System.Drawing.Size(84, 23)
		Me.Command1.Text = "&OK"
		Me.Command2.Location = New System.Drawing.Point(324, 116)
		Me.Command2.Size = New System.Drawing.Size(84, 23)
		Me.Command2.Text = "&Annuler"
		Me.ClientSize = New System.Drawing.Size(416, 148)
		Me.ControlBox = False
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "boxImport"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Installation"
		Me.ResumeLayout(False)
	End Sub
	Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
		' The nested IIf takes the first checked option, so the third code is used when neither of
		' the first two is checked. With the designer defaults (VIDAL CD-ROM and PaperPort), OK
		' gives DICO and ppp.
		typevidal = IIf(OptDico.Checked, "DICO", IIf(OptMdvidal.Checked, "MDVIDAL", "THESAURUS"))
		typeimport = IIf(OptPaperport.Checked, "ppp", IIf(OptPagekeeper.Checked, "pk", "import"))
		Me.Close()
	End Sub
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		typevidal = "exit"
		typeimport = "exit"
		Me.Close()
	End Sub
End Class
