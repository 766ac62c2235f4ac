<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmconfig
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
	Public WithEvents THauteur As System.Windows.Forms.TextBox
	Public WithEvents _BParDefaut_0 As System.Windows.Forms.Button
	Public WithEvents TLargeur As System.Windows.Forms.TextBox
	Public WithEvents _TMarge_0 As System.Windows.Forms.TextBox
	Public WithEvents _TMarge_1 As System.Windows.Forms.TextBox
	Public WithEvents _TMarge_2 As System.Windows.Forms.TextBox
	Public WithEvents _TMarge_3 As System.Windows.Forms.TextBox
	Public WithEvents SPapier As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Public WithEvents Shape2 As Microsoft.VisualBasic.PowerPacks.RectangleShape
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents _BParDefaut_1 As System.Windows.Forms.Button
	Public WithEvents Csource As System.Windows.Forms.ComboBox
	Public WithEvents Ctaille As System.Windows.Forms.ComboBox
	Public WithEvents cpolice As System.Windows.Forms.ComboBox
	Public WithEvents _color_0 As System.Windows.Forms.RadioButton
	Public WithEvents Cimprimante As System.Windows.Forms.ComboBox
	Public WithEvents _color_1 As System.Windows.Forms.RadioButton
	Public WithEvents _Label2_1 As System.Windows.Forms.Label
	Public WithEvents _x_29 As System.Windows.Forms.Label
	Public WithEvents _x_38 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
	Public WithEvents Annule As System.Windows.Forms.Button
	Public WithEvents ok As System.Windows.Forms.Button
	Public WithEvents BParDefaut As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Public WithEvents TMarge As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	Public WithEvents color As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	Friend WithEvents ShapeContainer2 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
	Friend WithEvents lhauteur0 As Microsoft.VisualBasic.PowerPacks.LineShape
	Friend WithEvents lhauteur3 As Microsoft.VisualBasic.PowerPacks.LineShape
	Friend WithEvents lhauteur2 As Microsoft.VisualBasic.PowerPacks.LineShape
	Friend WithEvents lhauteur1 As Microsoft.VisualBasic.PowerPacks.LineShape
	Friend WithEvents llargeur0 As Microsoft.VisualBasic.PowerPacks.LineShape
	Friend WithEvents lhauteur4 As Microsoft.VisualBasic.PowerPacks.LineShape
	Friend WithEvents llargeur3 As Microsoft.VisualBasic.PowerPacks.LineShape
	Friend WithEvents llargeur2 As Microsoft.VisualBasic.PowerPacks.LineShape
	Friend WithEvents llargeur1 As Microsoft.VisualBasic.PowerPacks.LineShape
	Friend WithEvents llargeur4 As Microsoft.VisualBasic.PowerPacks.LineShape
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
		Me.llargeur4 = New Microsoft.VisualBasic.PowerPacks.LineShape()
		Me.llargeur3 = New Microsoft.VisualBasic.PowerPacks.LineShape()
		Me.llargeur2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
		Me.llargeur1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
		Me.llargeur0 = New Microsoft.VisualBasic.PowerPacks.LineShape()
		Me.lhauteur4 = New Microsoft.VisualBasic.PowerPacks.LineShape()
		Me.lhauteur3 = New Microsoft.VisualBasic.PowerPacks.LineShape()
		Me.lhauteur2 = New Microsoft.VisualBasic.PowerPacks.LineShape()
		Me.lhauteur1 = New Microsoft.VisualBasic.PowerPacks.LineShape()
		Me.SPapier = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
		Me.Shape2 = New Microsoft.VisualBasic.PowerPacks.RectangleShape()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.THauteur = New System.Windows.Forms.TextBox()
		Me._BParDefaut_0 = New System.Windows.Forms.Button()
		Me.TLargeur = New System.Windows.Forms.TextBox()
		Me._TMarge_0 = New System.Windows.Forms.TextBox()
		Me._TMarge_1 = New System.Windows.Forms.TextBox()
		Me._TMarge_2 = New System.Windows.Forms.TextBox()
		Me._TMarge_3 = New System.Windows.Forms.TextBox()
		Me.ShapeContainer2 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
		Me.lhauteur0 = New Microsoft.VisualBasic.PowerPacks.LineShape()
		Me.SSFrame1 = New System.Windows.Forms.GroupBox()
		Me._BParDefaut_1 = New System.Windows.Forms.Button()
		Me.Csource = New System.Windows.Forms.ComboBox()
		Me.Ctaille = New System.Windows.Forms.ComboBox()
		Me.cpolice = New System.Windows.Forms.ComboBox()
		Me._color_0 = New System.Windows.Forms.RadioButton()
		Me.Cimprimante = New System.Windows.Forms.ComboBox()
		Me._color_1 = New System.Windows.Forms.RadioButton()
		Me._Label2_1 = New System.Windows.Forms.Label()
		Me._x_29 = New System.Windows.Forms.Label()
		Me._x_38 = New System.Windows.Forms.Label()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Annule = New System.Windows.Forms.Button()
		Me.ok = New System.Windows.Forms.Button()
		Me.BParDefaut = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.TMarge = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
		Me.color = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.Frame1.SuspendLayout()
		Me.SSFrame1.SuspendLayout()
		CType(Me.BParDefaut, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.TMarge, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.color, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ShapeContainer1
		'
		Me.ShapeContainer1.Location = New System.Drawing.Point(0, 13)
		Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
		Me.ShapeContainer1.Name = "ShapeContainer1"
		Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.llargeur4, Me.llargeur3, Me.llargeur2, Me.llargeur1, Me.llargeur0, Me.lhauteur4, Me.lhauteur3, Me.lhauteur2, Me.lhauteur1, Me.SPapier, Me.Shape2})
		Me.ShapeContainer1.Size = New System.Drawing.Size(403, 277)
		Me.ShapeContainer1.TabIndex = 21
		Me.ShapeContainer1.TabStop = False
		'
		'llargeur4
		'
		Me.llargeur4.Name = "llargeur4"
		Me.llargeur4.X1 = 261
		Me.llargeur4.X2 = 269
		Me.llargeur4.Y1 = 146
		Me.llargeur4.Y2 = 256
		'
		'llargeur3
		'
		Me.llargeur3.Name = "llargeur3"
		Me.llargeur3.X1 = 253
		Me.llargeur3.X2 = 261
		Me.llargeur3.Y1 = 138
		Me.llargeur3.Y2 = 248
		'
		'llargeur2
		'
		Me.llargeur2.Name = "llargeur2"
		Me.llargeur2.X1 = 245
		Me.llargeur2.X2 = 253
		Me.llargeur2.Y1 = 130
		Me.llargeur2.Y2 = 240
		'
		'llargeur1
		'
		Me.llargeur1.Name = "llargeur1"
		Me.llargeur1.X1 = 237
		Me.llargeur1.X2 = 245
		Me.llargeur1.Y1 = 122
		Me.llargeur1.Y2 = 232
		'
		'llargeur0
		'
		Me.llargeur0.Name = "llargeur0"
		Me.llargeur0.X1 = 229
		Me.llargeur0.X2 = 237
		Me.llargeur0.Y1 = 114
		Me.llargeur0.Y2 = 224
		'
		'lhauteur4
		'
		Me.lhauteur4.Name = "lhauteur4"
		Me.lhauteur4.X1 = 221
		Me.lhauteur4.X2 = 229
		Me.lhauteur4.Y1 = 106
		Me.lhauteur4.Y2 = 216
		'
		'lhauteur3
		'
		Me.lhauteur3.Name = "lhauteur3"
		Me.lhauteur3.X1 = 213
		Me.lhauteur3.X2 = 221
		Me.lhauteur3.Y1 = 98
		Me.lhauteur3.Y2 = 208
		'
		'lhauteur2
		'
		Me.lhauteur2.Name = "lhauteur2"
		Me.lhauteur2.X1 = 205
		Me.lhauteur2.X2 = 213
		Me.lhauteur2.Y1 = 90
		Me.lhauteur2.Y2 = 200
		'
		'lhauteur1
		'
		Me.lhauteur1.Name = "lhauteur1"
		Me.lhauteur1.X1 = 197
		Me.lhauteur1.X2 = 205
		Me.lhauteur1.Y1 = 82
		Me.lhauteur1.Y2 = 192
		'
		'SPapier
		'
		Me.SPapier.BackColor = System.Drawing.SystemColors.Window
		Me.SPapier.BorderColor = System.Drawing.SystemColors.WindowText
		Me.SPapier.FillColor = System.Drawing.Color.Black
		Me.SPapier.Location = New System.Drawing.Point(36, 19)
		Me.SPapier.Name = "SPapier"
		Me.SPapier.Size = New System.Drawing.Size(135, 214)
		'
		'Shape2
		'
		Me.Shape2.BackColor = System.Drawing.SystemColors.Window
		Me.Shape2.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
		Me.Shape2.BorderColor = System.Drawing.SystemColors.WindowText
		Me.Shape2.FillColor = System.Drawing.Color.Black
		Me.Shape2.Location = New System.Drawing.Point(50, 30)
		Me.Shape2.Name = "Shape2"
		Me.Shape2.Size = New System.Drawing.Size(107, 188)
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.THauteur)
		Me.Frame1.Controls.Add(Me._BParDefaut_0)
		Me.Frame1.Controls.Add(Me.TLargeur)
		Me.Frame1.Controls.Add(Me._TMarge_0)
		Me.Frame1.Controls.Add(Me._TMarge_1)
		Me.Frame1.Controls.Add(Me._TMarge_2)
		Me.Frame1.Controls.Add(Me._TMarge_3)
		Me.Frame1.Controls.Add(Me.ShapeContainer1)
		Me.Frame1.Controls.Add(Me.ShapeContainer2)
		Me.Frame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Frame1.Location = New System.Drawing.Point(10, 146)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(403, 290)
		Me.Frame1.TabIndex = 13
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "Dimension du Papier et des Marges en mm"
		'
		'THauteur
		'
		Me.THauteur.AcceptsReturn = True
		Me.THauteur.BackColor = System.Drawing.SystemColors.Window
		Me.THauteur.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.THauteur.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.THauteur.ForeColor = System.Drawing.SystemColors.WindowText
		Me.THauteur.Location = New System.Drawing.Point(200, 124)
		Me.THauteur.MaxLength = 0
		Me.THauteur.Name = "THauteur"
		Me.THauteur.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.THauteur.Size = New System.Drawing.Size(47, 22)
		Me.THauteur.TabIndex = 20
		Me.THauteur.Text = "Text1"
		'
		'_BParDefaut_0
		'
		Me._BParDefaut_0.BackColor = System.Drawing.SystemColors.Control
		Me._BParDefaut_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._BParDefaut_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BParDefaut.SetIndex(Me._BParDefaut_0, CType(0, Short))
		Me._BParDefaut_0.Location = New System.Drawing.Point(308, 258)
		Me._BParDefaut_0.Name = "_BParDefaut_0"
		Me._BParDefaut_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._BParDefaut_0.Size = New System.Drawing.Size(80, 25)
		Me._BParDefaut_0.TabIndex = 19
		Me._BParDefaut_0.Text = "Papier A4"
		Me._BParDefaut_0.UseVisualStyleBackColor = False
		'
		'TLargeur
		'
		Me.TLargeur.AcceptsReturn = True
		Me.TLargeur.BackColor = System.Drawing.SystemColors.Window
		Me.TLargeur.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TLargeur.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TLargeur.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TLargeur.Location = New System.Drawing.Point(82, 262)
		Me.TLargeur.MaxLength = 0
		Me.TLargeur.Name = "TLargeur"
		Me.TLargeur.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TLargeur.Size = New System.Drawing.Size(47, 22)
		Me.TLargeur.TabIndex = 18
		Me.TLargeur.Text = "Text1"
		'
		'_TMarge_0
		'
		Me._TMarge_0.AcceptsReturn = True
		Me._TMarge_0.BackColor = System.Drawing.SystemColors.Window
		Me._TMarge_0.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TMarge_0.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._TMarge_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TMarge.SetIndex(Me._TMarge_0, CType(0, Short))
		Me._TMarge_0.Location = New System.Drawing.Point(86, 28)
		Me._TMarge_0.MaxLength = 0
		Me._TMarge_0.Name = "_TMarge_0"
		Me._TMarge_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TMarge_0.Size = New System.Drawing.Size(35, 22)
		Me._TMarge_0.TabIndex = 17
		Me._TMarge_0.Text = "999"
		Me._TMarge_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_TMarge_1
		'
		Me._TMarge_1.AcceptsReturn = True
		Me._TMarge_1.BackColor = System.Drawing.SystemColors.Window
		Me._TMarge_1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TMarge_1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._TMarge_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TMarge.SetIndex(Me._TMarge_1, CType(1, Short))
		Me._TMarge_1.Location = New System.Drawing.Point(86, 225)
		Me._TMarge_1.MaxLength = 0
		Me._TMarge_1.Name = "_TMarge_1"
		Me._TMarge_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TMarge_1.Size = New System.Drawing.Size(35, 22)
		Me._TMarge_1.TabIndex = 16
		Me._TMarge_1.Text = "Text1"
		Me._TMarge_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_TMarge_2
		'
		Me._TMarge_2.AcceptsReturn = True
		Me._TMarge_2.BackColor = System.Drawing.SystemColors.Window
		Me._TMarge_2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TMarge_2.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._TMarge_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TMarge.SetIndex(Me._TMarge_2, CType(2, Short))
		Me._TMarge_2.Location = New System.Drawing.Point(22, 122)
		Me._TMarge_2.MaxLength = 0
		Me._TMarge_2.Name = "_TMarge_2"
		Me._TMarge_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TMarge_2.Size = New System.Drawing.Size(35, 22)
		Me._TMarge_2.TabIndex = 15
		Me._TMarge_2.Text = "Text1"
		Me._TMarge_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'_TMarge_3
		'
		Me._TMarge_3.AcceptsReturn = True
		Me._TMarge_3.BackColor = System.Drawing.SystemColors.Window
		Me._TMarge_3.Cursor = System.Windows.Forms.Cursors.IBeam
		Me._TMarge_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._TMarge_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TMarge.SetIndex(Me._TMarge_3, CType(3, Short))
		Me._TMarge_3.Location = New System.Drawing.Point(143, 122)
		Me._TMarge_3.MaxLength = 0
		Me._TMarge_3.Name = "_TMarge_3"
		Me._TMarge_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._TMarge_3.Size = New System.Drawing.Size(35, 22)
		Me._TMarge_3.TabIndex = 14
		Me._TMarge_3.Text = "Text1"
		Me._TMarge_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'ShapeContainer2
		'
		Me.ShapeContainer2.Location = New System.Drawing.Point(0, 13)
		Me.ShapeContainer2.Margin = New System.Windows.Forms.Padding(0)
		Me.ShapeContainer2.Name = "ShapeContainer2"
		Me.ShapeContainer2.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.lhauteur0})
		Me.ShapeContainer2.Size = New System.Drawing.Size(403, 277)
		Me.ShapeContainer2.TabIndex = 22
		Me.ShapeContainer2.TabStop = False
		'
		'lhauteur0
		'
		Me.lhauteur0.Name = "LineShape1"
		Me.lhauteur0.X1 = 256
		Me.lhauteur0.X2 = 264
		Me.lhauteur0.Y1 = 22
		Me.lhauteur0.Y2 = 132
		'
		'SSFrame1
		'
		Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame1.Controls.Add(Me._BParDefaut_1)
		Me.SSFrame1.Controls.Add(Me.Csource)
		Me.SSFrame1.Controls.Add(Me.Ctaille)
		Me.SSFrame1.Controls.Add(Me.cpolice)
		Me.SSFrame1.Controls.Add(Me._color_0)
		Me.SSFrame1.Controls.Add(Me.Cimprimante)
		Me.SSFrame1.Controls.Add(Me._color_1)
		Me.SSFrame1.Controls.Add(Me._Label2_1)
		Me.SSFrame1.Controls.Add(Me._x_29)
		Me.SSFrame1.Controls.Add(Me._x_38)
		Me.SSFrame1.Controls.Add(Me.Label1)
		Me.SSFrame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.SSFrame1.Location = New System.Drawing.Point(10, 9)
		Me.SSFrame1.Name = "SSFrame1"
		Me.SSFrame1.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame1.Size = New System.Drawing.Size(403, 131)
		Me.SSFrame1.TabIndex = 0
		Me.SSFrame1.TabStop = False
		Me.SSFrame1.Text = "Imprimante"
		'
		'_BParDefaut_1
		'
		Me._BParDefaut_1.BackColor = System.Drawing.SystemColors.Control
		Me._BParDefaut_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._BParDefaut_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BParDefaut.SetIndex(Me._BParDefaut_1, CType(1, Short))
		Me._BParDefaut_1.Location = New System.Drawing.Point(308, 102)
		Me._BParDefaut_1.Name = "_BParDefaut_1"
		Me._BParDefaut_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._BParDefaut_1.Size = New System.Drawing.Size(80, 17)
		Me._BParDefaut_1.TabIndex = 21
		Me._BParDefaut_1.Text = "Par Défaut"
		Me._BParDefaut_1.UseVisualStyleBackColor = False
		'
		'Csource
		'
		Me.Csource.BackColor = System.Drawing.SystemColors.Window
		Me.Csource.Cursor = System.Windows.Forms.Cursors.Default
		Me.Csource.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Csource.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Csource.Location = New System.Drawing.Point(50, 98)
		Me.Csource.Name = "Csource"
		Me.Csource.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Csource.Size = New System.Drawing.Size(159, 21)
		Me.Csource.Sorted = True
		Me.Csource.TabIndex = 11
		Me.Csource.Visible = False
		'
		'Ctaille
		'
		Me.Ctaille.BackColor = System.Drawing.SystemColors.Window
		Me.Ctaille.Cursor = System.Windows.Forms.Cursors.Default
		Me.Ctaille.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Ctaille.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Ctaille.Location = New System.Drawing.Point(263, 64)
		Me.Ctaille.Name = "Ctaille"
		Me.Ctaille.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Ctaille.Size = New System.Drawing.Size(95, 21)
		Me.Ctaille.TabIndex = 8
		'
		'cpolice
		'
		Me.cpolice.BackColor = System.Drawing.SystemColors.Window
		Me.cpolice.Cursor = System.Windows.Forms.Cursors.Default
		Me.cpolice.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cpolice.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cpolice.Location = New System.Drawing.Point(50, 64)
		Me.cpolice.Name = "cpolice"
		Me.cpolice.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cpolice.Size = New System.Drawing.Size(159, 21)
		Me.cpolice.Sorted = True
		Me.cpolice.TabIndex = 7
		'
		'_color_0
		'
		Me._color_0.BackColor = System.Drawing.SystemColors.Control
		Me._color_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._color_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.color.SetIndex(Me._color_0, CType(0, Short))
		Me._color_0.Location = New System.Drawing.Point(310, 16)
		Me._color_0.Name = "_color_0"
		Me._color_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._color_0.Size = New System.Drawing.Size(61, 16)
		Me._color_0.TabIndex = 5
		Me._color_0.TabStop = True
		Me._color_0.Text = "Couleur"
		Me._color_0.UseVisualStyleBackColor = False
		'
		'Cimprimante
		'
		Me.Cimprimante.BackColor = System.Drawing.SystemColors.Window
		Me.Cimprimante.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cimprimante.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Cimprimante.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Cimprimante.Location = New System.Drawing.Point(50, 24)
		Me.Cimprimante.Name = "Cimprimante"
		Me.Cimprimante.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cimprimante.Size = New System.Drawing.Size(245, 21)
		Me.Cimprimante.Sorted = True
		Me.Cimprimante.TabIndex = 1
		'
		'_color_1
		'
		Me._color_1.BackColor = System.Drawing.SystemColors.Control
		Me._color_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._color_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.color.SetIndex(Me._color_1, CType(1, Short))
		Me._color_1.Location = New System.Drawing.Point(310, 38)
		Me._color_1.Name = "_color_1"
		Me._color_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._color_1.Size = New System.Drawing.Size(90, 20)
		Me._color_1.TabIndex = 6
		Me._color_1.TabStop = True
		Me._color_1.Text = "Noir et Blanc"
		Me._color_1.UseVisualStyleBackColor = False
		'
		'_Label2_1
		'
		Me._Label2_1.AutoSize = True
		Me._Label2_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label2_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label2_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label2_1.Location = New System.Drawing.Point(4, 102)
		Me._Label2_1.Name = "_Label2_1"
		Me._Label2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label2_1.Size = New System.Drawing.Size(47, 13)
		Me._Label2_1.TabIndex = 12
		Me._Label2_1.Text = "Source :"
		Me._Label2_1.Visible = False
		'
		'_x_29
		'
		Me._x_29.AutoSize = True
		Me._x_29.BackColor = System.Drawing.SystemColors.Control
		Me._x_29.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_29.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_29.Location = New System.Drawing.Point(12, 68)
		Me._x_29.Name = "_x_29"
		Me._x_29.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_29.Size = New System.Drawing.Size(42, 13)
		Me._x_29.TabIndex = 10
		Me._x_29.Text = "Police :"
		'
		'_x_38
		'
		Me._x_38.AutoSize = True
		Me._x_38.BackColor = System.Drawing.SystemColors.Control
		Me._x_38.Cursor = System.Windows.Forms.Cursors.Default
		Me._x_38.ForeColor = System.Drawing.SystemColors.ControlText
		Me._x_38.Location = New System.Drawing.Point(226, 68)
		Me._x_38.Name = "_x_38"
		Me._x_38.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._x_38.Size = New System.Drawing.Size(38, 13)
		Me._x_38.TabIndex = 9
		Me._x_38.Text = "Taille :"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(16, 26)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(35, 17)
		Me.Label1.TabIndex = 2
		Me.Label1.Text = "Nom :"
		'
		'Annule
		'
		Me.Annule.BackColor = System.Drawing.SystemColors.Control
		Me.Annule.Cursor = System.Windows.Forms.Cursors.Default
		Me.Annule.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Annule.Location = New System.Drawing.Point(69, 442)
		Me.Annule.Name = "Annule"
		Me.Annule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Annule.Size = New System.Drawing.Size(88, 25)
		Me.Annule.TabIndex = 3
		Me.Annule.Text = "Annuler"
		Me.Annule.UseVisualStyleBackColor = False
		'
		'ok
		'
		Me.ok.BackColor = System.Drawing.SystemColors.Control
		Me.ok.Cursor = System.Windows.Forms.Cursors.Default
		Me.ok.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ok.Location = New System.Drawing.Point(255, 442)
		Me.ok.Name = "ok"
		Me.ok.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ok.Size = New System.Drawing.Size(88, 25)
		Me.ok.TabIndex = 4
		Me.ok.Text = "OK"
		Me.ok.UseVisualStyleBackColor = False
		'
		'frmconfig
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(422, 471)
		Me.ControlBox = False
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.SSFrame1)
		Me.Controls.Add(Me.Annule)
		Me.Controls.Add(Me.ok)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Location = New System.Drawing.Point(4, 228)
		Me.Name = "frmconfig"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Tag = "1"
		Me.Text = "Configuration de l'imprimante"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.SSFrame1.ResumeLayout(False)
		Me.SSFrame1.PerformLayout()
		CType(Me.BParDefaut, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.TMarge, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.color, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
