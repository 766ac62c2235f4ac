Namespace ZenveLio
Partial Class SignFSE
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SignFSE))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.bTLA4 = New System.Windows.Forms.Button()
        Me.bTLA6 = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.CkFS9 = New System.Windows.Forms.CheckBox()
        Me.CkFS8 = New System.Windows.Forms.CheckBox()
        Me.CkFS7 = New System.Windows.Forms.CheckBox()
        Me.CkFS4 = New System.Windows.Forms.CheckBox()
        Me.CkFS3 = New System.Windows.Forms.CheckBox()
        Me.CkFS2 = New System.Windows.Forms.CheckBox()
        Me.Ckfs6 = New System.Windows.Forms.CheckBox()
        Me.ckFS5 = New System.Windows.Forms.CheckBox()
        Me.Ckfs1 = New System.Windows.Forms.CheckBox()
        Me.cNoFSE = New System.Windows.Forms.TextBox()
        Me.cNoLot = New System.Windows.Forms.TextBox()
        Me.cPatient = New System.Windows.Forms.TextBox()
        Me.cNoSS = New System.Windows.Forms.TextBox()
        Me.cDateFSE = New System.Windows.Forms.TextBox()
        Me.comboPrat = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Frameactualites = New System.Windows.Forms.GroupBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Timerconnexion = New System.Windows.Forms.Timer(Me.components)
        Me.PicChecked = New System.Windows.Forms.PictureBox()
        Me.bTLA7 = New System.Windows.Forms.Button()
        Me.bTLA2 = New System.Windows.Forms.Button()
        Me.bTLA5 = New System.Windows.Forms.Button()
        Me.bTLA8 = New System.Windows.Forms.Button()
        Me.bTLA1 = New System.Windows.Forms.Button()
        Me.bTLA3 = New System.Windows.Forms.Button()
        Me.bTrans = New System.Windows.Forms.Button()
        Me.btok = New System.Windows.Forms.Button()
        Me.bSigner = New System.Windows.Forms.Button()
        Me.bAuto = New System.Windows.Forms.Button()
        Me.bDelete = New System.Windows.Forms.Button()
        Me.bImpARL = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.bEnvoi = New System.Windows.Forms.Button()
        Me.bRien = New System.Windows.Forms.Button()
        Me.bARL = New System.Windows.Forms.Button()
        Me.Tabstrip1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.ListeFS = New Fisigrille.Fisigrille()
        Me.ContextMenugrid = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.HelpProvider1 = New System.Windows.Forms.HelpProvider()
        Me.Frame1.SuspendLayout()
        Me.Frameactualites.SuspendLayout()
        CType(Me.PicChecked, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Tabstrip1.SuspendLayout()
        CType(Me.ListeFS, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'bTLA4
        '
        Me.bTLA4.BackColor = System.Drawing.SystemColors.Control
        Me.bTLA4.Cursor = System.Windows.Forms.Cursors.Default
        Me.bTLA4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bTLA4.Location = New System.Drawing.Point(116, 409)
        Me.bTLA4.Name = "bTLA4"
        Me.bTLA4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bTLA4.Size = New System.Drawing.Size(172, 25)
        Me.bTLA4.TabIndex = 27
        Me.bTLA4.Text = "Charger les fact. sélectionnées"
        Me.ToolTip1.SetToolTip(Me.bTLA4, "Charge les factures PDT sélectionnées dans le TLA")
        Me.bTLA4.UseVisualStyleBackColor = True
        Me.bTLA4.Visible = False
        '
        'bTLA6
        '
        Me.bTLA6.BackColor = System.Drawing.SystemColors.Control
        Me.bTLA6.Cursor = System.Windows.Forms.Cursors.Default
        Me.bTLA6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bTLA6.Location = New System.Drawing.Point(288, 409)
        Me.bTLA6.Name = "bTLA6"
        Me.bTLA6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bTLA6.Size = New System.Drawing.Size(164, 25)
        Me.bTLA6.TabIndex = 28
        Me.bTLA6.Text = "Charger dans le simulateur TLA"
        Me.ToolTip1.SetToolTip(Me.bTLA6, "Charge les factures PDT sélectionnées dans le simulateur de TLA en mode 'Chargeme" & _
                "nt FSE TLA'")
        Me.bTLA6.UseVisualStyleBackColor = True
        Me.bTLA6.Visible = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Frame1.Controls.Add(Me.CkFS9)
        Me.Frame1.Controls.Add(Me.CkFS8)
        Me.Frame1.Controls.Add(Me.CkFS7)
        Me.Frame1.Controls.Add(Me.CkFS4)
        Me.Frame1.Controls.Add(Me.CkFS3)
        Me.Frame1.Controls.Add(Me.CkFS2)
        Me.Frame1.Controls.Add(Me.Ckfs6)
        Me.Frame1.Controls.Add(Me.ckFS5)
        Me.Frame1.Controls.Add(Me.Ckfs1)
        Me.Frame1.Controls.Add(Me.cNoFSE)
        Me.Frame1.Controls.Add(Me.cNoLot)
        Me.Frame1.Controls.Add(Me.cPatient)
        Me.Frame1.Controls.Add(Me.cNoSS)
        Me.Frame1.Controls.Add(Me.cDateFSE)
        Me.Frame1.Controls.Add(Me.comboPrat)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.ForeColor = System.Drawing.Color.Navy
        Me.Frame1.Location = New System.Drawing.Point(2, 27)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(605, 95)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Sélection des factures à afficher"
        '
        'CkFS9
        '
        Me.CkFS9.BackColor = System.Drawing.Color.Transparent
        Me.CkFS9.Cursor = System.Windows.Forms.Cursors.Default
        Me.CkFS9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CkFS9.Location = New System.Drawing.Point(118, 74)
        Me.CkFS9.Name = "CkFS9"
        Me.CkFS9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CkFS9.Size = New System.Drawing.Size(129, 15)
        Me.CkFS9.TabIndex = 46
        Me.CkFS9.Text = "Refusées / A traiter"
        Me.CkFS9.UseVisualStyleBackColor = False
        '
        'CkFS8
        '
        Me.CkFS8.BackColor = System.Drawing.Color.Transparent
        Me.CkFS8.Cursor = System.Windows.Forms.Cursors.Default
        Me.CkFS8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CkFS8.Location = New System.Drawing.Point(118, 59)
        Me.CkFS8.Name = "CkFS8"
        Me.CkFS8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CkFS8.Size = New System.Drawing.Size(141, 15)
        Me.CkFS8.TabIndex = 45
        Me.CkFS8.Text = "Transmises / Traitées"
        Me.CkFS8.UseVisualStyleBackColor = False
        '
        'CkFS7
        '
        Me.CkFS7.BackColor = System.Drawing.Color.Transparent
        Me.CkFS7.Cursor = System.Windows.Forms.Cursors.Default
        Me.CkFS7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CkFS7.Location = New System.Drawing.Point(118, 44)
        Me.CkFS7.Name = "CkFS7"
        Me.CkFS7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CkFS7.Size = New System.Drawing.Size(105, 15)
        Me.CkFS7.TabIndex = 44
        Me.CkFS7.Text = "Trans. en cours"
        Me.CkFS7.UseVisualStyleBackColor = False
        '
        'CkFS4
        '
        Me.CkFS4.BackColor = System.Drawing.Color.Transparent
        Me.CkFS4.Cursor = System.Windows.Forms.Cursors.Default
        Me.CkFS4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CkFS4.Location = New System.Drawing.Point(4, 74)
        Me.CkFS4.Name = "CkFS4"
        Me.CkFS4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CkFS4.Size = New System.Drawing.Size(99, 15)
        Me.CkFS4.TabIndex = 43
        Me.CkFS4.Text = "Désynchronisé"
        Me.CkFS4.UseVisualStyleBackColor = False
        '
        'CkFS3
        '
        Me.CkFS3.BackColor = System.Drawing.Color.Transparent
        Me.CkFS3.Checked = True
        Me.CkFS3.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkFS3.Cursor = System.Windows.Forms.Cursors.Default
        Me.CkFS3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CkFS3.Location = New System.Drawing.Point(4, 60)
        Me.CkFS3.Name = "CkFS3"
        Me.CkFS3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CkFS3.Size = New System.Drawing.Size(123, 15)
        Me.CkFS3.TabIndex = 42
        Me.CkFS3.Text = "Non Sec./Dégradé"
        Me.CkFS3.UseVisualStyleBackColor = False
        '
        'CkFS2
        '
        Me.CkFS2.BackColor = System.Drawing.Color.Transparent
        Me.CkFS2.Checked = True
        Me.CkFS2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CkFS2.Cursor = System.Windows.Forms.Cursors.Default
        Me.CkFS2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CkFS2.Location = New System.Drawing.Point(4, 46)
        Me.CkFS2.Name = "CkFS2"
        Me.CkFS2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CkFS2.Size = New System.Drawing.Size(113, 15)
        Me.CkFS2.TabIndex = 41
        Me.CkFS2.Text = "Sécurisé/Ss Vit."
        Me.CkFS2.UseVisualStyleBackColor = False
        '
        'Ckfs6
        '
        Me.Ckfs6.BackColor = System.Drawing.Color.Transparent
        Me.Ckfs6.Checked = True
        Me.Ckfs6.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Ckfs6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ckfs6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ckfs6.Location = New System.Drawing.Point(118, 29)
        Me.Ckfs6.Name = "Ckfs6"
        Me.Ckfs6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ckfs6.Size = New System.Drawing.Size(79, 15)
        Me.Ckfs6.TabIndex = 40
        Me.Ckfs6.Text = "Signées"
        Me.Ckfs6.UseVisualStyleBackColor = False
        '
        'ckFS5
        '
        Me.ckFS5.BackColor = System.Drawing.Color.Transparent
        Me.ckFS5.Checked = True
        Me.ckFS5.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ckFS5.Cursor = System.Windows.Forms.Cursors.Default
        Me.ckFS5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ckFS5.Location = New System.Drawing.Point(118, 14)
        Me.ckFS5.Name = "ckFS5"
        Me.ckFS5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ckFS5.Size = New System.Drawing.Size(87, 15)
        Me.ckFS5.TabIndex = 39
        Me.ckFS5.Text = "Non signées"
        Me.ckFS5.UseVisualStyleBackColor = False
        '
        'Ckfs1
        '
        Me.Ckfs1.BackColor = System.Drawing.Color.Transparent
        Me.Ckfs1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ckfs1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Ckfs1.Location = New System.Drawing.Point(4, 14)
        Me.Ckfs1.Name = "Ckfs1"
        Me.Ckfs1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ckfs1.Size = New System.Drawing.Size(61, 15)
        Me.Ckfs1.TabIndex = 38
        Me.Ckfs1.Text = "Toutes"
        Me.Ckfs1.UseVisualStyleBackColor = False
        '
        'cNoFSE
        '
        Me.cNoFSE.AcceptsReturn = True
        Me.cNoFSE.BackColor = System.Drawing.SystemColors.Window
        Me.cNoFSE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cNoFSE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cNoFSE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cNoFSE.Location = New System.Drawing.Point(523, 40)
        Me.cNoFSE.MaxLength = 0
        Me.cNoFSE.Name = "cNoFSE"
        Me.cNoFSE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cNoFSE.Size = New System.Drawing.Size(71, 20)
        Me.cNoFSE.TabIndex = 10
        '
        'cNoLot
        '
        Me.cNoLot.AcceptsReturn = True
        Me.cNoLot.BackColor = System.Drawing.SystemColors.Window
        Me.cNoLot.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cNoLot.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cNoLot.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cNoLot.Location = New System.Drawing.Point(523, 15)
        Me.cNoLot.MaxLength = 0
        Me.cNoLot.Name = "cNoLot"
        Me.cNoLot.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cNoLot.Size = New System.Drawing.Size(71, 20)
        Me.cNoLot.TabIndex = 8
        '
        'cPatient
        '
        Me.cPatient.AcceptsReturn = True
        Me.cPatient.BackColor = System.Drawing.SystemColors.Window
        Me.cPatient.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cPatient.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cPatient.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cPatient.Location = New System.Drawing.Point(271, 40)
        Me.cPatient.MaxLength = 0
        Me.cPatient.Name = "cPatient"
        Me.cPatient.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cPatient.Size = New System.Drawing.Size(200, 20)
        Me.cPatient.TabIndex = 9
        '
        'cNoSS
        '
        Me.cNoSS.AcceptsReturn = True
        Me.cNoSS.BackColor = System.Drawing.SystemColors.Window
        Me.cNoSS.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cNoSS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cNoSS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cNoSS.Location = New System.Drawing.Point(325, 65)
        Me.cNoSS.MaxLength = 0
        Me.cNoSS.Name = "cNoSS"
        Me.cNoSS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cNoSS.Size = New System.Drawing.Size(146, 20)
        Me.cNoSS.TabIndex = 11
        '
        'cDateFSE
        '
        Me.cDateFSE.AcceptsReturn = True
        Me.cDateFSE.BackColor = System.Drawing.SystemColors.Window
        Me.cDateFSE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cDateFSE.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cDateFSE.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cDateFSE.Location = New System.Drawing.Point(523, 65)
        Me.cDateFSE.MaxLength = 0
        Me.cDateFSE.Name = "cDateFSE"
        Me.cDateFSE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cDateFSE.Size = New System.Drawing.Size(71, 20)
        Me.cDateFSE.TabIndex = 12
        '
        'comboPrat
        '
        Me.comboPrat.BackColor = System.Drawing.SystemColors.Window
        Me.comboPrat.Cursor = System.Windows.Forms.Cursors.Default
        Me.comboPrat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.comboPrat.ForeColor = System.Drawing.Color.Black
        Me.comboPrat.Location = New System.Drawing.Point(271, 14)
        Me.comboPrat.Name = "comboPrat"
        Me.comboPrat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comboPrat.Size = New System.Drawing.Size(200, 21)
        Me.comboPrat.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(265, 68)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(61, 17)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "N° Sécu. : "
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(217, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(54, 14)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Patient : "
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(203, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(68, 16)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "Praticien : "
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(477, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(47, 17)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "N° fact.: "
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(474, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(48, 16)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "N° lot : "
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(486, 71)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(38, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "Date : "
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Frameactualites
        '
        Me.Frameactualites.BackColor = System.Drawing.SystemColors.Control
        Me.Frameactualites.Controls.Add(Me.Command1)
        Me.Frameactualites.Controls.Add(Me.Check1)
        Me.Frameactualites.Controls.Add(Me.Check2)
        Me.Frameactualites.Controls.Add(Me.WebBrowser1)
        Me.Frameactualites.Controls.Add(Me.Label7)
        Me.Frameactualites.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frameactualites.Location = New System.Drawing.Point(0, 466)
        Me.Frameactualites.Name = "Frameactualites"
        Me.Frameactualites.Padding = New System.Windows.Forms.Padding(0)
        Me.Frameactualites.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frameactualites.Size = New System.Drawing.Size(543, 269)
        Me.Frameactualites.TabIndex = 32
        Me.Frameactualites.TabStop = False
        Me.Frameactualites.Text = "Actualités"
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(252, 230)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(89, 31)
        Me.Command1.TabIndex = 37
        Me.Command1.Text = "Fermer"
        Me.Command1.UseVisualStyleBackColor = False
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check1.Location = New System.Drawing.Point(20, 230)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(107, 29)
        Me.Check1.TabIndex = 36
        Me.Check1.Text = "Ne plus afficher cette information"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Check2.Location = New System.Drawing.Point(132, 230)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(115, 29)
        Me.Check2.TabIndex = 35
        Me.Check2.Text = "Ne plus afficher aucune information"
        Me.Check2.UseVisualStyleBackColor = False
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(6, 16)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(77, 15)
        Me.WebBrowser1.TabIndex = 33
        Me.WebBrowser1.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(28, 68)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(203, 23)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "En travaux"
        '
        'Timerconnexion
        '
        Me.Timerconnexion.Interval = 1000
        '
        'PicChecked
        '
        Me.PicChecked.BackColor = System.Drawing.SystemColors.Control
        Me.PicChecked.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PicChecked.Cursor = System.Windows.Forms.Cursors.Default
        Me.PicChecked.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PicChecked.Image = CType(resources.GetObject("PicChecked.Image"), System.Drawing.Image)
        Me.PicChecked.Location = New System.Drawing.Point(96, 438)
        Me.PicChecked.Name = "PicChecked"
        Me.PicChecked.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PicChecked.Size = New System.Drawing.Size(23, 19)
        Me.PicChecked.TabIndex = 31
        Me.PicChecked.TabStop = False
        Me.PicChecked.Visible = False
        '
        'bTLA7
        '
        Me.bTLA7.BackColor = System.Drawing.SystemColors.Control
        Me.bTLA7.Cursor = System.Windows.Forms.Cursors.Default
        Me.bTLA7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bTLA7.Location = New System.Drawing.Point(452, 384)
        Me.bTLA7.Name = "bTLA7"
        Me.bTLA7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bTLA7.Size = New System.Drawing.Size(183, 25)
        Me.bTLA7.TabIndex = 25
        Me.bTLA7.Text = "Informations sur le TLA connecté"
        Me.bTLA7.UseVisualStyleBackColor = True
        Me.bTLA7.Visible = False
        '
        'bTLA2
        '
        Me.bTLA2.BackColor = System.Drawing.SystemColors.Control
        Me.bTLA2.Cursor = System.Windows.Forms.Cursors.Default
        Me.bTLA2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bTLA2.Location = New System.Drawing.Point(2, 409)
        Me.bTLA2.Name = "bTLA2"
        Me.bTLA2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bTLA2.Size = New System.Drawing.Size(114, 25)
        Me.bTLA2.TabIndex = 26
        Me.bTLA2.Text = "Désélectionner Tout"
        Me.bTLA2.UseVisualStyleBackColor = True
        Me.bTLA2.Visible = False
        '
        'bTLA5
        '
        Me.bTLA5.BackColor = System.Drawing.SystemColors.Control
        Me.bTLA5.Cursor = System.Windows.Forms.Cursors.Default
        Me.bTLA5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bTLA5.Location = New System.Drawing.Point(288, 384)
        Me.bTLA5.Name = "bTLA5"
        Me.bTLA5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bTLA5.Size = New System.Drawing.Size(164, 25)
        Me.bTLA5.TabIndex = 24
        Me.bTLA5.Text = "Déchargement bénéficiaires"
        Me.bTLA5.UseVisualStyleBackColor = True
        Me.bTLA5.Visible = False
        '
        'bTLA8
        '
        Me.bTLA8.BackColor = System.Drawing.SystemColors.Control
        Me.bTLA8.Cursor = System.Windows.Forms.Cursors.Default
        Me.bTLA8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bTLA8.Location = New System.Drawing.Point(452, 409)
        Me.bTLA8.Name = "bTLA8"
        Me.bTLA8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bTLA8.Size = New System.Drawing.Size(100, 25)
        Me.bTLA8.TabIndex = 29
        Me.bTLA8.Text = "Annuler la facture"
        Me.bTLA8.UseVisualStyleBackColor = True
        Me.bTLA8.Visible = False
        '
        'bTLA1
        '
        Me.bTLA1.BackColor = System.Drawing.SystemColors.Control
        Me.bTLA1.Cursor = System.Windows.Forms.Cursors.Default
        Me.bTLA1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bTLA1.Location = New System.Drawing.Point(2, 384)
        Me.bTLA1.Name = "bTLA1"
        Me.bTLA1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bTLA1.Size = New System.Drawing.Size(114, 25)
        Me.bTLA1.TabIndex = 22
        Me.bTLA1.Text = "Sélection Auto"
        Me.bTLA1.UseVisualStyleBackColor = True
        Me.bTLA1.Visible = False
        '
        'bTLA3
        '
        Me.bTLA3.BackColor = System.Drawing.SystemColors.Control
        Me.bTLA3.Cursor = System.Windows.Forms.Cursors.Default
        Me.bTLA3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bTLA3.Location = New System.Drawing.Point(116, 384)
        Me.bTLA3.Name = "bTLA3"
        Me.bTLA3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bTLA3.Size = New System.Drawing.Size(172, 25)
        Me.bTLA3.TabIndex = 23
        Me.bTLA3.Text = "Retour de visite"
        Me.bTLA3.UseVisualStyleBackColor = True
        Me.bTLA3.Visible = False
        '
        'bTrans
        '
        Me.bTrans.BackColor = System.Drawing.SystemColors.Control
        Me.bTrans.Cursor = System.Windows.Forms.Cursors.Default
        Me.bTrans.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bTrans.Location = New System.Drawing.Point(288, 345)
        Me.bTrans.Name = "bTrans"
        Me.bTrans.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bTrans.Size = New System.Drawing.Size(174, 25)
        Me.bTrans.TabIndex = 20
        Me.bTrans.Text = "Préparer et &Télétransmettre"
        Me.bTrans.UseVisualStyleBackColor = True
        '
        'btok
        '
        Me.btok.BackColor = System.Drawing.SystemColors.Control
        Me.btok.Cursor = System.Windows.Forms.Cursors.Default
        Me.btok.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btok.Location = New System.Drawing.Point(562, 345)
        Me.btok.Name = "btok"
        Me.btok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btok.Size = New System.Drawing.Size(73, 25)
        Me.btok.TabIndex = 30
        Me.btok.Text = "&Fermer"
        Me.btok.UseVisualStyleBackColor = True
        '
        'bSigner
        '
        Me.bSigner.BackColor = System.Drawing.SystemColors.Control
        Me.bSigner.Cursor = System.Windows.Forms.Cursors.Default
        Me.bSigner.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bSigner.Location = New System.Drawing.Point(116, 320)
        Me.bSigner.Name = "bSigner"
        Me.bSigner.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bSigner.Size = New System.Drawing.Size(172, 25)
        Me.bSigner.TabIndex = 15
        Me.bSigner.Text = "&Signer la facture"
        Me.bSigner.UseVisualStyleBackColor = True
        '
        'bAuto
        '
        Me.bAuto.BackColor = System.Drawing.SystemColors.Control
        Me.bAuto.Cursor = System.Windows.Forms.Cursors.Default
        Me.bAuto.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bAuto.Location = New System.Drawing.Point(2, 320)
        Me.bAuto.Name = "bAuto"
        Me.bAuto.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bAuto.Size = New System.Drawing.Size(114, 25)
        Me.bAuto.TabIndex = 14
        Me.bAuto.Text = "Sélection auto."
        Me.bAuto.UseVisualStyleBackColor = True
        '
        'bDelete
        '
        Me.bDelete.BackColor = System.Drawing.SystemColors.Control
        Me.bDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.bDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bDelete.Location = New System.Drawing.Point(462, 345)
        Me.bDelete.Name = "bDelete"
        Me.bDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bDelete.Size = New System.Drawing.Size(100, 25)
        Me.bDelete.TabIndex = 21
        Me.bDelete.Text = "Annuler facture"
        Me.bDelete.UseVisualStyleBackColor = True
        '
        'bImpARL
        '
        Me.bImpARL.BackColor = System.Drawing.SystemColors.Control
        Me.bImpARL.Cursor = System.Windows.Forms.Cursors.Default
        Me.bImpARL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bImpARL.Location = New System.Drawing.Point(288, 320)
        Me.bImpARL.Name = "bImpARL"
        Me.bImpARL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bImpARL.Size = New System.Drawing.Size(174, 25)
        Me.bImpARL.TabIndex = 16
        Me.bImpARL.Text = "&Imprimer l'accusé de réception"
        Me.bImpARL.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'bEnvoi
        '
        Me.bEnvoi.BackColor = System.Drawing.SystemColors.Control
        Me.bEnvoi.Cursor = System.Windows.Forms.Cursors.Default
        Me.bEnvoi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bEnvoi.Location = New System.Drawing.Point(116, 345)
        Me.bEnvoi.Name = "bEnvoi"
        Me.bEnvoi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bEnvoi.Size = New System.Drawing.Size(172, 25)
        Me.bEnvoi.TabIndex = 19
        Me.bEnvoi.Text = "&Préparer les fact. sélectionnées"
        Me.bEnvoi.UseVisualStyleBackColor = True
        '
        'bRien
        '
        Me.bRien.BackColor = System.Drawing.SystemColors.Control
        Me.bRien.Cursor = System.Windows.Forms.Cursors.Default
        Me.bRien.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bRien.Location = New System.Drawing.Point(2, 345)
        Me.bRien.Name = "bRien"
        Me.bRien.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bRien.Size = New System.Drawing.Size(114, 25)
        Me.bRien.TabIndex = 18
        Me.bRien.Text = "Désélectionner Tout"
        Me.bRien.UseVisualStyleBackColor = True
        '
        'bARL
        '
        Me.bARL.BackColor = System.Drawing.SystemColors.Control
        Me.bARL.Cursor = System.Windows.Forms.Cursors.Default
        Me.bARL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bARL.Location = New System.Drawing.Point(462, 320)
        Me.bARL.Name = "bARL"
        Me.bARL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bARL.Size = New System.Drawing.Size(173, 25)
        Me.bARL.TabIndex = 17
        Me.bARL.Text = "&Visualiser l'accusé de réception"
        Me.bARL.UseVisualStyleBackColor = True
        '
        'Tabstrip1
        '
        Me.Tabstrip1.Controls.Add(Me.TabPage1)
        Me.Tabstrip1.Controls.Add(Me.TabPage2)
        Me.Tabstrip1.ItemSize = New System.Drawing.Size(300, 22)
        Me.Tabstrip1.Location = New System.Drawing.Point(2, 2)
        Me.Tabstrip1.Name = "Tabstrip1"
        Me.Tabstrip1.SelectedIndex = 0
        Me.Tabstrip1.Size = New System.Drawing.Size(605, 33)
        Me.Tabstrip1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.Tabstrip1.TabIndex = 48
        '
        'TabPage1
        '
        Me.TabPage1.Location = New System.Drawing.Point(4, 26)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(597, 3)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Factures du Poste de Travail (PdT)"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(603, 0)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Factures du Terminal Lecteur Applicatif (TLA)"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'ListeFS
        '
        Me.ListeFS.AllowUserToAddRows = False
        Me.ListeFS.AllowUserToDeleteRows = False
        Me.ListeFS.AllowUserToResizeRows = False
        Me.ListeFS.BackgroundColor = System.Drawing.SystemColors.ScrollBar
        Me.ListeFS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.ListeFS.Location = New System.Drawing.Point(2, 123)
        Me.ListeFS.MultiSelect = False
        Me.ListeFS.Name = "ListeFS"
        Me.ListeFS.ReadOnly = True
        Me.ListeFS.RowHeadersVisible = False
        Me.ListeFS.RowTemplate.ReadOnly = True
        Me.ListeFS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.ListeFS.Size = New System.Drawing.Size(604, 197)
        Me.ListeFS.TabIndex = 49
        '
        'ContextMenugrid
        '
        Me.ContextMenugrid.Name = "ContextMenugrid"
        Me.ContextMenugrid.Size = New System.Drawing.Size(61, 4)
        '
        'HelpProvider1
        '
        Me.HelpProvider1.HelpNamespace = "aide_transcam.chm"
        '
        'SignFSE
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.CancelButton = Me.btok
        Me.KeyPreview = True
        Me.ClientSize = New System.Drawing.Size(644, 435)
        Me.Controls.Add(Me.ListeFS)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Frameactualites)
        Me.Controls.Add(Me.PicChecked)
        Me.Controls.Add(Me.bTLA7)
        Me.Controls.Add(Me.bTLA2)
        Me.Controls.Add(Me.bTLA4)
        Me.Controls.Add(Me.bTLA5)
        Me.Controls.Add(Me.bTLA8)
        Me.Controls.Add(Me.bTLA1)
        Me.Controls.Add(Me.bTLA3)
        Me.Controls.Add(Me.bTLA6)
        Me.Controls.Add(Me.bTrans)
        Me.Controls.Add(Me.btok)
        Me.Controls.Add(Me.bSigner)
        Me.Controls.Add(Me.bAuto)
        Me.Controls.Add(Me.bDelete)
        Me.Controls.Add(Me.bImpARL)
        Me.Controls.Add(Me.bEnvoi)
        Me.Controls.Add(Me.bRien)
        Me.Controls.Add(Me.bARL)
        Me.Controls.Add(Me.Tabstrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.HelpButton = True
        Me.HelpProvider1.SetHelpKeyword(Me, "TLA")
        Me.HelpProvider1.SetHelpNavigator(Me, System.Windows.Forms.HelpNavigator.TableOfContents)
        Me.HelpProvider1.SetHelpString(Me, "")
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(100, 234)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(660, 400)
        Me.Name = "SignFSE"
        Me.Padding = New System.Windows.Forms.Padding(1, 1, 1, 3)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HelpProvider1.SetShowHelp(Me, True)
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Préparation des factures"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.Frameactualites.ResumeLayout(False)
        CType(Me.PicChecked, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Tabstrip1.ResumeLayout(False)
        CType(Me.ListeFS, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
End Namespace
