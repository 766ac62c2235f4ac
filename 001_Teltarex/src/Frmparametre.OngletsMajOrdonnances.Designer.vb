Partial Class Frmparametre
    Inherits System.Windows.Forms.Form
    
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée en utilisant le Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Frmparametre))
		Me.ssv_delai_lot.Text = "2"
		Me.num_com.AcceptsReturn = True
		Me.num_com.BackColor = System.Drawing.SystemColors.Window
		Me.num_com.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.num_com.ForeColor = System.Drawing.SystemColors.WindowText
		Me.num_com.Location = New System.Drawing.Point(278, 24)
		Me.num_com.MaxLength = 0
		Me.num_com.Name = "num_com"
		Me.num_com.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.num_com.Size = New System.Drawing.Size(25, 21)
		Me.num_com.TabIndex = 238
		Me.num_com.Text = "1"
		Me.F_compteI.BackColor = System.Drawing.SystemColors.Control
		Me.F_compteI.Controls.Add(Me.TMDP)
		Me.F_compteI.Controls.Add(Me.TUser)
		Me.F_compteI.Controls.Add(Me.TEMail)
		Me.F_compteI.Controls.Add(Me.TServerPOP)
		Me.F_compteI.Controls.Add(Me.TServerSmtp)
		Me.F_compteI.Controls.Add(Me.CInternetLAN)
		Me.F_compteI.Controls.Add(Me.TConnexion)
		Me.F_compteI.Controls.Add(Me.FrConnexion)
		Me.F_compteI.Controls.Add(Me.TPopPort)
		Me.F_compteI.Controls.Add(Me.CheckPopSsl)
		Me.F_compteI.Controls.Add(Me.TSmtpPort)
		Me.F_compteI.Controls.Add(Me.CheckSmtpSsl)
		Me.F_compteI.Controls.Add(Me.Label11)
		Me.F_compteI.Controls.Add(Me.Label10)
		Me.F_compteI.Controls.Add(Me.Label9)
		Me.F_compteI.Controls.Add(Me.Label8)
		Me.F_compteI.Controls.Add(Me.Label12)
		Me.F_compteI.Controls.Add(Me.Label13)
		Me.F_compteI.Controls.Add(Me.Label18)
		Me.F_compteI.Controls.Add(Me.Label19)
		Me.F_compteI.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.F_compteI.Location = New System.Drawing.Point(136, 136)
		Me.F_compteI.Name = "F_compteI"
		Me.F_compteI.Padding = New System.Windows.Forms.Padding(0)
		Me.F_compteI.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.F_compteI.Size = New System.Drawing.Size(465, 233)
		Me.F_compteI.TabIndex = 214
		Me.F_compteI.TabStop = False
		Me.F_compteI.Text = "Paramètres Internet"
		Me.F_compteI.Visible = False
		'
		'TMDP
		'
		Me.TMDP.AcceptsReturn = True
		Me.TMDP.BackColor = System.Drawing.SystemColors.Window
		Me.TMDP.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TMDP.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TMDP.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TMDP.Location = New System.Drawing.Point(91, 176)
		Me.TMDP.MaxLength = 0
		Me.TMDP.Name = "TMDP"
		Me.TMDP.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.TMDP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TMDP.Size = New System.Drawing.Size(100, 21)
		Me.TMDP.TabIndex = 229
		'
		'TUser
		'
		Me.TUser.AcceptsReturn = True
		Me.TUser.BackColor = System.Drawing.SystemColors.Window
		Me.TUser.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TUser.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TUser.Location = New System.Drawing.Point(91, 152)
		Me.TUser.MaxLength = 50
		Me.TUser.Name = "TUser"
		Me.TUser.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TUser.Size = New System.Drawing.Size(100, 21)
		Me.TUser.TabIndex = 228
		'
		'TEMail
		'
		Me.TEMail.AcceptsReturn = True
		Me.TEMail.BackColor = System.Drawing.SystemColors.Window
		Me.TEMail.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TEMail.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TEMail.Location = New System.Drawing.Point(91, 16)
		Me.TEMail.MaxLength = 50
		Me.TEMail.Name = "TEMail"
		Me.TEMail.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TEMail.Size = New System.Drawing.Size(196, 21)
		Me.TEMail.TabIndex = 227
		'
		'TServerPOP
		'
		Me.TServerPOP.AcceptsReturn = True
		Me.TServerPOP.BackColor = System.Drawing.SystemColors.Window
		Me.TServerPOP.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TServerPOP.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TServerPOP.Location = New System.Drawing.Point(91, 40)
		Me.TServerPOP.MaxLength = 50
		Me.TServerPOP.Name = "TServerPOP"
		Me.TServerPOP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TServerPOP.Size = New System.Drawing.Size(196, 21)
		Me.TServerPOP.TabIndex = 226
		'
		'TServerSmtp
		'
		Me.TServerSmtp.AcceptsReturn = True
		Me.TServerSmtp.BackColor = System.Drawing.SystemColors.Window
		Me.TServerSmtp.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TServerSmtp.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TServerSmtp.Location = New System.Drawing.Point(91, 96)
		Me.TServerSmtp.MaxLength = 50
		Me.TServerSmtp.Name = "TServerSmtp"
		Me.TServerSmtp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TServerSmtp.Size = New System.Drawing.Size(196, 21)
		Me.TServerSmtp.TabIndex = 225
		'
		'CInternetLAN
		'
		Me.CInternetLAN.BackColor = System.Drawing.SystemColors.Control
		Me.CInternetLAN.Cursor = System.Windows.Forms.Cursors.Default
		Me.CInternetLAN.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CInternetLAN.Location = New System.Drawing.Point(200, 157)
		Me.CInternetLAN.Name = "CInternetLAN"
		Me.CInternetLAN.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CInternetLAN.Size = New System.Drawing.Size(86, 33)
		Me.CInternetLAN.TabIndex = 224
		Me.CInternetLAN.Text = "Connexion ADSL / LAN"
		Me.CInternetLAN.UseVisualStyleBackColor = False
		'
		'TConnexion
		'
		Me.TConnexion.AcceptsReturn = True
		Me.TConnexion.BackColor = System.Drawing.SystemColors.Window
		Me.TConnexion.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TConnexion.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TConnexion.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.TConnexion.Location = New System.Drawing.Point(91, 200)
		Me.TConnexion.MaxLength = 0
		Me.TConnexion.Name = "TConnexion"
		Me.TConnexion.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TConnexion.Size = New System.Drawing.Size(196, 21)
		Me.TConnexion.TabIndex = 223
		'
		'FrConnexion
		'
		Me.FrConnexion.BackColor = System.Drawing.SystemColors.Control
		Me.FrConnexion.Controls.Add(Me.BChoixConnexion)
		Me.FrConnexion.Controls.Add(Me.ListConnexion)
		Me.FrConnexion.Controls.Add(Me.Label14)
		Me.FrConnexion.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrConnexion.Location = New System.Drawing.Point(296, 8)
		Me.FrConnexion.Name = "FrConnexion"
		Me.FrConnexion.Padding = New System.Windows.Forms.Padding(0)
		Me.FrConnexion.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrConnexion.Size = New System.Drawing.Size(161, 225)
		Me.FrConnexion.TabIndex = 219
		Me.FrConnexion.TabStop = False
		Me.FrConnexion.Visible = False
		'
		'BChoixConnexion
		'
		Me.BChoixConnexion.BackColor = System.Drawing.SystemColors.Control
		Me.BChoixConnexion.Cursor = System.Windows.Forms.Cursors.Default
		Me.BChoixConnexion.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BChoixConnexion.Location = New System.Drawing.Point(8, 178)
		Me.BChoixConnexion.Name = "BChoixConnexion"
		Me.BChoixConnexion.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BChoixConnexion.Size = New System.Drawing.Size(145, 38)
		Me.BChoixConnexion.TabIndex = 221
		Me.BChoixConnexion.Text = "<< Choisir cette connexion"
		Me.BChoixConnexion.UseVisualStyleBackColor = False
		'
		'ListConnexion
		'
		Me.ListConnexion.BackColor = System.Drawing.SystemColors.Window
		Me.ListConnexion.Cursor = System.Windows.Forms.Cursors.Default
		Me.ListConnexion.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ListConnexion.ItemHeight = 15
		Me.ListConnexion.Location = New System.Drawing.Point(8, 32)
		Me.ListConnexion.Name = "ListConnexion"
		Me.ListConnexion.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ListConnexion.Size = New System.Drawing.Size(145, 109)
		Me.ListConnexion.TabIndex = 220
		'
		'Label14
		'
		Me.Label14.BackColor = System.Drawing.SystemColors.Control
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Label14.Location = New System.Drawing.Point(16, 8)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(129, 17)
		Me.Label14.TabIndex = 222
		Me.Label14.Text = "Liste des connexions"
		'
		'TPopPort
		'
		Me.TPopPort.AcceptsReturn = True
		Me.TPopPort.BackColor = System.Drawing.SystemColors.Window
		Me.TPopPort.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TPopPort.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TPopPort.Location = New System.Drawing.Point(91, 67)
		Me.TPopPort.MaxLength = 4
		Me.TPopPort.Name = "TPopPort"
		Me.TPopPort.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TPopPort.Size = New System.Drawing.Size(28, 21)
		Me.TPopPort.TabIndex = 218
		'
		'CheckPopSsl
		'
		Me.CheckPopSsl.BackColor = System.Drawing.SystemColors.Control
		Me.CheckPopSsl.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckPopSsl.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckPopSsl.Location = New System.Drawing.Point(128, 68)
		Me.CheckPopSsl.Name = "CheckPopSsl"
		Me.CheckPopSsl.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckPopSsl.Size = New System.Drawing.Size(153, 17)
		Me.CheckPopSsl.TabIndex = 217
		Me.CheckPopSsl.Text = "Serveur POP sécurisé (SSL)"
		Me.CheckPopSsl.UseVisualStyleBackColor = False
		'
		'TSmtpPort
		'
		Me.TSmtpPort.AcceptsReturn = True
		Me.TSmtpPort.BackColor = System.Drawing.SystemColors.Window
		Me.TSmtpPort.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TSmtpPort.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TSmtpPort.Location = New System.Drawing.Point(91, 120)
		Me.TSmtpPort.MaxLength = 4
		Me.TSmtpPort.Name = "TSmtpPort"
		Me.TSmtpPort.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TSmtpPort.Size = New System.Drawing.Size(28, 21)
		Me.TSmtpPort.TabIndex = 216
		'
		'CheckSmtpSsl
		'
		Me.CheckSmtpSsl.BackColor = System.Drawing.SystemColors.Control
		Me.CheckSmtpSsl.Cursor = System.Windows.Forms.Cursors.Default
		Me.CheckSmtpSsl.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CheckSmtpSsl.Location = New System.Drawing.Point(128, 124)
		Me.CheckSmtpSsl.Name = "CheckSmtpSsl"
		Me.CheckSmtpSsl.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CheckSmtpSsl.Size = New System.Drawing.Size(161, 17)
		Me.CheckSmtpSsl.TabIndex = 215
		Me.CheckSmtpSsl.Text = "Serveur SMTP sécurisé (SSL)"
		Me.CheckSmtpSsl.UseVisualStyleBackColor = False
		'
		'Label11
		'
		Me.Label11.AutoSize = True
		Me.Label11.BackColor = System.Drawing.SystemColors.Control
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(8, 180)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(87, 15)
		Me.Label11.TabIndex = 237
		Me.Label11.Text = "Mot de passe :"
		'
		'Label10
		'
		Me.Label10.AutoSize = True
		Me.Label10.BackColor = System.Drawing.SystemColors.Control
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(8, 152)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(69, 15)
		Me.Label10.TabIndex = 236
		Me.Label10.Text = "Utilisateur :"
		'
		'Label9
		'
		Me.Label9.AutoSize = True
		Me.Label9.BackColor = System.Drawing.SystemColors.Control
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(8, 16)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(46, 15)
		Me.Label9.TabIndex = 235
		Me.Label9.Text = "E Mail :"
		'
		'Label8
		'
		Me.Label8.AutoSize = True
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(8, 40)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(132, 15)
		Me.Label8.TabIndex = 234
		Me.Label8.Text = "Serveur entrant (POP) :"
		'
		'Label12
		'
		Me.Label12.AutoSize = True
		Me.Label12.BackColor = System.Drawing.SystemColors.Control
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(8, 96)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(87, 15)
		Me.Label12.TabIndex = 233
		Me.Label12.Text = "Serveur Smtp :"
		'
		'Label13
		'
		Me.Label13.AutoSize = True
		Me.Label13.BackColor = System.Drawing.SystemColors.Control
		Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label13.Location = New System.Drawing.Point(8, 204)
		Me.Label13.Name = "Label13"
		Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label13.Size = New System.Drawing.Size(72, 15)
		Me.Label13.TabIndex = 232
		Me.Label13.Text = "Connexion :"
		'
		'Label18
		'
		Me.Label18.AutoSize = True
		Me.Label18.BackColor = System.Drawing.SystemColors.Control
		Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label18.Location = New System.Drawing.Point(8, 72)
		Me.Label18.Name = "Label18"
		Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label18.Size = New System.Drawing.Size(76, 15)
		Me.Label18.TabIndex = 231
		Me.Label18.Text = "Port entrant :"
		'
		'Label19
		'
		Me.Label19.AutoSize = True
		Me.Label19.BackColor = System.Drawing.SystemColors.Control
		Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label19.Location = New System.Drawing.Point(8, 125)
		Me.Label19.Name = "Label19"
		Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label19.Size = New System.Drawing.Size(76, 15)
		Me.Label19.TabIndex = 230
		Me.Label19.Text = "Port sortant :"
		'
		'f_ssv
		'
		Me.f_ssv.BackColor = System.Drawing.SystemColors.Control
		Me.f_ssv.Cursor = System.Windows.Forms.Cursors.Default
		Me.f_ssv.ForeColor = System.Drawing.SystemColors.ControlText
		Me.f_ssv.Location = New System.Drawing.Point(20, 17)
		Me.f_ssv.Name = "f_ssv"
		Me.f_ssv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.f_ssv.Size = New System.Drawing.Size(141, 30)
		Me.f_ssv.TabIndex = 253
		Me.f_ssv.Text = "SESAM Vitale autorisé"
		Me.f_ssv.UseVisualStyleBackColor = False
		'
		'_c_36
		'
		Me._c_36.BackColor = System.Drawing.SystemColors.Control
		Me._c_36.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_36.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_36, CType(36, Short))
		Me._c_36.Location = New System.Drawing.Point(352, 376)
		Me._c_36.Name = "_c_36"
		Me._c_36.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_36.Size = New System.Drawing.Size(225, 15)
		Me._c_36.TabIndex = 254
		Me._c_36.Text = "Affichage des Fse archivées"
		Me._c_36.UseVisualStyleBackColor = False
		'
		'SSTraceRss
		'
		Me.SSTraceRss.BackColor = System.Drawing.SystemColors.Control
		Me.SSTraceRss.Cursor = System.Windows.Forms.Cursors.Default
		Me.SSTraceRss.ForeColor = System.Drawing.Color.Black
		Me.SSTraceRss.Location = New System.Drawing.Point(136, 376)
		Me.SSTraceRss.Name = "SSTraceRss"
		Me.SSTraceRss.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSTraceRss.Size = New System.Drawing.Size(210, 15)
		Me.SSTraceRss.TabIndex = 255
		Me.SSTraceRss.Text = "Trace des echanges sur le RSS  "
		Me.SSTraceRss.UseVisualStyleBackColor = False
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(388, 29)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(54, 15)
		Me.Label5.TabIndex = 260
		Me.Label5.Text = "Vitesse :"
		'
		'_x_86
		'
		Me._x_86.AutoSize = True
		Me._x_86.BackColor = System.Drawing.SystemColors.Control
		Me._x_86.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_86.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_86.Location = New System.Drawing.Point(67, 98)
		Me._x_86.Name = "_x_86"
		Me._x_86.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_86.Size = New System.Drawing.Size(248, 15)
		Me._x_86.TabIndex = 259
		Me._x_86.Text = "Nombre d'essais de transmission des lots :"
		'
		'_x_85
		'
		Me._x_85.AutoSize = True
		Me._x_85.BackColor = System.Drawing.SystemColors.Control
		Me._x_85.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_85.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_85.Location = New System.Drawing.Point(327, 70)
		Me._x_85.Name = "_x_85"
		Me._x_85.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_85.Size = New System.Drawing.Size(38, 15)
		Me._x_85.TabIndex = 258
		Me._x_85.Text = "Jours"
		'
		'_x_84
		'
		Me._x_84.AutoSize = True
		Me._x_84.BackColor = System.Drawing.SystemColors.Control
		Me._x_84.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_84.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_84.Location = New System.Drawing.Point(108, 69)
		Me._x_84.Name = "_x_84"
		Me._x_84.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_84.Size = New System.Drawing.Size(186, 15)
		Me._x_84.TabIndex = 257
		Me._x_84.Text = "Délai pour la réception des ARL :"
		Me._x_84.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(167, 27)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(105, 15)
		Me.Label4.TabIndex = 256
		Me.Label4.Text = "Numéro du Com :"
		'
		'_sstab1_TabPage5
		'
		Me._sstab1_TabPage5.Controls.Add(Me.SSFrame33)
		Me._sstab1_TabPage5.Controls.Add(Me.File)
		Me._sstab1_TabPage5.Location = New System.Drawing.Point(4, 85)
		Me._sstab1_TabPage5.Name = "_sstab1_TabPage5"
		Me._sstab1_TabPage5.Size = New System.Drawing.Size(698, 406)
		Me._sstab1_TabPage5.TabIndex = 5
		Me._sstab1_TabPage5.Text = "Mise à jour d'TELTAREX"
		'
		'SSFrame33
		'
		Me.SSFrame33.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame33.Controls.Add(Me.SSFrame32)
		Me.SSFrame33.Controls.Add(Me.SSFrame31)
		Me.SSFrame33.Controls.Add(Me.SSFrame30)
		Me.SSFrame33.Controls.Add(Me.lmessage)
		Me.SSFrame33.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame33.Location = New System.Drawing.Point(3, 5)
		Me.SSFrame33.Name = "SSFrame33"
		Me.SSFrame33.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame33.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame33.Size = New System.Drawing.Size(641, 401)
		Me.SSFrame33.TabIndex = 61
		Me.SSFrame33.TabStop = False
		'
		'SSFrame32
		'
		Me.SSFrame32.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame32.Controls.Add(Me.bActiveTLA)
		Me.SSFrame32.Controls.Add(Me.BChangeVersion)
		Me.SSFrame32.Controls.Add(Me.bActiveCompta)
		Me.SSFrame32.Controls.Add(Me.bmajOrg)
		Me.SSFrame32.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame32.Location = New System.Drawing.Point(8, 248)
		Me.SSFrame32.Name = "SSFrame32"
		Me.SSFrame32.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame32.Size = New System.Drawing.Size(625, 145)
		Me.SSFrame32.TabIndex = 66
		Me.SSFrame32.TabStop = False
		Me.SSFrame32.Text = "Options d'Teltarex"
		'
		'bActiveTLA
		'
		Me.bActiveTLA.BackColor = System.Drawing.SystemColors.Control
		Me.bActiveTLA.Cursor = System.Windows.Forms.Cursors.Default
		Me.bActiveTLA.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bActiveTLA.Location = New System.Drawing.Point(136, 16)
		Me.bActiveTLA.Name = "bActiveTLA"
		Me.bActiveTLA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bActiveTLA.Size = New System.Drawing.Size(345, 35)
		Me.bActiveTLA.TabIndex = 67
		Me.bActiveTLA.Text = "Activer l'option TLA d'Teltarex à partir d'Internet"
		Me.bActiveTLA.UseVisualStyleBackColor = False
		'
		'BChangeVersion
		'
		Me.BChangeVersion.BackColor = System.Drawing.SystemColors.Control
		Me.BChangeVersion.Cursor = System.Windows.Forms.Cursors.Default
		Me.BChangeVersion.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BChangeVersion.Location = New System.Drawing.Point(136, 96)
		Me.BChangeVersion.Name = "BChangeVersion"
		Me.BChangeVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BChangeVersion.Size = New System.Drawing.Size(345, 35)
		Me.BChangeVersion.TabIndex = 68
		Me.BChangeVersion.Text = "Changer la version d'Teltarex à partir d'Internet"
		Me.BChangeVersion.UseVisualStyleBackColor = False
		'
		'bActiveCompta
		'
		Me.bActiveCompta.BackColor = System.Drawing.SystemColors.Control
		Me.bActiveCompta.Cursor = System.Windows.Forms.Cursors.Default
		Me.bActiveCompta.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bActiveCompta.Location = New System.Drawing.Point(136, 56)
		Me.bActiveCompta.Name = "bActiveCompta"
		Me.bActiveCompta.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bActiveCompta.Size = New System.Drawing.Size(345, 35)
		Me.bActiveCompta.TabIndex = 69
		Me.bActiveCompta.Text = "Activer l'option Comptabilité d'Teltarex à partir d'Internet"
		Me.bActiveCompta.UseVisualStyleBackColor = False
		'
		'bmajOrg
		'
		Me.bmajOrg.BackColor = System.Drawing.SystemColors.Control
		Me.bmajOrg.Cursor = System.Windows.Forms.Cursors.Default
		Me.bmajOrg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bmajOrg.Location = New System.Drawing.Point(496, 16)
		Me.bmajOrg.Name = "bmajOrg"
		Me.bmajOrg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bmajOrg.Size = New System.Drawing.Size(121, 115)
		Me.bmajOrg.TabIndex = 70
		Me.bmajOrg.Text = "MAJ ORGANISMES"
		Me.bmajOrg.UseVisualStyleBackColor = False
		Me.bmajOrg.Visible = False
		'
		'SSFrame31
		'
		Me.SSFrame31.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame31.Controls.Add(Me.Label21)
		Me.SSFrame31.Controls.Add(Me.cbFreqMajAutoAnnuaire)
		Me.SSFrame31.Controls.Add(Me.BWebUpdate)
		Me.SSFrame31.Controls.Add(Me.BServerUpdate)
		Me.SSFrame31.Controls.Add(Me._c_45)
		Me.SSFrame31.Controls.Add(Me.BWebKermUpdate)
		Me.SSFrame31.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame31.Location = New System.Drawing.Point(320, 16)
		Me.SSFrame31.Name = "SSFrame31"
		Me.SSFrame31.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame31.Size = New System.Drawing.Size(313, 225)
		Me.SSFrame31.TabIndex = 71
		Me.SSFrame31.TabStop = False
		Me.SSFrame31.Text = "Mises à jour d'Teltarex"
		'
		'Label21
		'
		Me.Label21.AutoSize = True
		Me.Label21.Location = New System.Drawing.Point(13, 202)
		Me.Label21.Name = "Label21"
		Me.Label21.Size = New System.Drawing.Size(144, 15)
		Me.Label21.TabIndex = 77
		Me.Label21.Text = "Maj Auto Annuaire Santé :"
		Me.Label21.Visible = False
		'
		'cbFreqMajAutoAnnuaire
		'
		Me.cbFreqMajAutoAnnuaire.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cbFreqMajAutoAnnuaire.FormattingEnabled = True
		Me.cbFreqMajAutoAnnuaire.Items.AddRange(New Object() {"Jamais", "Toutes les Semaines", "Tous les Mois", "Tous les 6 Mois", "Tous les Ans"})
		Me.cbFreqMajAutoAnnuaire.Location = New System.Drawing.Point(167, 198)
		Me.cbFreqMajAutoAnnuaire.Name = "cbFreqMajAutoAnnuaire"
		Me.cbFreqMajAutoAnnuaire.Size = New System.Drawing.Size(138, 24)
		Me.cbFreqMajAutoAnnuaire.TabIndex = 76
		Me.cbFreqMajAutoAnnuaire.Text = "Jamais"
		Me.cbFreqMajAutoAnnuaire.Visible = False
		'
		'BWebUpdate
		'
		Me.BWebUpdate.BackColor = System.Drawing.SystemColors.Control
		Me.BWebUpdate.Cursor = System.Windows.Forms.Cursors.Default
		Me.BWebUpdate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BWebUpdate.Location = New System.Drawing.Point(16, 32)
		Me.BWebUpdate.Name = "BWebUpdate"
		Me.BWebUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BWebUpdate.Size = New System.Drawing.Size(289, 35)
		Me.BWebUpdate.TabIndex = 72
		Me.BWebUpdate.Text = "Mise à jour d'Teltarex à partir d'Internet"
		Me.BWebUpdate.UseVisualStyleBackColor = False
		'
		'BServerUpdate
		'
		Me.BServerUpdate.BackColor = System.Drawing.SystemColors.Control
		Me.BServerUpdate.Cursor = System.Windows.Forms.Cursors.Default
		Me.BServerUpdate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BServerUpdate.Location = New System.Drawing.Point(16, 80)
		Me.BServerUpdate.Name = "BServerUpdate"
		Me.BServerUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BServerUpdate.Size = New System.Drawing.Size(289, 35)
		Me.BServerUpdate.TabIndex = 73
		Me.BServerUpdate.Text = "Mise à jour d'Teltarex à partir du poste serveur"
		Me.BServerUpdate.UseVisualStyleBackColor = False
		'
		'_c_45
		'
		Me._c_45.BackColor = System.Drawing.SystemColors.Control
		Me._c_45.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_45.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_45, CType(45, Short))
		Me._c_45.Location = New System.Drawing.Point(16, 169)
		Me._c_45.Name = "_c_45"
		Me._c_45.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_45.Size = New System.Drawing.Size(285, 27)
		Me._c_45.TabIndex = 74
		Me._c_45.Text = "Mettre à jour automatiquement les tarifs des actes NGAP."
		Me._c_45.UseVisualStyleBackColor = False
		'
		'BWebKermUpdate
		'
		Me.BWebKermUpdate.BackColor = System.Drawing.SystemColors.Control
		Me.BWebKermUpdate.Cursor = System.Windows.Forms.Cursors.Default
		Me.BWebKermUpdate.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BWebKermUpdate.Location = New System.Drawing.Point(16, 128)
		Me.BWebKermUpdate.Name = "BWebKermUpdate"
		Me.BWebKermUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BWebKermUpdate.Size = New System.Drawing.Size(289, 35)
		Me.BWebKermUpdate.TabIndex = 75
		Me.BWebKermUpdate.Text = "Mise à jour de Kermyse à partir d'Internet"
		Me.BWebKermUpdate.UseVisualStyleBackColor = False
		'
		'SSFrame30
		'
		Me.SSFrame30.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame30.Controls.Add(Me.BCreateDiskPerso)
		Me.SSFrame30.Controls.Add(Me.BPersoTeltarex)
		Me.SSFrame30.Controls.Add(Me.BtnEnvoiPerso)
		Me.SSFrame30.Controls.Add(Me.BtnRecupPerso)
		Me.SSFrame30.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame30.Location = New System.Drawing.Point(8, 16)
		Me.SSFrame30.Name = "SSFrame30"
		Me.SSFrame30.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame30.Size = New System.Drawing.Size(305, 225)
		Me.SSFrame30.TabIndex = 76
		Me.SSFrame30.TabStop = False
		Me.SSFrame30.Text = "Personnalisation d'Teltarex"
		'
		'BCreateDiskPerso
		'
		Me.BCreateDiskPerso.BackColor = System.Drawing.SystemColors.Control
		Me.BCreateDiskPerso.Cursor = System.Windows.Forms.Cursors.Default
		Me.BCreateDiskPerso.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BCreateDiskPerso.Location = New System.Drawing.Point(8, 80)
		Me.BCreateDiskPerso.Name = "BCreateDiskPerso"
		Me.BCreateDiskPerso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BCreateDiskPerso.Size = New System.Drawing.Size(281, 35)
		Me.BCreateDiskPerso.TabIndex = 77
		Me.BCreateDiskPerso.Text = "Logiciel TELTAREX  =>  Fichiers Personnalisation"
		Me.BCreateDiskPerso.UseVisualStyleBackColor = False
		'
		'BPersoTeltarex
		'
		Me.BPersoTeltarex.BackColor = System.Drawing.SystemColors.Control
		Me.BPersoTeltarex.Cursor = System.Windows.Forms.Cursors.Default
		Me.BPersoTeltarex.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BPersoTeltarex.Location = New System.Drawing.Point(8, 32)
		Me.BPersoTeltarex.Name = "BPersoTeltarex"
		Me.BPersoTeltarex.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BPersoTeltarex.Size = New System.Drawing.Size(281, 35)
		Me.BPersoTeltarex.TabIndex = 78
		Me.BPersoTeltarex.Text = "Fichiers Personnalisation  =>  Logiciel TELTAREX"
		Me.BPersoTeltarex.UseVisualStyleBackColor = False
		'
		'BtnEnvoiPerso
		'
		Me.BtnEnvoiPerso.BackColor = System.Drawing.SystemColors.Control
		Me.BtnEnvoiPerso.Cursor = System.Windows.Forms.Cursors.Default
		Me.BtnEnvoiPerso.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BtnEnvoiPerso.Location = New System.Drawing.Point(8, 128)
		Me.BtnEnvoiPerso.Name = "BtnEnvoiPerso"
		Me.BtnEnvoiPerso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnEnvoiPerso.Size = New System.Drawing.Size(281, 35)
		Me.BtnEnvoiPerso.TabIndex = 79
		Me.BtnEnvoiPerso.Text = "Envoyer ma personnalisation à Fenmenia"
		Me.BtnEnvoiPerso.UseVisualStyleBackColor = False
		'
		'BtnRecupPerso
		'
		Me.BtnRecupPerso.BackColor = System.Drawing.SystemColors.Control
		Me.BtnRecupPerso.Cursor = System.Windows.Forms.Cursors.Default
		Me.BtnRecupPerso.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BtnRecupPerso.Location = New System.Drawing.Point(8, 176)
		Me.BtnRecupPerso.Name = "BtnRecupPerso"
		Me.BtnRecupPerso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnRecupPerso.Size = New System.Drawing.Size(281, 35)
		Me.BtnRecupPerso.TabIndex = 80
		Me.BtnRecupPerso.Text = "Télécharger ma nouvelle personnalisation"
		Me.BtnRecupPerso.UseVisualStyleBackColor = False
		'
		'lmessage
		'
		Me.lmessage.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.lmessage.Controls.Add(Me.PicProgress)
		Me.lmessage.Controls.Add(Me.TMessage)
		Me.lmessage.Controls.Add(Me.Image1)
		Me.lmessage.Controls.Add(Me.TextAvance)
		Me.lmessage.ForeColor = System.Drawing.Color.Red
		Me.lmessage.Location = New System.Drawing.Point(24, 80)
		Me.lmessage.Name = "lmessage"
		Me.lmessage.Padding = New System.Windows.Forms.Padding(0)
		Me.lmessage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lmessage.Size = New System.Drawing.Size(611, 71)
		Me.lmessage.TabIndex = 62
		Me.lmessage.TabStop = False
		Me.lmessage.Visible = False
		'
		'TMessage
		'
		Me.TMessage.BackColor = System.Drawing.Color.Transparent
		Me.TMessage.Cursor = System.Windows.Forms.Cursors.Default
		Me.TMessage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TMessage.Location = New System.Drawing.Point(76, 24)
		Me.TMessage.Name = "TMessage"
		Me.TMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TMessage.Size = New System.Drawing.Size(471, 17)
		Me.TMessage.TabIndex = 65
		Me.TMessage.Text = "Mise à jour d'Teltarex par internet . . . ."
		'
		'Image1
		'
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
		Me.Image1.Location = New System.Drawing.Point(24, 16)
		Me.Image1.Name = "Image1"
		Me.Image1.Size = New System.Drawing.Size(32, 32)
		Me.Image1.TabIndex = 66
		Me.Image1.TabStop = False
		'
		'TextAvance
		'
		Me.TextAvance.BackColor = System.Drawing.Color.Transparent
		Me.TextAvance.Cursor = System.Windows.Forms.Cursors.Default
		Me.TextAvance.Font = New System.Drawing.Font("Arial Narrow", 36.0!, System.Drawing.FontStyle.Italic, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TextAvance.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TextAvance.Location = New System.Drawing.Point(560, 8)
		Me.TextAvance.Name = "TextAvance"
		Me.TextAvance.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TextAvance.Size = New System.Drawing.Size(33, 49)
		Me.TextAvance.TabIndex = 64
		Me.TextAvance.Visible = False
		'
		'File
		'
		Me.File.BackColor = System.Drawing.SystemColors.Window
		Me.File.Cursor = System.Windows.Forms.Cursors.Default
		Me.File.ForeColor = System.Drawing.SystemColors.WindowText
		Me.File.FormattingEnabled = True
		Me.File.Location = New System.Drawing.Point(632, 312)
		Me.File.Name = "File"
		Me.File.Pattern = "*.*"
		Me.File.Size = New System.Drawing.Size(111, 4)
		Me.File.TabIndex = 301
		Me.File.Visible = False
		'
		'_sstab1_TabPage6
		'
		Me._sstab1_TabPage6.Controls.Add(Me.SSFrame7)
		Me._sstab1_TabPage6.Controls.Add(Me.SSFrame4)
		Me._sstab1_TabPage6.Controls.Add(Me.Frame1)
		Me._sstab1_TabPage6.Location = New System.Drawing.Point(4, 85)
		Me._sstab1_TabPage6.Name = "_sstab1_TabPage6"
		Me._sstab1_TabPage6.Size = New System.Drawing.Size(698, 406)
		Me._sstab1_TabPage6.TabIndex = 6
		Me._sstab1_TabPage6.Text = "Ordonnances"
		'
		'SSFrame7
		'
		Me.SSFrame7.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame7.Controls.Add(Me._yoff_1)
		Me.SSFrame7.Controls.Add(Me._xoff_1)
		Me.SSFrame7.Controls.Add(Me._yoff_2)
		Me.SSFrame7.Controls.Add(Me._xoff_2)
		Me.SSFrame7.Controls.Add(Me._yoff_3)
		Me.SSFrame7.Controls.Add(Me._xoff_3)
		Me.SSFrame7.Controls.Add(Me._yoff_4)
		Me.SSFrame7.Controls.Add(Me._marge_2)
		Me.SSFrame7.Controls.Add(Me._marge_3)
		Me.SSFrame7.Controls.Add(Me._marge_0)
		Me.SSFrame7.Controls.Add(Me._marge_1)
		Me.SSFrame7.Controls.Add(Me._xoff_4)
		Me.SSFrame7.Controls.Add(Me._x_0)
		Me.SSFrame7.Controls.Add(Me._x_7)
		Me.SSFrame7.Controls.Add(Me._x_9)
		Me.SSFrame7.Controls.Add(Me._x_14)
		Me.SSFrame7.Controls.Add(Me._x_16)
		Me.SSFrame7.Controls.Add(Me._x_17)
		Me.SSFrame7.Controls.Add(Me._x_21)
		Me.SSFrame7.Controls.Add(Me._x_22)
		Me.SSFrame7.Controls.Add(Me._x_23)
		Me.SSFrame7.Controls.Add(Me._x_24)
		Me.SSFrame7.Controls.Add(Me._x_25)
		Me.SSFrame7.Controls.Add(Me._x_26)
		Me.SSFrame7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.SSFrame7.Location = New System.Drawing.Point(4, 77)
		Me.SSFrame7.Name = "SSFrame7"
		Me.SSFrame7.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame7.Size = New System.Drawing.Size(603, 161)
		Me.SSFrame7.TabIndex = 408
		Me.SSFrame7.TabStop = False
		Me.SSFrame7.Text = "Mise en page des ordonnances ""normales"""
		'
		'_yoff_1
		'
		Me._yoff_1.AcceptsReturn = True
		Me._yoff_1.BackColor = System.Drawing.SystemColors.Window
		Me._yoff_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._yoff_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.yoff.SetIndex(Me._yoff_1, CType(1, Short))
		Me._yoff_1.Location = New System.Drawing.Point(480, 64)
		Me._yoff_1.MaxLength = 0
		Me._yoff_1.Name = "_yoff_1"
		Me._yoff_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._yoff_1.Size = New System.Drawing.Size(80, 21)
		Me._yoff_1.TabIndex = 420
		'
		'_xoff_1
		'
		Me._xoff_1.AcceptsReturn = True
		Me._xoff_1.BackColor = System.Drawing.SystemColors.Window
		Me._xoff_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._xoff_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.xoff.SetIndex(Me._xoff_1, CType(1, Short))
		Me._xoff_1.Location = New System.Drawing.Point(220, 64)
		Me._xoff_1.MaxLength = 0
		Me._xoff_1.Name = "_xoff_1"
		Me._xoff_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xoff_1.Size = New System.Drawing.Size(80, 21)
		Me._xoff_1.TabIndex = 419
		'
		'_yoff_2
		'
		Me._yoff_2.AcceptsReturn = True
		Me._yoff_2.BackColor = System.Drawing.SystemColors.Window
		Me._yoff_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._yoff_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.yoff.SetIndex(Me._yoff_2, CType(2, Short))
		Me._yoff_2.Location = New System.Drawing.Point(480, 88)
		Me._yoff_2.MaxLength = 0
		Me._yoff_2.Name = "_yoff_2"
		Me._yoff_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._yoff_2.Size = New System.Drawing.Size(80, 21)
		Me._yoff_2.TabIndex = 418
		Me._yoff_2.Visible = False
		'
		'_xoff_2
		'
		Me._xoff_2.AcceptsReturn = True
		Me._xoff_2.BackColor = System.Drawing.SystemColors.Window
		Me._xoff_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._xoff_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.xoff.SetIndex(Me._xoff_2, CType(2, Short))
		Me._xoff_2.Location = New System.Drawing.Point(220, 88)
		Me._xoff_2.MaxLength = 0
		Me._xoff_2.Name = "_xoff_2"
		Me._xoff_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xoff_2.Size = New System.Drawing.Size(80, 21)
		Me._xoff_2.TabIndex = 417
		Me._xoff_2.Visible = False
		'
		'_yoff_3
		'
		Me._yoff_3.AcceptsReturn = True
		Me._yoff_3.BackColor = System.Drawing.SystemColors.Window
		Me._yoff_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._yoff_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.yoff.SetIndex(Me._yoff_3, CType(3, Short))
		Me._yoff_3.Location = New System.Drawing.Point(480, 112)
		Me._yoff_3.MaxLength = 0
		Me._yoff_3.Name = "_yoff_3"
		Me._yoff_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._yoff_3.Size = New System.Drawing.Size(80, 21)
		Me._yoff_3.TabIndex = 416
		'
		'_xoff_3
		'
		Me._xoff_3.AcceptsReturn = True
		Me._xoff_3.BackColor = System.Drawing.SystemColors.Window
		Me._xoff_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._xoff_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.xoff.SetIndex(Me._xoff_3, CType(3, Short))
		Me._xoff_3.Location = New System.Drawing.Point(220, 112)
		Me._xoff_3.MaxLength = 0
		Me._xoff_3.Name = "_xoff_3"
		Me._xoff_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xoff_3.Size = New System.Drawing.Size(80, 21)
		Me._xoff_3.TabIndex = 415
		'
		'_yoff_4
		'
		Me._yoff_4.AcceptsReturn = True
		Me._yoff_4.BackColor = System.Drawing.SystemColors.Window
		Me._yoff_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._yoff_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.yoff.SetIndex(Me._yoff_4, CType(4, Short))
		Me._yoff_4.Location = New System.Drawing.Point(480, 136)
		Me._yoff_4.MaxLength = 0
		Me._yoff_4.Name = "_yoff_4"
		Me._yoff_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._yoff_4.Size = New System.Drawing.Size(80, 21)
		Me._yoff_4.TabIndex = 414
		'
		'_marge_2
		'
		Me._marge_2.AcceptsReturn = True
		Me._marge_2.BackColor = System.Drawing.SystemColors.Window
		Me._marge_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._marge_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._marge_2.Location = New System.Drawing.Point(220, 40)
		Me._marge_2.MaxLength = 0
		Me._marge_2.Name = "_marge_2"
		Me._marge_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._marge_2.Size = New System.Drawing.Size(80, 21)
		Me._marge_2.TabIndex = 412
		Me._marge_2.Visible = False
		'
		'_marge_3
		'
		Me._marge_3.AcceptsReturn = True
		Me._marge_3.BackColor = System.Drawing.SystemColors.Window
		Me._marge_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._marge_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._marge_3.Location = New System.Drawing.Point(480, 40)
		Me._marge_3.MaxLength = 0
		Me._marge_3.Name = "_marge_3"
		Me._marge_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._marge_3.Size = New System.Drawing.Size(80, 21)
		Me._marge_3.TabIndex = 411
		Me._marge_3.Visible = False
		'
		'_marge_0
		'
		Me._marge_0.AcceptsReturn = True
		Me._marge_0.BackColor = System.Drawing.SystemColors.Window
		Me._marge_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._marge_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._marge_0.Location = New System.Drawing.Point(220, 16)
		Me._marge_0.MaxLength = 0
		Me._marge_0.Name = "_marge_0"
		Me._marge_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._marge_0.Size = New System.Drawing.Size(80, 21)
		Me._marge_0.TabIndex = 410
		Me._marge_0.Visible = False
		'
		'_marge_1
		'
		Me._marge_1.AcceptsReturn = True
		Me._marge_1.BackColor = System.Drawing.SystemColors.Window
		Me._marge_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._marge_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._marge_1.Location = New System.Drawing.Point(480, 16)
		Me._marge_1.MaxLength = 0
		Me._marge_1.Name = "_marge_1"
		Me._marge_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._marge_1.Size = New System.Drawing.Size(80, 21)
		Me._marge_1.TabIndex = 409
		Me._marge_1.Visible = False
		'
		'_xoff_4
		'
		Me._xoff_4.AcceptsReturn = True
		Me._xoff_4.BackColor = System.Drawing.SystemColors.Window
		Me._xoff_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._xoff_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.xoff.SetIndex(Me._xoff_4, CType(4, Short))
		Me._xoff_4.Location = New System.Drawing.Point(220, 138)
		Me._xoff_4.MaxLength = 0
		Me._xoff_4.Name = "_xoff_4"
		Me._xoff_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._xoff_4.Size = New System.Drawing.Size(80, 21)
		Me._xoff_4.TabIndex = 413
		'
		'_x_0
		'
		Me._x_0.AutoSize = True
		Me._x_0.BackColor = System.Drawing.Color.Transparent
		Me._x_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_0.Location = New System.Drawing.Point(345, 68)
		Me._x_0.Name = "_x_0"
		Me._x_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_0.Size = New System.Drawing.Size(136, 15)
		Me._x_0.TabIndex = 432
		Me._x_0.Text = "Date vertical ( en mm ) :"
		'
		'_x_7
		'
		Me._x_7.AutoSize = True
		Me._x_7.BackColor = System.Drawing.Color.Transparent
		Me._x_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_7.Location = New System.Drawing.Point(77, 68)
		Me._x_7.Name = "_x_7"
		Me._x_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_7.Size = New System.Drawing.Size(151, 15)
		Me._x_7.TabIndex = 431
		Me._x_7.Text = "Date horizontal ( en mm ) :"
		'
		'_x_9
		'
		Me._x_9.AutoSize = True
		Me._x_9.BackColor = System.Drawing.Color.Transparent
		Me._x_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_9.Location = New System.Drawing.Point(351, 92)
		Me._x_9.Name = "_x_9"
		Me._x_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_9.Size = New System.Drawing.Size(128, 15)
		Me._x_9.TabIndex = 430
		Me._x_9.Text = "HR vertical ( en mm ) :"
		Me._x_9.Visible = False
		'
		'_x_14
		'
		Me._x_14.AutoSize = True
		Me._x_14.BackColor = System.Drawing.Color.Transparent
		Me._x_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_14.Location = New System.Drawing.Point(85, 92)
		Me._x_14.Name = "_x_14"
		Me._x_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_14.Size = New System.Drawing.Size(143, 15)
		Me._x_14.TabIndex = 429
		Me._x_14.Text = "HR horizontal ( en mm ) :"
		Me._x_14.Visible = False
		'
		'_x_16
		'
		Me._x_16.AutoSize = True
		Me._x_16.BackColor = System.Drawing.Color.Transparent
		Me._x_16.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_16.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_16.Location = New System.Drawing.Point(345, 116)
		Me._x_16.Name = "_x_16"
		Me._x_16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_16.Size = New System.Drawing.Size(137, 15)
		Me._x_16.TabIndex = 428
		Me._x_16.Text = "Nom vertical ( en mm ) :"
		'
		'_x_17
		'
		Me._x_17.AutoSize = True
		Me._x_17.BackColor = System.Drawing.Color.Transparent
		Me._x_17.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_17.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_17.Location = New System.Drawing.Point(79, 114)
		Me._x_17.Name = "_x_17"
		Me._x_17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_17.Size = New System.Drawing.Size(152, 15)
		Me._x_17.TabIndex = 427
		Me._x_17.Text = "Nom horizontal ( en mm ) :"
		'
		'_x_21
		'
		Me._x_21.AutoSize = True
		Me._x_21.BackColor = System.Drawing.Color.Transparent
		Me._x_21.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_21.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_21.Location = New System.Drawing.Point(339, 140)
		Me._x_21.Name = "_x_21"
		Me._x_21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_21.Size = New System.Drawing.Size(143, 15)
		Me._x_21.TabIndex = 426
		Me._x_21.Text = "Début vertical ( en mm ) :"
		'
		'_x_22
		'
		Me._x_22.AutoSize = True
		Me._x_22.BackColor = System.Drawing.Color.Transparent
		Me._x_22.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_22.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_22.Location = New System.Drawing.Point(72, 138)
		Me._x_22.Name = "_x_22"
		Me._x_22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_22.Size = New System.Drawing.Size(158, 15)
		Me._x_22.TabIndex = 425
		Me._x_22.Text = "Début horizontal ( en mm ) :"
		'
		'_x_23
		'
		Me._x_23.AutoSize = True
		Me._x_23.BackColor = System.Drawing.Color.Transparent
		Me._x_23.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_23.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_23.Location = New System.Drawing.Point(79, 44)
		Me._x_23.Name = "_x_23"
		Me._x_23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_23.Size = New System.Drawing.Size(147, 15)
		Me._x_23.TabIndex = 424
		Me._x_23.Text = "Marge gauche ( en mm ) :"
		Me._x_23.Visible = False
		'
		'_x_24
		'
		Me._x_24.AutoSize = True
		Me._x_24.BackColor = System.Drawing.Color.Transparent
		Me._x_24.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_24.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_24.Location = New System.Drawing.Point(347, 44)
		Me._x_24.Name = "_x_24"
		Me._x_24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_24.Size = New System.Drawing.Size(137, 15)
		Me._x_24.TabIndex = 423
		Me._x_24.Text = "Marge droite ( en mm ) :"
		Me._x_24.Visible = False
		'
		'_x_25
		'
		Me._x_25.AutoSize = True
		Me._x_25.BackColor = System.Drawing.Color.Transparent
		Me._x_25.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_25.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_25.Location = New System.Drawing.Point(95, 20)
		Me._x_25.Name = "_x_25"
		Me._x_25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_25.Size = New System.Drawing.Size(130, 15)
		Me._x_25.TabIndex = 422
		Me._x_25.Text = "Marge haut ( en mm ) :"
		Me._x_25.Visible = False
		'
		'_x_26
		'
		Me._x_26.AutoSize = True
		Me._x_26.BackColor = System.Drawing.Color.Transparent
		Me._x_26.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_26.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_26.Location = New System.Drawing.Point(357, 20)
		Me._x_26.Name = "_x_26"
		Me._x_26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_26.Size = New System.Drawing.Size(127, 15)
		Me._x_26.TabIndex = 421
		Me._x_26.Text = "Marge bas ( en mm ) :"
		Me._x_26.Visible = False
		'
		'SSFrame4
		'
		Me.SSFrame4.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame4.Controls.Add(Me._police_1)
		Me.SSFrame4.Controls.Add(Me._cimprimante_1)
		Me.SSFrame4.Controls.Add(Me._qualite_1)
		Me.SSFrame4.Controls.Add(Me._taille_1)
		Me.SSFrame4.Controls.Add(Me.zoom)
		Me.SSFrame4.Controls.Add(Me._x_27)
		Me.SSFrame4.Controls.Add(Me._x_28)
		Me.SSFrame4.Controls.Add(Me._x_39)
		Me.SSFrame4.Controls.Add(Me._x_42)
		Me.SSFrame4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.SSFrame4.Location = New System.Drawing.Point(3, 5)
		Me.SSFrame4.Name = "SSFrame4"
		Me.SSFrame4.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame4.Size = New System.Drawing.Size(603, 69)
		Me.SSFrame4.TabIndex = 376
		Me.SSFrame4.TabStop = False
		Me.SSFrame4.Text = "Paramétrage des ordonnances"
		Me.SSFrame4.Visible = False
		'
		'_police_1
		'
		Me._police_1.BackColor = System.Drawing.SystemColors.Window
		Me._police_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._police_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._police_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._police_1.Location = New System.Drawing.Point(146, 40)
		Me._police_1.Name = "_police_1"
		Me._police_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._police_1.Size = New System.Drawing.Size(143, 23)
		Me._police_1.Sorted = True
		Me._police_1.TabIndex = 381
		'
		'_cimprimante_1
		'
		Me._cimprimante_1.BackColor = System.Drawing.SystemColors.Window
		Me._cimprimante_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cimprimante_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cimprimante_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cimprimante_1.Location = New System.Drawing.Point(146, 14)
		Me._cimprimante_1.Name = "_cimprimante_1"
		Me._cimprimante_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cimprimante_1.Size = New System.Drawing.Size(447, 23)
		Me._cimprimante_1.Sorted = True
		Me._cimprimante_1.TabIndex = 380
		'
		'_qualite_1
		'
		Me._qualite_1.BackColor = System.Drawing.SystemColors.Window
		Me._qualite_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._qualite_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._qualite_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._qualite_1.Location = New System.Drawing.Point(474, 40)
		Me._qualite_1.Name = "_qualite_1"
		Me._qualite_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._qualite_1.Size = New System.Drawing.Size(119, 23)
		Me._qualite_1.TabIndex = 379
		'
		'_taille_1
		'
		Me._taille_1.BackColor = System.Drawing.SystemColors.Window
		Me._taille_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._taille_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._taille_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._taille_1.Location = New System.Drawing.Point(476, 40)
		Me._taille_1.Name = "_taille_1"
		Me._taille_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taille_1.Size = New System.Drawing.Size(51, 23)
		Me._taille_1.TabIndex = 378
		Me._taille_1.Visible = False
		'
		'zoom
		'
		Me.zoom.BackColor = System.Drawing.SystemColors.Window
		Me.zoom.Cursor = System.Windows.Forms.Cursors.Default
		Me.zoom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.zoom.ForeColor = System.Drawing.SystemColors.WindowText
		Me.zoom.Location = New System.Drawing.Point(342, 40)
		Me.zoom.Name = "zoom"
		Me.zoom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.zoom.Size = New System.Drawing.Size(69, 23)
		Me.zoom.TabIndex = 377
		'
		'_x_27
		'
		Me._x_27.AutoSize = True
		Me._x_27.BackColor = System.Drawing.SystemColors.Control
		Me._x_27.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_27.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_27.Location = New System.Drawing.Point(24, 44)
		Me._x_27.Name = "_x_27"
		Me._x_27.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_27.Size = New System.Drawing.Size(146, 15)
		Me._x_27.TabIndex = 385
		Me._x_27.Text = "Police pour l'impression :"
		'
		'_x_28
		'
		Me._x_28.AutoSize = True
		Me._x_28.BackColor = System.Drawing.SystemColors.Control
		Me._x_28.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_28.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_28.Location = New System.Drawing.Point(82, 18)
		Me._x_28.Name = "_x_28"
		Me._x_28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_28.Size = New System.Drawing.Size(76, 15)
		Me._x_28.TabIndex = 384
		Me._x_28.Text = "Imprimante :"
		'
		'_x_39
		'
		Me._x_39.AutoSize = True
		Me._x_39.BackColor = System.Drawing.SystemColors.Control
		Me._x_39.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_39.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_39.Location = New System.Drawing.Point(302, 44)
		Me._x_39.Name = "_x_39"
		Me._x_39.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_39.Size = New System.Drawing.Size(45, 15)
		Me._x_39.TabIndex = 383
		Me._x_39.Text = "Zoom :"
		'
		'_x_42
		'
		Me._x_42.AutoSize = True
		Me._x_42.BackColor = System.Drawing.SystemColors.Control
		Me._x_42.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_42.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_42.Location = New System.Drawing.Point(428, 44)
		Me._x_42.Name = "_x_42"
		Me._x_42.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_42.Size = New System.Drawing.Size(52, 15)
		Me._x_42.TabIndex = 382
		Me._x_42.Text = "Qualité :"
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me._yoff_5)
		Me.Frame1.Controls.Add(Me._xoff_5)
		Me.Frame1.Controls.Add(Me._yoff_6)
		Me.Frame1.Controls.Add(Me._xoff_6)
		Me.Frame1.Controls.Add(Me._yoff_7)
		Me.Frame1.Controls.Add(Me._xoff_7)
		Me.Frame1.Controls.Add(Me._yoff_8)
		Me.Frame1.Controls.Add(Me._xoff_8)
		Me.Frame1.Controls.Add(Me._marge_6)
		Me.Frame1.Controls.Add(Me._marge_7)
		Me.Frame1.Controls.Add(Me._marge_4)
		Me.Frame1.Controls.Add(Me._marge_5)
		Me.Frame1.Controls.Add(Me._x_58)
		Me.Frame1.Controls.Add(Me._x_59)
		Me.Frame1.Controls.Add(Me._x_60)
		Me.Frame1.Controls.Add(Me._x_61)
		Me.Frame1.Controls.Add(Me._x_62)
		Me.Frame1.Controls.Add(Me._x_63)
		Me.Frame1.Controls.Add(Me._x_64)
		Me.Frame1.Controls.Add(Me._x_65)
		Me.Frame1.Controls.Add(Me._x_66)
	End Sub
End Class
