<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmfconvention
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
	Public WithEvents TLibTypeConv As System.Windows.Forms.TextBox
	Public WithEvents TlibConv As System.Windows.Forms.TextBox
	Public WithEvents Label16 As System.Windows.Forms.Label
	Public WithEvents FrLibConv As System.Windows.Forms.GroupBox
	Public WithEvents Troutage As System.Windows.Forms.TextBox
	Public WithEvents cDRERectifie As System.Windows.Forms.ComboBox
	Public WithEvents cDREAnnule As System.Windows.Forms.ComboBox
	Public WithEvents cSTS As System.Windows.Forms.ComboBox
	Public WithEvents TDomaine As System.Windows.Forms.TextBox
	Public WithEvents TIdHote As System.Windows.Forms.TextBox
	Public WithEvents TOpeReglement As System.Windows.Forms.TextBox
	Public WithEvents TIndicpapier As System.Windows.Forms.TextBox
	Public WithEvents TIndicNotSTS As System.Windows.Forms.TextBox
	Public WithEvents TLibAMC As System.Windows.Forms.TextBox
	Public WithEvents TNumAMC As System.Windows.Forms.TextBox
	Public WithEvents TTypeAccord As System.Windows.Forms.TextBox
	Public WithEvents TCritere_2 As System.Windows.Forms.TextBox
	Public WithEvents TTypeconv As System.Windows.Forms.TextBox
	Public WithEvents TLibSignataire As System.Windows.Forms.TextBox
	Public WithEvents TIdSignataire As System.Windows.Forms.TextBox
	Public WithEvents annule As System.Windows.Forms.Button
	Public WithEvents retour As System.Windows.Forms.Button
	Public WithEvents LabDomaine As System.Windows.Forms.Label
	Public WithEvents LabIdhote As System.Windows.Forms.Label
	Public WithEvents LabRoutage As System.Windows.Forms.Label
	Public WithEvents LabOp As System.Windows.Forms.Label
	Public WithEvents LabDRER As System.Windows.Forms.Label
	Public WithEvents LabDREA As System.Windows.Forms.Label
	Public WithEvents LabIndicP As System.Windows.Forms.Label
	Public WithEvents LabCodeSTS As System.Windows.Forms.Label
	Public WithEvents LabIndicSTS As System.Windows.Forms.Label
	Public WithEvents LabLibOC As System.Windows.Forms.Label
	Public WithEvents LabNumAMC As System.Windows.Forms.Label
	Public WithEvents LabTypeA As System.Windows.Forms.Label
	Public WithEvents LabCritere As System.Windows.Forms.Label
	Public WithEvents LabTypeConv As System.Windows.Forms.Label
	Public WithEvents LabLibSign As System.Windows.Forms.Label
	Public WithEvents LabIdSign As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmfconvention))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.TLibTypeConv = New System.Windows.Forms.TextBox
		Me.FrLibConv = New System.Windows.Forms.GroupBox
		Me.TlibConv = New System.Windows.Forms.TextBox
		Me.Label16 = New System.Windows.Forms.Label
		Me.Troutage = New System.Windows.Forms.TextBox
		Me.cDRERectifie = New System.Windows.Forms.ComboBox
		Me.cDREAnnule = New System.Windows.Forms.ComboBox
		Me.cSTS = New System.Windows.Forms.ComboBox
		Me.TDomaine = New System.Windows.Forms.TextBox
		Me.TIdHote = New System.Windows.Forms.TextBox
		Me.TOpeReglement = New System.Windows.Forms.TextBox
		Me.TIndicpapier = New System.Windows.Forms.TextBox
		Me.TIndicNotSTS = New System.Windows.Forms.TextBox
		Me.TLibAMC = New System.Windows.Forms.TextBox
		Me.TNumAMC = New System.Windows.Forms.TextBox
		Me.TTypeAccord = New System.Windows.Forms.TextBox
		Me.TCritere_2 = New System.Windows.Forms.TextBox
		Me.TTypeconv = New System.Windows.Forms.TextBox
		Me.TLibSignataire = New System.Windows.Forms.TextBox
		Me.TIdSignataire = New System.Windows.Forms.TextBox
		Me.annule = New System.Windows.Forms.Button
		Me.retour = New System.Windows.Forms.Button
		Me.LabDomaine = New System.Windows.Forms.Label
		Me.LabIdhote = New System.Windows.Forms.Label
		Me.LabRoutage = New System.Windows.Forms.Label
		Me.LabOp = New System.Windows.Forms.Label
		Me.LabDRER = New System.Windows.Forms.Label
		Me.LabDREA = New System.Windows.Forms.Label
		Me.LabIndicP = New System.Windows.Forms.Label
		Me.LabCodeSTS = New System.Windows.Forms.Label
		Me.LabIndicSTS = New System.Windows.Forms.Label
		Me.LabLibOC = New System.Windows.Forms.Label
		Me.LabNumAMC = New System.Windows.Forms.Label
		Me.LabTypeA = New System.Windows.Forms.Label
		Me.LabCritere = New System.Windows.Forms.Label
		Me.LabTypeConv = New System.Windows.Forms.Label
		Me.LabLibSign = New System.Windows.Forms.Label
		Me.LabIdSign = New System.Windows.Forms.Label
		Me.FrLibConv.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Text = "Création / Modification d'une convention"
		Me.ClientSize = New System.Drawing.Size(480, 538)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.ControlBox = False
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmfconvention"
		Me.TLibTypeConv.AutoSize = False
		Me.TLibTypeConv.Size = New System.Drawing.Size(204, 20)
		Me.TLibTypeConv.Location = New System.Drawing.Point(240, 121)
		Me.TLibTypeConv.TabIndex = 37
		Me.TLibTypeConv.Visible = False
		Me.TLibTypeConv.AcceptsReturn = True
		Me.TLibTypeConv.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TLibTypeConv.BackColor = System.Drawing.SystemColors.Window
		Me.TLibTypeConv.CausesValidation = True
		Me.TLibTypeConv.Enabled = True
		Me.TLibTypeConv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TLibTypeConv.HideSelection = True
		Me.TLibTypeConv.ReadOnly = False
		Me.TLibTypeConv.MaxLength = 0
		Me.TLibTypeConv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TLibTypeConv.MultiLine = False
		Me.TLibTypeConv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TLibTypeConv.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TLibTypeConv.TabStop = True
		Me.TLibTypeConv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TLibTypeConv.Name = "TLibTypeConv"
		Me.FrLibConv.Size = New System.Drawing.Size(449, 41)
		Me.FrLibConv.Location = New System.Drawing.Point(16, 0)
		Me.FrLibConv.TabIndex = 34
		Me.FrLibConv.BackColor = System.Drawing.SystemColors.Control
		Me.FrLibConv.Enabled = True
		Me.FrLibConv.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FrLibConv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrLibConv.Visible = True
		Me.FrLibConv.Padding = New System.Windows.Forms.Padding(0)
		Me.FrLibConv.Name = "FrLibConv"
		Me.TlibConv.AutoSize = False
		Me.TlibConv.BackColor = System.Drawing.Color.FromARGB(255, 255, 192)
		Me.TlibConv.Size = New System.Drawing.Size(244, 20)
		Me.TlibConv.Location = New System.Drawing.Point(192, 16)
		Me.TlibConv.MaxLength = 50
		Me.TlibConv.TabIndex = 35
		Me.TlibConv.AcceptsReturn = True
		Me.TlibConv.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TlibConv.CausesValidation = True
		Me.TlibConv.Enabled = True
		Me.TlibConv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TlibConv.HideSelection = True
		Me.TlibConv.ReadOnly = False
		Me.TlibConv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TlibConv.MultiLine = False
		Me.TlibConv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TlibConv.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TlibConv.TabStop = True
		Me.TlibConv.Visible = True
		Me.TlibConv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TlibConv.Name = "TlibConv"
		Me.Label16.Text = "Libellé de la convention"
		Me.Label16.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.Label16.Size = New System.Drawing.Size(137, 13)
		Me.Label16.Location = New System.Drawing.Point(16, 16)
		Me.Label16.TabIndex = 36
		Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.Label16.BackColor = System.Drawing.SystemColors.Control
		Me.Label16.Enabled = True
		Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label16.UseMnemonic = True
		Me.Label16.Visible = True
		Me.Label16.AutoSize = True
		Me.Label16.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.Label16.Name = "Label16"
		Me.Troutage.AutoSize = False
		Me.Troutage.BackColor = System.Drawing.Color.White
		Me.Troutage.Size = New System.Drawing.Size(23, 22)
		Me.Troutage.Location = New System.Drawing.Point(200, 304)
		Me.Troutage.MaxLength = 2
		Me.Troutage.TabIndex = 33
		Me.Troutage.AcceptsReturn = True
		Me.Troutage.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.Troutage.CausesValidation = True
		Me.Troutage.Enabled = True
		Me.Troutage.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Troutage.HideSelection = True
		Me.Troutage.ReadOnly = False
		Me.Troutage.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Troutage.MultiLine = False
		Me.Troutage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Troutage.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.Troutage.TabStop = True
		Me.Troutage.Visible = True
		Me.Troutage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Troutage.Name = "Troutage"
		Me.cDRERectifie.Size = New System.Drawing.Size(33, 21)
		Me.cDRERectifie.Location = New System.Drawing.Point(200, 464)
		Me.cDRERectifie.Sorted = True
		Me.cDRERectifie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cDRERectifie.TabIndex = 32
		Me.cDRERectifie.BackColor = System.Drawing.SystemColors.Window
		Me.cDRERectifie.CausesValidation = True
		Me.cDRERectifie.Enabled = True
		Me.cDRERectifie.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cDRERectifie.IntegralHeight = True
		Me.cDRERectifie.Cursor = System.Windows.Forms.Cursors.Default
		Me.cDRERectifie.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cDRERectifie.TabStop = True
		Me.cDRERectifie.Visible = True
		Me.cDRERectifie.Name = "cDRERectifie"
		Me.cDREAnnule.Size = New System.Drawing.Size(33, 21)
		Me.cDREAnnule.Location = New System.Drawing.Point(200, 440)
		Me.cDREAnnule.Sorted = True
		Me.cDREAnnule.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cDREAnnule.TabIndex = 31
		Me.cDREAnnule.BackColor = System.Drawing.SystemColors.Window
		Me.cDREAnnule.CausesValidation = True
		Me.cDREAnnule.Enabled = True
		Me.cDREAnnule.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cDREAnnule.IntegralHeight = True
		Me.cDREAnnule.Cursor = System.Windows.Forms.Cursors.Default
		Me.cDREAnnule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cDREAnnule.TabStop = True
		Me.cDREAnnule.Visible = True
		Me.cDREAnnule.Name = "cDREAnnule"
		Me.cSTS.Size = New System.Drawing.Size(201, 21)
		Me.cSTS.Location = New System.Drawing.Point(200, 388)
		Me.cSTS.Sorted = True
		Me.cSTS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cSTS.TabIndex = 30
		Me.cSTS.BackColor = System.Drawing.SystemColors.Window
		Me.cSTS.CausesValidation = True
		Me.cSTS.Enabled = True
		Me.cSTS.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cSTS.IntegralHeight = True
		Me.cSTS.Cursor = System.Windows.Forms.Cursors.Default
		Me.cSTS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cSTS.TabStop = True
		Me.cSTS.Visible = True
		Me.cSTS.Name = "cSTS"
		Me.TDomaine.AutoSize = False
		Me.TDomaine.Size = New System.Drawing.Size(236, 20)
		Me.TDomaine.Location = New System.Drawing.Point(200, 361)
		Me.TDomaine.MaxLength = 20
		Me.TDomaine.TabIndex = 10
		Me.TDomaine.AcceptsReturn = True
		Me.TDomaine.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TDomaine.BackColor = System.Drawing.SystemColors.Window
		Me.TDomaine.CausesValidation = True
		Me.TDomaine.Enabled = True
		Me.TDomaine.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TDomaine.HideSelection = True
		Me.TDomaine.ReadOnly = False
		Me.TDomaine.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TDomaine.MultiLine = False
		Me.TDomaine.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TDomaine.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TDomaine.TabStop = True
		Me.TDomaine.Visible = True
		Me.TDomaine.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TDomaine.Name = "TDomaine"
		Me.TIdHote.AutoSize = False
		Me.TIdHote.Size = New System.Drawing.Size(108, 20)
		Me.TIdHote.Location = New System.Drawing.Point(200, 335)
		Me.TIdHote.MaxLength = 3
		Me.TIdHote.TabIndex = 9
		Me.TIdHote.AcceptsReturn = True
		Me.TIdHote.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TIdHote.BackColor = System.Drawing.SystemColors.Window
		Me.TIdHote.CausesValidation = True
		Me.TIdHote.Enabled = True
		Me.TIdHote.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TIdHote.HideSelection = True
		Me.TIdHote.ReadOnly = False
		Me.TIdHote.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TIdHote.MultiLine = False
		Me.TIdHote.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TIdHote.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TIdHote.TabStop = True
		Me.TIdHote.Visible = True
		Me.TIdHote.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TIdHote.Name = "TIdHote"
		Me.TOpeReglement.AutoSize = False
		Me.TOpeReglement.Size = New System.Drawing.Size(108, 20)
		Me.TOpeReglement.Location = New System.Drawing.Point(200, 281)
		Me.TOpeReglement.MaxLength = 10
		Me.TOpeReglement.TabIndex = 8
		Me.TOpeReglement.AcceptsReturn = True
		Me.TOpeReglement.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TOpeReglement.BackColor = System.Drawing.SystemColors.Window
		Me.TOpeReglement.CausesValidation = True
		Me.TOpeReglement.Enabled = True
		Me.TOpeReglement.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TOpeReglement.HideSelection = True
		Me.TOpeReglement.ReadOnly = False
		Me.TOpeReglement.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TOpeReglement.MultiLine = False
		Me.TOpeReglement.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TOpeReglement.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TOpeReglement.TabStop = True
		Me.TOpeReglement.Visible = True
		Me.TOpeReglement.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TOpeReglement.Name = "TOpeReglement"
		Me.TIndicpapier.AutoSize = False
		Me.TIndicpapier.Size = New System.Drawing.Size(20, 20)
		Me.TIndicpapier.Location = New System.Drawing.Point(200, 201)
		Me.TIndicpapier.MaxLength = 1
		Me.TIndicpapier.TabIndex = 5
		Me.TIndicpapier.AcceptsReturn = True
		Me.TIndicpapier.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TIndicpapier.BackColor = System.Drawing.SystemColors.Window
		Me.TIndicpapier.CausesValidation = True
		Me.TIndicpapier.Enabled = True
		Me.TIndicpapier.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TIndicpapier.HideSelection = True
		Me.TIndicpapier.ReadOnly = False
		Me.TIndicpapier.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TIndicpapier.MultiLine = False
		Me.TIndicpapier.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TIndicpapier.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TIndicpapier.TabStop = True
		Me.TIndicpapier.Visible = True
		Me.TIndicpapier.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TIndicpapier.Name = "TIndicpapier"
		Me.TIndicNotSTS.AutoSize = False
		Me.TIndicNotSTS.Size = New System.Drawing.Size(20, 20)
		Me.TIndicNotSTS.Location = New System.Drawing.Point(200, 415)
		Me.TIndicNotSTS.MaxLength = 1
		Me.TIndicNotSTS.TabIndex = 11
		Me.TIndicNotSTS.AcceptsReturn = True
		Me.TIndicNotSTS.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TIndicNotSTS.BackColor = System.Drawing.SystemColors.Window
		Me.TIndicNotSTS.CausesValidation = True
		Me.TIndicNotSTS.Enabled = True
		Me.TIndicNotSTS.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TIndicNotSTS.HideSelection = True
		Me.TIndicNotSTS.ReadOnly = False
		Me.TIndicNotSTS.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TIndicNotSTS.MultiLine = False
		Me.TIndicNotSTS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TIndicNotSTS.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TIndicNotSTS.TabStop = True
		Me.TIndicNotSTS.Visible = True
		Me.TIndicNotSTS.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TIndicNotSTS.Name = "TIndicNotSTS"
		Me.TLibAMC.AutoSize = False
		Me.TLibAMC.Size = New System.Drawing.Size(244, 20)
		Me.TLibAMC.Location = New System.Drawing.Point(200, 91)
		Me.TLibAMC.MaxLength = 30
		Me.TLibAMC.TabIndex = 1
		Me.TLibAMC.AcceptsReturn = True
		Me.TLibAMC.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TLibAMC.BackColor = System.Drawing.SystemColors.Window
		Me.TLibAMC.CausesValidation = True
		Me.TLibAMC.Enabled = True
		Me.TLibAMC.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TLibAMC.HideSelection = True
		Me.TLibAMC.ReadOnly = False
		Me.TLibAMC.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TLibAMC.MultiLine = False
		Me.TLibAMC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TLibAMC.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TLibAMC.TabStop = True
		Me.TLibAMC.Visible = True
		Me.TLibAMC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TLibAMC.Name = "TLibAMC"
		Me.TNumAMC.AutoSize = False
		Me.TNumAMC.Size = New System.Drawing.Size(108, 20)
		Me.TNumAMC.Location = New System.Drawing.Point(200, 60)
		Me.TNumAMC.MaxLength = 10
		Me.TNumAMC.TabIndex = 0
		Me.TNumAMC.AcceptsReturn = True
		Me.TNumAMC.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TNumAMC.BackColor = System.Drawing.SystemColors.Window
		Me.TNumAMC.CausesValidation = True
		Me.TNumAMC.Enabled = True
		Me.TNumAMC.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TNumAMC.HideSelection = True
		Me.TNumAMC.ReadOnly = False
		Me.TNumAMC.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TNumAMC.MultiLine = False
		Me.TNumAMC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TNumAMC.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TNumAMC.TabStop = True
		Me.TNumAMC.Visible = True
		Me.TNumAMC.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TNumAMC.Name = "TNumAMC"
		Me.TTypeAccord.AutoSize = False
		Me.TTypeAccord.Size = New System.Drawing.Size(20, 20)
		Me.TTypeAccord.Location = New System.Drawing.Point(200, 148)
		Me.TTypeAccord.MaxLength = 1
		Me.TTypeAccord.TabIndex = 3
		Me.TTypeAccord.AcceptsReturn = True
		Me.TTypeAccord.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TTypeAccord.BackColor = System.Drawing.SystemColors.Window
		Me.TTypeAccord.CausesValidation = True
		Me.TTypeAccord.Enabled = True
		Me.TTypeAccord.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TTypeAccord.HideSelection = True
		Me.TTypeAccord.ReadOnly = False
		Me.TTypeAccord.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TTypeAccord.MultiLine = False
		Me.TTypeAccord.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TTypeAccord.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TTypeAccord.TabStop = True
		Me.TTypeAccord.Visible = True
		Me.TTypeAccord.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TTypeAccord.Name = "TTypeAccord"
		Me.TCritere_2.AutoSize = False
		Me.TCritere_2.Size = New System.Drawing.Size(108, 20)
		Me.TCritere_2.Location = New System.Drawing.Point(200, 175)
		Me.TCritere_2.MaxLength = 9
		Me.TCritere_2.TabIndex = 4
		Me.TCritere_2.AcceptsReturn = True
		Me.TCritere_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TCritere_2.BackColor = System.Drawing.SystemColors.Window
		Me.TCritere_2.CausesValidation = True
		Me.TCritere_2.Enabled = True
		Me.TCritere_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TCritere_2.HideSelection = True
		Me.TCritere_2.ReadOnly = False
		Me.TCritere_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TCritere_2.MultiLine = False
		Me.TCritere_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TCritere_2.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TCritere_2.TabStop = True
		Me.TCritere_2.Visible = True
		Me.TCritere_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TCritere_2.Name = "TCritere_2"
		Me.TTypeconv.AutoSize = False
		Me.TTypeconv.Size = New System.Drawing.Size(28, 20)
		Me.TTypeconv.Location = New System.Drawing.Point(200, 121)
		Me.TTypeconv.MaxLength = 2
		Me.TTypeconv.TabIndex = 2
		Me.TTypeconv.AcceptsReturn = True
		Me.TTypeconv.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TTypeconv.BackColor = System.Drawing.SystemColors.Window
		Me.TTypeconv.CausesValidation = True
		Me.TTypeconv.Enabled = True
		Me.TTypeconv.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TTypeconv.HideSelection = True
		Me.TTypeconv.ReadOnly = False
		Me.TTypeconv.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TTypeconv.MultiLine = False
		Me.TTypeconv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TTypeconv.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TTypeconv.TabStop = True
		Me.TTypeconv.Visible = True
		Me.TTypeconv.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TTypeconv.Name = "TTypeconv"
		Me.TLibSignataire.AutoSize = False
		Me.TLibSignataire.Size = New System.Drawing.Size(236, 20)
		Me.TLibSignataire.Location = New System.Drawing.Point(200, 255)
		Me.TLibSignataire.MaxLength = 30
		Me.TLibSignataire.TabIndex = 7
		Me.TLibSignataire.AcceptsReturn = True
		Me.TLibSignataire.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TLibSignataire.BackColor = System.Drawing.SystemColors.Window
		Me.TLibSignataire.CausesValidation = True
		Me.TLibSignataire.Enabled = True
		Me.TLibSignataire.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TLibSignataire.HideSelection = True
		Me.TLibSignataire.ReadOnly = False
		Me.TLibSignataire.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TLibSignataire.MultiLine = False
		Me.TLibSignataire.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TLibSignataire.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TLibSignataire.TabStop = True
		Me.TLibSignataire.Visible = True
		Me.TLibSignataire.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TLibSignataire.Name = "TLibSignataire"
		Me.TIdSignataire.AutoSize = False
		Me.TIdSignataire.Size = New System.Drawing.Size(108, 20)
		Me.TIdSignataire.Location = New System.Drawing.Point(200, 228)
		Me.TIdSignataire.MaxLength = 10
		Me.TIdSignataire.TabIndex = 6
		Me.TIdSignataire.AcceptsReturn = True
		Me.TIdSignataire.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TIdSignataire.BackColor = System.Drawing.SystemColors.Window
		Me.TIdSignataire.CausesValidation = True
		Me.TIdSignataire.Enabled = True
		Me.TIdSignataire.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TIdSignataire.HideSelection = True
		Me.TIdSignataire.ReadOnly = False
		Me.TIdSignataire.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TIdSignataire.MultiLine = False
		Me.TIdSignataire.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TIdSignataire.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TIdSignataire.TabStop = True
		Me.TIdSignataire.Visible = True
		Me.TIdSignataire.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TIdSignataire.Name = "TIdSignataire"
		Me.annule.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.annule.Text = "Annuler"
		Me.annule.Size = New System.Drawing.Size(85, 24)
		Me.annule.Location = New System.Drawing.Point(56, 504)
		Me.annule.TabIndex = 12
		Me.annule.BackColor = System.Drawing.SystemColors.Control
		Me.annule.CausesValidation = True
		Me.annule.Enabled = True
		Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
		Me.annule.Cursor = System.Windows.Forms.Cursors.Default
		Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.annule.TabStop = True
		Me.annule.Name = "annule"
		Me.retour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.retour.Text = "Retour"
		Me.retour.Size = New System.Drawing.Size(85, 24)
		Me.retour.Location = New System.Drawing.Point(320, 504)
		Me.retour.TabIndex = 13
		Me.retour.BackColor = System.Drawing.SystemColors.Control
		Me.retour.CausesValidation = True
		Me.retour.Enabled = True
		Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
		Me.retour.Cursor = System.Windows.Forms.Cursors.Default
		Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.retour.TabStop = True
		Me.retour.Name = "retour"
		Me.LabDomaine.Text = "Nom de domaine"
		Me.LabDomaine.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabDomaine.Size = New System.Drawing.Size(95, 13)
		Me.LabDomaine.Location = New System.Drawing.Point(24, 361)
		Me.LabDomaine.TabIndex = 29
		Me.LabDomaine.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabDomaine.BackColor = System.Drawing.SystemColors.Control
		Me.LabDomaine.Enabled = True
		Me.LabDomaine.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabDomaine.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabDomaine.UseMnemonic = True
		Me.LabDomaine.Visible = True
		Me.LabDomaine.AutoSize = True
		Me.LabDomaine.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabDomaine.Name = "LabDomaine"
		Me.LabIdhote.Text = "Identifiant hôte"
		Me.LabIdhote.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabIdhote.Size = New System.Drawing.Size(87, 13)
		Me.LabIdhote.Location = New System.Drawing.Point(24, 335)
		Me.LabIdhote.TabIndex = 28
		Me.LabIdhote.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabIdhote.BackColor = System.Drawing.SystemColors.Control
		Me.LabIdhote.Enabled = True
		Me.LabIdhote.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabIdhote.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabIdhote.UseMnemonic = True
		Me.LabIdhote.Visible = True
		Me.LabIdhote.AutoSize = True
		Me.LabIdhote.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabIdhote.Name = "LabIdhote"
		Me.LabRoutage.Text = "Code routage"
		Me.LabRoutage.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabRoutage.Size = New System.Drawing.Size(77, 13)
		Me.LabRoutage.Location = New System.Drawing.Point(24, 308)
		Me.LabRoutage.TabIndex = 27
		Me.LabRoutage.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabRoutage.BackColor = System.Drawing.SystemColors.Control
		Me.LabRoutage.Enabled = True
		Me.LabRoutage.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabRoutage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabRoutage.UseMnemonic = True
		Me.LabRoutage.Visible = True
		Me.LabRoutage.AutoSize = True
		Me.LabRoutage.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabRoutage.Name = "LabRoutage"
		Me.LabOp.Text = "Opérateur règlement"
		Me.LabOp.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabOp.Size = New System.Drawing.Size(116, 13)
		Me.LabOp.Location = New System.Drawing.Point(24, 281)
		Me.LabOp.TabIndex = 26
		Me.LabOp.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabOp.BackColor = System.Drawing.SystemColors.Control
		Me.LabOp.Enabled = True
		Me.LabOp.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabOp.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabOp.UseMnemonic = True
		Me.LabOp.Visible = True
		Me.LabOp.AutoSize = True
		Me.LabOp.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabOp.Name = "LabOp"
		Me.LabDRER.Text = "DRE de rectification"
		Me.LabDRER.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabDRER.Size = New System.Drawing.Size(116, 13)
		Me.LabDRER.Location = New System.Drawing.Point(24, 468)
		Me.LabDRER.TabIndex = 25
		Me.LabDRER.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabDRER.BackColor = System.Drawing.SystemColors.Control
		Me.LabDRER.Enabled = True
		Me.LabDRER.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabDRER.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabDRER.UseMnemonic = True
		Me.LabDRER.Visible = True
		Me.LabDRER.AutoSize = True
		Me.LabDRER.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabDRER.Name = "LabDRER"
		Me.LabDREA.Text = "DRE d'annulation"
		Me.LabDREA.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabDREA.Size = New System.Drawing.Size(100, 13)
		Me.LabDREA.Location = New System.Drawing.Point(24, 441)
		Me.LabDREA.TabIndex = 24
		Me.LabDREA.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabDREA.BackColor = System.Drawing.SystemColors.Control
		Me.LabDREA.Enabled = True
		Me.LabDREA.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabDREA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabDREA.UseMnemonic = True
		Me.LabDREA.Visible = True
		Me.LabDREA.AutoSize = True
		Me.LabDREA.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabDREA.Name = "LabDREA"
		Me.LabIndicP.Text = "Indicateur d'usage papier"
		Me.LabIndicP.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabIndicP.Size = New System.Drawing.Size(145, 13)
		Me.LabIndicP.Location = New System.Drawing.Point(24, 201)
		Me.LabIndicP.TabIndex = 23
		Me.LabIndicP.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabIndicP.BackColor = System.Drawing.SystemColors.Control
		Me.LabIndicP.Enabled = True
		Me.LabIndicP.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabIndicP.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabIndicP.UseMnemonic = True
		Me.LabIndicP.Visible = True
		Me.LabIndicP.AutoSize = True
		Me.LabIndicP.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabIndicP.Name = "LabIndicP"
		Me.LabCodeSTS.Text = "Code aiguillage STS"
		Me.LabCodeSTS.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabCodeSTS.Size = New System.Drawing.Size(116, 13)
		Me.LabCodeSTS.Location = New System.Drawing.Point(24, 388)
		Me.LabCodeSTS.TabIndex = 22
		Me.LabCodeSTS.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabCodeSTS.BackColor = System.Drawing.SystemColors.Control
		Me.LabCodeSTS.Enabled = True
		Me.LabCodeSTS.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabCodeSTS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabCodeSTS.UseMnemonic = True
		Me.LabCodeSTS.Visible = True
		Me.LabCodeSTS.AutoSize = True
		Me.LabCodeSTS.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabCodeSTS.Name = "LabCodeSTS"
		Me.LabIndicSTS.Text = "Indicateur désactivation STS"
		Me.LabIndicSTS.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabIndicSTS.Size = New System.Drawing.Size(166, 13)
		Me.LabIndicSTS.Location = New System.Drawing.Point(24, 415)
		Me.LabIndicSTS.TabIndex = 21
		Me.LabIndicSTS.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabIndicSTS.BackColor = System.Drawing.SystemColors.Control
		Me.LabIndicSTS.Enabled = True
		Me.LabIndicSTS.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabIndicSTS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabIndicSTS.UseMnemonic = True
		Me.LabIndicSTS.Visible = True
		Me.LabIndicSTS.AutoSize = True
		Me.LabIndicSTS.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabIndicSTS.Name = "LabIndicSTS"
		Me.LabLibOC.Text = "Libellé d'organisme comp."
		Me.LabLibOC.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabLibOC.Size = New System.Drawing.Size(147, 13)
		Me.LabLibOC.Location = New System.Drawing.Point(24, 91)
		Me.LabLibOC.TabIndex = 20
		Me.LabLibOC.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabLibOC.BackColor = System.Drawing.SystemColors.Control
		Me.LabLibOC.Enabled = True
		Me.LabLibOC.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabLibOC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabLibOC.UseMnemonic = True
		Me.LabLibOC.Visible = True
		Me.LabLibOC.AutoSize = True
		Me.LabLibOC.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabLibOC.Name = "LabLibOC"
		Me.LabNumAMC.Text = "N° d'organisme comp."
		Me.LabNumAMC.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabNumAMC.Size = New System.Drawing.Size(124, 13)
		Me.LabNumAMC.Location = New System.Drawing.Point(24, 60)
		Me.LabNumAMC.TabIndex = 19
		Me.LabNumAMC.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabNumAMC.BackColor = System.Drawing.SystemColors.Control
		Me.LabNumAMC.Enabled = True
		Me.LabNumAMC.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabNumAMC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabNumAMC.UseMnemonic = True
		Me.LabNumAMC.Visible = True
		Me.LabNumAMC.AutoSize = True
		Me.LabNumAMC.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabNumAMC.Name = "LabNumAMC"
		Me.LabTypeA.Text = "Type d'accord (T ou H)"
		Me.LabTypeA.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabTypeA.Size = New System.Drawing.Size(133, 13)
		Me.LabTypeA.Location = New System.Drawing.Point(24, 148)
		Me.LabTypeA.TabIndex = 18
		Me.LabTypeA.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabTypeA.BackColor = System.Drawing.SystemColors.Control
		Me.LabTypeA.Enabled = True
		Me.LabTypeA.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabTypeA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabTypeA.UseMnemonic = True
		Me.LabTypeA.Visible = True
		Me.LabTypeA.AutoSize = True
		Me.LabTypeA.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabTypeA.Name = "LabTypeA"
		Me.LabCritere.Text = "Critère secondaire"
		Me.LabCritere.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabCritere.Size = New System.Drawing.Size(104, 13)
		Me.LabCritere.Location = New System.Drawing.Point(24, 175)
		Me.LabCritere.TabIndex = 17
		Me.LabCritere.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabCritere.BackColor = System.Drawing.SystemColors.Control
		Me.LabCritere.Enabled = True
		Me.LabCritere.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabCritere.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabCritere.UseMnemonic = True
		Me.LabCritere.Visible = True
		Me.LabCritere.AutoSize = True
		Me.LabCritere.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabCritere.Name = "LabCritere"
		Me.LabTypeConv.Text = "Type de convention"
		Me.LabTypeConv.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabTypeConv.Size = New System.Drawing.Size(114, 13)
		Me.LabTypeConv.Location = New System.Drawing.Point(24, 121)
		Me.LabTypeConv.TabIndex = 16
		Me.LabTypeConv.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabTypeConv.BackColor = System.Drawing.SystemColors.Control
		Me.LabTypeConv.Enabled = True
		Me.LabTypeConv.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabTypeConv.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabTypeConv.UseMnemonic = True
		Me.LabTypeConv.Visible = True
		Me.LabTypeConv.AutoSize = True
		Me.LabTypeConv.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabTypeConv.Name = "LabTypeConv"
		Me.LabLibSign.Text = "Libellé signataire"
		Me.LabLibSign.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabLibSign.Size = New System.Drawing.Size(97, 13)
		Me.LabLibSign.Location = New System.Drawing.Point(24, 255)
		Me.LabLibSign.TabIndex = 15
		Me.LabLibSign.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabLibSign.BackColor = System.Drawing.SystemColors.Control
		Me.LabLibSign.Enabled = True
		Me.LabLibSign.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabLibSign.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabLibSign.UseMnemonic = True
		Me.LabLibSign.Visible = True
		Me.LabLibSign.AutoSize = True
		Me.LabLibSign.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabLibSign.Name = "LabLibSign"
		Me.LabIdSign.Text = "Identifiant signataire"
		Me.LabIdSign.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.LabIdSign.Size = New System.Drawing.Size(117, 13)
		Me.LabIdSign.Location = New System.Drawing.Point(24, 228)
		Me.LabIdSign.TabIndex = 14
		Me.LabIdSign.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.LabIdSign.BackColor = System.Drawing.SystemColors.Control
		Me.LabIdSign.Enabled = True
		Me.LabIdSign.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabIdSign.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabIdSign.UseMnemonic = True
		Me.LabIdSign.Visible = True
		Me.LabIdSign.AutoSize = True
		Me.LabIdSign.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.LabIdSign.Name = "LabIdSign"
		Me.Controls.Add(TLibTypeConv)
		Me.Controls.Add(FrLibConv)
		Me.Controls.Add(Troutage)
		Me.Controls.Add(cDRERectifie)
		Me.Controls.Add(cDREAnnule)
		Me.Controls.Add(cSTS)
		Me.Controls.Add(TDomaine)
		Me.Controls.Add(TIdHote)
		Me.Controls.Add(TOpeReglement)
		Me.Controls.Add(TIndicpapier)
		Me.Controls.Add(TIndicNotSTS)
		Me.Controls.Add(TLibAMC)
		Me.Controls.Add(TNumAMC)
		Me.Controls.Add(TTypeAccord)
		Me.Controls.Add(TCritere_2)
		Me.Controls.Add(TTypeconv)
		Me.Controls.Add(TLibSignataire)
		Me.Controls.Add(TIdSignataire)
		Me.Controls.Add(annule)
		Me.Controls.Add(retour)
		Me.Controls.Add(LabDomaine)
		Me.Controls.Add(LabIdhote)
		Me.Controls.Add(LabRoutage)
		Me.Controls.Add(LabOp)
		Me.Controls.Add(LabDRER)
		Me.Controls.Add(LabDREA)
		Me.Controls.Add(LabIndicP)
		Me.Controls.Add(LabCodeSTS)
		Me.Controls.Add(LabIndicSTS)
		Me.Controls.Add(LabLibOC)
		Me.Controls.Add(LabNumAMC)
		Me.Controls.Add(LabTypeA)
		Me.Controls.Add(LabCritere)
		Me.Controls.Add(LabTypeConv)
		Me.Controls.Add(LabLibSign)
		Me.Controls.Add(LabIdSign)
		Me.FrLibConv.Controls.Add(TlibConv)
		Me.FrLibConv.Controls.Add(Label16)
		Me.FrLibConv.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
