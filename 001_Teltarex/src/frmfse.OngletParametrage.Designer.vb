Partial Class frmfse
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart3()
		Me._montant_depassement_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_depassement_2.AcceptsReturn = True
		Me._montant_depassement_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_depassement_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_depassement_2.ForeColor = System.Drawing.Color.Black
		Me.montant_depassement.SetIndex(Me._montant_depassement_2, CType(2, Short))
		Me._montant_depassement_2.Location = New System.Drawing.Point(354, 127)
		Me._montant_depassement_2.MaxLength = 0
		Me._montant_depassement_2.Name = "_montant_depassement_2"
		Me._montant_depassement_2.ReadOnly = True
		Me._montant_depassement_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_depassement_2.Size = New System.Drawing.Size(44, 20)
		Me._montant_depassement_2.TabIndex = 80
		Me._montant_depassement_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_depassement_3.AcceptsReturn = True
		Me._montant_depassement_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_depassement_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_depassement_3.ForeColor = System.Drawing.Color.Black
		Me.montant_depassement.SetIndex(Me._montant_depassement_3, CType(3, Short))
		Me._montant_depassement_3.Location = New System.Drawing.Point(354, 158)
		Me._montant_depassement_3.MaxLength = 0
		Me._montant_depassement_3.Name = "_montant_depassement_3"
		Me._montant_depassement_3.ReadOnly = True
		Me._montant_depassement_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_depassement_3.Size = New System.Drawing.Size(44, 20)
		Me._montant_depassement_3.TabIndex = 79
		Me._montant_depassement_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_depassement_4.AcceptsReturn = True
		Me._montant_depassement_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_depassement_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_depassement_4.ForeColor = System.Drawing.Color.Black
		Me.montant_depassement.SetIndex(Me._montant_depassement_4, CType(4, Short))
		Me._montant_depassement_4.Location = New System.Drawing.Point(354, 187)
		Me._montant_depassement_4.MaxLength = 0
		Me._montant_depassement_4.Name = "_montant_depassement_4"
		Me._montant_depassement_4.ReadOnly = True
		Me._montant_depassement_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_depassement_4.Size = New System.Drawing.Size(44, 20)
		Me._montant_depassement_4.TabIndex = 78
		Me._montant_depassement_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_depassement_6.AcceptsReturn = True
		Me._montant_depassement_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_depassement_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_depassement_6.ForeColor = System.Drawing.Color.Black
		Me.montant_depassement.SetIndex(Me._montant_depassement_6, CType(6, Short))
		Me._montant_depassement_6.Location = New System.Drawing.Point(354, 248)
		Me._montant_depassement_6.MaxLength = 0
		Me._montant_depassement_6.Name = "_montant_depassement_6"
		Me._montant_depassement_6.ReadOnly = True
		Me._montant_depassement_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_depassement_6.Size = New System.Drawing.Size(44, 20)
		Me._montant_depassement_6.TabIndex = 77
		Me._montant_depassement_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_depassement_7.AcceptsReturn = True
		Me._montant_depassement_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_depassement_7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_depassement_7.ForeColor = System.Drawing.Color.Black
		Me.montant_depassement.SetIndex(Me._montant_depassement_7, CType(7, Short))
		Me._montant_depassement_7.Location = New System.Drawing.Point(354, 274)
		Me._montant_depassement_7.MaxLength = 0
		Me._montant_depassement_7.Name = "_montant_depassement_7"
		Me._montant_depassement_7.ReadOnly = True
		Me._montant_depassement_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_depassement_7.Size = New System.Drawing.Size(44, 20)
		Me._montant_depassement_7.TabIndex = 76
		Me._montant_depassement_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_depassement_10.AcceptsReturn = True
		Me._montant_depassement_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_depassement_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_depassement_10.ForeColor = System.Drawing.Color.Black
		Me.montant_depassement.SetIndex(Me._montant_depassement_10, CType(10, Short))
		Me._montant_depassement_10.Location = New System.Drawing.Point(354, 63)
		Me._montant_depassement_10.MaxLength = 0
		Me._montant_depassement_10.Name = "_montant_depassement_10"
		Me._montant_depassement_10.ReadOnly = True
		Me._montant_depassement_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_depassement_10.Size = New System.Drawing.Size(44, 20)
		Me._montant_depassement_10.TabIndex = 75
		Me._montant_depassement_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_depassement_8.AcceptsReturn = True
		Me._montant_depassement_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_depassement_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_depassement_8.ForeColor = System.Drawing.Color.Black
		Me.montant_depassement.SetIndex(Me._montant_depassement_8, CType(8, Short))
		Me._montant_depassement_8.Location = New System.Drawing.Point(354, 301)
		Me._montant_depassement_8.MaxLength = 0
		Me._montant_depassement_8.Name = "_montant_depassement_8"
		Me._montant_depassement_8.ReadOnly = True
		Me._montant_depassement_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_depassement_8.Size = New System.Drawing.Size(44, 20)
		Me._montant_depassement_8.TabIndex = 74
		Me._montant_depassement_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._cidk_1.BackColor = System.Drawing.SystemColors.Window
		Me._cidk_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cidk_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cidk_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cidk_1.Location = New System.Drawing.Point(3, 301)
		Me._cidk_1.Name = "_cidk_1"
		Me._cidk_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cidk_1.Size = New System.Drawing.Size(57, 21)
		Me._cidk_1.TabIndex = 73
		Me._nb_km_1.AcceptsReturn = True
		Me._nb_km_1.BackColor = System.Drawing.SystemColors.Window
		Me._nb_km_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._nb_km_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.nb_km.SetIndex(Me._nb_km_1, CType(1, Short))
		Me._nb_km_1.Location = New System.Drawing.Point(64, 301)
		Me._nb_km_1.MaxLength = 0
		Me._nb_km_1.Name = "_nb_km_1"
		Me._nb_km_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nb_km_1.Size = New System.Drawing.Size(41, 20)
		Me._nb_km_1.TabIndex = 72
		Me._nb_km_1.Visible = False
		Me._montant_rmbt_amc_8.AcceptsReturn = True
		Me._montant_rmbt_amc_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_rmbt_amc_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_rmbt_amc_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_8, CType(8, Short))
		Me._montant_rmbt_amc_8.Location = New System.Drawing.Point(297, 301)
		Me._montant_rmbt_amc_8.MaxLength = 0
		Me._montant_rmbt_amc_8.Name = "_montant_rmbt_amc_8"
		Me._montant_rmbt_amc_8.ReadOnly = True
		Me._montant_rmbt_amc_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_rmbt_amc_8.Size = New System.Drawing.Size(44, 20)
		Me._montant_rmbt_amc_8.TabIndex = 71
		Me._montant_rmbt_amc_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_rmbt_amo_8.AcceptsReturn = True
		Me._montant_rmbt_amo_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_rmbt_amo_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_rmbt_amo_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_8, CType(8, Short))
		Me._montant_rmbt_amo_8.Location = New System.Drawing.Point(247, 301)
		Me._montant_rmbt_amo_8.MaxLength = 0
		Me._montant_rmbt_amo_8.Name = "_montant_rmbt_amo_8"
		Me._montant_rmbt_amo_8.ReadOnly = True
		Me._montant_rmbt_amo_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_rmbt_amo_8.Size = New System.Drawing.Size(44, 20)
		Me._montant_rmbt_amo_8.TabIndex = 70
		Me._montant_rmbt_amo_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_8.AcceptsReturn = True
		Me._montant_8.BackColor = System.Drawing.Color.White
		Me._montant_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.montant.SetIndex(Me._montant_8, CType(8, Short))
		Me._montant_8.Location = New System.Drawing.Point(110, 301)
		Me._montant_8.MaxLength = 0
		Me._montant_8.Name = "_montant_8"
		Me._montant_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_8.Size = New System.Drawing.Size(44, 20)
		Me._montant_8.TabIndex = 69
		Me._montant_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_amo_8.AcceptsReturn = True
		Me._montant_amo_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_amo_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_amo_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.montant_amo.SetIndex(Me._montant_amo_8, CType(8, Short))
		Me._montant_amo_8.Location = New System.Drawing.Point(158, 301)
		Me._montant_amo_8.MaxLength = 0
		Me._montant_amo_8.Name = "_montant_amo_8"
		Me._montant_amo_8.ReadOnly = True
		Me._montant_amo_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_amo_8.Size = New System.Drawing.Size(44, 20)
		Me._montant_amo_8.TabIndex = 68
		Me._montant_amo_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._cexo_tm_8.BackColor = System.Drawing.SystemColors.Window
		Me._cexo_tm_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._cexo_tm_8.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cexo_tm_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cexo_tm.SetIndex(Me._cexo_tm_8, CType(8, Short))
		Me._cexo_tm_8.Location = New System.Drawing.Point(454, 301)
		Me._cexo_tm_8.Name = "_cexo_tm_8"
		Me._cexo_tm_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cexo_tm_8.Size = New System.Drawing.Size(200, 21)
		Me._cexo_tm_8.TabIndex = 67
		Me._montant_depassement_9.AcceptsReturn = True
		Me._montant_depassement_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_depassement_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_depassement_9.ForeColor = System.Drawing.Color.Black
		Me.montant_depassement.SetIndex(Me._montant_depassement_9, CType(9, Short))
		Me._montant_depassement_9.Location = New System.Drawing.Point(354, 328)
		Me._montant_depassement_9.MaxLength = 0
		Me._montant_depassement_9.Name = "_montant_depassement_9"
		Me._montant_depassement_9.ReadOnly = True
		Me._montant_depassement_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_depassement_9.Size = New System.Drawing.Size(44, 20)
		Me._montant_depassement_9.TabIndex = 66
		Me._montant_depassement_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._cidk_2.BackColor = System.Drawing.SystemColors.Window
		Me._cidk_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._cidk_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cidk_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._cidk_2.Location = New System.Drawing.Point(4, 328)
		Me._cidk_2.Name = "_cidk_2"
		Me._cidk_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cidk_2.Size = New System.Drawing.Size(57, 21)
		Me._cidk_2.TabIndex = 65
		Me._nb_km_2.AcceptsReturn = True
		Me._nb_km_2.BackColor = System.Drawing.SystemColors.Window
		Me._nb_km_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._nb_km_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.nb_km.SetIndex(Me._nb_km_2, CType(2, Short))
		Me._nb_km_2.Location = New System.Drawing.Point(64, 328)
		Me._nb_km_2.MaxLength = 0
		Me._nb_km_2.Name = "_nb_km_2"
		Me._nb_km_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nb_km_2.Size = New System.Drawing.Size(41, 20)
		Me._nb_km_2.TabIndex = 64
		Me._nb_km_2.Visible = False
		Me._montant_rmbt_amc_9.AcceptsReturn = True
		Me._montant_rmbt_amc_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_rmbt_amc_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_rmbt_amc_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_9, CType(9, Short))
		Me._montant_rmbt_amc_9.Location = New System.Drawing.Point(297, 328)
		Me._montant_rmbt_amc_9.MaxLength = 0
		Me._montant_rmbt_amc_9.Name = "_montant_rmbt_amc_9"
		Me._montant_rmbt_amc_9.ReadOnly = True
		Me._montant_rmbt_amc_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_rmbt_amc_9.Size = New System.Drawing.Size(44, 20)
		Me._montant_rmbt_amc_9.TabIndex = 63
		Me._montant_rmbt_amc_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_rmbt_amo_9.AcceptsReturn = True
		Me._montant_rmbt_amo_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_rmbt_amo_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_rmbt_amo_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_9, CType(9, Short))
		Me._montant_rmbt_amo_9.Location = New System.Drawing.Point(247, 328)
		Me._montant_rmbt_amo_9.MaxLength = 0
		Me._montant_rmbt_amo_9.Name = "_montant_rmbt_amo_9"
		Me._montant_rmbt_amo_9.ReadOnly = True
		Me._montant_rmbt_amo_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_rmbt_amo_9.Size = New System.Drawing.Size(44, 20)
		Me._montant_rmbt_amo_9.TabIndex = 62
		Me._montant_rmbt_amo_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_9.AcceptsReturn = True
		Me._montant_9.BackColor = System.Drawing.Color.White
		Me._montant_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.montant.SetIndex(Me._montant_9, CType(9, Short))
		Me._montant_9.Location = New System.Drawing.Point(110, 328)
		Me._montant_9.MaxLength = 0
		Me._montant_9.Name = "_montant_9"
		Me._montant_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_9.Size = New System.Drawing.Size(44, 20)
		Me._montant_9.TabIndex = 61
		Me._montant_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_amo_9.AcceptsReturn = True
		Me._montant_amo_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_amo_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_amo_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.montant_amo.SetIndex(Me._montant_amo_9, CType(9, Short))
		Me._montant_amo_9.Location = New System.Drawing.Point(158, 328)
		Me._montant_amo_9.MaxLength = 0
		Me._montant_amo_9.Name = "_montant_amo_9"
		Me._montant_amo_9.ReadOnly = True
		Me._montant_amo_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_amo_9.Size = New System.Drawing.Size(44, 20)
		Me._montant_amo_9.TabIndex = 60
		Me._montant_amo_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._cexo_tm_9.BackColor = System.Drawing.SystemColors.Window
		Me._cexo_tm_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._cexo_tm_9.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me._cexo_tm_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cexo_tm.SetIndex(Me._cexo_tm_9, CType(9, Short))
		Me._cexo_tm_9.Location = New System.Drawing.Point(454, 328)
		Me._cexo_tm_9.Name = "_cexo_tm_9"
		Me._cexo_tm_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cexo_tm_9.Size = New System.Drawing.Size(200, 21)
		Me._cexo_tm_9.TabIndex = 59
		Me._montant_rmbt_amc_11.AcceptsReturn = True
		Me._montant_rmbt_amc_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_rmbt_amc_11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_rmbt_amc_11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_11, CType(11, Short))
		Me._montant_rmbt_amc_11.Location = New System.Drawing.Point(297, 366)
		Me._montant_rmbt_amc_11.MaxLength = 0
		Me._montant_rmbt_amc_11.Name = "_montant_rmbt_amc_11"
		Me._montant_rmbt_amc_11.ReadOnly = True
		Me._montant_rmbt_amc_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_rmbt_amc_11.Size = New System.Drawing.Size(44, 20)
		Me._montant_rmbt_amc_11.TabIndex = 51
		Me._montant_rmbt_amc_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_depassement_11.AcceptsReturn = True
		Me._montant_depassement_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_depassement_11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_depassement_11.ForeColor = System.Drawing.Color.Black
		Me.montant_depassement.SetIndex(Me._montant_depassement_11, CType(11, Short))
		Me._montant_depassement_11.Location = New System.Drawing.Point(354, 366)
		Me._montant_depassement_11.MaxLength = 0
		Me._montant_depassement_11.Name = "_montant_depassement_11"
		Me._montant_depassement_11.ReadOnly = True
		Me._montant_depassement_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_depassement_11.Size = New System.Drawing.Size(44, 20)
		Me._montant_depassement_11.TabIndex = 50
		Me._montant_depassement_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._prix_unit_10.AcceptsReturn = True
		Me._prix_unit_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._prix_unit_10.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._prix_unit_10.ForeColor = System.Drawing.Color.Black
		Me.prix_unit.SetIndex(Me._prix_unit_10, CType(10, Short))
		Me._prix_unit_10.Location = New System.Drawing.Point(403, 63)
		Me._prix_unit_10.MaxLength = 0
		Me._prix_unit_10.Name = "_prix_unit_10"
		Me._prix_unit_10.ReadOnly = True
		Me._prix_unit_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._prix_unit_10.Size = New System.Drawing.Size(44, 20)
		Me._prix_unit_10.TabIndex = 49
		Me._prix_unit_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._prix_unit_0.AcceptsReturn = True
		Me._prix_unit_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._prix_unit_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._prix_unit_0.ForeColor = System.Drawing.Color.Black
		Me.prix_unit.SetIndex(Me._prix_unit_0, CType(0, Short))
		Me._prix_unit_0.Location = New System.Drawing.Point(403, 37)
		Me._prix_unit_0.MaxLength = 0
		Me._prix_unit_0.Name = "_prix_unit_0"
		Me._prix_unit_0.ReadOnly = True
		Me._prix_unit_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._prix_unit_0.Size = New System.Drawing.Size(44, 20)
		Me._prix_unit_0.TabIndex = 48
		Me._prix_unit_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._prix_unit_4.AcceptsReturn = True
		Me._prix_unit_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._prix_unit_4.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._prix_unit_4.ForeColor = System.Drawing.Color.Black
		Me.prix_unit.SetIndex(Me._prix_unit_4, CType(4, Short))
		Me._prix_unit_4.Location = New System.Drawing.Point(403, 186)
		Me._prix_unit_4.MaxLength = 0
		Me._prix_unit_4.Name = "_prix_unit_4"
		Me._prix_unit_4.ReadOnly = True
		Me._prix_unit_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._prix_unit_4.Size = New System.Drawing.Size(44, 20)
		Me._prix_unit_4.TabIndex = 47
		Me._prix_unit_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._prix_unit_3.AcceptsReturn = True
		Me._prix_unit_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._prix_unit_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._prix_unit_3.ForeColor = System.Drawing.Color.Black
		Me.prix_unit.SetIndex(Me._prix_unit_3, CType(3, Short))
		Me._prix_unit_3.Location = New System.Drawing.Point(403, 157)
		Me._prix_unit_3.MaxLength = 0
		Me._prix_unit_3.Name = "_prix_unit_3"
		Me._prix_unit_3.ReadOnly = True
		Me._prix_unit_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._prix_unit_3.Size = New System.Drawing.Size(44, 20)
		Me._prix_unit_3.TabIndex = 46
		Me._prix_unit_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._prix_unit_2.AcceptsReturn = True
		Me._prix_unit_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._prix_unit_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._prix_unit_2.ForeColor = System.Drawing.Color.Black
		Me.prix_unit.SetIndex(Me._prix_unit_2, CType(2, Short))
		Me._prix_unit_2.Location = New System.Drawing.Point(403, 126)
		Me._prix_unit_2.MaxLength = 0
		Me._prix_unit_2.Name = "_prix_unit_2"
		Me._prix_unit_2.ReadOnly = True
		Me._prix_unit_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._prix_unit_2.Size = New System.Drawing.Size(44, 20)
		Me._prix_unit_2.TabIndex = 45
		Me._prix_unit_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._prix_unit_1.AcceptsReturn = True
		Me._prix_unit_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._prix_unit_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._prix_unit_1.ForeColor = System.Drawing.Color.Black
		Me.prix_unit.SetIndex(Me._prix_unit_1, CType(1, Short))
		Me._prix_unit_1.Location = New System.Drawing.Point(403, 90)
		Me._prix_unit_1.MaxLength = 0
		Me._prix_unit_1.Name = "_prix_unit_1"
		Me._prix_unit_1.ReadOnly = True
		Me._prix_unit_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._prix_unit_1.Size = New System.Drawing.Size(44, 20)
		Me._prix_unit_1.TabIndex = 44
		Me._prix_unit_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._prix_unit_9.AcceptsReturn = True
		Me._prix_unit_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._prix_unit_9.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._prix_unit_9.ForeColor = System.Drawing.Color.Black
		Me.prix_unit.SetIndex(Me._prix_unit_9, CType(9, Short))
		Me._prix_unit_9.Location = New System.Drawing.Point(403, 328)
		Me._prix_unit_9.MaxLength = 0
		Me._prix_unit_9.Name = "_prix_unit_9"
		Me._prix_unit_9.ReadOnly = True
		Me._prix_unit_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._prix_unit_9.Size = New System.Drawing.Size(44, 20)
		Me._prix_unit_9.TabIndex = 43
		Me._prix_unit_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._prix_unit_8.AcceptsReturn = True
		Me._prix_unit_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._prix_unit_8.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._prix_unit_8.ForeColor = System.Drawing.Color.Black
		Me.prix_unit.SetIndex(Me._prix_unit_8, CType(8, Short))
		Me._prix_unit_8.Location = New System.Drawing.Point(403, 301)
		Me._prix_unit_8.MaxLength = 0
		Me._prix_unit_8.Name = "_prix_unit_8"
		Me._prix_unit_8.ReadOnly = True
		Me._prix_unit_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._prix_unit_8.Size = New System.Drawing.Size(44, 20)
		Me._prix_unit_8.TabIndex = 42
		Me._prix_unit_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._prix_unit_7.AcceptsReturn = True
		Me._prix_unit_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._prix_unit_7.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._prix_unit_7.ForeColor = System.Drawing.Color.Black
		Me.prix_unit.SetIndex(Me._prix_unit_7, CType(7, Short))
		Me._prix_unit_7.Location = New System.Drawing.Point(403, 274)
		Me._prix_unit_7.MaxLength = 0
		Me._prix_unit_7.Name = "_prix_unit_7"
		Me._prix_unit_7.ReadOnly = True
		Me._prix_unit_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._prix_unit_7.Size = New System.Drawing.Size(44, 20)
		Me._prix_unit_7.TabIndex = 41
		Me._prix_unit_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._prix_unit_6.AcceptsReturn = True
		Me._prix_unit_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._prix_unit_6.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._prix_unit_6.ForeColor = System.Drawing.Color.Black
		Me.prix_unit.SetIndex(Me._prix_unit_6, CType(6, Short))
		Me._prix_unit_6.Location = New System.Drawing.Point(403, 248)
		Me._prix_unit_6.MaxLength = 0
		Me._prix_unit_6.Name = "_prix_unit_6"
		Me._prix_unit_6.ReadOnly = True
		Me._prix_unit_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._prix_unit_6.Size = New System.Drawing.Size(44, 20)
		Me._prix_unit_6.TabIndex = 40
		Me._prix_unit_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._prix_unit_11.AcceptsReturn = True
		Me._prix_unit_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._prix_unit_11.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._prix_unit_11.ForeColor = System.Drawing.Color.Black
		Me.prix_unit.SetIndex(Me._prix_unit_11, CType(11, Short))
		Me._prix_unit_11.Location = New System.Drawing.Point(403, 366)
		Me._prix_unit_11.MaxLength = 0
		Me._prix_unit_11.Name = "_prix_unit_11"
		Me._prix_unit_11.ReadOnly = True
		Me._prix_unit_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._prix_unit_11.Size = New System.Drawing.Size(44, 20)
		Me._prix_unit_11.TabIndex = 39
		Me._prix_unit_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me.SSFrame4.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame4.Controls.Add(Me.Bt100pAMC)
		Me.SSFrame4.Controls.Add(Me._montant_depassement_13)
		Me.SSFrame4.Controls.Add(Me._montant_rmbt_amo_13)
		Me.SSFrame4.Controls.Add(Me._montant_rmbt_amc_13)
		Me.SSFrame4.Controls.Add(Me._x_0)
		Me.SSFrame4.Controls.Add(Me._x_1)
		Me.SSFrame4.Controls.Add(Me._x_2)
		Me.SSFrame4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.SSFrame4.Location = New System.Drawing.Point(12, 384)
		Me.SSFrame4.Name = "SSFrame4"
		Me.SSFrame4.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame4.Size = New System.Drawing.Size(589, 40)
		Me.SSFrame4.TabIndex = 52
		Me.SSFrame4.TabStop = False
		Me.SSFrame4.Text = "Récapitulatif"
		Me.Bt100pAMC.BackColor = System.Drawing.SystemColors.Control
		Me.Bt100pAMC.Cursor = System.Windows.Forms.Cursors.Default
		Me.Bt100pAMC.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Bt100pAMC.Location = New System.Drawing.Point(366, 14)
		Me.Bt100pAMC.Name = "Bt100pAMC"
		Me.Bt100pAMC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Bt100pAMC.Size = New System.Drawing.Size(41, 21)
		Me.Bt100pAMC.TabIndex = 261
		Me.Bt100pAMC.Text = "100%"
		Me.Bt100pAMC.UseVisualStyleBackColor = False
		Me.Bt100pAMC.Visible = False
		Me._montant_depassement_13.AcceptsReturn = True
		Me._montant_depassement_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_depassement_13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_depassement_13.ForeColor = System.Drawing.Color.Black
		Me.montant_depassement.SetIndex(Me._montant_depassement_13, CType(13, Short))
		Me._montant_depassement_13.Location = New System.Drawing.Point(514, 15)
		Me._montant_depassement_13.MaxLength = 0
		Me._montant_depassement_13.Name = "_montant_depassement_13"
		Me._montant_depassement_13.ReadOnly = True
		Me._montant_depassement_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_depassement_13.Size = New System.Drawing.Size(44, 20)
		Me._montant_depassement_13.TabIndex = 55
		Me._montant_depassement_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_rmbt_amo_13.AcceptsReturn = True
		Me._montant_rmbt_amo_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_rmbt_amo_13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_rmbt_amo_13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_13, CType(13, Short))
		Me._montant_rmbt_amo_13.Location = New System.Drawing.Point(130, 15)
		Me._montant_rmbt_amo_13.MaxLength = 0
		Me._montant_rmbt_amo_13.Name = "_montant_rmbt_amo_13"
		Me._montant_rmbt_amo_13.ReadOnly = True
		Me._montant_rmbt_amo_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_rmbt_amo_13.Size = New System.Drawing.Size(44, 20)
		Me._montant_rmbt_amo_13.TabIndex = 54
		Me._montant_rmbt_amo_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._montant_rmbt_amc_13.AcceptsReturn = True
		Me._montant_rmbt_amc_13.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
		Me._montant_rmbt_amc_13.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._montant_rmbt_amc_13.ForeColor = System.Drawing.Color.Black
		Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_13, CType(13, Short))
		Me._montant_rmbt_amc_13.Location = New System.Drawing.Point(316, 14)
		Me._montant_rmbt_amc_13.MaxLength = 0
		Me._montant_rmbt_amc_13.Name = "_montant_rmbt_amc_13"
		Me._montant_rmbt_amc_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._montant_rmbt_amc_13.Size = New System.Drawing.Size(44, 20)
		Me._montant_rmbt_amc_13.TabIndex = 53
		Me._montant_rmbt_amc_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		Me._x_0.AutoSize = True
		Me._x_0.BackColor = System.Drawing.SystemColors.Control
		Me._x_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.x.SetIndex(Me._x_0, CType(0, Short))
		Me._x_0.Location = New System.Drawing.Point(180, 18)
		Me._x_0.Name = "_x_0"
		Me._x_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_0.Size = New System.Drawing.Size(132, 13)
		Me._x_0.TabIndex = 58
		Me._x_0.Text = "Remboursement mutuelle :"
		Me._x_1.AutoSize = True
		Me._x_1.BackColor = System.Drawing.SystemColors.Control
		Me._x_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.x.SetIndex(Me._x_1, CType(1, Short))
		Me._x_1.Location = New System.Drawing.Point(410, 17)
		Me._x_1.Name = "_x_1"
		Me._x_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_1.Size = New System.Drawing.Size(99, 13)
		Me._x_1.TabIndex = 57
		Me._x_1.Text = "Non remboursable :"
		Me._x_2.AutoSize = True
		Me._x_2.BackColor = System.Drawing.SystemColors.Control
		Me._x_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.x.SetIndex(Me._x_2, CType(2, Short))
		Me._x_2.Location = New System.Drawing.Point(18, 17)
		Me._x_2.Name = "_x_2"
		Me._x_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_2.Size = New System.Drawing.Size(113, 13)
		Me._x_2.TabIndex = 56
		Me._x_2.Text = "Remboursement S.S. :"
		Me.b_tarif_ss.BackColor = System.Drawing.SystemColors.Control
		Me.b_tarif_ss.Cursor = System.Windows.Forms.Cursors.Default
		Me.b_tarif_ss.ForeColor = System.Drawing.SystemColors.ControlText
		Me.b_tarif_ss.Location = New System.Drawing.Point(640, 397)
		Me.b_tarif_ss.Name = "b_tarif_ss"
		Me.b_tarif_ss.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.b_tarif_ss.Size = New System.Drawing.Size(85, 21)
		Me.b_tarif_ss.TabIndex = 136
		Me.b_tarif_ss.Text = "Tarif SS"
		Me.b_tarif_ss.UseVisualStyleBackColor = False
		Me._bparamformule_0.BackColor = System.Drawing.SystemColors.Control
		Me._bparamformule_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._bparamformule_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bparamformule.SetIndex(Me._bparamformule_0, CType(0, Short))
		Me._bparamformule_0.Location = New System.Drawing.Point(712, 40)
		Me._bparamformule_0.Name = "_bparamformule_0"
		Me._bparamformule_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._bparamformule_0.Size = New System.Drawing.Size(29, 13)
		Me._bparamformule_0.TabIndex = 189
		Me._bparamformule_0.Text = "---"
		Me._bparamformule_0.UseVisualStyleBackColor = False
		Me._bparamformule_1.BackColor = System.Drawing.SystemColors.Control
		Me._bparamformule_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._bparamformule_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bparamformule.SetIndex(Me._bparamformule_1, CType(1, Short))
		Me._bparamformule_1.Location = New System.Drawing.Point(712, 92)
		Me._bparamformule_1.Name = "_bparamformule_1"
		Me._bparamformule_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._bparamformule_1.Size = New System.Drawing.Size(29, 13)
		Me._bparamformule_1.TabIndex = 190
		Me._bparamformule_1.Text = "---"
		Me._bparamformule_1.UseVisualStyleBackColor = False
		Me._bparamformule_2.BackColor = System.Drawing.SystemColors.Control
		Me._bparamformule_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._bparamformule_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bparamformule.SetIndex(Me._bparamformule_2, CType(2, Short))
		Me._bparamformule_2.Location = New System.Drawing.Point(712, 124)
		Me._bparamformule_2.Name = "_bparamformule_2"
		Me._bparamformule_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._bparamformule_2.Size = New System.Drawing.Size(29, 13)
		Me._bparamformule_2.TabIndex = 191
		Me._bparamformule_2.Text = "---"
		Me._bparamformule_2.UseVisualStyleBackColor = False
		Me._bparamformule_3.BackColor = System.Drawing.SystemColors.Control
		Me._bparamformule_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._bparamformule_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bparamformule.SetIndex(Me._bparamformule_3, CType(3, Short))
		Me._bparamformule_3.Location = New System.Drawing.Point(712, 160)
		Me._bparamformule_3.Name = "_bparamformule_3"
		Me._bparamformule_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._bparamformule_3.Size = New System.Drawing.Size(29, 13)
		Me._bparamformule_3.TabIndex = 192
		Me._bparamformule_3.Text = "---"
		Me._bparamformule_3.UseVisualStyleBackColor = False
		Me._bparamformule_4.BackColor = System.Drawing.SystemColors.Control
		Me._bparamformule_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._bparamformule_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bparamformule.SetIndex(Me._bparamformule_4, CType(4, Short))
		Me._bparamformule_4.Location = New System.Drawing.Point(712, 192)
		Me._bparamformule_4.Name = "_bparamformule_4"
		Me._bparamformule_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._bparamformule_4.Size = New System.Drawing.Size(29, 13)
		Me._bparamformule_4.TabIndex = 193
		Me._bparamformule_4.Text = "---"
		Me._bparamformule_4.UseVisualStyleBackColor = False
		Me._bparamformule_5.BackColor = System.Drawing.SystemColors.Control
		Me._bparamformule_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._bparamformule_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bparamformule.SetIndex(Me._bparamformule_5, CType(5, Short))
		Me._bparamformule_5.Location = New System.Drawing.Point(712, 224)
		Me._bparamformule_5.Name = "_bparamformule_5"
		Me._bparamformule_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._bparamformule_5.Size = New System.Drawing.Size(29, 13)
		Me._bparamformule_5.TabIndex = 194
		Me._bparamformule_5.Text = "---"
		Me._bparamformule_5.UseVisualStyleBackColor = False
		Me._bparamformule_6.BackColor = System.Drawing.SystemColors.Control
		Me._bparamformule_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._bparamformule_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bparamformule.SetIndex(Me._bparamformule_6, CType(6, Short))
		Me._bparamformule_6.Location = New System.Drawing.Point(712, 254)
		Me._bparamformule_6.Name = "_bparamformule_6"
		Me._bparamformule_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._bparamformule_6.Size = New System.Drawing.Size(29, 13)
		Me._bparamformule_6.TabIndex = 225
		Me._bparamformule_6.Text = "---"
		Me._bparamformule_6.UseVisualStyleBackColor = False
		Me._bparamformule_7.BackColor = System.Drawing.SystemColors.Control
		Me._bparamformule_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._bparamformule_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bparamformule.SetIndex(Me._bparamformule_7, CType(7, Short))
		Me._bparamformule_7.Location = New System.Drawing.Point(712, 279)
		Me._bparamformule_7.Name = "_bparamformule_7"
		Me._bparamformule_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._bparamformule_7.Size = New System.Drawing.Size(29, 13)
		Me._bparamformule_7.TabIndex = 227
		Me._bparamformule_7.Text = "---"
		Me._bparamformule_7.UseVisualStyleBackColor = False
		Me._bparamformule_8.BackColor = System.Drawing.SystemColors.Control
		Me._bparamformule_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._bparamformule_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bparamformule.SetIndex(Me._bparamformule_8, CType(8, Short))
		Me._bparamformule_8.Location = New System.Drawing.Point(712, 307)
		Me._bparamformule_8.Name = "_bparamformule_8"
		Me._bparamformule_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._bparamformule_8.Size = New System.Drawing.Size(29, 13)
		Me._bparamformule_8.TabIndex = 229
		Me._bparamformule_8.Text = "---"
		Me._bparamformule_8.UseVisualStyleBackColor = False
		Me._bparamformule_9.BackColor = System.Drawing.SystemColors.Control
		Me._bparamformule_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._bparamformule_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bparamformule.SetIndex(Me._bparamformule_9, CType(9, Short))
		Me._bparamformule_9.Location = New System.Drawing.Point(712, 334)
		Me._bparamformule_9.Name = "_bparamformule_9"
		Me._bparamformule_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._bparamformule_9.Size = New System.Drawing.Size(29, 13)
		Me._bparamformule_9.TabIndex = 231
		Me._bparamformule_9.Text = "---"
		Me._bparamformule_9.UseVisualStyleBackColor = False
		Me.Label15.AutoSize = True
		Me.Label15.BackColor = System.Drawing.SystemColors.Control
		Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label15.Location = New System.Drawing.Point(584, 16)
		Me.Label15.Name = "Label15"
		Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label15.Size = New System.Drawing.Size(32, 13)
		Me.Label15.TabIndex = 259
		Me.Label15.Text = "Prév."
		Me.Label14.AutoSize = True
		Me.Label14.BackColor = System.Drawing.SystemColors.Control
		Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label14.Location = New System.Drawing.Point(208, 16)
		Me.Label14.Name = "Label14"
		Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label14.Size = New System.Drawing.Size(31, 13)
		Me.Label14.TabIndex = 252
		Me.Label14.Text = "Taux"
		Me.Labqualif.AutoSize = True
		Me.Labqualif.BackColor = System.Drawing.SystemColors.Control
		Me.Labqualif.Cursor = System.Windows.Forms.Cursors.Default
		Me.Labqualif.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Labqualif.Location = New System.Drawing.Point(616, 16)
		Me.Labqualif.Name = "Labqualif"
		Me.Labqualif.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Labqualif.Size = New System.Drawing.Size(37, 13)
		Me.Labqualif.TabIndex = 217
		Me.Labqualif.Text = "Qualif."
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(664, 16)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(70, 13)
		Me.Label2.TabIndex = 195
		Me.Label2.Text = "Formule AMC"
		Me.Label12.AutoSize = True
		Me.Label12.BackColor = System.Drawing.SystemColors.Control
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(472, 16)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(91, 13)
		Me.Label12.TabIndex = 146
		Me.Label12.Text = " Motif exonération"
		Me.Label11.AutoSize = True
		Me.Label11.BackColor = System.Drawing.SystemColors.Control
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(416, 16)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(24, 13)
		Me.Label11.TabIndex = 145
		Me.Label11.Text = "Prix"
		Me.Label10.AutoSize = True
		Me.Label10.BackColor = System.Drawing.SystemColors.Control
		Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label10.Location = New System.Drawing.Point(352, 16)
		Me.Label10.Name = "Label10"
		Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label10.Size = New System.Drawing.Size(53, 13)
		Me.Label10.TabIndex = 144
		Me.Label10.Text = "Non rmbt."
		Me.Label9.AutoSize = True
		Me.Label9.BackColor = System.Drawing.SystemColors.Control
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(304, 16)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(30, 13)
		Me.Label9.TabIndex = 143
		Me.Label9.Text = "AMC"
		Me.Label8.AutoSize = True
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(240, 16)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(55, 13)
		Me.Label8.TabIndex = 142
		Me.Label8.Text = "Rmbt.S.S."
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(154, 16)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(51, 13)
		Me.Label7.TabIndex = 141
		Me.Label7.Text = "Tarif S.S."
		Me.Label6.AutoSize = True
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(117, 16)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(30, 13)
		Me.Label6.TabIndex = 140
		Me.Label6.Text = "Hon."
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(67, 16)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(35, 13)
		Me.Label5.TabIndex = 139
		Me.Label5.Text = "Coeff."
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(8, 16)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(34, 13)
		Me.Label4.TabIndex = 138
		Me.Label4.Text = "Lettre"
		Me._x_4.AutoSize = True
		Me._x_4.BackColor = System.Drawing.SystemColors.Control
		Me._x_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.x.SetIndex(Me._x_4, CType(4, Short))
		Me._x_4.Location = New System.Drawing.Point(64, 368)
		Me._x_4.Name = "_x_4"
		Me._x_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_4.Size = New System.Drawing.Size(37, 13)
		Me._x_4.TabIndex = 137
		Me._x_4.Text = "Total :"
		Me._ss_fse_TabPage1.Controls.Add(Me.SSFrame7)
		Me._ss_fse_TabPage1.Location = New System.Drawing.Point(4, 22)
		Me._ss_fse_TabPage1.Name = "_ss_fse_TabPage1"
		Me._ss_fse_TabPage1.Size = New System.Drawing.Size(753, 439)
		Me._ss_fse_TabPage1.TabIndex = 1
		Me._ss_fse_TabPage1.Text = "Paramétrage de la FSE"
		Me.SSFrame7.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame7.Controls.Add(Me.cprevc)
		Me.SSFrame7.Controls.Add(Me.preventioncommune)
		Me.SSFrame7.Controls.Add(Me.remarque)
		Me.SSFrame7.Controls.Add(Me._SSFrame1_1)
		Me.SSFrame7.Controls.Add(Me.SSFrame5)
		Me.SSFrame7.Controls.Add(Me.SSFrame2)
		Me.SSFrame7.Controls.Add(Me.SSFrame6)
		Me.SSFrame7.Controls.Add(Me.ss_recap)
		Me.SSFrame7.Controls.Add(Me.sappareil)
		Me.SSFrame7.Controls.Add(Me.SS_entente)
		Me.SSFrame7.Controls.Add(Me.SSFrame3)
		Me.SSFrame7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.SSFrame7.Location = New System.Drawing.Point(3, 3)
		Me.SSFrame7.Name = "SSFrame7"
		Me.SSFrame7.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame7.Size = New System.Drawing.Size(745, 433)
		Me.SSFrame7.TabIndex = 3
		Me.SSFrame7.TabStop = False
		Me.cprevc.AcceptsReturn = True
		Me.cprevc.BackColor = System.Drawing.SystemColors.Window
		Me.cprevc.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.cprevc.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cprevc.Location = New System.Drawing.Point(709, 404)
		Me.cprevc.MaxLength = 2
		Me.cprevc.Name = "cprevc"
		Me.cprevc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cprevc.Size = New System.Drawing.Size(33, 20)
		Me.cprevc.TabIndex = 205
		Me.remarque.AcceptsReturn = True
		Me.remarque.BackColor = System.Drawing.SystemColors.Window
		Me.remarque.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.remarque.ForeColor = System.Drawing.SystemColors.WindowText
		Me.remarque.Location = New System.Drawing.Point(16, 336)
		Me.remarque.MaxLength = 0
		Me.remarque.Multiline = True
		Me.remarque.Name = "remarque"
		Me.remarque.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.remarque.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.remarque.Size = New System.Drawing.Size(476, 93)
		Me.remarque.TabIndex = 203
		Me.remarque.Visible = False
		Me._SSFrame1_1.BackColor = System.Drawing.SystemColors.Control
		Me._SSFrame1_1.Controls.Add(Me.btForcageMaternite)
		Me._SSFrame1_1.Controls.Add(Me.lblPec)
		Me._SSFrame1_1.Controls.Add(Me.mtPec)
		Me._SSFrame1_1.Controls.Add(Me._nature_smg)
		Me._SSFrame1_1.Controls.Add(Me.CasParticuliersBt)
		Me._SSFrame1_1.Controls.Add(Me.tnbjour2)
		Me._SSFrame1_1.Controls.Add(Me._ddate_1)
		Me._SSFrame1_1.Controls.Add(Me._ddate_0)
		Me._SSFrame1_1.Controls.Add(Me.accident_droit)
		Me._SSFrame1_1.Controls.Add(Me._nature_2)
		Me._SSFrame1_1.Controls.Add(Me._nature_1)
		Me._SSFrame1_1.Controls.Add(Me._nature_0)
		Me._SSFrame1_1.Controls.Add(Me._nature_3)
		Me._SSFrame1_1.Controls.Add(Me.force_droits)
		Me._SSFrame1_1.Controls.Add(Me.lab_jour2)
		Me._SSFrame1_1.Controls.Add(Me._l_0)
		Me._SSFrame1_1.Controls.Add(Me._l_1)
		Me._SSFrame1_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.SSFrame1.SetIndex(Me._SSFrame1_1, CType(1, Short))
		Me._SSFrame1_1.Location = New System.Drawing.Point(3, 12)
		Me._SSFrame1_1.Name = "_SSFrame1_1"
		Me._SSFrame1_1.Padding = New System.Windows.Forms.Padding(0)
		Me._SSFrame1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._SSFrame1_1.Size = New System.Drawing.Size(728, 80)
		Me._SSFrame1_1.TabIndex = 4
		Me._SSFrame1_1.TabStop = False
		Me._SSFrame1_1.Text = "Nature d'assurance"
		Me.btForcageMaternite.Location = New System.Drawing.Point(466, 41)
		Me.btForcageMaternite.Name = "btForcageMaternite"
		Me.btForcageMaternite.Size = New System.Drawing.Size(17, 23)
		Me.btForcageMaternite.TabIndex = 270
		Me.btForcageMaternite.Text = "F"
		Me.btForcageMaternite.UseVisualStyleBackColor = True
		Me.btForcageMaternite.Visible = False
		Me.lblPec.AutoSize = True
		Me.lblPec.BackColor = System.Drawing.SystemColors.Control
		Me.lblPec.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblPec.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblPec.Location = New System.Drawing.Point(510, 2)
		Me.lblPec.Name = "lblPec"
		Me.lblPec.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblPec.Size = New System.Drawing.Size(148, 13)
		Me.lblPec.TabIndex = 269
		Me.lblPec.Text = "Montant de Prise en Charge : "
		Me.lblPec.Visible = False
		Me.mtPec.AcceptsReturn = True
		Me.mtPec.BackColor = System.Drawing.SystemColors.Window
		Me.mtPec.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.mtPec.ForeColor = System.Drawing.SystemColors.WindowText
		Me.mtPec.Location = New System.Drawing.Point(548, 21)
		Me.mtPec.MaxLength = 0
		Me.mtPec.Name = "mtPec"
		Me.mtPec.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.mtPec.Size = New System.Drawing.Size(65, 20)
		Me.mtPec.TabIndex = 268
		Me.mtPec.Visible = False
		Me._nature_smg.BackColor = System.Drawing.SystemColors.Control
		Me._nature_smg.Cursor = System.Windows.Forms.Cursors.Default
		Me._nature_smg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.nature.SetIndex(Me._nature_smg, CType(4, Short))
		Me._nature_smg.Location = New System.Drawing.Point(391, 18)
		Me._nature_smg.Name = "_nature_smg"
		Me._nature_smg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nature_smg.Size = New System.Drawing.Size(139, 15)
		Me._nature_smg.TabIndex = 267
		Me._nature_smg.TabStop = True
		Me._nature_smg.Text = "Soins Médicaux Gratuits"
		Me._nature_smg.UseVisualStyleBackColor = False
		Me.CasParticuliersBt.Location = New System.Drawing.Point(664, 18)
		Me.CasParticuliersBt.Name = "CasParticuliersBt"
		Me.CasParticuliersBt.Size = New System.Drawing.Size(31, 23)
		Me.CasParticuliersBt.TabIndex = 266
		Me.CasParticuliersBt.Text = "..."
		Me.CasParticuliersBt.UseVisualStyleBackColor = True
		Me.tnbjour2.AcceptsReturn = True
		Me.tnbjour2.BackColor = System.Drawing.SystemColors.Window
		Me.tnbjour2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tnbjour2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.tnbjour2.Location = New System.Drawing.Point(664, 48)
		Me.tnbjour2.MaxLength = 0
		Me.tnbjour2.Name = "tnbjour2"
		Me.tnbjour2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tnbjour2.Size = New System.Drawing.Size(31, 20)
		Me.tnbjour2.TabIndex = 264
		Me._ddate_1.AcceptsReturn = True
		Me._ddate_1.BackColor = System.Drawing.SystemColors.Window
		Me._ddate_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._ddate_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ddate.SetIndex(Me._ddate_1, CType(1, Short))
		Me._ddate_1.Location = New System.Drawing.Point(361, 43)
		Me._ddate_1.MaxLength = 0
		Me._ddate_1.Name = "_ddate_1"
		Me._ddate_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ddate_1.Size = New System.Drawing.Size(103, 20)
		Me._ddate_1.TabIndex = 6
		Me._ddate_0.AcceptsReturn = True
		Me._ddate_0.BackColor = System.Drawing.SystemColors.Window
		Me._ddate_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._ddate_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ddate.SetIndex(Me._ddate_0, CType(0, Short))
		Me._ddate_0.Location = New System.Drawing.Point(361, 43)
		Me._ddate_0.MaxLength = 0
		Me._ddate_0.Name = "_ddate_0"
		Me._ddate_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ddate_0.Size = New System.Drawing.Size(103, 20)
		Me._ddate_0.TabIndex = 5
		Me.accident_droit.BackColor = System.Drawing.SystemColors.Control
		Me.accident_droit.Cursor = System.Windows.Forms.Cursors.Default
		Me.accident_droit.ForeColor = System.Drawing.SystemColors.ControlText
		Me.accident_droit.Location = New System.Drawing.Point(25, 44)
		Me.accident_droit.Name = "accident_droit"
		Me.accident_droit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.accident_droit.Size = New System.Drawing.Size(106, 19)
		Me.accident_droit.TabIndex = 7
		Me.accident_droit.Text = "Accident de droit commun"
		Me.accident_droit.UseVisualStyleBackColor = False
		Me._nature_2.BackColor = System.Drawing.SystemColors.Control
		Me._nature_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._nature_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.nature.SetIndex(Me._nature_2, CType(2, Short))
		Me._nature_2.Location = New System.Drawing.Point(180, 18)
		Me._nature_2.Name = "_nature_2"
		Me._nature_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._nature_2.Size = New System.Drawing.Size(120, 15)
		Me._nature_2.TabIndex = 8
		Me._nature_2.TabStop = True
		Me._nature_2.Text = "Accident du travail"
		Me._nature_2.UseVisualStyleBackColor = False
	End Sub
#End Region
End Class
