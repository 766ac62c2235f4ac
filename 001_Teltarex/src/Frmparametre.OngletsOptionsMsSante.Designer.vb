Imports System.Data.SqlClient
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports SpecifChamp
Imports UpdateTeltarex
Imports DMPLibrary
Imports System.Security.Cryptography

Partial Class Frmparametre
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frmparametre))
        Me._c_72.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_72, CType(72, Short))
        Me._c_72.Location = New System.Drawing.Point(18, 28)
        Me._c_72.Name = "_c_72"
        Me._c_72.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_72.Size = New System.Drawing.Size(294, 17)
        Me._c_72.TabIndex = 10
        Me._c_72.Text = "Les Prescriptions de moins d'un an"
        Me._c_72.UseVisualStyleBackColor = False
        '
        '_c_73
        '
        Me._c_73.BackColor = System.Drawing.SystemColors.Control
        Me._c_73.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_73.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_73, CType(73, Short))
        Me._c_73.Location = New System.Drawing.Point(18, 75)
        Me._c_73.Name = "_c_73"
        Me._c_73.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_73.Size = New System.Drawing.Size(566, 36)
        Me._c_73.TabIndex = 11
        Me._c_73.Text = "Les codes de consultation sont pris dans la base médicaments ( ouverture de l'écr" &
    "an consultation plus long )"
        Me._c_73.UseVisualStyleBackColor = False
        '
        'tab_sesam_vitaleBis
        '
        Me.tab_sesam_vitaleBis.Controls.Add(Me.CheckBox1)
        Me.tab_sesam_vitaleBis.Controls.Add(Me.tb_moisTP)
        Me.tab_sesam_vitaleBis.Controls.Add(Me.GroupBox8)
        Me.tab_sesam_vitaleBis.Controls.Add(Me.Label6)
        Me.tab_sesam_vitaleBis.Controls.Add(Me.GroupBox5)
        Me.tab_sesam_vitaleBis.Controls.Add(Me.GroupBox6)
        Me.tab_sesam_vitaleBis.Controls.Add(Me.frame2)
        Me.tab_sesam_vitaleBis.Controls.Add(Me.cbDegrade)
        Me.tab_sesam_vitaleBis.Controls.Add(Me.GroupBox4)
        Me.tab_sesam_vitaleBis.Controls.Add(Me.GroupBox7)
        Me.tab_sesam_vitaleBis.Controls.Add(Me.GroupBox2)
        Me.tab_sesam_vitaleBis.Controls.Add(Me.GroupBox1)
        Me.tab_sesam_vitaleBis.Location = New System.Drawing.Point(4, 85)
        Me.tab_sesam_vitaleBis.Name = "tab_sesam_vitaleBis"
        Me.tab_sesam_vitaleBis.Size = New System.Drawing.Size(698, 406)
        Me.tab_sesam_vitaleBis.TabIndex = 15
        Me.tab_sesam_vitaleBis.Text = "Options Sesam-Vitale"
        Me.tab_sesam_vitaleBis.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.BackColor = System.Drawing.SystemColors.Control
        Me.CheckBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBox1.Location = New System.Drawing.Point(20, 3)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBox1.Size = New System.Drawing.Size(158, 25)
        Me.CheckBox1.TabIndex = 254
        Me.CheckBox1.Text = "SESAM Vitale autorisé"
        Me.CheckBox1.UseVisualStyleBackColor = False
        '
        'tb_moisTP
        '
        Me.tb_moisTP.AcceptsReturn = True
        Me.tb_moisTP.BackColor = System.Drawing.SystemColors.Window
        Me.tb_moisTP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tb_moisTP.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tb_moisTP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tb_moisTP.Location = New System.Drawing.Point(378, 366)
        Me.tb_moisTP.MaxLength = 2
        Me.tb_moisTP.Name = "tb_moisTP"
        Me.tb_moisTP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tb_moisTP.Size = New System.Drawing.Size(40, 21)
        Me.tb_moisTP.TabIndex = 123
        Me.tb_moisTP.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'GroupBox8
        '
        Me.GroupBox8.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox8.Controls.Add(Me.cbRechercheAutoDMP)
        Me.GroupBox8.Controls.Add(Me.CheckPSC)
        Me.GroupBox8.Controls.Add(Me.CheckIMT)
        Me.GroupBox8.Controls.Add(Me.ActiverDMP)
        Me.GroupBox8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox8.Location = New System.Drawing.Point(243, 228)
        Me.GroupBox8.Name = "GroupBox8"
        Me.GroupBox8.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox8.Size = New System.Drawing.Size(175, 127)
        Me.GroupBox8.TabIndex = 230
        Me.GroupBox8.TabStop = False
        Me.GroupBox8.Text = "Divers"
        '
        'CheckPSC
        '
        Me.CheckPSC.BackColor = System.Drawing.SystemColors.Control
        Me.CheckPSC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckPSC.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckPSC.Location = New System.Drawing.Point(3, 91)
        Me.CheckPSC.Name = "CheckPSC"
        Me.CheckPSC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckPSC.Size = New System.Drawing.Size(167, 18)
        Me.CheckPSC.TabIndex = 123
        Me.CheckPSC.Text = "Activer Pro Santé Connect"
        Me.CheckPSC.UseVisualStyleBackColor = False
        '
        'CheckIMT
        '
        Me.CheckIMT.BackColor = System.Drawing.SystemColors.Control
        Me.CheckIMT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckIMT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckIMT.Location = New System.Drawing.Point(3, 67)
        Me.CheckIMT.Name = "CheckIMT"
        Me.CheckIMT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckIMT.Size = New System.Drawing.Size(145, 18)
        Me.CheckIMT.TabIndex = 10
        Me.CheckIMT.Text = "Activer le service IMT"
        Me.CheckIMT.UseVisualStyleBackColor = False
        '
        'ActiverDMP
        '
        Me.ActiverDMP.BackColor = System.Drawing.SystemColors.Control
        Me.ActiverDMP.Cursor = System.Windows.Forms.Cursors.Default
        Me.ActiverDMP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ActiverDMP.Location = New System.Drawing.Point(3, 17)
        Me.ActiverDMP.Name = "ActiverDMP"
        Me.ActiverDMP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ActiverDMP.Size = New System.Drawing.Size(152, 19)
        Me.ActiverDMP.TabIndex = 122
        Me.ActiverDMP.Text = "Activer le DMP"
        Me.ActiverDMP.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(17, 369)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(357, 15)
        Me.Label6.TabIndex = 124
        Me.Label6.Text = "Mois de chargement pour le tableau de suivi des Tiers Payants :"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.Controls.Add(Me.OptionLancementManuel)
        Me.GroupBox5.Controls.Add(Me.OptionLancementCible)
        Me.GroupBox5.Controls.Add(Me.OptionLancementSystematique)
        Me.GroupBox5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox5.Location = New System.Drawing.Point(419, 161)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox5.Size = New System.Drawing.Size(276, 113)
        Me.GroupBox5.TabIndex = 198
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "Mode du service d'Acquisition des droits"
        '
        'OptionLancementManuel
        '
        Me.OptionLancementManuel.ForeColor = System.Drawing.Color.Black
        Me.OptionLancementManuel.Location = New System.Drawing.Point(18, 90)
        Me.OptionLancementManuel.Name = "OptionLancementManuel"
        Me.OptionLancementManuel.Size = New System.Drawing.Size(220, 19)
        Me.OptionLancementManuel.TabIndex = 2
        Me.OptionLancementManuel.TabStop = True
        Me.OptionLancementManuel.Text = "Lancement Manuel"
        Me.OptionLancementManuel.UseVisualStyleBackColor = True
        '
        'OptionLancementCible
        '
        Me.OptionLancementCible.ForeColor = System.Drawing.Color.Black
        Me.OptionLancementCible.Location = New System.Drawing.Point(18, 60)
        Me.OptionLancementCible.Name = "OptionLancementCible"
        Me.OptionLancementCible.Size = New System.Drawing.Size(220, 19)
        Me.OptionLancementCible.TabIndex = 1
        Me.OptionLancementCible.TabStop = True
        Me.OptionLancementCible.Text = "Lancement Ciblé"
        Me.OptionLancementCible.UseVisualStyleBackColor = True
        '
        'OptionLancementSystematique
        '
        Me.OptionLancementSystematique.ForeColor = System.Drawing.Color.Black
        Me.OptionLancementSystematique.Location = New System.Drawing.Point(18, 30)
        Me.OptionLancementSystematique.Name = "OptionLancementSystematique"
        Me.OptionLancementSystematique.Size = New System.Drawing.Size(220, 19)
        Me.OptionLancementSystematique.TabIndex = 0
        Me.OptionLancementSystematique.TabStop = True
        Me.OptionLancementSystematique.Text = "Lancement Systématique"
        Me.OptionLancementSystematique.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox6.Controls.Add(Me.Label3)
        Me.GroupBox6.Controls.Add(Me.cbParcoursDefaut)
        Me.GroupBox6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox6.Location = New System.Drawing.Point(192, 119)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox6.Size = New System.Drawing.Size(219, 98)
        Me.GroupBox6.TabIndex = 229
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "Parcours de Soins"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(9, 28)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(115, 15)
        Me.Label3.TabIndex = 144
        Me.Label3.Text = "Parcours par défaut"
        '
        'cbParcoursDefaut
        '
        Me.cbParcoursDefaut.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbParcoursDefaut.FormattingEnabled = True
        Me.cbParcoursDefaut.Items.AddRange(New Object() {"Nouveau médecin traitant", "Je suis le médecin traitant", "Orienté par le médecin traitant", "Orienté par autre médecin", "Accès direct spécifique", "Hors accès direct spécifique", "Médecin traitant remplaçant", "Hors résidence", "Hors parcours", "Cas d'Urgence", "Nouvellement installé"})
        Me.cbParcoursDefaut.Location = New System.Drawing.Point(9, 47)
        Me.cbParcoursDefaut.Name = "cbParcoursDefaut"
        Me.cbParcoursDefaut.Size = New System.Drawing.Size(191, 23)
        Me.cbParcoursDefaut.TabIndex = 143
        '
        'frame2
        '
        Me.frame2.BackColor = System.Drawing.Color.Transparent
        Me.frame2.Controls.Add(Me._Option1_0)
        Me.frame2.Controls.Add(Me._Option1_1)
        Me.frame2.Controls.Add(Me._Option1_2)
        Me.frame2.Controls.Add(Me._Option1_3)
        Me.frame2.Controls.Add(Me.List4)
        Me.frame2.Controls.Add(Me.Frame34)
        Me.frame2.ForeColor = System.Drawing.Color.Maroon
        Me.frame2.Location = New System.Drawing.Point(417, 12)
        Me.frame2.Name = "frame2"
        Me.frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frame2.Size = New System.Drawing.Size(278, 143)
        Me.frame2.TabIndex = 228
        Me.frame2.TabStop = False
        Me.frame2.Text = "Reçu"
        '
        '_Option1_0
        '
        Me._Option1_0.AutoSize = False
        Me._Option1_0.BackColor = System.Drawing.Color.Transparent
        Me._Option1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_0, CType(0, Short))
        Me._Option1_0.Location = New System.Drawing.Point(16, 16)
        Me._Option1_0.Name = "_Option1_0"
        Me._Option1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_0.Size = New System.Drawing.Size(212, 19)
        Me._Option1_0.TabIndex = 235
        Me._Option1_0.TabStop = True
        Me._Option1_0.Text = "Editer toujours sur traitement texte"
        Me._Option1_0.UseVisualStyleBackColor = False
        '
        '_Option1_1
        '
        Me._Option1_1.AutoSize = False
        Me._Option1_1.BackColor = System.Drawing.Color.Transparent
        Me._Option1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_1, CType(1, Short))
        Me._Option1_1.Location = New System.Drawing.Point(16, 32)
        Me._Option1_1.Name = "_Option1_1"
        Me._Option1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_1.Size = New System.Drawing.Size(152, 19)
        Me._Option1_1.TabIndex = 234
        Me._Option1_1.TabStop = True
        Me._Option1_1.Text = "Demander pour édition"
        Me._Option1_1.UseVisualStyleBackColor = False
        '
        '_Option1_2
        '
        Me._Option1_2.AutoSize = False
        Me._Option1_2.BackColor = System.Drawing.Color.Transparent
        Me._Option1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_2, CType(2, Short))
        Me._Option1_2.Location = New System.Drawing.Point(169, 32)
        Me._Option1_2.Name = "_Option1_2"
        Me._Option1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_2.Size = New System.Drawing.Size(116, 19)
        Me._Option1_2.TabIndex = 233
        Me._Option1_2.TabStop = True
        Me._Option1_2.Text = "Ne jamais éditer"
        Me._Option1_2.UseVisualStyleBackColor = False
        '
        '_Option1_3
        '
        Me._Option1_3.AutoSize = False
        Me._Option1_3.BackColor = System.Drawing.Color.Transparent
        Me._Option1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Option1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Option1.SetIndex(Me._Option1_3, CType(3, Short))
        Me._Option1_3.Location = New System.Drawing.Point(16, 48)
        Me._Option1_3.Name = "_Option1_3"
        Me._Option1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Option1_3.Size = New System.Drawing.Size(184, 19)
        Me._Option1_3.TabIndex = 232
        Me._Option1_3.TabStop = True
        Me._Option1_3.Text = "Editer automatiquement sur :"
        Me._Option1_3.UseVisualStyleBackColor = False
        '
        'List4
        '
        Me.List4.BackColor = System.Drawing.SystemColors.Window
        Me.List4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.List4.Cursor = System.Windows.Forms.Cursors.Default
        Me.List4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List4.ItemHeight = 15
        Me.List4.Location = New System.Drawing.Point(86, 68)
        Me.List4.Name = "List4"
        Me.List4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List4.Size = New System.Drawing.Size(177, 17)
        Me.List4.TabIndex = 231
        '
        'Frame34
        '
        Me.Frame34.BackColor = System.Drawing.Color.Transparent
        Me.Frame34.Controls.Add(Me._optttx_0)
        Me.Frame34.Controls.Add(Me._optttx_1)
        Me.Frame34.ForeColor = System.Drawing.Color.Maroon
        Me.Frame34.Location = New System.Drawing.Point(8, 90)
        Me.Frame34.Name = "Frame34"
        Me.Frame34.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame34.Size = New System.Drawing.Size(255, 45)
        Me.Frame34.TabIndex = 228
        Me.Frame34.TabStop = False
        Me.Frame34.Text = "Traitement de texte"
        '
        '_optttx_0
        '
        Me._optttx_0.BackColor = System.Drawing.Color.Transparent
        Me._optttx_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optttx_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optttx.SetIndex(Me._optttx_0, CType(0, Short))
        Me._optttx_0.Location = New System.Drawing.Point(4, 16)
        Me._optttx_0.Name = "_optttx_0"
        Me._optttx_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optttx_0.Size = New System.Drawing.Size(100, 20)
        Me._optttx_0.TabIndex = 230
        Me._optttx_0.TabStop = True
        Me._optttx_0.Text = "Utiliser Fisipad"
        Me._optttx_0.UseVisualStyleBackColor = False
        '
        '_optttx_1
        '
        Me._optttx_1.BackColor = System.Drawing.Color.Transparent
        Me._optttx_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optttx_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optttx.SetIndex(Me._optttx_1, CType(1, Short))
        Me._optttx_1.Location = New System.Drawing.Point(107, 9)
        Me._optttx_1.Name = "_optttx_1"
        Me._optttx_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optttx_1.Size = New System.Drawing.Size(154, 33)
        Me._optttx_1.TabIndex = 229
        Me._optttx_1.TabStop = True
        Me._optttx_1.Text = "Utiliser le traitement de texte de la machine"
        Me._optttx_1.UseVisualStyleBackColor = False
        '
        'cbDegrade
        '
        Me.cbDegrade.BackColor = System.Drawing.SystemColors.Control
        Me.cbDegrade.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbDegrade.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbDegrade.Location = New System.Drawing.Point(33, 185)
        Me.cbDegrade.Name = "cbDegrade"
        Me.cbDegrade.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbDegrade.Size = New System.Drawing.Size(145, 18)
        Me.cbDegrade.TabIndex = 10
        Me.cbDegrade.Text = "Dégradé par défaut"
        Me.cbDegrade.UseVisualStyleBackColor = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.Controls.Add(Me.PhoneLbl)
        Me.GroupBox4.Controls.Add(Me.regionBt)
        Me.GroupBox4.Controls.Add(Me.MailLbl)
        Me.GroupBox4.Controls.Add(Me.RegionLbl)
        Me.GroupBox4.Controls.Add(Me.TelTxt)
        Me.GroupBox4.Controls.Add(Me.MailTxt)
        Me.GroupBox4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox4.Location = New System.Drawing.Point(20, 223)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox4.Size = New System.Drawing.Size(217, 132)
        Me.GroupBox4.TabIndex = 197
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Rapport de réclamation"
        '
        'PhoneLbl
        '
        Me.PhoneLbl.AutoSize = True
        Me.PhoneLbl.ForeColor = System.Drawing.Color.Black
        Me.PhoneLbl.Location = New System.Drawing.Point(15, 32)
        Me.PhoneLbl.Name = "PhoneLbl"
        Me.PhoneLbl.Size = New System.Drawing.Size(65, 15)
        Me.PhoneLbl.TabIndex = 191
        Me.PhoneLbl.Text = "Telephone"
        '
        'regionBt
        '
        Me.regionBt.Image = CType(resources.GetObject("regionBt.Image"), System.Drawing.Image)
        Me.regionBt.Location = New System.Drawing.Point(181, 88)
        Me.regionBt.Name = "regionBt"
        Me.regionBt.Size = New System.Drawing.Size(23, 26)
        Me.regionBt.TabIndex = 196
        Me.regionBt.UseVisualStyleBackColor = True
        '
        'MailLbl
        '
        Me.MailLbl.AutoSize = True
        Me.MailLbl.ForeColor = System.Drawing.Color.Black
        Me.MailLbl.Location = New System.Drawing.Point(15, 60)
        Me.MailLbl.Name = "MailLbl"
        Me.MailLbl.Size = New System.Drawing.Size(39, 15)
        Me.MailLbl.TabIndex = 192
        Me.MailLbl.Text = "Email"
        '
        'RegionLbl
        '
        Me.RegionLbl.AutoSize = True
        Me.RegionLbl.ForeColor = System.Drawing.Color.Black
        Me.RegionLbl.Location = New System.Drawing.Point(15, 94)
        Me.RegionLbl.Name = "RegionLbl"
        Me.RegionLbl.Size = New System.Drawing.Size(47, 15)
        Me.RegionLbl.TabIndex = 195
        Me.RegionLbl.Text = "Region"
        '
        'TelTxt
        '
        Me.TelTxt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.TelTxt.Location = New System.Drawing.Point(82, 30)
        Me.TelTxt.Name = "TelTxt"
        Me.TelTxt.Size = New System.Drawing.Size(122, 21)
        Me.TelTxt.TabIndex = 193
        Me.TelTxt.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'MailTxt
        '
        Me.MailTxt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.MailTxt.Location = New System.Drawing.Point(82, 58)
        Me.MailTxt.Name = "MailTxt"
        Me.MailTxt.Size = New System.Drawing.Size(122, 21)
        Me.MailTxt.TabIndex = 194
        '
        'GroupBox7
        '
        Me.GroupBox7.Controls.Add(Me.CheckBoxOM)
        Me.GroupBox7.Controls.Add(Me.ComboOM)
        Me.GroupBox7.ForeColor = System.Drawing.Color.Maroon
        Me.GroupBox7.Location = New System.Drawing.Point(20, 98)
        Me.GroupBox7.Name = "GroupBox7"
        Me.GroupBox7.Size = New System.Drawing.Size(166, 61)
        Me.GroupBox7.TabIndex = 190
        Me.GroupBox7.TabStop = False
        Me.GroupBox7.Text = "Tarifs Outre-mer"
        '
        'CheckBoxOM
        '
        Me.CheckBoxOM.AutoSize = True
        Me.CheckBoxOM.BackColor = System.Drawing.Color.Transparent
        Me.CheckBoxOM.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckBoxOM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckBoxOM.Location = New System.Drawing.Point(6, 13)
        Me.CheckBoxOM.Name = "CheckBoxOM"
        Me.CheckBoxOM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckBoxOM.Size = New System.Drawing.Size(132, 19)
        Me.CheckBoxOM.TabIndex = 140
        Me.CheckBoxOM.Text = "Appliquer Tarifs OM"
        Me.CheckBoxOM.UseVisualStyleBackColor = False
        '
        'ComboOM
        '
        Me.ComboOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboOM.FormattingEnabled = True
        Me.ComboOM.Items.AddRange(New Object() {"Antilles", "Guyane-Réunion", "Mayotte"})
        Me.ComboOM.Location = New System.Drawing.Point(5, 32)
        Me.ComboOM.Name = "ComboOM"
        Me.ComboOM.Size = New System.Drawing.Size(133, 23)
        Me.ComboOM.TabIndex = 142
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.rbtpCoord)
        Me.GroupBox2.Controls.Add(Me.rbtpContrat)
        Me.GroupBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox2.Location = New System.Drawing.Point(192, 14)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(219, 98)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Gestion TP ACS par défaut"
        '
        'rbtpCoord
        '
        Me.rbtpCoord.AutoSize = True
        Me.rbtpCoord.ForeColor = System.Drawing.Color.Black
        Me.rbtpCoord.Location = New System.Drawing.Point(18, 63)
        Me.rbtpCoord.Name = "rbtpCoord"
        Me.rbtpCoord.Size = New System.Drawing.Size(194, 19)
        Me.rbtpCoord.TabIndex = 1
        Me.rbtpCoord.TabStop = True
        Me.rbtpCoord.Text = "En TP Coordonné AMO (TOPM)"
        Me.rbtpCoord.UseVisualStyleBackColor = True
        '
        'rbtpContrat
        '
        Me.rbtpContrat.AutoSize = True
        Me.rbtpContrat.ForeColor = System.Drawing.Color.Black
        Me.rbtpContrat.Location = New System.Drawing.Point(18, 27)
        Me.rbtpContrat.Name = "rbtpContrat"
        Me.rbtpContrat.Size = New System.Drawing.Size(182, 19)
        Me.rbtpContrat.TabIndex = 0
        Me.rbtpContrat.TabStop = True
        Me.rbtpContrat.Text = "En gestion AMC avec Contrat"
        Me.rbtpContrat.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.tpamo)
        Me.GroupBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox1.Location = New System.Drawing.Point(20, 34)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(166, 58)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Tiers payant par défaut"
        '
        'tpamo
        '
        Me.tpamo.BackColor = System.Drawing.SystemColors.Control
        Me.tpamo.Cursor = System.Windows.Forms.Cursors.Default
        Me.tpamo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tpamo.Location = New System.Drawing.Point(18, 27)
        Me.tpamo.Name = "tpamo"
        Me.tpamo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tpamo.Size = New System.Drawing.Size(145, 18)
        Me.tpamo.TabIndex = 10
        Me.tpamo.Text = "Tiers payant AMO"
        Me.tpamo.UseVisualStyleBackColor = False
        '
        'tabMsSanté
        '
        Me.tabMsSanté.Controls.Add(Me.GroupBox3)
        Me.tabMsSanté.Location = New System.Drawing.Point(4, 85)
        Me.tabMsSanté.Name = "tabMsSanté"
        Me.tabMsSanté.Size = New System.Drawing.Size(698, 406)
        Me.tabMsSanté.TabIndex = 16
        Me.tabMsSanté.Text = "MsSanté"
        Me.tabMsSanté.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.ListView1)
        Me.GroupBox3.Controls.Add(Me.cbMSSanté)
        Me.GroupBox3.Controls.Add(Me.btRecupMails)
        Me.GroupBox3.Controls.Add(Me.TextBox4)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.GroupBox3.Location = New System.Drawing.Point(14, 14)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(681, 361)
        Me.GroupBox3.TabIndex = 60
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Boites Emails Compatibles MSSanté"
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = True
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Email})
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.HoverSelection = True
        Me.ListView1.Location = New System.Drawing.Point(13, 92)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(506, 111)
        Me.ListView1.TabIndex = 68
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'cbMSSanté
        '
        Me.cbMSSanté.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMSSanté.Location = New System.Drawing.Point(13, 17)
        Me.cbMSSanté.Name = "cbMSSanté"
        Me.cbMSSanté.Size = New System.Drawing.Size(537, 48)
        Me.cbMSSanté.TabIndex = 67
        Me.cbMSSanté.Text = "Activer la récupération des messages sur les boites MSSanté"
        Me.cbMSSanté.UseVisualStyleBackColor = True
        '
        'btRecupMails
        '
        Me.btRecupMails.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRecupMails.Location = New System.Drawing.Point(13, 209)
        Me.btRecupMails.Name = "btRecupMails"
        Me.btRecupMails.Size = New System.Drawing.Size(506, 27)
        Me.btRecupMails.TabIndex = 66
        Me.btRecupMails.Text = "Récupérer les Emails associés à la carte CPS"
        '
        'TextBox4
        '
        Me.TextBox4.AcceptsReturn = True
        Me.TextBox4.BackColor = System.Drawing.SystemColors.Window
        Me.TextBox4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TextBox4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TextBox4.Location = New System.Drawing.Point(419, 295)
        Me.TextBox4.MaxLength = 50
        Me.TextBox4.Name = "TextBox4"
        Me.TextBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextBox4.Size = New System.Drawing.Size(100, 26)
        Me.TextBox4.TabIndex = 2
        Me.TextBox4.Visible = False
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.BackColor = System.Drawing.SystemColors.Control
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(9, 68)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(72, 20)
        Me.Label23.TabIndex = 62
        Me.Label23.Text = "E Mails  :"
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(10, 301)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(402, 16)
        Me.Label24.TabIndex = 61
        Me.Label24.Text = "idUtilisateur (numéro en dessous du nom affiché sur la carte CPS) : "
        Me.Label24.Visible = False
        '
        'message
        '
        Me.message.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.message.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.message.Location = New System.Drawing.Point(98, 74)
        Me.message.Name = "message"
        Me.message.Padding = New System.Windows.Forms.Padding(0)
        Me.message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.message.Size = New System.Drawing.Size(548, 283)
        Me.message.TabIndex = 4
        Me.message.TabStop = False
        Me.message.Text = "Patience, TELTAREX vérifie votre système . . . . . "
        Me.message.Visible = False
        '
        'cbRechercheAutoDMP
        '
        Me.cbRechercheAutoDMP.BackColor = System.Drawing.SystemColors.Control
        Me.cbRechercheAutoDMP.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbRechercheAutoDMP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbRechercheAutoDMP.Location = New System.Drawing.Point(3, 42)
        Me.cbRechercheAutoDMP.Name = "cbRechercheAutoDMP"
        Me.cbRechercheAutoDMP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbRechercheAutoDMP.Size = New System.Drawing.Size(152, 19)
        Me.cbRechercheAutoDMP.TabIndex = 124
        Me.cbRechercheAutoDMP.Text = "Recherche Auto DMP"
        Me.cbRechercheAutoDMP.UseVisualStyleBackColor = False
        '
        'Frmparametre
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(843, 572)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Controls.Add(Me.message)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(-13, 79)
        Me.Name = "Frmparametre"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Paramètres"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.PicProgress, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sstab1.ResumeLayout(False)
        Me._sstab1_TabPage0.ResumeLayout(False)
        Me._sstab1_TabPage0.PerformLayout()
        Me.SSFrame15.ResumeLayout(False)
        Me.SSFrame15.PerformLayout()
        Me._sstab1_TabPage1.ResumeLayout(False)
        Me.SSFrame2.ResumeLayout(False)
        Me.SSFrame2.PerformLayout()
        Me.SSFrame1.ResumeLayout(False)
        Me.SSFrame1.PerformLayout()
        Me._sstab1_TabPage2.ResumeLayout(False)
        Me._sstab1_TabPage2.PerformLayout()
        Me._sstab1_TabPage3.ResumeLayout(False)
        Me._SSFrame3_0.ResumeLayout(False)
        Me._SSFrame3_0.PerformLayout()
        Me.SSFrame6.ResumeLayout(False)
        Me.SSFrame6.PerformLayout()
        Me._sstab1_TabPage4.ResumeLayout(False)
        Me.SSFrame12.ResumeLayout(False)
        Me.SSFrame12.PerformLayout()
        Me.F_compteI.ResumeLayout(False)
        Me.F_compteI.PerformLayout()
        Me.FrConnexion.ResumeLayout(False)
        Me._sstab1_TabPage5.ResumeLayout(False)
        Me.SSFrame33.ResumeLayout(False)
        Me.SSFrame32.ResumeLayout(False)
        Me.SSFrame31.ResumeLayout(False)
        Me.SSFrame31.PerformLayout()
        Me.SSFrame30.ResumeLayout(False)
        Me.lmessage.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me._sstab1_TabPage6.ResumeLayout(False)
        Me.SSFrame7.ResumeLayout(False)
        Me.SSFrame7.PerformLayout()
        Me.SSFrame4.ResumeLayout(False)
        Me.SSFrame4.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me._sstab1_TabPage7.ResumeLayout(False)
        Me.SSFrame13.ResumeLayout(False)
        Me.SSFrame13.PerformLayout()
        Me.MsgUpload.ResumeLayout(False)
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SSFrame34.ResumeLayout(False)
        Me._sstab1_TabPage8.ResumeLayout(False)
        Me.SSFrame10.ResumeLayout(False)
        Me.FrTransport.ResumeLayout(False)
        Me.FrTransport.PerformLayout()
        Me.Frame7.ResumeLayout(False)
        Me.FrTraitant.ResumeLayout(False)
        Me.FrTraitant.PerformLayout()
        Me.SSFrame8.ResumeLayout(False)
        Me.SSFrame8.PerformLayout()
        Me.SSFrame5.ResumeLayout(False)
        Me.SSFrame5.PerformLayout()
        Me.SSFrame9.ResumeLayout(False)
        Me.SSFrame9.PerformLayout()
        Me._sstab1_TabPage9.ResumeLayout(False)
        Me.SSFrame11.ResumeLayout(False)
        Me.SSFrame11.PerformLayout()
        Me.fr_word.ResumeLayout(False)
        Me.fr_word.PerformLayout()
        Me._sstab1_TabPage10.ResumeLayout(False)
        Me.SSFrame29.ResumeLayout(False)
        Me.SSFrame20.ResumeLayout(False)
        Me.SSFrame17.ResumeLayout(False)
        Me.SSFrame22.ResumeLayout(False)
        Me._sstab1_TabPage11.ResumeLayout(False)
        Me.SSFrame28.ResumeLayout(False)
        Me.SSFrame23.ResumeLayout(False)
        Me.SSFrame24.ResumeLayout(False)
        Me.SSFrame24.PerformLayout()
        Me.SSFrame25.ResumeLayout(False)
        Me.SSFrame26.ResumeLayout(False)
        Me.SSFrame26.PerformLayout()
        Me._sstab1_TabPage12.ResumeLayout(False)
        Me.SSFrame14.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame4.PerformLayout()
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.SSFrame27.ResumeLayout(False)
        Me.SSFrame21.ResumeLayout(False)
        Me._sstab1_TabPage13.ResumeLayout(False)
        Me.SSFrame16.ResumeLayout(False)
        Me.SSFrame19.ResumeLayout(False)
        Me.SSFrame19.PerformLayout()
        Me.SSFrame35.ResumeLayout(False)
        Me.SSFrame35.PerformLayout()
        Me.SSFrame18.ResumeLayout(False)
        Me.SSFrame18.PerformLayout()
        Me._sstab1_TabPage14.ResumeLayout(False)
        Me._sstab1_TabPage14.PerformLayout()
        Me.SSFrame36.ResumeLayout(False)
        Me.tab_sesam_vitaleBis.ResumeLayout(False)
        Me.tab_sesam_vitaleBis.PerformLayout()
        Me.GroupBox8.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.frame2.ResumeLayout(False)
        Me.frame2.PerformLayout()
        Me.Frame34.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox7.ResumeLayout(False)
        Me.GroupBox7.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.tabMsSanté.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.c, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.parcourir, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.trestorelog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsauve, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.tsauvelog, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xoff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.yoff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Option1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optttx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
    End Sub

End Class
