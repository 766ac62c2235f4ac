<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmfacte
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents CAsso As System.Windows.Forms.ComboBox
	Public WithEvents _CModif_4 As System.Windows.Forms.ComboBox
	Public WithEvents _CModif_3 As System.Windows.Forms.ComboBox
	Public WithEvents _CModif_2 As System.Windows.Forms.ComboBox
	Public WithEvents _CModif_1 As System.Windows.Forms.ComboBox
	Public WithEvents CActivite As System.Windows.Forms.ComboBox
	Public WithEvents Tacte As System.Windows.Forms.TextBox
	Public WithEvents Tdepass As System.Windows.Forms.TextBox
	Public WithEvents Tmontant As System.Windows.Forms.TextBox
	Public WithEvents _Labmodif_2 As System.Windows.Forms.Label
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents _Labmodif_0 As System.Windows.Forms.Label
	Public WithEvents Labactivite As System.Windows.Forms.Label
	Public WithEvents _Labmodif_1 As System.Windows.Forms.Label
	Public WithEvents Labacte As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Labmontant As System.Windows.Forms.Label
	Public WithEvents SSFrame2 As System.Windows.Forms.GroupBox
	Public WithEvents annule As System.Windows.Forms.Button
	Public WithEvents retour As System.Windows.Forms.Button
	Public WithEvents TSeuil As System.Windows.Forms.TextBox
	Public WithEvents TAMO As System.Windows.Forms.TextBox
	Public WithEvents TNewRegroupe As System.Windows.Forms.TextBox
	Public WithEvents TTauxBR As System.Windows.Forms.TextBox
	Public WithEvents TForfaitBR As System.Windows.Forms.TextBox
	Public WithEvents TTauxModif As System.Windows.Forms.TextBox
	Public WithEvents TForfaitModif As System.Windows.Forms.TextBox
	Public WithEvents TRegle As System.Windows.Forms.TextBox
	Public WithEvents TPuDom As System.Windows.Forms.TextBox
	Public WithEvents Checkdent As System.Windows.Forms.CheckBox
	Public WithEvents TValSuppl As System.Windows.Forms.TextBox
	Public WithEvents CSupplement As System.Windows.Forms.ComboBox
	Public WithEvents CRembourse As System.Windows.Forms.ComboBox
	Public WithEvents TmontantAMC As System.Windows.Forms.TextBox
	Public WithEvents cqualificatif As System.Windows.Forms.ComboBox
	Public WithEvents Tjustif As System.Windows.Forms.TextBox
	Public WithEvents _CFormuleAMCActe_0 As System.Windows.Forms.ComboBox
	Public WithEvents TExtdocu As System.Windows.Forms.TextBox
	Public WithEvents TRegroupe As System.Windows.Forms.TextBox
	Public WithEvents TExoFact As System.Windows.Forms.TextBox
	Public WithEvents TPrix As System.Windows.Forms.TextBox
	Public WithEvents TBR As System.Windows.Forms.TextBox
	Public WithEvents TTaux As System.Windows.Forms.TextBox
	Public WithEvents Tphase As System.Windows.Forms.TextBox
	Public WithEvents bparamformule As System.Windows.Forms.Button
	Public WithEvents BDelRegroupe As System.Windows.Forms.Button
	Public WithEvents Labseuil As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents _LabSuppl_0 As System.Windows.Forms.Label
	Public WithEvents _Labrbmtexcept_0 As System.Windows.Forms.Label
	Public WithEvents LabmontantAMC As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Labregroupe As System.Windows.Forms.Label
	Public WithEvents Labexofact As System.Windows.Forms.Label
	Public WithEvents Labprix As System.Windows.Forms.Label
	Public WithEvents LabBR As System.Windows.Forms.Label
	Public WithEvents Labtaux As System.Windows.Forms.Label
	Public WithEvents Labphase As System.Windows.Forms.Label
	Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
	Public WithEvents BAffAll As System.Windows.Forms.Button
	Public WithEvents CFormuleAMCActe As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
	Public WithEvents CModif As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
	Public WithEvents LabSuppl As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Labmodif As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents Labrbmtexcept As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label15 As Label
    Public WithEvents _dentccam_0 As TextBox
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CAsso = New System.Windows.Forms.ComboBox()
        Me._CModif_4 = New System.Windows.Forms.ComboBox()
        Me._CModif_3 = New System.Windows.Forms.ComboBox()
        Me._CModif_2 = New System.Windows.Forms.ComboBox()
        Me._CModif_1 = New System.Windows.Forms.ComboBox()
        Me.CActivite = New System.Windows.Forms.ComboBox()
        Me.Tacte = New System.Windows.Forms.TextBox()
        Me.TSeuil = New System.Windows.Forms.TextBox()
        Me.TAMO = New System.Windows.Forms.TextBox()
        Me.TNewRegroupe = New System.Windows.Forms.TextBox()
        Me.TTauxBR = New System.Windows.Forms.TextBox()
        Me.TForfaitBR = New System.Windows.Forms.TextBox()
        Me.TTauxModif = New System.Windows.Forms.TextBox()
        Me.TForfaitModif = New System.Windows.Forms.TextBox()
        Me.TRegle = New System.Windows.Forms.TextBox()
        Me.TPuDom = New System.Windows.Forms.TextBox()
        Me.TValSuppl = New System.Windows.Forms.TextBox()
        Me.CSupplement = New System.Windows.Forms.ComboBox()
        Me.CRembourse = New System.Windows.Forms.ComboBox()
        Me.TmontantAMC = New System.Windows.Forms.TextBox()
        Me.cqualificatif = New System.Windows.Forms.ComboBox()
        Me.Tjustif = New System.Windows.Forms.TextBox()
        Me._CFormuleAMCActe_0 = New System.Windows.Forms.ComboBox()
        Me.TExtdocu = New System.Windows.Forms.TextBox()
        Me.TRegroupe = New System.Windows.Forms.TextBox()
        Me.TExoFact = New System.Windows.Forms.TextBox()
        Me.TBR = New System.Windows.Forms.TextBox()
        Me.TTaux = New System.Windows.Forms.TextBox()
        Me.Tphase = New System.Windows.Forms.TextBox()
        Me.BDelRegroupe = New System.Windows.Forms.Button()
        Me.SSFrame2 = New System.Windows.Forms.GroupBox()
        Me.Tdepass = New System.Windows.Forms.TextBox()
        Me.Tmontant = New System.Windows.Forms.TextBox()
        Me._Labmodif_2 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me._Labmodif_0 = New System.Windows.Forms.Label()
        Me.Labactivite = New System.Windows.Forms.Label()
        Me._Labmodif_1 = New System.Windows.Forms.Label()
        Me.Labacte = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Labmontant = New System.Windows.Forms.Label()
        Me.annule = New System.Windows.Forms.Button()
        Me.retour = New System.Windows.Forms.Button()
        Me.SSFrame1 = New System.Windows.Forms.GroupBox()
        Me.Checkdent = New System.Windows.Forms.CheckBox()
        Me.TPrix = New System.Windows.Forms.TextBox()
        Me.bparamformule = New System.Windows.Forms.Button()
        Me.Labseuil = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me._LabSuppl_0 = New System.Windows.Forms.Label()
        Me._Labrbmtexcept_0 = New System.Windows.Forms.Label()
        Me.LabmontantAMC = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Labregroupe = New System.Windows.Forms.Label()
        Me.Labexofact = New System.Windows.Forms.Label()
        Me.Labprix = New System.Windows.Forms.Label()
        Me.LabBR = New System.Windows.Forms.Label()
        Me.Labtaux = New System.Windows.Forms.Label()
        Me.Labphase = New System.Windows.Forms.Label()
        Me.BAffAll = New System.Windows.Forms.Button()
        Me.CFormuleAMCActe = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.CModif = New Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray(Me.components)
        Me.LabSuppl = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Labmodif = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Labrbmtexcept = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me._dentccam_0 = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.SSFrame2.SuspendLayout()
        Me.SSFrame1.SuspendLayout()
        CType(Me.CFormuleAMCActe, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.CModif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LabSuppl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Labmodif, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Labrbmtexcept, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CAsso
        '
        Me.CAsso.BackColor = System.Drawing.SystemColors.Window
        Me.CAsso.Cursor = System.Windows.Forms.Cursors.Default
        Me.CAsso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CAsso.Location = New System.Drawing.Point(128, 48)
        Me.CAsso.Name = "CAsso"
        Me.CAsso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CAsso.Size = New System.Drawing.Size(597, 21)
        Me.CAsso.Sorted = True
        Me.CAsso.TabIndex = 65
        Me.ToolTip1.SetToolTip(Me.CAsso, "Code activité")
        '
        '_CModif_4
        '
        Me._CModif_4.BackColor = System.Drawing.SystemColors.Window
        Me._CModif_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._CModif_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CModif.SetIndex(Me._CModif_4, CType(4, Short))
        Me._CModif_4.Location = New System.Drawing.Point(440, 104)
        Me._CModif_4.Name = "_CModif_4"
        Me._CModif_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CModif_4.Size = New System.Drawing.Size(285, 21)
        Me._CModif_4.Sorted = True
        Me._CModif_4.TabIndex = 56
        Me.ToolTip1.SetToolTip(Me._CModif_4, "Modificateur 4")
        '
        '_CModif_3
        '
        Me._CModif_3.BackColor = System.Drawing.SystemColors.Window
        Me._CModif_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._CModif_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CModif.SetIndex(Me._CModif_3, CType(3, Short))
        Me._CModif_3.Location = New System.Drawing.Point(128, 104)
        Me._CModif_3.Name = "_CModif_3"
        Me._CModif_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CModif_3.Size = New System.Drawing.Size(293, 21)
        Me._CModif_3.Sorted = True
        Me._CModif_3.TabIndex = 55
        Me.ToolTip1.SetToolTip(Me._CModif_3, "Modificateur 3")
        '
        '_CModif_2
        '
        Me._CModif_2.BackColor = System.Drawing.SystemColors.Window
        Me._CModif_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._CModif_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CModif.SetIndex(Me._CModif_2, CType(2, Short))
        Me._CModif_2.Location = New System.Drawing.Point(440, 80)
        Me._CModif_2.Name = "_CModif_2"
        Me._CModif_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CModif_2.Size = New System.Drawing.Size(285, 21)
        Me._CModif_2.Sorted = True
        Me._CModif_2.TabIndex = 54
        Me.ToolTip1.SetToolTip(Me._CModif_2, "Modificateur 2")
        '
        '_CModif_1
        '
        Me._CModif_1.BackColor = System.Drawing.SystemColors.Window
        Me._CModif_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._CModif_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CModif.SetIndex(Me._CModif_1, CType(1, Short))
        Me._CModif_1.Location = New System.Drawing.Point(128, 80)
        Me._CModif_1.Name = "_CModif_1"
        Me._CModif_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CModif_1.Size = New System.Drawing.Size(293, 21)
        Me._CModif_1.Sorted = True
        Me._CModif_1.TabIndex = 53
        Me.ToolTip1.SetToolTip(Me._CModif_1, "Modificateur 1")
        '
        'CActivite
        '
        Me.CActivite.BackColor = System.Drawing.SystemColors.Window
        Me.CActivite.Cursor = System.Windows.Forms.Cursors.Default
        Me.CActivite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CActivite.Location = New System.Drawing.Point(304, 16)
        Me.CActivite.Name = "CActivite"
        Me.CActivite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CActivite.Size = New System.Drawing.Size(421, 21)
        Me.CActivite.Sorted = True
        Me.CActivite.TabIndex = 52
        Me.CActivite.Text = "1"
        Me.ToolTip1.SetToolTip(Me.CActivite, "Code activité")
        '
        'Tacte
        '
        Me.Tacte.AcceptsReturn = True
        Me.Tacte.BackColor = System.Drawing.SystemColors.Window
        Me.Tacte.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tacte.Enabled = False
        Me.Tacte.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tacte.Location = New System.Drawing.Point(128, 16)
        Me.Tacte.MaxLength = 0
        Me.Tacte.Name = "Tacte"
        Me.Tacte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tacte.Size = New System.Drawing.Size(76, 20)
        Me.Tacte.TabIndex = 51
        Me.ToolTip1.SetToolTip(Me.Tacte, "Code de l'acte CCAM")
        '
        'TSeuil
        '
        Me.TSeuil.AcceptsReturn = True
        Me.TSeuil.BackColor = System.Drawing.SystemColors.Window
        Me.TSeuil.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TSeuil.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TSeuil.Location = New System.Drawing.Point(400, 24)
        Me.TSeuil.MaxLength = 0
        Me.TSeuil.Name = "TSeuil"
        Me.TSeuil.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TSeuil.Size = New System.Drawing.Size(44, 20)
        Me.TSeuil.TabIndex = 67
        Me.ToolTip1.SetToolTip(Me.TSeuil, "Montant seuil du ticket modérateur")
        '
        'TAMO
        '
        Me.TAMO.AcceptsReturn = True
        Me.TAMO.BackColor = System.Drawing.SystemColors.Window
        Me.TAMO.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TAMO.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TAMO.Location = New System.Drawing.Point(160, 144)
        Me.TAMO.MaxLength = 0
        Me.TAMO.Name = "TAMO"
        Me.TAMO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TAMO.Size = New System.Drawing.Size(52, 20)
        Me.TAMO.TabIndex = 63
        Me.ToolTip1.SetToolTip(Me.TAMO, "Montant de remboursement de la part obligatoire")
        '
        'TNewRegroupe
        '
        Me.TNewRegroupe.AcceptsReturn = True
        Me.TNewRegroupe.BackColor = System.Drawing.SystemColors.Window
        Me.TNewRegroupe.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TNewRegroupe.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TNewRegroupe.Location = New System.Drawing.Point(672, 168)
        Me.TNewRegroupe.MaxLength = 0
        Me.TNewRegroupe.Name = "TNewRegroupe"
        Me.TNewRegroupe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TNewRegroupe.Size = New System.Drawing.Size(44, 20)
        Me.TNewRegroupe.TabIndex = 44
        Me.ToolTip1.SetToolTip(Me.TNewRegroupe, "Nouveau code regroupement")
        '
        'TTauxBR
        '
        Me.TTauxBR.AcceptsReturn = True
        Me.TTauxBR.BackColor = System.Drawing.SystemColors.Window
        Me.TTauxBR.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TTauxBR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TTauxBR.Location = New System.Drawing.Point(672, 144)
        Me.TTauxBR.MaxLength = 0
        Me.TTauxBR.Name = "TTauxBR"
        Me.TTauxBR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TTauxBR.Size = New System.Drawing.Size(44, 20)
        Me.TTauxBR.TabIndex = 42
        Me.ToolTip1.SetToolTip(Me.TTauxBR, "Taux de réduction à appliquer pour les PS non conventionnés")
        '
        'TForfaitBR
        '
        Me.TForfaitBR.AcceptsReturn = True
        Me.TForfaitBR.BackColor = System.Drawing.SystemColors.Window
        Me.TForfaitBR.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TForfaitBR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TForfaitBR.Location = New System.Drawing.Point(672, 118)
        Me.TForfaitBR.MaxLength = 0
        Me.TForfaitBR.Name = "TForfaitBR"
        Me.TForfaitBR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TForfaitBR.Size = New System.Drawing.Size(44, 20)
        Me.TForfaitBR.TabIndex = 40
        Me.ToolTip1.SetToolTip(Me.TForfaitBR, "Forfait à appliquer pour les PS non conventionnés")
        '
        'TTauxModif
        '
        Me.TTauxModif.AcceptsReturn = True
        Me.TTauxModif.BackColor = System.Drawing.SystemColors.Window
        Me.TTauxModif.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TTauxModif.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TTauxModif.Location = New System.Drawing.Point(672, 96)
        Me.TTauxModif.MaxLength = 0
        Me.TTauxModif.Name = "TTauxModif"
        Me.TTauxModif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TTauxModif.Size = New System.Drawing.Size(44, 20)
        Me.TTauxModif.TabIndex = 38
        Me.ToolTip1.SetToolTip(Me.TTauxModif, "Taux associé à un modificateur")
        '
        'TForfaitModif
        '
        Me.TForfaitModif.AcceptsReturn = True
        Me.TForfaitModif.BackColor = System.Drawing.SystemColors.Window
        Me.TForfaitModif.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TForfaitModif.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TForfaitModif.Location = New System.Drawing.Point(672, 72)
        Me.TForfaitModif.MaxLength = 0
        Me.TForfaitModif.Name = "TForfaitModif"
        Me.TForfaitModif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TForfaitModif.Size = New System.Drawing.Size(44, 20)
        Me.TForfaitModif.TabIndex = 36
        Me.ToolTip1.SetToolTip(Me.TForfaitModif, "Forfait associé à un modificateur")
        '
        'TRegle
        '
        Me.TRegle.AcceptsReturn = True
        Me.TRegle.BackColor = System.Drawing.SystemColors.Window
        Me.TRegle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TRegle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TRegle.Location = New System.Drawing.Point(672, 48)
        Me.TRegle.MaxLength = 0
        Me.TRegle.Name = "TRegle"
        Me.TRegle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TRegle.Size = New System.Drawing.Size(44, 20)
        Me.TRegle.TabIndex = 34
        Me.ToolTip1.SetToolTip(Me.TRegle, "Coefficient pour une association non prévue")
        '
        'TPuDom
        '
        Me.TPuDom.AcceptsReturn = True
        Me.TPuDom.BackColor = System.Drawing.SystemColors.Window
        Me.TPuDom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TPuDom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TPuDom.Location = New System.Drawing.Point(672, 24)
        Me.TPuDom.MaxLength = 0
        Me.TPuDom.Name = "TPuDom"
        Me.TPuDom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TPuDom.Size = New System.Drawing.Size(44, 20)
        Me.TPuDom.TabIndex = 32
        Me.ToolTip1.SetToolTip(Me.TPuDom, "majoration du prix unitaire pour un DOM")
        '
        'TValSuppl
        '
        Me.TValSuppl.AcceptsReturn = True
        Me.TValSuppl.BackColor = System.Drawing.SystemColors.Menu
        Me.TValSuppl.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TValSuppl.Enabled = False
        Me.TValSuppl.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TValSuppl.Location = New System.Drawing.Point(456, 48)
        Me.TValSuppl.MaxLength = 0
        Me.TValSuppl.Name = "TValSuppl"
        Me.TValSuppl.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TValSuppl.Size = New System.Drawing.Size(44, 20)
        Me.TValSuppl.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.TValSuppl, "Montant du supplément de charge")
        '
        'CSupplement
        '
        Me.CSupplement.BackColor = System.Drawing.SystemColors.Window
        Me.CSupplement.Cursor = System.Windows.Forms.Cursors.Default
        Me.CSupplement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CSupplement.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CSupplement.Items.AddRange(New Object() {"C"})
        Me.CSupplement.Location = New System.Drawing.Point(400, 48)
        Me.CSupplement.Name = "CSupplement"
        Me.CSupplement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CSupplement.Size = New System.Drawing.Size(49, 21)
        Me.CSupplement.Sorted = True
        Me.CSupplement.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CSupplement, "Supplément de charge en cabinet")
        '
        'CRembourse
        '
        Me.CRembourse.BackColor = System.Drawing.SystemColors.Window
        Me.CRembourse.Cursor = System.Windows.Forms.Cursors.Default
        Me.CRembourse.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CRembourse.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CRembourse.Items.AddRange(New Object() {" ", "N", "O"})
        Me.CRembourse.Location = New System.Drawing.Point(160, 288)
        Me.CRembourse.Name = "CRembourse"
        Me.CRembourse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CRembourse.Size = New System.Drawing.Size(57, 21)
        Me.CRembourse.Sorted = True
        Me.CRembourse.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CRembourse, "Code remboursement exceptionnel")
        '
        'TmontantAMC
        '
        Me.TmontantAMC.AcceptsReturn = True
        Me.TmontantAMC.BackColor = System.Drawing.SystemColors.Window
        Me.TmontantAMC.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TmontantAMC.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TmontantAMC.Location = New System.Drawing.Point(160, 168)
        Me.TmontantAMC.MaxLength = 0
        Me.TmontantAMC.Name = "TmontantAMC"
        Me.TmontantAMC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TmontantAMC.Size = New System.Drawing.Size(52, 20)
        Me.TmontantAMC.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.TmontantAMC, "Montant de remboursement de la part complémentaire")
        '
        'cqualificatif
        '
        Me.cqualificatif.BackColor = System.Drawing.SystemColors.Window
        Me.cqualificatif.Cursor = System.Windows.Forms.Cursors.Default
        Me.cqualificatif.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cqualificatif.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cqualificatif.Location = New System.Drawing.Point(160, 240)
        Me.cqualificatif.Name = "cqualificatif"
        Me.cqualificatif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cqualificatif.Size = New System.Drawing.Size(281, 21)
        Me.cqualificatif.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.cqualificatif, "Qualificatif de l'acte")
        '
        'Tjustif
        '
        Me.Tjustif.AcceptsReturn = True
        Me.Tjustif.BackColor = System.Drawing.SystemColors.Window
        Me.Tjustif.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tjustif.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tjustif.Location = New System.Drawing.Point(160, 48)
        Me.Tjustif.MaxLength = 0
        Me.Tjustif.Name = "Tjustif"
        Me.Tjustif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tjustif.Size = New System.Drawing.Size(28, 20)
        Me.Tjustif.TabIndex = 3
        Me.ToolTip1.SetToolTip(Me.Tjustif, "Code justificatif d'exonération")
        '
        '_CFormuleAMCActe_0
        '
        Me._CFormuleAMCActe_0.BackColor = System.Drawing.SystemColors.Window
        Me._CFormuleAMCActe_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._CFormuleAMCActe_0.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me._CFormuleAMCActe_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CFormuleAMCActe.SetIndex(Me._CFormuleAMCActe_0, CType(0, Short))
        Me._CFormuleAMCActe_0.Location = New System.Drawing.Point(160, 118)
        Me._CFormuleAMCActe_0.Name = "_CFormuleAMCActe_0"
        Me._CFormuleAMCActe_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._CFormuleAMCActe_0.Size = New System.Drawing.Size(57, 21)
        Me._CFormuleAMCActe_0.Sorted = True
        Me._CFormuleAMCActe_0.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me._CFormuleAMCActe_0, "Formule permettant le calcul de la part complémentaire")
        '
        'TExtdocu
        '
        Me.TExtdocu.AcceptsReturn = True
        Me.TExtdocu.BackColor = System.Drawing.SystemColors.Window
        Me.TExtdocu.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TExtdocu.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TExtdocu.Location = New System.Drawing.Point(160, 72)
        Me.TExtdocu.MaxLength = 1
        Me.TExtdocu.Name = "TExtdocu"
        Me.TExtdocu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TExtdocu.Size = New System.Drawing.Size(20, 20)
        Me.TExtdocu.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.TExtdocu, "Code extension documentaire")
        '
        'TRegroupe
        '
        Me.TRegroupe.AcceptsReturn = True
        Me.TRegroupe.BackColor = System.Drawing.SystemColors.Window
        Me.TRegroupe.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TRegroupe.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TRegroupe.Location = New System.Drawing.Point(160, 264)
        Me.TRegroupe.MaxLength = 0
        Me.TRegroupe.Name = "TRegroupe"
        Me.TRegroupe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TRegroupe.Size = New System.Drawing.Size(52, 20)
        Me.TRegroupe.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.TRegroupe, "Code regroupement")
        '
        'TExoFact
        '
        Me.TExoFact.AcceptsReturn = True
        Me.TExoFact.BackColor = System.Drawing.SystemColors.Window
        Me.TExoFact.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TExoFact.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TExoFact.Location = New System.Drawing.Point(160, 96)
        Me.TExoFact.MaxLength = 0
        Me.TExoFact.Name = "TExoFact"
        Me.TExoFact.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TExoFact.Size = New System.Drawing.Size(20, 20)
        Me.TExoFact.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.TExoFact, "Top exonération facture")
        '
        'TBR
        '
        Me.TBR.AcceptsReturn = True
        Me.TBR.BackColor = System.Drawing.SystemColors.Window
        Me.TBR.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TBR.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBR.Location = New System.Drawing.Point(160, 24)
        Me.TBR.MaxLength = 0
        Me.TBR.Name = "TBR"
        Me.TBR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBR.Size = New System.Drawing.Size(52, 20)
        Me.TBR.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.TBR, "Base de remboursement")
        '
        'TTaux
        '
        Me.TTaux.AcceptsReturn = True
        Me.TTaux.BackColor = System.Drawing.SystemColors.Window
        Me.TTaux.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TTaux.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TTaux.Location = New System.Drawing.Point(400, 72)
        Me.TTaux.MaxLength = 3
        Me.TTaux.Name = "TTaux"
        Me.TTaux.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TTaux.Size = New System.Drawing.Size(44, 20)
        Me.TTaux.TabIndex = 1
        Me.ToolTip1.SetToolTip(Me.TTaux, "Taux de remboursement")
        '
        'Tphase
        '
        Me.Tphase.AcceptsReturn = True
        Me.Tphase.BackColor = System.Drawing.SystemColors.Window
        Me.Tphase.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tphase.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tphase.Location = New System.Drawing.Point(160, 192)
        Me.Tphase.MaxLength = 1
        Me.Tphase.Name = "Tphase"
        Me.Tphase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tphase.Size = New System.Drawing.Size(20, 20)
        Me.Tphase.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.Tphase, "Code phase de traitement")
        '
        'BDelRegroupe
        '
        Me.BDelRegroupe.BackColor = System.Drawing.SystemColors.Control
        Me.BDelRegroupe.Cursor = System.Windows.Forms.Cursors.Default
        Me.BDelRegroupe.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BDelRegroupe.Location = New System.Drawing.Point(512, 200)
        Me.BDelRegroupe.Name = "BDelRegroupe"
        Me.BDelRegroupe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BDelRegroupe.Size = New System.Drawing.Size(117, 21)
        Me.BDelRegroupe.TabIndex = 46
        Me.BDelRegroupe.Text = "Annule Regroupe"
        Me.ToolTip1.SetToolTip(Me.BDelRegroupe, "Suppression des codes regroupements que vous avez créé dans le référentiel")
        Me.BDelRegroupe.UseVisualStyleBackColor = False
        '
        'SSFrame2
        '
        Me.SSFrame2.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame2.Controls.Add(Me.CAsso)
        Me.SSFrame2.Controls.Add(Me._CModif_4)
        Me.SSFrame2.Controls.Add(Me._CModif_3)
        Me.SSFrame2.Controls.Add(Me._CModif_2)
        Me.SSFrame2.Controls.Add(Me._CModif_1)
        Me.SSFrame2.Controls.Add(Me.CActivite)
        Me.SSFrame2.Controls.Add(Me.Tacte)
        Me.SSFrame2.Controls.Add(Me.Tdepass)
        Me.SSFrame2.Controls.Add(Me.Tmontant)
        Me.SSFrame2.Controls.Add(Me._Labmodif_2)
        Me.SSFrame2.Controls.Add(Me.Label14)
        Me.SSFrame2.Controls.Add(Me._Labmodif_0)
        Me.SSFrame2.Controls.Add(Me.Labactivite)
        Me.SSFrame2.Controls.Add(Me._Labmodif_1)
        Me.SSFrame2.Controls.Add(Me.Labacte)
        Me.SSFrame2.Controls.Add(Me.Label4)
        Me.SSFrame2.Controls.Add(Me.Labmontant)
        Me.SSFrame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame2.Location = New System.Drawing.Point(16, 8)
        Me.SSFrame2.Name = "SSFrame2"
        Me.SSFrame2.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame2.Size = New System.Drawing.Size(745, 173)
        Me.SSFrame2.TabIndex = 48
        Me.SSFrame2.TabStop = False
        '
        'Tdepass
        '
        Me.Tdepass.AcceptsReturn = True
        Me.Tdepass.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Tdepass.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tdepass.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tdepass.Location = New System.Drawing.Point(376, 144)
        Me.Tdepass.MaxLength = 0
        Me.Tdepass.Name = "Tdepass"
        Me.Tdepass.ReadOnly = True
        Me.Tdepass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tdepass.Size = New System.Drawing.Size(44, 20)
        Me.Tdepass.TabIndex = 50
        '
        'Tmontant
        '
        Me.Tmontant.AcceptsReturn = True
        Me.Tmontant.BackColor = System.Drawing.SystemColors.Window
        Me.Tmontant.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tmontant.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tmontant.Location = New System.Drawing.Point(128, 144)
        Me.Tmontant.MaxLength = 0
        Me.Tmontant.Name = "Tmontant"
        Me.Tmontant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tmontant.Size = New System.Drawing.Size(44, 20)
        Me.Tmontant.TabIndex = 49
        '
        '_Labmodif_2
        '
        Me._Labmodif_2.AutoSize = True
        Me._Labmodif_2.BackColor = System.Drawing.SystemColors.Control
        Me._Labmodif_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Labmodif_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Labmodif.SetIndex(Me._Labmodif_2, CType(2, Short))
        Me._Labmodif_2.Location = New System.Drawing.Point(8, 96)
        Me._Labmodif_2.Name = "_Labmodif_2"
        Me._Labmodif_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Labmodif_2.Size = New System.Drawing.Size(84, 13)
        Me._Labmodif_2.TabIndex = 69
        Me._Labmodif_2.Text = "ou modificateurs"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(8, 48)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(88, 13)
        Me.Label14.TabIndex = 66
        Me.Label14.Text = "Code association"
        '
        '_Labmodif_0
        '
        Me._Labmodif_0.AutoSize = True
        Me._Labmodif_0.BackColor = System.Drawing.SystemColors.Control
        Me._Labmodif_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Labmodif_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Labmodif.SetIndex(Me._Labmodif_0, CType(0, Short))
        Me._Labmodif_0.Location = New System.Drawing.Point(8, 80)
        Me._Labmodif_0.Name = "_Labmodif_0"
        Me._Labmodif_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Labmodif_0.Size = New System.Drawing.Size(74, 13)
        Me._Labmodif_0.TabIndex = 62
        Me._Labmodif_0.Text = "Circonstances"
        '
        'Labactivite
        '
        Me.Labactivite.AutoSize = True
        Me.Labactivite.BackColor = System.Drawing.SystemColors.Control
        Me.Labactivite.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labactivite.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Labactivite.Location = New System.Drawing.Point(232, 17)
        Me.Labactivite.Name = "Labactivite"
        Me.Labactivite.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labactivite.Size = New System.Drawing.Size(69, 13)
        Me.Labactivite.TabIndex = 61
        Me.Labactivite.Text = "Code activité"
        '
        '_Labmodif_1
        '
        Me._Labmodif_1.AutoSize = True
        Me._Labmodif_1.BackColor = System.Drawing.SystemColors.Control
        Me._Labmodif_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Labmodif_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Labmodif.SetIndex(Me._Labmodif_1, CType(1, Short))
        Me._Labmodif_1.Location = New System.Drawing.Point(8, 112)
        Me._Labmodif_1.Name = "_Labmodif_1"
        Me._Labmodif_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Labmodif_1.Size = New System.Drawing.Size(53, 13)
        Me._Labmodif_1.TabIndex = 60
        Me._Labmodif_1.Text = "de l'acte :"
        '
        'Labacte
        '
        Me.Labacte.AutoSize = True
        Me.Labacte.BackColor = System.Drawing.SystemColors.Control
        Me.Labacte.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labacte.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Labacte.Location = New System.Drawing.Point(8, 18)
        Me.Labacte.Name = "Labacte"
        Me.Labacte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labacte.Size = New System.Drawing.Size(56, 13)
        Me.Labacte.TabIndex = 59
        Me.Labacte.Text = "Code acte"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(288, 145)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(72, 13)
        Me.Label4.TabIndex = 58
        Me.Label4.Text = "Dépassement"
        '
        'Labmontant
        '
        Me.Labmontant.AutoSize = True
        Me.Labmontant.BackColor = System.Drawing.SystemColors.Control
        Me.Labmontant.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labmontant.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Labmontant.Location = New System.Drawing.Point(8, 145)
        Me.Labmontant.Name = "Labmontant"
        Me.Labmontant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labmontant.Size = New System.Drawing.Size(58, 13)
        Me.Labmontant.TabIndex = 57
        Me.Labmontant.Text = "Honoraires"
        '
        'annule
        '
        Me.annule.BackColor = System.Drawing.SystemColors.Control
        Me.annule.Cursor = System.Windows.Forms.Cursors.Default
        Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annule.Location = New System.Drawing.Point(256, 504)
        Me.annule.Name = "annule"
        Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annule.Size = New System.Drawing.Size(85, 24)
        Me.annule.TabIndex = 16
        Me.annule.Text = "Annuler"
        Me.annule.UseVisualStyleBackColor = False
        '
        'retour
        '
        Me.retour.BackColor = System.Drawing.SystemColors.Control
        Me.retour.Cursor = System.Windows.Forms.Cursors.Default
        Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.retour.Location = New System.Drawing.Point(480, 504)
        Me.retour.Name = "retour"
        Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.retour.Size = New System.Drawing.Size(85, 24)
        Me.retour.TabIndex = 17
        Me.retour.Text = "Retour"
        Me.retour.UseVisualStyleBackColor = False
        '
        'SSFrame1
        '
        Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame1.Controls.Add(Me.Label15)
        Me.SSFrame1.Controls.Add(Me._dentccam_0)
        Me.SSFrame1.Controls.Add(Me.TSeuil)
        Me.SSFrame1.Controls.Add(Me.TAMO)
        Me.SSFrame1.Controls.Add(Me.TNewRegroupe)
        Me.SSFrame1.Controls.Add(Me.TTauxBR)
        Me.SSFrame1.Controls.Add(Me.TForfaitBR)
        Me.SSFrame1.Controls.Add(Me.TTauxModif)
        Me.SSFrame1.Controls.Add(Me.TForfaitModif)
        Me.SSFrame1.Controls.Add(Me.TRegle)
        Me.SSFrame1.Controls.Add(Me.TPuDom)
        Me.SSFrame1.Controls.Add(Me.Checkdent)
        Me.SSFrame1.Controls.Add(Me.TValSuppl)
        Me.SSFrame1.Controls.Add(Me.CSupplement)
        Me.SSFrame1.Controls.Add(Me.CRembourse)
        Me.SSFrame1.Controls.Add(Me.TmontantAMC)
        Me.SSFrame1.Controls.Add(Me.cqualificatif)
        Me.SSFrame1.Controls.Add(Me.Tjustif)
        Me.SSFrame1.Controls.Add(Me._CFormuleAMCActe_0)
        Me.SSFrame1.Controls.Add(Me.TExtdocu)
        Me.SSFrame1.Controls.Add(Me.TRegroupe)
        Me.SSFrame1.Controls.Add(Me.TExoFact)
        Me.SSFrame1.Controls.Add(Me.TPrix)
        Me.SSFrame1.Controls.Add(Me.TBR)
        Me.SSFrame1.Controls.Add(Me.TTaux)
        Me.SSFrame1.Controls.Add(Me.Tphase)
        Me.SSFrame1.Controls.Add(Me.bparamformule)
        Me.SSFrame1.Controls.Add(Me.BDelRegroupe)
        Me.SSFrame1.Controls.Add(Me.Labseuil)
        Me.SSFrame1.Controls.Add(Me.Label13)
        Me.SSFrame1.Controls.Add(Me.Label12)
        Me.SSFrame1.Controls.Add(Me.Label11)
        Me.SSFrame1.Controls.Add(Me.Label10)
        Me.SSFrame1.Controls.Add(Me.Label9)
        Me.SSFrame1.Controls.Add(Me.Label8)
        Me.SSFrame1.Controls.Add(Me.Label7)
        Me.SSFrame1.Controls.Add(Me.Label6)
        Me.SSFrame1.Controls.Add(Me._LabSuppl_0)
        Me.SSFrame1.Controls.Add(Me._Labrbmtexcept_0)
        Me.SSFrame1.Controls.Add(Me.LabmontantAMC)
        Me.SSFrame1.Controls.Add(Me.Label5)
        Me.SSFrame1.Controls.Add(Me.Label3)
        Me.SSFrame1.Controls.Add(Me.Label2)
        Me.SSFrame1.Controls.Add(Me.Label1)
        Me.SSFrame1.Controls.Add(Me.Labregroupe)
        Me.SSFrame1.Controls.Add(Me.Labexofact)
        Me.SSFrame1.Controls.Add(Me.Labprix)
        Me.SSFrame1.Controls.Add(Me.LabBR)
        Me.SSFrame1.Controls.Add(Me.Labtaux)
        Me.SSFrame1.Controls.Add(Me.Labphase)
        Me.SSFrame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame1.Location = New System.Drawing.Point(16, 184)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame1.Size = New System.Drawing.Size(745, 313)
        Me.SSFrame1.TabIndex = 18
        Me.SSFrame1.TabStop = False
        '
        'Checkdent
        '
        Me.Checkdent.BackColor = System.Drawing.SystemColors.Control
        Me.Checkdent.Cursor = System.Windows.Forms.Cursors.Default
        Me.Checkdent.ForeColor = System.Drawing.Color.Black
        Me.Checkdent.Location = New System.Drawing.Point(512, 240)
        Me.Checkdent.Name = "Checkdent"
        Me.Checkdent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Checkdent.Size = New System.Drawing.Size(161, 17)
        Me.Checkdent.TabIndex = 12
        Me.Checkdent.Text = "N° de dent(s) à indiquer"
        Me.Checkdent.UseVisualStyleBackColor = False
        '
        'TPrix
        '
        Me.TPrix.AcceptsReturn = True
        Me.TPrix.BackColor = System.Drawing.SystemColors.Window
        Me.TPrix.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TPrix.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TPrix.Location = New System.Drawing.Point(160, 216)
        Me.TPrix.MaxLength = 0
        Me.TPrix.Name = "TPrix"
        Me.TPrix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TPrix.Size = New System.Drawing.Size(52, 20)
        Me.TPrix.TabIndex = 2
        '
        'bparamformule
        '
        Me.bparamformule.BackColor = System.Drawing.SystemColors.Control
        Me.bparamformule.Cursor = System.Windows.Forms.Cursors.Default
        Me.bparamformule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bparamformule.Location = New System.Drawing.Point(224, 120)
        Me.bparamformule.Name = "bparamformule"
        Me.bparamformule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bparamformule.Size = New System.Drawing.Size(29, 13)
        Me.bparamformule.TabIndex = 14
        Me.bparamformule.Text = "---"
        Me.bparamformule.UseVisualStyleBackColor = False
        '
        'Labseuil
        '
        Me.Labseuil.AutoSize = True
        Me.Labseuil.BackColor = System.Drawing.SystemColors.Control
        Me.Labseuil.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labseuil.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Labseuil.Location = New System.Drawing.Point(280, 25)
        Me.Labseuil.Name = "Labseuil"
        Me.Labseuil.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labseuil.Size = New System.Drawing.Size(64, 13)
        Me.Labseuil.TabIndex = 68
        Me.Labseuil.Text = "Seuil du TM"
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(8, 146)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(73, 13)
        Me.Label13.TabIndex = 64
        Me.Label13.Text = "Montant AMO"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(512, 170)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(124, 13)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "Nouveau Regroupement"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(512, 146)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(140, 13)
        Me.Label11.TabIndex = 43
        Me.Label11.Text = "Taux  PS non conventionné"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(512, 122)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(142, 13)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "Forfait PS non conventionné"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(512, 98)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(91, 13)
        Me.Label9.TabIndex = 39
        Me.Label9.Text = "Taux modificateur"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(512, 73)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(96, 13)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "Forfait modificateur"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(512, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(115, 13)
        Me.Label7.TabIndex = 35
        Me.Label7.Text = "Coefficient pour A.N.P."
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(512, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(161, 13)
        Me.Label6.TabIndex = 33
        Me.Label6.Text = "Majoration prix unitaire Dom-Tom"
        '
        '_LabSuppl_0
        '
        Me._LabSuppl_0.AutoSize = True
        Me._LabSuppl_0.BackColor = System.Drawing.SystemColors.Control
        Me._LabSuppl_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LabSuppl_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabSuppl.SetIndex(Me._LabSuppl_0, CType(0, Short))
        Me._LabSuppl_0.Location = New System.Drawing.Point(280, 50)
        Me._LabSuppl_0.Name = "_LabSuppl_0"
        Me._LabSuppl_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LabSuppl_0.Size = New System.Drawing.Size(114, 13)
        Me._LabSuppl_0.TabIndex = 31
        Me._LabSuppl_0.Text = "Supplément de charge"
        '
        '_Labrbmtexcept_0
        '
        Me._Labrbmtexcept_0.AutoSize = True
        Me._Labrbmtexcept_0.BackColor = System.Drawing.SystemColors.Control
        Me._Labrbmtexcept_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Labrbmtexcept_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Labrbmtexcept.SetIndex(Me._Labrbmtexcept_0, CType(0, Short))
        Me._Labrbmtexcept_0.Location = New System.Drawing.Point(8, 291)
        Me._Labrbmtexcept_0.Name = "_Labrbmtexcept_0"
        Me._Labrbmtexcept_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Labrbmtexcept_0.Size = New System.Drawing.Size(147, 13)
        Me._Labrbmtexcept_0.TabIndex = 30
        Me._Labrbmtexcept_0.Text = "Remboursement exceptionnel"
        '
        'LabmontantAMC
        '
        Me.LabmontantAMC.AutoSize = True
        Me.LabmontantAMC.BackColor = System.Drawing.SystemColors.Control
        Me.LabmontantAMC.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabmontantAMC.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabmontantAMC.Location = New System.Drawing.Point(8, 170)
        Me.LabmontantAMC.Name = "LabmontantAMC"
        Me.LabmontantAMC.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabmontantAMC.Size = New System.Drawing.Size(72, 13)
        Me.LabmontantAMC.TabIndex = 29
        Me.LabmontantAMC.Text = "Montant AMC"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(8, 243)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(56, 13)
        Me.Label5.TabIndex = 28
        Me.Label5.Text = "Qualificatif"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(8, 50)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(144, 13)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Code justificatif d'exonération"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(8, 122)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(70, 13)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "Formule AMC"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(8, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(122, 13)
        Me.Label1.TabIndex = 25
        Me.Label1.Text = "Extension Documentaire"
        '
        'Labregroupe
        '
        Me.Labregroupe.AutoSize = True
        Me.Labregroupe.BackColor = System.Drawing.SystemColors.Control
        Me.Labregroupe.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labregroupe.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Labregroupe.Location = New System.Drawing.Point(8, 267)
        Me.Labregroupe.Name = "Labregroupe"
        Me.Labregroupe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labregroupe.Size = New System.Drawing.Size(77, 13)
        Me.Labregroupe.TabIndex = 24
        Me.Labregroupe.Text = "Regroupement"
        '
        'Labexofact
        '
        Me.Labexofact.AutoSize = True
        Me.Labexofact.BackColor = System.Drawing.SystemColors.Control
        Me.Labexofact.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labexofact.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Labexofact.Location = New System.Drawing.Point(8, 98)
        Me.Labexofact.Name = "Labexofact"
        Me.Labexofact.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labexofact.Size = New System.Drawing.Size(102, 13)
        Me.Labexofact.TabIndex = 23
        Me.Labexofact.Text = "Exonération Facture"
        '
        'Labprix
        '
        Me.Labprix.AutoSize = True
        Me.Labprix.BackColor = System.Drawing.SystemColors.Control
        Me.Labprix.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labprix.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Labprix.Location = New System.Drawing.Point(8, 218)
        Me.Labprix.Name = "Labprix"
        Me.Labprix.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labprix.Size = New System.Drawing.Size(61, 13)
        Me.Labprix.TabIndex = 22
        Me.Labprix.Text = "Prix unitaire"
        '
        'LabBR
        '
        Me.LabBR.AutoSize = True
        Me.LabBR.BackColor = System.Drawing.SystemColors.Control
        Me.LabBR.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabBR.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.LabBR.Location = New System.Drawing.Point(8, 26)
        Me.LabBR.Name = "LabBR"
        Me.LabBR.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabBR.Size = New System.Drawing.Size(121, 13)
        Me.LabBR.TabIndex = 21
        Me.LabBR.Text = "Base de remboursement"
        '
        'Labtaux
        '
        Me.Labtaux.AutoSize = True
        Me.Labtaux.BackColor = System.Drawing.SystemColors.Control
        Me.Labtaux.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labtaux.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Labtaux.Location = New System.Drawing.Point(280, 73)
        Me.Labtaux.Name = "Labtaux"
        Me.Labtaux.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labtaux.Size = New System.Drawing.Size(31, 13)
        Me.Labtaux.TabIndex = 20
        Me.Labtaux.Text = "Taux"
        '
        'Labphase
        '
        Me.Labphase.AutoSize = True
        Me.Labphase.BackColor = System.Drawing.SystemColors.Control
        Me.Labphase.Cursor = System.Windows.Forms.Cursors.Default
        Me.Labphase.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Labphase.Location = New System.Drawing.Point(8, 194)
        Me.Labphase.Name = "Labphase"
        Me.Labphase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Labphase.Size = New System.Drawing.Size(37, 13)
        Me.Labphase.TabIndex = 19
        Me.Labphase.Text = "Phase"
        '
        'BAffAll
        '
        Me.BAffAll.BackColor = System.Drawing.SystemColors.Control
        Me.BAffAll.Cursor = System.Windows.Forms.Cursors.Default
        Me.BAffAll.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BAffAll.Location = New System.Drawing.Point(16, 504)
        Me.BAffAll.Name = "BAffAll"
        Me.BAffAll.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BAffAll.Size = New System.Drawing.Size(157, 19)
        Me.BAffAll.TabIndex = 47
        Me.BAffAll.Text = "Afficher tous les attributs"
        Me.BAffAll.UseVisualStyleBackColor = False
        '
        '_dentccam_0
        '
        Me._dentccam_0.AcceptsReturn = True
        Me._dentccam_0.BackColor = System.Drawing.SystemColors.Window
        Me._dentccam_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._dentccam_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._dentccam_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._dentccam_0.Location = New System.Drawing.Point(553, 263)
        Me._dentccam_0.MaxLength = 47
        Me._dentccam_0.Name = "_dentccam_0"
        Me._dentccam_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._dentccam_0.Size = New System.Drawing.Size(39, 20)
        Me._dentccam_0.TabIndex = 69
        Me.ToolTip1.SetToolTip(Me._dentccam_0, "N° des dents concernées")
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(512, 266)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(35, 13)
        Me.Label15.TabIndex = 70
        Me.Label15.Text = "Dents"
        '
        'frmfacte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(774, 532)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSFrame2)
        Me.Controls.Add(Me.annule)
        Me.Controls.Add(Me.retour)
        Me.Controls.Add(Me.SSFrame1)
        Me.Controls.Add(Me.BAffAll)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmfacte"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Attributs de l'acte"
        Me.SSFrame2.ResumeLayout(False)
        Me.SSFrame2.PerformLayout()
        Me.SSFrame1.ResumeLayout(False)
        Me.SSFrame1.PerformLayout()
        CType(Me.CFormuleAMCActe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CModif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LabSuppl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Labmodif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Labrbmtexcept, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
