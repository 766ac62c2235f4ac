Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class paramSelections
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
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents CkLot1 As System.Windows.Forms.CheckBox
	Public WithEvents ckLot2 As System.Windows.Forms.CheckBox
	Public WithEvents ckLot3 As System.Windows.Forms.CheckBox
	Public WithEvents ckLot4 As System.Windows.Forms.CheckBox
	Public WithEvents ckLot5 As System.Windows.Forms.CheckBox
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents ckFS33 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS32 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS31 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS35 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS36 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS34 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS37 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS38 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS39 As System.Windows.Forms.CheckBox
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents ckFS21 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS25 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS26 As System.Windows.Forms.CheckBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents ckFS13 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS12 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS11 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS15 As System.Windows.Forms.CheckBox
	Public WithEvents Ckfs16 As System.Windows.Forms.CheckBox
	Public WithEvents CkFS14 As System.Windows.Forms.CheckBox
	Public WithEvents CkFS17 As System.Windows.Forms.CheckBox
	Public WithEvents CkFS18 As System.Windows.Forms.CheckBox
	Public WithEvents CkFS19 As System.Windows.Forms.CheckBox
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(paramSelections))
Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
Me.Command3 = New System.Windows.Forms.Button
Me.Frame4 = New System.Windows.Forms.GroupBox
Me.CkLot1 = New System.Windows.Forms.CheckBox
Me.ckLot2 = New System.Windows.Forms.CheckBox
Me.ckLot3 = New System.Windows.Forms.CheckBox
Me.ckLot4 = New System.Windows.Forms.CheckBox
Me.ckLot5 = New System.Windows.Forms.CheckBox
Me.Frame3 = New System.Windows.Forms.GroupBox
Me.ckFS33 = New System.Windows.Forms.CheckBox
Me.ckFS32 = New System.Windows.Forms.CheckBox
Me.ckFS31 = New System.Windows.Forms.CheckBox
Me.ckFS35 = New System.Windows.Forms.CheckBox
Me.ckFS36 = New System.Windows.Forms.CheckBox
Me.ckFS34 = New System.Windows.Forms.CheckBox
Me.ckFS37 = New System.Windows.Forms.CheckBox
Me.ckFS38 = New System.Windows.Forms.CheckBox
Me.ckFS39 = New System.Windows.Forms.CheckBox
Me.Frame2 = New System.Windows.Forms.GroupBox
Me.ckFS21 = New System.Windows.Forms.CheckBox
Me.ckFS25 = New System.Windows.Forms.CheckBox
Me.ckFS26 = New System.Windows.Forms.CheckBox
Me.Frame1 = New System.Windows.Forms.GroupBox
Me.ckFS13 = New System.Windows.Forms.CheckBox
Me.ckFS12 = New System.Windows.Forms.CheckBox
Me.ckFS11 = New System.Windows.Forms.CheckBox
Me.ckFS15 = New System.Windows.Forms.CheckBox
Me.Ckfs16 = New System.Windows.Forms.CheckBox
Me.CkFS14 = New System.Windows.Forms.CheckBox
Me.CkFS17 = New System.Windows.Forms.CheckBox
Me.CkFS18 = New System.Windows.Forms.CheckBox
Me.CkFS19 = New System.Windows.Forms.CheckBox
Me.Command2 = New System.Windows.Forms.Button
Me.Command1 = New System.Windows.Forms.Button
Me.Frame4.SuspendLayout()
Me.Frame3.SuspendLayout()
Me.Frame2.SuspendLayout()
Me.Frame1.SuspendLayout()
Me.SuspendLayout()
'
'Command3
'
Me.Command3.BackColor = System.Drawing.SystemColors.Control
Me.Command3.Cursor = System.Windows.Forms.Cursors.Default
Me.Command3.ForeColor = System.Drawing.SystemColors.ControlText
Me.Command3.Location = New System.Drawing.Point(5, 362)
Me.Command3.Margin = New System.Windows.Forms.Padding(0)
Me.Command3.Name = "Command3"
Me.Command3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Command3.Size = New System.Drawing.Size(306, 25)
Me.Command3.TabIndex = 1
Me.Command3.Text = "Revenir au paramétrage standard d'installation"
Me.Command3.UseVisualStyleBackColor = True
'
'Frame4
'
Me.Frame4.BackColor = System.Drawing.SystemColors.Control
Me.Frame4.Controls.Add(Me.CkLot1)
Me.Frame4.Controls.Add(Me.ckLot2)
Me.Frame4.Controls.Add(Me.ckLot3)
Me.Frame4.Controls.Add(Me.ckLot4)
Me.Frame4.Controls.Add(Me.ckLot5)
Me.Frame4.ForeColor = System.Drawing.Color.Navy
Me.Frame4.Location = New System.Drawing.Point(6, 300)
Me.Frame4.Margin = New System.Windows.Forms.Padding(0)
Me.Frame4.Name = "Frame4"
Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame4.Size = New System.Drawing.Size(304, 62)
Me.Frame4.TabIndex = 6
Me.Frame4.TabStop = False
Me.Frame4.Text = "Corbeille de départ"
'
'CkLot1
'
Me.CkLot1.AutoSize = True
Me.CkLot1.BackColor = System.Drawing.SystemColors.Control
Me.CkLot1.Checked = True
Me.CkLot1.CheckState = System.Windows.Forms.CheckState.Checked
Me.CkLot1.Cursor = System.Windows.Forms.Cursors.Default
Me.CkLot1.ForeColor = System.Drawing.SystemColors.ControlText
Me.CkLot1.Location = New System.Drawing.Point(4, 22)
Me.CkLot1.Name = "CkLot1"
Me.CkLot1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.CkLot1.Size = New System.Drawing.Size(74, 17)
Me.CkLot1.TabIndex = 11
Me.CkLot1.Text = "A envoyer"
Me.CkLot1.UseVisualStyleBackColor = False
'
'ckLot2
'
Me.ckLot2.AutoSize = True
Me.ckLot2.BackColor = System.Drawing.SystemColors.Control
Me.ckLot2.Checked = True
Me.ckLot2.CheckState = System.Windows.Forms.CheckState.Checked
Me.ckLot2.Cursor = System.Windows.Forms.Cursors.Default
Me.ckLot2.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckLot2.Location = New System.Drawing.Point(92, 22)
Me.ckLot2.Name = "ckLot2"
Me.ckLot2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckLot2.Size = New System.Drawing.Size(62, 17)
Me.ckLot2.TabIndex = 14
Me.ckLot2.Text = "Différés"
Me.ckLot2.UseVisualStyleBackColor = False
'
'ckLot3
'
Me.ckLot3.AutoSize = True
Me.ckLot3.BackColor = System.Drawing.SystemColors.Control
Me.ckLot3.Checked = True
Me.ckLot3.CheckState = System.Windows.Forms.CheckState.Checked
Me.ckLot3.Cursor = System.Windows.Forms.Cursors.Default
Me.ckLot3.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckLot3.Location = New System.Drawing.Point(4, 42)
Me.ckLot3.Name = "ckLot3"
Me.ckLot3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckLot3.Size = New System.Drawing.Size(147, 17)
Me.ckLot3.TabIndex = 32
Me.ckLot3.Text = "Envoyés (ou à réenvoyer)"
Me.ckLot3.UseVisualStyleBackColor = False
'
'ckLot4
'
Me.ckLot4.AutoSize = True
Me.ckLot4.BackColor = System.Drawing.SystemColors.Control
Me.ckLot4.Cursor = System.Windows.Forms.Cursors.Default
Me.ckLot4.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckLot4.Location = New System.Drawing.Point(170, 20)
Me.ckLot4.Name = "ckLot4"
Me.ckLot4.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckLot4.Size = New System.Drawing.Size(114, 17)
Me.ckLot4.TabIndex = 31
Me.ckLot4.Text = "Acceptés / Traités"
Me.ckLot4.UseVisualStyleBackColor = False
'
'ckLot5
'
Me.ckLot5.AutoSize = True
Me.ckLot5.BackColor = System.Drawing.SystemColors.Control
Me.ckLot5.Cursor = System.Windows.Forms.Cursors.Default
Me.ckLot5.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckLot5.Location = New System.Drawing.Point(170, 40)
Me.ckLot5.Name = "ckLot5"
Me.ckLot5.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckLot5.Size = New System.Drawing.Size(112, 17)
Me.ckLot5.TabIndex = 30
Me.ckLot5.Text = "Refusés / A traiter"
Me.ckLot5.UseVisualStyleBackColor = False
'
'Frame3
'
Me.Frame3.BackColor = System.Drawing.SystemColors.Control
Me.Frame3.Controls.Add(Me.ckFS33)
Me.Frame3.Controls.Add(Me.ckFS32)
Me.Frame3.Controls.Add(Me.ckFS31)
Me.Frame3.Controls.Add(Me.ckFS35)
Me.Frame3.Controls.Add(Me.ckFS36)
Me.Frame3.Controls.Add(Me.ckFS34)
Me.Frame3.Controls.Add(Me.ckFS37)
Me.Frame3.Controls.Add(Me.ckFS38)
Me.Frame3.Controls.Add(Me.ckFS39)
Me.Frame3.ForeColor = System.Drawing.Color.Navy
Me.Frame3.Location = New System.Drawing.Point(6, 188)
Me.Frame3.Margin = New System.Windows.Forms.Padding(0)
Me.Frame3.Name = "Frame3"
Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame3.Size = New System.Drawing.Size(304, 107)
Me.Frame3.TabIndex = 5
Me.Frame3.TabStop = False
Me.Frame3.Text = "Gestion des feuilles de soins"
'
'ckFS33
'
Me.ckFS33.BackColor = System.Drawing.SystemColors.Control
Me.ckFS33.Checked = True
Me.ckFS33.CheckState = System.Windows.Forms.CheckState.Checked
Me.ckFS33.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS33.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS33.Location = New System.Drawing.Point(10, 68)
Me.ckFS33.Name = "ckFS33"
Me.ckFS33.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS33.Size = New System.Drawing.Size(131, 15)
Me.ckFS33.TabIndex = 26
Me.ckFS33.Text = "Non Sec./Dégradé"
Me.ckFS33.UseVisualStyleBackColor = False
'
'ckFS32
'
Me.ckFS32.BackColor = System.Drawing.SystemColors.Control
Me.ckFS32.Checked = True
Me.ckFS32.CheckState = System.Windows.Forms.CheckState.Checked
Me.ckFS32.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS32.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS32.Location = New System.Drawing.Point(10, 52)
Me.ckFS32.Name = "ckFS32"
Me.ckFS32.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS32.Size = New System.Drawing.Size(129, 15)
Me.ckFS32.TabIndex = 25
Me.ckFS32.Text = "Sécurisé/Sans Vit."
Me.ckFS32.UseVisualStyleBackColor = False
'
'ckFS31
'
Me.ckFS31.BackColor = System.Drawing.SystemColors.Control
Me.ckFS31.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS31.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS31.Location = New System.Drawing.Point(10, 26)
Me.ckFS31.Name = "ckFS31"
Me.ckFS31.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS31.Size = New System.Drawing.Size(99, 15)
Me.ckFS31.TabIndex = 24
Me.ckFS31.Text = "Toutes"
Me.ckFS31.UseVisualStyleBackColor = False
'
'ckFS35
'
Me.ckFS35.BackColor = System.Drawing.SystemColors.Control
Me.ckFS35.Checked = True
Me.ckFS35.CheckState = System.Windows.Forms.CheckState.Checked
Me.ckFS35.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS35.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS35.Location = New System.Drawing.Point(146, 20)
Me.ckFS35.Name = "ckFS35"
Me.ckFS35.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS35.Size = New System.Drawing.Size(87, 15)
Me.ckFS35.TabIndex = 23
Me.ckFS35.Text = "Non signées"
Me.ckFS35.UseVisualStyleBackColor = False
'
'ckFS36
'
Me.ckFS36.BackColor = System.Drawing.SystemColors.Control
Me.ckFS36.Checked = True
Me.ckFS36.CheckState = System.Windows.Forms.CheckState.Checked
Me.ckFS36.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS36.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS36.Location = New System.Drawing.Point(146, 35)
Me.ckFS36.Name = "ckFS36"
Me.ckFS36.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS36.Size = New System.Drawing.Size(79, 15)
Me.ckFS36.TabIndex = 22
Me.ckFS36.Text = "Signées"
Me.ckFS36.UseVisualStyleBackColor = False
'
'ckFS34
'
Me.ckFS34.BackColor = System.Drawing.SystemColors.Control
Me.ckFS34.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS34.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS34.Location = New System.Drawing.Point(10, 84)
Me.ckFS34.Name = "ckFS34"
Me.ckFS34.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS34.Size = New System.Drawing.Size(99, 15)
Me.ckFS34.TabIndex = 21
Me.ckFS34.Text = "Désynchronisé"
Me.ckFS34.UseVisualStyleBackColor = False
'
'ckFS37
'
Me.ckFS37.BackColor = System.Drawing.SystemColors.Control
Me.ckFS37.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS37.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS37.Location = New System.Drawing.Point(146, 54)
Me.ckFS37.Name = "ckFS37"
Me.ckFS37.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS37.Size = New System.Drawing.Size(105, 15)
Me.ckFS37.TabIndex = 20
Me.ckFS37.Text = "Trans. en cours"
Me.ckFS37.UseVisualStyleBackColor = False
'
'ckFS38
'
Me.ckFS38.BackColor = System.Drawing.SystemColors.Control
Me.ckFS38.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS38.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS38.Location = New System.Drawing.Point(146, 69)
Me.ckFS38.Name = "ckFS38"
Me.ckFS38.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS38.Size = New System.Drawing.Size(141, 15)
Me.ckFS38.TabIndex = 19
Me.ckFS38.Text = "Transmises / Traitées"
Me.ckFS38.UseVisualStyleBackColor = False
'
'ckFS39
'
Me.ckFS39.BackColor = System.Drawing.SystemColors.Control
Me.ckFS39.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS39.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS39.Location = New System.Drawing.Point(146, 84)
Me.ckFS39.Name = "ckFS39"
Me.ckFS39.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS39.Size = New System.Drawing.Size(129, 15)
Me.ckFS39.TabIndex = 18
Me.ckFS39.Text = "Refusées / A traiter"
Me.ckFS39.UseVisualStyleBackColor = False
'
'Frame2
'
Me.Frame2.BackColor = System.Drawing.SystemColors.Control
Me.Frame2.Controls.Add(Me.ckFS21)
Me.Frame2.Controls.Add(Me.ckFS25)
Me.Frame2.Controls.Add(Me.ckFS26)
Me.Frame2.ForeColor = System.Drawing.Color.Navy
Me.Frame2.Location = New System.Drawing.Point(6, 120)
Me.Frame2.Margin = New System.Windows.Forms.Padding(0)
Me.Frame2.Name = "Frame2"
Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame2.Size = New System.Drawing.Size(304, 61)
Me.Frame2.TabIndex = 4
Me.Frame2.TabStop = False
Me.Frame2.Text = "Factures du Terminal Lecteur Applicatif (TLA)"
'
'ckFS21
'
Me.ckFS21.BackColor = System.Drawing.SystemColors.Control
Me.ckFS21.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS21.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS21.Location = New System.Drawing.Point(8, 26)
Me.ckFS21.Name = "ckFS21"
Me.ckFS21.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS21.Size = New System.Drawing.Size(99, 15)
Me.ckFS21.TabIndex = 29
Me.ckFS21.Text = "Toutes"
Me.ckFS21.UseVisualStyleBackColor = False
'
'ckFS25
'
Me.ckFS25.BackColor = System.Drawing.SystemColors.Control
Me.ckFS25.Checked = True
Me.ckFS25.CheckState = System.Windows.Forms.CheckState.Checked
Me.ckFS25.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS25.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS25.Location = New System.Drawing.Point(144, 18)
Me.ckFS25.Name = "ckFS25"
Me.ckFS25.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS25.Size = New System.Drawing.Size(87, 15)
Me.ckFS25.TabIndex = 28
Me.ckFS25.Text = "A charger"
Me.ckFS25.UseVisualStyleBackColor = False
'
'ckFS26
'
Me.ckFS26.BackColor = System.Drawing.SystemColors.Control
Me.ckFS26.Checked = True
Me.ckFS26.CheckState = System.Windows.Forms.CheckState.Checked
Me.ckFS26.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS26.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS26.Location = New System.Drawing.Point(144, 35)
Me.ckFS26.Name = "ckFS26"
Me.ckFS26.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS26.Size = New System.Drawing.Size(79, 15)
Me.ckFS26.TabIndex = 27
Me.ckFS26.Text = "Chargées"
Me.ckFS26.UseVisualStyleBackColor = False
'
'Frame1
'
Me.Frame1.BackColor = System.Drawing.SystemColors.Control
Me.Frame1.Controls.Add(Me.ckFS13)
Me.Frame1.Controls.Add(Me.ckFS12)
Me.Frame1.Controls.Add(Me.ckFS11)
Me.Frame1.Controls.Add(Me.ckFS15)
Me.Frame1.Controls.Add(Me.Ckfs16)
Me.Frame1.Controls.Add(Me.CkFS14)
Me.Frame1.Controls.Add(Me.CkFS17)
Me.Frame1.Controls.Add(Me.CkFS18)
Me.Frame1.Controls.Add(Me.CkFS19)
Me.Frame1.ForeColor = System.Drawing.Color.Navy
Me.Frame1.Location = New System.Drawing.Point(6, 7)
Me.Frame1.Margin = New System.Windows.Forms.Padding(0)
Me.Frame1.Name = "Frame1"
Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Frame1.Size = New System.Drawing.Size(304, 107)
Me.Frame1.TabIndex = 3
Me.Frame1.TabStop = False
Me.Frame1.Text = "Préparation des factures Poste de Travail (PdT)"
'
'ckFS13
'
Me.ckFS13.BackColor = System.Drawing.SystemColors.Control
Me.ckFS13.Checked = True
Me.ckFS13.CheckState = System.Windows.Forms.CheckState.Checked
Me.ckFS13.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS13.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS13.Location = New System.Drawing.Point(10, 68)
Me.ckFS13.Name = "ckFS13"
Me.ckFS13.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS13.Size = New System.Drawing.Size(131, 15)
Me.ckFS13.TabIndex = 17
Me.ckFS13.Text = "Non Sec./Dégradé"
Me.ckFS13.UseVisualStyleBackColor = False
'
'ckFS12
'
Me.ckFS12.BackColor = System.Drawing.SystemColors.Control
Me.ckFS12.Checked = True
Me.ckFS12.CheckState = System.Windows.Forms.CheckState.Checked
Me.ckFS12.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS12.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS12.Location = New System.Drawing.Point(10, 52)
Me.ckFS12.Name = "ckFS12"
Me.ckFS12.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS12.Size = New System.Drawing.Size(129, 15)
Me.ckFS12.TabIndex = 16
Me.ckFS12.Text = "Sécurisé/Sans Vit."
Me.ckFS12.UseVisualStyleBackColor = False
'
'ckFS11
'
Me.ckFS11.BackColor = System.Drawing.SystemColors.Control
Me.ckFS11.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS11.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS11.Location = New System.Drawing.Point(10, 26)
Me.ckFS11.Name = "ckFS11"
Me.ckFS11.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS11.Size = New System.Drawing.Size(99, 15)
Me.ckFS11.TabIndex = 15
Me.ckFS11.Text = "Toutes"
Me.ckFS11.UseVisualStyleBackColor = False
'
'ckFS15
'
Me.ckFS15.BackColor = System.Drawing.SystemColors.Control
Me.ckFS15.Checked = True
Me.ckFS15.CheckState = System.Windows.Forms.CheckState.Checked
Me.ckFS15.Cursor = System.Windows.Forms.Cursors.Default
Me.ckFS15.ForeColor = System.Drawing.SystemColors.ControlText
Me.ckFS15.Location = New System.Drawing.Point(146, 20)
Me.ckFS15.Name = "ckFS15"
Me.ckFS15.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ckFS15.Size = New System.Drawing.Size(87, 15)
Me.ckFS15.TabIndex = 13
Me.ckFS15.Text = "Non signées"
Me.ckFS15.UseVisualStyleBackColor = False
'
'Ckfs16
'
Me.Ckfs16.BackColor = System.Drawing.SystemColors.Control
Me.Ckfs16.Checked = True
Me.Ckfs16.CheckState = System.Windows.Forms.CheckState.Checked
Me.Ckfs16.Cursor = System.Windows.Forms.Cursors.Default
Me.Ckfs16.ForeColor = System.Drawing.SystemColors.ControlText
Me.Ckfs16.Location = New System.Drawing.Point(146, 35)
Me.Ckfs16.Name = "Ckfs16"
Me.Ckfs16.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Ckfs16.Size = New System.Drawing.Size(79, 15)
Me.Ckfs16.TabIndex = 12
Me.Ckfs16.Text = "Signées"
Me.Ckfs16.UseVisualStyleBackColor = False
'
'CkFS14
'
Me.CkFS14.BackColor = System.Drawing.SystemColors.Control
Me.CkFS14.Cursor = System.Windows.Forms.Cursors.Default
Me.CkFS14.ForeColor = System.Drawing.SystemColors.ControlText
Me.CkFS14.Location = New System.Drawing.Point(10, 84)
Me.CkFS14.Name = "CkFS14"
Me.CkFS14.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.CkFS14.Size = New System.Drawing.Size(99, 15)
Me.CkFS14.TabIndex = 10
Me.CkFS14.Text = "Désynchronisé"
Me.CkFS14.UseVisualStyleBackColor = False
'
'CkFS17
'
Me.CkFS17.BackColor = System.Drawing.SystemColors.Control
Me.CkFS17.Cursor = System.Windows.Forms.Cursors.Default
Me.CkFS17.ForeColor = System.Drawing.SystemColors.ControlText
Me.CkFS17.Location = New System.Drawing.Point(146, 54)
Me.CkFS17.Name = "CkFS17"
Me.CkFS17.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.CkFS17.Size = New System.Drawing.Size(105, 15)
Me.CkFS17.TabIndex = 9
Me.CkFS17.Text = "Trans. en cours"
Me.CkFS17.UseVisualStyleBackColor = False
'
'CkFS18
'
Me.CkFS18.BackColor = System.Drawing.SystemColors.Control
Me.CkFS18.Cursor = System.Windows.Forms.Cursors.Default
Me.CkFS18.ForeColor = System.Drawing.SystemColors.ControlText
Me.CkFS18.Location = New System.Drawing.Point(146, 69)
Me.CkFS18.Name = "CkFS18"
Me.CkFS18.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.CkFS18.Size = New System.Drawing.Size(141, 15)
Me.CkFS18.TabIndex = 8
Me.CkFS18.Text = "Transmises / Traitées"
Me.CkFS18.UseVisualStyleBackColor = False
'
'CkFS19
'
Me.CkFS19.BackColor = System.Drawing.SystemColors.Control
Me.CkFS19.Cursor = System.Windows.Forms.Cursors.Default
Me.CkFS19.ForeColor = System.Drawing.SystemColors.ControlText
Me.CkFS19.Location = New System.Drawing.Point(146, 84)
Me.CkFS19.Name = "CkFS19"
Me.CkFS19.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.CkFS19.Size = New System.Drawing.Size(129, 15)
Me.CkFS19.TabIndex = 7
Me.CkFS19.Text = "Refusées / A traiter"
Me.CkFS19.UseVisualStyleBackColor = False
'
'Command2
'
Me.Command2.BackColor = System.Drawing.SystemColors.Control
Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
Me.Command2.Location = New System.Drawing.Point(5, 393)
Me.Command2.Margin = New System.Windows.Forms.Padding(0)
Me.Command2.Name = "Command2"
Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Command2.Size = New System.Drawing.Size(92, 25)
Me.Command2.TabIndex = 2
Me.Command2.Text = "&Annuler"
Me.Command2.UseVisualStyleBackColor = True
'
'Command1
'
Me.Command1.BackColor = System.Drawing.SystemColors.Control
Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Command1.Location = New System.Drawing.Point(218, 393)
Me.Command1.Margin = New System.Windows.Forms.Padding(0)
Me.Command1.Name = "Command1"
Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Command1.Size = New System.Drawing.Size(92, 25)
Me.Command1.TabIndex = 0
Me.Command1.Text = "&Enregistrer"
Me.Command1.UseVisualStyleBackColor = True
'
'paramSelections
'
Me.AcceptButton = Me.Command1
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.SystemColors.Control
Me.CancelButton = Me.Command2
Me.ClientSize = New System.Drawing.Size(316, 424)
Me.Controls.Add(Me.Command3)
Me.Controls.Add(Me.Frame4)
Me.Controls.Add(Me.Frame3)
Me.Controls.Add(Me.Frame2)
Me.Controls.Add(Me.Frame1)
Me.Controls.Add(Me.Command2)
Me.Controls.Add(Me.Command1)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.Location = New System.Drawing.Point(148, 113)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "paramSelections"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
Me.Text = "Paramétrage des sélections par défaut"
Me.Frame4.ResumeLayout(False)
Me.Frame4.PerformLayout()
Me.Frame3.ResumeLayout(False)
Me.Frame2.ResumeLayout(False)
Me.Frame1.ResumeLayout(False)
Me.ResumeLayout(False)

End Sub
#End Region 
End Class
End Namespace
