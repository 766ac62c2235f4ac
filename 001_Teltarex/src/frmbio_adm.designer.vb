<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmbio_adm
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents date_preleve As System.Windows.Forms.TextBox
	Public WithEvents ref_labo As System.Windows.Forms.TextBox
	Public WithEvents bio_com As System.Windows.Forms.TextBox
	Public WithEvents labo As System.Windows.Forms.ComboBox
	Public WithEvents via As System.Windows.Forms.ComboBox
	Public WithEvents date_prescrit As System.Windows.Forms.TextBox
	Public WithEvents prescripteur As System.Windows.Forms.ComboBox
	Public WithEvents tdate As System.Windows.Forms.TextBox
    Public WithEvents cmedecin As System.Windows.Forms.ComboBox
    Public WithEvents Cconsult As System.Windows.Forms.ComboBox
	Public WithEvents _z_5 As System.Windows.Forms.Label
	Public WithEvents _z_0 As System.Windows.Forms.Label
	Public WithEvents _z_2 As System.Windows.Forms.Label
	Public WithEvents _z_3 As System.Windows.Forms.Label
	Public WithEvents _z_4 As System.Windows.Forms.Label
	Public WithEvents _z_7 As System.Windows.Forms.Label
	Public WithEvents _z_1 As System.Windows.Forms.Label
	Public WithEvents archive As System.Windows.Forms.Label
	Public WithEvents _z_10 As System.Windows.Forms.Label
	Public WithEvents _z_9 As System.Windows.Forms.Label
	Public WithEvents _z_8 As System.Windows.Forms.Label
	Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
	Public WithEvents ok As System.Windows.Forms.Button
	Public WithEvents annule_frm As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmbio_adm))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.SSFrame1 = New System.Windows.Forms.GroupBox
        Me.date_preleve = New System.Windows.Forms.TextBox
        Me.ref_labo = New System.Windows.Forms.TextBox
        Me.bio_com = New System.Windows.Forms.TextBox
        Me.labo = New System.Windows.Forms.ComboBox
        Me.via = New System.Windows.Forms.ComboBox
        Me.date_prescrit = New System.Windows.Forms.TextBox
        Me.prescripteur = New System.Windows.Forms.ComboBox
        Me.tdate = New System.Windows.Forms.TextBox
        Me.cmedecin = New System.Windows.Forms.ComboBox
        Me.Cconsult = New System.Windows.Forms.ComboBox
        Me._z_5 = New System.Windows.Forms.Label
        Me._z_0 = New System.Windows.Forms.Label
        Me._z_2 = New System.Windows.Forms.Label
        Me._z_3 = New System.Windows.Forms.Label
        Me._z_4 = New System.Windows.Forms.Label
        Me._z_7 = New System.Windows.Forms.Label
        Me._z_1 = New System.Windows.Forms.Label
        Me.archive = New System.Windows.Forms.Label
        Me._z_10 = New System.Windows.Forms.Label
        Me._z_9 = New System.Windows.Forms.Label
        Me._z_8 = New System.Windows.Forms.Label
        Me.ok = New System.Windows.Forms.Button
        Me.annule_frm = New System.Windows.Forms.Button
        Me.SSFrame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmbio_adm
        '
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Biologie - administratif"
        Me.ClientSize = New System.Drawing.Size(707, 332)
        Me.Location = New System.Drawing.Point(22, 96)
        Me.ControlBox = False
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Enabled = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmbio_adm"
        '
        'SSFrame1
        '
        Me.SSFrame1.Text = ""
        Me.SSFrame1.Size = New System.Drawing.Size(585, 314)
        Me.SSFrame1.Location = New System.Drawing.Point(12, 4)
        Me.SSFrame1.TabIndex = 2
        Me.SSFrame1.Name = "SSFrame1"
        '
        'date_preleve
        '
        Me.date_preleve.AutoSize = False
        Me.date_preleve.Size = New System.Drawing.Size(167, 20)
        Me.date_preleve.Location = New System.Drawing.Point(130, 192)
        Me.date_preleve.TabIndex = 15
        Me.date_preleve.Text = "date_preleve"
        Me.date_preleve.AcceptsReturn = True
        Me.date_preleve.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.date_preleve.BackColor = System.Drawing.SystemColors.Window
        Me.date_preleve.CausesValidation = True
        Me.date_preleve.Enabled = True
        Me.date_preleve.ForeColor = System.Drawing.SystemColors.WindowText
        Me.date_preleve.HideSelection = True
        Me.date_preleve.ReadOnly = False
        Me.date_preleve.MaxLength = 0
        Me.date_preleve.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.date_preleve.Multiline = False
        Me.date_preleve.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.date_preleve.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.date_preleve.TabStop = True
        Me.date_preleve.Visible = True
        Me.date_preleve.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.date_preleve.Name = "date_preleve"
        '
        'ref_labo
        '
        Me.ref_labo.AutoSize = False
        Me.ref_labo.Size = New System.Drawing.Size(167, 20)
        Me.ref_labo.Location = New System.Drawing.Point(130, 283)
        Me.ref_labo.TabIndex = 14
        Me.ref_labo.Text = "ref_labo"
        Me.ref_labo.AcceptsReturn = True
        Me.ref_labo.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.ref_labo.BackColor = System.Drawing.SystemColors.Window
        Me.ref_labo.CausesValidation = True
        Me.ref_labo.Enabled = True
        Me.ref_labo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ref_labo.HideSelection = True
        Me.ref_labo.ReadOnly = False
        Me.ref_labo.MaxLength = 0
        Me.ref_labo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.ref_labo.Multiline = False
        Me.ref_labo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ref_labo.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.ref_labo.TabStop = True
        Me.ref_labo.Visible = True
        Me.ref_labo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ref_labo.Name = "ref_labo"
        '
        'bio_com
        '
        Me.bio_com.AutoSize = False
        Me.bio_com.Size = New System.Drawing.Size(240, 144)
        Me.bio_com.Location = New System.Drawing.Point(330, 158)
        Me.bio_com.Multiline = True
        Me.bio_com.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.bio_com.TabIndex = 13
        Me.bio_com.Text = "bio_com" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.bio_com.AcceptsReturn = True
        Me.bio_com.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.bio_com.BackColor = System.Drawing.SystemColors.Window
        Me.bio_com.CausesValidation = True
        Me.bio_com.Enabled = True
        Me.bio_com.ForeColor = System.Drawing.SystemColors.WindowText
        Me.bio_com.HideSelection = True
        Me.bio_com.ReadOnly = False
        Me.bio_com.MaxLength = 0
        Me.bio_com.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.bio_com.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bio_com.TabStop = True
        Me.bio_com.Visible = True
        Me.bio_com.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.bio_com.Name = "bio_com"
        '
        'labo
        '
        Me.labo.Size = New System.Drawing.Size(167, 21)
        Me.labo.Location = New System.Drawing.Point(130, 223)
        Me.labo.TabIndex = 12
        Me.labo.Text = "labo"
        Me.labo.BackColor = System.Drawing.SystemColors.Window
        Me.labo.CausesValidation = True
        Me.labo.Enabled = True
        Me.labo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.labo.IntegralHeight = True
        Me.labo.Cursor = System.Windows.Forms.Cursors.Default
        Me.labo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labo.Sorted = False
        Me.labo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.labo.TabStop = True
        Me.labo.Visible = True
        Me.labo.Name = "labo"
        '
        'via
        '
        Me.via.Size = New System.Drawing.Size(167, 21)
        Me.via.Location = New System.Drawing.Point(130, 253)
        Me.via.TabIndex = 11
        Me.via.Text = "via"
        Me.via.BackColor = System.Drawing.SystemColors.Window
        Me.via.CausesValidation = True
        Me.via.Enabled = True
        Me.via.ForeColor = System.Drawing.SystemColors.WindowText
        Me.via.IntegralHeight = True
        Me.via.Cursor = System.Windows.Forms.Cursors.Default
        Me.via.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.via.Sorted = False
        Me.via.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.via.TabStop = True
        Me.via.Visible = True
        Me.via.Name = "via"
        '
        'date_prescrit
        '
        Me.date_prescrit.AutoSize = False
        Me.date_prescrit.Size = New System.Drawing.Size(167, 20)
        Me.date_prescrit.Location = New System.Drawing.Point(130, 128)
        Me.date_prescrit.TabIndex = 10
        Me.date_prescrit.Text = "date_prescrit"
        Me.date_prescrit.AcceptsReturn = True
        Me.date_prescrit.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.date_prescrit.BackColor = System.Drawing.SystemColors.Window
        Me.date_prescrit.CausesValidation = True
        Me.date_prescrit.Enabled = True
        Me.date_prescrit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.date_prescrit.HideSelection = True
        Me.date_prescrit.ReadOnly = False
        Me.date_prescrit.MaxLength = 0
        Me.date_prescrit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.date_prescrit.Multiline = False
        Me.date_prescrit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.date_prescrit.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.date_prescrit.TabStop = True
        Me.date_prescrit.Visible = True
        Me.date_prescrit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.date_prescrit.Name = "date_prescrit"
        '
        'prescripteur
        '
        Me.prescripteur.Size = New System.Drawing.Size(167, 21)
        Me.prescripteur.Location = New System.Drawing.Point(130, 158)
        Me.prescripteur.TabIndex = 9
        Me.prescripteur.Text = "prescripteur"
        Me.prescripteur.BackColor = System.Drawing.SystemColors.Window
        Me.prescripteur.CausesValidation = True
        Me.prescripteur.Enabled = True
        Me.prescripteur.ForeColor = System.Drawing.SystemColors.WindowText
        Me.prescripteur.IntegralHeight = True
        Me.prescripteur.Cursor = System.Windows.Forms.Cursors.Default
        Me.prescripteur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.prescripteur.Sorted = False
        Me.prescripteur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.prescripteur.TabStop = True
        Me.prescripteur.Visible = True
        Me.prescripteur.Name = "prescripteur"
        '
        'tdate
        '
        Me.tdate.AutoSize = False
        Me.tdate.Size = New System.Drawing.Size(123, 20)
        Me.tdate.Location = New System.Drawing.Point(131, 15)
        Me.tdate.TabIndex = 5
        Me.tdate.Text = "tdate"
        Me.tdate.AcceptsReturn = True
        Me.tdate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.tdate.BackColor = System.Drawing.SystemColors.Window
        Me.tdate.CausesValidation = True
        Me.tdate.Enabled = True
        Me.tdate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tdate.HideSelection = True
        Me.tdate.ReadOnly = False
        Me.tdate.MaxLength = 0
        Me.tdate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tdate.Multiline = False
        Me.tdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tdate.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.tdate.TabStop = True
        Me.tdate.Visible = True
        Me.tdate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tdate.Name = "tdate"
        '
        'cmedecin
        '
        Me.cmedecin.Size = New System.Drawing.Size(203, 21)
        Me.cmedecin.Location = New System.Drawing.Point(130, 45)
        Me.cmedecin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmedecin.TabIndex = 4
        Me.cmedecin.BackColor = System.Drawing.SystemColors.Window
        Me.cmedecin.CausesValidation = True
        Me.cmedecin.Enabled = True
        Me.cmedecin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmedecin.IntegralHeight = True
        Me.cmedecin.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmedecin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmedecin.Sorted = False
        Me.cmedecin.TabStop = True
        Me.cmedecin.Visible = True
        Me.cmedecin.Name = "cmedecin"
        '
        'Cconsult
        '
        Me.Cconsult.Size = New System.Drawing.Size(441, 21)
        Me.Cconsult.Location = New System.Drawing.Point(129, 76)
        Me.Cconsult.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cconsult.TabIndex = 3
        Me.Cconsult.BackColor = System.Drawing.SystemColors.Window
        Me.Cconsult.CausesValidation = True
        Me.Cconsult.Enabled = True
        Me.Cconsult.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cconsult.IntegralHeight = True
        Me.Cconsult.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cconsult.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cconsult.Sorted = False
        Me.Cconsult.TabStop = True
        Me.Cconsult.Visible = True
        Me.Cconsult.Name = "Cconsult"
        '
        '_z_5
        '
        Me._z_5.BackColor = System.Drawing.Color.Transparent
        Me._z_5.Text = "Prélevé le :"
        Me._z_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_5.Size = New System.Drawing.Size(67, 16)
        Me._z_5.Location = New System.Drawing.Point(53, 194)
        Me._z_5.TabIndex = 23
        Me._z_5.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_5.Enabled = True
        Me._z_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_5.UseMnemonic = True
        Me._z_5.Visible = True
        Me._z_5.AutoSize = True
        Me._z_5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_5.Name = "_z_5"
        '
        '_z_0
        '
        Me._z_0.BackColor = System.Drawing.Color.Transparent
        Me._z_0.Text = "Référence labo :"
        Me._z_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_0.Size = New System.Drawing.Size(99, 16)
        Me._z_0.Location = New System.Drawing.Point(20, 282)
        Me._z_0.TabIndex = 22
        Me._z_0.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_0.Enabled = True
        Me._z_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_0.UseMnemonic = True
        Me._z_0.Visible = True
        Me._z_0.AutoSize = True
        Me._z_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_0.Name = "_z_0"
        '
        '_z_2
        '
        Me._z_2.BackColor = System.Drawing.Color.Transparent
        Me._z_2.Text = "Labo executant :"
        Me._z_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_2.Size = New System.Drawing.Size(97, 16)
        Me._z_2.Location = New System.Drawing.Point(23, 225)
        Me._z_2.TabIndex = 21
        Me._z_2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_2.Enabled = True
        Me._z_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_2.UseMnemonic = True
        Me._z_2.Visible = True
        Me._z_2.AutoSize = True
        Me._z_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_2.Name = "_z_2"
        '
        '_z_3
        '
        Me._z_3.BackColor = System.Drawing.Color.Transparent
        Me._z_3.Text = "Via labo :"
        Me._z_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_3.Size = New System.Drawing.Size(56, 16)
        Me._z_3.Location = New System.Drawing.Point(63, 251)
        Me._z_3.TabIndex = 20
        Me._z_3.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_3.Enabled = True
        Me._z_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_3.UseMnemonic = True
        Me._z_3.Visible = True
        Me._z_3.AutoSize = True
        Me._z_3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_3.Name = "_z_3"
        '
        '_z_4
        '
        Me._z_4.BackColor = System.Drawing.Color.Transparent
        Me._z_4.Text = "Prescripteur :"
        Me._z_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_4.Size = New System.Drawing.Size(78, 16)
        Me._z_4.Location = New System.Drawing.Point(44, 160)
        Me._z_4.TabIndex = 19
        Me._z_4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_4.Enabled = True
        Me._z_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_4.UseMnemonic = True
        Me._z_4.Visible = True
        Me._z_4.AutoSize = True
        Me._z_4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_4.Name = "_z_4"
        '
        '_z_7
        '
        Me._z_7.BackColor = System.Drawing.Color.Transparent
        Me._z_7.Text = "Archivage maison :"
        Me._z_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_7.Size = New System.Drawing.Size(114, 16)
        Me._z_7.Location = New System.Drawing.Point(328, 130)
        Me._z_7.TabIndex = 18
        Me._z_7.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_7.Enabled = True
        Me._z_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_7.UseMnemonic = True
        Me._z_7.Visible = True
        Me._z_7.AutoSize = True
        Me._z_7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_7.Name = "_z_7"
        '
        '_z_1
        '
        Me._z_1.BackColor = System.Drawing.Color.Transparent
        Me._z_1.Text = "Prescrit le :"
        Me._z_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_1.Size = New System.Drawing.Size(65, 16)
        Me._z_1.Location = New System.Drawing.Point(57, 129)
        Me._z_1.TabIndex = 17
        Me._z_1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_1.Enabled = True
        Me._z_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_1.UseMnemonic = True
        Me._z_1.Visible = True
        Me._z_1.AutoSize = True
        Me._z_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_1.Name = "_z_1"
        '
        'archive
        '
        Me.archive.BackColor = System.Drawing.Color.White
        Me.archive.Text = "archive"
        Me.archive.Size = New System.Drawing.Size(97, 19)
        Me.archive.Location = New System.Drawing.Point(472, 128)
        Me.archive.TabIndex = 16
        Me.archive.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.archive.Enabled = True
        Me.archive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.archive.Cursor = System.Windows.Forms.Cursors.Default
        Me.archive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.archive.UseMnemonic = True
        Me.archive.Visible = True
        Me.archive.AutoSize = False
        Me.archive.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.archive.Name = "archive"
        '
        '_z_10
        '
        Me._z_10.BackColor = System.Drawing.Color.Transparent
        Me._z_10.Text = "Date : "
        Me._z_10.Size = New System.Drawing.Size(38, 16)
        Me._z_10.Location = New System.Drawing.Point(87, 17)
        Me._z_10.TabIndex = 8
        Me._z_10.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_10.Enabled = True
        Me._z_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_10.UseMnemonic = True
        Me._z_10.Visible = True
        Me._z_10.AutoSize = True
        Me._z_10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_10.Name = "_z_10"
        '
        '_z_9
        '
        Me._z_9.BackColor = System.Drawing.Color.Transparent
        Me._z_9.Text = "Nom du médecin :"
        Me._z_9.Size = New System.Drawing.Size(108, 16)
        Me._z_9.Location = New System.Drawing.Point(14, 46)
        Me._z_9.TabIndex = 7
        Me._z_9.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_9.Enabled = True
        Me._z_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_9.UseMnemonic = True
        Me._z_9.Visible = True
        Me._z_9.AutoSize = True
        Me._z_9.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_9.Name = "_z_9"
        '
        '_z_8
        '
        Me._z_8.BackColor = System.Drawing.Color.Transparent
        Me._z_8.Text = "Consultation :"
        Me._z_8.Size = New System.Drawing.Size(79, 16)
        Me._z_8.Location = New System.Drawing.Point(42, 78)
        Me._z_8.TabIndex = 6
        Me._z_8.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_8.Enabled = True
        Me._z_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_8.UseMnemonic = True
        Me._z_8.Visible = True
        Me._z_8.AutoSize = True
        Me._z_8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_8.Name = "_z_8"
        '
        'ok
        '
        Me.ok.Text = "OK"
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.Location = New System.Drawing.Point(608, 16)
        Me.ok.TabIndex = 0
        Me.ok.Name = "ok"
        '
        'annule_frm
        '
        Me.annule_frm.Text = "Annuler"
        Me.annule_frm.Size = New System.Drawing.Size(85, 24)
        Me.annule_frm.Location = New System.Drawing.Point(608, 51)
        Me.annule_frm.TabIndex = 1
        Me.annule_frm.Name = "annule_frm"
        '
        'frmbio_adm
        '
        Me.Controls.Add(SSFrame1)
        Me.Controls.Add(ok)
        Me.Controls.Add(annule_frm)
        Me.SSFrame1.Controls.Add(date_preleve)
        Me.SSFrame1.Controls.Add(ref_labo)
        Me.SSFrame1.Controls.Add(bio_com)
        Me.SSFrame1.Controls.Add(labo)
        Me.SSFrame1.Controls.Add(via)
        Me.SSFrame1.Controls.Add(date_prescrit)
        Me.SSFrame1.Controls.Add(prescripteur)
        Me.SSFrame1.Controls.Add(tdate)
        Me.SSFrame1.Controls.Add(cmedecin)
        Me.SSFrame1.Controls.Add(Cconsult)
        Me.SSFrame1.Controls.Add(_z_5)
        Me.SSFrame1.Controls.Add(_z_0)
        Me.SSFrame1.Controls.Add(_z_2)
        Me.SSFrame1.Controls.Add(_z_3)
        Me.SSFrame1.Controls.Add(_z_4)
        Me.SSFrame1.Controls.Add(_z_7)
        Me.SSFrame1.Controls.Add(_z_1)
        Me.SSFrame1.Controls.Add(archive)
        Me.SSFrame1.Controls.Add(_z_10)
        Me.SSFrame1.Controls.Add(_z_9)
        Me.SSFrame1.Controls.Add(_z_8)
        Me.SSFrame1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
