Partial Class frmfse
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmfse))
        Me._nature_1.BackColor = System.Drawing.SystemColors.Control
        Me._nature_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._nature_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nature.SetIndex(Me._nature_1, CType(1, Short))
        Me._nature_1.Location = New System.Drawing.Point(102, 18)
        Me._nature_1.Name = "_nature_1"
        Me._nature_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._nature_1.Size = New System.Drawing.Size(71, 15)
        Me._nature_1.TabIndex = 9
        Me._nature_1.TabStop = True
        Me._nature_1.Text = "Maternité"
        Me._nature_1.UseVisualStyleBackColor = False
        Me._nature_0.BackColor = System.Drawing.SystemColors.Control
        Me._nature_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._nature_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nature.SetIndex(Me._nature_0, CType(0, Short))
        Me._nature_0.Location = New System.Drawing.Point(25, 18)
        Me._nature_0.Name = "_nature_0"
        Me._nature_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._nature_0.Size = New System.Drawing.Size(63, 15)
        Me._nature_0.TabIndex = 10
        Me._nature_0.TabStop = True
        Me._nature_0.Text = "Maladie"
        Me._nature_0.UseVisualStyleBackColor = False
        Me._nature_3.BackColor = System.Drawing.SystemColors.Control
        Me._nature_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._nature_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nature.SetIndex(Me._nature_3, CType(3, Short))
        Me._nature_3.Location = New System.Drawing.Point(306, 18)
        Me._nature_3.Name = "_nature_3"
        Me._nature_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._nature_3.Size = New System.Drawing.Size(85, 15)
        Me._nature_3.TabIndex = 175
        Me._nature_3.TabStop = True
        Me._nature_3.Text = "Prévention"
        Me._nature_3.UseVisualStyleBackColor = False
        Me.force_droits.BackColor = System.Drawing.SystemColors.Control
        Me.force_droits.Cursor = System.Windows.Forms.Cursors.Default
        Me.force_droits.ForeColor = System.Drawing.SystemColors.ControlText
        Me.force_droits.Location = New System.Drawing.Point(24, 64)
        Me.force_droits.Name = "force_droits"
        Me.force_droits.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.force_droits.Size = New System.Drawing.Size(392, 13)
        Me.force_droits.TabIndex = 180
        Me.force_droits.Text = "Forcer la date de fin théorique de droit à exonération au titre de la maternité"
        Me.force_droits.UseVisualStyleBackColor = False
        Me.force_droits.Visible = False
        Me.lab_jour2.AutoSize = True
        Me.lab_jour2.BackColor = System.Drawing.SystemColors.Control
        Me.lab_jour2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_jour2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lab_jour2.Location = New System.Drawing.Point(480, 51)
        Me.lab_jour2.Name = "lab_jour2"
        Me.lab_jour2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_jour2.Size = New System.Drawing.Size(174, 13)
        Me.lab_jour2.TabIndex = 265
        Me.lab_jour2.Text = "Nombre de jour(s) d'arrêt (hors AT) :"
        Me._l_0.AutoSize = True
        Me._l_0.BackColor = System.Drawing.SystemColors.Control
        Me._l_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._l_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.l.SetIndex(Me._l_0, CType(0, Short))
        Me._l_0.Location = New System.Drawing.Point(200, 48)
        Me._l_0.Name = "_l_0"
        Me._l_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._l_0.Size = New System.Drawing.Size(161, 13)
        Me._l_0.TabIndex = 12
        Me._l_0.Text = "Date accident de droit commun :"
        Me._l_0.Visible = False
        Me._l_1.AutoSize = True
        Me._l_1.BackColor = System.Drawing.SystemColors.Control
        Me._l_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._l_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._l_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.l.SetIndex(Me._l_1, CType(1, Short))
        Me._l_1.Location = New System.Drawing.Point(153, 47)
        Me._l_1.Name = "_l_1"
        Me._l_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._l_1.Size = New System.Drawing.Size(200, 12)
        Me._l_1.TabIndex = 11
        Me._l_1.Text = "Date début grossesse ou date d'accouchement:"
        Me._l_1.Visible = False
        Me.SSFrame5.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame5.Controls.Add(Me.cbForcerDRE)
        Me.SSFrame5.Controls.Add(Me._choix_4)
        Me.SSFrame5.Controls.Add(Me.premiers_jours)
        Me.SSFrame5.Controls.Add(Me.avance)
        Me.SSFrame5.Controls.Add(Me._choix_0)
        Me.SSFrame5.Controls.Add(Me.dreSsFse)
        Me.SSFrame5.Controls.Add(Me._choix_5)
        Me.SSFrame5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSFrame5.Location = New System.Drawing.Point(5, 94)
        Me.SSFrame5.Name = "SSFrame5"
        Me.SSFrame5.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame5.Size = New System.Drawing.Size(323, 78)
        Me.SSFrame5.TabIndex = 13
        Me.SSFrame5.TabStop = False
        Me.SSFrame5.Text = "Remboursement"
        Me.cbForcerDRE.BackColor = System.Drawing.SystemColors.Control
        Me.cbForcerDRE.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbForcerDRE.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbForcerDRE.Location = New System.Drawing.Point(140, 33)
        Me.cbForcerDRE.Name = "cbForcerDRE"
        Me.cbForcerDRE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbForcerDRE.Size = New System.Drawing.Size(88, 17)
        Me.cbForcerDRE.TabIndex = 216
        Me.cbForcerDRE.Text = "Forcer DRE"
        Me.cbForcerDRE.UseVisualStyleBackColor = False
        Me._choix_4.BackColor = System.Drawing.SystemColors.Control
        Me._choix_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._choix_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.choix.SetIndex(Me._choix_4, CType(4, Short))
        Me._choix_4.Location = New System.Drawing.Point(14, 14)
        Me._choix_4.Name = "_choix_4"
        Me._choix_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._choix_4.Size = New System.Drawing.Size(113, 21)
        Me._choix_4.TabIndex = 14
        Me._choix_4.Text = "Tiers Payant S.S."
        Me._choix_4.UseVisualStyleBackColor = False
        Me.premiers_jours.BackColor = System.Drawing.SystemColors.Control
        Me.premiers_jours.Cursor = System.Windows.Forms.Cursors.Default
        Me.premiers_jours.ForeColor = System.Drawing.SystemColors.ControlText
        Me.premiers_jours.Location = New System.Drawing.Point(140, 53)
        Me.premiers_jours.Name = "premiers_jours"
        Me.premiers_jours.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.premiers_jours.Size = New System.Drawing.Size(187, 15)
        Me.premiers_jours.TabIndex = 15
        Me.premiers_jours.Text = "Actes 30 premiers jours de la vie"
        Me.premiers_jours.UseVisualStyleBackColor = False
        Me.avance.BackColor = System.Drawing.SystemColors.Control
        Me.avance.Cursor = System.Windows.Forms.Cursors.Default
        Me.avance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.avance.Location = New System.Drawing.Point(140, 14)
        Me.avance.Name = "avance"
        Me.avance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.avance.Size = New System.Drawing.Size(177, 17)
        Me.avance.TabIndex = 17
        Me.avance.Text = "Avance de frais par le medecin"
        Me.avance.UseVisualStyleBackColor = False
        Me._choix_0.BackColor = System.Drawing.SystemColors.Control
        Me._choix_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._choix_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.choix.SetIndex(Me._choix_0, CType(0, Short))
        Me._choix_0.Location = New System.Drawing.Point(14, 53)
        Me._choix_0.Name = "_choix_0"
        Me._choix_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._choix_0.Size = New System.Drawing.Size(66, 21)
        Me._choix_0.TabIndex = 18
        Me._choix_0.Text = "A.L.D."
        Me._choix_0.UseVisualStyleBackColor = False
        Me.dreSsFse.BackColor = System.Drawing.SystemColors.Control
        Me.dreSsFse.Cursor = System.Windows.Forms.Cursors.Default
        Me.dreSsFse.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dreSsFse.Location = New System.Drawing.Point(234, 33)
        Me.dreSsFse.Name = "dreSsFse"
        Me.dreSsFse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.dreSsFse.Size = New System.Drawing.Size(90, 17)
        Me.dreSsFse.TabIndex = 215
        Me.dreSsFse.Text = "DRE Ss FSE"
        Me.dreSsFse.UseVisualStyleBackColor = False
        Me._choix_5.BackColor = System.Drawing.SystemColors.Control
        Me._choix_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._choix_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.choix.SetIndex(Me._choix_5, CType(5, Short))
        Me._choix_5.Location = New System.Drawing.Point(14, 34)
        Me._choix_5.Name = "_choix_5"
        Me._choix_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._choix_5.Size = New System.Drawing.Size(137, 21)
        Me._choix_5.TabIndex = 16
        Me._choix_5.Text = "Tiers Payant Mutuelle"
        Me._choix_5.UseVisualStyleBackColor = False
        Me.SSFrame2.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame2.Controls.Add(Me.cqualificatif)
        Me.SSFrame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSFrame2.Location = New System.Drawing.Point(338, 95)
        Me.SSFrame2.Name = "SSFrame2"
        Me.SSFrame2.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame2.Size = New System.Drawing.Size(248, 78)
        Me.SSFrame2.TabIndex = 19
        Me.SSFrame2.TabStop = False
        Me.SSFrame2.Text = "Qualification de la dépense"
        Me.cqualificatif.BackColor = System.Drawing.SystemColors.Window
        Me.cqualificatif.Cursor = System.Windows.Forms.Cursors.Default
        Me.cqualificatif.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cqualificatif.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cqualificatif.Location = New System.Drawing.Point(13, 32)
        Me.cqualificatif.Name = "cqualificatif"
        Me.cqualificatif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cqualificatif.Size = New System.Drawing.Size(224, 21)
        Me.cqualificatif.TabIndex = 20
        Me.SSFrame6.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame6.Controls.Add(Me._carnet_1)
        Me.SSFrame6.Controls.Add(Me._carnet_0)
        Me.SSFrame6.Controls.Add(Me.domicile)
        Me.SSFrame6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSFrame6.Location = New System.Drawing.Point(594, 94)
        Me.SSFrame6.Name = "SSFrame6"
        Me.SSFrame6.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame6.Size = New System.Drawing.Size(137, 78)
        Me.SSFrame6.TabIndex = 21
        Me.SSFrame6.TabStop = False
        Me.SSFrame6.Text = "Divers"
        Me._carnet_1.BackColor = System.Drawing.SystemColors.Control
        Me._carnet_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._carnet_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.carnet.SetIndex(Me._carnet_1, CType(1, Short))
        Me._carnet_1.Location = New System.Drawing.Point(3, 37)
        Me._carnet_1.Name = "_carnet_1"
        Me._carnet_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._carnet_1.Size = New System.Drawing.Size(127, 13)
        Me._carnet_1.TabIndex = 22
        Me._carnet_1.Text = "Carnet non présenté"
        Me._carnet_1.UseVisualStyleBackColor = False
        Me._carnet_0.BackColor = System.Drawing.SystemColors.Control
        Me._carnet_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._carnet_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.carnet.SetIndex(Me._carnet_0, CType(0, Short))
        Me._carnet_0.Location = New System.Drawing.Point(3, 18)
        Me._carnet_0.Name = "_carnet_0"
        Me._carnet_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._carnet_0.Size = New System.Drawing.Size(127, 14)
        Me._carnet_0.TabIndex = 23
        Me._carnet_0.Text = "Carnet présenté"
        Me._carnet_0.UseVisualStyleBackColor = False
        Me.domicile.BackColor = System.Drawing.SystemColors.Control
        Me.domicile.Cursor = System.Windows.Forms.Cursors.Default
        Me.domicile.ForeColor = System.Drawing.SystemColors.ControlText
        Me.domicile.Location = New System.Drawing.Point(3, 56)
        Me.domicile.Name = "domicile"
        Me.domicile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.domicile.Size = New System.Drawing.Size(134, 13)
        Me.domicile.TabIndex = 24
        Me.domicile.Text = "Prestation à domicile"
        Me.domicile.UseVisualStyleBackColor = False
        Me.ss_recap.BackColor = System.Drawing.SystemColors.Control
        Me.ss_recap.Controls.Add(Me._montant_depassement_12)
        Me.ss_recap.Controls.Add(Me._montant_rmbt_amc_12)
        Me.ss_recap.Controls.Add(Me._montant_rmbt_amo_12)
        Me.ss_recap.Controls.Add(Me._montant_12)
        Me.ss_recap.Controls.Add(Me._montant_amo_12)
        Me.ss_recap.Controls.Add(Me.a_payer)
        Me.ss_recap.Controls.Add(Me._Label1_6)
        Me.ss_recap.Controls.Add(Me._Label1_5)
        Me.ss_recap.Controls.Add(Me._Label1_4)
        Me.ss_recap.Controls.Add(Me._Label1_3)
        Me.ss_recap.Controls.Add(Me._Label1_2)
        Me.ss_recap.Controls.Add(Me._Label1_1)
        Me.ss_recap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.ss_recap.Location = New System.Drawing.Point(4, 244)
        Me.ss_recap.Name = "ss_recap"
        Me.ss_recap.Padding = New System.Windows.Forms.Padding(0)
        Me.ss_recap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ss_recap.Size = New System.Drawing.Size(491, 83)
        Me.ss_recap.TabIndex = 25
        Me.ss_recap.TabStop = False
        Me.ss_recap.Text = "Récapitulatif"
        Me.ss_recap.Visible = False
        Me._montant_depassement_12.AcceptsReturn = True
        Me._montant_depassement_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_12.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_12, CType(12, Short))
        Me._montant_depassement_12.Location = New System.Drawing.Point(304, 41)
        Me._montant_depassement_12.MaxLength = 0
        Me._montant_depassement_12.Name = "_montant_depassement_12"
        Me._montant_depassement_12.ReadOnly = True
        Me._montant_depassement_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_12.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_12.TabIndex = 31
        Me._montant_rmbt_amc_12.AcceptsReturn = True
        Me._montant_rmbt_amc_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amc_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amc_12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_12, CType(12, Short))
        Me._montant_rmbt_amc_12.Location = New System.Drawing.Point(232, 41)
        Me._montant_rmbt_amc_12.MaxLength = 0
        Me._montant_rmbt_amc_12.Name = "_montant_rmbt_amc_12"
        Me._montant_rmbt_amc_12.ReadOnly = True
        Me._montant_rmbt_amc_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amc_12.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amc_12.TabIndex = 30
        Me._montant_rmbt_amo_12.AcceptsReturn = True
        Me._montant_rmbt_amo_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amo_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amo_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_12, CType(12, Short))
        Me._montant_rmbt_amo_12.Location = New System.Drawing.Point(157, 41)
        Me._montant_rmbt_amo_12.MaxLength = 0
        Me._montant_rmbt_amo_12.Name = "_montant_rmbt_amo_12"
        Me._montant_rmbt_amo_12.ReadOnly = True
        Me._montant_rmbt_amo_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amo_12.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amo_12.TabIndex = 29
        Me._montant_12.AcceptsReturn = True
        Me._montant_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.SetIndex(Me._montant_12, CType(12, Short))
        Me._montant_12.Location = New System.Drawing.Point(13, 41)
        Me._montant_12.MaxLength = 0
        Me._montant_12.Name = "_montant_12"
        Me._montant_12.ReadOnly = True
        Me._montant_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_12.Size = New System.Drawing.Size(54, 20)
        Me._montant_12.TabIndex = 28
        Me._montant_amo_12.AcceptsReturn = True
        Me._montant_amo_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_12, CType(12, Short))
        Me._montant_amo_12.Location = New System.Drawing.Point(84, 40)
        Me._montant_amo_12.MaxLength = 0
        Me._montant_amo_12.Name = "_montant_amo_12"
        Me._montant_amo_12.ReadOnly = True
        Me._montant_amo_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_12.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_12.TabIndex = 27
        Me.a_payer.AcceptsReturn = True
        Me.a_payer.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.a_payer.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.a_payer.ForeColor = System.Drawing.Color.Black
        Me.a_payer.Location = New System.Drawing.Point(398, 39)
        Me.a_payer.MaxLength = 0
        Me.a_payer.Name = "a_payer"
        Me.a_payer.ReadOnly = True
        Me.a_payer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.a_payer.Size = New System.Drawing.Size(77, 20)
        Me.a_payer.TabIndex = 26
        Me._Label1_6.AutoSize = True
        Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_6, CType(6, Short))
        Me._Label1_6.Location = New System.Drawing.Point(400, 20)
        Me._Label1_6.Name = "_Label1_6"
        Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_6.Size = New System.Drawing.Size(78, 13)
        Me._Label1_6.TabIndex = 240
        Me._Label1_6.Text = "A ENCAISSER"
        Me._Label1_5.AutoSize = True
        Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_5, CType(5, Short))
        Me._Label1_5.Location = New System.Drawing.Point(317, 20)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(35, 13)
        Me._Label1_5.TabIndex = 239
        Me._Label1_5.Text = "Reste"
        Me._Label1_4.AutoSize = True
        Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_4, CType(4, Short))
        Me._Label1_4.Location = New System.Drawing.Point(233, 20)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(59, 13)
        Me._Label1_4.TabIndex = 238
        Me._Label1_4.Text = "Rbmt. Mut."
        Me._Label1_3.AutoSize = True
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_3, CType(3, Short))
        Me._Label1_3.Location = New System.Drawing.Point(162, 20)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(55, 13)
        Me._Label1_3.TabIndex = 237
        Me._Label1_3.Text = "Rbmt. S.S"
        Me._Label1_2.AutoSize = True
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_2, CType(2, Short))
        Me._Label1_2.Location = New System.Drawing.Point(90, 20)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(48, 13)
        Me._Label1_2.TabIndex = 236
        Me._Label1_2.Text = "Tarif S.S"
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
        Me._Label1_1.Location = New System.Drawing.Point(14, 20)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(58, 13)
        Me._Label1_1.TabIndex = 235
        Me._Label1_1.Text = "Honoraires"
        Me.sappareil.BackColor = System.Drawing.SystemColors.Control
        Me.sappareil.Controls.Add(Me.cappareil)
        Me.sappareil.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.sappareil.Location = New System.Drawing.Point(509, 181)
        Me.sappareil.Name = "sappareil"
        Me.sappareil.Padding = New System.Windows.Forms.Padding(0)
        Me.sappareil.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.sappareil.Size = New System.Drawing.Size(228, 73)
        Me.sappareil.TabIndex = 32
        Me.sappareil.TabStop = False
        Me.sappareil.Text = "Numéro d'agrement des appareils ionisants"
        Me.sappareil.Visible = False
        Me.cappareil.BackColor = System.Drawing.SystemColors.Window
        Me.cappareil.Cursor = System.Windows.Forms.Cursors.Default
        Me.cappareil.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cappareil.Location = New System.Drawing.Point(13, 30)
        Me.cappareil.Name = "cappareil"
        Me.cappareil.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cappareil.Size = New System.Drawing.Size(202, 21)
        Me.cappareil.TabIndex = 33
        Me.cappareil.Text = ""
        Me.SS_entente.BackColor = System.Drawing.SystemColors.Control
        Me.SS_entente.Controls.Add(Me.centente)
        Me.SS_entente.Controls.Add(Me.tdate)
        Me.SS_entente.Controls.Add(Me.BPrintDEP)
        Me.SS_entente.Controls.Add(Me.Label3)
        Me.SS_entente.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.SS_entente.Location = New System.Drawing.Point(510, 264)
        Me.SS_entente.Name = "SS_entente"
        Me.SS_entente.Padding = New System.Windows.Forms.Padding(0)
        Me.SS_entente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SS_entente.Size = New System.Drawing.Size(231, 123)
        Me.SS_entente.TabIndex = 34
        Me.SS_entente.TabStop = False
        Me.SS_entente.Text = "Entente préalable"
        Me.centente.BackColor = System.Drawing.SystemColors.Window
        Me.centente.Cursor = System.Windows.Forms.Cursors.Default
        Me.centente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.centente.ForeColor = System.Drawing.SystemColors.WindowText
        Me.centente.Location = New System.Drawing.Point(14, 22)
        Me.centente.Name = "centente"
        Me.centente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.centente.Size = New System.Drawing.Size(207, 21)
        Me.centente.TabIndex = 36
        Me.tdate.AcceptsReturn = True
        Me.tdate.BackColor = System.Drawing.SystemColors.Window
        Me.tdate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tdate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tdate.Location = New System.Drawing.Point(92, 56)
        Me.tdate.MaxLength = 0
        Me.tdate.Name = "tdate"
        Me.tdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tdate.Size = New System.Drawing.Size(115, 20)
        Me.tdate.TabIndex = 35
        Me.BPrintDEP.BackColor = System.Drawing.SystemColors.Control
        Me.BPrintDEP.Cursor = System.Windows.Forms.Cursors.Default
        Me.BPrintDEP.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BPrintDEP.Location = New System.Drawing.Point(2, 87)
        Me.BPrintDEP.Name = "BPrintDEP"
        Me.BPrintDEP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BPrintDEP.Size = New System.Drawing.Size(225, 28)
        Me.BPrintDEP.TabIndex = 234
        Me.BPrintDEP.Text = "Impression de la Demande d'Entente Préalable"
        Me.BPrintDEP.UseVisualStyleBackColor = False
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(18, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(73, 13)
        Me.Label3.TabIndex = 37
        Me.Label3.Text = "Date d'envoi :"
        Me.SSFrame3.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame3.Controls.Add(Me.CFormuleAMC)
        Me.SSFrame3.Controls.Add(Me.bparamformulefact)
        Me.SSFrame3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSFrame3.Location = New System.Drawing.Point(3, 180)
        Me.SSFrame3.Name = "SSFrame3"
        Me.SSFrame3.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame3.Size = New System.Drawing.Size(492, 57)
        Me.SSFrame3.TabIndex = 187
        Me.SSFrame3.TabStop = False
        Me.SSFrame3.Text = "Formule AMC de la nomenclature"
        Me.CFormuleAMC.BackColor = System.Drawing.SystemColors.Window
        Me.CFormuleAMC.Cursor = System.Windows.Forms.Cursors.Default
        Me.CFormuleAMC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CFormuleAMC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CFormuleAMC.Location = New System.Drawing.Point(16, 24)
        Me.CFormuleAMC.Name = "CFormuleAMC"
        Me.CFormuleAMC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CFormuleAMC.Size = New System.Drawing.Size(417, 21)
        Me.CFormuleAMC.TabIndex = 188
        Me.bparamformulefact.BackColor = System.Drawing.SystemColors.Control
        Me.bparamformulefact.Cursor = System.Windows.Forms.Cursors.Default
        Me.bparamformulefact.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bparamformulefact.Location = New System.Drawing.Point(448, 27)
        Me.bparamformulefact.Name = "bparamformulefact"
        Me.bparamformulefact.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bparamformulefact.Size = New System.Drawing.Size(29, 13)
        Me.bparamformulefact.TabIndex = 196
        Me.bparamformulefact.Text = "---"
        Me.bparamformulefact.UseVisualStyleBackColor = False
        Me._ss_fse_TabPage2.Controls.Add(Me.SSFrame9)
        Me._ss_fse_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._ss_fse_TabPage2.Name = "_ss_fse_TabPage2"
        Me._ss_fse_TabPage2.Size = New System.Drawing.Size(753, 439)
        Me._ss_fse_TabPage2.TabIndex = 2
        Me._ss_fse_TabPage2.Text = "Nomenclature CCAM"
        Me.SSFrame9.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame9.Controls.Add(Me.remarqueCCAM)
        Me.SSFrame9.Controls.Add(Me.cexo_tmCCAM)
        Me.SSFrame9.Controls.Add(Me.Tnom)
        Me.SSFrame9.Controls.Add(Me.GridCCAM)
        Me.SSFrame9.Controls.Add(Me._idf_0)
        Me.SSFrame9.Controls.Add(Me._idf_1)
        Me.SSFrame9.Controls.Add(Me._idf_2)
        Me.SSFrame9.Controls.Add(Me._idf_3)
        Me.SSFrame9.Controls.Add(Me.modifie_acte)
        Me.SSFrame9.Controls.Add(Me._x_8)
        Me.SSFrame9.Controls.Add(Me.labexo)
        Me.SSFrame9.Controls.Add(Me.labID)
        Me.SSFrame9.Controls.Add(Me.lab_grid)
        Me.SSFrame9.Controls.Add(Me.LInfos)
        Me.SSFrame9.Controls.Add(Me._y_0)
        Me.SSFrame9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame9.Location = New System.Drawing.Point(5, 3)
        Me.SSFrame9.Name = "SSFrame9"
        Me.SSFrame9.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame9.Size = New System.Drawing.Size(745, 433)
        Me.SSFrame9.TabIndex = 160
        Me.SSFrame9.TabStop = False
        Me.remarqueCCAM.AcceptsReturn = True
        Me.remarqueCCAM.BackColor = System.Drawing.SystemColors.Window
        Me.remarqueCCAM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.remarqueCCAM.ForeColor = System.Drawing.Color.Red
        Me.remarqueCCAM.Location = New System.Drawing.Point(8, 312)
        Me.remarqueCCAM.MaxLength = 0
        Me.remarqueCCAM.Multiline = True
        Me.remarqueCCAM.Name = "remarqueCCAM"
        Me.remarqueCCAM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.remarqueCCAM.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.remarqueCCAM.Size = New System.Drawing.Size(732, 92)
        Me.remarqueCCAM.TabIndex = 173
        Me.remarqueCCAM.Visible = False
        Me.remarqueCCAM.WordWrap = False
        Me.cexo_tmCCAM.BackColor = System.Drawing.SystemColors.Window
        Me.cexo_tmCCAM.Cursor = System.Windows.Forms.Cursors.Default
        Me.cexo_tmCCAM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cexo_tmCCAM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cexo_tmCCAM.Location = New System.Drawing.Point(432, 269)
        Me.cexo_tmCCAM.Name = "cexo_tmCCAM"
        Me.cexo_tmCCAM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cexo_tmCCAM.Size = New System.Drawing.Size(305, 21)
        Me.cexo_tmCCAM.TabIndex = 171
        Me.Tnom.AcceptsReturn = True
        Me.Tnom.BackColor = System.Drawing.SystemColors.Window
        Me.Tnom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tnom.Location = New System.Drawing.Point(160, 20)
        Me.Tnom.MaxLength = 0
        Me.Tnom.Name = "Tnom"
        Me.Tnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tnom.Size = New System.Drawing.Size(573, 20)
        Me.Tnom.TabIndex = 161
        Me.Tnom.Visible = False
        Me.GridCCAM.Location = New System.Drawing.Point(8, 64)
        Me.GridCCAM.Name = "GridCCAM"
        Me.GridCCAM.OcxState = CType(resources.GetObject("GridCCAM.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridCCAM.Size = New System.Drawing.Size(731, 153)
        Me.GridCCAM.TabIndex = 163
        Me._idf_0.BackColor = System.Drawing.SystemColors.Control
        Me._idf_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._idf_0.Enabled = False
        Me._idf_0.ForeColor = System.Drawing.Color.Black
        Me.idf.SetIndex(Me._idf_0, CType(0, Short))
        Me._idf_0.Location = New System.Drawing.Point(160, 269)
        Me._idf_0.Name = "_idf_0"
        Me._idf_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._idf_0.Size = New System.Drawing.Size(32, 19)
        Me._idf_0.TabIndex = 164
        Me._idf_0.Text = "ID"
        Me._idf_0.UseVisualStyleBackColor = False
        Me._idf_1.BackColor = System.Drawing.SystemColors.Control
        Me._idf_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._idf_1.Enabled = False
        Me._idf_1.ForeColor = System.Drawing.Color.Black
        Me.idf.SetIndex(Me._idf_1, CType(1, Short))
        Me._idf_1.Location = New System.Drawing.Point(192, 269)
        Me._idf_1.Name = "_idf_1"
        Me._idf_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._idf_1.Size = New System.Drawing.Size(32, 19)
        Me._idf_1.TabIndex = 165
        Me._idf_1.Text = "IK"
        Me._idf_1.UseVisualStyleBackColor = False
        Me._idf_2.BackColor = System.Drawing.SystemColors.Control
        Me._idf_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._idf_2.Enabled = False
        Me._idf_2.ForeColor = System.Drawing.Color.Black
        Me.idf.SetIndex(Me._idf_2, CType(2, Short))
        Me._idf_2.Location = New System.Drawing.Point(224, 269)
        Me._idf_2.Name = "_idf_2"
        Me._idf_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._idf_2.Size = New System.Drawing.Size(40, 19)
        Me._idf_2.TabIndex = 166
        Me._idf_2.Text = "IKM"
        Me._idf_2.UseVisualStyleBackColor = False
        Me._idf_3.BackColor = System.Drawing.SystemColors.Control
        Me._idf_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._idf_3.Enabled = False
        Me._idf_3.ForeColor = System.Drawing.Color.Black
        Me.idf.SetIndex(Me._idf_3, CType(3, Short))
        Me._idf_3.Location = New System.Drawing.Point(264, 269)
        Me._idf_3.Name = "_idf_3"
        Me._idf_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._idf_3.Size = New System.Drawing.Size(40, 19)
        Me._idf_3.TabIndex = 167
        Me._idf_3.Text = "IKS"
        Me._idf_3.UseVisualStyleBackColor = False
        Me.modifie_acte.BackColor = System.Drawing.SystemColors.Control
        Me.modifie_acte.Cursor = System.Windows.Forms.Cursors.Default
        Me.modifie_acte.ForeColor = System.Drawing.SystemColors.ControlText
        Me.modifie_acte.Location = New System.Drawing.Point(336, 43)
        Me.modifie_acte.Name = "modifie_acte"
        Me.modifie_acte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.modifie_acte.Size = New System.Drawing.Size(147, 20)
        Me.modifie_acte.TabIndex = 176
        Me.modifie_acte.Text = "Visualiser / Modifier acte"
        Me.modifie_acte.UseVisualStyleBackColor = False
        Me._x_8.AutoSize = True
        Me._x_8.BackColor = System.Drawing.SystemColors.Control
        Me._x_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.x.SetIndex(Me._x_8, CType(8, Short))
        Me._x_8.Location = New System.Drawing.Point(8, 296)
        Me._x_8.Name = "_x_8"
        Me._x_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_8.Size = New System.Drawing.Size(67, 13)
        Me._x_8.TabIndex = 174
        Me._x_8.Text = "Remarques :"
        Me.labexo.AutoSize = True
        Me.labexo.BackColor = System.Drawing.SystemColors.Control
        Me.labexo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labexo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labexo.Location = New System.Drawing.Point(312, 272)
        Me.labexo.Name = "labexo"
        Me.labexo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labexo.Size = New System.Drawing.Size(102, 13)
        Me.labexo.TabIndex = 172
        Me.labexo.Text = "Motif d'exonération :"
        Me.labID.AutoSize = True
        Me.labID.BackColor = System.Drawing.SystemColors.Control
        Me.labID.Cursor = System.Windows.Forms.Cursors.Default
        Me.labID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labID.Location = New System.Drawing.Point(8, 272)
        Me.labID.Name = "labID"
        Me.labID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labID.Size = New System.Drawing.Size(128, 13)
        Me.labID.TabIndex = 170
        Me.labID.Text = "Indemnités kilométriques :"
        Me.lab_grid.AutoSize = True
        Me.lab_grid.BackColor = System.Drawing.SystemColors.Control
        Me.lab_grid.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_grid.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lab_grid.Location = New System.Drawing.Point(8, 48)
        Me.lab_grid.Name = "lab_grid"
        Me.lab_grid.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_grid.Size = New System.Drawing.Size(73, 13)
        Me.lab_grid.TabIndex = 169
        Me.lab_grid.Text = "Actes CCAM :"
        Me.LInfos.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LInfos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LInfos.Cursor = System.Windows.Forms.Cursors.Default
        Me.LInfos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.LInfos.Location = New System.Drawing.Point(8, 224)
        Me.LInfos.Name = "LInfos"
        Me.LInfos.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LInfos.Size = New System.Drawing.Size(731, 33)
        Me.LInfos.TabIndex = 168
        Me._y_0.AutoSize = True
        Me._y_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._y_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._y_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.y.SetIndex(Me._y_0, CType(0, Short))
        Me._y_0.Location = New System.Drawing.Point(8, 24)
        Me._y_0.Name = "_y_0"
        Me._y_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y_0.Size = New System.Drawing.Size(128, 13)
        Me._y_0.TabIndex = 162
        Me._y_0.Text = "Nom de la nomenclature :"
        Me._ss_fse_TabPage3.Controls.Add(Me.FrAT)
        Me._ss_fse_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._ss_fse_TabPage3.Name = "_ss_fse_TabPage3"
        Me._ss_fse_TabPage3.Size = New System.Drawing.Size(753, 439)
        Me._ss_fse_TabPage3.TabIndex = 3
        Me._ss_fse_TabPage3.Text = "Accident du Travail"
        Me.FrAT.BackColor = System.Drawing.SystemColors.Control
        Me.FrAT.Controls.Add(Me.lmessage)
        Me.FrAT.Controls.Add(Me.tnbjours)
        Me.FrAT.Controls.Add(Me.SSFrame10)
        Me.FrAT.Controls.Add(Me.num_accident)
        Me.FrAT.Controls.Add(Me.cle_accident)
        Me.FrAT.Controls.Add(Me._ddate_2)
        Me.FrAT.Controls.Add(Me.CPieceAT)
        Me.FrAT.Controls.Add(Me.PremSoins)
        Me.FrAT.Controls.Add(Me.lab_nbjour)
        Me.FrAT.Controls.Add(Me._l_2)
        Me.FrAT.Controls.Add(Me._l_4)
        Me.FrAT.Controls.Add(Me._l_3)
        Me.FrAT.Controls.Add(Me._zz_39)
        Me.FrAT.Enabled = False
        Me.FrAT.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FrAT.Location = New System.Drawing.Point(3, 3)
        Me.FrAT.Name = "FrAT"
        Me.FrAT.Padding = New System.Windows.Forms.Padding(0)
        Me.FrAT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrAT.Size = New System.Drawing.Size(745, 393)
        Me.FrAT.TabIndex = 177
        Me.FrAT.TabStop = False
        Me.FrAT.Text = "Accident du travail"
        Me.tnbjours.AcceptsReturn = True
        Me.tnbjours.BackColor = System.Drawing.SystemColors.Window
        Me.tnbjours.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tnbjours.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tnbjours.Location = New System.Drawing.Point(144, 64)
        Me.tnbjours.MaxLength = 0
        Me.tnbjours.Name = "tnbjours"
        Me.tnbjours.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tnbjours.Size = New System.Drawing.Size(31, 20)
        Me.tnbjours.TabIndex = 262
        Me.SSFrame10.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame10.Controls.Add(Me.organismeAT)
        Me.SSFrame10.Controls.Add(Me.Label16)
        Me.SSFrame10.Controls.Add(Me.C_AT)
        Me.SSFrame10.Controls.Add(Me.TIdAT)
        Me.SSFrame10.Controls.Add(Me.TCodeAT)
        Me.SSFrame10.Controls.Add(Me.BAddAT)
        Me.SSFrame10.Controls.Add(Me.BModifAT)
        Me.SSFrame10.Controls.Add(Me.BSupprAT)
        Me.SSFrame10.Controls.Add(Me.Label13)
        Me.SSFrame10.Controls.Add(Me._zz_38)
        Me.SSFrame10.Controls.Add(Me._zz_36)
        Me.SSFrame10.Controls.Add(Me._zz_37)
        Me.SSFrame10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSFrame10.Location = New System.Drawing.Point(180, 121)
        Me.SSFrame10.Name = "SSFrame10"
        Me.SSFrame10.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame10.Size = New System.Drawing.Size(377, 233)
        Me.SSFrame10.TabIndex = 204
        Me.SSFrame10.TabStop = False
        Me.SSFrame10.Text = "Organisme destinataire de l'AT"
        Me.organismeAT.AcceptsReturn = True
        Me.organismeAT.BackColor = System.Drawing.SystemColors.Window
        Me.organismeAT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.organismeAT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.organismeAT.Location = New System.Drawing.Point(152, 61)
        Me.organismeAT.MaxLength = 0
        Me.organismeAT.Name = "organismeAT"
        Me.organismeAT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.organismeAT.Size = New System.Drawing.Size(193, 20)
        Me.organismeAT.TabIndex = 264
        Me.Label16.AutoSize = True
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(24, 24)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(69, 13)
        Me.Label16.TabIndex = 216
        Me.Label16.Text = "Choix de l'AT"
        Me.C_AT.BackColor = System.Drawing.SystemColors.Window
        Me.C_AT.Cursor = System.Windows.Forms.Cursors.Default
        Me.C_AT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.C_AT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.C_AT.Location = New System.Drawing.Point(152, 16)
        Me.C_AT.Name = "C_AT"
        Me.C_AT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.C_AT.Size = New System.Drawing.Size(98, 21)
        Me.C_AT.Sorted = True
        Me.C_AT.TabIndex = 215
        Me.TIdAT.AcceptsReturn = True
        Me.TIdAT.BackColor = System.Drawing.SystemColors.Window
        Me.TIdAT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TIdAT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TIdAT.Location = New System.Drawing.Point(152, 141)
        Me.TIdAT.MaxLength = 0
        Me.TIdAT.Name = "TIdAT"
        Me.TIdAT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TIdAT.Size = New System.Drawing.Size(193, 20)
        Me.TIdAT.TabIndex = 207
        Me.TCodeAT.AcceptsReturn = True
        Me.TCodeAT.BackColor = System.Drawing.SystemColors.Window
        Me.TCodeAT.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TCodeAT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TCodeAT.Location = New System.Drawing.Point(152, 101)
        Me.TCodeAT.MaxLength = 0
        Me.TCodeAT.Name = "TCodeAT"
        Me.TCodeAT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TCodeAT.Size = New System.Drawing.Size(193, 20)
        Me.TCodeAT.TabIndex = 206
        Me.BAddAT.BackColor = System.Drawing.SystemColors.Control
        Me.BAddAT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAddAT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAddAT.Location = New System.Drawing.Point(48, 184)
        Me.BAddAT.Name = "BAddAT"
        Me.BAddAT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BAddAT.Size = New System.Drawing.Size(65, 21)
        Me.BAddAT.TabIndex = 211
        Me.BAddAT.Text = "Ajouter"
        Me.BAddAT.UseVisualStyleBackColor = False
        Me.BModifAT.BackColor = System.Drawing.SystemColors.Control
        Me.BModifAT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BModifAT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BModifAT.Location = New System.Drawing.Point(160, 184)
        Me.BModifAT.Name = "BModifAT"
        Me.BModifAT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BModifAT.Size = New System.Drawing.Size(65, 21)
        Me.BModifAT.TabIndex = 212
        Me.BModifAT.Text = "Modifier"
        Me.BModifAT.UseVisualStyleBackColor = False
        Me.BSupprAT.BackColor = System.Drawing.SystemColors.Control
        Me.BSupprAT.Cursor = System.Windows.Forms.Cursors.Default
        Me.BSupprAT.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BSupprAT.Location = New System.Drawing.Point(272, 184)
        Me.BSupprAT.Name = "BSupprAT"
        Me.BSupprAT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BSupprAT.Size = New System.Drawing.Size(65, 21)
        Me.BSupprAT.TabIndex = 213
        Me.BSupprAT.Text = "Supprimer"
        Me.BSupprAT.UseVisualStyleBackColor = False
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(48, 214)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(297, 17)
        Me.Label13.TabIndex = 214
        Me.Label13.Text = "Pour ajouter un organisme veuillez préciser la pièce justificative de l'AT"
        Me._zz_38.AutoSize = True
        Me._zz_38.BackColor = System.Drawing.SystemColors.Control
        Me._zz_38.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.zz.SetIndex(Me._zz_38, CType(38, Short))
        Me._zz_38.Location = New System.Drawing.Point(24, 149)
        Me._zz_38.Name = "_zz_38"
        Me._zz_38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_38.Size = New System.Drawing.Size(76, 13)
        Me._zz_38.TabIndex = 210
        Me._zz_38.Text = "Identifiant AT :"
        Me._zz_36.AutoSize = True
        Me._zz_36.BackColor = System.Drawing.SystemColors.Control
        Me._zz_36.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.zz.SetIndex(Me._zz_36, CType(36, Short))
        Me._zz_36.Location = New System.Drawing.Point(24, 109)
        Me._zz_36.Name = "_zz_36"
        Me._zz_36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_36.Size = New System.Drawing.Size(89, 13)
        Me._zz_36.TabIndex = 209
        Me._zz_36.Text = "Code AT BGDH :"
        Me._zz_37.AutoSize = True
        Me._zz_37.BackColor = System.Drawing.SystemColors.Control
        Me._zz_37.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_37.ForeColor = System.Drawing.SystemColors.ControlText
        Me.zz.SetIndex(Me._zz_37, CType(37, Short))
        Me._zz_37.Location = New System.Drawing.Point(24, 61)
        Me._zz_37.Name = "_zz_37"
        Me._zz_37.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_37.Size = New System.Drawing.Size(120, 13)
        Me._zz_37.TabIndex = 208
        Me._zz_37.Text = "Organisme destinataire :"
        Me.num_accident.AcceptsReturn = True
        Me.num_accident.BackColor = System.Drawing.SystemColors.Window
        Me.num_accident.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.num_accident.ForeColor = System.Drawing.SystemColors.WindowText
        Me.num_accident.Location = New System.Drawing.Point(516, 40)
        Me.num_accident.MaxLength = 0
        Me.num_accident.Name = "num_accident"
        Me.num_accident.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.num_accident.Size = New System.Drawing.Size(81, 20)
        Me.num_accident.TabIndex = 183
        Me.num_accident.Visible = False
        Me.cle_accident.AcceptsReturn = True
        Me.cle_accident.BackColor = System.Drawing.SystemColors.Window
        Me.cle_accident.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cle_accident.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cle_accident.Location = New System.Drawing.Point(616, 40)
        Me.cle_accident.MaxLength = 0
        Me.cle_accident.Name = "cle_accident"
        Me.cle_accident.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cle_accident.Size = New System.Drawing.Size(31, 20)
        Me.cle_accident.TabIndex = 182
        Me.cle_accident.Visible = False
        Me._ddate_2.AcceptsReturn = True
        Me._ddate_2.BackColor = System.Drawing.SystemColors.Window
        Me._ddate_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._ddate_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ddate.SetIndex(Me._ddate_2, CType(2, Short))
        Me._ddate_2.Location = New System.Drawing.Point(144, 40)
        Me._ddate_2.MaxLength = 0
        Me._ddate_2.Name = "_ddate_2"
        Me._ddate_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ddate_2.Size = New System.Drawing.Size(103, 20)
        Me._ddate_2.TabIndex = 181
        Me._ddate_2.Visible = False
    End Sub
#End Region
End Class
