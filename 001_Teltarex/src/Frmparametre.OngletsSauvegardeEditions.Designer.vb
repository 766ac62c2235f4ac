Partial Class Frmparametre
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart2()
		Me.s_journal.BackColor = System.Drawing.SystemColors.Control
		Me.s_journal.Cursor = System.Windows.Forms.Cursors.Default
		Me.s_journal.ForeColor = System.Drawing.SystemColors.ControlText
		Me.s_journal.Location = New System.Drawing.Point(28, 240)
		Me.s_journal.Name = "s_journal"
		Me.s_journal.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.s_journal.Size = New System.Drawing.Size(208, 19)
		Me.s_journal.TabIndex = 440
		Me.s_journal.Text = "Journal"
		Me.s_journal.UseVisualStyleBackColor = False
		Me._parcourir_7.BackColor = System.Drawing.SystemColors.Control
		Me._parcourir_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._parcourir_7.Enabled = False
		Me._parcourir_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.parcourir.SetIndex(Me._parcourir_7, CType(7, Short))
		Me._parcourir_7.Location = New System.Drawing.Point(565, 368)
		Me._parcourir_7.Name = "_parcourir_7"
		Me._parcourir_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._parcourir_7.Size = New System.Drawing.Size(69, 19)
		Me._parcourir_7.TabIndex = 442
		Me._parcourir_7.Text = "---"
		Me._parcourir_7.UseVisualStyleBackColor = False
		Me._x_1.AutoSize = True
		Me._x_1.BackColor = System.Drawing.Color.Transparent
		Me._x_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_1.Location = New System.Drawing.Point(3, 269)
		Me._x_1.Name = "_x_1"
		Me._x_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_1.Size = New System.Drawing.Size(148, 15)
		Me._x_1.TabIndex = 455
		Me._x_1.Text = "Chemin Local d'altybase :"
		Me._x_2.AutoSize = True
		Me._x_2.BackColor = System.Drawing.Color.Transparent
		Me._x_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_2.Location = New System.Drawing.Point(10, 294)
		Me._x_2.Name = "_x_2"
		Me._x_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_2.Size = New System.Drawing.Size(160, 15)
		Me._x_2.TabIndex = 454
		Me._x_2.Text = "Chemin Serveur d'altybase :"
		Me._x_15.AutoSize = True
		Me._x_15.BackColor = System.Drawing.Color.Transparent
		Me._x_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_15.ForeColor = System.Drawing.Color.Black
		Me._x_15.Location = New System.Drawing.Point(10, 317)
		Me._x_15.Name = "_x_15"
		Me._x_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_15.Size = New System.Drawing.Size(124, 15)
		Me._x_15.TabIndex = 453
		Me._x_15.Text = "Chemin de l'Agenda :"
		Me._x_13.AutoSize = True
		Me._x_13.BackColor = System.Drawing.Color.Transparent
		Me._x_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_13.Location = New System.Drawing.Point(598, 400)
		Me._x_13.Name = "_x_13"
		Me._x_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_13.Size = New System.Drawing.Size(88, 15)
		Me._x_13.TabIndex = 451
		Me._x_13.Text = "Mémoire mini :"
		Me._x_13.Visible = False
		Me._x_73.AutoSize = True
		Me._x_73.BackColor = System.Drawing.Color.Transparent
		Me._x_73.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_73.ForeColor = System.Drawing.Color.Black
		Me._x_73.Location = New System.Drawing.Point(20, 343)
		Me._x_73.Name = "_x_73"
		Me._x_73.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_73.Size = New System.Drawing.Size(101, 15)
		Me._x_73.TabIndex = 450
		Me._x_73.Text = "Chemin Internet :"
		Me._x_19.AutoSize = True
		Me._x_19.BackColor = System.Drawing.Color.Transparent
		Me._x_19.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_19.ForeColor = System.Drawing.Color.Black
		Me._x_19.Location = New System.Drawing.Point(25, 371)
		Me._x_19.Name = "_x_19"
		Me._x_19.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_19.Size = New System.Drawing.Size(93, 15)
		Me._x_19.TabIndex = 448
		Me._x_19.Text = "Chemin Favori :"
		Me._sstab1_TabPage1.Controls.Add(Me._c_59)
		Me._sstab1_TabPage1.Controls.Add(Me.SSFrame2)
		Me._sstab1_TabPage1.Controls.Add(Me.SSFrame1)
		Me._sstab1_TabPage1.Location = New System.Drawing.Point(4, 85)
		Me._sstab1_TabPage1.Name = "_sstab1_TabPage1"
		Me._sstab1_TabPage1.Size = New System.Drawing.Size(698, 406)
		Me._sstab1_TabPage1.TabIndex = 1
		Me._sstab1_TabPage1.Text = "Sauvegarde"
		Me._c_59.BackColor = System.Drawing.SystemColors.Control
		Me._c_59.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_59.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_59, CType(59, Short))
		Me._c_59.Location = New System.Drawing.Point(16, 5)
		Me._c_59.Name = "_c_59"
		Me._c_59.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_59.Size = New System.Drawing.Size(434, 26)
		Me._c_59.TabIndex = 445
		Me._c_59.Text = "Sauvegarde et restauration des fichiers sans compression"
		Me._c_59.UseVisualStyleBackColor = False
		Me.SSFrame2.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame2.Controls.Add(Me._trestore_0)
		Me.SSFrame2.Controls.Add(Me._trestore_1)
		Me.SSFrame2.Controls.Add(Me._trestore_2)
		Me.SSFrame2.Controls.Add(Me._trestore_3)
		Me.SSFrame2.Controls.Add(Me._trestore_4)
		Me.SSFrame2.Controls.Add(Me._trestorelog_4)
		Me.SSFrame2.Controls.Add(Me._trestorelog_3)
		Me.SSFrame2.Controls.Add(Me._trestorelog_2)
		Me.SSFrame2.Controls.Add(Me._trestorelog_1)
		Me.SSFrame2.Controls.Add(Me._trestorelog_0)
		Me.SSFrame2.Controls.Add(Me._trestore_5)
		Me.SSFrame2.Controls.Add(Me._trestorelog_5)
		Me.SSFrame2.Controls.Add(Me._x_32)
		Me.SSFrame2.Controls.Add(Me._x_34)
		Me.SSFrame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.SSFrame2.Location = New System.Drawing.Point(16, 237)
		Me.SSFrame2.Name = "SSFrame2"
		Me.SSFrame2.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame2.Size = New System.Drawing.Size(612, 180)
		Me.SSFrame2.TabIndex = 347
		Me.SSFrame2.TabStop = False
		Me.SSFrame2.Text = "Logiciels pour la  restauration"
		Me._trestore_0.AcceptsReturn = True
		Me._trestore_0.BackColor = System.Drawing.SystemColors.Window
		Me._trestore_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._trestore_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._trestore_0.Location = New System.Drawing.Point(15, 38)
		Me._trestore_0.MaxLength = 0
		Me._trestore_0.Name = "_trestore_0"
		Me._trestore_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._trestore_0.Size = New System.Drawing.Size(319, 21)
		Me._trestore_0.TabIndex = 359
		Me._trestore_1.AcceptsReturn = True
		Me._trestore_1.BackColor = System.Drawing.SystemColors.Window
		Me._trestore_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._trestore_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._trestore_1.Location = New System.Drawing.Point(15, 62)
		Me._trestore_1.MaxLength = 0
		Me._trestore_1.Name = "_trestore_1"
		Me._trestore_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._trestore_1.Size = New System.Drawing.Size(319, 21)
		Me._trestore_1.TabIndex = 358
		Me._trestore_2.AcceptsReturn = True
		Me._trestore_2.BackColor = System.Drawing.SystemColors.Window
		Me._trestore_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._trestore_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._trestore_2.Location = New System.Drawing.Point(16, 86)
		Me._trestore_2.MaxLength = 0
		Me._trestore_2.Name = "_trestore_2"
		Me._trestore_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._trestore_2.Size = New System.Drawing.Size(319, 21)
		Me._trestore_2.TabIndex = 357
		Me._trestore_3.AcceptsReturn = True
		Me._trestore_3.BackColor = System.Drawing.SystemColors.Window
		Me._trestore_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._trestore_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._trestore_3.Location = New System.Drawing.Point(15, 110)
		Me._trestore_3.MaxLength = 0
		Me._trestore_3.Name = "_trestore_3"
		Me._trestore_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._trestore_3.Size = New System.Drawing.Size(319, 21)
		Me._trestore_3.TabIndex = 356
		Me._trestore_4.AcceptsReturn = True
		Me._trestore_4.BackColor = System.Drawing.SystemColors.Window
		Me._trestore_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._trestore_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._trestore_4.Location = New System.Drawing.Point(15, 134)
		Me._trestore_4.MaxLength = 0
		Me._trestore_4.Name = "_trestore_4"
		Me._trestore_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._trestore_4.Size = New System.Drawing.Size(319, 21)
		Me._trestore_4.TabIndex = 355
		Me._trestorelog_4.AcceptsReturn = True
		Me._trestorelog_4.BackColor = System.Drawing.SystemColors.Window
		Me._trestorelog_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._trestorelog_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.trestorelog.SetIndex(Me._trestorelog_4, CType(4, Short))
		Me._trestorelog_4.Location = New System.Drawing.Point(356, 136)
		Me._trestorelog_4.MaxLength = 0
		Me._trestorelog_4.Name = "_trestorelog_4"
		Me._trestorelog_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._trestorelog_4.Size = New System.Drawing.Size(247, 21)
		Me._trestorelog_4.TabIndex = 354
		Me._trestorelog_3.AcceptsReturn = True
		Me._trestorelog_3.BackColor = System.Drawing.SystemColors.Window
		Me._trestorelog_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._trestorelog_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.trestorelog.SetIndex(Me._trestorelog_3, CType(3, Short))
		Me._trestorelog_3.Location = New System.Drawing.Point(356, 112)
		Me._trestorelog_3.MaxLength = 0
		Me._trestorelog_3.Name = "_trestorelog_3"
		Me._trestorelog_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._trestorelog_3.Size = New System.Drawing.Size(247, 21)
		Me._trestorelog_3.TabIndex = 353
		Me._trestorelog_2.AcceptsReturn = True
		Me._trestorelog_2.BackColor = System.Drawing.SystemColors.Window
		Me._trestorelog_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._trestorelog_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.trestorelog.SetIndex(Me._trestorelog_2, CType(2, Short))
		Me._trestorelog_2.Location = New System.Drawing.Point(356, 88)
		Me._trestorelog_2.MaxLength = 0
		Me._trestorelog_2.Name = "_trestorelog_2"
		Me._trestorelog_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._trestorelog_2.Size = New System.Drawing.Size(247, 21)
		Me._trestorelog_2.TabIndex = 352
		Me._trestorelog_1.AcceptsReturn = True
		Me._trestorelog_1.BackColor = System.Drawing.SystemColors.Window
		Me._trestorelog_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._trestorelog_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.trestorelog.SetIndex(Me._trestorelog_1, CType(1, Short))
		Me._trestorelog_1.Location = New System.Drawing.Point(356, 64)
		Me._trestorelog_1.MaxLength = 0
		Me._trestorelog_1.Name = "_trestorelog_1"
		Me._trestorelog_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._trestorelog_1.Size = New System.Drawing.Size(247, 21)
		Me._trestorelog_1.TabIndex = 351
		Me._trestorelog_0.AcceptsReturn = True
		Me._trestorelog_0.BackColor = System.Drawing.SystemColors.Window
		Me._trestorelog_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._trestorelog_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.trestorelog.SetIndex(Me._trestorelog_0, CType(0, Short))
		Me._trestorelog_0.Location = New System.Drawing.Point(356, 40)
		Me._trestorelog_0.MaxLength = 0
		Me._trestorelog_0.Name = "_trestorelog_0"
		Me._trestorelog_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._trestorelog_0.Size = New System.Drawing.Size(247, 21)
		Me._trestorelog_0.TabIndex = 350
		Me._trestore_5.AcceptsReturn = True
		Me._trestore_5.BackColor = System.Drawing.SystemColors.Window
		Me._trestore_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._trestore_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._trestore_5.Location = New System.Drawing.Point(15, 158)
		Me._trestore_5.MaxLength = 0
		Me._trestore_5.Name = "_trestore_5"
		Me._trestore_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._trestore_5.Size = New System.Drawing.Size(319, 21)
		Me._trestore_5.TabIndex = 349
		Me._trestorelog_5.AcceptsReturn = True
		Me._trestorelog_5.BackColor = System.Drawing.SystemColors.Window
		Me._trestorelog_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._trestorelog_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.trestorelog.SetIndex(Me._trestorelog_5, CType(5, Short))
		Me._trestorelog_5.Location = New System.Drawing.Point(356, 158)
		Me._trestorelog_5.MaxLength = 0
		Me._trestorelog_5.Name = "_trestorelog_5"
		Me._trestorelog_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._trestorelog_5.Size = New System.Drawing.Size(247, 21)
		Me._trestorelog_5.TabIndex = 348
		Me._x_32.BackColor = System.Drawing.SystemColors.Control
		Me._x_32.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_32.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_32.Location = New System.Drawing.Point(80, 22)
		Me._x_32.Name = "_x_32"
		Me._x_32.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_32.Size = New System.Drawing.Size(178, 16)
		Me._x_32.TabIndex = 361
		Me._x_32.Text = "Description de la restauration"
		Me._x_34.BackColor = System.Drawing.SystemColors.Control
		Me._x_34.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_34.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_34.Location = New System.Drawing.Point(376, 24)
		Me._x_34.Name = "_x_34"
		Me._x_34.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_34.Size = New System.Drawing.Size(199, 16)
		Me._x_34.TabIndex = 360
		Me._x_34.Text = "Chemin du logiciel de restauration"
		Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame1.Controls.Add(Me._tsauve_0)
		Me.SSFrame1.Controls.Add(Me._tsauve_1)
		Me.SSFrame1.Controls.Add(Me._tsauve_2)
		Me.SSFrame1.Controls.Add(Me._tsauve_3)
		Me.SSFrame1.Controls.Add(Me._tsauve_4)
		Me.SSFrame1.Controls.Add(Me._tsauvelog_4)
		Me.SSFrame1.Controls.Add(Me._tsauvelog_3)
		Me.SSFrame1.Controls.Add(Me._tsauvelog_2)
		Me.SSFrame1.Controls.Add(Me._tsauvelog_1)
		Me.SSFrame1.Controls.Add(Me._tsauvelog_0)
		Me.SSFrame1.Controls.Add(Me._tsauve_5)
		Me.SSFrame1.Controls.Add(Me._tsauvelog_5)
		Me.SSFrame1.Controls.Add(Me._x_31)
		Me.SSFrame1.Controls.Add(Me._x_33)
		Me.SSFrame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.SSFrame1.Location = New System.Drawing.Point(16, 37)
		Me.SSFrame1.Name = "SSFrame1"
		Me.SSFrame1.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame1.Size = New System.Drawing.Size(612, 185)
		Me.SSFrame1.TabIndex = 332
		Me.SSFrame1.TabStop = False
		Me.SSFrame1.Text = "Logiciels pour la sauvegarde"
		Me._tsauve_0.AcceptsReturn = True
		Me._tsauve_0.BackColor = System.Drawing.SystemColors.Window
		Me._tsauve_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._tsauve_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tsauve.SetIndex(Me._tsauve_0, CType(0, Short))
		Me._tsauve_0.Location = New System.Drawing.Point(16, 43)
		Me._tsauve_0.MaxLength = 0
		Me._tsauve_0.Name = "_tsauve_0"
		Me._tsauve_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._tsauve_0.Size = New System.Drawing.Size(319, 21)
		Me._tsauve_0.TabIndex = 344
		Me._tsauve_1.AcceptsReturn = True
		Me._tsauve_1.BackColor = System.Drawing.SystemColors.Window
		Me._tsauve_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._tsauve_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tsauve.SetIndex(Me._tsauve_1, CType(1, Short))
		Me._tsauve_1.Location = New System.Drawing.Point(16, 64)
		Me._tsauve_1.MaxLength = 0
		Me._tsauve_1.Name = "_tsauve_1"
		Me._tsauve_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._tsauve_1.Size = New System.Drawing.Size(319, 21)
		Me._tsauve_1.TabIndex = 343
		Me._tsauve_2.AcceptsReturn = True
		Me._tsauve_2.BackColor = System.Drawing.SystemColors.Window
		Me._tsauve_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._tsauve_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tsauve.SetIndex(Me._tsauve_2, CType(2, Short))
		Me._tsauve_2.Location = New System.Drawing.Point(16, 88)
		Me._tsauve_2.MaxLength = 0
		Me._tsauve_2.Name = "_tsauve_2"
		Me._tsauve_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._tsauve_2.Size = New System.Drawing.Size(319, 21)
		Me._tsauve_2.TabIndex = 342
		Me._tsauve_3.AcceptsReturn = True
		Me._tsauve_3.BackColor = System.Drawing.SystemColors.Window
		Me._tsauve_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._tsauve_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tsauve.SetIndex(Me._tsauve_3, CType(3, Short))
		Me._tsauve_3.Location = New System.Drawing.Point(16, 112)
		Me._tsauve_3.MaxLength = 0
		Me._tsauve_3.Name = "_tsauve_3"
		Me._tsauve_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._tsauve_3.Size = New System.Drawing.Size(319, 21)
		Me._tsauve_3.TabIndex = 341
		Me._tsauve_4.AcceptsReturn = True
		Me._tsauve_4.BackColor = System.Drawing.SystemColors.Window
		Me._tsauve_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._tsauve_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tsauve.SetIndex(Me._tsauve_4, CType(4, Short))
		Me._tsauve_4.Location = New System.Drawing.Point(16, 136)
		Me._tsauve_4.MaxLength = 0
		Me._tsauve_4.Name = "_tsauve_4"
		Me._tsauve_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._tsauve_4.Size = New System.Drawing.Size(319, 21)
		Me._tsauve_4.TabIndex = 340
		Me._tsauvelog_4.AcceptsReturn = True
		Me._tsauvelog_4.BackColor = System.Drawing.SystemColors.Window
		Me._tsauvelog_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._tsauvelog_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tsauvelog.SetIndex(Me._tsauvelog_4, CType(4, Short))
		Me._tsauvelog_4.Location = New System.Drawing.Point(356, 136)
		Me._tsauvelog_4.MaxLength = 0
		Me._tsauvelog_4.Name = "_tsauvelog_4"
		Me._tsauvelog_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._tsauvelog_4.Size = New System.Drawing.Size(247, 21)
		Me._tsauvelog_4.TabIndex = 339
		Me._tsauvelog_3.AcceptsReturn = True
		Me._tsauvelog_3.BackColor = System.Drawing.SystemColors.Window
		Me._tsauvelog_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._tsauvelog_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tsauvelog.SetIndex(Me._tsauvelog_3, CType(3, Short))
		Me._tsauvelog_3.Location = New System.Drawing.Point(356, 112)
		Me._tsauvelog_3.MaxLength = 0
		Me._tsauvelog_3.Name = "_tsauvelog_3"
		Me._tsauvelog_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._tsauvelog_3.Size = New System.Drawing.Size(247, 21)
		Me._tsauvelog_3.TabIndex = 338
		Me._tsauvelog_2.AcceptsReturn = True
		Me._tsauvelog_2.BackColor = System.Drawing.SystemColors.Window
		Me._tsauvelog_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._tsauvelog_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tsauvelog.SetIndex(Me._tsauvelog_2, CType(2, Short))
		Me._tsauvelog_2.Location = New System.Drawing.Point(356, 88)
		Me._tsauvelog_2.MaxLength = 0
		Me._tsauvelog_2.Name = "_tsauvelog_2"
		Me._tsauvelog_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._tsauvelog_2.Size = New System.Drawing.Size(247, 21)
		Me._tsauvelog_2.TabIndex = 337
		Me._tsauvelog_1.AcceptsReturn = True
		Me._tsauvelog_1.BackColor = System.Drawing.SystemColors.Window
		Me._tsauvelog_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._tsauvelog_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tsauvelog.SetIndex(Me._tsauvelog_1, CType(1, Short))
		Me._tsauvelog_1.Location = New System.Drawing.Point(356, 64)
		Me._tsauvelog_1.MaxLength = 0
		Me._tsauvelog_1.Name = "_tsauvelog_1"
		Me._tsauvelog_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._tsauvelog_1.Size = New System.Drawing.Size(247, 21)
		Me._tsauvelog_1.TabIndex = 336
		Me._tsauvelog_0.AcceptsReturn = True
		Me._tsauvelog_0.BackColor = System.Drawing.SystemColors.Window
		Me._tsauvelog_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._tsauvelog_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tsauvelog.SetIndex(Me._tsauvelog_0, CType(0, Short))
		Me._tsauvelog_0.Location = New System.Drawing.Point(356, 43)
		Me._tsauvelog_0.MaxLength = 0
		Me._tsauvelog_0.Name = "_tsauvelog_0"
		Me._tsauvelog_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._tsauvelog_0.Size = New System.Drawing.Size(247, 21)
		Me._tsauvelog_0.TabIndex = 335
		Me._tsauve_5.AcceptsReturn = True
		Me._tsauve_5.BackColor = System.Drawing.SystemColors.Window
		Me._tsauve_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._tsauve_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tsauve.SetIndex(Me._tsauve_5, CType(5, Short))
		Me._tsauve_5.Location = New System.Drawing.Point(16, 160)
		Me._tsauve_5.MaxLength = 0
		Me._tsauve_5.Name = "_tsauve_5"
		Me._tsauve_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._tsauve_5.Size = New System.Drawing.Size(319, 21)
		Me._tsauve_5.TabIndex = 334
		Me._tsauvelog_5.AcceptsReturn = True
		Me._tsauvelog_5.BackColor = System.Drawing.SystemColors.Window
		Me._tsauvelog_5.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._tsauvelog_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tsauvelog.SetIndex(Me._tsauvelog_5, CType(5, Short))
		Me._tsauvelog_5.Location = New System.Drawing.Point(356, 160)
		Me._tsauvelog_5.MaxLength = 0
		Me._tsauvelog_5.Name = "_tsauvelog_5"
		Me._tsauvelog_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._tsauvelog_5.Size = New System.Drawing.Size(247, 21)
		Me._tsauvelog_5.TabIndex = 333
		Me._x_31.BackColor = System.Drawing.SystemColors.Control
		Me._x_31.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_31.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_31.Location = New System.Drawing.Point(88, 22)
		Me._x_31.Name = "_x_31"
		Me._x_31.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_31.Size = New System.Drawing.Size(178, 16)
		Me._x_31.TabIndex = 346
		Me._x_31.Text = "Description de la sauvegarde"
		Me._x_33.BackColor = System.Drawing.SystemColors.Control
		Me._x_33.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_33.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_33.Location = New System.Drawing.Point(376, 19)
		Me._x_33.Name = "_x_33"
		Me._x_33.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_33.Size = New System.Drawing.Size(199, 16)
		Me._x_33.TabIndex = 345
		Me._x_33.Text = "Chemin du logiciel de sauvegarde"
		Me._sstab1_TabPage2.Controls.Add(Me._c_63)
		Me._sstab1_TabPage2.Controls.Add(Me._c_62)
		Me._sstab1_TabPage2.Controls.Add(Me._c_26)
		Me._sstab1_TabPage2.Controls.Add(Me.WinSocket)
		Me._sstab1_TabPage2.Controls.Add(Me._c_21)
		Me._sstab1_TabPage2.Controls.Add(Me._c_13)
		Me._sstab1_TabPage2.Controls.Add(Me.multi_utilisateur)
		Me._sstab1_TabPage2.Controls.Add(Me.txt_time_out)
		Me._sstab1_TabPage2.Location = New System.Drawing.Point(4, 85)
		Me._sstab1_TabPage2.Name = "_sstab1_TabPage2"
		Me._sstab1_TabPage2.Size = New System.Drawing.Size(698, 406)
		Me._sstab1_TabPage2.TabIndex = 2
		Me._sstab1_TabPage2.Text = "Multi-utilisateurs"
		Me._c_63.BackColor = System.Drawing.SystemColors.Control
		Me._c_63.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_63.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_63, CType(63, Short))
		Me._c_63.Location = New System.Drawing.Point(47, 250)
		Me._c_63.Name = "_c_63"
		Me._c_63.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_63.Size = New System.Drawing.Size(559, 26)
		Me._c_63.TabIndex = 447
		Me._c_63.Text = "Utiliser uniquement les accès SQL (Activer cette option avec l'accord d'ZENLAVIA)"
		Me._c_63.UseVisualStyleBackColor = False
		Me._c_63.Visible = False
		Me._c_62.BackColor = System.Drawing.SystemColors.Control
		Me._c_62.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_62.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_62, CType(62, Short))
		Me._c_62.Location = New System.Drawing.Point(47, 219)
		Me._c_62.Name = "_c_62"
		Me._c_62.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_62.Size = New System.Drawing.Size(604, 26)
		Me._c_62.TabIndex = 446
		Me._c_62.Text = "Utilisation d'Teltarex avec Windows TSE (Activer cette option seulement avec accord " & "de votre informaticien)"
		Me._c_62.UseVisualStyleBackColor = False
		Me._c_62.Visible = False
		Me._c_26.BackColor = System.Drawing.SystemColors.Control
		Me._c_26.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_26.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_26, CType(26, Short))
		Me._c_26.Location = New System.Drawing.Point(47, 188)
		Me._c_26.Name = "_c_26"
		Me._c_26.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_26.Size = New System.Drawing.Size(618, 26)
		Me._c_26.TabIndex = 444
		Me._c_26.Text = "Les médecins titulaires ne peuvent pas modifier les documents et consultations cr" & "éés par leurs associés en réseau"
		Me._c_26.UseVisualStyleBackColor = False
		Me.WinSocket.BackColor = System.Drawing.SystemColors.Control
		Me.WinSocket.Cursor = System.Windows.Forms.Cursors.Default
		Me.WinSocket.ForeColor = System.Drawing.SystemColors.ControlText
		Me.WinSocket.Location = New System.Drawing.Point(47, 156)
		Me.WinSocket.Name = "WinSocket"
		Me.WinSocket.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.WinSocket.Size = New System.Drawing.Size(585, 26)
		Me.WinSocket.TabIndex = 443
		Me.WinSocket.Text = "Contrôle en ligne (nécessite un nom de machine du type : NomMachine01)"
		Me.WinSocket.UseVisualStyleBackColor = False
		Me.WinSocket.Visible = False
		Me._c_21.BackColor = System.Drawing.SystemColors.Control
		Me._c_21.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_21.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_21, CType(21, Short))
		Me._c_21.Location = New System.Drawing.Point(47, 125)
		Me._c_21.Name = "_c_21"
		Me._c_21.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_21.Size = New System.Drawing.Size(468, 26)
		Me._c_21.TabIndex = 441
		Me._c_21.Text = "Ouverture simultanée de plusieurs Teltarex sur la même machine"
		Me._c_21.UseVisualStyleBackColor = False
		Me._c_13.BackColor = System.Drawing.SystemColors.Control
		Me._c_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._c_13.ForeColor = System.Drawing.SystemColors.ControlText
		Me.c.SetIndex(Me._c_13, CType(13, Short))
		Me._c_13.Location = New System.Drawing.Point(47, 94)
		Me._c_13.Name = "_c_13"
		Me._c_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._c_13.Size = New System.Drawing.Size(596, 26)
		Me._c_13.TabIndex = 435
		Me._c_13.Text = "Ouverture simultanée de plusieurs Teltarex par le même médecin titulaire"
		Me._c_13.UseVisualStyleBackColor = False
		Me.multi_utilisateur.BackColor = System.Drawing.SystemColors.Control
		Me.multi_utilisateur.Cursor = System.Windows.Forms.Cursors.Default
		Me.multi_utilisateur.ForeColor = System.Drawing.SystemColors.ControlText
		Me.multi_utilisateur.Location = New System.Drawing.Point(47, 62)
		Me.multi_utilisateur.Name = "multi_utilisateur"
		Me.multi_utilisateur.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.multi_utilisateur.Size = New System.Drawing.Size(350, 26)
		Me.multi_utilisateur.TabIndex = 434
		Me.multi_utilisateur.Text = "Teltarex fonctionne en réseau"
		Me.multi_utilisateur.UseVisualStyleBackColor = False
		Me.txt_time_out.AcceptsReturn = True
		Me.txt_time_out.BackColor = System.Drawing.SystemColors.Window
		Me.txt_time_out.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txt_time_out.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txt_time_out.Location = New System.Drawing.Point(68, 306)
		Me.txt_time_out.MaxLength = 2
		Me.txt_time_out.Name = "txt_time_out"
		Me.txt_time_out.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txt_time_out.Size = New System.Drawing.Size(25, 21)
		Me.txt_time_out.TabIndex = 60
		Me.txt_time_out.Text = "8"
		Me.txt_time_out.Visible = False
		Me._sstab1_TabPage3.Controls.Add(Me._SSFrame3_0)
		Me._sstab1_TabPage3.Controls.Add(Me.SSFrame6)
		Me._sstab1_TabPage3.Location = New System.Drawing.Point(4, 85)
		Me._sstab1_TabPage3.Name = "_sstab1_TabPage3"
		Me._sstab1_TabPage3.Size = New System.Drawing.Size(698, 406)
		Me._sstab1_TabPage3.TabIndex = 3
		Me._sstab1_TabPage3.Text = "Editions "
		Me._SSFrame3_0.BackColor = System.Drawing.SystemColors.Control
		Me._SSFrame3_0.Controls.Add(Me.xoff_feuille_soins)
		Me._SSFrame3_0.Controls.Add(Me._cimprimante_0)
		Me._SSFrame3_0.Controls.Add(Me._police_0)
		Me._SSFrame3_0.Controls.Add(Me._taille_0)
		Me._SSFrame3_0.Controls.Add(Me.yoff_feuille_soins)
		Me._SSFrame3_0.Controls.Add(Me._qualite_0)
		Me._SSFrame3_0.Controls.Add(Me.ModeleCerfa)
		Me._SSFrame3_0.Controls.Add(Me._x_4)
		Me._SSFrame3_0.Controls.Add(Me._x_3)
		Me._SSFrame3_0.Controls.Add(Me._x_29)
		Me._SSFrame3_0.Controls.Add(Me._x_35)
		Me._SSFrame3_0.Controls.Add(Me._x_38)
		Me._SSFrame3_0.Controls.Add(Me._x_41)
		Me._SSFrame3_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me._SSFrame3_0.Location = New System.Drawing.Point(15, 5)
		Me._SSFrame3_0.Name = "_SSFrame3_0"
		Me._SSFrame3_0.Padding = New System.Windows.Forms.Padding(0)
		Me._SSFrame3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SSFrame3_0.Size = New System.Drawing.Size(603, 142)
		Me._SSFrame3_0.TabIndex = 362
		Me._SSFrame3_0.TabStop = False
		Me._SSFrame3_0.Text = "Feuilles de soins"
		Me.xoff_feuille_soins.AcceptsReturn = True
		Me.xoff_feuille_soins.BackColor = System.Drawing.SystemColors.Window
		Me.xoff_feuille_soins.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.xoff_feuille_soins.ForeColor = System.Drawing.SystemColors.WindowText
		Me.xoff_feuille_soins.Location = New System.Drawing.Point(170, 66)
		Me.xoff_feuille_soins.MaxLength = 0
		Me.xoff_feuille_soins.Name = "xoff_feuille_soins"
		Me.xoff_feuille_soins.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.xoff_feuille_soins.Size = New System.Drawing.Size(80, 21)
		Me.xoff_feuille_soins.TabIndex = 369
		Me._cimprimante_0.BackColor = System.Drawing.SystemColors.Window
		Me._cimprimante_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cimprimante_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cimprimante_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cimprimante_0.Location = New System.Drawing.Point(170, 14)
		Me._cimprimante_0.Name = "_cimprimante_0"
		Me._cimprimante_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cimprimante_0.Size = New System.Drawing.Size(420, 23)
		Me._cimprimante_0.Sorted = True
		Me._cimprimante_0.TabIndex = 368
		Me._cimprimante_0.Visible = False
		Me._police_0.BackColor = System.Drawing.SystemColors.Window
		Me._police_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._police_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._police_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._police_0.Location = New System.Drawing.Point(170, 40)
		Me._police_0.Name = "_police_0"
		Me._police_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._police_0.Size = New System.Drawing.Size(120, 23)
		Me._police_0.Sorted = True
		Me._police_0.TabIndex = 367
		Me._taille_0.BackColor = System.Drawing.SystemColors.Window
		Me._taille_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._taille_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._taille_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._taille_0.Location = New System.Drawing.Point(338, 40)
		Me._taille_0.Name = "_taille_0"
		Me._taille_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taille_0.Size = New System.Drawing.Size(51, 23)
		Me._taille_0.TabIndex = 366
		Me.yoff_feuille_soins.AcceptsReturn = True
		Me.yoff_feuille_soins.BackColor = System.Drawing.SystemColors.Window
		Me.yoff_feuille_soins.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.yoff_feuille_soins.ForeColor = System.Drawing.SystemColors.WindowText
		Me.yoff_feuille_soins.Location = New System.Drawing.Point(480, 68)
		Me.yoff_feuille_soins.MaxLength = 0
		Me.yoff_feuille_soins.Name = "yoff_feuille_soins"
		Me.yoff_feuille_soins.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.yoff_feuille_soins.Size = New System.Drawing.Size(80, 21)
		Me.yoff_feuille_soins.TabIndex = 365
		Me._qualite_0.BackColor = System.Drawing.SystemColors.Window
		Me._qualite_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._qualite_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._qualite_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._qualite_0.Location = New System.Drawing.Point(472, 40)
		Me._qualite_0.Name = "_qualite_0"
		Me._qualite_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._qualite_0.Size = New System.Drawing.Size(119, 23)
		Me._qualite_0.TabIndex = 364
		Me._qualite_0.Visible = False
		Me.ModeleCerfa.BackColor = System.Drawing.SystemColors.Control
		Me.ModeleCerfa.Cursor = System.Windows.Forms.Cursors.Default
		Me.ModeleCerfa.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ModeleCerfa.Location = New System.Drawing.Point(342, 112)
		Me.ModeleCerfa.Name = "ModeleCerfa"
		Me.ModeleCerfa.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ModeleCerfa.Size = New System.Drawing.Size(151, 16)
		Me.ModeleCerfa.TabIndex = 363
		Me.ModeleCerfa.Text = " Modèle Cerfa n° 12541*02"
		Me.ModeleCerfa.UseVisualStyleBackColor = False
		Me._x_4.AutoSize = True
		Me._x_4.BackColor = System.Drawing.Color.Transparent
		Me._x_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_4.Location = New System.Drawing.Point(337, 70)
		Me._x_4.Name = "_x_4"
		Me._x_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_4.Size = New System.Drawing.Size(160, 15)
		Me._x_4.TabIndex = 375
		Me._x_4.Text = "Réglage vertical  ( en mm ) :"
		Me._x_3.AutoSize = True
		Me._x_3.BackColor = System.Drawing.Color.Transparent
		Me._x_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_3.Location = New System.Drawing.Point(7, 68)
		Me._x_3.Name = "_x_3"
		Me._x_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_3.Size = New System.Drawing.Size(175, 15)
		Me._x_3.TabIndex = 374
		Me._x_3.Text = "Réglage horizontal  ( en mm ) :"
		Me._x_29.AutoSize = True
		Me._x_29.BackColor = System.Drawing.SystemColors.Control
		Me._x_29.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_29.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_29.Location = New System.Drawing.Point(35, 44)
		Me._x_29.Name = "_x_29"
		Me._x_29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_29.Size = New System.Drawing.Size(146, 15)
		Me._x_29.TabIndex = 373
		Me._x_29.Text = "Police pour l'impression :"
		Me._x_35.AutoSize = True
		Me._x_35.BackColor = System.Drawing.SystemColors.Control
		Me._x_35.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_35.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_35.Location = New System.Drawing.Point(94, 18)
		Me._x_35.Name = "_x_35"
		Me._x_35.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_35.Size = New System.Drawing.Size(76, 15)
		Me._x_35.TabIndex = 372
		Me._x_35.Text = "Imprimante :"
		Me._x_35.Visible = False
		Me._x_38.AutoSize = True
		Me._x_38.BackColor = System.Drawing.SystemColors.Control
		Me._x_38.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_38.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_38.Location = New System.Drawing.Point(306, 44)
		Me._x_38.Name = "_x_38"
		Me._x_38.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_38.Size = New System.Drawing.Size(42, 15)
		Me._x_38.TabIndex = 371
		Me._x_38.Text = "Taille :"
		Me._x_41.AutoSize = True
		Me._x_41.BackColor = System.Drawing.SystemColors.Control
		Me._x_41.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_41.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_41.Location = New System.Drawing.Point(430, 44)
		Me._x_41.Name = "_x_41"
		Me._x_41.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_41.Size = New System.Drawing.Size(52, 15)
		Me._x_41.TabIndex = 370
		Me._x_41.Text = "Qualité :"
		Me._x_41.Visible = False
		Me.SSFrame6.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame6.Controls.Add(Me._marge_bas_3)
		Me.SSFrame6.Controls.Add(Me._marge_haut_3)
		Me.SSFrame6.Controls.Add(Me._marge_droite_3)
		Me.SSFrame6.Controls.Add(Me._marge_gauche_3)
		Me.SSFrame6.Controls.Add(Me._qualite_3)
		Me.SSFrame6.Controls.Add(Me._taille_3)
		Me.SSFrame6.Controls.Add(Me._cimprimante_3)
		Me.SSFrame6.Controls.Add(Me._police_3)
		Me.SSFrame6.Controls.Add(Me.eti_largeur)
		Me.SSFrame6.Controls.Add(Me.eti_hauteur)
		Me.SSFrame6.Controls.Add(Me._x_48)
		Me.SSFrame6.Controls.Add(Me._x_49)
		Me.SSFrame6.Controls.Add(Me._x_50)
		Me.SSFrame6.Controls.Add(Me._x_51)
		Me.SSFrame6.Controls.Add(Me._x_52)
		Me.SSFrame6.Controls.Add(Me._x_53)
		Me.SSFrame6.Controls.Add(Me._x_54)
		Me.SSFrame6.Controls.Add(Me._x_55)
		Me.SSFrame6.Controls.Add(Me._x_56)
		Me.SSFrame6.Controls.Add(Me._x_57)
		Me.SSFrame6.Controls.Add(Me.Label1)
		Me.SSFrame6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.SSFrame6.Location = New System.Drawing.Point(16, 159)
		Me.SSFrame6.Name = "SSFrame6"
		Me.SSFrame6.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame6.Size = New System.Drawing.Size(603, 155)
		Me.SSFrame6.TabIndex = 386
		Me.SSFrame6.TabStop = False
		Me.SSFrame6.Text = "Carnet de santé et Documents types"
		Me._marge_bas_3.AcceptsReturn = True
		Me._marge_bas_3.BackColor = System.Drawing.SystemColors.Window
		Me._marge_bas_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._marge_bas_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._marge_bas_3.Location = New System.Drawing.Point(480, 98)
		Me._marge_bas_3.MaxLength = 0
		Me._marge_bas_3.Name = "_marge_bas_3"
		Me._marge_bas_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._marge_bas_3.Size = New System.Drawing.Size(80, 21)
		Me._marge_bas_3.TabIndex = 396
		Me._marge_haut_3.AcceptsReturn = True
		Me._marge_haut_3.BackColor = System.Drawing.SystemColors.Window
		Me._marge_haut_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._marge_haut_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._marge_haut_3.Location = New System.Drawing.Point(150, 96)
		Me._marge_haut_3.MaxLength = 0
		Me._marge_haut_3.Name = "_marge_haut_3"
		Me._marge_haut_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._marge_haut_3.Size = New System.Drawing.Size(80, 21)
		Me._marge_haut_3.TabIndex = 395
		Me._marge_droite_3.AcceptsReturn = True
		Me._marge_droite_3.BackColor = System.Drawing.SystemColors.Window
		Me._marge_droite_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._marge_droite_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._marge_droite_3.Location = New System.Drawing.Point(480, 122)
		Me._marge_droite_3.MaxLength = 0
		Me._marge_droite_3.Name = "_marge_droite_3"
		Me._marge_droite_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._marge_droite_3.Size = New System.Drawing.Size(80, 21)
		Me._marge_droite_3.TabIndex = 394
		Me._marge_gauche_3.AcceptsReturn = True
		Me._marge_gauche_3.BackColor = System.Drawing.SystemColors.Window
		Me._marge_gauche_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._marge_gauche_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._marge_gauche_3.Location = New System.Drawing.Point(150, 120)
		Me._marge_gauche_3.MaxLength = 0
		Me._marge_gauche_3.Name = "_marge_gauche_3"
		Me._marge_gauche_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._marge_gauche_3.Size = New System.Drawing.Size(80, 21)
		Me._marge_gauche_3.TabIndex = 393
		Me._qualite_3.BackColor = System.Drawing.SystemColors.Window
		Me._qualite_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._qualite_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._qualite_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._qualite_3.Location = New System.Drawing.Point(472, 44)
		Me._qualite_3.Name = "_qualite_3"
		Me._qualite_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._qualite_3.Size = New System.Drawing.Size(119, 23)
		Me._qualite_3.TabIndex = 392
		Me._taille_3.BackColor = System.Drawing.SystemColors.Window
		Me._taille_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._taille_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._taille_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._taille_3.Location = New System.Drawing.Point(338, 44)
		Me._taille_3.Name = "_taille_3"
		Me._taille_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._taille_3.Size = New System.Drawing.Size(51, 23)
		Me._taille_3.TabIndex = 391
		Me._taille_3.Visible = False
		Me._cimprimante_3.BackColor = System.Drawing.SystemColors.Window
		Me._cimprimante_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._cimprimante_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cimprimante_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cimprimante_3.Location = New System.Drawing.Point(150, 18)
		Me._cimprimante_3.Name = "_cimprimante_3"
		Me._cimprimante_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cimprimante_3.Size = New System.Drawing.Size(440, 23)
		Me._cimprimante_3.Sorted = True
		Me._cimprimante_3.TabIndex = 390
		Me._police_3.BackColor = System.Drawing.SystemColors.Window
		Me._police_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._police_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._police_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._police_3.Location = New System.Drawing.Point(150, 44)
		Me._police_3.Name = "_police_3"
		Me._police_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._police_3.Size = New System.Drawing.Size(130, 23)
		Me._police_3.Sorted = True
		Me._police_3.TabIndex = 389
		Me._police_3.Visible = False
		Me.eti_largeur.AcceptsReturn = True
		Me.eti_largeur.BackColor = System.Drawing.SystemColors.Window
		Me.eti_largeur.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.eti_largeur.ForeColor = System.Drawing.SystemColors.WindowText
		Me.eti_largeur.Location = New System.Drawing.Point(480, 74)
		Me.eti_largeur.MaxLength = 0
		Me.eti_largeur.Name = "eti_largeur"
		Me.eti_largeur.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.eti_largeur.Size = New System.Drawing.Size(80, 21)
		Me.eti_largeur.TabIndex = 388
		Me.eti_hauteur.AcceptsReturn = True
		Me.eti_hauteur.BackColor = System.Drawing.SystemColors.Window
		Me.eti_hauteur.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.eti_hauteur.ForeColor = System.Drawing.SystemColors.WindowText
		Me.eti_hauteur.Location = New System.Drawing.Point(150, 72)
		Me.eti_hauteur.MaxLength = 0
		Me.eti_hauteur.Name = "eti_hauteur"
		Me.eti_hauteur.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.eti_hauteur.Size = New System.Drawing.Size(80, 21)
		Me.eti_hauteur.TabIndex = 387
		Me._x_48.AutoSize = True
		Me._x_48.BackColor = System.Drawing.Color.Transparent
		Me._x_48.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_48.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_48.Location = New System.Drawing.Point(367, 102)
		Me._x_48.Name = "_x_48"
		Me._x_48.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_48.Size = New System.Drawing.Size(127, 15)
		Me._x_48.TabIndex = 407
		Me._x_48.Text = "Marge bas ( en mm ) :"
		Me._x_49.AutoSize = True
		Me._x_49.BackColor = System.Drawing.Color.Transparent
		Me._x_49.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_49.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_49.Location = New System.Drawing.Point(34, 100)
		Me._x_49.Name = "_x_49"
		Me._x_49.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_49.Size = New System.Drawing.Size(130, 15)
		Me._x_49.TabIndex = 406
		Me._x_49.Text = "Marge haut ( en mm ) :"
		Me._x_50.AutoSize = True
		Me._x_50.BackColor = System.Drawing.Color.Transparent
		Me._x_50.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_50.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_50.Location = New System.Drawing.Point(357, 126)
		Me._x_50.Name = "_x_50"
		Me._x_50.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_50.Size = New System.Drawing.Size(137, 15)
		Me._x_50.TabIndex = 405
		Me._x_50.Text = "Marge droite ( en mm ) :"
		Me._x_51.AutoSize = True
		Me._x_51.BackColor = System.Drawing.Color.Transparent
		Me._x_51.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_51.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_51.Location = New System.Drawing.Point(20, 124)
		Me._x_51.Name = "_x_51"
		Me._x_51.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_51.Size = New System.Drawing.Size(147, 15)
		Me._x_51.TabIndex = 404
		Me._x_51.Text = "Marge gauche ( en mm ) :"
		Me._x_52.AutoSize = True
		Me._x_52.BackColor = System.Drawing.SystemColors.Control
		Me._x_52.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_52.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_52.Location = New System.Drawing.Point(430, 48)
		Me._x_52.Name = "_x_52"
		Me._x_52.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_52.Size = New System.Drawing.Size(52, 15)
		Me._x_52.TabIndex = 403
		Me._x_52.Text = "Qualité :"
		Me._x_53.AutoSize = True
		Me._x_53.BackColor = System.Drawing.SystemColors.Control
		Me._x_53.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_53.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_53.Location = New System.Drawing.Point(306, 48)
		Me._x_53.Name = "_x_53"
		Me._x_53.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_53.Size = New System.Drawing.Size(42, 15)
		Me._x_53.TabIndex = 402
		Me._x_53.Text = "Taille :"
		Me._x_53.Visible = False
		Me._x_54.AutoSize = True
		Me._x_54.BackColor = System.Drawing.SystemColors.Control
		Me._x_54.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_54.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_54.Location = New System.Drawing.Point(84, 22)
		Me._x_54.Name = "_x_54"
		Me._x_54.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_54.Size = New System.Drawing.Size(76, 15)
		Me._x_54.TabIndex = 401
		Me._x_54.Text = "Imprimante :"
		Me._x_55.AutoSize = True
		Me._x_55.BackColor = System.Drawing.SystemColors.Control
		Me._x_55.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_55.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_55.Location = New System.Drawing.Point(21, 49)
		Me._x_55.Name = "_x_55"
		Me._x_55.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_55.Size = New System.Drawing.Size(146, 15)
		Me._x_55.TabIndex = 400
		Me._x_55.Text = "Police pour l'impression :"
		Me._x_55.Visible = False
		Me._x_56.AutoSize = True
		Me._x_56.BackColor = System.Drawing.Color.Transparent
		Me._x_56.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_56.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_56.Location = New System.Drawing.Point(336, 78)
		Me._x_56.Name = "_x_56"
		Me._x_56.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_56.Size = New System.Drawing.Size(163, 15)
		Me._x_56.TabIndex = 399
		Me._x_56.Text = "Largeur Etiquette ( en mm ) :"
		Me._x_57.AutoSize = True
		Me._x_57.BackColor = System.Drawing.Color.Transparent
		Me._x_57.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_57.ForeColor = System.Drawing.SystemColors.WindowText
		Me._x_57.Location = New System.Drawing.Point(34, 76)
		Me._x_57.Name = "_x_57"
		Me._x_57.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_57.Size = New System.Drawing.Size(132, 15)
		Me._x_57.TabIndex = 398
		Me._x_57.Text = "Hauteur éti. ( en mm ) :"
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(21, 48)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(347, 15)
		Me.Label1.TabIndex = 397
		Me.Label1.Text = "La police pour l'impression et la taille ne sont pas modifiables"
		Me._sstab1_TabPage4.Controls.Add(Me.SSFrame12)
		Me._sstab1_TabPage4.Location = New System.Drawing.Point(4, 85)
		Me._sstab1_TabPage4.Name = "_sstab1_TabPage4"
		Me._sstab1_TabPage4.Size = New System.Drawing.Size(698, 406)
		Me._sstab1_TabPage4.TabIndex = 4
		Me._sstab1_TabPage4.Text = "Sesam-Vitale"
		Me.SSFrame12.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame12.Controls.Add(Me.ConfigOct)
		Me.SSFrame12.Controls.Add(Me.Use_OCT)
		Me.SSFrame12.Controls.Add(Me.CVitesse)
		Me.SSFrame12.Controls.Add(Me.ssv_nb_essai)
		Me.SSFrame12.Controls.Add(Me.ssv_delai_lot)
		Me.SSFrame12.Controls.Add(Me.num_com)
		Me.SSFrame12.Controls.Add(Me.F_compteI)
		Me.SSFrame12.Controls.Add(Me.f_ssv)
		Me.SSFrame12.Controls.Add(Me._c_36)
		Me.SSFrame12.Controls.Add(Me.SSTraceRss)
		Me.SSFrame12.Controls.Add(Me.Label5)
		Me.SSFrame12.Controls.Add(Me._x_86)
		Me.SSFrame12.Controls.Add(Me._x_85)
		Me.SSFrame12.Controls.Add(Me._x_84)
		Me.SSFrame12.Controls.Add(Me.Label4)
		Me.SSFrame12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame12.Location = New System.Drawing.Point(10, 5)
		Me.SSFrame12.Name = "SSFrame12"
		Me.SSFrame12.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame12.Size = New System.Drawing.Size(609, 401)
		Me.SSFrame12.TabIndex = 213
		Me.SSFrame12.TabStop = False
		Me.ConfigOct.Enabled = False
		Me.ConfigOct.ForeColor = System.Drawing.Color.Black
		Me.ConfigOct.Location = New System.Drawing.Point(479, 90)
		Me.ConfigOct.Name = "ConfigOct"
		Me.ConfigOct.Size = New System.Drawing.Size(127, 23)
		Me.ConfigOct.TabIndex = 262
		Me.ConfigOct.Text = "configuration OCT"
		Me.ConfigOct.UseVisualStyleBackColor = True
		Me.ConfigOct.Visible = False
		Me.Use_OCT.AutoSize = True
		Me.Use_OCT.ForeColor = System.Drawing.Color.Black
		Me.Use_OCT.Location = New System.Drawing.Point(363, 93)
		Me.Use_OCT.Name = "Use_OCT"
		Me.Use_OCT.Size = New System.Drawing.Size(110, 19)
		Me.Use_OCT.TabIndex = 261
		Me.Use_OCT.Text = "Utiliser un OCT"
		Me.Use_OCT.UseVisualStyleBackColor = True
		Me.Use_OCT.Visible = False
		Me.CVitesse.BackColor = System.Drawing.SystemColors.Window
		Me.CVitesse.Cursor = System.Windows.Forms.Cursors.Default
		Me.CVitesse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CVitesse.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CVitesse.Location = New System.Drawing.Point(441, 24)
		Me.CVitesse.Name = "CVitesse"
		Me.CVitesse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CVitesse.Size = New System.Drawing.Size(115, 23)
		Me.CVitesse.TabIndex = 252
		Me.ssv_nb_essai.AcceptsReturn = True
		Me.ssv_nb_essai.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.ssv_nb_essai.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.ssv_nb_essai.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ssv_nb_essai.Location = New System.Drawing.Point(272, 95)
		Me.ssv_nb_essai.MaxLength = 0
		Me.ssv_nb_essai.Name = "ssv_nb_essai"
		Me.ssv_nb_essai.ReadOnly = True
		Me.ssv_nb_essai.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ssv_nb_essai.Size = New System.Drawing.Size(45, 21)
		Me.ssv_nb_essai.TabIndex = 240
		Me.ssv_nb_essai.Text = "2"
		Me.ssv_delai_lot.AcceptsReturn = True
		Me.ssv_delai_lot.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.ssv_delai_lot.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.ssv_delai_lot.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ssv_delai_lot.Location = New System.Drawing.Point(272, 66)
		Me.ssv_delai_lot.MaxLength = 0
		Me.ssv_delai_lot.Name = "ssv_delai_lot"
		Me.ssv_delai_lot.ReadOnly = True
		Me.ssv_delai_lot.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ssv_delai_lot.Size = New System.Drawing.Size(45, 21)
		Me.ssv_delai_lot.TabIndex = 239
	End Sub
#End Region
End Class
