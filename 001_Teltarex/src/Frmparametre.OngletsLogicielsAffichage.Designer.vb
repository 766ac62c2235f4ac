Partial Class Frmparametre
	Inherits System.Windows.Forms.Form
#Disable Warning BC42105 ' La fonction ne retourne pas toutes ses valeurs
#Disable Warning BC42106 ' Function does not return a value on all code paths. Are you missing a 'Return' statement?
	#Region "Code généré par le Concepteur Windows Form "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
		Me._x_37.Name = "_x_37"
		Me._x_37.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_37.Size = New System.Drawing.Size(76, 15)
		Me._x_37.TabIndex = 31
		Me._x_37.Text = "Imprimante :"
		Me._x_40.AutoSize = True
		Me._x_40.BackColor = System.Drawing.SystemColors.Control
		Me._x_40.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_40.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_40.Location = New System.Drawing.Point(327, 44)
		Me._x_40.Name = "_x_40"
		Me._x_40.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_40.Size = New System.Drawing.Size(42, 15)
		Me._x_40.TabIndex = 30
		Me._x_40.Text = "Taille :"
		Me._x_43.AutoSize = True
		Me._x_43.BackColor = System.Drawing.SystemColors.Control
		Me._x_43.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_43.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_43.Location = New System.Drawing.Point(437, 45)
		Me._x_43.Name = "_x_43"
		Me._x_43.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_43.Size = New System.Drawing.Size(52, 15)
		Me._x_43.TabIndex = 29
		Me._x_43.Text = "Qualité :"
		Me._sstab1_TabPage9.Controls.Add(Me.SSFrame11)
		Me._sstab1_TabPage9.Controls.Add(Me.Label7)
		Me._sstab1_TabPage9.Location = New System.Drawing.Point(4, 85)
		Me._sstab1_TabPage9.Name = "_sstab1_TabPage9"
		Me._sstab1_TabPage9.Size = New System.Drawing.Size(698, 406)
		Me._sstab1_TabPage9.TabIndex = 9
		Me._sstab1_TabPage9.Text = "Logiciels invités"
		Me.SSFrame11.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame11.Controls.Add(Me._nom_logiciel_ext_10)
		Me.SSFrame11.Controls.Add(Me._chemin_logiciel_10)
		Me.SSFrame11.Controls.Add(Me._chemin_logiciel_9)
		Me.SSFrame11.Controls.Add(Me._chemin_logiciel_8)
		Me.SSFrame11.Controls.Add(Me._nom_logiciel_ext_9)
		Me.SSFrame11.Controls.Add(Me._nom_logiciel_ext_8)
		Me.SSFrame11.Controls.Add(Me._chemin_logiciel_7)
		Me.SSFrame11.Controls.Add(Me._nom_logiciel_ext_7)
		Me.SSFrame11.Controls.Add(Me._chemin_logiciel_6)
		Me.SSFrame11.Controls.Add(Me._nom_logiciel_ext_6)
		Me.SSFrame11.Controls.Add(Me._chemin_logiciel_5)
		Me.SSFrame11.Controls.Add(Me._nom_logiciel_ext_5)
		Me.SSFrame11.Controls.Add(Me._chemin_logiciel_4)
		Me.SSFrame11.Controls.Add(Me._nom_logiciel_ext_4)
		Me.SSFrame11.Controls.Add(Me._chemin_logiciel_3)
		Me.SSFrame11.Controls.Add(Me._nom_logiciel_ext_3)
		Me.SSFrame11.Controls.Add(Me._chemin_logiciel_2)
		Me.SSFrame11.Controls.Add(Me._nom_logiciel_ext_2)
		Me.SSFrame11.Controls.Add(Me._chemin_logiciel_1)
		Me.SSFrame11.Controls.Add(Me._nom_logiciel_ext_1)
		Me.SSFrame11.Controls.Add(Me.fr_word)
		Me.SSFrame11.Controls.Add(Me._fichier_9)
		Me.SSFrame11.Controls.Add(Me._fichier_8)
		Me.SSFrame11.Controls.Add(Me._fichier_7)
		Me.SSFrame11.Controls.Add(Me._fichier_6)
		Me.SSFrame11.Controls.Add(Me._fichier_5)
		Me.SSFrame11.Controls.Add(Me._fichier_4)
		Me.SSFrame11.Controls.Add(Me._fichier_3)
		Me.SSFrame11.Controls.Add(Me._fichier_2)
		Me.SSFrame11.Controls.Add(Me._fichier_10)
		Me.SSFrame11.Controls.Add(Me._fichier_1)
		Me.SSFrame11.Controls.Add(Me.word_extern)
		Me.SSFrame11.Controls.Add(Me._Label3_1)
		Me.SSFrame11.Controls.Add(Me._Label3_0)
		Me.SSFrame11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame11.Location = New System.Drawing.Point(5, 5)
		Me.SSFrame11.Name = "SSFrame11"
		Me.SSFrame11.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame11.Size = New System.Drawing.Size(625, 393)
		Me.SSFrame11.TabIndex = 261
		Me.SSFrame11.TabStop = False
		Me._nom_logiciel_ext_10.AcceptsReturn = True
		Me._nom_logiciel_ext_10.BackColor = System.Drawing.SystemColors.Window
		Me._nom_logiciel_ext_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._nom_logiciel_ext_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me._nom_logiciel_ext_10.Location = New System.Drawing.Point(8, 278)
		Me._nom_logiciel_ext_10.MaxLength = 0
		Me._nom_logiciel_ext_10.Name = "_nom_logiciel_ext_10"
		Me._nom_logiciel_ext_10.ReadOnly = True
		Me._nom_logiciel_ext_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nom_logiciel_ext_10.Size = New System.Drawing.Size(280, 21)
		Me._nom_logiciel_ext_10.TabIndex = 286
		Me._nom_logiciel_ext_10.Text = "Agenda d'Teltarex"
		Me._chemin_logiciel_10.AcceptsReturn = True
		Me._chemin_logiciel_10.BackColor = System.Drawing.SystemColors.Window
		Me._chemin_logiciel_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._chemin_logiciel_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chemin_logiciel_10.Location = New System.Drawing.Point(312, 278)
		Me._chemin_logiciel_10.MaxLength = 0
		Me._chemin_logiciel_10.Name = "_chemin_logiciel_10"
		Me._chemin_logiciel_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chemin_logiciel_10.Size = New System.Drawing.Size(254, 21)
		Me._chemin_logiciel_10.TabIndex = 285
		Me._chemin_logiciel_9.AcceptsReturn = True
		Me._chemin_logiciel_9.BackColor = System.Drawing.SystemColors.Window
		Me._chemin_logiciel_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._chemin_logiciel_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chemin_logiciel_9.Location = New System.Drawing.Point(314, 238)
		Me._chemin_logiciel_9.MaxLength = 0
		Me._chemin_logiciel_9.Name = "_chemin_logiciel_9"
		Me._chemin_logiciel_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chemin_logiciel_9.Size = New System.Drawing.Size(254, 21)
		Me._chemin_logiciel_9.TabIndex = 284
		Me._chemin_logiciel_8.AcceptsReturn = True
		Me._chemin_logiciel_8.BackColor = System.Drawing.SystemColors.Window
		Me._chemin_logiciel_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._chemin_logiciel_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chemin_logiciel_8.Location = New System.Drawing.Point(314, 215)
		Me._chemin_logiciel_8.MaxLength = 0
		Me._chemin_logiciel_8.Name = "_chemin_logiciel_8"
		Me._chemin_logiciel_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chemin_logiciel_8.Size = New System.Drawing.Size(254, 21)
		Me._chemin_logiciel_8.TabIndex = 283
		Me._nom_logiciel_ext_9.AcceptsReturn = True
		Me._nom_logiciel_ext_9.BackColor = System.Drawing.SystemColors.Window
		Me._nom_logiciel_ext_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._nom_logiciel_ext_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me._nom_logiciel_ext_9.Location = New System.Drawing.Point(9, 238)
		Me._nom_logiciel_ext_9.MaxLength = 0
		Me._nom_logiciel_ext_9.Name = "_nom_logiciel_ext_9"
		Me._nom_logiciel_ext_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nom_logiciel_ext_9.Size = New System.Drawing.Size(280, 21)
		Me._nom_logiciel_ext_9.TabIndex = 282
		Me._nom_logiciel_ext_8.AcceptsReturn = True
		Me._nom_logiciel_ext_8.BackColor = System.Drawing.SystemColors.Window
		Me._nom_logiciel_ext_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._nom_logiciel_ext_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me._nom_logiciel_ext_8.Location = New System.Drawing.Point(9, 214)
		Me._nom_logiciel_ext_8.MaxLength = 0
		Me._nom_logiciel_ext_8.Name = "_nom_logiciel_ext_8"
		Me._nom_logiciel_ext_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nom_logiciel_ext_8.Size = New System.Drawing.Size(280, 21)
		Me._nom_logiciel_ext_8.TabIndex = 281
		Me._chemin_logiciel_7.AcceptsReturn = True
		Me._chemin_logiciel_7.BackColor = System.Drawing.SystemColors.Window
		Me._chemin_logiciel_7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._chemin_logiciel_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chemin_logiciel_7.Location = New System.Drawing.Point(314, 191)
		Me._chemin_logiciel_7.MaxLength = 0
		Me._chemin_logiciel_7.Name = "_chemin_logiciel_7"
		Me._chemin_logiciel_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chemin_logiciel_7.Size = New System.Drawing.Size(254, 21)
		Me._chemin_logiciel_7.TabIndex = 280
		Me._nom_logiciel_ext_7.AcceptsReturn = True
		Me._nom_logiciel_ext_7.BackColor = System.Drawing.SystemColors.Window
		Me._nom_logiciel_ext_7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._nom_logiciel_ext_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me._nom_logiciel_ext_7.Location = New System.Drawing.Point(9, 190)
		Me._nom_logiciel_ext_7.MaxLength = 0
		Me._nom_logiciel_ext_7.Name = "_nom_logiciel_ext_7"
		Me._nom_logiciel_ext_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nom_logiciel_ext_7.Size = New System.Drawing.Size(280, 21)
		Me._nom_logiciel_ext_7.TabIndex = 279
		Me._chemin_logiciel_6.AcceptsReturn = True
		Me._chemin_logiciel_6.BackColor = System.Drawing.SystemColors.Window
		Me._chemin_logiciel_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._chemin_logiciel_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chemin_logiciel_6.Location = New System.Drawing.Point(314, 167)
		Me._chemin_logiciel_6.MaxLength = 0
		Me._chemin_logiciel_6.Name = "_chemin_logiciel_6"
		Me._chemin_logiciel_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chemin_logiciel_6.Size = New System.Drawing.Size(254, 21)
		Me._chemin_logiciel_6.TabIndex = 278
		Me._nom_logiciel_ext_6.AcceptsReturn = True
		Me._nom_logiciel_ext_6.BackColor = System.Drawing.SystemColors.Window
		Me._nom_logiciel_ext_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._nom_logiciel_ext_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me._nom_logiciel_ext_6.Location = New System.Drawing.Point(9, 166)
		Me._nom_logiciel_ext_6.MaxLength = 0
		Me._nom_logiciel_ext_6.Name = "_nom_logiciel_ext_6"
		Me._nom_logiciel_ext_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nom_logiciel_ext_6.Size = New System.Drawing.Size(280, 21)
		Me._nom_logiciel_ext_6.TabIndex = 277
		Me._chemin_logiciel_5.AcceptsReturn = True
		Me._chemin_logiciel_5.BackColor = System.Drawing.SystemColors.Window
		Me._chemin_logiciel_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._chemin_logiciel_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chemin_logiciel_5.Location = New System.Drawing.Point(314, 143)
		Me._chemin_logiciel_5.MaxLength = 0
		Me._chemin_logiciel_5.Name = "_chemin_logiciel_5"
		Me._chemin_logiciel_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chemin_logiciel_5.Size = New System.Drawing.Size(254, 21)
		Me._chemin_logiciel_5.TabIndex = 276
		Me._nom_logiciel_ext_5.AcceptsReturn = True
		Me._nom_logiciel_ext_5.BackColor = System.Drawing.SystemColors.Window
		Me._nom_logiciel_ext_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._nom_logiciel_ext_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._nom_logiciel_ext_5.Location = New System.Drawing.Point(9, 142)
		Me._nom_logiciel_ext_5.MaxLength = 0
		Me._nom_logiciel_ext_5.Name = "_nom_logiciel_ext_5"
		Me._nom_logiciel_ext_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nom_logiciel_ext_5.Size = New System.Drawing.Size(280, 21)
		Me._nom_logiciel_ext_5.TabIndex = 275
		Me._chemin_logiciel_4.AcceptsReturn = True
		Me._chemin_logiciel_4.BackColor = System.Drawing.SystemColors.Window
		Me._chemin_logiciel_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._chemin_logiciel_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chemin_logiciel_4.Location = New System.Drawing.Point(314, 119)
		Me._chemin_logiciel_4.MaxLength = 0
		Me._chemin_logiciel_4.Name = "_chemin_logiciel_4"
		Me._chemin_logiciel_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chemin_logiciel_4.Size = New System.Drawing.Size(254, 21)
		Me._chemin_logiciel_4.TabIndex = 274
		Me._nom_logiciel_ext_4.AcceptsReturn = True
		Me._nom_logiciel_ext_4.BackColor = System.Drawing.SystemColors.Window
		Me._nom_logiciel_ext_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._nom_logiciel_ext_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._nom_logiciel_ext_4.Location = New System.Drawing.Point(9, 118)
		Me._nom_logiciel_ext_4.MaxLength = 0
		Me._nom_logiciel_ext_4.Name = "_nom_logiciel_ext_4"
		Me._nom_logiciel_ext_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nom_logiciel_ext_4.Size = New System.Drawing.Size(280, 21)
		Me._nom_logiciel_ext_4.TabIndex = 273
		Me._chemin_logiciel_3.AcceptsReturn = True
		Me._chemin_logiciel_3.BackColor = System.Drawing.SystemColors.Window
		Me._chemin_logiciel_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._chemin_logiciel_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chemin_logiciel_3.Location = New System.Drawing.Point(314, 97)
		Me._chemin_logiciel_3.MaxLength = 0
		Me._chemin_logiciel_3.Name = "_chemin_logiciel_3"
		Me._chemin_logiciel_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chemin_logiciel_3.Size = New System.Drawing.Size(254, 21)
		Me._chemin_logiciel_3.TabIndex = 272
		Me._nom_logiciel_ext_3.AcceptsReturn = True
		Me._nom_logiciel_ext_3.BackColor = System.Drawing.SystemColors.Window
		Me._nom_logiciel_ext_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._nom_logiciel_ext_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._nom_logiciel_ext_3.Location = New System.Drawing.Point(9, 96)
		Me._nom_logiciel_ext_3.MaxLength = 0
		Me._nom_logiciel_ext_3.Name = "_nom_logiciel_ext_3"
		Me._nom_logiciel_ext_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nom_logiciel_ext_3.Size = New System.Drawing.Size(280, 21)
		Me._nom_logiciel_ext_3.TabIndex = 271
		Me._chemin_logiciel_2.AcceptsReturn = True
		Me._chemin_logiciel_2.BackColor = System.Drawing.SystemColors.Window
		Me._chemin_logiciel_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._chemin_logiciel_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chemin_logiciel_2.Location = New System.Drawing.Point(314, 73)
		Me._chemin_logiciel_2.MaxLength = 0
		Me._chemin_logiciel_2.Name = "_chemin_logiciel_2"
		Me._chemin_logiciel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chemin_logiciel_2.Size = New System.Drawing.Size(254, 21)
		Me._chemin_logiciel_2.TabIndex = 270
		Me._nom_logiciel_ext_2.AcceptsReturn = True
		Me._nom_logiciel_ext_2.BackColor = System.Drawing.SystemColors.Window
		Me._nom_logiciel_ext_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._nom_logiciel_ext_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._nom_logiciel_ext_2.Location = New System.Drawing.Point(9, 72)
		Me._nom_logiciel_ext_2.MaxLength = 0
		Me._nom_logiciel_ext_2.Name = "_nom_logiciel_ext_2"
		Me._nom_logiciel_ext_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nom_logiciel_ext_2.Size = New System.Drawing.Size(280, 21)
		Me._nom_logiciel_ext_2.TabIndex = 269
		Me._chemin_logiciel_1.AcceptsReturn = True
		Me._chemin_logiciel_1.BackColor = System.Drawing.SystemColors.Window
		Me._chemin_logiciel_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._chemin_logiciel_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._chemin_logiciel_1.Location = New System.Drawing.Point(314, 49)
		Me._chemin_logiciel_1.MaxLength = 0
		Me._chemin_logiciel_1.Name = "_chemin_logiciel_1"
		Me._chemin_logiciel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._chemin_logiciel_1.Size = New System.Drawing.Size(254, 21)
		Me._chemin_logiciel_1.TabIndex = 268
		Me._nom_logiciel_ext_1.AcceptsReturn = True
		Me._nom_logiciel_ext_1.BackColor = System.Drawing.SystemColors.Window
		Me._nom_logiciel_ext_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._nom_logiciel_ext_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._nom_logiciel_ext_1.Location = New System.Drawing.Point(9, 48)
		Me._nom_logiciel_ext_1.MaxLength = 0
		Me._nom_logiciel_ext_1.Name = "_nom_logiciel_ext_1"
		Me._nom_logiciel_ext_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nom_logiciel_ext_1.Size = New System.Drawing.Size(280, 21)
		Me._nom_logiciel_ext_1.TabIndex = 267
		Me.fr_word.BackColor = System.Drawing.SystemColors.Control
		Me.fr_word.Controls.Add(Me.version_word)
		Me.fr_word.Controls.Add(Me.extension_word)
		Me.fr_word.Controls.Add(Me.lab_version)
		Me.fr_word.Controls.Add(Me.Label17)
		Me.fr_word.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fr_word.Location = New System.Drawing.Point(8, 336)
		Me.fr_word.Name = "fr_word"
		Me.fr_word.Padding = New System.Windows.Forms.Padding(0)
		Me.fr_word.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fr_word.Size = New System.Drawing.Size(577, 49)
		Me.fr_word.TabIndex = 262
		Me.fr_word.TabStop = False
		Me.fr_word.Visible = False
		Me.version_word.BackColor = System.Drawing.SystemColors.Window
		Me.version_word.Cursor = System.Windows.Forms.Cursors.Default
		Me.version_word.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.version_word.ForeColor = System.Drawing.SystemColors.WindowText
		Me.version_word.Items.AddRange(New Object(){"Word"})
		Me.version_word.Location = New System.Drawing.Point(64, 16)
		Me.version_word.Name = "version_word"
		Me.version_word.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.version_word.Size = New System.Drawing.Size(225, 23)
		Me.version_word.TabIndex = 264
		Me.extension_word.AcceptsReturn = True
		Me.extension_word.BackColor = System.Drawing.SystemColors.Window
		Me.extension_word.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.extension_word.ForeColor = System.Drawing.SystemColors.WindowText
		Me.extension_word.Location = New System.Drawing.Point(384, 16)
		Me.extension_word.MaxLength = 0
		Me.extension_word.Name = "extension_word"
		Me.extension_word.ReadOnly = True
		Me.extension_word.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.extension_word.Size = New System.Drawing.Size(181, 21)
		Me.extension_word.TabIndex = 263
		Me.lab_version.AutoSize = True
		Me.lab_version.BackColor = System.Drawing.SystemColors.Control
		Me.lab_version.Cursor = System.Windows.Forms.Cursors.Default
		Me.lab_version.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.lab_version.Location = New System.Drawing.Point(8, 17)
		Me.lab_version.Name = "lab_version"
		Me.lab_version.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lab_version.Size = New System.Drawing.Size(48, 15)
		Me.lab_version.TabIndex = 266
		Me.lab_version.Text = "Version"
		Me.Label17.AutoSize = True
		Me.Label17.BackColor = System.Drawing.SystemColors.Control
		Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Label17.Location = New System.Drawing.Point(312, 16)
		Me.Label17.Name = "Label17"
		Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label17.Size = New System.Drawing.Size(61, 15)
		Me.Label17.TabIndex = 265
		Me.Label17.Text = "Extension"
		Me.Label17.Visible = False
		Me._fichier_9.BackColor = System.Drawing.SystemColors.Control
		Me._fichier_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._fichier_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fichier_9.Location = New System.Drawing.Point(578, 239)
		Me._fichier_9.Name = "_fichier_9"
		Me._fichier_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fichier_9.Size = New System.Drawing.Size(21, 19)
		Me._fichier_9.TabIndex = 287
		Me._fichier_9.Text = "---"
		Me._fichier_9.UseVisualStyleBackColor = False
		Me._fichier_8.BackColor = System.Drawing.SystemColors.Control
		Me._fichier_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._fichier_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fichier_8.Location = New System.Drawing.Point(578, 214)
		Me._fichier_8.Name = "_fichier_8"
		Me._fichier_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fichier_8.Size = New System.Drawing.Size(21, 19)
		Me._fichier_8.TabIndex = 288
		Me._fichier_8.Text = "---"
		Me._fichier_8.UseVisualStyleBackColor = False
		Me._fichier_7.BackColor = System.Drawing.SystemColors.Control
		Me._fichier_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._fichier_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fichier_7.Location = New System.Drawing.Point(578, 190)
		Me._fichier_7.Name = "_fichier_7"
		Me._fichier_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fichier_7.Size = New System.Drawing.Size(21, 19)
		Me._fichier_7.TabIndex = 289
		Me._fichier_7.Text = "---"
		Me._fichier_7.UseVisualStyleBackColor = False
		Me._fichier_6.BackColor = System.Drawing.SystemColors.Control
		Me._fichier_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._fichier_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fichier_6.Location = New System.Drawing.Point(578, 166)
		Me._fichier_6.Name = "_fichier_6"
		Me._fichier_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fichier_6.Size = New System.Drawing.Size(21, 19)
		Me._fichier_6.TabIndex = 290
		Me._fichier_6.Text = "---"
		Me._fichier_6.UseVisualStyleBackColor = False
		Me._fichier_5.BackColor = System.Drawing.SystemColors.Control
		Me._fichier_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._fichier_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fichier_5.Location = New System.Drawing.Point(578, 142)
		Me._fichier_5.Name = "_fichier_5"
		Me._fichier_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fichier_5.Size = New System.Drawing.Size(21, 19)
		Me._fichier_5.TabIndex = 291
		Me._fichier_5.Text = "---"
		Me._fichier_5.UseVisualStyleBackColor = False
		Me._fichier_4.BackColor = System.Drawing.SystemColors.Control
		Me._fichier_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._fichier_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fichier_4.Location = New System.Drawing.Point(578, 119)
		Me._fichier_4.Name = "_fichier_4"
		Me._fichier_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fichier_4.Size = New System.Drawing.Size(21, 19)
		Me._fichier_4.TabIndex = 292
		Me._fichier_4.Text = "---"
		Me._fichier_4.UseVisualStyleBackColor = False
		Me._fichier_3.BackColor = System.Drawing.SystemColors.Control
		Me._fichier_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._fichier_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fichier_3.Location = New System.Drawing.Point(578, 96)
		Me._fichier_3.Name = "_fichier_3"
		Me._fichier_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fichier_3.Size = New System.Drawing.Size(21, 19)
		Me._fichier_3.TabIndex = 293
		Me._fichier_3.Text = "---"
		Me._fichier_3.UseVisualStyleBackColor = False
		Me._fichier_2.BackColor = System.Drawing.SystemColors.Control
		Me._fichier_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._fichier_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fichier_2.Location = New System.Drawing.Point(578, 73)
		Me._fichier_2.Name = "_fichier_2"
		Me._fichier_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fichier_2.Size = New System.Drawing.Size(21, 19)
		Me._fichier_2.TabIndex = 294
		Me._fichier_2.Text = "---"
		Me._fichier_2.UseVisualStyleBackColor = False
		Me._fichier_10.BackColor = System.Drawing.SystemColors.Control
		Me._fichier_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._fichier_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fichier_10.Location = New System.Drawing.Point(578, 278)
		Me._fichier_10.Name = "_fichier_10"
		Me._fichier_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fichier_10.Size = New System.Drawing.Size(21, 19)
		Me._fichier_10.TabIndex = 295
		Me._fichier_10.Text = "---"
		Me._fichier_10.UseVisualStyleBackColor = False
		Me._fichier_1.BackColor = System.Drawing.SystemColors.Control
		Me._fichier_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._fichier_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._fichier_1.Location = New System.Drawing.Point(578, 48)
		Me._fichier_1.Name = "_fichier_1"
		Me._fichier_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._fichier_1.Size = New System.Drawing.Size(21, 19)
		Me._fichier_1.TabIndex = 296
		Me._fichier_1.Text = "---"
		Me._fichier_1.UseVisualStyleBackColor = False
		Me.word_extern.BackColor = System.Drawing.SystemColors.Control
		Me.word_extern.Cursor = System.Windows.Forms.Cursors.Default
		Me.word_extern.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.word_extern.Location = New System.Drawing.Point(8, 312)
		Me.word_extern.Name = "word_extern"
		Me.word_extern.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.word_extern.Size = New System.Drawing.Size(300, 26)
		Me.word_extern.TabIndex = 297
		Me.word_extern.Text = "Traitement de texte externe (Word)"
		Me.word_extern.UseVisualStyleBackColor = False
		Me._Label3_1.AutoSize = True
		Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._Label3_1.Location = New System.Drawing.Point(335, 24)
		Me._Label3_1.Name = "_Label3_1"
		Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_1.Size = New System.Drawing.Size(213, 15)
		Me._Label3_1.TabIndex = 299
		Me._Label3_1.Text = "Chemin d'accès aux logiciels ""invités"""
		Me._Label3_0.AutoSize = True
		Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label3_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._Label3_0.Location = New System.Drawing.Point(71, 26)
		Me._Label3_0.Name = "_Label3_0"
		Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label3_0.Size = New System.Drawing.Size(153, 15)
		Me._Label3_0.TabIndex = 298
		Me._Label3_0.Text = "Nom des logiciels ""invités"""
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(145, 322)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(3, 3)
		Me.Label7.TabIndex = 449
		Me.Label7.Text = "Label7"
		Me._sstab1_TabPage10.Controls.Add(Me.SSFrame29)
		Me._sstab1_TabPage10.Location = New System.Drawing.Point(4, 85)
		Me._sstab1_TabPage10.Name = "_sstab1_TabPage10"
		Me._sstab1_TabPage10.Size = New System.Drawing.Size(698, 406)
		Me._sstab1_TabPage10.TabIndex = 10
		Me._sstab1_TabPage10.Text = "Dossier-Consult.-Recette"
		Me.SSFrame29.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame29.Controls.Add(Me.SSFrame20)
		Me.SSFrame29.Controls.Add(Me.SSFrame17)
		Me.SSFrame29.Controls.Add(Me.SSFrame22)
		Me.SSFrame29.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame29.Location = New System.Drawing.Point(5, 5)
		Me.SSFrame29.Name = "SSFrame29"
		Me.SSFrame29.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame29.Size = New System.Drawing.Size(633, 385)
		Me.SSFrame29.TabIndex = 81
		Me.SSFrame29.TabStop = False
		Me.SSFrame20.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame20.Controls.Add(Me._c_17)
		Me.SSFrame20.Controls.Add(Me._c_28)
		Me.SSFrame20.Controls.Add(Me._c_30)
		Me.SSFrame20.Controls.Add(Me._c_35)
		Me.SSFrame20.Controls.Add(Me._c_53)
		Me.SSFrame20.Controls.Add(Me._c_58)
		Me.SSFrame20.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame20.Location = New System.Drawing.Point(8, 125)
		Me.SSFrame20.Name = "SSFrame20"
		Me.SSFrame20.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame20.Size = New System.Drawing.Size(617, 161)
		Me.SSFrame20.TabIndex = 82
		Me.SSFrame20.TabStop = False
		Me.SSFrame20.Text = "Consultation - Synthèse"
		Me._c_17.BackColor = System.Drawing.SystemColors.Control
		Me._c_17.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_17, CType(17, Short))
		Me._c_17.Location = New System.Drawing.Point(8, 43)
		Me._c_17.Name = "_c_17"
		Me._c_17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_17.Size = New System.Drawing.Size(565, 13)
		Me._c_17.TabIndex = 83
		Me._c_17.Text = "Les documents saisis après une consultation peuvent être intégrés dans la derniè" &
	"re consultation "
		Me._c_17.UseVisualStyleBackColor = False
		Me._c_28.BackColor = System.Drawing.SystemColors.Control
		Me._c_28.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_28.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_28, CType(28, Short))
		Me._c_28.Location = New System.Drawing.Point(8, 24)
		Me._c_28.Name = "_c_28"
		Me._c_28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_28.Size = New System.Drawing.Size(589, 13)
		Me._c_28.TabIndex = 84
		Me._c_28.Text = "Le codage de la consultation du jour est par défaut le même que celui de la cons" &
	"ultation précédente"
		Me._c_28.UseVisualStyleBackColor = False
		Me._c_30.BackColor = System.Drawing.SystemColors.Control
		Me._c_30.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_30.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_30, CType(30, Short))
		Me._c_30.Location = New System.Drawing.Point(8, 88)
		Me._c_30.Name = "_c_30"
		Me._c_30.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_30.Size = New System.Drawing.Size(589, 13)
		Me._c_30.TabIndex = 86
		Me._c_30.Text = "Les documents et consultations des associés ne sont pas visibles dans la synthès" &
	"e"
		Me._c_30.UseVisualStyleBackColor = False
		Me._c_35.BackColor = System.Drawing.SystemColors.Control
		Me._c_35.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_35.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_35, CType(35, Short))
		Me._c_35.Location = New System.Drawing.Point(8, 62)
		Me._c_35.Name = "_c_35"
		Me._c_35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_35.Size = New System.Drawing.Size(333, 13)
		Me._c_35.TabIndex = 87
		Me._c_35.Text = "Synthèse complète par défaut"
		Me._c_35.UseVisualStyleBackColor = False
		Me._c_53.BackColor = System.Drawing.SystemColors.Control
		Me._c_53.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_53.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_53, CType(53, Short))
		Me._c_53.Location = New System.Drawing.Point(8, 107)
		Me._c_53.Name = "_c_53"
		Me._c_53.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_53.Size = New System.Drawing.Size(589, 13)
		Me._c_53.TabIndex = 88
		Me._c_53.Text = "Dans l'écran consultation le curseur est placé par défaut dans le champ ""Observa" &
	"tions"""
		Me._c_53.UseVisualStyleBackColor = False
		Me._c_58.BackColor = System.Drawing.SystemColors.Control
		Me._c_58.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_58.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_58, CType(58, Short))
		Me._c_58.Location = New System.Drawing.Point(8, 136)
		Me._c_58.Name = "_c_58"
		Me._c_58.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_58.Size = New System.Drawing.Size(589, 13)
		Me._c_58.TabIndex = 90
		Me._c_58.Text = "Auxilaires médicaux : recopier automatiquement le n° de prescripteur lors de la " &
	"création d'une nouvelle série"
		Me._c_58.UseVisualStyleBackColor = False
		Me.SSFrame17.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame17.Controls.Add(Me.cbINSAutoValid)
		Me.SSFrame17.Controls.Add(Me._c_3)
		Me.SSFrame17.Controls.Add(Me._c_1)
		Me.SSFrame17.Controls.Add(Me._c_0)
		Me.SSFrame17.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame17.Location = New System.Drawing.Point(8, 8)
		Me.SSFrame17.Name = "SSFrame17"
		Me.SSFrame17.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame17.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame17.Size = New System.Drawing.Size(617, 111)
		Me.SSFrame17.TabIndex = 91
		Me.SSFrame17.TabStop = False
		Me.SSFrame17.Text = "Contrôles dossier patient"
		Me.cbINSAutoValid.BackColor = System.Drawing.SystemColors.Control
		Me.cbINSAutoValid.Cursor = System.Windows.Forms.Cursors.Default
		Me.cbINSAutoValid.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cbINSAutoValid.Location = New System.Drawing.Point(8, 85)
		Me.cbINSAutoValid.Name = "cbINSAutoValid"
		Me.cbINSAutoValid.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cbINSAutoValid.Size = New System.Drawing.Size(565, 13)
		Me.cbINSAutoValid.TabIndex = 95
		Me.cbINSAutoValid.Text = "Validation Automatique de l'INS quand une pièce justificative est renseignée"
		Me.cbINSAutoValid.UseVisualStyleBackColor = False
		Me._c_3.BackColor = System.Drawing.SystemColors.Control
		Me._c_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_3, CType(3, Short))
		Me._c_3.Location = New System.Drawing.Point(8, 64)
		Me._c_3.Name = "_c_3"
		Me._c_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_3.Size = New System.Drawing.Size(565, 13)
		Me._c_3.TabIndex = 92
		Me._c_3.Text = "Contrôle du renseignement de la ""Conclusion de la consultation"" à la sortie du d" &
	"ossier patient"
		Me._c_3.UseVisualStyleBackColor = False
		Me._c_1.BackColor = System.Drawing.SystemColors.Control
		Me._c_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_1, CType(1, Short))
		Me._c_1.Location = New System.Drawing.Point(8, 44)
		Me._c_1.Name = "_c_1"
		Me._c_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_1.Size = New System.Drawing.Size(429, 13)
		Me._c_1.TabIndex = 93
		Me._c_1.Text = "Contrôle des recettes à la sortie du dossier patient"
		Me._c_1.UseVisualStyleBackColor = False
		Me._c_0.BackColor = System.Drawing.SystemColors.Control
		Me._c_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_0, CType(0, Short))
		Me._c_0.Location = New System.Drawing.Point(9, 25)
		Me._c_0.Name = "_c_0"
		Me._c_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_0.Size = New System.Drawing.Size(545, 13)
		Me._c_0.TabIndex = 94
		Me._c_0.Text = "Contrôle de l'édition de la feuille de soins à la  sortie du dossier patient"
		Me._c_0.UseVisualStyleBackColor = False
		Me.SSFrame22.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame22.Controls.Add(Me._c_19)
		Me.SSFrame22.Controls.Add(Me._c_20)
		Me.SSFrame22.Controls.Add(Me._c_32)
		Me.SSFrame22.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame22.Location = New System.Drawing.Point(8, 293)
		Me.SSFrame22.Name = "SSFrame22"
		Me.SSFrame22.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame22.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame22.Size = New System.Drawing.Size(617, 80)
		Me.SSFrame22.TabIndex = 95
		Me.SSFrame22.TabStop = False
		Me.SSFrame22.Text = "Recette - Comptabilité"
		Me._c_19.BackColor = System.Drawing.SystemColors.Control
		Me._c_19.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_19.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_19, CType(19, Short))
		Me._c_19.Location = New System.Drawing.Point(8, 24)
		Me._c_19.Name = "_c_19"
		Me._c_19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_19.Size = New System.Drawing.Size(516, 13)
		Me._c_19.TabIndex = 96
		Me._c_19.Text = "Les Tiers payant pointés sont transférés automatiquement dans Teltarex 2035"
		Me._c_19.UseVisualStyleBackColor = False
		Me._c_20.BackColor = System.Drawing.SystemColors.Control
		Me._c_20.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_20.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_20, CType(20, Short))
		Me._c_20.Location = New System.Drawing.Point(8, 40)
		Me._c_20.Name = "_c_20"
		Me._c_20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_20.Size = New System.Drawing.Size(516, 13)
		Me._c_20.TabIndex = 97
		Me._c_20.Text = "Les recettes transférées dans la comptabilité sont modifiables"
		Me._c_20.UseVisualStyleBackColor = False
		Me._c_32.BackColor = System.Drawing.SystemColors.Control
		Me._c_32.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_32.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_32, CType(32, Short))
		Me._c_32.Location = New System.Drawing.Point(8, 56)
		Me._c_32.Name = "_c_32"
		Me._c_32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_32.Size = New System.Drawing.Size(555, 13)
		Me._c_32.TabIndex = 98
		Me._c_32.Text = "Les régularisations de caisse et d'immobilisation dans Teltarex 2035 ne sont pas au" &
	"tomatiques"
		Me._c_32.UseVisualStyleBackColor = False
		Me._sstab1_TabPage11.Controls.Add(Me.SSFrame28)
		Me._sstab1_TabPage11.Location = New System.Drawing.Point(4, 85)
		Me._sstab1_TabPage11.Name = "_sstab1_TabPage11"
		Me._sstab1_TabPage11.Size = New System.Drawing.Size(698, 406)
		Me._sstab1_TabPage11.TabIndex = 11
		Me._sstab1_TabPage11.Text = "Affichage-Divers"
		Me.SSFrame28.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame28.Controls.Add(Me.SSFrame23)
		Me.SSFrame28.Controls.Add(Me.SSFrame24)
		Me.SSFrame28.Controls.Add(Me.SSFrame25)
		Me.SSFrame28.Controls.Add(Me.SSFrame26)
		Me.SSFrame28.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame28.Location = New System.Drawing.Point(5, 5)
		Me.SSFrame28.Name = "SSFrame28"
		Me.SSFrame28.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame28.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame28.Size = New System.Drawing.Size(633, 385)
		Me.SSFrame28.TabIndex = 100
		Me.SSFrame28.TabStop = False
		Me.SSFrame23.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame23.Controls.Add(Me._c_5)
		Me.SSFrame23.Controls.Add(Me._c_10)
		Me.SSFrame23.Controls.Add(Me._c_12)
		Me.SSFrame23.Controls.Add(Me._c_55)
		Me.SSFrame23.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame23.Location = New System.Drawing.Point(8, 168)
		Me.SSFrame23.Name = "SSFrame23"
		Me.SSFrame23.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame23.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame23.Size = New System.Drawing.Size(617, 89)
		Me.SSFrame23.TabIndex = 101
		Me.SSFrame23.TabStop = False
		Me.SSFrame23.Text = "Beep sonore"
		Me._c_5.BackColor = System.Drawing.SystemColors.Control
		Me._c_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_5.Font = New System.Drawing.Font("Arial", 8.0!)
		Me._c_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_5, CType(5, Short))
		Me._c_5.Location = New System.Drawing.Point(16, 56)
		Me._c_5.Name = "_c_5"
		Me._c_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_5.Size = New System.Drawing.Size(589, 13)
		Me._c_5.TabIndex = 102
		Me._c_5.Text = "Le ""beep sonore"" est activé si l'accès de l'utilisateur aux bases du serveur est" &
	" retardé (utilisation en réseau)"
		Me._c_5.UseVisualStyleBackColor = False
		Me._c_10.BackColor = System.Drawing.SystemColors.Control
		Me._c_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_10.Font = New System.Drawing.Font("Arial", 8.0!)
		Me._c_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_10, CType(10, Short))
		Me._c_10.Location = New System.Drawing.Point(16, 40)
		Me._c_10.Name = "_c_10"
		Me._c_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_10.Size = New System.Drawing.Size(593, 13)
		Me._c_10.TabIndex = 103
		Me._c_10.Text = "Le ""beep sonore"" n'est pas activé si la ""Date Système"" est différente de la ""Date d" &
	"u jour"" (sur ""écran d'Orientation"")"
		Me._c_10.UseVisualStyleBackColor = False
		Me._c_12.BackColor = System.Drawing.SystemColors.Control
		Me._c_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_12, CType(12, Short))
		Me._c_12.Location = New System.Drawing.Point(16, 24)
		Me._c_12.Name = "_c_12"
		Me._c_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_12.Size = New System.Drawing.Size(525, 13)
		Me._c_12.TabIndex = 104
		Me._c_12.Text = "Le ""beep sonore"" à l'ouverture d'un second dossier n'est pas activé"
		Me._c_12.UseVisualStyleBackColor = False
		Me._c_55.BackColor = System.Drawing.SystemColors.Control
		Me._c_55.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_55.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_55, CType(55, Short))
		Me._c_55.Location = New System.Drawing.Point(16, 72)
		Me._c_55.Name = "_c_55"
		Me._c_55.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_55.Size = New System.Drawing.Size(536, 13)
		Me._c_55.TabIndex = 105
		Me._c_55.Text = "Le ""beep sonore"" est activé lorsque le code CPS doit être saisi"
		Me._c_55.UseVisualStyleBackColor = False
		Me.SSFrame24.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame24.Controls.Add(Me.TKLoupe)
		Me.SSFrame24.Controls.Add(Me.BRazPoilce)
		Me.SSFrame24.Controls.Add(Me._c_7)
		Me.SSFrame24.Controls.Add(Me._c_9)
		Me.SSFrame24.Controls.Add(Me._c_39)
		Me.SSFrame24.Controls.Add(Me.Label20)
		Me.SSFrame24.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame24.Location = New System.Drawing.Point(9, 11)
		Me.SSFrame24.Name = "SSFrame24"
		Me.SSFrame24.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame24.Size = New System.Drawing.Size(617, 73)
		Me.SSFrame24.TabIndex = 106
		Me.SSFrame24.TabStop = False
		Me.SSFrame24.Text = "Affichage"
		Me.TKLoupe.AcceptsReturn = True
		Me.TKLoupe.BackColor = System.Drawing.SystemColors.Window
		Me.TKLoupe.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TKLoupe.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TKLoupe.Location = New System.Drawing.Point(16, 20)
		Me.TKLoupe.MaxLength = 0
		Me.TKLoupe.Name = "TKLoupe"
		Me.TKLoupe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TKLoupe.Size = New System.Drawing.Size(40, 21)
		Me.TKLoupe.TabIndex = 110
		Me.BRazPoilce.BackColor = System.Drawing.SystemColors.Control
		Me.BRazPoilce.Cursor = System.Windows.Forms.Cursors.Default
		Me.BRazPoilce.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BRazPoilce.Location = New System.Drawing.Point(429, 14)
		Me.BRazPoilce.Name = "BRazPoilce"
		Me.BRazPoilce.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BRazPoilce.Size = New System.Drawing.Size(163, 30)
		Me.BRazPoilce.TabIndex = 107
		Me.BRazPoilce.Text = "Tailles des Polices par Défaut"
		Me.BRazPoilce.UseVisualStyleBackColor = False
		Me._c_7.BackColor = System.Drawing.SystemColors.Control
		Me._c_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_7, CType(7, Short))
		Me._c_7.Location = New System.Drawing.Point(16, 48)
		Me._c_7.Name = "_c_7"
		Me._c_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_7.Size = New System.Drawing.Size(524, 13)
		Me._c_7.TabIndex = 108
		Me._c_7.Text = "Les boutons des fenêtres Windows ""Réduction"", ""Agrandissement"" et ""Fermeture"" s" &
	"ont inactifs"
		Me._c_7.UseVisualStyleBackColor = False
		Me._c_9.BackColor = System.Drawing.SystemColors.Control
		Me._c_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_9, CType(9, Short))
		Me._c_9.Location = New System.Drawing.Point(209, 24)
		Me._c_9.Name = "_c_9"
		Me._c_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_9.Size = New System.Drawing.Size(210, 13)
		Me._c_9.TabIndex = 109
		Me._c_9.Text = "Police de Caractères Non Vectorielle"
		Me._c_9.UseVisualStyleBackColor = False
		Me._c_39.BackColor = System.Drawing.SystemColors.Control
		Me._c_39.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_39.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_39, CType(39, Short))
		Me._c_39.Location = New System.Drawing.Point(514, 48)
		Me._c_39.Name = "_c_39"
		Me._c_39.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_39.Size = New System.Drawing.Size(197, 13)
		Me._c_39.TabIndex = 111
		Me._c_39.Text = "Non utilisé"
		Me._c_39.UseVisualStyleBackColor = False
		Me._c_39.Visible = False
		Me.Label20.AutoSize = True
		Me.Label20.BackColor = System.Drawing.SystemColors.Control
		Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label20.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label20.Location = New System.Drawing.Point(65, 23)
		Me.Label20.Name = "Label20"
		Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label20.Size = New System.Drawing.Size(136, 14)
		Me.Label20.TabIndex = 112
		Me.Label20.Text = "% Pourcentage de la loupe"
		Me.SSFrame25.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame25.Controls.Add(Me._c_24)
		Me.SSFrame25.Controls.Add(Me._c_37)
		Me.SSFrame25.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame25.Location = New System.Drawing.Point(8, 96)
		Me.SSFrame25.Name = "SSFrame25"
		Me.SSFrame25.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame25.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame25.Size = New System.Drawing.Size(617, 57)
		Me.SSFrame25.TabIndex = 113
		Me.SSFrame25.TabStop = False
		Me.SSFrame25.Text = "Messages"
		Me._c_24.BackColor = System.Drawing.SystemColors.Control
		Me._c_24.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_24.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_24, CType(24, Short))
		Me._c_24.Location = New System.Drawing.Point(16, 20)
		Me._c_24.Name = "_c_24"
		Me._c_24.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_24.Size = New System.Drawing.Size(372, 13)
		Me._c_24.TabIndex = 114
		Me._c_24.Text = "Pas d'affichage du message "" Pas d'enregistrement dans la table . . . . """
		Me._c_24.UseVisualStyleBackColor = False
		Me._c_37.BackColor = System.Drawing.SystemColors.Control
		Me._c_37.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_37.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_37, CType(37, Short))
		Me._c_37.Location = New System.Drawing.Point(16, 37)
		Me._c_37.Name = "_c_37"
		Me._c_37.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_37.Size = New System.Drawing.Size(409, 13)
		Me._c_37.TabIndex = 115
		Me._c_37.Text = "Pas d'affichage des messages d'alerte avant les sauvegardes et les restaurations"
		Me._c_37.UseVisualStyleBackColor = False
		Me.SSFrame26.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame26.Controls.Add(Me.Label22)
		Me.SSFrame26.Controls.Add(Me.tbAdresseRetourMsSante)
		Me.SSFrame26.Controls.Add(Me.CbEnvoyerNonPayees)
		Me.SSFrame26.Controls.Add(Me._c_18)
		Me.SSFrame26.Controls.Add(Me._c_51)
		Me.SSFrame26.Controls.Add(Me._c_48)
		Me.SSFrame26.Controls.Add(Me._c_64)
		Me.SSFrame26.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame26.Location = New System.Drawing.Point(8, 273)
		Me.SSFrame26.Name = "SSFrame26"
		Me.SSFrame26.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame26.Size = New System.Drawing.Size(617, 106)
		Me.SSFrame26.TabIndex = 116
		Me.SSFrame26.TabStop = False
		Me.SSFrame26.Text = "Divers"
		Me.Label22.AutoSize = True
		Me.Label22.Location = New System.Drawing.Point(16, 80)
		Me.Label22.Name = "Label22"
		Me.Label22.Size = New System.Drawing.Size(153, 15)
		Me.Label22.TabIndex = 123
		Me.Label22.Text = "Adresse Retour MsSanté : "
		Me.Label22.Visible = False
		Me.tbAdresseRetourMsSante.AcceptsReturn = True
		Me.tbAdresseRetourMsSante.BackColor = System.Drawing.SystemColors.Window
		Me.tbAdresseRetourMsSante.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tbAdresseRetourMsSante.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tbAdresseRetourMsSante.Location = New System.Drawing.Point(175, 77)
		Me.tbAdresseRetourMsSante.MaxLength = 0
		Me.tbAdresseRetourMsSante.Name = "tbAdresseRetourMsSante"
		Me.tbAdresseRetourMsSante.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tbAdresseRetourMsSante.Size = New System.Drawing.Size(233, 21)
		Me.tbAdresseRetourMsSante.TabIndex = 122
		Me.tbAdresseRetourMsSante.Visible = False
		Me.CbEnvoyerNonPayees.BackColor = System.Drawing.SystemColors.Control
		Me.CbEnvoyerNonPayees.Cursor = System.Windows.Forms.Cursors.Default
		Me.CbEnvoyerNonPayees.ForeColor = System.Drawing.SystemColors.ControlText
		Me.CbEnvoyerNonPayees.Location = New System.Drawing.Point(16, 55)
		Me.CbEnvoyerNonPayees.Name = "CbEnvoyerNonPayees"
		Me.CbEnvoyerNonPayees.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CbEnvoyerNonPayees.Size = New System.Drawing.Size(315, 20)
		Me.CbEnvoyerNonPayees.TabIndex = 121
		Me.CbEnvoyerNonPayees.Text = "Envoyer les FSE non payées"
		Me.CbEnvoyerNonPayees.UseVisualStyleBackColor = False
		Me._c_18.BackColor = System.Drawing.SystemColors.Control
		Me._c_18.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_18.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_18, CType(18, Short))
		Me._c_18.Location = New System.Drawing.Point(16, 16)
		Me._c_18.Name = "_c_18"
		Me._c_18.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_18.Size = New System.Drawing.Size(333, 13)
		Me._c_18.TabIndex = 117
		Me._c_18.Text = "Le glossaire est commun à tous les champs de l'écran"
		Me._c_18.UseVisualStyleBackColor = False
		Me._c_51.BackColor = System.Drawing.SystemColors.Control
		Me._c_51.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_51.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_51, CType(51, Short))
		Me._c_51.Location = New System.Drawing.Point(16, 35)
		Me._c_51.Name = "_c_51"
		Me._c_51.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_51.Size = New System.Drawing.Size(315, 13)
		Me._c_51.TabIndex = 118
		Me._c_51.Text = "Autoriser à refaire les FSE avec rejet RSP"
		Me._c_51.UseVisualStyleBackColor = False
		Me._c_48.BackColor = System.Drawing.SystemColors.Control
		Me._c_48.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_48.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_48, CType(48, Short))
		Me._c_48.Location = New System.Drawing.Point(371, 16)
		Me._c_48.Name = "_c_48"
		Me._c_48.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_48.Size = New System.Drawing.Size(205, 13)
		Me._c_48.TabIndex = 119
		Me._c_48.Text = "Aide à la saisie des champs date"
		Me._c_48.UseVisualStyleBackColor = False
		Me._c_64.BackColor = System.Drawing.SystemColors.Control
		Me._c_64.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_64.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_64, CType(64, Short))
		Me._c_64.Location = New System.Drawing.Point(371, 35)
		Me._c_64.Name = "_c_64"
		Me._c_64.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_64.Size = New System.Drawing.Size(238, 13)
		Me._c_64.TabIndex = 120
		Me._c_64.Text = "Optimisation des accès aux imprimantes"
		Me._c_64.UseVisualStyleBackColor = False
		Me._c_64.Visible = False
		Me._sstab1_TabPage12.Controls.Add(Me.SSFrame14)
		Me._sstab1_TabPage12.Location = New System.Drawing.Point(4, 85)
		Me._sstab1_TabPage12.Name = "_sstab1_TabPage12"
		Me._sstab1_TabPage12.Size = New System.Drawing.Size(698, 406)
		Me._sstab1_TabPage12.TabIndex = 12
		Me._sstab1_TabPage12.Text = "CCAM-STS-Série-Rempla.-Secrét."
		Me.SSFrame14.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame14.Controls.Add(Me.Frame3)
		Me.SSFrame14.Controls.Add(Me.Frame4)
		Me.SSFrame14.Controls.Add(Me.Frame5)
		Me.SSFrame14.Controls.Add(Me.SSFrame27)
		Me.SSFrame14.Controls.Add(Me.SSFrame21)
		Me.SSFrame14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame14.Location = New System.Drawing.Point(3, 5)
		Me.SSFrame14.Name = "SSFrame14"
		Me.SSFrame14.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame14.Size = New System.Drawing.Size(641, 389)
		Me.SSFrame14.TabIndex = 166
		Me.SSFrame14.TabStop = False
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me._c_54)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(8, 8)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(625, 64)
		Me.Frame3.TabIndex = 181
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Actes en série"
		Me._c_54.BackColor = System.Drawing.SystemColors.Control
		Me._c_54.Cursor = System.Windows.Forms.Cursors.Default
	End Sub
	#End Region 
#Enable Warning BC42105 ' La fonction ne retourne pas toutes ses valeurs
#Enable Warning BC42106 ' Function does not return a value on all code paths. Are you missing a 'Return' statement?
End Class
