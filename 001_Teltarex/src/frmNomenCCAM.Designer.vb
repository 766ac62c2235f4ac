<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmNomenCCAM
	Inherits System.Windows.Forms.Form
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
	Public WithEvents modifie As System.Windows.Forms.Button
	Public WithEvents enregistre As System.Windows.Forms.Button
	Public WithEvents ajoute As System.Windows.Forms.Button
	Public WithEvents efface As System.Windows.Forms.Button
	Public WithEvents annule As System.Windows.Forms.Button
	Public WithEvents ok As System.Windows.Forms.Button
	Public WithEvents BDuplic As System.Windows.Forms.Button
	Public WithEvents btn_print As System.Windows.Forms.Button
	Public WithEvents Tnom As System.Windows.Forms.TextBox
    Public WithEvents Cnom As System.Windows.Forms.ComboBox
    Public WithEvents remarqueCCAM As System.Windows.Forms.TextBox
    Public WithEvents _zz_1 As System.Windows.Forms.GroupBox
    Public WithEvents GridCCAM As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents _idf_0 As System.Windows.Forms.CheckBox
    Public WithEvents _idf_1 As System.Windows.Forms.CheckBox
    Public WithEvents _idf_2 As System.Windows.Forms.CheckBox
    Public WithEvents _idf_3 As System.Windows.Forms.CheckBox
    Public WithEvents ajoute_acte As System.Windows.Forms.Button
    Public WithEvents efface_acte As System.Windows.Forms.Button
    Public WithEvents modifie_acte As System.Windows.Forms.Button
    Public WithEvents _x_3 As System.Windows.Forms.Label
    Public WithEvents labacte As System.Windows.Forms.Label
    Public WithEvents lab_grid As System.Windows.Forms.Label
    Public WithEvents LInfos As System.Windows.Forms.Label
    Public WithEvents _zz_5 As System.Windows.Forms.GroupBox
    Public WithEvents cqualificatif As System.Windows.Forms.ComboBox
    Public WithEvents FrQualif As System.Windows.Forms.GroupBox
    Public WithEvents cexo_tmCCAM As System.Windows.Forms.ComboBox
    Public WithEvents FrExo As System.Windows.Forms.GroupBox
    Public WithEvents cnomenclature As System.Windows.Forms.ComboBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents FrNGAP As System.Windows.Forms.GroupBox
    Public WithEvents TNomenDef As System.Windows.Forms.TextBox
    Public WithEvents bNomenDef As System.Windows.Forms.Button
    Public WithEvents _zz_0 As System.Windows.Forms.GroupBox
    Public WithEvents tout_ As System.Windows.Forms.GroupBox
	Public WithEvents idf As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
	Public WithEvents x As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents zz As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNomenCCAM))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.modifie = New System.Windows.Forms.Button()
		Me.enregistre = New System.Windows.Forms.Button()
		Me.ajoute = New System.Windows.Forms.Button()
		Me.efface = New System.Windows.Forms.Button()
		Me.annule = New System.Windows.Forms.Button()
		Me.ok = New System.Windows.Forms.Button()
		Me.BDuplic = New System.Windows.Forms.Button()
		Me.btn_print = New System.Windows.Forms.Button()
		Me.tout_ = New System.Windows.Forms.GroupBox()
		Me.Tnom = New System.Windows.Forms.TextBox()
		Me.Cnom = New System.Windows.Forms.ComboBox()
		Me._zz_1 = New System.Windows.Forms.GroupBox()
		Me.remarqueCCAM = New System.Windows.Forms.TextBox()
		Me._zz_5 = New System.Windows.Forms.GroupBox()
		Me.GridCCAM = New AxMSFlexGridLib.AxMSFlexGrid()
		Me._idf_0 = New System.Windows.Forms.CheckBox()
		Me._idf_1 = New System.Windows.Forms.CheckBox()
		Me._idf_2 = New System.Windows.Forms.CheckBox()
		Me._idf_3 = New System.Windows.Forms.CheckBox()
		Me.ajoute_acte = New System.Windows.Forms.Button()
		Me.efface_acte = New System.Windows.Forms.Button()
		Me.modifie_acte = New System.Windows.Forms.Button()
		Me._x_3 = New System.Windows.Forms.Label()
		Me.labacte = New System.Windows.Forms.Label()
		Me.lab_grid = New System.Windows.Forms.Label()
		Me.LInfos = New System.Windows.Forms.Label()
		Me.FrQualif = New System.Windows.Forms.GroupBox()
		Me.cqualificatif = New System.Windows.Forms.ComboBox()
		Me.FrExo = New System.Windows.Forms.GroupBox()
		Me.cexo_tmCCAM = New System.Windows.Forms.ComboBox()
		Me.FrNGAP = New System.Windows.Forms.GroupBox()
		Me.cnomenclature = New System.Windows.Forms.ComboBox()
		Me.Label2 = New System.Windows.Forms.Label()
		Me._zz_0 = New System.Windows.Forms.GroupBox()
		Me.TNomenDef = New System.Windows.Forms.TextBox()
		Me.bNomenDef = New System.Windows.Forms.Button()
		Me.idf = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
		Me.x = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
		Me.zz = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
		Me.tout_.SuspendLayout()
		Me._zz_1.SuspendLayout()
		Me._zz_5.SuspendLayout()
		CType(Me.GridCCAM, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FrQualif.SuspendLayout()
		Me.FrExo.SuspendLayout()
		Me.FrNGAP.SuspendLayout()
		Me._zz_0.SuspendLayout()
		CType(Me.idf, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.x, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.zz, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'modifie
		'
		Me.modifie.BackColor = System.Drawing.SystemColors.Control
		Me.modifie.Cursor = System.Windows.Forms.Cursors.Default
		Me.modifie.ForeColor = System.Drawing.SystemColors.ControlText
		Me.modifie.Location = New System.Drawing.Point(688, 156)
		Me.modifie.Name = "modifie"
		Me.modifie.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.modifie.Size = New System.Drawing.Size(85, 24)
		Me.modifie.TabIndex = 17
		Me.modifie.Text = "Modifier"
		Me.modifie.UseVisualStyleBackColor = False
		'
		'enregistre
		'
		Me.enregistre.BackColor = System.Drawing.SystemColors.Control
		Me.enregistre.Cursor = System.Windows.Forms.Cursors.Default
		Me.enregistre.ForeColor = System.Drawing.SystemColors.ControlText
		Me.enregistre.Location = New System.Drawing.Point(688, 264)
		Me.enregistre.Name = "enregistre"
		Me.enregistre.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.enregistre.Size = New System.Drawing.Size(85, 24)
		Me.enregistre.TabIndex = 18
		Me.enregistre.Text = "Enregistrer"
		Me.enregistre.UseVisualStyleBackColor = False
		'
		'ajoute
		'
		Me.ajoute.BackColor = System.Drawing.SystemColors.Control
		Me.ajoute.Cursor = System.Windows.Forms.Cursors.Default
		Me.ajoute.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ajoute.Location = New System.Drawing.Point(688, 124)
		Me.ajoute.Name = "ajoute"
		Me.ajoute.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ajoute.Size = New System.Drawing.Size(85, 24)
		Me.ajoute.TabIndex = 19
		Me.ajoute.Text = "Ajouter"
		Me.ajoute.UseVisualStyleBackColor = False
		'
		'efface
		'
		Me.efface.BackColor = System.Drawing.SystemColors.Control
		Me.efface.Cursor = System.Windows.Forms.Cursors.Default
		Me.efface.ForeColor = System.Drawing.SystemColors.ControlText
		Me.efface.Location = New System.Drawing.Point(688, 188)
		Me.efface.Name = "efface"
		Me.efface.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.efface.Size = New System.Drawing.Size(85, 24)
		Me.efface.TabIndex = 20
		Me.efface.Text = "Effacer"
		Me.efface.UseVisualStyleBackColor = False
		'
		'annule
		'
		Me.annule.BackColor = System.Drawing.SystemColors.Control
		Me.annule.Cursor = System.Windows.Forms.Cursors.Default
		Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
		Me.annule.Location = New System.Drawing.Point(688, 55)
		Me.annule.Name = "annule"
		Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.annule.Size = New System.Drawing.Size(85, 24)
		Me.annule.TabIndex = 21
		Me.annule.Text = "Annuler"
		Me.annule.UseVisualStyleBackColor = False
		'
		'ok
		'
		Me.ok.BackColor = System.Drawing.SystemColors.Control
		Me.ok.Cursor = System.Windows.Forms.Cursors.Default
		Me.ok.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ok.Location = New System.Drawing.Point(688, 24)
		Me.ok.Name = "ok"
		Me.ok.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ok.Size = New System.Drawing.Size(85, 24)
		Me.ok.TabIndex = 22
		Me.ok.Text = "OK"
		Me.ok.UseVisualStyleBackColor = False
		'
		'BDuplic
		'
		Me.BDuplic.BackColor = System.Drawing.SystemColors.Control
		Me.BDuplic.Cursor = System.Windows.Forms.Cursors.Default
		Me.BDuplic.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BDuplic.Location = New System.Drawing.Point(688, 224)
		Me.BDuplic.Name = "BDuplic"
		Me.BDuplic.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BDuplic.Size = New System.Drawing.Size(85, 24)
		Me.BDuplic.TabIndex = 34
		Me.BDuplic.Text = "Dupliquer"
		Me.BDuplic.UseVisualStyleBackColor = False
		Me.BDuplic.Visible = False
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
		Me.btn_print.TabIndex = 35
		Me.btn_print.Text = "Imprimer"
		Me.btn_print.UseVisualStyleBackColor = False
		'
		'tout_
		'
		Me.tout_.BackColor = System.Drawing.SystemColors.Control
		Me.tout_.Controls.Add(Me.Tnom)
		Me.tout_.Controls.Add(Me.Cnom)
		Me.tout_.Controls.Add(Me._zz_1)
		Me.tout_.Controls.Add(Me._zz_5)
		Me.tout_.Controls.Add(Me.FrQualif)
		Me.tout_.Controls.Add(Me.FrExo)
		Me.tout_.Controls.Add(Me.FrNGAP)
		Me.tout_.Controls.Add(Me._zz_0)
		Me.tout_.ForeColor = System.Drawing.Color.FromArgb(128, 0, 0)
		Me.tout_.Location = New System.Drawing.Point(9, 8)
		Me.tout_.Name = "tout_"
		Me.tout_.Padding = New System.Windows.Forms.Padding(0)
		Me.tout_.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tout_.Size = New System.Drawing.Size(670, 523)
		Me.tout_.TabIndex = 0
		Me.tout_.TabStop = False
		Me.tout_.Text = "Détails de la nomenclature"
		'
		'Tnom
		'
		Me.Tnom.AcceptsReturn = True
		Me.Tnom.BackColor = System.Drawing.SystemColors.Window
		Me.Tnom.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Tnom.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Tnom.Location = New System.Drawing.Point(8, 24)
		Me.Tnom.MaxLength = 0
		Me.Tnom.Name = "Tnom"
		Me.Tnom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Tnom.Size = New System.Drawing.Size(637, 21)
		Me.Tnom.TabIndex = 32
		Me.Tnom.Visible = False
		'
		'Cnom
		'
		Me.Cnom.BackColor = System.Drawing.SystemColors.Window
		Me.Cnom.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cnom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Cnom.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Cnom.Location = New System.Drawing.Point(8, 24)
		Me.Cnom.Name = "Cnom"
		Me.Cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cnom.Size = New System.Drawing.Size(654, 21)
		Me.Cnom.Sorted = True
		Me.Cnom.TabIndex = 2
		'
		'_zz_1
		'
		Me._zz_1.BackColor = System.Drawing.SystemColors.Control
		Me._zz_1.Controls.Add(Me.remarqueCCAM)
		Me._zz_1.ForeColor = System.Drawing.Color.FromArgb(128, 0, 0)
		Me.zz.SetIndex(Me._zz_1, CType(1, Short))
		Me._zz_1.Location = New System.Drawing.Point(376, 104)
		Me._zz_1.Name = "_zz_1"
		Me._zz_1.Padding = New System.Windows.Forms.Padding(0)
		Me._zz_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._zz_1.Size = New System.Drawing.Size(283, 353)
		Me._zz_1.TabIndex = 1
		Me._zz_1.TabStop = False
		Me._zz_1.Text = "Remarques"
		'
		'remarqueCCAM
		'
		Me.remarqueCCAM.AcceptsReturn = True
		Me.remarqueCCAM.BackColor = System.Drawing.SystemColors.Window
		Me.remarqueCCAM.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.remarqueCCAM.ForeColor = System.Drawing.Color.Red
		Me.remarqueCCAM.Location = New System.Drawing.Point(8, 16)
		Me.remarqueCCAM.MaxLength = 0
		Me.remarqueCCAM.Multiline = True
		Me.remarqueCCAM.Name = "remarqueCCAM"
		Me.remarqueCCAM.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.remarqueCCAM.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.remarqueCCAM.Size = New System.Drawing.Size(268, 332)
		Me.remarqueCCAM.TabIndex = 11
		Me.remarqueCCAM.Visible = False
		Me.remarqueCCAM.WordWrap = False
		'
		'_zz_5
		'
		Me._zz_5.BackColor = System.Drawing.SystemColors.Control
		Me._zz_5.Controls.Add(Me.GridCCAM)
		Me._zz_5.Controls.Add(Me._idf_0)
		Me._zz_5.Controls.Add(Me._idf_1)
		Me._zz_5.Controls.Add(Me._idf_2)
		Me._zz_5.Controls.Add(Me._idf_3)
		Me._zz_5.Controls.Add(Me.ajoute_acte)
		Me._zz_5.Controls.Add(Me.efface_acte)
		Me._zz_5.Controls.Add(Me.modifie_acte)
		Me._zz_5.Controls.Add(Me._x_3)
		Me._zz_5.Controls.Add(Me.labacte)
		Me._zz_5.Controls.Add(Me.lab_grid)
		Me._zz_5.Controls.Add(Me.LInfos)
		Me._zz_5.ForeColor = System.Drawing.Color.FromArgb(128, 0, 0)
		Me.zz.SetIndex(Me._zz_5, CType(5, Short))
		Me._zz_5.Location = New System.Drawing.Point(8, 104)
		Me._zz_5.Name = "_zz_5"
		Me._zz_5.Padding = New System.Windows.Forms.Padding(0)
		Me._zz_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._zz_5.Size = New System.Drawing.Size(360, 355)
		Me._zz_5.TabIndex = 3
		Me._zz_5.TabStop = False
		Me._zz_5.Text = "Détails des prestations"
		'
		'GridCCAM
		'
		Me.GridCCAM.Location = New System.Drawing.Point(8, 40)
		Me.GridCCAM.Name = "GridCCAM"
		Me.GridCCAM.OcxState = CType(resources.GetObject("GridCCAM.OcxState"), System.Windows.Forms.AxHost.State)
		Me.GridCCAM.Size = New System.Drawing.Size(347, 185)
		Me.GridCCAM.TabIndex = 12
		'
		'_idf_0
		'
		Me._idf_0.BackColor = System.Drawing.SystemColors.Control
		Me._idf_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._idf_0.Enabled = False
		Me._idf_0.ForeColor = System.Drawing.Color.Blue
		Me.idf.SetIndex(Me._idf_0, CType(0, Short))
		Me._idf_0.Location = New System.Drawing.Point(142, 325)
		Me._idf_0.Name = "_idf_0"
		Me._idf_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._idf_0.Size = New System.Drawing.Size(44, 26)
		Me._idf_0.TabIndex = 26
		Me._idf_0.Text = "ID"
		Me._idf_0.UseVisualStyleBackColor = False
		'
		'_idf_1
		'
		Me._idf_1.BackColor = System.Drawing.SystemColors.Control
		Me._idf_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._idf_1.Enabled = False
		Me._idf_1.ForeColor = System.Drawing.Color.Blue
		Me.idf.SetIndex(Me._idf_1, CType(1, Short))
		Me._idf_1.Location = New System.Drawing.Point(192, 325)
		Me._idf_1.Name = "_idf_1"
		Me._idf_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._idf_1.Size = New System.Drawing.Size(49, 26)
		Me._idf_1.TabIndex = 27
		Me._idf_1.Text = "IK"
		Me._idf_1.UseVisualStyleBackColor = False
		'
		'_idf_2
		'
		Me._idf_2.BackColor = System.Drawing.SystemColors.Control
		Me._idf_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._idf_2.Enabled = False
		Me._idf_2.ForeColor = System.Drawing.Color.Blue
		Me.idf.SetIndex(Me._idf_2, CType(2, Short))
		Me._idf_2.Location = New System.Drawing.Point(242, 325)
		Me._idf_2.Name = "_idf_2"
		Me._idf_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._idf_2.Size = New System.Drawing.Size(57, 26)
		Me._idf_2.TabIndex = 28
		Me._idf_2.Text = "IKM"
		Me._idf_2.UseVisualStyleBackColor = False
		'
		'_idf_3
		'
		Me._idf_3.BackColor = System.Drawing.SystemColors.Control
		Me._idf_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._idf_3.Enabled = False
		Me._idf_3.ForeColor = System.Drawing.Color.Blue
		Me.idf.SetIndex(Me._idf_3, CType(3, Short))
		Me._idf_3.Location = New System.Drawing.Point(300, 325)
		Me._idf_3.Name = "_idf_3"
		Me._idf_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._idf_3.Size = New System.Drawing.Size(52, 26)
		Me._idf_3.TabIndex = 29
		Me._idf_3.Text = "IKS"
		Me._idf_3.UseVisualStyleBackColor = False
		'
		'ajoute_acte
		'
		Me.ajoute_acte.BackColor = System.Drawing.SystemColors.Control
		Me.ajoute_acte.Cursor = System.Windows.Forms.Cursors.Default
		Me.ajoute_acte.Enabled = False
		Me.ajoute_acte.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ajoute_acte.Location = New System.Drawing.Point(134, 16)
		Me.ajoute_acte.Name = "ajoute_acte"
		Me.ajoute_acte.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ajoute_acte.Size = New System.Drawing.Size(67, 20)
		Me.ajoute_acte.TabIndex = 30
		Me.ajoute_acte.Text = "Nouvel acte"
		Me.ajoute_acte.UseVisualStyleBackColor = False
		'
		'efface_acte
		'
		Me.efface_acte.BackColor = System.Drawing.SystemColors.Control
		Me.efface_acte.Cursor = System.Windows.Forms.Cursors.Default
		Me.efface_acte.Enabled = False
		Me.efface_acte.ForeColor = System.Drawing.SystemColors.ControlText
		Me.efface_acte.Location = New System.Drawing.Point(284, 16)
		Me.efface_acte.Name = "efface_acte"
		Me.efface_acte.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.efface_acte.Size = New System.Drawing.Size(67, 20)
		Me.efface_acte.TabIndex = 31
		Me.efface_acte.Text = "Effacer acte"
		Me.efface_acte.UseVisualStyleBackColor = False
		'
		'modifie_acte
		'
		Me.modifie_acte.BackColor = System.Drawing.SystemColors.Control
		Me.modifie_acte.Cursor = System.Windows.Forms.Cursors.Default
		Me.modifie_acte.Enabled = False
		Me.modifie_acte.ForeColor = System.Drawing.SystemColors.ControlText
		Me.modifie_acte.Location = New System.Drawing.Point(207, 16)
		Me.modifie_acte.Name = "modifie_acte"
		Me.modifie_acte.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.modifie_acte.Size = New System.Drawing.Size(67, 20)
		Me.modifie_acte.TabIndex = 33
		Me.modifie_acte.Text = "Modifier acte"
		Me.modifie_acte.UseVisualStyleBackColor = False
		'
		'_x_3
		'
		Me._x_3.AutoSize = True
		Me._x_3.BackColor = System.Drawing.SystemColors.Control
		Me._x_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.x.SetIndex(Me._x_3, CType(3, Short))
		Me._x_3.Location = New System.Drawing.Point(8, 328)
		Me._x_3.Name = "_x_3"
		Me._x_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_3.Size = New System.Drawing.Size(128, 13)
		Me._x_3.TabIndex = 16
		Me._x_3.Text = "Indemnités kilométriques :"
		'
		'labacte
		'
		Me.labacte.AutoSize = True
		Me.labacte.BackColor = System.Drawing.SystemColors.Control
		Me.labacte.Cursor = System.Windows.Forms.Cursors.Default
		Me.labacte.ForeColor = System.Drawing.SystemColors.ControlText
		Me.labacte.Location = New System.Drawing.Point(8, 232)
		Me.labacte.Name = "labacte"
		Me.labacte.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labacte.Size = New System.Drawing.Size(166, 13)
		Me.labacte.TabIndex = 15
		Me.labacte.Text = "Description de l'acte sélectionné :"
		'
		'lab_grid
		'
		Me.lab_grid.AutoSize = True
		Me.lab_grid.BackColor = System.Drawing.SystemColors.Control
		Me.lab_grid.Cursor = System.Windows.Forms.Cursors.Default
		Me.lab_grid.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lab_grid.Location = New System.Drawing.Point(8, 24)
		Me.lab_grid.Name = "lab_grid"
		Me.lab_grid.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lab_grid.Size = New System.Drawing.Size(106, 13)
		Me.lab_grid.TabIndex = 14
		Me.lab_grid.Text = "Actes CCAM - NGAP"
		'
		'LInfos
		'
		Me.LInfos.BackColor = System.Drawing.Color.FromArgb(224, 224, 224)
		Me.LInfos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.LInfos.Cursor = System.Windows.Forms.Cursors.Default
		Me.LInfos.ForeColor = System.Drawing.Color.FromArgb(64, 64, 64)
		Me.LInfos.Location = New System.Drawing.Point(8, 248)
		Me.LInfos.Name = "LInfos"
		Me.LInfos.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LInfos.Size = New System.Drawing.Size(347, 73)
		Me.LInfos.TabIndex = 13
		'
		'FrQualif
		'
		Me.FrQualif.BackColor = System.Drawing.SystemColors.Control
		Me.FrQualif.Controls.Add(Me.cqualificatif)
		Me.FrQualif.ForeColor = System.Drawing.Color.FromArgb(128, 0, 0)
		Me.FrQualif.Location = New System.Drawing.Point(376, 48)
		Me.FrQualif.Name = "FrQualif"
		Me.FrQualif.Padding = New System.Windows.Forms.Padding(0)
		Me.FrQualif.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrQualif.Size = New System.Drawing.Size(283, 50)
		Me.FrQualif.TabIndex = 7
		Me.FrQualif.TabStop = False
		Me.FrQualif.Text = "Qualificatif de la nomenclature"
		'
		'cqualificatif
		'
		Me.cqualificatif.BackColor = System.Drawing.SystemColors.Window
		Me.cqualificatif.Cursor = System.Windows.Forms.Cursors.Default
		Me.cqualificatif.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cqualificatif.Enabled = False
		Me.cqualificatif.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cqualificatif.Location = New System.Drawing.Point(8, 19)
		Me.cqualificatif.Name = "cqualificatif"
		Me.cqualificatif.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cqualificatif.Size = New System.Drawing.Size(265, 21)
		Me.cqualificatif.TabIndex = 8
		'
		'FrExo
		'
		Me.FrExo.BackColor = System.Drawing.SystemColors.Control
		Me.FrExo.Controls.Add(Me.cexo_tmCCAM)
		Me.FrExo.ForeColor = System.Drawing.Color.FromArgb(128, 0, 0)
		Me.FrExo.Location = New System.Drawing.Point(8, 48)
		Me.FrExo.Name = "FrExo"
		Me.FrExo.Padding = New System.Windows.Forms.Padding(0)
		Me.FrExo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrExo.Size = New System.Drawing.Size(358, 49)
		Me.FrExo.TabIndex = 9
		Me.FrExo.TabStop = False
		Me.FrExo.Text = "Motif d'exonération du TM"
		'
		'cexo_tmCCAM
		'
		Me.cexo_tmCCAM.BackColor = System.Drawing.SystemColors.Window
		Me.cexo_tmCCAM.Cursor = System.Windows.Forms.Cursors.Default
		Me.cexo_tmCCAM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cexo_tmCCAM.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cexo_tmCCAM.Location = New System.Drawing.Point(8, 16)
		Me.cexo_tmCCAM.Name = "cexo_tmCCAM"
		Me.cexo_tmCCAM.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cexo_tmCCAM.Size = New System.Drawing.Size(337, 21)
		Me.cexo_tmCCAM.TabIndex = 10
		'
		'FrNGAP
		'
		Me.FrNGAP.BackColor = System.Drawing.SystemColors.Control
		Me.FrNGAP.Controls.Add(Me.cnomenclature)
		Me.FrNGAP.Controls.Add(Me.Label2)
		Me.FrNGAP.ForeColor = System.Drawing.Color.FromArgb(128, 0, 0)
		Me.FrNGAP.Location = New System.Drawing.Point(376, 464)
		Me.FrNGAP.Name = "FrNGAP"
		Me.FrNGAP.Padding = New System.Windows.Forms.Padding(0)
		Me.FrNGAP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrNGAP.Size = New System.Drawing.Size(281, 49)
		Me.FrNGAP.TabIndex = 4
		Me.FrNGAP.TabStop = False
		Me.FrNGAP.Text = "Nomenclature NGAP"
		'
		'cnomenclature
		'
		Me.cnomenclature.BackColor = System.Drawing.SystemColors.Window
		Me.cnomenclature.Cursor = System.Windows.Forms.Cursors.Default
		Me.cnomenclature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cnomenclature.Enabled = False
		Me.cnomenclature.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cnomenclature.Location = New System.Drawing.Point(8, 20)
		Me.cnomenclature.Name = "cnomenclature"
		Me.cnomenclature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cnomenclature.Size = New System.Drawing.Size(262, 21)
		Me.cnomenclature.TabIndex = 5
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(24, 32)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(0, 13)
		Me.Label2.TabIndex = 6
		'
		'_zz_0
		'
		Me._zz_0.BackColor = System.Drawing.SystemColors.Control
		Me._zz_0.Controls.Add(Me.TNomenDef)
		Me._zz_0.Controls.Add(Me.bNomenDef)
		Me._zz_0.ForeColor = System.Drawing.Color.FromArgb(128, 0, 0)
		Me.zz.SetIndex(Me._zz_0, CType(0, Short))
		Me._zz_0.Location = New System.Drawing.Point(8, 464)
		Me._zz_0.Name = "_zz_0"
		Me._zz_0.Padding = New System.Windows.Forms.Padding(0)
		Me._zz_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._zz_0.Size = New System.Drawing.Size(363, 47)
		Me._zz_0.TabIndex = 23
		Me._zz_0.TabStop = False
		Me._zz_0.Text = "Nomenclature par défaut"
		'
		'TNomenDef
		'
		Me.TNomenDef.AcceptsReturn = True
		Me.TNomenDef.BackColor = System.Drawing.SystemColors.Window
		Me.TNomenDef.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TNomenDef.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TNomenDef.Location = New System.Drawing.Point(11, 20)
		Me.TNomenDef.MaxLength = 0
		Me.TNomenDef.Name = "TNomenDef"
		Me.TNomenDef.ReadOnly = True
		Me.TNomenDef.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TNomenDef.Size = New System.Drawing.Size(245, 19)
		Me.TNomenDef.TabIndex = 24
		'
		'bNomenDef
		'
		Me.bNomenDef.BackColor = System.Drawing.SystemColors.Control
		Me.bNomenDef.Cursor = System.Windows.Forms.Cursors.Default
		Me.bNomenDef.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bNomenDef.Location = New System.Drawing.Point(274, 19)
		Me.bNomenDef.Name = "bNomenDef"
		Me.bNomenDef.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bNomenDef.Size = New System.Drawing.Size(81, 21)
		Me.bNomenDef.TabIndex = 25
		Me.bNomenDef.Text = "Par défaut"
		Me.bNomenDef.UseVisualStyleBackColor = False
		'
		'frmNomenCCAM
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.ClientSize = New System.Drawing.Size(781, 535)
		Me.ControlBox = False
		Me.Controls.Add(Me.modifie)
		Me.Controls.Add(Me.enregistre)
		Me.Controls.Add(Me.ajoute)
		Me.Controls.Add(Me.efface)
		Me.Controls.Add(Me.annule)
		Me.Controls.Add(Me.ok)
		Me.Controls.Add(Me.BDuplic)
		Me.Controls.Add(Me.btn_print)
		Me.Controls.Add(Me.tout_)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmNomenCCAM"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Nomenclatures CCAM"
		Me.tout_.ResumeLayout(False)
		Me._zz_1.ResumeLayout(False)
		Me._zz_5.ResumeLayout(False)
		Me._zz_5.PerformLayout()
		CType(Me.GridCCAM, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FrQualif.ResumeLayout(False)
		Me.FrExo.ResumeLayout(False)
		Me.FrNGAP.ResumeLayout(False)
		Me.FrNGAP.PerformLayout()
		Me._zz_0.ResumeLayout(False)
		CType(Me.idf, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.x, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.zz, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
#End Region
End Class
