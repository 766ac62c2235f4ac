<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmblocnote
#Region "Windows Form Designer generated code "
<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
	MyBase.New()
	'This call is required by the Windows Form Designer.
	InitializeComponent()
	'Add any initialization after the InitializeComponent() call
    Me.MdiParent = FrmMdi
    FrmMdi.Show()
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
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents _texte_bn_4 As System.Windows.Forms.TextBox
    Public WithEvents _texte_bn_5 As System.Windows.Forms.TextBox
    Public WithEvents _texte_bn_6 As System.Windows.Forms.TextBox
    Public WithEvents _zz_7 As System.Windows.Forms.Label
    Public WithEvents _zz_6 As System.Windows.Forms.Label
    Public WithEvents _zz_5 As System.Windows.Forms.Label
    Public WithEvents _z_1 As System.Windows.Forms.GroupBox
    Public WithEvents _texte_bn_2 As System.Windows.Forms.TextBox
    Public WithEvents _texte_bn_1 As System.Windows.Forms.TextBox
    Public WithEvents _texte_bn_0 As System.Windows.Forms.TextBox
    Public WithEvents _texte_bn_7 As System.Windows.Forms.TextBox
    Public WithEvents _texte_bn_3 As System.Windows.Forms.TextBox
    Public WithEvents _zz_2 As System.Windows.Forms.Label
    Public WithEvents _zz_1 As System.Windows.Forms.Label
    Public WithEvents _zz_0 As System.Windows.Forms.Label
    Public WithEvents _z_0 As System.Windows.Forms.GroupBox
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents ajoute As System.Windows.Forms.Button
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.Panel
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmblocnote))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tout = New System.Windows.Forms.Panel
        Me.t_aide = New System.Windows.Forms.PictureBox
        Me._z_1 = New System.Windows.Forms.GroupBox
        Me._texte_bn_4 = New System.Windows.Forms.TextBox
        Me.GridParamDroite = New System.Windows.Forms.DataGridView
        Me._texte_bn_5 = New System.Windows.Forms.TextBox
        Me._texte_bn_6 = New System.Windows.Forms.TextBox
        Me._zz_7 = New System.Windows.Forms.Label
        Me._zz_6 = New System.Windows.Forms.Label
        Me._zz_5 = New System.Windows.Forms.Label
        Me._z_0 = New System.Windows.Forms.GroupBox
        Me.btQrCode = New System.Windows.Forms.Button
        Me.SwitchAncienVaccins = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me._texte_bn_2 = New System.Windows.Forms.TextBox
        Me.GridParamGauche = New System.Windows.Forms.DataGridView
        Me._texte_bn_1 = New System.Windows.Forms.TextBox
        Me._texte_bn_0 = New System.Windows.Forms.TextBox
        Me._texte_bn_7 = New System.Windows.Forms.TextBox
        Me._texte_bn_3 = New System.Windows.Forms.TextBox
        Me._zz_2 = New System.Windows.Forms.Label
        Me._zz_1 = New System.Windows.Forms.Label
        Me._zz_0 = New System.Windows.Forms.Label
        Me.enregistre = New System.Windows.Forms.Button
        Me.retour = New System.Windows.Forms.Button
        Me.imprime = New System.Windows.Forms.Button
        Me.annule = New System.Windows.Forms.Button
        Me.ajoute = New System.Windows.Forms.Button
        Me.efface = New System.Windows.Forms.Button
        Me.btMajVaccin = New System.Windows.Forms.Button
        Me.tout.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._z_1.SuspendLayout()
        CType(Me.GridParamDroite, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._z_0.SuspendLayout()
        CType(Me.GridParamGauche, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me._z_1)
        Me.tout.Controls.Add(Me._z_0)
        Me.tout.Controls.Add(Me.enregistre)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.imprime)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.Location = New System.Drawing.Point(9, 6)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(767, 480)
        Me.tout.TabIndex = 10
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(-19, 255)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 21
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        '_z_1
        '
        Me._z_1.Controls.Add(Me._texte_bn_4)
        Me._z_1.Controls.Add(Me.GridParamDroite)
        Me._z_1.Controls.Add(Me._texte_bn_5)
        Me._z_1.Controls.Add(Me._texte_bn_6)
        Me._z_1.Controls.Add(Me._zz_7)
        Me._z_1.Controls.Add(Me._zz_6)
        Me._z_1.Controls.Add(Me._zz_5)
        Me._z_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._z_1.ForeColor = System.Drawing.Color.Maroon
        Me._z_1.Location = New System.Drawing.Point(388, 3)
        Me._z_1.Name = "_z_1"
        Me._z_1.Size = New System.Drawing.Size(371, 432)
        Me._z_1.TabIndex = 17
        Me._z_1.TabStop = False
        Me._z_1.Text = "Concerne les membres de la famille"
        '
        '_texte_bn_4
        '
        Me._texte_bn_4.AcceptsReturn = True
        Me._texte_bn_4.BackColor = System.Drawing.SystemColors.Window
        Me._texte_bn_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._texte_bn_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._texte_bn_4.Location = New System.Drawing.Point(10, 36)
        Me._texte_bn_4.MaxLength = 0
        Me._texte_bn_4.Multiline = True
        Me._texte_bn_4.Name = "_texte_bn_4"
        Me._texte_bn_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._texte_bn_4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._texte_bn_4.Size = New System.Drawing.Size(350, 161)
        Me._texte_bn_4.TabIndex = 2
        '
        'GridParamDroite
        '
        Me.GridParamDroite.Location = New System.Drawing.Point(10, 219)
        Me.GridParamDroite.Name = "GridParamDroite"
        Me.GridParamDroite.Size = New System.Drawing.Size(350, 96)
        Me.GridParamDroite.TabIndex = 0
        Me.GridParamDroite.Visible = False
        '
        '_texte_bn_5
        '
        Me._texte_bn_5.AcceptsReturn = True
        Me._texte_bn_5.BackColor = System.Drawing.SystemColors.Window
        Me._texte_bn_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._texte_bn_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._texte_bn_5.Location = New System.Drawing.Point(10, 219)
        Me._texte_bn_5.MaxLength = 0
        Me._texte_bn_5.Multiline = True
        Me._texte_bn_5.Name = "_texte_bn_5"
        Me._texte_bn_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._texte_bn_5.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._texte_bn_5.Size = New System.Drawing.Size(350, 96)
        Me._texte_bn_5.TabIndex = 3
        '
        '_texte_bn_6
        '
        Me._texte_bn_6.AcceptsReturn = True
        Me._texte_bn_6.BackColor = System.Drawing.SystemColors.Window
        Me._texte_bn_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._texte_bn_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._texte_bn_6.Location = New System.Drawing.Point(10, 342)
        Me._texte_bn_6.MaxLength = 0
        Me._texte_bn_6.Multiline = True
        Me._texte_bn_6.Name = "_texte_bn_6"
        Me._texte_bn_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._texte_bn_6.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._texte_bn_6.Size = New System.Drawing.Size(347, 80)
        Me._texte_bn_6.TabIndex = 12
        '
        '_zz_7
        '
        Me._zz_7.AutoSize = True
        Me._zz_7.BackColor = System.Drawing.Color.Transparent
        Me._zz_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_7.ForeColor = System.Drawing.Color.Blue
        Me._zz_7.Location = New System.Drawing.Point(64, 18)
        Me._zz_7.Name = "_zz_7"
        Me._zz_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_7.Size = New System.Drawing.Size(259, 17)
        Me._zz_7.TabIndex = 20
        Me._zz_7.Text = "Vaccins, préventions et examens à faire"
        '
        '_zz_6
        '
        Me._zz_6.AutoSize = True
        Me._zz_6.BackColor = System.Drawing.Color.Transparent
        Me._zz_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_6.ForeColor = System.Drawing.Color.Blue
        Me._zz_6.Location = New System.Drawing.Point(56, 200)
        Me._zz_6.Name = "_zz_6"
        Me._zz_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_6.Size = New System.Drawing.Size(277, 17)
        Me._zz_6.TabIndex = 19
        Me._zz_6.Text = "Vaccins, préventions et examens effectués"
        '
        '_zz_5
        '
        Me._zz_5.AutoSize = True
        Me._zz_5.BackColor = System.Drawing.Color.Transparent
        Me._zz_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_5.ForeColor = System.Drawing.Color.Blue
        Me._zz_5.Location = New System.Drawing.Point(166, 320)
        Me._zz_5.Name = "_zz_5"
        Me._zz_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_5.Size = New System.Drawing.Size(48, 17)
        Me._zz_5.TabIndex = 18
        Me._zz_5.Text = "Divers"
        '
        '_z_0
        '
        Me._z_0.Controls.Add(Me.btMajVaccin)
        Me._z_0.Controls.Add(Me.btQrCode)
        Me._z_0.Controls.Add(Me.SwitchAncienVaccins)
        Me._z_0.Controls.Add(Me.Label1)
        Me._z_0.Controls.Add(Me._texte_bn_2)
        Me._z_0.Controls.Add(Me.GridParamGauche)
        Me._z_0.Controls.Add(Me._texte_bn_1)
        Me._z_0.Controls.Add(Me._texte_bn_0)
        Me._z_0.Controls.Add(Me._texte_bn_7)
        Me._z_0.Controls.Add(Me._texte_bn_3)
        Me._z_0.Controls.Add(Me._zz_2)
        Me._z_0.Controls.Add(Me._zz_1)
        Me._z_0.Controls.Add(Me._zz_0)
        Me._z_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._z_0.ForeColor = System.Drawing.Color.Maroon
        Me._z_0.Location = New System.Drawing.Point(10, 3)
        Me._z_0.Name = "_z_0"
        Me._z_0.Size = New System.Drawing.Size(371, 432)
        Me._z_0.TabIndex = 13
        Me._z_0.TabStop = False
        Me._z_0.Text = "Concerne le patient"
        '
        'btQrCode
        '
        Me.btQrCode.BackgroundImage = CType(resources.GetObject("btQrCode.BackgroundImage"), System.Drawing.Image)
        Me.btQrCode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btQrCode.Location = New System.Drawing.Point(327, 198)
        Me.btQrCode.Name = "btQrCode"
        Me.btQrCode.Size = New System.Drawing.Size(14, 14)
        Me.btQrCode.TabIndex = 26
        Me.btQrCode.UseVisualStyleBackColor = True
        Me.btQrCode.Visible = False
        '
        'SwitchAncienVaccins
        '
        Me.SwitchAncienVaccins.BackgroundImage = CType(resources.GetObject("SwitchAncienVaccins.BackgroundImage"), System.Drawing.Image)
        Me.SwitchAncienVaccins.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.SwitchAncienVaccins.Location = New System.Drawing.Point(346, 198)
        Me.SwitchAncienVaccins.Name = "SwitchAncienVaccins"
        Me.SwitchAncienVaccins.Size = New System.Drawing.Size(14, 14)
        Me.SwitchAncienVaccins.TabIndex = 25
        Me.SwitchAncienVaccins.UseVisualStyleBackColor = True
        Me.SwitchAncienVaccins.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(158, 320)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(48, 17)
        Me.Label1.TabIndex = 24
        Me.Label1.Text = "Divers"
        '
        '_texte_bn_2
        '
        Me._texte_bn_2.AcceptsReturn = True
        Me._texte_bn_2.BackColor = System.Drawing.SystemColors.Window
        Me._texte_bn_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._texte_bn_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._texte_bn_2.Location = New System.Drawing.Point(10, 342)
        Me._texte_bn_2.MaxLength = 0
        Me._texte_bn_2.Multiline = True
        Me._texte_bn_2.Name = "_texte_bn_2"
        Me._texte_bn_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._texte_bn_2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._texte_bn_2.Size = New System.Drawing.Size(347, 80)
        Me._texte_bn_2.TabIndex = 11
        '
        'GridParamGauche
        '
        Me.GridParamGauche.Location = New System.Drawing.Point(10, 219)
        Me.GridParamGauche.Name = "GridParamGauche"
        Me.GridParamGauche.Size = New System.Drawing.Size(350, 96)
        Me.GridParamGauche.TabIndex = 0
        Me.GridParamGauche.Visible = False
        '
        '_texte_bn_1
        '
        Me._texte_bn_1.AcceptsReturn = True
        Me._texte_bn_1.BackColor = System.Drawing.SystemColors.Window
        Me._texte_bn_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._texte_bn_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._texte_bn_1.Location = New System.Drawing.Point(10, 219)
        Me._texte_bn_1.MaxLength = 0
        Me._texte_bn_1.Multiline = True
        Me._texte_bn_1.Name = "_texte_bn_1"
        Me._texte_bn_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._texte_bn_1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._texte_bn_1.Size = New System.Drawing.Size(350, 96)
        Me._texte_bn_1.TabIndex = 1
        '
        '_texte_bn_0
        '
        Me._texte_bn_0.AcceptsReturn = True
        Me._texte_bn_0.BackColor = System.Drawing.SystemColors.Window
        Me._texte_bn_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._texte_bn_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._texte_bn_0.Location = New System.Drawing.Point(10, 36)
        Me._texte_bn_0.MaxLength = 0
        Me._texte_bn_0.Multiline = True
        Me._texte_bn_0.Name = "_texte_bn_0"
        Me._texte_bn_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._texte_bn_0.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._texte_bn_0.Size = New System.Drawing.Size(350, 161)
        Me._texte_bn_0.TabIndex = 0
        '
        '_texte_bn_7
        '
        Me._texte_bn_7.AcceptsReturn = True
        Me._texte_bn_7.BackColor = System.Drawing.SystemColors.Window
        Me._texte_bn_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._texte_bn_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._texte_bn_7.Location = New System.Drawing.Point(124, 89)
        Me._texte_bn_7.MaxLength = 0
        Me._texte_bn_7.Multiline = True
        Me._texte_bn_7.Name = "_texte_bn_7"
        Me._texte_bn_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._texte_bn_7.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._texte_bn_7.Size = New System.Drawing.Size(71, 46)
        Me._texte_bn_7.TabIndex = 23
        Me._texte_bn_7.Text = "Text1"
        Me._texte_bn_7.Visible = False
        '
        '_texte_bn_3
        '
        Me._texte_bn_3.AcceptsReturn = True
        Me._texte_bn_3.BackColor = System.Drawing.SystemColors.Window
        Me._texte_bn_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._texte_bn_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._texte_bn_3.Location = New System.Drawing.Point(106, 91)
        Me._texte_bn_3.MaxLength = 0
        Me._texte_bn_3.Multiline = True
        Me._texte_bn_3.Name = "_texte_bn_3"
        Me._texte_bn_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._texte_bn_3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._texte_bn_3.Size = New System.Drawing.Size(71, 46)
        Me._texte_bn_3.TabIndex = 22
        Me._texte_bn_3.Text = "Text1"
        '
        '_zz_2
        '
        Me._zz_2.AutoSize = True
        Me._zz_2.BackColor = System.Drawing.Color.Transparent
        Me._zz_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_2.ForeColor = System.Drawing.Color.Blue
        Me._zz_2.Location = New System.Drawing.Point(0, 0)
        Me._zz_2.Name = "_zz_2"
        Me._zz_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_2.Size = New System.Drawing.Size(0, 17)
        Me._zz_2.TabIndex = 16
        '
        '_zz_1
        '
        Me._zz_1.AutoSize = True
        Me._zz_1.BackColor = System.Drawing.Color.Transparent
        Me._zz_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_1.ForeColor = System.Drawing.Color.Blue
        Me._zz_1.Location = New System.Drawing.Point(7, 199)
        Me._zz_1.Name = "_zz_1"
        Me._zz_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_1.Size = New System.Drawing.Size(277, 17)
        Me._zz_1.TabIndex = 15
        Me._zz_1.Text = "Vaccins, préventions et examens effectués"
        '
        '_zz_0
        '
        Me._zz_0.AutoSize = True
        Me._zz_0.BackColor = System.Drawing.Color.Transparent
        Me._zz_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_0.ForeColor = System.Drawing.Color.Blue
        Me._zz_0.Location = New System.Drawing.Point(64, 18)
        Me._zz_0.Name = "_zz_0"
        Me._zz_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_0.Size = New System.Drawing.Size(259, 17)
        Me._zz_0.TabIndex = 14
        Me._zz_0.Text = "Vaccins, préventions et examens à faire"
        '
        'enregistre
        '
        Me.enregistre.Location = New System.Drawing.Point(263, 444)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.Size = New System.Drawing.Size(113, 28)
        Me.enregistre.TabIndex = 6
        Me.enregistre.Text = "Enregistrer"
        '
        'retour
        '
        Me.retour.Location = New System.Drawing.Point(643, 444)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 9
        Me.retour.Text = "Retour"
        '
        'imprime
        '
        Me.imprime.Location = New System.Drawing.Point(517, 444)
        Me.imprime.Name = "imprime"
        Me.imprime.Size = New System.Drawing.Size(113, 28)
        Me.imprime.TabIndex = 8
        Me.imprime.Text = "Imprimer"
        '
        'annule
        '
        Me.annule.Location = New System.Drawing.Point(10, 444)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 4
        Me.annule.Text = "Annuler"
        '
        'ajoute
        '
        Me.ajoute.Location = New System.Drawing.Point(137, 444)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.Size = New System.Drawing.Size(113, 28)
        Me.ajoute.TabIndex = 5
        Me.ajoute.Text = "Ajouter"
        '
        'efface
        '
        Me.efface.Location = New System.Drawing.Point(390, 444)
        Me.efface.Name = "efface"
        Me.efface.Size = New System.Drawing.Size(113, 28)
        Me.efface.TabIndex = 7
        Me.efface.Text = "Effacer"
        '
        'btMajVaccin
        '
        Me.btMajVaccin.BackgroundImage = Global.Teltarex.My.Resources.Resources.miseajourgris
        Me.btMajVaccin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btMajVaccin.Image = Global.Teltarex.My.Resources.Resources.miseajourgris
        Me.btMajVaccin.Location = New System.Drawing.Point(306, 198)
        Me.btMajVaccin.Name = "btMajVaccin"
        Me.btMajVaccin.Size = New System.Drawing.Size(14, 14)
        Me.btMajVaccin.TabIndex = 27
        Me.btMajVaccin.UseVisualStyleBackColor = True
        Me.btMajVaccin.Visible = False
        '
        'frmblocnote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(782, 490)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(22, 91)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmblocnote"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Bloc-note des vaccins, préventions et examens (prévus et effectués)"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._z_1.ResumeLayout(False)
        Me._z_1.PerformLayout()
        CType(Me.GridParamDroite, System.ComponentModel.ISupportInitialize).EndInit()
        Me._z_0.ResumeLayout(False)
        Me._z_0.PerformLayout()
        CType(Me.GridParamGauche, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents GridParamGauche As System.Windows.Forms.DataGridView
    Public WithEvents GridParamDroite As System.Windows.Forms.DataGridView
    Public WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SwitchAncienVaccins As System.Windows.Forms.Button
    Friend WithEvents btQrCode As System.Windows.Forms.Button
    Friend WithEvents btMajVaccin As System.Windows.Forms.Button
#End Region
End Class
