<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmtrf_cpt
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
	Public WithEvents texte As CTRLTeltarex.RichTextBoxPrintCtrl
	Public WithEvents _tdate_1 As System.Windows.Forms.TextBox
	Public WithEvents _tdate_0 As System.Windows.Forms.TextBox
	Public WithEvents fisc As System.Windows.Forms.CheckBox
	Public WithEvents _auto_3 As System.Windows.Forms.Button
	Public WithEvents _auto_2 As System.Windows.Forms.Button
	Public WithEvents _auto_1 As System.Windows.Forms.Button
	Public WithEvents _auto_0 As System.Windows.Forms.Button
	Public WithEvents _zz_1 As System.Windows.Forms.Label
	Public WithEvents _zz_0 As System.Windows.Forms.Label
	Public WithEvents _z_2 As System.Windows.Forms.GroupBox
	Public WithEvents nom_fichier As System.Windows.Forms.TextBox
	Public WithEvents _choix_2 As System.Windows.Forms.RadioButton
	Public WithEvents _choix_1 As System.Windows.Forms.RadioButton
	Public WithEvents _choix_0 As System.Windows.Forms.RadioButton
	Public WithEvents _zz_4 As System.Windows.Forms.Label
	Public WithEvents _z_0 As System.Windows.Forms.GroupBox
	Public WithEvents code_compta As System.Windows.Forms.TextBox
	Public WithEvents code_tiers As System.Windows.Forms.TextBox
	Public WithEvents code_analytique As System.Windows.Forms.TextBox
	Public WithEvents _zz_3 As System.Windows.Forms.Label
	Public WithEvents _code_3 As System.Windows.Forms.Label
	Public WithEvents _zz_5 As System.Windows.Forms.Label
	Public WithEvents SSciel As System.Windows.Forms.GroupBox
	Public WithEvents zzz As System.Windows.Forms.GroupBox
	Public WithEvents annule_frm As System.Windows.Forms.Button
	Public WithEvents ok As System.Windows.Forms.Button
	Public WithEvents liste As System.Windows.Forms.Button
	Public WithEvents transfere As System.Windows.Forms.Button
	Public WithEvents auto_Renamed As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Public WithEvents choix As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents code As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents tdate As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents z As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
	Public WithEvents zz As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.zzz = New System.Windows.Forms.GroupBox
		Me.texte = New CTRLTeltarex.RichTextBoxPrintCtrl
		Me._z_2 = New System.Windows.Forms.GroupBox
		Me._tdate_1 = New System.Windows.Forms.TextBox
		Me._tdate_0 = New System.Windows.Forms.TextBox
		Me.fisc = New System.Windows.Forms.CheckBox
		Me._auto_3 = New System.Windows.Forms.Button
		Me._auto_2 = New System.Windows.Forms.Button
		Me._auto_1 = New System.Windows.Forms.Button
		Me._auto_0 = New System.Windows.Forms.Button
		Me._zz_1 = New System.Windows.Forms.Label
		Me._zz_0 = New System.Windows.Forms.Label
		Me._z_0 = New System.Windows.Forms.GroupBox
		Me.nom_fichier = New System.Windows.Forms.TextBox
		Me._choix_2 = New System.Windows.Forms.RadioButton
		Me._choix_1 = New System.Windows.Forms.RadioButton
		Me._choix_0 = New System.Windows.Forms.RadioButton
		Me._zz_4 = New System.Windows.Forms.Label
		Me.SSciel = New System.Windows.Forms.GroupBox
		Me.code_compta = New System.Windows.Forms.TextBox
		Me.code_tiers = New System.Windows.Forms.TextBox
		Me.code_analytique = New System.Windows.Forms.TextBox
		Me._zz_3 = New System.Windows.Forms.Label
		Me._code_3 = New System.Windows.Forms.Label
		Me._zz_5 = New System.Windows.Forms.Label
		Me.annule_frm = New System.Windows.Forms.Button
		Me.ok = New System.Windows.Forms.Button
		Me.liste = New System.Windows.Forms.Button
		Me.transfere = New System.Windows.Forms.Button
		Me.auto_Renamed = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.choix = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.code = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.tdate = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.z = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
		Me.zz = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.zzz.SuspendLayout()
		Me._z_2.SuspendLayout()
		Me._z_0.SuspendLayout()
		Me.SSciel.SuspendLayout()
		CType(Me.auto_Renamed, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.choix, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.code, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.tdate, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.z, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.zz, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.zzz.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.zzz.Controls.Add(Me.texte)
		Me.zzz.Controls.Add(Me._z_2)
		Me.zzz.Controls.Add(Me._z_0)
		Me.zzz.Controls.Add(Me.SSciel)
		Me.zzz.ForeColor = System.Drawing.SystemColors.ControlText
		Me.zzz.Location = New System.Drawing.Point(14, 12)
		Me.zzz.Name = "zzz"
		Me.zzz.Padding = New System.Windows.Forms.Padding(0)
		Me.zzz.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.zzz.Size = New System.Drawing.Size(609, 381)
		Me.zzz.TabIndex = 18
		Me.zzz.TabStop = False
		texte.BackColor = System.Drawing.SystemColors.Info
		Me.texte.Location = New System.Drawing.Point(3, 8)
		Me.texte.Name = "texte"
		Me.texte.Size = New System.Drawing.Size(386, 355)
		Me.texte.TabIndex = 0
		Me.texte.Text = ""
		Me._z_2.BackColor = System.Drawing.SystemColors.Control
		Me._z_2.Controls.Add(Me._tdate_1)
		Me._z_2.Controls.Add(Me._tdate_0)
		Me._z_2.Controls.Add(Me.fisc)
		Me._z_2.Controls.Add(Me._auto_3)
		Me._z_2.Controls.Add(Me._auto_2)
		Me._z_2.Controls.Add(Me._auto_1)
		Me._z_2.Controls.Add(Me._auto_0)
		Me._z_2.Controls.Add(Me._zz_1)
		Me._z_2.Controls.Add(Me._zz_0)
		Me._z_2.ForeColor = System.Drawing.Color.Black
		Me.z.SetIndex(Me._z_2, CType(2, Short))
		Me._z_2.Location = New System.Drawing.Point(404, 8)
		Me._z_2.Name = "_z_2"
		Me._z_2.Padding = New System.Windows.Forms.Padding(0)
		Me._z_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._z_2.Size = New System.Drawing.Size(193, 139)
		Me._z_2.TabIndex = 19
		Me._z_2.TabStop = False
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
		Me.fisc.BackColor = System.Drawing.SystemColors.Control
		Me.fisc.Cursor = System.Windows.Forms.Cursors.Default
		Me.fisc.ForeColor = System.Drawing.SystemColors.ControlText
		Me.fisc.Location = New System.Drawing.Point(15, 117)
		Me.fisc.Name = "fisc"
		Me.fisc.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.fisc.Size = New System.Drawing.Size(172, 16)
		Me.fisc.TabIndex = 6
		Me.fisc.Text = "Impression pour le fisc"
		Me.fisc.UseVisualStyleBackColor = False
		Me.fisc.Visible = False
		Me._auto_3.BackColor = System.Drawing.SystemColors.Control
		Me._auto_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._auto_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.auto_Renamed.SetIndex(Me._auto_3, CType(3, Short))
		Me._auto_3.Location = New System.Drawing.Point(100, 94)
		Me._auto_3.Name = "_auto_3"
		Me._auto_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._auto_3.Size = New System.Drawing.Size(79, 15)
		Me._auto_3.TabIndex = 5
		Me._auto_3.Text = "Année"
		Me._auto_3.UseVisualStyleBackColor = False
		Me._auto_2.BackColor = System.Drawing.SystemColors.Control
		Me._auto_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._auto_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.auto_Renamed.SetIndex(Me._auto_2, CType(2, Short))
		Me._auto_2.Location = New System.Drawing.Point(12, 94)
		Me._auto_2.Name = "_auto_2"
		Me._auto_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._auto_2.Size = New System.Drawing.Size(79, 15)
		Me._auto_2.TabIndex = 4
		Me._auto_2.Text = "Mois"
		Me._auto_2.UseVisualStyleBackColor = False
		Me._auto_1.BackColor = System.Drawing.SystemColors.Control
		Me._auto_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._auto_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.auto_Renamed.SetIndex(Me._auto_1, CType(1, Short))
		Me._auto_1.Location = New System.Drawing.Point(100, 72)
		Me._auto_1.Name = "_auto_1"
		Me._auto_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._auto_1.Size = New System.Drawing.Size(79, 15)
		Me._auto_1.TabIndex = 3
		Me._auto_1.Text = "Semaine"
		Me._auto_1.UseVisualStyleBackColor = False
		Me._auto_0.BackColor = System.Drawing.SystemColors.Control
		Me._auto_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._auto_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.auto_Renamed.SetIndex(Me._auto_0, CType(0, Short))
		Me._auto_0.Location = New System.Drawing.Point(12, 72)
		Me._auto_0.Name = "_auto_0"
		Me._auto_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._auto_0.Size = New System.Drawing.Size(79, 15)
		Me._auto_0.TabIndex = 2
		Me._auto_0.Text = "Aujourd'hui"
		Me._auto_0.UseVisualStyleBackColor = False
		Me._zz_1.AutoSize = True
		Me._zz_1.BackColor = System.Drawing.Color.Transparent
		Me._zz_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._zz_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.zz.SetIndex(Me._zz_1, CType(1, Short))
		Me._zz_1.Location = New System.Drawing.Point(24, 44)
		Me._zz_1.Name = "_zz_1"
		Me._zz_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._zz_1.Size = New System.Drawing.Size(65, 13)
		Me._zz_1.TabIndex = 21
		Me._zz_1.Text = "Date de fin :"
		Me._zz_0.AutoSize = True
		Me._zz_0.BackColor = System.Drawing.Color.Transparent
		Me._zz_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._zz_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.zz.SetIndex(Me._zz_0, CType(0, Short))
		Me._zz_0.Location = New System.Drawing.Point(10, 20)
		Me._zz_0.Name = "_zz_0"
		Me._zz_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._zz_0.Size = New System.Drawing.Size(81, 13)
		Me._zz_0.TabIndex = 20
		Me._zz_0.Text = "Date de début :"
		Me._z_0.BackColor = System.Drawing.SystemColors.Control
		Me._z_0.Controls.Add(Me.nom_fichier)
		Me._z_0.Controls.Add(Me._choix_2)
		Me._z_0.Controls.Add(Me._choix_1)
		Me._z_0.Controls.Add(Me._choix_0)
		Me._z_0.Controls.Add(Me._zz_4)
		Me._z_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.z.SetIndex(Me._z_0, CType(0, Short))
		Me._z_0.Location = New System.Drawing.Point(404, 150)
		Me._z_0.Name = "_z_0"
		Me._z_0.Padding = New System.Windows.Forms.Padding(0)
		Me._z_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._z_0.Size = New System.Drawing.Size(193, 113)
		Me._z_0.TabIndex = 22
		Me._z_0.TabStop = False
		Me.nom_fichier.AcceptsReturn = True
		Me.nom_fichier.BackColor = System.Drawing.SystemColors.Window
		Me.nom_fichier.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.nom_fichier.ForeColor = System.Drawing.SystemColors.WindowText
		Me.nom_fichier.Location = New System.Drawing.Point(88, 16)
		Me.nom_fichier.MaxLength = 0
		Me.nom_fichier.Name = "nom_fichier"
		Me.nom_fichier.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.nom_fichier.Size = New System.Drawing.Size(97, 20)
		Me.nom_fichier.TabIndex = 7
		Me.nom_fichier.Text = "Text2"
		Me._choix_2.BackColor = System.Drawing.SystemColors.Control
		Me._choix_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._choix_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.choix.SetIndex(Me._choix_2, CType(2, Short))
		Me._choix_2.Location = New System.Drawing.Point(12, 84)
		Me._choix_2.Name = "_choix_2"
		Me._choix_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._choix_2.Size = New System.Drawing.Size(173, 15)
		Me._choix_2.TabIndex = 10
		Me._choix_2.TabStop = True
		Me._choix_2.Text = "Toutes les recettes"
		Me._choix_2.UseVisualStyleBackColor = False
		Me._choix_1.BackColor = System.Drawing.SystemColors.Control
		Me._choix_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._choix_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.choix.SetIndex(Me._choix_1, CType(1, Short))
		Me._choix_1.Location = New System.Drawing.Point(12, 66)
		Me._choix_1.Name = "_choix_1"
		Me._choix_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._choix_1.Size = New System.Drawing.Size(173, 15)
		Me._choix_1.TabIndex = 9
		Me._choix_1.TabStop = True
		Me._choix_1.Text = "Les recettes déja transférées"
		Me._choix_1.UseVisualStyleBackColor = False
		Me._choix_0.BackColor = System.Drawing.SystemColors.Control
		Me._choix_0.Checked = True
		Me._choix_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._choix_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.choix.SetIndex(Me._choix_0, CType(0, Short))
		Me._choix_0.Location = New System.Drawing.Point(12, 48)
		Me._choix_0.Name = "_choix_0"
		Me._choix_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._choix_0.Size = New System.Drawing.Size(173, 15)
		Me._choix_0.TabIndex = 8
		Me._choix_0.TabStop = True
		Me._choix_0.Text = "Les recettes non transférées"
		Me._choix_0.UseVisualStyleBackColor = False
		Me._zz_4.AutoSize = True
		Me._zz_4.BackColor = System.Drawing.SystemColors.Control
		Me._zz_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._zz_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.zz.SetIndex(Me._zz_4, CType(4, Short))
		Me._zz_4.Location = New System.Drawing.Point(12, 18)
		Me._zz_4.Name = "_zz_4"
		Me._zz_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._zz_4.Size = New System.Drawing.Size(81, 13)
		Me._zz_4.TabIndex = 27
		Me._zz_4.Text = "Nom du fichier :"
		Me.SSciel.BackColor = System.Drawing.SystemColors.Control
		Me.SSciel.Controls.Add(Me.code_compta)
		Me.SSciel.Controls.Add(Me.code_tiers)
		Me.SSciel.Controls.Add(Me.code_analytique)
		Me.SSciel.Controls.Add(Me._zz_3)
		Me.SSciel.Controls.Add(Me._code_3)
		Me.SSciel.Controls.Add(Me._zz_5)
		Me.SSciel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.SSciel.Location = New System.Drawing.Point(404, 268)
		Me.SSciel.Name = "SSciel"
		Me.SSciel.Padding = New System.Windows.Forms.Padding(0)
		Me.SSciel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSciel.Size = New System.Drawing.Size(193, 95)
		Me.SSciel.TabIndex = 23
		Me.SSciel.TabStop = False
		Me.SSciel.Text = "Comptabilité CIEL"
		Me.SSciel.Visible = False
		Me.code_compta.AcceptsReturn = True
		Me.code_compta.BackColor = System.Drawing.SystemColors.Window
		Me.code_compta.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.code_compta.ForeColor = System.Drawing.SystemColors.WindowText
		Me.code_compta.Location = New System.Drawing.Point(86, 18)
		Me.code_compta.MaxLength = 0
		Me.code_compta.Name = "code_compta"
		Me.code_compta.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.code_compta.Size = New System.Drawing.Size(97, 20)
		Me.code_compta.TabIndex = 11
		Me.code_tiers.AcceptsReturn = True
		Me.code_tiers.BackColor = System.Drawing.SystemColors.Window
		Me.code_tiers.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.code_tiers.ForeColor = System.Drawing.SystemColors.WindowText
		Me.code_tiers.Location = New System.Drawing.Point(86, 42)
		Me.code_tiers.MaxLength = 0
		Me.code_tiers.Name = "code_tiers"
		Me.code_tiers.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.code_tiers.Size = New System.Drawing.Size(97, 20)
		Me.code_tiers.TabIndex = 12
		Me.code_analytique.AcceptsReturn = True
		Me.code_analytique.BackColor = System.Drawing.SystemColors.Window
		Me.code_analytique.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.code_analytique.ForeColor = System.Drawing.SystemColors.WindowText
		Me.code_analytique.Location = New System.Drawing.Point(86, 66)
		Me.code_analytique.MaxLength = 0
		Me.code_analytique.Name = "code_analytique"
		Me.code_analytique.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.code_analytique.Size = New System.Drawing.Size(97, 20)
		Me.code_analytique.TabIndex = 13
		Me._zz_3.AutoSize = True
		Me._zz_3.BackColor = System.Drawing.SystemColors.Control
		Me._zz_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._zz_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.zz.SetIndex(Me._zz_3, CType(3, Short))
		Me._zz_3.Location = New System.Drawing.Point(8, 20)
		Me._zz_3.Name = "_zz_3"
		Me._zz_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._zz_3.Size = New System.Drawing.Size(82, 13)
		Me._zz_3.TabIndex = 26
		Me._zz_3.Text = "  Code compta :"
		Me._code_3.AutoSize = True
		Me._code_3.BackColor = System.Drawing.SystemColors.Control
		Me._code_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._code_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.code.SetIndex(Me._code_3, CType(3, Short))
		Me._code_3.Location = New System.Drawing.Point(16, 44)
		Me._code_3.Name = "_code_3"
		Me._code_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._code_3.Size = New System.Drawing.Size(75, 13)
		Me._code_3.TabIndex = 25
		Me._code_3.Text = "Code de tiers :"
		Me._zz_5.AutoSize = True
		Me._zz_5.BackColor = System.Drawing.SystemColors.Control
		Me._zz_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._zz_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.zz.SetIndex(Me._zz_5, CType(5, Short))
		Me._zz_5.Location = New System.Drawing.Point(22, 68)
		Me._zz_5.Name = "_zz_5"
		Me._zz_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._zz_5.Size = New System.Drawing.Size(69, 13)
		Me._zz_5.TabIndex = 24
		Me._zz_5.Text = "Code analy. :"
		Me.annule_frm.BackColor = System.Drawing.SystemColors.Control
		Me.annule_frm.Cursor = System.Windows.Forms.Cursors.Default
		Me.annule_frm.ForeColor = System.Drawing.SystemColors.ControlText
		Me.annule_frm.Location = New System.Drawing.Point(638, 63)
		Me.annule_frm.Name = "annule_frm"
		Me.annule_frm.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.annule_frm.Size = New System.Drawing.Size(85, 24)
		Me.annule_frm.TabIndex = 16
		Me.annule_frm.Text = "Annuler"
		Me.annule_frm.UseVisualStyleBackColor = False
		Me.ok.BackColor = System.Drawing.SystemColors.Control
		Me.ok.Cursor = System.Windows.Forms.Cursors.Default
		Me.ok.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ok.Location = New System.Drawing.Point(638, 30)
		Me.ok.Name = "ok"
		Me.ok.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ok.Size = New System.Drawing.Size(85, 24)
		Me.ok.TabIndex = 17
		Me.ok.Text = "OK"
		Me.ok.UseVisualStyleBackColor = False
		Me.liste.BackColor = System.Drawing.SystemColors.Control
		Me.liste.Cursor = System.Windows.Forms.Cursors.Default
		Me.liste.ForeColor = System.Drawing.SystemColors.ControlText
		Me.liste.Location = New System.Drawing.Point(638, 202)
		Me.liste.Name = "liste"
		Me.liste.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.liste.Size = New System.Drawing.Size(85, 24)
		Me.liste.TabIndex = 14
		Me.liste.Text = "Lister"
		Me.liste.UseVisualStyleBackColor = False
		Me.transfere.BackColor = System.Drawing.SystemColors.Control
		Me.transfere.Cursor = System.Windows.Forms.Cursors.Default
		Me.transfere.ForeColor = System.Drawing.SystemColors.ControlText
		Me.transfere.Location = New System.Drawing.Point(638, 238)
		Me.transfere.Name = "transfere"
		Me.transfere.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.transfere.Size = New System.Drawing.Size(85, 24)
		Me.transfere.TabIndex = 15
		Me.transfere.Text = "Transferer"
		Me.transfere.UseVisualStyleBackColor = False
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(734, 405)
		Me.ControlBox = False
		Me.Controls.Add(zzz)
		Me.Controls.Add(annule_frm)
		Me.Controls.Add(ok)
		Me.Controls.Add(liste)
		Me.Controls.Add(transfere)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(33, 117)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmtrf_cpt"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Transfert de la comptabilité"
		Me.zzz.ResumeLayout(False)
		Me._z_2.ResumeLayout(False)
		Me._z_2.PerformLayout()
		Me._z_0.ResumeLayout(False)
		Me._z_0.PerformLayout()
		Me.SSciel.ResumeLayout(False)
		Me.SSciel.PerformLayout()
		CType(Me.auto_Renamed, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.choix, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.code, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.tdate, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.z, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.zz, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
