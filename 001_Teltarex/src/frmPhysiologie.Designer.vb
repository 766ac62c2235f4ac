<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPhysiologie
#Region "Code généré par le Concepteur Windows Form "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'Cet appel est requis par le Concepteur Windows Form.
		InitializeComponent()
	End Sub
	'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Requise par le Concepteur Windows Form
	Private components As System.ComponentModel.IContainer
	'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
	'Elle peut être modifiée à l'aide du Concepteur Windows Form.
	'Ne la modifiez pas à l'aide de l'éditeur de code.
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _DateV_4 As System.Windows.Forms.TextBox
    Public WithEvents _DateV_3 As System.Windows.Forms.TextBox
    Public WithEvents _DateV_0 As System.Windows.Forms.TextBox
    Public WithEvents _DateV_1 As System.Windows.Forms.TextBox
    Public WithEvents _DateV_2 As System.Windows.Forms.TextBox
    Public WithEvents vSurface As System.Windows.Forms.TextBox
    Public WithEvents _v_4 As System.Windows.Forms.TextBox
    Public WithEvents _v_3 As System.Windows.Forms.TextBox
    Public WithEvents _v_2 As System.Windows.Forms.TextBox
    Public WithEvents _v_1 As System.Windows.Forms.TextBox
    Public WithEvents _v_0 As System.Windows.Forms.TextBox
    Public WithEvents _LDate_4 As System.Windows.Forms.Label
    Public WithEvents _LDate_3 As System.Windows.Forms.Label
    Public WithEvents _LDate_2 As System.Windows.Forms.Label
    Public WithEvents _LDate_1 As System.Windows.Forms.Label
    Public WithEvents _LDate_0 As System.Windows.Forms.Label
    Public WithEvents _luNITE_4 As System.Windows.Forms.Label
    Public WithEvents _luNITE_3 As System.Windows.Forms.Label
    Public WithEvents LUniteSurface As System.Windows.Forms.Label
    Public WithEvents _libelle_5 As System.Windows.Forms.Label
    Public WithEvents _libelle_4 As System.Windows.Forms.Label
    Public WithEvents _libelle_3 As System.Windows.Forms.Label
    Public WithEvents _luNITE_2 As System.Windows.Forms.Label
    Public WithEvents _luNITE_1 As System.Windows.Forms.Label
    Public WithEvents _luNITE_0 As System.Windows.Forms.Label
    Public WithEvents _libelle_2 As System.Windows.Forms.Label
    Public WithEvents _libelle_1 As System.Windows.Forms.Label
    Public WithEvents _libelle_0 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents _LMed_0 As System.Windows.Forms.ListBox
    Public WithEvents _cmed_0 As System.Windows.Forms.ComboBox
    Public WithEvents _x_0 As System.Windows.Forms.GroupBox
    Public WithEvents BAnnule As System.Windows.Forms.Button
    Public WithEvents BRetour As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.BcalcAmnrh = New System.Windows.Forms.Button()
        Me._AuteurV_6 = New System.Windows.Forms.Button()
        Me._AuteurV_4 = New System.Windows.Forms.Button()
        Me._AuteurV_3 = New System.Windows.Forms.Button()
        Me._AuteurV_2 = New System.Windows.Forms.Button()
        Me._AuteurV_1 = New System.Windows.Forms.Button()
        Me._AuteurV_0 = New System.Windows.Forms.Button()
        Me.Bdfg = New System.Windows.Forms.Button()
        Me._DateV_6 = New System.Windows.Forms.TextBox()
        Me._v_6 = New System.Windows.Forms.TextBox()
        Me._LDate_6 = New System.Windows.Forms.Label()
        Me._luNITE_6 = New System.Windows.Forms.Label()
        Me._libelle_6 = New System.Windows.Forms.Label()
        Me._DateV_4 = New System.Windows.Forms.TextBox()
        Me._DateV_3 = New System.Windows.Forms.TextBox()
        Me._DateV_0 = New System.Windows.Forms.TextBox()
        Me._DateV_1 = New System.Windows.Forms.TextBox()
        Me._DateV_2 = New System.Windows.Forms.TextBox()
        Me.vSurface = New System.Windows.Forms.TextBox()
        Me._v_4 = New System.Windows.Forms.TextBox()
        Me._v_3 = New System.Windows.Forms.TextBox()
        Me._v_2 = New System.Windows.Forms.TextBox()
        Me._v_1 = New System.Windows.Forms.TextBox()
        Me._v_0 = New System.Windows.Forms.TextBox()
        Me._LDate_4 = New System.Windows.Forms.Label()
        Me._LDate_3 = New System.Windows.Forms.Label()
        Me._LDate_2 = New System.Windows.Forms.Label()
        Me._LDate_1 = New System.Windows.Forms.Label()
        Me._LDate_0 = New System.Windows.Forms.Label()
        Me._luNITE_4 = New System.Windows.Forms.Label()
        Me._luNITE_3 = New System.Windows.Forms.Label()
        Me.LUniteSurface = New System.Windows.Forms.Label()
        Me._libelle_5 = New System.Windows.Forms.Label()
        Me._libelle_4 = New System.Windows.Forms.Label()
        Me._libelle_3 = New System.Windows.Forms.Label()
        Me._luNITE_2 = New System.Windows.Forms.Label()
        Me._luNITE_1 = New System.Windows.Forms.Label()
        Me._luNITE_0 = New System.Windows.Forms.Label()
        Me._libelle_2 = New System.Windows.Forms.Label()
        Me._libelle_1 = New System.Windows.Forms.Label()
        Me._libelle_0 = New System.Windows.Forms.Label()
        Me._x_0 = New System.Windows.Forms.GroupBox()
        Me._LMed_0 = New System.Windows.Forms.ListBox()
        Me._cmed_0 = New System.Windows.Forms.ComboBox()
        Me.BAnnule = New System.Windows.Forms.Button()
        Me.BRetour = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        Me._x_0.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.BcalcAmnrh)
        Me.Frame1.Controls.Add(Me._AuteurV_6)
        Me.Frame1.Controls.Add(Me._AuteurV_4)
        Me.Frame1.Controls.Add(Me._AuteurV_3)
        Me.Frame1.Controls.Add(Me._AuteurV_2)
        Me.Frame1.Controls.Add(Me._AuteurV_1)
        Me.Frame1.Controls.Add(Me._AuteurV_0)
        Me.Frame1.Controls.Add(Me.Bdfg)
        Me.Frame1.Controls.Add(Me._DateV_6)
        Me.Frame1.Controls.Add(Me._v_6)
        Me.Frame1.Controls.Add(Me._LDate_6)
        Me.Frame1.Controls.Add(Me._luNITE_6)
        Me.Frame1.Controls.Add(Me._libelle_6)
        Me.Frame1.Controls.Add(Me._DateV_4)
        Me.Frame1.Controls.Add(Me._DateV_3)
        Me.Frame1.Controls.Add(Me._DateV_0)
        Me.Frame1.Controls.Add(Me._DateV_1)
        Me.Frame1.Controls.Add(Me._DateV_2)
        Me.Frame1.Controls.Add(Me.vSurface)
        Me.Frame1.Controls.Add(Me._v_4)
        Me.Frame1.Controls.Add(Me._v_3)
        Me.Frame1.Controls.Add(Me._v_2)
        Me.Frame1.Controls.Add(Me._v_1)
        Me.Frame1.Controls.Add(Me._v_0)
        Me.Frame1.Controls.Add(Me._LDate_4)
        Me.Frame1.Controls.Add(Me._LDate_3)
        Me.Frame1.Controls.Add(Me._LDate_2)
        Me.Frame1.Controls.Add(Me._LDate_1)
        Me.Frame1.Controls.Add(Me._LDate_0)
        Me.Frame1.Controls.Add(Me._luNITE_4)
        Me.Frame1.Controls.Add(Me._luNITE_3)
        Me.Frame1.Controls.Add(Me.LUniteSurface)
        Me.Frame1.Controls.Add(Me._libelle_5)
        Me.Frame1.Controls.Add(Me._libelle_4)
        Me.Frame1.Controls.Add(Me._libelle_3)
        Me.Frame1.Controls.Add(Me._luNITE_2)
        Me.Frame1.Controls.Add(Me._luNITE_1)
        Me.Frame1.Controls.Add(Me._luNITE_0)
        Me.Frame1.Controls.Add(Me._libelle_2)
        Me.Frame1.Controls.Add(Me._libelle_1)
        Me.Frame1.Controls.Add(Me._libelle_0)
        Me.Frame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame1.Location = New System.Drawing.Point(11, 20)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(601, 300)
        Me.Frame1.TabIndex = 3
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Variables Physiologiques du Patient"
        '
        'BcalcAmnrh
        '
        Me.BcalcAmnrh.Image = Global.Teltarex.My.Resources.Resources.vitale_icone
        Me.BcalcAmnrh.Location = New System.Drawing.Point(288, 125)
        Me.BcalcAmnrh.Name = "BcalcAmnrh"
        Me.BcalcAmnrh.Size = New System.Drawing.Size(28, 21)
        Me.BcalcAmnrh.TabIndex = 44
        Me.BcalcAmnrh.UseVisualStyleBackColor = True
        Me.BcalcAmnrh.Visible = False
        '
        '_AuteurV_6
        '
        Me._AuteurV_6.Location = New System.Drawing.Point(580, 191)
        Me._AuteurV_6.Name = "_AuteurV_6"
        Me._AuteurV_6.Size = New System.Drawing.Size(15, 15)
        Me._AuteurV_6.TabIndex = 43
        Me._AuteurV_6.Text = "?"
        Me._AuteurV_6.UseCompatibleTextRendering = True
        Me._AuteurV_6.UseVisualStyleBackColor = True
        '
        '_AuteurV_4
        '
        Me._AuteurV_4.Location = New System.Drawing.Point(580, 159)
        Me._AuteurV_4.Name = "_AuteurV_4"
        Me._AuteurV_4.Size = New System.Drawing.Size(15, 15)
        Me._AuteurV_4.TabIndex = 42
        Me._AuteurV_4.Text = "?"
        Me._AuteurV_4.UseCompatibleTextRendering = True
        Me._AuteurV_4.UseVisualStyleBackColor = True
        '
        '_AuteurV_3
        '
        Me._AuteurV_3.Location = New System.Drawing.Point(580, 124)
        Me._AuteurV_3.Name = "_AuteurV_3"
        Me._AuteurV_3.Size = New System.Drawing.Size(15, 15)
        Me._AuteurV_3.TabIndex = 41
        Me._AuteurV_3.Text = "?"
        Me._AuteurV_3.UseCompatibleTextRendering = True
        Me._AuteurV_3.UseVisualStyleBackColor = True
        '
        '_AuteurV_2
        '
        Me._AuteurV_2.Location = New System.Drawing.Point(580, 90)
        Me._AuteurV_2.Name = "_AuteurV_2"
        Me._AuteurV_2.Size = New System.Drawing.Size(15, 15)
        Me._AuteurV_2.TabIndex = 40
        Me._AuteurV_2.Text = "?"
        Me._AuteurV_2.UseCompatibleTextRendering = True
        Me._AuteurV_2.UseVisualStyleBackColor = True
        '
        '_AuteurV_1
        '
        Me._AuteurV_1.Location = New System.Drawing.Point(580, 56)
        Me._AuteurV_1.Name = "_AuteurV_1"
        Me._AuteurV_1.Size = New System.Drawing.Size(15, 15)
        Me._AuteurV_1.TabIndex = 39
        Me._AuteurV_1.Text = "?"
        Me._AuteurV_1.UseCompatibleTextRendering = True
        Me._AuteurV_1.UseVisualStyleBackColor = True
        '
        '_AuteurV_0
        '
        Me._AuteurV_0.Location = New System.Drawing.Point(580, 22)
        Me._AuteurV_0.Name = "_AuteurV_0"
        Me._AuteurV_0.Size = New System.Drawing.Size(15, 15)
        Me._AuteurV_0.TabIndex = 38
        Me._AuteurV_0.Text = "?"
        Me._AuteurV_0.UseCompatibleTextRendering = True
        Me._AuteurV_0.UseVisualStyleBackColor = True
        '
        'Bdfg
        '
        Me.Bdfg.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Bdfg.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Bdfg.Location = New System.Drawing.Point(277, 92)
        Me.Bdfg.Name = "Bdfg"
        Me.Bdfg.Size = New System.Drawing.Size(51, 20)
        Me.Bdfg.TabIndex = 37
        Me.Bdfg.Text = "DFG"
        Me.Bdfg.UseVisualStyleBackColor = False
        Me.Bdfg.Visible = False
        '
        '_DateV_6
        '
        Me._DateV_6.AcceptsReturn = True
        Me._DateV_6.BackColor = System.Drawing.SystemColors.Window
        Me._DateV_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._DateV_6.Enabled = False
        Me._DateV_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._DateV_6.Location = New System.Drawing.Point(500, 191)
        Me._DateV_6.MaxLength = 0
        Me._DateV_6.Name = "_DateV_6"
        Me._DateV_6.ReadOnly = True
        Me._DateV_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._DateV_6.Size = New System.Drawing.Size(79, 20)
        Me._DateV_6.TabIndex = 35
        Me._DateV_6.Text = "Text1"
        Me._DateV_6.Visible = False
        '
        '_v_6
        '
        Me._v_6.AcceptsReturn = True
        Me._v_6.BackColor = System.Drawing.SystemColors.Window
        Me._v_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._v_6.Location = New System.Drawing.Point(185, 193)
        Me._v_6.MaxLength = 0
        Me._v_6.Name = "_v_6"
        Me._v_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_6.Size = New System.Drawing.Size(40, 20)
        Me._v_6.TabIndex = 33
        Me._v_6.Text = "Text1"
        Me._v_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._v_6.Visible = False
        '
        '_LDate_6
        '
        Me._LDate_6.BackColor = System.Drawing.SystemColors.Control
        Me._LDate_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._LDate_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LDate_6.Location = New System.Drawing.Point(318, 195)
        Me._LDate_6.Name = "_LDate_6"
        Me._LDate_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LDate_6.Size = New System.Drawing.Size(172, 16)
        Me._LDate_6.TabIndex = 36
        Me._LDate_6.Text = "Date Débit Filtration Glomérulaire:"
        Me._LDate_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._LDate_6.Visible = False
        '
        '_luNITE_6
        '
        Me._luNITE_6.BackColor = System.Drawing.SystemColors.Control
        Me._luNITE_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._luNITE_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._luNITE_6.Location = New System.Drawing.Point(231, 196)
        Me._luNITE_6.Name = "_luNITE_6"
        Me._luNITE_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._luNITE_6.Size = New System.Drawing.Size(97, 16)
        Me._luNITE_6.TabIndex = 34
        Me._luNITE_6.Text = "mL/min/1,73 m2"
        Me._luNITE_6.Visible = False
        '
        '_libelle_6
        '
        Me._libelle_6.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_6.Location = New System.Drawing.Point(9, 197)
        Me._libelle_6.Name = "_libelle_6"
        Me._libelle_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_6.Size = New System.Drawing.Size(171, 16)
        Me._libelle_6.TabIndex = 32
        Me._libelle_6.Text = "Débit de Flitration Glomérulaire :"
        Me._libelle_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._libelle_6.Visible = False
        '
        '_DateV_4
        '
        Me._DateV_4.AcceptsReturn = True
        Me._DateV_4.BackColor = System.Drawing.SystemColors.Window
        Me._DateV_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._DateV_4.Enabled = False
        Me._DateV_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._DateV_4.Location = New System.Drawing.Point(500, 159)
        Me._DateV_4.MaxLength = 0
        Me._DateV_4.Name = "_DateV_4"
        Me._DateV_4.ReadOnly = True
        Me._DateV_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._DateV_4.Size = New System.Drawing.Size(79, 20)
        Me._DateV_4.TabIndex = 26
        Me._DateV_4.Text = "Text1"
        Me._DateV_4.Visible = False
        '
        '_DateV_3
        '
        Me._DateV_3.AcceptsReturn = True
        Me._DateV_3.BackColor = System.Drawing.SystemColors.Window
        Me._DateV_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._DateV_3.Enabled = False
        Me._DateV_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._DateV_3.Location = New System.Drawing.Point(500, 124)
        Me._DateV_3.MaxLength = 0
        Me._DateV_3.Name = "_DateV_3"
        Me._DateV_3.ReadOnly = True
        Me._DateV_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._DateV_3.Size = New System.Drawing.Size(79, 20)
        Me._DateV_3.TabIndex = 25
        Me._DateV_3.Text = "Text1"
        Me._DateV_3.Visible = False
        '
        '_DateV_0
        '
        Me._DateV_0.AcceptsReturn = True
        Me._DateV_0.BackColor = System.Drawing.SystemColors.Window
        Me._DateV_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._DateV_0.Enabled = False
        Me._DateV_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._DateV_0.Location = New System.Drawing.Point(500, 22)
        Me._DateV_0.MaxLength = 0
        Me._DateV_0.Name = "_DateV_0"
        Me._DateV_0.ReadOnly = True
        Me._DateV_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._DateV_0.Size = New System.Drawing.Size(79, 20)
        Me._DateV_0.TabIndex = 24
        Me._DateV_0.Text = "Text1"
        Me._DateV_0.Visible = False
        '
        '_DateV_1
        '
        Me._DateV_1.AcceptsReturn = True
        Me._DateV_1.BackColor = System.Drawing.SystemColors.Window
        Me._DateV_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._DateV_1.Enabled = False
        Me._DateV_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._DateV_1.Location = New System.Drawing.Point(500, 56)
        Me._DateV_1.MaxLength = 0
        Me._DateV_1.Name = "_DateV_1"
        Me._DateV_1.ReadOnly = True
        Me._DateV_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._DateV_1.Size = New System.Drawing.Size(79, 20)
        Me._DateV_1.TabIndex = 23
        Me._DateV_1.Text = "Text1"
        Me._DateV_1.Visible = False
        '
        '_DateV_2
        '
        Me._DateV_2.AcceptsReturn = True
        Me._DateV_2.BackColor = System.Drawing.SystemColors.Window
        Me._DateV_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._DateV_2.Enabled = False
        Me._DateV_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._DateV_2.Location = New System.Drawing.Point(500, 90)
        Me._DateV_2.MaxLength = 0
        Me._DateV_2.Name = "_DateV_2"
        Me._DateV_2.ReadOnly = True
        Me._DateV_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._DateV_2.Size = New System.Drawing.Size(79, 20)
        Me._DateV_2.TabIndex = 22
        Me._DateV_2.Text = "Text1"
        Me._DateV_2.Visible = False
        '
        'vSurface
        '
        Me.vSurface.AcceptsReturn = True
        Me.vSurface.BackColor = System.Drawing.SystemColors.Window
        Me.vSurface.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.vSurface.Enabled = False
        Me.vSurface.ForeColor = System.Drawing.SystemColors.WindowText
        Me.vSurface.Location = New System.Drawing.Point(185, 227)
        Me.vSurface.MaxLength = 0
        Me.vSurface.Name = "vSurface"
        Me.vSurface.ReadOnly = True
        Me.vSurface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.vSurface.Size = New System.Drawing.Size(40, 20)
        Me.vSurface.TabIndex = 18
        Me.vSurface.Text = "Text1"
        Me.vSurface.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_v_4
        '
        Me._v_4.AcceptsReturn = True
        Me._v_4.BackColor = System.Drawing.SystemColors.Window
        Me._v_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._v_4.Location = New System.Drawing.Point(185, 161)
        Me._v_4.MaxLength = 0
        Me._v_4.Name = "_v_4"
        Me._v_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_4.Size = New System.Drawing.Size(40, 20)
        Me._v_4.TabIndex = 16
        Me._v_4.Text = "Text1"
        Me._v_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._v_4.Visible = False
        '
        '_v_3
        '
        Me._v_3.AcceptsReturn = True
        Me._v_3.BackColor = System.Drawing.SystemColors.Window
        Me._v_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._v_3.Location = New System.Drawing.Point(185, 126)
        Me._v_3.MaxLength = 0
        Me._v_3.Name = "_v_3"
        Me._v_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_3.Size = New System.Drawing.Size(40, 20)
        Me._v_3.TabIndex = 14
        Me._v_3.Text = "Text1"
        Me._v_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._v_3.Visible = False
        '
        '_v_2
        '
        Me._v_2.AcceptsReturn = True
        Me._v_2.BackColor = System.Drawing.SystemColors.Window
        Me._v_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._v_2.Location = New System.Drawing.Point(185, 92)
        Me._v_2.MaxLength = 0
        Me._v_2.Name = "_v_2"
        Me._v_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_2.Size = New System.Drawing.Size(40, 20)
        Me._v_2.TabIndex = 9
        Me._v_2.Text = "Text1"
        Me._v_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._v_2.Visible = False
        '
        '_v_1
        '
        Me._v_1.AcceptsReturn = True
        Me._v_1.BackColor = System.Drawing.SystemColors.Window
        Me._v_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._v_1.Location = New System.Drawing.Point(185, 58)
        Me._v_1.MaxLength = 0
        Me._v_1.Name = "_v_1"
        Me._v_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_1.Size = New System.Drawing.Size(40, 20)
        Me._v_1.TabIndex = 7
        Me._v_1.Text = "Text1"
        Me._v_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._v_1.Visible = False
        '
        '_v_0
        '
        Me._v_0.AcceptsReturn = True
        Me._v_0.BackColor = System.Drawing.SystemColors.Window
        Me._v_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._v_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._v_0.Location = New System.Drawing.Point(185, 24)
        Me._v_0.MaxLength = 0
        Me._v_0.Name = "_v_0"
        Me._v_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._v_0.Size = New System.Drawing.Size(40, 20)
        Me._v_0.TabIndex = 5
        Me._v_0.Text = "Text1"
        Me._v_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me._v_0.Visible = False
        '
        '_LDate_4
        '
        Me._LDate_4.BackColor = System.Drawing.SystemColors.Control
        Me._LDate_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._LDate_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LDate_4.Location = New System.Drawing.Point(289, 163)
        Me._LDate_4.Name = "_LDate_4"
        Me._LDate_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LDate_4.Size = New System.Drawing.Size(201, 16)
        Me._LDate_4.TabIndex = 31
        Me._LDate_4.Text = "Date Allaitement:"
        Me._LDate_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._LDate_4.Visible = False
        '
        '_LDate_3
        '
        Me._LDate_3.BackColor = System.Drawing.SystemColors.Control
        Me._LDate_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._LDate_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LDate_3.Location = New System.Drawing.Point(289, 128)
        Me._LDate_3.Name = "_LDate_3"
        Me._LDate_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LDate_3.Size = New System.Drawing.Size(201, 16)
        Me._LDate_3.TabIndex = 30
        Me._LDate_3.Text = "Date Aménorrhée:"
        Me._LDate_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._LDate_3.Visible = False
        '
        '_LDate_2
        '
        Me._LDate_2.BackColor = System.Drawing.SystemColors.Control
        Me._LDate_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._LDate_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LDate_2.Location = New System.Drawing.Point(289, 95)
        Me._LDate_2.Name = "_LDate_2"
        Me._LDate_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LDate_2.Size = New System.Drawing.Size(201, 16)
        Me._LDate_2.TabIndex = 29
        Me._LDate_2.Text = "Date Clairance Créatinine :"
        Me._LDate_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._LDate_2.Visible = False
        '
        '_LDate_1
        '
        Me._LDate_1.BackColor = System.Drawing.SystemColors.Control
        Me._LDate_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._LDate_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LDate_1.Location = New System.Drawing.Point(289, 60)
        Me._LDate_1.Name = "_LDate_1"
        Me._LDate_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LDate_1.Size = New System.Drawing.Size(201, 16)
        Me._LDate_1.TabIndex = 28
        Me._LDate_1.Text = "Date Taille :"
        Me._LDate_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._LDate_1.Visible = False
        '
        '_LDate_0
        '
        Me._LDate_0.BackColor = System.Drawing.SystemColors.Control
        Me._LDate_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LDate_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._LDate_0.Location = New System.Drawing.Point(289, 26)
        Me._LDate_0.Name = "_LDate_0"
        Me._LDate_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LDate_0.Size = New System.Drawing.Size(201, 16)
        Me._LDate_0.TabIndex = 27
        Me._LDate_0.Text = "Date Poids:"
        Me._LDate_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._LDate_0.Visible = False
        '
        '_luNITE_4
        '
        Me._luNITE_4.BackColor = System.Drawing.SystemColors.Control
        Me._luNITE_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._luNITE_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._luNITE_4.Location = New System.Drawing.Point(231, 164)
        Me._luNITE_4.Name = "_luNITE_4"
        Me._luNITE_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._luNITE_4.Size = New System.Drawing.Size(79, 16)
        Me._luNITE_4.TabIndex = 21
        Me._luNITE_4.Text = "mois"
        Me._luNITE_4.Visible = False
        '
        '_luNITE_3
        '
        Me._luNITE_3.BackColor = System.Drawing.SystemColors.Control
        Me._luNITE_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._luNITE_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._luNITE_3.Location = New System.Drawing.Point(231, 129)
        Me._luNITE_3.Name = "_luNITE_3"
        Me._luNITE_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._luNITE_3.Size = New System.Drawing.Size(79, 16)
        Me._luNITE_3.TabIndex = 20
        Me._luNITE_3.Text = "mois"
        Me._luNITE_3.Visible = False
        '
        'LUniteSurface
        '
        Me.LUniteSurface.BackColor = System.Drawing.SystemColors.Control
        Me.LUniteSurface.Cursor = System.Windows.Forms.Cursors.Default
        Me.LUniteSurface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LUniteSurface.Location = New System.Drawing.Point(236, 231)
        Me.LUniteSurface.Name = "LUniteSurface"
        Me.LUniteSurface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LUniteSurface.Size = New System.Drawing.Size(79, 16)
        Me.LUniteSurface.TabIndex = 19
        Me.LUniteSurface.Text = "m2"
        '
        '_libelle_5
        '
        Me._libelle_5.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_5.Location = New System.Drawing.Point(43, 231)
        Me._libelle_5.Name = "_libelle_5"
        Me._libelle_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_5.Size = New System.Drawing.Size(137, 16)
        Me._libelle_5.TabIndex = 17
        Me._libelle_5.Text = "Surface corporelle :"
        '
        '_libelle_4
        '
        Me._libelle_4.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_4.Location = New System.Drawing.Point(9, 165)
        Me._libelle_4.Name = "_libelle_4"
        Me._libelle_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_4.Size = New System.Drawing.Size(171, 16)
        Me._libelle_4.TabIndex = 15
        Me._libelle_4.Text = "Allaitement :"
        Me._libelle_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._libelle_4.Visible = False
        '
        '_libelle_3
        '
        Me._libelle_3.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_3.Location = New System.Drawing.Point(9, 130)
        Me._libelle_3.Name = "_libelle_3"
        Me._libelle_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_3.Size = New System.Drawing.Size(171, 16)
        Me._libelle_3.TabIndex = 13
        Me._libelle_3.Text = "Aménorrhée :"
        Me._libelle_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._libelle_3.Visible = False
        '
        '_luNITE_2
        '
        Me._luNITE_2.BackColor = System.Drawing.SystemColors.Control
        Me._luNITE_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._luNITE_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._luNITE_2.Location = New System.Drawing.Point(231, 95)
        Me._luNITE_2.Name = "_luNITE_2"
        Me._luNITE_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._luNITE_2.Size = New System.Drawing.Size(79, 16)
        Me._luNITE_2.TabIndex = 12
        Me._luNITE_2.Text = "ml/min"
        Me._luNITE_2.Visible = False
        '
        '_luNITE_1
        '
        Me._luNITE_1.BackColor = System.Drawing.SystemColors.Control
        Me._luNITE_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._luNITE_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._luNITE_1.Location = New System.Drawing.Point(231, 61)
        Me._luNITE_1.Name = "_luNITE_1"
        Me._luNITE_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._luNITE_1.Size = New System.Drawing.Size(79, 16)
        Me._luNITE_1.TabIndex = 11
        Me._luNITE_1.Text = "cm"
        Me._luNITE_1.Visible = False
        '
        '_luNITE_0
        '
        Me._luNITE_0.BackColor = System.Drawing.SystemColors.Control
        Me._luNITE_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._luNITE_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._luNITE_0.Location = New System.Drawing.Point(231, 27)
        Me._luNITE_0.Name = "_luNITE_0"
        Me._luNITE_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._luNITE_0.Size = New System.Drawing.Size(79, 16)
        Me._luNITE_0.TabIndex = 10
        Me._luNITE_0.Text = "kg"
        Me._luNITE_0.Visible = False
        '
        '_libelle_2
        '
        Me._libelle_2.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_2.Location = New System.Drawing.Point(9, 96)
        Me._libelle_2.Name = "_libelle_2"
        Me._libelle_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_2.Size = New System.Drawing.Size(171, 16)
        Me._libelle_2.TabIndex = 8
        Me._libelle_2.Text = "Clairance Créatinine :"
        Me._libelle_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._libelle_2.Visible = False
        '
        '_libelle_1
        '
        Me._libelle_1.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_1.Location = New System.Drawing.Point(9, 62)
        Me._libelle_1.Name = "_libelle_1"
        Me._libelle_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_1.Size = New System.Drawing.Size(171, 16)
        Me._libelle_1.TabIndex = 6
        Me._libelle_1.Text = "Taille :"
        Me._libelle_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._libelle_1.Visible = False
        '
        '_libelle_0
        '
        Me._libelle_0.BackColor = System.Drawing.SystemColors.Control
        Me._libelle_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._libelle_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._libelle_0.Location = New System.Drawing.Point(9, 28)
        Me._libelle_0.Name = "_libelle_0"
        Me._libelle_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._libelle_0.Size = New System.Drawing.Size(171, 16)
        Me._libelle_0.TabIndex = 4
        Me._libelle_0.Text = "Poids :"
        Me._libelle_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        Me._libelle_0.Visible = False
        '
        '_x_0
        '
        Me._x_0.Controls.Add(Me._LMed_0)
        Me._x_0.Controls.Add(Me._cmed_0)
        Me._x_0.Location = New System.Drawing.Point(42, 274)
        Me._x_0.Name = "_x_0"
        Me._x_0.Size = New System.Drawing.Size(609, 408)
        Me._x_0.TabIndex = 0
        Me._x_0.TabStop = False
        Me._x_0.Visible = False
        '
        '_LMed_0
        '
        Me._LMed_0.BackColor = System.Drawing.SystemColors.Window
        Me._LMed_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._LMed_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._LMed_0.Location = New System.Drawing.Point(10, 49)
        Me._LMed_0.Name = "_LMed_0"
        Me._LMed_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._LMed_0.Size = New System.Drawing.Size(580, 342)
        Me._LMed_0.TabIndex = 2
        '
        '_cmed_0
        '
        Me._cmed_0.BackColor = System.Drawing.SystemColors.Window
        Me._cmed_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._cmed_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._cmed_0.Location = New System.Drawing.Point(10, 21)
        Me._cmed_0.Name = "_cmed_0"
        Me._cmed_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cmed_0.Size = New System.Drawing.Size(580, 21)
        Me._cmed_0.TabIndex = 1
        Me._cmed_0.Text = "cmed"
        '
        'BAnnule
        '
        Me.BAnnule.Location = New System.Drawing.Point(625, 97)
        Me.BAnnule.Name = "BAnnule"
        Me.BAnnule.Size = New System.Drawing.Size(128, 36)
        Me.BAnnule.TabIndex = 32
        Me.BAnnule.Text = "Annuler"
        '
        'BRetour
        '
        Me.BRetour.Location = New System.Drawing.Point(625, 30)
        Me.BRetour.Name = "BRetour"
        Me.BRetour.Size = New System.Drawing.Size(128, 36)
        Me.BRetour.TabIndex = 33
        Me.BRetour.Text = "Retour"
        '
        'frmPhysiologie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(761, 369)
        Me.ControlBox = False
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me._x_0)
        Me.Controls.Add(Me.BAnnule)
        Me.Controls.Add(Me.BRetour)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(15, 98)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPhysiologie"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Interactions Autres  (signalement automatisé lors des prescriptions médicamenteu" &
    "ses)"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me._x_0.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents _DateV_6 As TextBox
    Public WithEvents _v_6 As TextBox
    Public WithEvents _LDate_6 As Label
    Public WithEvents _luNITE_6 As Label
    Public WithEvents _libelle_6 As Label


    Public WithEvents Bdfg As Button

    Friend WithEvents _AuteurV_6 As Button

    Friend WithEvents _AuteurV_4 As Button

    Friend WithEvents _AuteurV_3 As Button

    Friend WithEvents _AuteurV_2 As Button

    Friend WithEvents _AuteurV_1 As Button

    Friend WithEvents _AuteurV_0 As Button

    Friend WithEvents BcalcAmnrh As Button
#End Region

End Class
