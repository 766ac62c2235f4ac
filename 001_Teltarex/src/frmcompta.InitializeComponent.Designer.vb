Partial Class frmcompta
    Inherits System.Windows.Forms.Form
#Region "Découpage Windows Form Designer"
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tout = New System.Windows.Forms.GroupBox()
        Me.TexteRTF = New CTRLTeltarex.RichTextBoxPrintCtrl()
        Me.retour = New System.Windows.Forms.Button()
        Me.imprime = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.CheckDetailHonoraire = New System.Windows.Forms.CheckBox()
        Me._bouton_7 = New System.Windows.Forms.Button()
        Me._bouton_1 = New System.Windows.Forms.Button()
        Me._bouton_0 = New System.Windows.Forms.Button()
        Me._bouton_3 = New System.Windows.Forms.Button()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me._bouton_8 = New System.Windows.Forms.Button()
        Me._bouton_5 = New System.Windows.Forms.Button()
        Me._bouton_2 = New System.Windows.Forms.Button()
        Me._bouton_6 = New System.Windows.Forms.Button()
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me._bouton_4 = New System.Windows.Forms.Button()
        Me._bouton_9 = New System.Windows.Forms.Button()
        Me.t_aide = New System.Windows.Forms.PictureBox()
        Me._z_2 = New System.Windows.Forms.GroupBox()
        Me._tdate_1 = New System.Windows.Forms.TextBox()
        Me._tdate_0 = New System.Windows.Forms.TextBox()
        Me.fisc = New System.Windows.Forms.CheckBox()
        Me._auto_3 = New System.Windows.Forms.Button()
        Me._auto_2 = New System.Windows.Forms.Button()
        Me._auto_1 = New System.Windows.Forms.Button()
        Me._auto_0 = New System.Windows.Forms.Button()
        Me._auto_5 = New System.Windows.Forms.Button()
        Me._auto_4 = New System.Windows.Forms.Button()
        Me._zz_1 = New System.Windows.Forms.Label()
        Me._zz_0 = New System.Windows.Forms.Label()
        Me._z_1 = New System.Windows.Forms.GroupBox()
        Me.lmedecin = New System.Windows.Forms.ListBox()
        Me.date_paie = New System.Windows.Forms.TextBox()
        Me.pointage = New System.Windows.Forms.Button()
        Me.Liste = New System.Windows.Forms.ListBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.auto_Renamed = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.tdate = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.z = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument()
        Me.tout.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._z_2.SuspendLayout()
        Me._z_1.SuspendLayout()
        CType(Me.auto_Renamed, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.tdate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.z, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.TexteRTF)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.imprime)
        Me.tout.Controls.Add(Me.SSTab1)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me._z_2)
        Me.tout.Controls.Add(Me._z_1)
        Me.tout.Controls.Add(Me.date_paie)
        Me.tout.Controls.Add(Me.pointage)
        Me.tout.Controls.Add(Me.Liste)
        Me.tout.Controls.Add(Me.Label1)
        Me.tout.ForeColor = System.Drawing.Color.Black
        Me.tout.Location = New System.Drawing.Point(8, 10)
        Me.tout.Name = "tout"
        Me.tout.Padding = New System.Windows.Forms.Padding(0)
        Me.tout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tout.Size = New System.Drawing.Size(767, 493)
        Me.tout.TabIndex = 21
        Me.tout.TabStop = False
        Me.tout.Visible = False
        '
        'TexteRTF
        '
        Me.TexteRTF.Location = New System.Drawing.Point(4, 4)
        Me.TexteRTF.Name = "TexteRTF"
        Me.TexteRTF.SelectionAlignment = CtrTeltarexDotnet.TextAlign.Right
        Me.TexteRTF.Size = New System.Drawing.Size(549, 439)
        Me.TexteRTF.TabIndex = 31
        Me.TexteRTF.Text = ""
        '
        'retour
        '
        Me.retour.BackColor = System.Drawing.SystemColors.Control
        Me.retour.Cursor = System.Windows.Forms.Cursors.Default
        Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.retour.Location = New System.Drawing.Point(672, 458)
        Me.retour.Name = "retour"
        Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.retour.Size = New System.Drawing.Size(80, 25)
        Me.retour.TabIndex = 19
        Me.retour.Text = "Retour"
        Me.retour.UseVisualStyleBackColor = False
        '
        'imprime
        '
        Me.imprime.BackColor = System.Drawing.SystemColors.Control
        Me.imprime.Cursor = System.Windows.Forms.Cursors.Default
        Me.imprime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.imprime.Location = New System.Drawing.Point(580, 458)
        Me.imprime.Name = "imprime"
        Me.imprime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.imprime.Size = New System.Drawing.Size(80, 25)
        Me.imprime.TabIndex = 18
        Me.imprime.Text = "Imprimer"
        Me.imprime.UseVisualStyleBackColor = False
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSTab1.ItemSize = New System.Drawing.Size(42, 18)
        Me.SSTab1.Location = New System.Drawing.Point(569, 289)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 0
        Me.SSTab1.Size = New System.Drawing.Size(187, 163)
        Me.SSTab1.TabIndex = 20
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.CheckDetailHonoraire)
        Me._SSTab1_TabPage0.Controls.Add(Me._bouton_7)
        Me._SSTab1_TabPage0.Controls.Add(Me._bouton_1)
        Me._SSTab1_TabPage0.Controls.Add(Me._bouton_0)
        Me._SSTab1_TabPage0.Controls.Add(Me._bouton_3)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(179, 137)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "Listings"
        '
        'CheckDetailHonoraire
        '
        Me.CheckDetailHonoraire.BackColor = System.Drawing.SystemColors.Control
        Me.CheckDetailHonoraire.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckDetailHonoraire.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckDetailHonoraire.Location = New System.Drawing.Point(7, 115)
        Me.CheckDetailHonoraire.Name = "CheckDetailHonoraire"
        Me.CheckDetailHonoraire.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckDetailHonoraire.Size = New System.Drawing.Size(138, 16)
        Me.CheckDetailHonoraire.TabIndex = 34
        Me.CheckDetailHonoraire.Text = "Honoraires détaillés"
        Me.CheckDetailHonoraire.UseVisualStyleBackColor = False
        '
        '_bouton_7
        '
        Me._bouton_7.BackColor = System.Drawing.SystemColors.Control
        Me._bouton_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._bouton_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._bouton_7.Location = New System.Drawing.Point(6, 31)
        Me._bouton_7.Name = "_bouton_7"
        Me._bouton_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._bouton_7.Size = New System.Drawing.Size(167, 19)
        Me._bouton_7.TabIndex = 28
        Me._bouton_7.Text = "Honoraires perçus"
        Me._bouton_7.UseVisualStyleBackColor = False
        '
        '_bouton_1
        '
        Me._bouton_1.BackColor = System.Drawing.SystemColors.Control
        Me._bouton_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._bouton_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._bouton_1.Location = New System.Drawing.Point(6, 85)
        Me._bouton_1.Name = "_bouton_1"
        Me._bouton_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._bouton_1.Size = New System.Drawing.Size(167, 19)
        Me._bouton_1.TabIndex = 8
        Me._bouton_1.Text = "Modes de règlement"
        Me._bouton_1.UseVisualStyleBackColor = False
        '
        '_bouton_0
        '
        Me._bouton_0.BackColor = System.Drawing.SystemColors.Control
        Me._bouton_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._bouton_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._bouton_0.Location = New System.Drawing.Point(6, 3)
        Me._bouton_0.Name = "_bouton_0"
        Me._bouton_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._bouton_0.Size = New System.Drawing.Size(167, 19)
        Me._bouton_0.TabIndex = 9
        Me._bouton_0.Text = "Dépots des chèques"
        Me._bouton_0.UseVisualStyleBackColor = False
        '
        '_bouton_3
        '
        Me._bouton_3.BackColor = System.Drawing.SystemColors.Control
        Me._bouton_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._bouton_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._bouton_3.Location = New System.Drawing.Point(6, 58)
        Me._bouton_3.Name = "_bouton_3"
        Me._bouton_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._bouton_3.Size = New System.Drawing.Size(167, 19)
        Me._bouton_3.TabIndex = 10
        Me._bouton_3.Text = "Actes journaliers"
        Me._bouton_3.UseVisualStyleBackColor = False
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me._bouton_8)
        Me._SSTab1_TabPage1.Controls.Add(Me._bouton_5)
        Me._SSTab1_TabPage1.Controls.Add(Me._bouton_2)
        Me._SSTab1_TabPage1.Controls.Add(Me._bouton_6)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(179, 137)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "Tiers Payants"
        '
        '_bouton_8
        '
        Me._bouton_8.BackColor = System.Drawing.SystemColors.Control
        Me._bouton_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._bouton_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._bouton_8.Location = New System.Drawing.Point(7, 81)
        Me._bouton_8.Name = "_bouton_8"
        Me._bouton_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._bouton_8.Size = New System.Drawing.Size(167, 19)
        Me._bouton_8.TabIndex = 29
        Me._bouton_8.Text = "Tiers Payants non  pointés"
        Me._bouton_8.UseVisualStyleBackColor = False
        '
        '_bouton_5
        '
        Me._bouton_5.BackColor = System.Drawing.SystemColors.Control
        Me._bouton_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._bouton_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._bouton_5.Location = New System.Drawing.Point(6, 29)
        Me._bouton_5.Name = "_bouton_5"
        Me._bouton_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._bouton_5.Size = New System.Drawing.Size(167, 19)
        Me._bouton_5.TabIndex = 12
        Me._bouton_5.Text = "Pointage des Tiers Payants"
        Me._bouton_5.UseVisualStyleBackColor = False
        '
        '_bouton_2
        '
        Me._bouton_2.BackColor = System.Drawing.SystemColors.Control
        Me._bouton_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._bouton_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._bouton_2.Location = New System.Drawing.Point(6, 3)
        Me._bouton_2.Name = "_bouton_2"
        Me._bouton_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._bouton_2.Size = New System.Drawing.Size(167, 19)
        Me._bouton_2.TabIndex = 11
        Me._bouton_2.Text = "Dépot des Tiers Payants"
        Me._bouton_2.UseVisualStyleBackColor = False
        '
        '_bouton_6
        '
        Me._bouton_6.BackColor = System.Drawing.SystemColors.Control
        Me._bouton_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._bouton_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._bouton_6.Location = New System.Drawing.Point(6, 55)
        Me._bouton_6.Name = "_bouton_6"
        Me._bouton_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._bouton_6.Size = New System.Drawing.Size(167, 19)
        Me._bouton_6.TabIndex = 13
        Me._bouton_6.Text = "Tiers Payants déja pointés"
        Me._bouton_6.UseVisualStyleBackColor = False
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Controls.Add(Me._bouton_4)
        Me._SSTab1_TabPage2.Controls.Add(Me._bouton_9)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(179, 137)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "Impayés"
        '
        '_bouton_4
        '
        Me._bouton_4.BackColor = System.Drawing.SystemColors.Control
        Me._bouton_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._bouton_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._bouton_4.Location = New System.Drawing.Point(6, 26)
        Me._bouton_4.Name = "_bouton_4"
        Me._bouton_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._bouton_4.Size = New System.Drawing.Size(167, 19)
        Me._bouton_4.TabIndex = 14
        Me._bouton_4.Text = "Liste des impayés"
        Me._bouton_4.UseVisualStyleBackColor = False
        '
        '_bouton_9
        '
        Me._bouton_9.BackColor = System.Drawing.SystemColors.Control
        Me._bouton_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._bouton_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._bouton_9.Location = New System.Drawing.Point(6, 112)
        Me._bouton_9.Name = "_bouton_9"
        Me._bouton_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._bouton_9.Size = New System.Drawing.Size(167, 19)
        Me._bouton_9.TabIndex = 31
        Me._bouton_9.Text = "Vérification des impayés"
        Me._bouton_9.UseVisualStyleBackColor = False
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(126, 142)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 26
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        '_z_2
        '
        Me._z_2.BackColor = System.Drawing.SystemColors.Control
        Me._z_2.Controls.Add(Me._tdate_1)
        Me._z_2.Controls.Add(Me._tdate_0)
        Me._z_2.Controls.Add(Me.fisc)
        Me._z_2.Controls.Add(Me._auto_3)
        Me._z_2.Controls.Add(Me._auto_2)
        Me._z_2.Controls.Add(Me._auto_1)
        Me._z_2.Controls.Add(Me._auto_0)
        Me._z_2.Controls.Add(Me._auto_5)
        Me._z_2.Controls.Add(Me._auto_4)
        Me._z_2.Controls.Add(Me._zz_1)
        Me._z_2.Controls.Add(Me._zz_0)
        Me._z_2.ForeColor = System.Drawing.Color.Black
        Me.z.SetIndex(Me._z_2, CType(2, Short))
        Me._z_2.Location = New System.Drawing.Point(567, 6)
        Me._z_2.Name = "_z_2"
        Me._z_2.Padding = New System.Windows.Forms.Padding(0)
        Me._z_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_2.Size = New System.Drawing.Size(189, 155)
        Me._z_2.TabIndex = 22
        Me._z_2.TabStop = False
        '
        '_tdate_1
        '
        Me._tdate_1.AcceptsReturn = True
        Me._tdate_1.BackColor = System.Drawing.SystemColors.Window
        Me._tdate_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tdate_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tdate.SetIndex(Me._tdate_1, CType(1, Short))
        Me._tdate_1.Location = New System.Drawing.Point(88, 40)
        Me._tdate_1.MaxLength = 0
        Me._tdate_1.Name = "_tdate_1"
        Me._tdate_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tdate_1.Size = New System.Drawing.Size(91, 20)
        Me._tdate_1.TabIndex = 1
        Me._tdate_1.Text = "tdate(1)"
        '
        '_tdate_0
        '
        Me._tdate_0.AcceptsReturn = True
        Me._tdate_0.BackColor = System.Drawing.SystemColors.Window
        Me._tdate_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tdate_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tdate.SetIndex(Me._tdate_0, CType(0, Short))
        Me._tdate_0.Location = New System.Drawing.Point(88, 14)
        Me._tdate_0.MaxLength = 0
        Me._tdate_0.Name = "_tdate_0"
        Me._tdate_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tdate_0.Size = New System.Drawing.Size(91, 20)
        Me._tdate_0.TabIndex = 0
        Me._tdate_0.Text = "tdate(0)"
        '
        'fisc
        '
        Me.fisc.BackColor = System.Drawing.SystemColors.Control
        Me.fisc.Cursor = System.Windows.Forms.Cursors.Default
        Me.fisc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.fisc.Location = New System.Drawing.Point(15, 136)
        Me.fisc.Name = "fisc"
        Me.fisc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fisc.Size = New System.Drawing.Size(164, 16)
        Me.fisc.TabIndex = 6
        Me.fisc.Text = "Impression pour le fisc"
        Me.fisc.UseVisualStyleBackColor = False
        '
        '_auto_3
        '
        Me._auto_3.BackColor = System.Drawing.SystemColors.Control
        Me._auto_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.auto_Renamed.SetIndex(Me._auto_3, CType(3, Short))
        Me._auto_3.Location = New System.Drawing.Point(100, 110)
        Me._auto_3.Name = "_auto_3"
        Me._auto_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_3.Size = New System.Drawing.Size(79, 15)
        Me._auto_3.TabIndex = 5
        Me._auto_3.Text = "Année"
        Me._auto_3.UseVisualStyleBackColor = False
        '
        '_auto_2
        '
        Me._auto_2.BackColor = System.Drawing.SystemColors.Control
        Me._auto_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.auto_Renamed.SetIndex(Me._auto_2, CType(2, Short))
        Me._auto_2.Location = New System.Drawing.Point(12, 110)
        Me._auto_2.Name = "_auto_2"
        Me._auto_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_2.Size = New System.Drawing.Size(79, 15)
        Me._auto_2.TabIndex = 4
        Me._auto_2.Text = "Mois"
        Me._auto_2.UseVisualStyleBackColor = False
        '
        '_auto_1
        '
        Me._auto_1.BackColor = System.Drawing.SystemColors.Control
        Me._auto_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.auto_Renamed.SetIndex(Me._auto_1, CType(1, Short))
        Me._auto_1.Location = New System.Drawing.Point(100, 88)
        Me._auto_1.Name = "_auto_1"
        Me._auto_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_1.Size = New System.Drawing.Size(79, 15)
        Me._auto_1.TabIndex = 3
        Me._auto_1.Text = "Semaine"
        Me._auto_1.UseVisualStyleBackColor = False
        '
        '_auto_0
        '
        Me._auto_0.BackColor = System.Drawing.SystemColors.Control
        Me._auto_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.auto_Renamed.SetIndex(Me._auto_0, CType(0, Short))
        Me._auto_0.Location = New System.Drawing.Point(12, 88)
        Me._auto_0.Name = "_auto_0"
        Me._auto_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_0.Size = New System.Drawing.Size(79, 15)
        Me._auto_0.TabIndex = 2
        Me._auto_0.Text = "Aujourd'hui"
        Me._auto_0.UseVisualStyleBackColor = False
        '
        '_auto_5
        '
        Me._auto_5.BackColor = System.Drawing.SystemColors.Control
        Me._auto_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.auto_Renamed.SetIndex(Me._auto_5, CType(5, Short))
        Me._auto_5.Location = New System.Drawing.Point(144, 65)
        Me._auto_5.Name = "_auto_5"
        Me._auto_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_5.Size = New System.Drawing.Size(15, 15)
        Me._auto_5.TabIndex = 32
        Me._auto_5.Text = "+"
        Me._auto_5.UseVisualStyleBackColor = False
        '
        '_auto_4
        '
        Me._auto_4.BackColor = System.Drawing.SystemColors.Control
        Me._auto_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.auto_Renamed.SetIndex(Me._auto_4, CType(4, Short))
        Me._auto_4.Location = New System.Drawing.Point(120, 65)
        Me._auto_4.Name = "_auto_4"
        Me._auto_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_4.Size = New System.Drawing.Size(15, 15)
        Me._auto_4.TabIndex = 33
        Me._auto_4.Text = "-"
        Me._auto_4.UseVisualStyleBackColor = False
        '
        '_zz_1
        '
        Me._zz_1.AutoSize = True
        Me._zz_1.BackColor = System.Drawing.Color.Transparent
        Me._zz_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zz_1.Location = New System.Drawing.Point(24, 44)
        Me._zz_1.Name = "_zz_1"
        Me._zz_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_1.Size = New System.Drawing.Size(65, 13)
        Me._zz_1.TabIndex = 24
        Me._zz_1.Text = "Date de fin :"
        '
        '_zz_0
        '
        Me._zz_0.AutoSize = True
        Me._zz_0.BackColor = System.Drawing.Color.Transparent
        Me._zz_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zz_0.Location = New System.Drawing.Point(10, 20)
        Me._zz_0.Name = "_zz_0"
        Me._zz_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_0.Size = New System.Drawing.Size(81, 13)
        Me._zz_0.TabIndex = 23
        Me._zz_0.Text = "Date de début :"
        '
        '_z_1
        '
        Me._z_1.BackColor = System.Drawing.SystemColors.Control
        Me._z_1.Controls.Add(Me.lmedecin)
        Me._z_1.ForeColor = System.Drawing.Color.Black
        Me.z.SetIndex(Me._z_1, CType(1, Short))
        Me._z_1.Location = New System.Drawing.Point(567, 163)
        Me._z_1.Name = "_z_1"
        Me._z_1.Padding = New System.Windows.Forms.Padding(0)
        Me._z_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_1.Size = New System.Drawing.Size(189, 122)
        Me._z_1.TabIndex = 25
        Me._z_1.TabStop = False
        '
        'lmedecin
        '
        Me.lmedecin.BackColor = System.Drawing.SystemColors.Window
        Me.lmedecin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lmedecin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lmedecin.Location = New System.Drawing.Point(8, 16)
        Me.lmedecin.Name = "lmedecin"
        Me.lmedecin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lmedecin.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lmedecin.Size = New System.Drawing.Size(173, 95)
        Me.lmedecin.TabIndex = 7
        '
        'date_paie
        '
        Me.date_paie.AcceptsReturn = True
        Me.date_paie.BackColor = System.Drawing.SystemColors.Window
        Me.date_paie.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.date_paie.ForeColor = System.Drawing.SystemColors.WindowText
        Me.date_paie.Location = New System.Drawing.Point(113, 461)
        Me.date_paie.MaxLength = 0
        Me.date_paie.Name = "date_paie"
        Me.date_paie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.date_paie.Size = New System.Drawing.Size(115, 20)
        Me.date_paie.TabIndex = 16
        '
        'pointage
        '
        Me.pointage.BackColor = System.Drawing.SystemColors.Control
        Me.pointage.Cursor = System.Windows.Forms.Cursors.Default
        Me.pointage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.pointage.Location = New System.Drawing.Point(250, 460)
        Me.pointage.Name = "pointage"
        Me.pointage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pointage.Size = New System.Drawing.Size(275, 25)
        Me.pointage.TabIndex = 17
        Me.pointage.Text = "Pointage des actes sélectionnés"
        Me.pointage.UseVisualStyleBackColor = False
        '
        'Liste
        '
        Me.Liste.BackColor = System.Drawing.SystemColors.Window
        Me.Liste.Cursor = System.Windows.Forms.Cursors.Default
        Me.Liste.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Liste.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Liste.ItemHeight = 14
        Me.Liste.Location = New System.Drawing.Point(4, 4)
        Me.Liste.Name = "Liste"
        Me.Liste.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Liste.SelectionMode = System.Windows.Forms.SelectionMode.MultiExtended
        Me.Liste.Size = New System.Drawing.Size(548, 438)
        Me.Liste.TabIndex = 15
        Me.Liste.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(16, 466)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(97, 13)
        Me.Label1.TabIndex = 27
        Me.Label1.Text = "Date de paiement :"
        '
        'frmcompta
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(6, 127)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmcompta"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Recettes"
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me._SSTab1_TabPage2.ResumeLayout(False)
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._z_2.ResumeLayout(False)
        Me._z_2.PerformLayout()
        Me._z_1.ResumeLayout(False)
        CType(Me.auto_Renamed, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tdate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.z, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

#End Region 
End Class
