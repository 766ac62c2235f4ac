Partial Class instobj
    Inherits System.Windows.Forms.Form

    Public WithEvents Check1 As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents CheckOM As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents Frame5 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents Option1 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.Cd1Open = New System.Windows.Forms.OpenFileDialog()
		Me.Image1 = New System.Windows.Forms.PictureBox()
		Me.Command3 = New System.Windows.Forms.Button()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Command4 = New System.Windows.Forms.Button()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Text3 = New System.Windows.Forms.TextBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Frame3 = New System.Windows.Forms.GroupBox()
		Me._Check1_0 = New System.Windows.Forms.CheckBox()
		Me._Check1_1 = New System.Windows.Forms.CheckBox()
		Me._Check1_2 = New System.Windows.Forms.CheckBox()
		Me._Check1_3 = New System.Windows.Forms.CheckBox()
		Me._Check1_4 = New System.Windows.Forms.CheckBox()
		Me._Check1_5 = New System.Windows.Forms.CheckBox()
		Me.Frame4 = New System.Windows.Forms.GroupBox()
		Me._Frame5_0 = New System.Windows.Forms.GroupBox()
		Me.Comboappareils = New System.Windows.Forms.ComboBox()
		Me.Label15 = New System.Windows.Forms.Label()
		Me.Combo1 = New System.Windows.Forms.ComboBox()
		Me.Label6 = New System.Windows.Forms.Label()
		Me.Textevitessea = New System.Windows.Forms.TextBox()
		Me.Labelexe = New System.Windows.Forms.Label()
		Me.Textcheminexe = New System.Windows.Forms.TextBox()
		Me.Labeldata = New System.Windows.Forms.Label()
		Me.Textchemindata = New System.Windows.Forms.TextBox()
		Me._Frame5_1 = New System.Windows.Forms.GroupBox()
		Me.Label7 = New System.Windows.Forms.Label()
		Me.Text5 = New System.Windows.Forms.TextBox()
		Me.Command5 = New System.Windows.Forms.Button()
		Me._Frame5_2 = New System.Windows.Forms.GroupBox()
		Me.Comboapptymp = New System.Windows.Forms.ComboBox()
		Me.Label16 = New System.Windows.Forms.Label()
		Me.Combo2 = New System.Windows.Forms.ComboBox()
		Me.Label8 = New System.Windows.Forms.Label()
		Me.Textevitessei = New System.Windows.Forms.TextBox()
		Me.tlabelexe = New System.Windows.Forms.Label()
		Me.tTextcheminexe = New System.Windows.Forms.TextBox()
		Me.tlabeldata = New System.Windows.Forms.Label()
		Me.ttextchemindata = New System.Windows.Forms.TextBox()
		Me._Frame5_3 = New System.Windows.Forms.GroupBox()
		Me.Check2 = New System.Windows.Forms.CheckBox()
		Me.Label9 = New System.Windows.Forms.Label()
		Me.Combo3 = New System.Windows.Forms.ComboBox()
		Me.Check3 = New System.Windows.Forms.CheckBox()
		Me._Option1_10 = New System.Windows.Forms.RadioButton()
		Me._Option1_11 = New System.Windows.Forms.RadioButton()
		Me.Check4 = New System.Windows.Forms.CheckBox()
		Me._Frame5_4 = New System.Windows.Forms.GroupBox()
		Me.Label10 = New System.Windows.Forms.Label()
		Me.Text6 = New System.Windows.Forms.TextBox()
		Me.Label11 = New System.Windows.Forms.Label()
		Me.Text7 = New System.Windows.Forms.TextBox()
		Me.Label12 = New System.Windows.Forms.Label()
		Me.Text8 = New System.Windows.Forms.TextBox()
		Me.Label13 = New System.Windows.Forms.Label()
		Me.Text9 = New System.Windows.Forms.TextBox()
		Me.Label14 = New System.Windows.Forms.Label()
		Me.Text10 = New System.Windows.Forms.TextBox()
		Me._Frame5_5 = New System.Windows.Forms.GroupBox()
		Me._CheckOM_0 = New System.Windows.Forms.CheckBox()
		Me._CheckOM_1 = New System.Windows.Forms.CheckBox()
		Me._CheckOM_2 = New System.Windows.Forms.CheckBox()
		Me._Frame5_99 = New System.Windows.Forms.GroupBox()
		Me.GBlGDT = New System.Windows.Forms.GroupBox()
		Me.Label17 = New System.Windows.Forms.Label()
		Me.lGDTrepexe = New System.Windows.Forms.TextBox()
		Me.Label18 = New System.Windows.Forms.Label()
		Me.lGDTREPDATA = New System.Windows.Forms.TextBox()
		Me.Label19 = New System.Windows.Forms.Label()
		Me.lGDTpdata = New System.Windows.Forms.TextBox()
		Me.Label20 = New System.Windows.Forms.Label()
		Me.lgdtusr = New System.Windows.Forms.TextBox()
		Me.Label21 = New System.Windows.Forms.Label()
		Me.lgdtpw = New System.Windows.Forms.TextBox()
		Me.Label22 = New System.Windows.Forms.Label()
		Me.lGDTfichierretour = New System.Windows.Forms.TextBox()
		Me.Framerecap = New System.Windows.Forms.GroupBox()
		Me.Text4 = New System.Windows.Forms.TextBox()
		Me.Check1 = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
		Me.CheckOM = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
		Me.Frame5 = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
		Me.Option1 = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.SuspendLayout()
		Me.Image1.Location = New System.Drawing.Point(0, 0)
		Me.Image1.Name = "Image1"
		Me.Image1.Size = New System.Drawing.Size(50, 246)
		Me.Controls.Add(Me.Image1)
		Me.Command3.Location = New System.Drawing.Point(180, 216)
		Me.Command3.Name = "Command3"
		Me.Command3.Size = New System.Drawing.Size(90, 23)
		Me.Command3.Text = "< &Précédent"
		Me.Controls.Add(Me.Command3)
		Me.Command1.Location = New System.Drawing.Point(276, 216)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(90, 23)
		Me.Command1.Text = "&Continuer >"
		Me.Controls.Add(Me.Command1)
		Me.Command2.Location = New System.Drawing.Point(372, 216)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(90, 23)
		Me.Command2.Text = "&Annuler"
		Me.Controls.Add(Me.Command2)
		Me.Frame1.Location = New System.Drawing.Point(56, 7)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Size = New System.Drawing.Size(420, 200)
		Me.Frame1.Text = "Fichier de configuration"
		Me.Controls.Add(Me.Frame1)
		Me.Label4.Location = New System.Drawing.Point(8, 24)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(400, 32)
		Me.Label4.Text = "Indiquez le fichier de configuration IxraNix du poste (fisim32.ini)."
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Text1.Location = New System.Drawing.Point(8, 64)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(370, 20)
		Me.Frame1.Controls.Add(Me.Text1)
		Me.Command4.Location = New System.Drawing.Point(384, 63)
		Me.Command4.Name = "Command4"
		Me.Command4.Size = New System.Drawing.Size(26, 22)
		Me.Command4.Text = "..."
		Me.Frame1.Controls.Add(Me.Command4)
		Me.Label5.Location = New System.Drawing.Point(8, 96)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(400, 32)
		Me.Label5.Text = "Cliquez sur Continuer pour passer à l'étape suivante."
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame2.Location = New System.Drawing.Point(56, 7)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Size = New System.Drawing.Size(420, 200)
		Me.Frame2.Text = "Poste"
		Me.Frame2.Visible = False
		Me.Controls.Add(Me.Frame2)
		Me.Label3.Location = New System.Drawing.Point(8, 24)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(400, 16)
		Me.Label3.Text = "Fichier de configuration :"
		Me.Frame2.Controls.Add(Me.Label3)
		Me.Text3.Location = New System.Drawing.Point(8, 42)
		Me.Text3.Name = "Text3"
		Me.Text3.Size = New System.Drawing.Size(400, 20)
		Me.Frame2.Controls.Add(Me.Text3)
		Me.Label2.Location = New System.Drawing.Point(8, 70)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(400, 16)
		Me.Label2.Text = "Poste : "
		Me.Frame2.Controls.Add(Me.Label2)
		Me.Label1.Location = New System.Drawing.Point(8, 96)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(400, 16)
		Me.Label1.Text = "Chemin des objets :"
		Me.Frame2.Controls.Add(Me.Label1)
		Me.Text2.Location = New System.Drawing.Point(8, 114)
		Me.Text2.Name = "Text2"
		Me.Text2.Size = New System.Drawing.Size(400, 20)
		Me.Frame2.Controls.Add(Me.Text2)
		Me.Frame3.Location = New System.Drawing.Point(56, 7)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Size = New System.Drawing.Size(420, 200)
		Me.Frame3.Text = "Ecrans à installer"
		Me.Frame3.Visible = False
		Me.Controls.Add(Me.Frame3)
		Me._Check1_0.Location = New System.Drawing.Point(8, 24)
		Me._Check1_0.Name = "_Check1_0"
		Me._Check1_0.Size = New System.Drawing.Size(200, 20)
		Me._Check1_0.Text = "Fiche descriptive"
		Me.Frame3.Controls.Add(Me._Check1_0)
		Me._Check1_1.Location = New System.Drawing.Point(8, 52)
		Me._Check1_1.Name = "_Check1_1"
		Me._Check1_1.Size = New System.Drawing.Size(200, 20)
		Me._Check1_1.Text = "Consultation"
		Me.Frame3.Controls.Add(Me._Check1_1)
		Me._Check1_2.Location = New System.Drawing.Point(8, 80)
		Me._Check1_2.Name = "_Check1_2"
		Me._Check1_2.Size = New System.Drawing.Size(200, 20)
		Me._Check1_2.Text = "Ordonnance"
		Me.Frame3.Controls.Add(Me._Check1_2)
		Me._Check1_3.Location = New System.Drawing.Point(213, 24)
		Me._Check1_3.Name = "_Check1_3"
		Me._Check1_3.Size = New System.Drawing.Size(200, 20)
		Me._Check1_3.Text = "Toujours : fiche descriptive"
		Me.Frame3.Controls.Add(Me._Check1_3)
		Me._Check1_4.Location = New System.Drawing.Point(213, 52)
		Me._Check1_4.Name = "_Check1_4"
		Me._Check1_4.Size = New System.Drawing.Size(200, 20)
		Me._Check1_4.Text = "Toujours : consultation"
		Me.Frame3.Controls.Add(Me._Check1_4)
		Me._Check1_5.Location = New System.Drawing.Point(213, 80)
		Me._Check1_5.Name = "_Check1_5"
		Me._Check1_5.Size = New System.Drawing.Size(200, 20)
		Me._Check1_5.Text = "Toujours : ordonnance"
		Me.Frame3.Controls.Add(Me._Check1_5)
		Me.Frame4.Location = New System.Drawing.Point(56, 7)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.Size = New System.Drawing.Size(420, 200)
		Me.Frame4.Text = ""
		Me.Frame4.Visible = False
		Me.Controls.Add(Me.Frame4)
		Me._Frame5_0.Location = New System.Drawing.Point(56, 7)
		Me._Frame5_0.Name = "_Frame5_0"
		Me._Frame5_0.Size = New System.Drawing.Size(420, 200)
		Me._Frame5_0.Text = "Audiométrie"
		Me._Frame5_0.Visible = False
		Me.Controls.Add(Me._Frame5_0)
		Me.Comboappareils.Location = New System.Drawing.Point(8, 24)
		Me.Comboappareils.Name = "Comboappareils"
		Me.Comboappareils.Size = New System.Drawing.Size(150, 21)
		Me._Frame5_0.Controls.Add(Me.Comboappareils)
		Me.Label15.Location = New System.Drawing.Point(8, 56)
		Me.Label15.Name = "Label15"
		Me.Label15.Size = New System.Drawing.Size(100, 16)
		Me.Label15.Text = "Port COM :"
		Me._Frame5_0.Controls.Add(Me.Label15)
		Me.Combo1.Location = New System.Drawing.Point(112, 54)
		Me.Combo1.Name = "Combo1"
		Me.Combo1.Size = New System.Drawing.Size(100, 21)
		For i As Integer = 1 To 32 : Me.Combo1.Items.Add("COM" & i) : Next
		Me._Frame5_0.Controls.Add(Me.Combo1)
		Me.Label6.Location = New System.Drawing.Point(8, 84)
		Me.Label6.Name = "Label6"
		Me.Label6.Size = New System.Drawing.Size(100, 16)
		Me.Label6.Text = "Vitesse :"
		Me._Frame5_0.Controls.Add(Me.Label6)
		Me.Textevitessea.Location = New System.Drawing.Point(112, 82)
		Me.Textevitessea.Name = "Textevitessea"
		Me.Textevitessea.Size = New System.Drawing.Size(100, 20)
		Me._Frame5_0.Controls.Add(Me.Textevitessea)
		Me.Labelexe.Location = New System.Drawing.Point(8, 112)
		Me.Labelexe.Name = "Labelexe"
		Me.Labelexe.Size = New System.Drawing.Size(400, 16)
		Me._Frame5_0.Controls.Add(Me.Labelexe)
		Me.Textcheminexe.Location = New System.Drawing.Point(8, 130)
		Me.Textcheminexe.Name = "Textcheminexe"
		Me.Textcheminexe.Size = New System.Drawing.Size(400, 20)
		Me._Frame5_0.Controls.Add(Me.Textcheminexe)
		Me.Labeldata.Location = New System.Drawing.Point(8, 154)
		Me.Labeldata.Name = "Labeldata"
		Me.Labeldata.Size = New System.Drawing.Size(400, 16)
		Me._Frame5_0.Controls.Add(Me.Labeldata)
		Me.Textchemindata.Location = New System.Drawing.Point(8, 172)
		Me.Textchemindata.Name = "Textchemindata"
		Me.Textchemindata.Size = New System.Drawing.Size(400, 20)
		Me._Frame5_0.Controls.Add(Me.Textchemindata)
		Me._Frame5_1.Location = New System.Drawing.Point(56, 7)
		Me._Frame5_1.Name = "_Frame5_1"
		Me._Frame5_1.Size = New System.Drawing.Size(420, 200)
		Me._Frame5_1.Text = "Cardiologie"
		Me._Frame5_1.Visible = False
		Me.Controls.Add(Me._Frame5_1)
		Me.Label7.Location = New System.Drawing.Point(8, 24)
		Me.Label7.Name = "Label7"
		Me.Label7.Size = New System.Drawing.Size(400, 16)
		Me.Label7.Text = "Base des objets de saisie :"
		Me._Frame5_1.Controls.Add(Me.Label7)
		Me.Text5.Location = New System.Drawing.Point(8, 42)
		Me.Text5.Name = "Text5"
		Me.Text5.Size = New System.Drawing.Size(370, 20)
		Me._Frame5_1.Controls.Add(Me.Text5)
		Me.Command5.Location = New System.Drawing.Point(384, 41)
		Me.Command5.Name = "Command5"
		Me.Command5.Size = New System.Drawing.Size(26, 22)
		Me.Command5.Text = "..."
		Me._Frame5_1.Controls.Add(Me.Command5)
		Me._Frame5_2.Location = New System.Drawing.Point(56, 7)
		Me._Frame5_2.Name = "_Frame5_2"
		Me._Frame5_2.Size = New System.Drawing.Size(420, 200)
		Me._Frame5_2.Text = "Impédancemétrie"
		Me._Frame5_2.Visible = False
		Me.Controls.Add(Me._Frame5_2)
		Me.Comboapptymp.Location = New System.Drawing.Point(8, 24)
		Me.Comboapptymp.Name = "Comboapptymp"
		Me.Comboapptymp.Size = New System.Drawing.Size(150, 21)
		Me._Frame5_2.Controls.Add(Me.Comboapptymp)
		Me.Label16.Location = New System.Drawing.Point(8, 56)
		Me.Label16.Name = "Label16"
		Me.Label16.Size = New System.Drawing.Size(100, 16)
		Me.Label16.Text = "Port COM :"
		Me._Frame5_2.Controls.Add(Me.Label16)
		Me.Combo2.Location = New System.Drawing.Point(112, 54)
		Me.Combo2.Name = "Combo2"
		Me.Combo2.Size = New System.Drawing.Size(100, 21)
		For i As Integer = 1 To 32 : Me.Combo2.Items.Add("COM" & i) : Next
		Me._Frame5_2.Controls.Add(Me.Combo2)
		Me.Label8.Location = New System.Drawing.Point(8, 84)
		Me.Label8.Name = "Label8"
		Me.Label8.Size = New System.Drawing.Size(100, 16)
		Me.Label8.Text = "Vitesse :"
		Me._Frame5_2.Controls.Add(Me.Label8)
		Me.Textevitessei.Location = New System.Drawing.Point(112, 82)
		Me.Textevitessei.Name = "Textevitessei"
		Me.Textevitessei.Size = New System.Drawing.Size(100, 20)
		Me._Frame5_2.Controls.Add(Me.Textevitessei)
		Me.tlabelexe.Location = New System.Drawing.Point(8, 112)
		Me.tlabelexe.Name = "tlabelexe"
		Me.tlabelexe.Size = New System.Drawing.Size(400, 16)
		Me._Frame5_2.Controls.Add(Me.tlabelexe)
		Me.tTextcheminexe.Location = New System.Drawing.Point(8, 130)
		Me.tTextcheminexe.Name = "tTextcheminexe"
		Me.tTextcheminexe.Size = New System.Drawing.Size(400, 20)
		Me._Frame5_2.Controls.Add(Me.tTextcheminexe)
		Me.tlabeldata.Location = New System.Drawing.Point(8, 154)
		Me.tlabeldata.Name = "tlabeldata"
		Me.tlabeldata.Size = New System.Drawing.Size(400, 16)
		Me._Frame5_2.Controls.Add(Me.tlabeldata)
		Me.ttextchemindata.Location = New System.Drawing.Point(8, 172)
		Me.ttextchemindata.Name = "ttextchemindata"
		Me.ttextchemindata.Size = New System.Drawing.Size(400, 20)
		Me._Frame5_2.Controls.Add(Me.ttextchemindata)
		Me._Frame5_3.Location = New System.Drawing.Point(56, 7)
		Me._Frame5_3.Name = "_Frame5_3"
		Me._Frame5_3.Size = New System.Drawing.Size(420, 200)
		Me._Frame5_3.Text = "Vidéo"
		Me._Frame5_3.Visible = False
		Me.Controls.Add(Me._Frame5_3)
		Me.Check2.Location = New System.Drawing.Point(8, 24)
		Me.Check2.Name = "Check2"
		Me.Check2.Size = New System.Drawing.Size(200, 20)
		Me.Check2.Text = "Pédale"
		Me._Frame5_3.Controls.Add(Me.Check2)
		Me.Label9.Location = New System.Drawing.Point(8, 54)
		Me.Label9.Name = "Label9"
		Me.Label9.Size = New System.Drawing.Size(100, 16)
		Me.Label9.Text = "Port pédale :"
		Me._Frame5_3.Controls.Add(Me.Label9)
		Me.Combo3.Location = New System.Drawing.Point(112, 52)
		Me.Combo3.Name = "Combo3"
		Me.Combo3.Size = New System.Drawing.Size(100, 21)
		For i As Integer = 1 To 32 : Me.Combo3.Items.Add("COM" & i) : Next
		Me._Frame5_3.Controls.Add(Me.Combo3)
		Me.Check3.Location = New System.Drawing.Point(8, 80)
		Me.Check3.Name = "Check3"
		Me.Check3.Size = New System.Drawing.Size(200, 20)
		Me.Check3.Text = "Inversion de la pédale"
		Me._Frame5_3.Controls.Add(Me.Check3)
		Me._Option1_10.Location = New System.Drawing.Point(8, 106)
		Me._Option1_10.Name = "_Option1_10"
		Me._Option1_10.Size = New System.Drawing.Size(200, 20)
		Me._Option1_10.Text = "Pédale : option 0"
		Me._Frame5_3.Controls.Add(Me._Option1_10)
		Me._Option1_11.Location = New System.Drawing.Point(8, 130)
		Me._Option1_11.Name = "_Option1_11"
		Me._Option1_11.Size = New System.Drawing.Size(200, 20)
		Me._Option1_11.Text = "Pédale : option 1"
		Me._Frame5_3.Controls.Add(Me._Option1_11)
		Me.Check4.Location = New System.Drawing.Point(8, 156)
		Me.Check4.Name = "Check4"
		Me.Check4.Size = New System.Drawing.Size(200, 20)
		Me.Check4.Text = "Pas de capture"
		Me._Frame5_3.Controls.Add(Me.Check4)
		Me._Frame5_4.Location = New System.Drawing.Point(56, 7)
		Me._Frame5_4.Name = "_Frame5_4"
		Me._Frame5_4.Size = New System.Drawing.Size(420, 200)
		Me._Frame5_4.Text = "Paramètres"
		Me._Frame5_4.Visible = False
		Me.Controls.Add(Me._Frame5_4)
		Me.Label10.Location = New System.Drawing.Point(8, 24)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(130, 16)
		Me.Label10.Text = "Nom du médecin"
		Me._Frame5_4.Controls.Add(Me.Label10)
		Me.Text6.Location = New System.Drawing.Point(140, 22)
		Me.Text6.Name = "Text6"
		Me.Text6.Size = New System.Drawing.Size(220, 20)
		Me._Frame5_4.Controls.Add(Me.Text6)
		Me.Label11.Location = New System.Drawing.Point(8, 46)
		Me.Label11.Name = "Label11"
		Me.Label11.Size = New System.Drawing.Size(130, 16)
		Me.Label11.Text = "Examinateur"
		Me._Frame5_4.Controls.Add(Me.Label11)
		Me.Text7.Location = New System.Drawing.Point(140, 44)
		Me.Text7.Name = "Text7"
		Me.Text7.Size = New System.Drawing.Size(220, 20)
		Me._Frame5_4.Controls.Add(Me.Text7)
		Me.Label12.Location = New System.Drawing.Point(8, 68)
		Me.Label12.Name = "Label12"
		Me.Label12.Size = New System.Drawing.Size(130, 16)
		Me.Label12.Text = "Cabinet"
		Me._Frame5_4.Controls.Add(Me.Label12)
		Me.Text8.Location = New System.Drawing.Point(140, 66)
		Me.Text8.Name = "Text8"
		Me.Text8.Size = New System.Drawing.Size(220, 20)
		Me._Frame5_4.Controls.Add(Me.Text8)
		Me.Label13.Location = New System.Drawing.Point(8, 90)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(130, 16)
		Me.Label13.Text = "Adresse 1"
		Me._Frame5_4.Controls.Add(Me.Label13)
		Me.Text9.Location = New System.Drawing.Point(140, 88)
		Me.Text9.Name = "Text9"
		Me.Text9.Size = New System.Drawing.Size(220, 20)
		Me._Frame5_4.Controls.Add(Me.Text9)
		Me.Label14.Location = New System.Drawing.Point(8, 112)
		Me.Label14.Name = "Label14"
		Me.Label14.Size = New System.Drawing.Size(130, 16)
		Me.Label14.Text = "Adresse 2"
		Me._Frame5_4.Controls.Add(Me.Label14)
		Me.Text10.Location = New System.Drawing.Point(140, 110)
		Me.Text10.Name = "Text10"
		Me.Text10.Size = New System.Drawing.Size(220, 20)
		Me._Frame5_4.Controls.Add(Me.Text10)
		Me._Frame5_5.Location = New System.Drawing.Point(56, 7)
		Me._Frame5_5.Name = "_Frame5_5"
		Me._Frame5_5.Size = New System.Drawing.Size(420, 200)
		Me._Frame5_5.Text = "Appareils"
		Me._Frame5_5.Visible = False
		Me.Controls.Add(Me._Frame5_5)
		Me._CheckOM_0.Location = New System.Drawing.Point(8, 24)
		Me._CheckOM_0.Name = "_CheckOM_0"
		Me._CheckOM_0.Size = New System.Drawing.Size(200, 20)
		Me._CheckOM_0.Text = "ECG"
		Me._Frame5_5.Controls.Add(Me._CheckOM_0)
		Me._CheckOM_1.Location = New System.Drawing.Point(8, 50)
		Me._CheckOM_1.Name = "_CheckOM_1"
		Me._CheckOM_1.Size = New System.Drawing.Size(200, 20)
		Me._CheckOM_1.Text = "Spiromètre"
		Me._Frame5_5.Controls.Add(Me._CheckOM_1)
		Me._CheckOM_2.Location = New System.Drawing.Point(8, 76)
		Me._CheckOM_2.Name = "_CheckOM_2"
		Me._CheckOM_2.Size = New System.Drawing.Size(200, 20)
		Me._CheckOM_2.Text = "Oxymètre"
		Me._Frame5_5.Controls.Add(Me._CheckOM_2)
		Me._Frame5_99.Location = New System.Drawing.Point(56, 7)
		Me._Frame5_99.Name = "_Frame5_99"
		Me._Frame5_99.Size = New System.Drawing.Size(420, 200)
		Me._Frame5_99.Text = "Paramètres"
		Me._Frame5_99.Visible = False
		Me.Controls.Add(Me._Frame5_99)
		Me.GBlGDT.Location = New System.Drawing.Point(56, 7)
		Me.GBlGDT.Name = "GBlGDT"
		Me.GBlGDT.Size = New System.Drawing.Size(420, 200)
		Me.GBlGDT.Text = "GDT"
		Me.GBlGDT.Visible = False
		Me.Controls.Add(Me.GBlGDT)
		Me.Label17.Location = New System.Drawing.Point(8, 24)
		Me.Label17.Name = "Label17"
		Me.Label17.Size = New System.Drawing.Size(130, 16)
		Me.Label17.Text = "Dossier du programme"
		Me.GBlGDT.Controls.Add(Me.Label17)
		Me.lGDTrepexe.Location = New System.Drawing.Point(140, 22)
		Me.lGDTrepexe.Name = "lGDTrepexe"
		Me.lGDTrepexe.Size = New System.Drawing.Size(270, 20)
		Me.GBlGDT.Controls.Add(Me.lGDTrepexe)
		Me.Label18.Location = New System.Drawing.Point(8, 46)
		Me.Label18.Name = "Label18"
		Me.Label18.Size = New System.Drawing.Size(130, 16)
		Me.Label18.Text = "Dossier des échanges"
		Me.GBlGDT.Controls.Add(Me.Label18)
		Me.lGDTREPDATA.Location = New System.Drawing.Point(140, 44)
		Me.lGDTREPDATA.Name = "lGDTREPDATA"
		Me.lGDTREPDATA.Size = New System.Drawing.Size(270, 20)
		Me.GBlGDT.Controls.Add(Me.lGDTREPDATA)
		Me.Label19.Location = New System.Drawing.Point(8, 68)
		Me.Label19.Name = "Label19"
		Me.Label19.Size = New System.Drawing.Size(130, 16)
		Me.Label19.Text = "Fichier patient"
		Me.GBlGDT.Controls.Add(Me.Label19)
		Me.lGDTpdata.Location = New System.Drawing.Point(140, 66)
		Me.lGDTpdata.Name = "lGDTpdata"
		Me.lGDTpdata.Size = New System.Drawing.Size(270, 20)
		Me.GBlGDT.Controls.Add(Me.lGDTpdata)
		Me.Label20.Location = New System.Drawing.Point(8, 90)
		Me.Label20.Name = "Label20"
		Me.Label20.Size = New System.Drawing.Size(130, 16)
		Me.Label20.Text = "Utilisateur"
		Me.GBlGDT.Controls.Add(Me.Label20)
		Me.lgdtusr.Location = New System.Drawing.Point(140, 88)
		Me.lgdtusr.Name = "lgdtusr"
		Me.lgdtusr.Size = New System.Drawing.Size(270, 20)
		Me.GBlGDT.Controls.Add(Me.lgdtusr)
		Me.Label21.Location = New System.Drawing.Point(8, 112)
		Me.Label21.Name = "Label21"
		Me.Label21.Size = New System.Drawing.Size(130, 16)
		Me.Label21.Text = "Mot de passe"
		Me.GBlGDT.Controls.Add(Me.Label21)
		Me.lgdtpw.Location = New System.Drawing.Point(140, 110)
		Me.lgdtpw.Name = "lgdtpw"
		Me.lgdtpw.Size = New System.Drawing.Size(270, 20)
		Me.GBlGDT.Controls.Add(Me.lgdtpw)
		Me.Label22.Location = New System.Drawing.Point(8, 134)
		Me.Label22.Name = "Label22"
		Me.Label22.Size = New System.Drawing.Size(130, 16)
		Me.Label22.Text = "Fichier retour"
		Me.GBlGDT.Controls.Add(Me.Label22)
		Me.lGDTfichierretour.Location = New System.Drawing.Point(140, 132)
		Me.lGDTfichierretour.Name = "lGDTfichierretour"
		Me.lGDTfichierretour.Size = New System.Drawing.Size(270, 20)
		Me.GBlGDT.Controls.Add(Me.lGDTfichierretour)
		Me.Framerecap.Location = New System.Drawing.Point(56, 7)
		Me.Framerecap.Name = "Framerecap"
		Me.Framerecap.Size = New System.Drawing.Size(420, 200)
		Me.Framerecap.Text = "Récapitulatif"
		Me.Framerecap.Visible = False
		Me.Controls.Add(Me.Framerecap)
		Me.Text4.Location = New System.Drawing.Point(8, 24)
		Me.Text4.Name = "Text4"
		Me.Text4.Size = New System.Drawing.Size(400, 168)
		Me.Text4.Multiline = True
		Me.Text4.ReadOnly = True
		Me.Framerecap.Controls.Add(Me.Text4)
		Me.Check1.SetIndex(Me._Check1_0, CType(0, Short))
		Me.Check1.SetIndex(Me._Check1_1, CType(1, Short))
		Me.Check1.SetIndex(Me._Check1_2, CType(2, Short))
		Me.Check1.SetIndex(Me._Check1_3, CType(3, Short))
		Me.Check1.SetIndex(Me._Check1_4, CType(4, Short))
		Me.Check1.SetIndex(Me._Check1_5, CType(5, Short))
		Me.CheckOM.SetIndex(Me._CheckOM_0, CType(0, Short))
		Me.CheckOM.SetIndex(Me._CheckOM_1, CType(1, Short))
		Me.CheckOM.SetIndex(Me._CheckOM_2, CType(2, Short))
		Me.Frame5.SetIndex(Me._Frame5_0, CType(0, Short))
		Me.Frame5.SetIndex(Me._Frame5_1, CType(1, Short))
		Me.Frame5.SetIndex(Me._Frame5_2, CType(2, Short))
		Me.Frame5.SetIndex(Me._Frame5_3, CType(3, Short))
		Me.Frame5.SetIndex(Me._Frame5_4, CType(4, Short))
		Me.Frame5.SetIndex(Me._Frame5_5, CType(5, Short))
		Me.Frame5.SetIndex(Me._Frame5_99, CType(99, Short))
		Me.Option1.SetIndex(Me._Option1_10, CType(10, Short))
		Me.Option1.SetIndex(Me._Option1_11, CType(11, Short))
		'
		'instobj
		'
		Me.ClientSize = New System.Drawing.Size(484, 246)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "instobj"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.ResumeLayout(False)
	End Sub

End Class
