Partial Class frmnomenclature
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me._Line1_8 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._Line1_9 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer
        Me._Line1_4 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._Line1_5 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._Line1_7 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me._Line1_6 = New Microsoft.VisualBasic.PowerPacks.LineShape
        Me.tout_ = New System.Windows.Forms.GroupBox
        Me.TtexteActe = New System.Windows.Forms.TextBox
        Me._zz_1 = New System.Windows.Forms.GroupBox
        Me.remarque = New System.Windows.Forms.Label
        Me._montant_rmbt_amo_12 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amc_12 = New System.Windows.Forms.TextBox
        Me.Cnom = New System.Windows.Forms.ComboBox
        Me._zz_5 = New System.Windows.Forms.GroupBox
        Me._montant_depassement_7 = New System.Windows.Forms.TextBox
        Me._montant_amo_9 = New System.Windows.Forms.TextBox
        Me._montant_9 = New System.Windows.Forms.TextBox
        Me._nb_km_2 = New System.Windows.Forms.TextBox
        Me._cidk_2 = New System.Windows.Forms.ComboBox
        Me._montant_depassement_9 = New System.Windows.Forms.TextBox
        Me._montant_amo_8 = New System.Windows.Forms.TextBox
        Me._montant_8 = New System.Windows.Forms.TextBox
        Me._nb_km_1 = New System.Windows.Forms.TextBox
        Me._cidk_1 = New System.Windows.Forms.ComboBox
        Me._montant_depassement_8 = New System.Windows.Forms.TextBox
        Me._montant_depassement_6 = New System.Windows.Forms.TextBox
        Me.cidf = New System.Windows.Forms.ComboBox
        Me._cidk_0 = New System.Windows.Forms.ComboBox
        Me._nb_km_0 = New System.Windows.Forms.TextBox
        Me._montant_6 = New System.Windows.Forms.TextBox
        Me._montant_amo_6 = New System.Windows.Forms.TextBox
        Me._montant_7 = New System.Windows.Forms.TextBox
        Me._montant_amo_7 = New System.Windows.Forms.TextBox
        Me._montant_depassement_10 = New System.Windows.Forms.TextBox
        Me.Ccomplement = New System.Windows.Forms.ComboBox
        Me._montant_10 = New System.Windows.Forms.TextBox
        Me._montant_amo_10 = New System.Windows.Forms.TextBox
        Me._montant_amo_5 = New System.Windows.Forms.TextBox
        Me._montant_5 = New System.Windows.Forms.TextBox
        Me._coeff_5 = New System.Windows.Forms.TextBox
        Me._Cprestation_5 = New System.Windows.Forms.ComboBox
        Me._montant_depassement_5 = New System.Windows.Forms.TextBox
        Me._montant_depassement_11 = New System.Windows.Forms.TextBox
        Me._montant_depassement_4 = New System.Windows.Forms.TextBox
        Me._montant_depassement_3 = New System.Windows.Forms.TextBox
        Me._montant_depassement_2 = New System.Windows.Forms.TextBox
        Me._montant_depassement_1 = New System.Windows.Forms.TextBox
        Me._montant_depassement_0 = New System.Windows.Forms.TextBox
        Me._Cprestation_1 = New System.Windows.Forms.ComboBox
        Me._coeff_1 = New System.Windows.Forms.TextBox
        Me._Cprestation_2 = New System.Windows.Forms.ComboBox
        Me._coeff_2 = New System.Windows.Forms.TextBox
        Me._Cprestation_3 = New System.Windows.Forms.ComboBox
        Me._coeff_3 = New System.Windows.Forms.TextBox
        Me._Cprestation_4 = New System.Windows.Forms.ComboBox
        Me._coeff_4 = New System.Windows.Forms.TextBox
        Me._Cprestation_0 = New System.Windows.Forms.ComboBox
        Me._coeff_0 = New System.Windows.Forms.TextBox
        Me._montant_0 = New System.Windows.Forms.TextBox
        Me._montant_amo_0 = New System.Windows.Forms.TextBox
        Me._montant_1 = New System.Windows.Forms.TextBox
        Me._montant_amo_1 = New System.Windows.Forms.TextBox
        Me._montant_2 = New System.Windows.Forms.TextBox
        Me._montant_amo_2 = New System.Windows.Forms.TextBox
        Me._montant_3 = New System.Windows.Forms.TextBox
        Me._montant_amo_3 = New System.Windows.Forms.TextBox
        Me._montant_4 = New System.Windows.Forms.TextBox
        Me._montant_amo_4 = New System.Windows.Forms.TextBox
        Me._montant_11 = New System.Windows.Forms.TextBox
        Me._montant_amo_11 = New System.Windows.Forms.TextBox
        Me._Label2_5 = New System.Windows.Forms.Label
        Me._Label2_4 = New System.Windows.Forms.Label
        Me._Label2_3 = New System.Windows.Forms.Label
        Me._Label2_2 = New System.Windows.Forms.Label
        Me._Label2_1 = New System.Windows.Forms.Label
        Me._LabNum_7 = New System.Windows.Forms.Label
        Me._LabNum_6 = New System.Windows.Forms.Label
        Me._LabNum_5 = New System.Windows.Forms.Label
        Me._LabNum_4 = New System.Windows.Forms.Label
        Me._LabNum_3 = New System.Windows.Forms.Label
        Me._LabNum_2 = New System.Windows.Forms.Label
        Me._LabNum_1 = New System.Windows.Forms.Label
        Me._LabNum_0 = New System.Windows.Forms.Label
        Me._x_4 = New System.Windows.Forms.Label
        Me._zz_0 = New System.Windows.Forms.GroupBox
        Me.nomenclature_defaut = New System.Windows.Forms.TextBox
        Me.modif_nomenclature = New System.Windows.Forms.Button
        Me.SSFrame1 = New System.Windows.Forms.GroupBox
        Me.cqualificatif = New System.Windows.Forms.ComboBox
        Me.SSFrame2 = New System.Windows.Forms.GroupBox
        Me.maj_tarif = New System.Windows.Forms.Button
        Me.b_tarif_ss = New System.Windows.Forms.Button
        Me._montant_rmbt_amo_10 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amc_10 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amo_6 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amc_6 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amo_5 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amc_5 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amo_4 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amc_4 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amo_3 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amc_3 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amo_2 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amc_2 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amo_1 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amc_1 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amo_9 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amc_9 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amo_0 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amc_0 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amc_7 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amo_7 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amc_8 = New System.Windows.Forms.TextBox
        Me._montant_rmbt_amo_8 = New System.Windows.Forms.TextBox
        Me._montant_depassement_12 = New System.Windows.Forms.TextBox
        Me._montant_amo_12 = New System.Windows.Forms.TextBox
        Me.modifie = New System.Windows.Forms.Button
        Me.enregistre = New System.Windows.Forms.Button
        Me.ajoute = New System.Windows.Forms.Button
        Me.efface = New System.Windows.Forms.Button
        Me.annule = New System.Windows.Forms.Button
        Me.ok = New System.Windows.Forms.Button
        Me.btn_print = New System.Windows.Forms.Button
        Me.LabNum = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.coeff = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.montant = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.montant_amo = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.montant_depassement = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.montant_rmbt_amc = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.montant_rmbt_amo = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.nb_km = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.x = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.zz = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.tout_.SuspendLayout()
        Me._zz_1.SuspendLayout()
        Me._zz_5.SuspendLayout()
        Me._zz_0.SuspendLayout()
        Me.SSFrame1.SuspendLayout()
        Me.SSFrame2.SuspendLayout()
        CType(Me.LabNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.coeff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.montant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.montant_amo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.montant_depassement, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.montant_rmbt_amc, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.montant_rmbt_amo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.nb_km, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.x, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.zz, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShapeContainer2
        '
        Me.ShapeContainer2.Location = New System.Drawing.Point(0, 13)
        Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer2.Name = "ShapeContainer2"
        Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me._Line1_8, Me._Line1_9})
        Me.ShapeContainer2.Size = New System.Drawing.Size(395, 409)
        Me.ShapeContainer2.TabIndex = 115
        Me.ShapeContainer2.TabStop = False
        '
        '_Line1_8
        '
        Me._Line1_8.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Line1_8.BorderWidth = 2
        Me._Line1_8.Name = "_Line1_8"
        Me._Line1_8.X1 = 162
        Me._Line1_8.X2 = 376
        Me._Line1_8.Y1 = 380
        Me._Line1_8.Y2 = 379
        '
        '_Line1_9
        '
        Me._Line1_9.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Line1_9.BorderWidth = 2
        Me._Line1_9.Name = "_Line1_9"
        Me._Line1_9.X1 = 232
        Me._Line1_9.X2 = 296
        Me._Line1_9.Y1 = 380
        Me._Line1_9.Y2 = 380
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 13)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me._Line1_4, Me._Line1_5, Me._Line1_7, Me._Line1_6})
        Me.ShapeContainer1.Size = New System.Drawing.Size(670, 510)
        Me.ShapeContainer1.TabIndex = 116
        Me.ShapeContainer1.TabStop = False
        '
        '_Line1_4
        '
        Me._Line1_4.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Line1_4.BorderWidth = 2
        Me._Line1_4.Name = "_Line1_4"
        Me._Line1_4.X1 = 491
        Me._Line1_4.X2 = 555
        Me._Line1_4.Y1 = 204
        Me._Line1_4.Y2 = 204
        '
        '_Line1_5
        '
        Me._Line1_5.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Line1_5.BorderWidth = 2
        Me._Line1_5.Name = "_Line1_5"
        Me._Line1_5.X1 = 490
        Me._Line1_5.X2 = 554
        Me._Line1_5.Y1 = 208
        Me._Line1_5.Y2 = 208
        '
        '_Line1_7
        '
        Me._Line1_7.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Line1_7.BorderWidth = 2
        Me._Line1_7.Name = "_Line1_7"
        Me._Line1_7.Visible = False
        Me._Line1_7.X1 = 473
        Me._Line1_7.X2 = 535
        Me._Line1_7.Y1 = 180
        Me._Line1_7.Y2 = 180
        '
        '_Line1_6
        '
        Me._Line1_6.BorderColor = System.Drawing.SystemColors.WindowText
        Me._Line1_6.BorderWidth = 2
        Me._Line1_6.Name = "_Line1_6"
        Me._Line1_6.Visible = False
        Me._Line1_6.X1 = 485
        Me._Line1_6.X2 = 551
        Me._Line1_6.Y1 = 223
        Me._Line1_6.Y2 = 223
        '
        'tout_
        '
        Me.tout_.BackColor = System.Drawing.SystemColors.Control
        Me.tout_.Controls.Add(Me.TtexteActe)
        Me.tout_.Controls.Add(Me._zz_1)
        Me.tout_.Controls.Add(Me._montant_rmbt_amo_12)
        Me.tout_.Controls.Add(Me._montant_rmbt_amc_12)
        Me.tout_.Controls.Add(Me.Cnom)
        Me.tout_.Controls.Add(Me._zz_5)
        Me.tout_.Controls.Add(Me._zz_0)
        Me.tout_.Controls.Add(Me.SSFrame1)
        Me.tout_.Controls.Add(Me.SSFrame2)
        Me.tout_.Controls.Add(Me._montant_rmbt_amo_10)
        Me.tout_.Controls.Add(Me._montant_rmbt_amc_10)
        Me.tout_.Controls.Add(Me._montant_rmbt_amo_6)
        Me.tout_.Controls.Add(Me._montant_rmbt_amc_6)
        Me.tout_.Controls.Add(Me._montant_rmbt_amo_5)
        Me.tout_.Controls.Add(Me._montant_rmbt_amc_5)
        Me.tout_.Controls.Add(Me._montant_rmbt_amo_4)
        Me.tout_.Controls.Add(Me._montant_rmbt_amc_4)
        Me.tout_.Controls.Add(Me._montant_rmbt_amo_3)
        Me.tout_.Controls.Add(Me._montant_rmbt_amc_3)
        Me.tout_.Controls.Add(Me._montant_rmbt_amo_2)
        Me.tout_.Controls.Add(Me._montant_rmbt_amc_2)
        Me.tout_.Controls.Add(Me._montant_rmbt_amo_1)
        Me.tout_.Controls.Add(Me._montant_rmbt_amc_1)
        Me.tout_.Controls.Add(Me._montant_rmbt_amo_9)
        Me.tout_.Controls.Add(Me._montant_rmbt_amc_9)
        Me.tout_.Controls.Add(Me._montant_rmbt_amo_0)
        Me.tout_.Controls.Add(Me._montant_rmbt_amc_0)
        Me.tout_.Controls.Add(Me._montant_rmbt_amc_7)
        Me.tout_.Controls.Add(Me._montant_rmbt_amo_7)
        Me.tout_.Controls.Add(Me._montant_rmbt_amc_8)
        Me.tout_.Controls.Add(Me._montant_rmbt_amo_8)
        Me.tout_.Controls.Add(Me._montant_depassement_12)
        Me.tout_.Controls.Add(Me._montant_amo_12)
        Me.tout_.Controls.Add(Me.ShapeContainer1)
        Me.tout_.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.tout_.Location = New System.Drawing.Point(11, 0)
        Me.tout_.Name = "tout_"
        Me.tout_.Padding = New System.Windows.Forms.Padding(0)
        Me.tout_.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tout_.Size = New System.Drawing.Size(670, 523)
        Me.tout_.TabIndex = 6
        Me.tout_.TabStop = False
        Me.tout_.Text = "Détails de la nomenclature"
        Me.tout_.Visible = False
        '
        'TtexteActe
        '
        Me.TtexteActe.AcceptsReturn = True
        Me.TtexteActe.BackColor = System.Drawing.SystemColors.Window
        Me.TtexteActe.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TtexteActe.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TtexteActe.Location = New System.Drawing.Point(312, 21)
        Me.TtexteActe.MaxLength = 255
        Me.TtexteActe.Name = "TtexteActe"
        Me.TtexteActe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TtexteActe.Size = New System.Drawing.Size(348, 20)
        Me.TtexteActe.TabIndex = 115
        '
        '_zz_1
        '
        Me._zz_1.BackColor = System.Drawing.SystemColors.Control
        Me._zz_1.Controls.Add(Me.remarque)
        Me._zz_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.zz.SetIndex(Me._zz_1, CType(1, Short))
        Me._zz_1.Location = New System.Drawing.Point(408, 98)
        Me._zz_1.Name = "_zz_1"
        Me._zz_1.Padding = New System.Windows.Forms.Padding(0)
        Me._zz_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_1.Size = New System.Drawing.Size(254, 322)
        Me._zz_1.TabIndex = 38
        Me._zz_1.TabStop = False
        Me._zz_1.Text = "Remarques"
        '
        'remarque
        '
        Me.remarque.BackColor = System.Drawing.Color.White
        Me.remarque.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.remarque.Cursor = System.Windows.Forms.Cursors.Default
        Me.remarque.ForeColor = System.Drawing.Color.Red
        Me.remarque.Location = New System.Drawing.Point(8, 16)
        Me.remarque.Name = "remarque"
        Me.remarque.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.remarque.Size = New System.Drawing.Size(236, 297)
        Me.remarque.TabIndex = 39
        '
        '_montant_rmbt_amo_12
        '
        Me._montant_rmbt_amo_12.AcceptsReturn = True
        Me._montant_rmbt_amo_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amo_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amo_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_12, CType(12, Short))
        Me._montant_rmbt_amo_12.Location = New System.Drawing.Point(474, 188)
        Me._montant_rmbt_amo_12.MaxLength = 0
        Me._montant_rmbt_amo_12.Name = "_montant_rmbt_amo_12"
        Me._montant_rmbt_amo_12.ReadOnly = True
        Me._montant_rmbt_amo_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amo_12.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amo_12.TabIndex = 72
        Me._montant_rmbt_amo_12.Text = "Text1"
        Me._montant_rmbt_amo_12.Visible = False
        '
        '_montant_rmbt_amc_12
        '
        Me._montant_rmbt_amc_12.AcceptsReturn = True
        Me._montant_rmbt_amc_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amc_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amc_12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_12, CType(12, Short))
        Me._montant_rmbt_amc_12.Location = New System.Drawing.Point(465, 181)
        Me._montant_rmbt_amc_12.MaxLength = 0
        Me._montant_rmbt_amc_12.Name = "_montant_rmbt_amc_12"
        Me._montant_rmbt_amc_12.ReadOnly = True
        Me._montant_rmbt_amc_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amc_12.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amc_12.TabIndex = 71
        Me._montant_rmbt_amc_12.Text = "Text1"
        Me._montant_rmbt_amc_12.Visible = False
        '
        'Cnom
        '
        Me.Cnom.BackColor = System.Drawing.SystemColors.Window
        Me.Cnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cnom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cnom.Location = New System.Drawing.Point(10, 21)
        Me.Cnom.Name = "Cnom"
        Me.Cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cnom.Size = New System.Drawing.Size(302, 21)
        Me.Cnom.TabIndex = 37
        '
        '_zz_5
        '
        Me._zz_5.BackColor = System.Drawing.SystemColors.Control
        Me._zz_5.Controls.Add(Me._montant_depassement_7)
        Me._zz_5.Controls.Add(Me._montant_amo_9)
        Me._zz_5.Controls.Add(Me._montant_9)
        Me._zz_5.Controls.Add(Me._nb_km_2)
        Me._zz_5.Controls.Add(Me._cidk_2)
        Me._zz_5.Controls.Add(Me._montant_depassement_9)
        Me._zz_5.Controls.Add(Me._montant_amo_8)
        Me._zz_5.Controls.Add(Me._montant_8)
        Me._zz_5.Controls.Add(Me._nb_km_1)
        Me._zz_5.Controls.Add(Me._cidk_1)
        Me._zz_5.Controls.Add(Me._montant_depassement_8)
        Me._zz_5.Controls.Add(Me._montant_depassement_6)
        Me._zz_5.Controls.Add(Me.cidf)
        Me._zz_5.Controls.Add(Me._cidk_0)
        Me._zz_5.Controls.Add(Me._nb_km_0)
        Me._zz_5.Controls.Add(Me._montant_6)
        Me._zz_5.Controls.Add(Me._montant_amo_6)
        Me._zz_5.Controls.Add(Me._montant_7)
        Me._zz_5.Controls.Add(Me._montant_amo_7)
        Me._zz_5.Controls.Add(Me._montant_depassement_10)
        Me._zz_5.Controls.Add(Me.Ccomplement)
        Me._zz_5.Controls.Add(Me._montant_10)
        Me._zz_5.Controls.Add(Me._montant_amo_10)
        Me._zz_5.Controls.Add(Me._montant_amo_5)
        Me._zz_5.Controls.Add(Me._montant_5)
        Me._zz_5.Controls.Add(Me._coeff_5)
        Me._zz_5.Controls.Add(Me._Cprestation_5)
        Me._zz_5.Controls.Add(Me._montant_depassement_5)
        Me._zz_5.Controls.Add(Me._montant_depassement_11)
        Me._zz_5.Controls.Add(Me._montant_depassement_4)
        Me._zz_5.Controls.Add(Me._montant_depassement_3)
        Me._zz_5.Controls.Add(Me._montant_depassement_2)
        Me._zz_5.Controls.Add(Me._montant_depassement_1)
        Me._zz_5.Controls.Add(Me._montant_depassement_0)
        Me._zz_5.Controls.Add(Me._Cprestation_1)
        Me._zz_5.Controls.Add(Me._coeff_1)
        Me._zz_5.Controls.Add(Me._Cprestation_2)
        Me._zz_5.Controls.Add(Me._coeff_2)
        Me._zz_5.Controls.Add(Me._Cprestation_3)
        Me._zz_5.Controls.Add(Me._coeff_3)
        Me._zz_5.Controls.Add(Me._Cprestation_4)
        Me._zz_5.Controls.Add(Me._coeff_4)
        Me._zz_5.Controls.Add(Me._Cprestation_0)
        Me._zz_5.Controls.Add(Me._coeff_0)
        Me._zz_5.Controls.Add(Me._montant_0)
        Me._zz_5.Controls.Add(Me._montant_amo_0)
        Me._zz_5.Controls.Add(Me._montant_1)
        Me._zz_5.Controls.Add(Me._montant_amo_1)
        Me._zz_5.Controls.Add(Me._montant_2)
        Me._zz_5.Controls.Add(Me._montant_amo_2)
        Me._zz_5.Controls.Add(Me._montant_3)
        Me._zz_5.Controls.Add(Me._montant_amo_3)
        Me._zz_5.Controls.Add(Me._montant_4)
        Me._zz_5.Controls.Add(Me._montant_amo_4)
        Me._zz_5.Controls.Add(Me._montant_11)
        Me._zz_5.Controls.Add(Me._montant_amo_11)
        Me._zz_5.Controls.Add(Me._Label2_5)
        Me._zz_5.Controls.Add(Me._Label2_4)
        Me._zz_5.Controls.Add(Me._Label2_3)
        Me._zz_5.Controls.Add(Me._Label2_2)
        Me._zz_5.Controls.Add(Me._Label2_1)
        Me._zz_5.Controls.Add(Me._LabNum_7)
        Me._zz_5.Controls.Add(Me._LabNum_6)
        Me._zz_5.Controls.Add(Me._LabNum_5)
        Me._zz_5.Controls.Add(Me._LabNum_4)
        Me._zz_5.Controls.Add(Me._LabNum_3)
        Me._zz_5.Controls.Add(Me._LabNum_2)
        Me._zz_5.Controls.Add(Me._LabNum_1)
        Me._zz_5.Controls.Add(Me._LabNum_0)
        Me._zz_5.Controls.Add(Me._x_4)
        Me._zz_5.Controls.Add(Me.ShapeContainer2)
        Me._zz_5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.zz.SetIndex(Me._zz_5, CType(5, Short))
        Me._zz_5.Location = New System.Drawing.Point(8, 45)
        Me._zz_5.Name = "_zz_5"
        Me._zz_5.Padding = New System.Windows.Forms.Padding(0)
        Me._zz_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_5.Size = New System.Drawing.Size(395, 422)
        Me._zz_5.TabIndex = 7
        Me._zz_5.TabStop = False
        Me._zz_5.Text = "Détails des prestations"
        '
        '_montant_depassement_7
        '
        Me._montant_depassement_7.AcceptsReturn = True
        Me._montant_depassement_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_7.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_7, CType(7, Short))
        Me._montant_depassement_7.Location = New System.Drawing.Point(311, 314)
        Me._montant_depassement_7.MaxLength = 0
        Me._montant_depassement_7.Name = "_montant_depassement_7"
        Me._montant_depassement_7.ReadOnly = True
        Me._montant_depassement_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_7.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_7.TabIndex = 107
        '
        '_montant_amo_9
        '
        Me._montant_amo_9.AcceptsReturn = True
        Me._montant_amo_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_9, CType(9, Short))
        Me._montant_amo_9.Location = New System.Drawing.Point(238, 369)
        Me._montant_amo_9.MaxLength = 0
        Me._montant_amo_9.Name = "_montant_amo_9"
        Me._montant_amo_9.ReadOnly = True
        Me._montant_amo_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_9.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_9.TabIndex = 106
        '
        '_montant_9
        '
        Me._montant_9.AcceptsReturn = True
        Me._montant_9.BackColor = System.Drawing.Color.White
        Me._montant_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.SetIndex(Me._montant_9, CType(9, Short))
        Me._montant_9.Location = New System.Drawing.Point(166, 369)
        Me._montant_9.MaxLength = 0
        Me._montant_9.Name = "_montant_9"
        Me._montant_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_9.Size = New System.Drawing.Size(60, 20)
        Me._montant_9.TabIndex = 105
        '
        '_nb_km_2
        '
        Me._nb_km_2.AcceptsReturn = True
        Me._nb_km_2.BackColor = System.Drawing.SystemColors.Window
        Me._nb_km_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._nb_km_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nb_km.SetIndex(Me._nb_km_2, CType(2, Short))
        Me._nb_km_2.Location = New System.Drawing.Point(97, 369)
        Me._nb_km_2.MaxLength = 2
        Me._nb_km_2.Name = "_nb_km_2"
        Me._nb_km_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._nb_km_2.Size = New System.Drawing.Size(60, 20)
        Me._nb_km_2.TabIndex = 104
        Me._nb_km_2.Visible = False
        '
        '_cidk_2
        '
        Me._cidk_2.BackColor = System.Drawing.SystemColors.Window
        Me._cidk_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._cidk_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cidk_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cidk_2.Location = New System.Drawing.Point(32, 369)
        Me._cidk_2.Name = "_cidk_2"
        Me._cidk_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cidk_2.Size = New System.Drawing.Size(57, 21)
        Me._cidk_2.TabIndex = 103
        '
        '_montant_depassement_9
        '
        Me._montant_depassement_9.AcceptsReturn = True
        Me._montant_depassement_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_9.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_9, CType(9, Short))
        Me._montant_depassement_9.Location = New System.Drawing.Point(311, 368)
        Me._montant_depassement_9.MaxLength = 0
        Me._montant_depassement_9.Name = "_montant_depassement_9"
        Me._montant_depassement_9.ReadOnly = True
        Me._montant_depassement_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_9.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_9.TabIndex = 102
        '
        '_montant_amo_8
        '
        Me._montant_amo_8.AcceptsReturn = True
        Me._montant_amo_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_8, CType(8, Short))
        Me._montant_amo_8.Location = New System.Drawing.Point(238, 342)
        Me._montant_amo_8.MaxLength = 0
        Me._montant_amo_8.Name = "_montant_amo_8"
        Me._montant_amo_8.ReadOnly = True
        Me._montant_amo_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_8.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_8.TabIndex = 101
        '
        '_montant_8
        '
        Me._montant_8.AcceptsReturn = True
        Me._montant_8.BackColor = System.Drawing.Color.White
        Me._montant_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.SetIndex(Me._montant_8, CType(8, Short))
        Me._montant_8.Location = New System.Drawing.Point(166, 342)
        Me._montant_8.MaxLength = 0
        Me._montant_8.Name = "_montant_8"
        Me._montant_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_8.Size = New System.Drawing.Size(60, 20)
        Me._montant_8.TabIndex = 100
        '
        '_nb_km_1
        '
        Me._nb_km_1.AcceptsReturn = True
        Me._nb_km_1.BackColor = System.Drawing.SystemColors.Window
        Me._nb_km_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._nb_km_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nb_km.SetIndex(Me._nb_km_1, CType(1, Short))
        Me._nb_km_1.Location = New System.Drawing.Point(97, 342)
        Me._nb_km_1.MaxLength = 2
        Me._nb_km_1.Name = "_nb_km_1"
        Me._nb_km_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._nb_km_1.Size = New System.Drawing.Size(60, 20)
        Me._nb_km_1.TabIndex = 99
        Me._nb_km_1.Visible = False
        '
        '_cidk_1
        '
        Me._cidk_1.BackColor = System.Drawing.SystemColors.Window
        Me._cidk_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._cidk_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cidk_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cidk_1.Location = New System.Drawing.Point(32, 342)
        Me._cidk_1.Name = "_cidk_1"
        Me._cidk_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cidk_1.Size = New System.Drawing.Size(57, 21)
        Me._cidk_1.TabIndex = 98
        '
        '_montant_depassement_8
        '
        Me._montant_depassement_8.AcceptsReturn = True
        Me._montant_depassement_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_8.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_8, CType(8, Short))
        Me._montant_depassement_8.Location = New System.Drawing.Point(311, 341)
        Me._montant_depassement_8.MaxLength = 0
        Me._montant_depassement_8.Name = "_montant_depassement_8"
        Me._montant_depassement_8.ReadOnly = True
        Me._montant_depassement_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_8.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_8.TabIndex = 97
        '
        '_montant_depassement_6
        '
        Me._montant_depassement_6.AcceptsReturn = True
        Me._montant_depassement_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_6.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_6, CType(6, Short))
        Me._montant_depassement_6.Location = New System.Drawing.Point(311, 288)
        Me._montant_depassement_6.MaxLength = 0
        Me._montant_depassement_6.Name = "_montant_depassement_6"
        Me._montant_depassement_6.ReadOnly = True
        Me._montant_depassement_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_6.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_6.TabIndex = 96
        '
        'cidf
        '
        Me.cidf.BackColor = System.Drawing.SystemColors.Window
        Me.cidf.Cursor = System.Windows.Forms.Cursors.Default
        Me.cidf.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cidf.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cidf.Location = New System.Drawing.Point(32, 289)
        Me.cidf.Name = "cidf"
        Me.cidf.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cidf.Size = New System.Drawing.Size(57, 21)
        Me.cidf.TabIndex = 95
        '
        '_cidk_0
        '
        Me._cidk_0.BackColor = System.Drawing.SystemColors.Window
        Me._cidk_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cidk_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._cidk_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cidk_0.Location = New System.Drawing.Point(32, 315)
        Me._cidk_0.Name = "_cidk_0"
        Me._cidk_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cidk_0.Size = New System.Drawing.Size(57, 21)
        Me._cidk_0.TabIndex = 94
        '
        '_nb_km_0
        '
        Me._nb_km_0.AcceptsReturn = True
        Me._nb_km_0.BackColor = System.Drawing.SystemColors.Window
        Me._nb_km_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._nb_km_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nb_km.SetIndex(Me._nb_km_0, CType(0, Short))
        Me._nb_km_0.Location = New System.Drawing.Point(97, 315)
        Me._nb_km_0.MaxLength = 2
        Me._nb_km_0.Name = "_nb_km_0"
        Me._nb_km_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._nb_km_0.Size = New System.Drawing.Size(60, 20)
        Me._nb_km_0.TabIndex = 93
        Me._nb_km_0.Visible = False
        '
        '_montant_6
        '
        Me._montant_6.AcceptsReturn = True
        Me._montant_6.BackColor = System.Drawing.Color.White
        Me._montant_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.SetIndex(Me._montant_6, CType(6, Short))
        Me._montant_6.Location = New System.Drawing.Point(167, 289)
        Me._montant_6.MaxLength = 0
        Me._montant_6.Name = "_montant_6"
        Me._montant_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_6.Size = New System.Drawing.Size(60, 20)
        Me._montant_6.TabIndex = 92
        '
        '_montant_amo_6
        '
        Me._montant_amo_6.AcceptsReturn = True
        Me._montant_amo_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_6, CType(6, Short))
        Me._montant_amo_6.Location = New System.Drawing.Point(238, 289)
        Me._montant_amo_6.MaxLength = 0
        Me._montant_amo_6.Name = "_montant_amo_6"
        Me._montant_amo_6.ReadOnly = True
        Me._montant_amo_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_6.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_6.TabIndex = 91
        '
        '_montant_7
        '
        Me._montant_7.AcceptsReturn = True
        Me._montant_7.BackColor = System.Drawing.Color.White
        Me._montant_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.SetIndex(Me._montant_7, CType(7, Short))
        Me._montant_7.Location = New System.Drawing.Point(166, 315)
        Me._montant_7.MaxLength = 0
        Me._montant_7.Name = "_montant_7"
        Me._montant_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_7.Size = New System.Drawing.Size(60, 20)
        Me._montant_7.TabIndex = 90
        '
        '_montant_amo_7
        '
        Me._montant_amo_7.AcceptsReturn = True
        Me._montant_amo_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_7, CType(7, Short))
        Me._montant_amo_7.Location = New System.Drawing.Point(238, 315)
        Me._montant_amo_7.MaxLength = 0
        Me._montant_amo_7.Name = "_montant_amo_7"
        Me._montant_amo_7.ReadOnly = True
        Me._montant_amo_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_7.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_7.TabIndex = 89
        '
        '_montant_depassement_10
        '
        Me._montant_depassement_10.AcceptsReturn = True
        Me._montant_depassement_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_10.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_10, CType(10, Short))
        Me._montant_depassement_10.Location = New System.Drawing.Point(311, 88)
        Me._montant_depassement_10.MaxLength = 0
        Me._montant_depassement_10.Name = "_montant_depassement_10"
        Me._montant_depassement_10.ReadOnly = True
        Me._montant_depassement_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_10.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_10.TabIndex = 88
        '
        'Ccomplement
        '
        Me.Ccomplement.BackColor = System.Drawing.SystemColors.Window
        Me.Ccomplement.Cursor = System.Windows.Forms.Cursors.Default
        Me.Ccomplement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Ccomplement.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Ccomplement.Location = New System.Drawing.Point(32, 86)
        Me.Ccomplement.Name = "Ccomplement"
        Me.Ccomplement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Ccomplement.Size = New System.Drawing.Size(57, 21)
        Me.Ccomplement.TabIndex = 87
        '
        '_montant_10
        '
        Me._montant_10.AcceptsReturn = True
        Me._montant_10.BackColor = System.Drawing.Color.White
        Me._montant_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.SetIndex(Me._montant_10, CType(10, Short))
        Me._montant_10.Location = New System.Drawing.Point(166, 88)
        Me._montant_10.MaxLength = 0
        Me._montant_10.Name = "_montant_10"
        Me._montant_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_10.Size = New System.Drawing.Size(60, 20)
        Me._montant_10.TabIndex = 86
        '
        '_montant_amo_10
        '
        Me._montant_amo_10.AcceptsReturn = True
        Me._montant_amo_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_10, CType(10, Short))
        Me._montant_amo_10.Location = New System.Drawing.Point(238, 88)
        Me._montant_amo_10.MaxLength = 0
        Me._montant_amo_10.Name = "_montant_amo_10"
        Me._montant_amo_10.ReadOnly = True
        Me._montant_amo_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_10.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_10.TabIndex = 85
        '
        '_montant_amo_5
        '
        Me._montant_amo_5.AcceptsReturn = True
        Me._montant_amo_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_5, CType(5, Short))
        Me._montant_amo_5.Location = New System.Drawing.Point(238, 240)
        Me._montant_amo_5.MaxLength = 0
        Me._montant_amo_5.Name = "_montant_amo_5"
        Me._montant_amo_5.ReadOnly = True
        Me._montant_amo_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_5.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_5.TabIndex = 78
        '
        '_montant_5
        '
        Me._montant_5.AcceptsReturn = True
        Me._montant_5.BackColor = System.Drawing.Color.White
        Me._montant_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.SetIndex(Me._montant_5, CType(5, Short))
        Me._montant_5.Location = New System.Drawing.Point(166, 241)
        Me._montant_5.MaxLength = 0
        Me._montant_5.Name = "_montant_5"
        Me._montant_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_5.Size = New System.Drawing.Size(60, 20)
        Me._montant_5.TabIndex = 77
        '
        '_coeff_5
        '
        Me._coeff_5.AcceptsReturn = True
        Me._coeff_5.BackColor = System.Drawing.SystemColors.Window
        Me._coeff_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._coeff_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.coeff.SetIndex(Me._coeff_5, CType(5, Short))
        Me._coeff_5.Location = New System.Drawing.Point(97, 240)
        Me._coeff_5.MaxLength = 0
        Me._coeff_5.Name = "_coeff_5"
        Me._coeff_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._coeff_5.Size = New System.Drawing.Size(60, 20)
        Me._coeff_5.TabIndex = 76
        Me._coeff_5.Visible = False
        '
        '_Cprestation_5
        '
        Me._Cprestation_5.BackColor = System.Drawing.SystemColors.Window
        Me._Cprestation_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Cprestation_5.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._Cprestation_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Cprestation_5.Location = New System.Drawing.Point(32, 240)
        Me._Cprestation_5.Name = "_Cprestation_5"
        Me._Cprestation_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Cprestation_5.Size = New System.Drawing.Size(57, 21)
        Me._Cprestation_5.Sorted = True
        Me._Cprestation_5.TabIndex = 75
        '
        '_montant_depassement_5
        '
        Me._montant_depassement_5.AcceptsReturn = True
        Me._montant_depassement_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_5.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_5, CType(5, Short))
        Me._montant_depassement_5.Location = New System.Drawing.Point(311, 241)
        Me._montant_depassement_5.MaxLength = 0
        Me._montant_depassement_5.Name = "_montant_depassement_5"
        Me._montant_depassement_5.ReadOnly = True
        Me._montant_depassement_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_5.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_5.TabIndex = 74
        '
        '_montant_depassement_11
        '
        Me._montant_depassement_11.AcceptsReturn = True
        Me._montant_depassement_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_11.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_11, CType(11, Short))
        Me._montant_depassement_11.Location = New System.Drawing.Point(309, 397)
        Me._montant_depassement_11.MaxLength = 0
        Me._montant_depassement_11.Name = "_montant_depassement_11"
        Me._montant_depassement_11.ReadOnly = True
        Me._montant_depassement_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_11.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_11.TabIndex = 35
        '
        '_montant_depassement_4
        '
        Me._montant_depassement_4.AcceptsReturn = True
        Me._montant_depassement_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_4.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_4, CType(4, Short))
        Me._montant_depassement_4.Location = New System.Drawing.Point(311, 210)
        Me._montant_depassement_4.MaxLength = 0
        Me._montant_depassement_4.Name = "_montant_depassement_4"
        Me._montant_depassement_4.ReadOnly = True
        Me._montant_depassement_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_4.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_4.TabIndex = 34
        '
        '_montant_depassement_3
        '
        Me._montant_depassement_3.AcceptsReturn = True
        Me._montant_depassement_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_3.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_3, CType(3, Short))
        Me._montant_depassement_3.Location = New System.Drawing.Point(311, 181)
        Me._montant_depassement_3.MaxLength = 0
        Me._montant_depassement_3.Name = "_montant_depassement_3"
        Me._montant_depassement_3.ReadOnly = True
        Me._montant_depassement_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_3.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_3.TabIndex = 33
        '
        '_montant_depassement_2
        '
        Me._montant_depassement_2.AcceptsReturn = True
        Me._montant_depassement_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_2.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_2, CType(2, Short))
        Me._montant_depassement_2.Location = New System.Drawing.Point(311, 150)
        Me._montant_depassement_2.MaxLength = 0
        Me._montant_depassement_2.Name = "_montant_depassement_2"
        Me._montant_depassement_2.ReadOnly = True
        Me._montant_depassement_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_2.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_2.TabIndex = 32
        '
        '_montant_depassement_1
        '
        Me._montant_depassement_1.AcceptsReturn = True
        Me._montant_depassement_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_1.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_1, CType(1, Short))
        Me._montant_depassement_1.Location = New System.Drawing.Point(311, 114)
        Me._montant_depassement_1.MaxLength = 0
        Me._montant_depassement_1.Name = "_montant_depassement_1"
        Me._montant_depassement_1.ReadOnly = True
        Me._montant_depassement_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_1.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_1.TabIndex = 31
        '
        '_montant_depassement_0
        '
        Me._montant_depassement_0.AcceptsReturn = True
        Me._montant_depassement_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_0.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_0, CType(0, Short))
        Me._montant_depassement_0.Location = New System.Drawing.Point(311, 44)
        Me._montant_depassement_0.MaxLength = 0
        Me._montant_depassement_0.Name = "_montant_depassement_0"
        Me._montant_depassement_0.ReadOnly = True
        Me._montant_depassement_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_0.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_0.TabIndex = 30
        '
        '_Cprestation_1
        '
        Me._Cprestation_1.BackColor = System.Drawing.SystemColors.Window
        Me._Cprestation_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Cprestation_1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._Cprestation_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Cprestation_1.Location = New System.Drawing.Point(32, 114)
        Me._Cprestation_1.Name = "_Cprestation_1"
        Me._Cprestation_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Cprestation_1.Size = New System.Drawing.Size(57, 21)
        Me._Cprestation_1.Sorted = True
        Me._Cprestation_1.TabIndex = 29
        '
        '_coeff_1
        '
        Me._coeff_1.AcceptsReturn = True
        Me._coeff_1.BackColor = System.Drawing.SystemColors.Window
        Me._coeff_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._coeff_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.coeff.SetIndex(Me._coeff_1, CType(1, Short))
        Me._coeff_1.Location = New System.Drawing.Point(97, 114)
        Me._coeff_1.MaxLength = 0
        Me._coeff_1.Name = "_coeff_1"
        Me._coeff_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._coeff_1.Size = New System.Drawing.Size(60, 20)
        Me._coeff_1.TabIndex = 28
        Me._coeff_1.Visible = False
        '
        '_Cprestation_2
        '
        Me._Cprestation_2.BackColor = System.Drawing.SystemColors.Window
        Me._Cprestation_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Cprestation_2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._Cprestation_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Cprestation_2.Location = New System.Drawing.Point(32, 147)
        Me._Cprestation_2.Name = "_Cprestation_2"
        Me._Cprestation_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Cprestation_2.Size = New System.Drawing.Size(57, 21)
        Me._Cprestation_2.Sorted = True
        Me._Cprestation_2.TabIndex = 27
        '
        '_coeff_2
        '
        Me._coeff_2.AcceptsReturn = True
        Me._coeff_2.BackColor = System.Drawing.SystemColors.Window
        Me._coeff_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._coeff_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.coeff.SetIndex(Me._coeff_2, CType(2, Short))
        Me._coeff_2.Location = New System.Drawing.Point(97, 147)
        Me._coeff_2.MaxLength = 0
        Me._coeff_2.Name = "_coeff_2"
        Me._coeff_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._coeff_2.Size = New System.Drawing.Size(60, 20)
        Me._coeff_2.TabIndex = 26
        Me._coeff_2.Visible = False
        '
        '_Cprestation_3
        '
        Me._Cprestation_3.BackColor = System.Drawing.SystemColors.Window
        Me._Cprestation_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Cprestation_3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._Cprestation_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Cprestation_3.Location = New System.Drawing.Point(32, 180)
        Me._Cprestation_3.Name = "_Cprestation_3"
        Me._Cprestation_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Cprestation_3.Size = New System.Drawing.Size(57, 21)
        Me._Cprestation_3.Sorted = True
        Me._Cprestation_3.TabIndex = 25
        '
        '_coeff_3
        '
        Me._coeff_3.AcceptsReturn = True
        Me._coeff_3.BackColor = System.Drawing.SystemColors.Window
        Me._coeff_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._coeff_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.coeff.SetIndex(Me._coeff_3, CType(3, Short))
        Me._coeff_3.Location = New System.Drawing.Point(97, 180)
        Me._coeff_3.MaxLength = 0
        Me._coeff_3.Name = "_coeff_3"
        Me._coeff_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._coeff_3.Size = New System.Drawing.Size(60, 20)
        Me._coeff_3.TabIndex = 24
        Me._coeff_3.Visible = False
        '
        '_Cprestation_4
        '
        Me._Cprestation_4.BackColor = System.Drawing.SystemColors.Window
        Me._Cprestation_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Cprestation_4.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._Cprestation_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Cprestation_4.Location = New System.Drawing.Point(32, 209)
        Me._Cprestation_4.Name = "_Cprestation_4"
        Me._Cprestation_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Cprestation_4.Size = New System.Drawing.Size(57, 21)
        Me._Cprestation_4.Sorted = True
        Me._Cprestation_4.TabIndex = 23
        '
        '_coeff_4
        '
        Me._coeff_4.AcceptsReturn = True
        Me._coeff_4.BackColor = System.Drawing.SystemColors.Window
        Me._coeff_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._coeff_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.coeff.SetIndex(Me._coeff_4, CType(4, Short))
        Me._coeff_4.Location = New System.Drawing.Point(97, 209)
        Me._coeff_4.MaxLength = 0
        Me._coeff_4.Name = "_coeff_4"
        Me._coeff_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._coeff_4.Size = New System.Drawing.Size(60, 20)
        Me._coeff_4.TabIndex = 22
        Me._coeff_4.Visible = False
        '
        '_Cprestation_0
        '
        Me._Cprestation_0.BackColor = System.Drawing.SystemColors.Window
        Me._Cprestation_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Cprestation_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._Cprestation_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._Cprestation_0.Location = New System.Drawing.Point(32, 42)
        Me._Cprestation_0.Name = "_Cprestation_0"
        Me._Cprestation_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Cprestation_0.Size = New System.Drawing.Size(57, 21)
        Me._Cprestation_0.Sorted = True
        Me._Cprestation_0.TabIndex = 21
        '
        '_coeff_0
        '
        Me._coeff_0.AcceptsReturn = True
        Me._coeff_0.BackColor = System.Drawing.SystemColors.Window
        Me._coeff_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._coeff_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.coeff.SetIndex(Me._coeff_0, CType(0, Short))
        Me._coeff_0.Location = New System.Drawing.Point(97, 43)
        Me._coeff_0.MaxLength = 0
        Me._coeff_0.Name = "_coeff_0"
        Me._coeff_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._coeff_0.Size = New System.Drawing.Size(60, 20)
        Me._coeff_0.TabIndex = 20
        Me._coeff_0.Visible = False
        '
        '_montant_0
        '
        Me._montant_0.AcceptsReturn = True
        Me._montant_0.BackColor = System.Drawing.Color.White
        Me._montant_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.SetIndex(Me._montant_0, CType(0, Short))
        Me._montant_0.Location = New System.Drawing.Point(166, 43)
        Me._montant_0.MaxLength = 0
        Me._montant_0.Name = "_montant_0"
        Me._montant_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_0.Size = New System.Drawing.Size(60, 20)
        Me._montant_0.TabIndex = 19
        '
        '_montant_amo_0
        '
        Me._montant_amo_0.AcceptsReturn = True
        Me._montant_amo_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_0, CType(0, Short))
        Me._montant_amo_0.Location = New System.Drawing.Point(238, 43)
        Me._montant_amo_0.MaxLength = 0
        Me._montant_amo_0.Name = "_montant_amo_0"
        Me._montant_amo_0.ReadOnly = True
        Me._montant_amo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_0.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_0.TabIndex = 18
        '
        '_montant_1
        '
        Me._montant_1.AcceptsReturn = True
        Me._montant_1.BackColor = System.Drawing.Color.White
        Me._montant_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.SetIndex(Me._montant_1, CType(1, Short))
        Me._montant_1.Location = New System.Drawing.Point(166, 115)
        Me._montant_1.MaxLength = 0
        Me._montant_1.Name = "_montant_1"
        Me._montant_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_1.Size = New System.Drawing.Size(60, 20)
        Me._montant_1.TabIndex = 17
        '
        '_montant_amo_1
        '
        Me._montant_amo_1.AcceptsReturn = True
        Me._montant_amo_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_1, CType(1, Short))
        Me._montant_amo_1.Location = New System.Drawing.Point(238, 115)
        Me._montant_amo_1.MaxLength = 0
        Me._montant_amo_1.Name = "_montant_amo_1"
        Me._montant_amo_1.ReadOnly = True
        Me._montant_amo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_1.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_1.TabIndex = 16
        '
        '_montant_2
        '
        Me._montant_2.AcceptsReturn = True
        Me._montant_2.BackColor = System.Drawing.Color.White
        Me._montant_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.SetIndex(Me._montant_2, CType(2, Short))
        Me._montant_2.Location = New System.Drawing.Point(166, 150)
        Me._montant_2.MaxLength = 0
        Me._montant_2.Name = "_montant_2"
        Me._montant_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_2.Size = New System.Drawing.Size(60, 20)
        Me._montant_2.TabIndex = 15
        '
        '_montant_amo_2
        '
        Me._montant_amo_2.AcceptsReturn = True
        Me._montant_amo_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_2, CType(2, Short))
        Me._montant_amo_2.Location = New System.Drawing.Point(238, 150)
        Me._montant_amo_2.MaxLength = 0
        Me._montant_amo_2.Name = "_montant_amo_2"
        Me._montant_amo_2.ReadOnly = True
        Me._montant_amo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_2.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_2.TabIndex = 14
        '
        '_montant_3
        '
        Me._montant_3.AcceptsReturn = True
        Me._montant_3.BackColor = System.Drawing.Color.White
        Me._montant_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.SetIndex(Me._montant_3, CType(3, Short))
        Me._montant_3.Location = New System.Drawing.Point(166, 181)
        Me._montant_3.MaxLength = 0
        Me._montant_3.Name = "_montant_3"
        Me._montant_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_3.Size = New System.Drawing.Size(60, 20)
        Me._montant_3.TabIndex = 13
        '
        '_montant_amo_3
        '
        Me._montant_amo_3.AcceptsReturn = True
        Me._montant_amo_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_3, CType(3, Short))
        Me._montant_amo_3.Location = New System.Drawing.Point(238, 181)
        Me._montant_amo_3.MaxLength = 0
        Me._montant_amo_3.Name = "_montant_amo_3"
        Me._montant_amo_3.ReadOnly = True
        Me._montant_amo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_3.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_3.TabIndex = 12
        '
        '_montant_4
        '
        Me._montant_4.AcceptsReturn = True
        Me._montant_4.BackColor = System.Drawing.Color.White
        Me._montant_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.SetIndex(Me._montant_4, CType(4, Short))
        Me._montant_4.Location = New System.Drawing.Point(166, 210)
        Me._montant_4.MaxLength = 0
        Me._montant_4.Name = "_montant_4"
        Me._montant_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_4.Size = New System.Drawing.Size(60, 20)
        Me._montant_4.TabIndex = 11
        '
        '_montant_amo_4
        '
        Me._montant_amo_4.AcceptsReturn = True
        Me._montant_amo_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_4, CType(4, Short))
        Me._montant_amo_4.Location = New System.Drawing.Point(238, 210)
        Me._montant_amo_4.MaxLength = 0
        Me._montant_amo_4.Name = "_montant_amo_4"
        Me._montant_amo_4.ReadOnly = True
        Me._montant_amo_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_4.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_4.TabIndex = 10
        '
        '_montant_11
        '
        Me._montant_11.AcceptsReturn = True
        Me._montant_11.BackColor = System.Drawing.Color.White
        Me._montant_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant.SetIndex(Me._montant_11, CType(11, Short))
        Me._montant_11.Location = New System.Drawing.Point(164, 397)
        Me._montant_11.MaxLength = 0
        Me._montant_11.Name = "_montant_11"
        Me._montant_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_11.Size = New System.Drawing.Size(60, 20)
        Me._montant_11.TabIndex = 9
        '
        '_montant_amo_11
        '
        Me._montant_amo_11.AcceptsReturn = True
        Me._montant_amo_11.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_11, CType(11, Short))
        Me._montant_amo_11.Location = New System.Drawing.Point(236, 397)
        Me._montant_amo_11.MaxLength = 0
        Me._montant_amo_11.Name = "_montant_amo_11"
        Me._montant_amo_11.ReadOnly = True
        Me._montant_amo_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_11.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_11.TabIndex = 8
        '
        '_Label2_5
        '
        Me._Label2_5.AutoSize = True
        Me._Label2_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_5, CType(5, Short))
        Me._Label2_5.Location = New System.Drawing.Point(312, 24)
        Me._Label2_5.Name = "_Label2_5"
        Me._Label2_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_5.Size = New System.Drawing.Size(46, 13)
        Me._Label2_5.TabIndex = 114
        Me._Label2_5.Text = "Dépass."
        '
        '_Label2_4
        '
        Me._Label2_4.AutoSize = True
        Me._Label2_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_4, CType(4, Short))
        Me._Label2_4.Location = New System.Drawing.Point(240, 24)
        Me._Label2_4.Name = "_Label2_4"
        Me._Label2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_4.Size = New System.Drawing.Size(48, 13)
        Me._Label2_4.TabIndex = 113
        Me._Label2_4.Text = "Tarif S.S"
        '
        '_Label2_3
        '
        Me._Label2_3.AutoSize = True
        Me._Label2_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_3, CType(3, Short))
        Me._Label2_3.Location = New System.Drawing.Point(168, 24)
        Me._Label2_3.Name = "_Label2_3"
        Me._Label2_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_3.Size = New System.Drawing.Size(58, 13)
        Me._Label2_3.TabIndex = 112
        Me._Label2_3.Text = "Honoraires"
        '
        '_Label2_2
        '
        Me._Label2_2.AutoSize = True
        Me._Label2_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_2, CType(2, Short))
        Me._Label2_2.Location = New System.Drawing.Point(112, 24)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(35, 13)
        Me._Label2_2.TabIndex = 111
        Me._Label2_2.Text = "Coeff."
        '
        '_Label2_1
        '
        Me._Label2_1.AutoSize = True
        Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.SetIndex(Me._Label2_1, CType(1, Short))
        Me._Label2_1.Location = New System.Drawing.Point(40, 24)
        Me._Label2_1.Name = "_Label2_1"
        Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_1.Size = New System.Drawing.Size(34, 13)
        Me._Label2_1.TabIndex = 110
        Me._Label2_1.Text = "Lettre"
        '
        '_LabNum_7
        '
        Me._LabNum_7.BackColor = System.Drawing.SystemColors.Control
        Me._LabNum_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabNum_7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabNum.SetIndex(Me._LabNum_7, CType(7, Short))
        Me._LabNum_7.Location = New System.Drawing.Point(8, 270)
        Me._LabNum_7.Name = "_LabNum_7"
        Me._LabNum_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabNum_7.Size = New System.Drawing.Size(145, 17)
        Me._LabNum_7.TabIndex = 109
        Me._LabNum_7.Text = "Indemnités de transport :"
        '
        '_LabNum_6
        '
        Me._LabNum_6.BackColor = System.Drawing.SystemColors.Control
        Me._LabNum_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabNum_6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabNum.SetIndex(Me._LabNum_6, CType(6, Short))
        Me._LabNum_6.Location = New System.Drawing.Point(8, 69)
        Me._LabNum_6.Name = "_LabNum_6"
        Me._LabNum_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabNum_6.Size = New System.Drawing.Size(81, 17)
        Me._LabNum_6.TabIndex = 108
        Me._LabNum_6.Text = "Complément :"
        '
        '_LabNum_5
        '
        Me._LabNum_5.BackColor = System.Drawing.SystemColors.Control
        Me._LabNum_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabNum_5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabNum.SetIndex(Me._LabNum_5, CType(5, Short))
        Me._LabNum_5.Location = New System.Drawing.Point(8, 248)
        Me._LabNum_5.Name = "_LabNum_5"
        Me._LabNum_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabNum_5.Size = New System.Drawing.Size(25, 17)
        Me._LabNum_5.TabIndex = 84
        Me._LabNum_5.Text = "n°6"
        '
        '_LabNum_4
        '
        Me._LabNum_4.BackColor = System.Drawing.SystemColors.Control
        Me._LabNum_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabNum_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabNum.SetIndex(Me._LabNum_4, CType(4, Short))
        Me._LabNum_4.Location = New System.Drawing.Point(8, 216)
        Me._LabNum_4.Name = "_LabNum_4"
        Me._LabNum_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabNum_4.Size = New System.Drawing.Size(25, 17)
        Me._LabNum_4.TabIndex = 83
        Me._LabNum_4.Text = "n°5"
        '
        '_LabNum_3
        '
        Me._LabNum_3.BackColor = System.Drawing.SystemColors.Control
        Me._LabNum_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabNum_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabNum.SetIndex(Me._LabNum_3, CType(3, Short))
        Me._LabNum_3.Location = New System.Drawing.Point(8, 184)
        Me._LabNum_3.Name = "_LabNum_3"
        Me._LabNum_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabNum_3.Size = New System.Drawing.Size(25, 17)
        Me._LabNum_3.TabIndex = 82
        Me._LabNum_3.Text = "n°4"
        '
        '_LabNum_2
        '
        Me._LabNum_2.BackColor = System.Drawing.SystemColors.Control
        Me._LabNum_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabNum_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabNum.SetIndex(Me._LabNum_2, CType(2, Short))
        Me._LabNum_2.Location = New System.Drawing.Point(8, 152)
        Me._LabNum_2.Name = "_LabNum_2"
        Me._LabNum_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabNum_2.Size = New System.Drawing.Size(25, 17)
        Me._LabNum_2.TabIndex = 81
        Me._LabNum_2.Text = "n°3"
        '
        '_LabNum_1
        '
        Me._LabNum_1.BackColor = System.Drawing.SystemColors.Control
        Me._LabNum_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabNum_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabNum.SetIndex(Me._LabNum_1, CType(1, Short))
        Me._LabNum_1.Location = New System.Drawing.Point(8, 120)
        Me._LabNum_1.Name = "_LabNum_1"
        Me._LabNum_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabNum_1.Size = New System.Drawing.Size(25, 17)
        Me._LabNum_1.TabIndex = 80
        Me._LabNum_1.Text = "n°2"
        '
        '_LabNum_0
        '
        Me._LabNum_0.BackColor = System.Drawing.SystemColors.Control
        Me._LabNum_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabNum_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabNum.SetIndex(Me._LabNum_0, CType(0, Short))
        Me._LabNum_0.Location = New System.Drawing.Point(5, 43)
        Me._LabNum_0.Name = "_LabNum_0"
        Me._LabNum_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabNum_0.Size = New System.Drawing.Size(24, 18)
        Me._LabNum_0.TabIndex = 79
        Me._LabNum_0.Text = "n°1"
        '
        '_x_4
        '
        Me._x_4.AutoSize = True
        Me._x_4.BackColor = System.Drawing.SystemColors.Control
        Me._x_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.x.SetIndex(Me._x_4, CType(4, Short))
        Me._x_4.Location = New System.Drawing.Point(120, 400)
        Me._x_4.Name = "_x_4"
        Me._x_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_4.Size = New System.Drawing.Size(37, 13)
        Me._x_4.TabIndex = 36
        Me._x_4.Text = "Total :"
        '
        '_zz_0
        '
        Me._zz_0.BackColor = System.Drawing.SystemColors.Control
        Me._zz_0.Controls.Add(Me.nomenclature_defaut)
        Me._zz_0.Controls.Add(Me.modif_nomenclature)
        Me._zz_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.zz.SetIndex(Me._zz_0, CType(0, Short))
        Me._zz_0.Location = New System.Drawing.Point(8, 472)
        Me._zz_0.Name = "_zz_0"
        Me._zz_0.Padding = New System.Windows.Forms.Padding(0)
        Me._zz_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_0.Size = New System.Drawing.Size(395, 47)
        Me._zz_0.TabIndex = 40
        Me._zz_0.TabStop = False
        Me._zz_0.Text = "Nomenclature par défaut"
        '
        'nomenclature_defaut
        '
        Me.nomenclature_defaut.AcceptsReturn = True
        Me.nomenclature_defaut.BackColor = System.Drawing.SystemColors.Window
        Me.nomenclature_defaut.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nomenclature_defaut.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nomenclature_defaut.Location = New System.Drawing.Point(11, 20)
        Me.nomenclature_defaut.MaxLength = 0
        Me.nomenclature_defaut.Name = "nomenclature_defaut"
        Me.nomenclature_defaut.ReadOnly = True
        Me.nomenclature_defaut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nomenclature_defaut.Size = New System.Drawing.Size(245, 20)
        Me.nomenclature_defaut.TabIndex = 41
        '
        'modif_nomenclature
        '
        Me.modif_nomenclature.BackColor = System.Drawing.SystemColors.Control
        Me.modif_nomenclature.Cursor = System.Windows.Forms.Cursors.Default
        Me.modif_nomenclature.ForeColor = System.Drawing.SystemColors.ControlText
        Me.modif_nomenclature.Location = New System.Drawing.Point(262, 20)
        Me.modif_nomenclature.Name = "modif_nomenclature"
        Me.modif_nomenclature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.modif_nomenclature.Size = New System.Drawing.Size(107, 21)
        Me.modif_nomenclature.TabIndex = 42
        Me.modif_nomenclature.Text = "Par défaut"
        Me.modif_nomenclature.UseVisualStyleBackColor = False
        '
        'SSFrame1
        '
        Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame1.Controls.Add(Me.cqualificatif)
        Me.SSFrame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSFrame1.Location = New System.Drawing.Point(409, 47)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame1.Size = New System.Drawing.Size(254, 50)
        Me.SSFrame1.TabIndex = 43
        Me.SSFrame1.TabStop = False
        Me.SSFrame1.Text = "Qualificatif de la nomenclature"
        '
        'cqualificatif
        '
        Me.cqualificatif.BackColor = System.Drawing.SystemColors.Window
        Me.cqualificatif.Cursor = System.Windows.Forms.Cursors.Default
        Me.cqualificatif.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cqualificatif.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cqualificatif.Location = New System.Drawing.Point(8, 19)
        Me.cqualificatif.Name = "cqualificatif"
        Me.cqualificatif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cqualificatif.Size = New System.Drawing.Size(234, 21)
        Me.cqualificatif.TabIndex = 44
        '
        'SSFrame2
        '
        Me.SSFrame2.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame2.Controls.Add(Me.maj_tarif)
        Me.SSFrame2.Controls.Add(Me.b_tarif_ss)
        Me.SSFrame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSFrame2.Location = New System.Drawing.Point(409, 422)
        Me.SSFrame2.Name = "SSFrame2"
        Me.SSFrame2.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame2.Size = New System.Drawing.Size(254, 97)
        Me.SSFrame2.TabIndex = 45
        Me.SSFrame2.TabStop = False
        Me.SSFrame2.Text = "Options"
        '
        'maj_tarif
        '
        Me.maj_tarif.BackColor = System.Drawing.SystemColors.Control
        Me.maj_tarif.Cursor = System.Windows.Forms.Cursors.Default
        Me.maj_tarif.ForeColor = System.Drawing.SystemColors.ControlText
        Me.maj_tarif.Location = New System.Drawing.Point(4, 51)
        Me.maj_tarif.Name = "maj_tarif"
        Me.maj_tarif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.maj_tarif.Size = New System.Drawing.Size(247, 21)
        Me.maj_tarif.TabIndex = 73
        Me.maj_tarif.Text = "Mise à jour du tarif de toutes les nomenclatures"
        Me.maj_tarif.UseVisualStyleBackColor = False
        Me.maj_tarif.Visible = False
        '
        'b_tarif_ss
        '
        Me.b_tarif_ss.BackColor = System.Drawing.SystemColors.Control
        Me.b_tarif_ss.Cursor = System.Windows.Forms.Cursors.Default
        Me.b_tarif_ss.ForeColor = System.Drawing.SystemColors.ControlText
        Me.b_tarif_ss.Location = New System.Drawing.Point(3, 24)
        Me.b_tarif_ss.Name = "b_tarif_ss"
        Me.b_tarif_ss.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.b_tarif_ss.Size = New System.Drawing.Size(248, 21)
        Me.b_tarif_ss.TabIndex = 46
        Me.b_tarif_ss.Text = "Tarif Sécurité Sociale pour cette nomenclature"
        Me.b_tarif_ss.UseVisualStyleBackColor = False
        Me.b_tarif_ss.Visible = False
        '
        '_montant_rmbt_amo_10
        '
        Me._montant_rmbt_amo_10.AcceptsReturn = True
        Me._montant_rmbt_amo_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amo_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amo_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_10, CType(10, Short))
        Me._montant_rmbt_amo_10.Location = New System.Drawing.Point(478, 178)
        Me._montant_rmbt_amo_10.MaxLength = 0
        Me._montant_rmbt_amo_10.Name = "_montant_rmbt_amo_10"
        Me._montant_rmbt_amo_10.ReadOnly = True
        Me._montant_rmbt_amo_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amo_10.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amo_10.TabIndex = 70
        Me._montant_rmbt_amo_10.Text = "Text1"
        Me._montant_rmbt_amo_10.Visible = False
        '
        '_montant_rmbt_amc_10
        '
        Me._montant_rmbt_amc_10.AcceptsReturn = True
        Me._montant_rmbt_amc_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amc_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amc_10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_10, CType(10, Short))
        Me._montant_rmbt_amc_10.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amc_10.MaxLength = 0
        Me._montant_rmbt_amc_10.Name = "_montant_rmbt_amc_10"
        Me._montant_rmbt_amc_10.ReadOnly = True
        Me._montant_rmbt_amc_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amc_10.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amc_10.TabIndex = 69
        Me._montant_rmbt_amc_10.Text = "Text1"
        Me._montant_rmbt_amc_10.Visible = False
        '
        '_montant_rmbt_amo_6
        '
        Me._montant_rmbt_amo_6.AcceptsReturn = True
        Me._montant_rmbt_amo_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amo_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amo_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_6, CType(6, Short))
        Me._montant_rmbt_amo_6.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amo_6.MaxLength = 0
        Me._montant_rmbt_amo_6.Name = "_montant_rmbt_amo_6"
        Me._montant_rmbt_amo_6.ReadOnly = True
        Me._montant_rmbt_amo_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amo_6.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amo_6.TabIndex = 68
        Me._montant_rmbt_amo_6.Text = "Text1"
        Me._montant_rmbt_amo_6.Visible = False
        '
        '_montant_rmbt_amc_6
        '
        Me._montant_rmbt_amc_6.AcceptsReturn = True
        Me._montant_rmbt_amc_6.BackColor = System.Drawing.Color.White
        Me._montant_rmbt_amc_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amc_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_6, CType(6, Short))
        Me._montant_rmbt_amc_6.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amc_6.MaxLength = 0
        Me._montant_rmbt_amc_6.Name = "_montant_rmbt_amc_6"
        Me._montant_rmbt_amc_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amc_6.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amc_6.TabIndex = 67
        Me._montant_rmbt_amc_6.Text = "Text1"
        Me._montant_rmbt_amc_6.Visible = False
        '
        '_montant_rmbt_amo_5
        '
        Me._montant_rmbt_amo_5.AcceptsReturn = True
        Me._montant_rmbt_amo_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amo_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amo_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_5, CType(5, Short))
        Me._montant_rmbt_amo_5.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amo_5.MaxLength = 0
        Me._montant_rmbt_amo_5.Name = "_montant_rmbt_amo_5"
        Me._montant_rmbt_amo_5.ReadOnly = True
        Me._montant_rmbt_amo_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amo_5.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amo_5.TabIndex = 66
        Me._montant_rmbt_amo_5.Text = "Text1"
        Me._montant_rmbt_amo_5.Visible = False
        '
        '_montant_rmbt_amc_5
        '
        Me._montant_rmbt_amc_5.AcceptsReturn = True
        Me._montant_rmbt_amc_5.BackColor = System.Drawing.Color.White
        Me._montant_rmbt_amc_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amc_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_5, CType(5, Short))
        Me._montant_rmbt_amc_5.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amc_5.MaxLength = 0
        Me._montant_rmbt_amc_5.Name = "_montant_rmbt_amc_5"
        Me._montant_rmbt_amc_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amc_5.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amc_5.TabIndex = 65
        Me._montant_rmbt_amc_5.Text = "Text1"
        Me._montant_rmbt_amc_5.Visible = False
        '
        '_montant_rmbt_amo_4
        '
        Me._montant_rmbt_amo_4.AcceptsReturn = True
        Me._montant_rmbt_amo_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amo_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amo_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_4, CType(4, Short))
        Me._montant_rmbt_amo_4.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amo_4.MaxLength = 0
        Me._montant_rmbt_amo_4.Name = "_montant_rmbt_amo_4"
        Me._montant_rmbt_amo_4.ReadOnly = True
        Me._montant_rmbt_amo_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amo_4.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amo_4.TabIndex = 64
        Me._montant_rmbt_amo_4.Text = "Text1"
        Me._montant_rmbt_amo_4.Visible = False
        '
        '_montant_rmbt_amc_4
        '
        Me._montant_rmbt_amc_4.AcceptsReturn = True
        Me._montant_rmbt_amc_4.BackColor = System.Drawing.Color.White
        Me._montant_rmbt_amc_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amc_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_4, CType(4, Short))
        Me._montant_rmbt_amc_4.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amc_4.MaxLength = 0
        Me._montant_rmbt_amc_4.Name = "_montant_rmbt_amc_4"
        Me._montant_rmbt_amc_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amc_4.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amc_4.TabIndex = 63
        Me._montant_rmbt_amc_4.Text = "Text1"
        Me._montant_rmbt_amc_4.Visible = False
        '
        '_montant_rmbt_amo_3
        '
        Me._montant_rmbt_amo_3.AcceptsReturn = True
        Me._montant_rmbt_amo_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amo_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amo_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_3, CType(3, Short))
        Me._montant_rmbt_amo_3.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amo_3.MaxLength = 0
        Me._montant_rmbt_amo_3.Name = "_montant_rmbt_amo_3"
        Me._montant_rmbt_amo_3.ReadOnly = True
        Me._montant_rmbt_amo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amo_3.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amo_3.TabIndex = 62
        Me._montant_rmbt_amo_3.Text = "Text1"
        Me._montant_rmbt_amo_3.Visible = False
        '
        '_montant_rmbt_amc_3
        '
        Me._montant_rmbt_amc_3.AcceptsReturn = True
        Me._montant_rmbt_amc_3.BackColor = System.Drawing.Color.White
        Me._montant_rmbt_amc_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amc_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_3, CType(3, Short))
        Me._montant_rmbt_amc_3.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amc_3.MaxLength = 0
        Me._montant_rmbt_amc_3.Name = "_montant_rmbt_amc_3"
        Me._montant_rmbt_amc_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amc_3.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amc_3.TabIndex = 61
        Me._montant_rmbt_amc_3.Text = "Text1"
        Me._montant_rmbt_amc_3.Visible = False
        '
        '_montant_rmbt_amo_2
        '
        Me._montant_rmbt_amo_2.AcceptsReturn = True
        Me._montant_rmbt_amo_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amo_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amo_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_2, CType(2, Short))
        Me._montant_rmbt_amo_2.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amo_2.MaxLength = 0
        Me._montant_rmbt_amo_2.Name = "_montant_rmbt_amo_2"
        Me._montant_rmbt_amo_2.ReadOnly = True
        Me._montant_rmbt_amo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amo_2.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amo_2.TabIndex = 60
        Me._montant_rmbt_amo_2.Text = "Text1"
        Me._montant_rmbt_amo_2.Visible = False
        '
        '_montant_rmbt_amc_2
        '
        Me._montant_rmbt_amc_2.AcceptsReturn = True
        Me._montant_rmbt_amc_2.BackColor = System.Drawing.Color.White
        Me._montant_rmbt_amc_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amc_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_2, CType(2, Short))
        Me._montant_rmbt_amc_2.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amc_2.MaxLength = 0
        Me._montant_rmbt_amc_2.Name = "_montant_rmbt_amc_2"
        Me._montant_rmbt_amc_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amc_2.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amc_2.TabIndex = 59
        Me._montant_rmbt_amc_2.Text = "Text1"
        Me._montant_rmbt_amc_2.Visible = False
        '
        '_montant_rmbt_amo_1
        '
        Me._montant_rmbt_amo_1.AcceptsReturn = True
        Me._montant_rmbt_amo_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amo_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amo_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_1, CType(1, Short))
        Me._montant_rmbt_amo_1.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amo_1.MaxLength = 0
        Me._montant_rmbt_amo_1.Name = "_montant_rmbt_amo_1"
        Me._montant_rmbt_amo_1.ReadOnly = True
        Me._montant_rmbt_amo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amo_1.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amo_1.TabIndex = 58
        Me._montant_rmbt_amo_1.Text = "Text1"
        Me._montant_rmbt_amo_1.Visible = False
        '
        '_montant_rmbt_amc_1
        '
        Me._montant_rmbt_amc_1.AcceptsReturn = True
        Me._montant_rmbt_amc_1.BackColor = System.Drawing.Color.White
        Me._montant_rmbt_amc_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amc_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_1, CType(1, Short))
        Me._montant_rmbt_amc_1.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amc_1.MaxLength = 0
        Me._montant_rmbt_amc_1.Name = "_montant_rmbt_amc_1"
        Me._montant_rmbt_amc_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amc_1.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amc_1.TabIndex = 57
        Me._montant_rmbt_amc_1.Text = "Text1"
        Me._montant_rmbt_amc_1.Visible = False
        '
        '_montant_rmbt_amo_9
        '
        Me._montant_rmbt_amo_9.AcceptsReturn = True
        Me._montant_rmbt_amo_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amo_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amo_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_9, CType(9, Short))
        Me._montant_rmbt_amo_9.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amo_9.MaxLength = 0
        Me._montant_rmbt_amo_9.Name = "_montant_rmbt_amo_9"
        Me._montant_rmbt_amo_9.ReadOnly = True
        Me._montant_rmbt_amo_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amo_9.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amo_9.TabIndex = 56
        Me._montant_rmbt_amo_9.Text = "Text1"
        Me._montant_rmbt_amo_9.Visible = False
        '
        '_montant_rmbt_amc_9
        '
        Me._montant_rmbt_amc_9.AcceptsReturn = True
        Me._montant_rmbt_amc_9.BackColor = System.Drawing.Color.White
        Me._montant_rmbt_amc_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amc_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_9, CType(9, Short))
        Me._montant_rmbt_amc_9.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amc_9.MaxLength = 0
        Me._montant_rmbt_amc_9.Name = "_montant_rmbt_amc_9"
        Me._montant_rmbt_amc_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amc_9.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amc_9.TabIndex = 55
        Me._montant_rmbt_amc_9.Text = "Text1"
        Me._montant_rmbt_amc_9.Visible = False
        '
        '_montant_rmbt_amo_0
        '
        Me._montant_rmbt_amo_0.AcceptsReturn = True
        Me._montant_rmbt_amo_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amo_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amo_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_0, CType(0, Short))
        Me._montant_rmbt_amo_0.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amo_0.MaxLength = 0
        Me._montant_rmbt_amo_0.Name = "_montant_rmbt_amo_0"
        Me._montant_rmbt_amo_0.ReadOnly = True
        Me._montant_rmbt_amo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amo_0.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amo_0.TabIndex = 54
        Me._montant_rmbt_amo_0.Text = "Text1"
        Me._montant_rmbt_amo_0.Visible = False
        '
        '_montant_rmbt_amc_0
        '
        Me._montant_rmbt_amc_0.AcceptsReturn = True
        Me._montant_rmbt_amc_0.BackColor = System.Drawing.Color.White
        Me._montant_rmbt_amc_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amc_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_0, CType(0, Short))
        Me._montant_rmbt_amc_0.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amc_0.MaxLength = 0
        Me._montant_rmbt_amc_0.Name = "_montant_rmbt_amc_0"
        Me._montant_rmbt_amc_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amc_0.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amc_0.TabIndex = 53
        Me._montant_rmbt_amc_0.Text = "Text1"
        Me._montant_rmbt_amc_0.Visible = False
        '
        '_montant_rmbt_amc_7
        '
        Me._montant_rmbt_amc_7.AcceptsReturn = True
        Me._montant_rmbt_amc_7.BackColor = System.Drawing.Color.White
        Me._montant_rmbt_amc_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amc_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_7, CType(7, Short))
        Me._montant_rmbt_amc_7.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amc_7.MaxLength = 0
        Me._montant_rmbt_amc_7.Name = "_montant_rmbt_amc_7"
        Me._montant_rmbt_amc_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amc_7.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amc_7.TabIndex = 52
        Me._montant_rmbt_amc_7.Text = "Text1"
        Me._montant_rmbt_amc_7.Visible = False
        '
        '_montant_rmbt_amo_7
        '
        Me._montant_rmbt_amo_7.AcceptsReturn = True
        Me._montant_rmbt_amo_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amo_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amo_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_7, CType(7, Short))
        Me._montant_rmbt_amo_7.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amo_7.MaxLength = 0
        Me._montant_rmbt_amo_7.Name = "_montant_rmbt_amo_7"
        Me._montant_rmbt_amo_7.ReadOnly = True
        Me._montant_rmbt_amo_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amo_7.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amo_7.TabIndex = 51
        Me._montant_rmbt_amo_7.Text = "Text1"
        Me._montant_rmbt_amo_7.Visible = False
        '
        '_montant_rmbt_amc_8
        '
        Me._montant_rmbt_amc_8.AcceptsReturn = True
        Me._montant_rmbt_amc_8.BackColor = System.Drawing.Color.White
        Me._montant_rmbt_amc_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amc_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amc.SetIndex(Me._montant_rmbt_amc_8, CType(8, Short))
        Me._montant_rmbt_amc_8.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amc_8.MaxLength = 0
        Me._montant_rmbt_amc_8.Name = "_montant_rmbt_amc_8"
        Me._montant_rmbt_amc_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amc_8.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amc_8.TabIndex = 50
        Me._montant_rmbt_amc_8.Text = "Text1"
        Me._montant_rmbt_amc_8.Visible = False
        '
        '_montant_rmbt_amo_8
        '
        Me._montant_rmbt_amo_8.AcceptsReturn = True
        Me._montant_rmbt_amo_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_rmbt_amo_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_rmbt_amo_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_rmbt_amo.SetIndex(Me._montant_rmbt_amo_8, CType(8, Short))
        Me._montant_rmbt_amo_8.Location = New System.Drawing.Point(471, 186)
        Me._montant_rmbt_amo_8.MaxLength = 0
        Me._montant_rmbt_amo_8.Name = "_montant_rmbt_amo_8"
        Me._montant_rmbt_amo_8.ReadOnly = True
        Me._montant_rmbt_amo_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_rmbt_amo_8.Size = New System.Drawing.Size(60, 20)
        Me._montant_rmbt_amo_8.TabIndex = 49
        Me._montant_rmbt_amo_8.Text = "Text1"
        Me._montant_rmbt_amo_8.Visible = False
        '
        '_montant_depassement_12
        '
        Me._montant_depassement_12.AcceptsReturn = True
        Me._montant_depassement_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_depassement_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_depassement_12.ForeColor = System.Drawing.Color.Black
        Me.montant_depassement.SetIndex(Me._montant_depassement_12, CType(12, Short))
        Me._montant_depassement_12.Location = New System.Drawing.Point(472, 187)
        Me._montant_depassement_12.MaxLength = 0
        Me._montant_depassement_12.Name = "_montant_depassement_12"
        Me._montant_depassement_12.ReadOnly = True
        Me._montant_depassement_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_depassement_12.Size = New System.Drawing.Size(60, 20)
        Me._montant_depassement_12.TabIndex = 48
        Me._montant_depassement_12.Text = "Text1"
        Me._montant_depassement_12.Visible = False
        '
        '_montant_amo_12
        '
        Me._montant_amo_12.AcceptsReturn = True
        Me._montant_amo_12.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me._montant_amo_12.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._montant_amo_12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.montant_amo.SetIndex(Me._montant_amo_12, CType(12, Short))
        Me._montant_amo_12.Location = New System.Drawing.Point(471, 187)
        Me._montant_amo_12.MaxLength = 0
        Me._montant_amo_12.Name = "_montant_amo_12"
        Me._montant_amo_12.ReadOnly = True
        Me._montant_amo_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._montant_amo_12.Size = New System.Drawing.Size(60, 20)
        Me._montant_amo_12.TabIndex = 47
        Me._montant_amo_12.Text = "Text1"
        Me._montant_amo_12.Visible = False
        '
        'modifie
        '
        Me.modifie.BackColor = System.Drawing.SystemColors.Control
        Me.modifie.Cursor = System.Windows.Forms.Cursors.Default
        Me.modifie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.modifie.Location = New System.Drawing.Point(687, 169)
        Me.modifie.Name = "modifie"
        Me.modifie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.modifie.Size = New System.Drawing.Size(85, 24)
        Me.modifie.TabIndex = 1
        Me.modifie.Text = "Modifier"
        Me.modifie.UseVisualStyleBackColor = False
        '
        'enregistre
        '
        Me.enregistre.BackColor = System.Drawing.SystemColors.Control
        Me.enregistre.Cursor = System.Windows.Forms.Cursors.Default
        Me.enregistre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.enregistre.Location = New System.Drawing.Point(690, 265)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.enregistre.Size = New System.Drawing.Size(85, 24)
        Me.enregistre.TabIndex = 4
        Me.enregistre.Text = "Enregistrer"
        Me.enregistre.UseVisualStyleBackColor = False
        '
        'ajoute
        '
        Me.ajoute.BackColor = System.Drawing.SystemColors.Control
        Me.ajoute.Cursor = System.Windows.Forms.Cursors.Default
        Me.ajoute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ajoute.Location = New System.Drawing.Point(687, 137)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ajoute.Size = New System.Drawing.Size(85, 24)
        Me.ajoute.TabIndex = 0
        Me.ajoute.Text = "Ajouter"
        Me.ajoute.UseVisualStyleBackColor = False
        '
        'efface
        '
        Me.efface.BackColor = System.Drawing.SystemColors.Control
        Me.efface.Cursor = System.Windows.Forms.Cursors.Default
        Me.efface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.efface.Location = New System.Drawing.Point(687, 201)
        Me.efface.Name = "efface"
        Me.efface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.efface.Size = New System.Drawing.Size(85, 24)
        Me.efface.TabIndex = 2
        Me.efface.Text = "Effacer"
        Me.efface.UseVisualStyleBackColor = False
        '
        'annule
        '
        Me.annule.BackColor = System.Drawing.SystemColors.Control
        Me.annule.Cursor = System.Windows.Forms.Cursors.Default
        Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annule.Location = New System.Drawing.Point(687, 68)
        Me.annule.Name = "annule"
        Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annule.Size = New System.Drawing.Size(85, 24)
        Me.annule.TabIndex = 3
        Me.annule.Text = "Annuler"
        Me.annule.UseVisualStyleBackColor = False
        '
        'ok
        '
        Me.ok.BackColor = System.Drawing.SystemColors.Control
        Me.ok.Cursor = System.Windows.Forms.Cursors.Default
        Me.ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ok.Location = New System.Drawing.Point(687, 37)
        Me.ok.Name = "ok"
        Me.ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.TabIndex = 5
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = False
        '
        'btn_print
        '
        Me.btn_print.BackColor = System.Drawing.SystemColors.Control
        Me.btn_print.Cursor = System.Windows.Forms.Cursors.Default
        Me.btn_print.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btn_print.Location = New System.Drawing.Point(688, 328)
        Me.btn_print.Name = "btn_print"
        Me.btn_print.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btn_print.Size = New System.Drawing.Size(85, 24)
        Me.btn_print.TabIndex = 116
        Me.btn_print.Text = "Imprimer"
        Me.btn_print.UseVisualStyleBackColor = False
        '
        'frmnomenclature
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(779, 530)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout_)
        Me.Controls.Add(Me.modifie)
        Me.Controls.Add(Me.enregistre)
        Me.Controls.Add(Me.ajoute)
        Me.Controls.Add(Me.efface)
        Me.Controls.Add(Me.annule)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.btn_print)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(29, 95)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmnomenclature"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Nomenclatures NGAP"
        Me.tout_.ResumeLayout(False)
        Me.tout_.PerformLayout()
        Me._zz_1.ResumeLayout(False)
        Me._zz_5.ResumeLayout(False)
        Me._zz_5.PerformLayout()
        Me._zz_0.ResumeLayout(False)
        Me._zz_0.PerformLayout()
        Me.SSFrame1.ResumeLayout(False)
        Me.SSFrame2.ResumeLayout(False)
        CType(Me.LabNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.coeff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.montant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.montant_amo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.montant_depassement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.montant_rmbt_amc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.montant_rmbt_amo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nb_km, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.x, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.zz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
