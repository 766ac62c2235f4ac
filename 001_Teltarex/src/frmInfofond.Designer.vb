<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmInfofond
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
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
	Public WithEvents TMessage As System.Windows.Forms.Label
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents lmessage As System.Windows.Forms.GroupBox
    Public WithEvents cmedecin_fond As System.Windows.Forms.ComboBox
    Public WithEvents T_code As System.Windows.Forms.TextBox
	Public WithEvents annule As System.Windows.Forms.Button
	Public WithEvents l_version As System.Windows.Forms.Label
	Public WithEvents l_code As System.Windows.Forms.Label
	Public WithEvents Lmedecin As System.Windows.Forms.Label
	Public WithEvents Lcarte_cps As System.Windows.Forms.Label
	Public WithEvents lokay As System.Windows.Forms.GroupBox
	Public WithEvents Image2 As System.Windows.Forms.PictureBox
	Public WithEvents SSPanel1 As System.Windows.Forms.GroupBox
	Public WithEvents TNouvelleVersion As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInfofond))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lmessage = New System.Windows.Forms.GroupBox()
        Me.TMessage = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.lokay = New System.Windows.Forms.GroupBox()
        Me.btInfos = New System.Windows.Forms.Button()
        Me.okay = New System.Windows.Forms.Button()
        Me.okay1 = New System.Windows.Forms.Button()
        Me.cmedecin_fond = New System.Windows.Forms.ComboBox()
        Me.T_code = New System.Windows.Forms.TextBox()
        Me.annule = New System.Windows.Forms.Button()
        Me.l_code = New System.Windows.Forms.Label()
        Me.Lmedecin = New System.Windows.Forms.Label()
        Me.l_version = New System.Windows.Forms.Label()
        Me.Lcarte_cps = New System.Windows.Forms.Label()
        Me.SSPanel1 = New System.Windows.Forms.GroupBox()
        Me.Image2 = New System.Windows.Forms.PictureBox()
        Me.TNouvelleVersion = New System.Windows.Forms.Label()
        Me.tout = New System.Windows.Forms.Panel()
        Me.TFocus = New CTRLTeltarex.Altysecheck()
        Me.t_aide = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.lmessage.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lokay.SuspendLayout()
        Me.SSPanel1.SuspendLayout()
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tout.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lmessage
        '
        Me.lmessage.BackColor = System.Drawing.SystemColors.Control
        Me.lmessage.Controls.Add(Me.TMessage)
        Me.lmessage.Controls.Add(Me.Image1)
        Me.lmessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lmessage.Location = New System.Drawing.Point(12, 97)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Padding = New System.Windows.Forms.Padding(0)
        Me.lmessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lmessage.Size = New System.Drawing.Size(563, 51)
        Me.lmessage.TabIndex = 12
        Me.lmessage.TabStop = False
        Me.lmessage.Visible = False
        '
        'TMessage
        '
        Me.TMessage.BackColor = System.Drawing.SystemColors.Control
        Me.TMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.TMessage.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TMessage.Location = New System.Drawing.Point(60, 19)
        Me.TMessage.Name = "TMessage"
        Me.TMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TMessage.Size = New System.Drawing.Size(491, 17)
        Me.TMessage.TabIndex = 13
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(18, 10)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 14
        Me.Image1.TabStop = False
        '
        'lokay
        '
        Me.lokay.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lokay.Controls.Add(Me.btInfos)
        Me.lokay.Controls.Add(Me.okay)
        Me.lokay.Controls.Add(Me.okay1)
        Me.lokay.Controls.Add(Me.cmedecin_fond)
        Me.lokay.Controls.Add(Me.T_code)
        Me.lokay.Controls.Add(Me.annule)
        Me.lokay.Controls.Add(Me.l_code)
        Me.lokay.Controls.Add(Me.Lmedecin)
        Me.lokay.Controls.Add(Me.l_version)
        Me.lokay.Controls.Add(Me.Lcarte_cps)
        Me.lokay.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lokay.Location = New System.Drawing.Point(126, 400)
        Me.lokay.Name = "lokay"
        Me.lokay.Padding = New System.Windows.Forms.Padding(0)
        Me.lokay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lokay.Size = New System.Drawing.Size(594, 139)
        Me.lokay.TabIndex = 1
        Me.lokay.TabStop = False
        Me.lokay.Visible = False
        '
        'btInfos
        '
        Me.btInfos.BackgroundImage = My.Resources.Resources.alert_small
        Me.btInfos.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btInfos.FlatAppearance.BorderSize = 0
        Me.btInfos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btInfos.Location = New System.Drawing.Point(563, 18)
        Me.btInfos.Name = "btInfos"
        Me.btInfos.Size = New System.Drawing.Size(19, 18)
        Me.btInfos.TabIndex = 14
        Me.btInfos.UseVisualStyleBackColor = True
        '
        'okay
        '
        Me.okay.BackColor = System.Drawing.SystemColors.Control
        Me.okay.Cursor = System.Windows.Forms.Cursors.Default
        Me.okay.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.okay.ForeColor = System.Drawing.SystemColors.ControlText
        Me.okay.Location = New System.Drawing.Point(115, 103)
        Me.okay.Name = "okay"
        Me.okay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.okay.Size = New System.Drawing.Size(119, 27)
        Me.okay.TabIndex = 13
        Me.okay.Text = "OK"
        Me.okay.UseVisualStyleBackColor = False
        '
        'okay1
        '
        Me.okay1.BackColor = System.Drawing.SystemColors.Control
        Me.okay1.Cursor = System.Windows.Forms.Cursors.Default
        Me.okay1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.okay1.Location = New System.Drawing.Point(115, 103)
        Me.okay1.Name = "okay1"
        Me.okay1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.okay1.Size = New System.Drawing.Size(119, 27)
        Me.okay1.TabIndex = 12
        Me.okay1.Text = "OK"
        Me.okay1.UseVisualStyleBackColor = False
        '
        'cmedecin_fond
        '
        Me.cmedecin_fond.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.cmedecin_fond.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmedecin_fond.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmedecin_fond.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmedecin_fond.ForeColor = System.Drawing.Color.Black
        Me.cmedecin_fond.Location = New System.Drawing.Point(200, 33)
        Me.cmedecin_fond.Name = "cmedecin_fond"
        Me.cmedecin_fond.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmedecin_fond.Size = New System.Drawing.Size(360, 24)
        Me.cmedecin_fond.TabIndex = 6
        Me.cmedecin_fond.Visible = False
        '
        'T_code
        '
        Me.T_code.AcceptsReturn = True
        Me.T_code.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.T_code.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.T_code.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.T_code.ForeColor = System.Drawing.SystemColors.WindowText
        Me.T_code.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.T_code.Location = New System.Drawing.Point(200, 70)
        Me.T_code.MaxLength = 0
        Me.T_code.Name = "T_code"
        Me.T_code.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.T_code.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.T_code.Size = New System.Drawing.Size(117, 22)
        Me.T_code.TabIndex = 5
        Me.T_code.Visible = False
        '
        'annule
        '
        Me.annule.BackColor = System.Drawing.SystemColors.Control
        Me.annule.Cursor = System.Windows.Forms.Cursors.Default
        Me.annule.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annule.Location = New System.Drawing.Point(282, 103)
        Me.annule.Name = "annule"
        Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annule.Size = New System.Drawing.Size(119, 27)
        Me.annule.TabIndex = 4
        Me.annule.Text = "Annuler"
        Me.annule.UseVisualStyleBackColor = False
        '
        'l_code
        '
        Me.l_code.AutoSize = True
        Me.l_code.BackColor = System.Drawing.Color.Transparent
        Me.l_code.Cursor = System.Windows.Forms.Cursors.Default
        Me.l_code.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_code.ForeColor = System.Drawing.SystemColors.ControlText
        Me.l_code.Location = New System.Drawing.Point(112, 72)
        Me.l_code.Name = "l_code"
        Me.l_code.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_code.Size = New System.Drawing.Size(86, 16)
        Me.l_code.TabIndex = 8
        Me.l_code.Text = "Code Teltarex :"
        Me.l_code.Visible = False
        '
        'Lmedecin
        '
        Me.Lmedecin.AutoSize = True
        Me.Lmedecin.BackColor = System.Drawing.Color.Transparent
        Me.Lmedecin.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lmedecin.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lmedecin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Lmedecin.Location = New System.Drawing.Point(28, 36)
        Me.Lmedecin.Name = "Lmedecin"
        Me.Lmedecin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lmedecin.Size = New System.Drawing.Size(192, 16)
        Me.Lmedecin.TabIndex = 7
        Me.Lmedecin.Text = "Nom du professionel de santé :"
        Me.Lmedecin.Visible = False
        '
        'l_version
        '
        Me.l_version.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.l_version.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.l_version.Cursor = System.Windows.Forms.Cursors.Default
        Me.l_version.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.l_version.ForeColor = System.Drawing.SystemColors.ControlText
        Me.l_version.Location = New System.Drawing.Point(11, 13)
        Me.l_version.Name = "l_version"
        Me.l_version.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_version.Size = New System.Drawing.Size(572, 87)
        Me.l_version.TabIndex = 9
        '
        'Lcarte_cps
        '
        Me.Lcarte_cps.AutoSize = True
        Me.Lcarte_cps.BackColor = System.Drawing.SystemColors.Control
        Me.Lcarte_cps.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lcarte_cps.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lcarte_cps.ForeColor = System.Drawing.Color.Blue
        Me.Lcarte_cps.Location = New System.Drawing.Point(168, 12)
        Me.Lcarte_cps.Name = "Lcarte_cps"
        Me.Lcarte_cps.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lcarte_cps.Size = New System.Drawing.Size(134, 16)
        Me.Lcarte_cps.TabIndex = 11
        Me.Lcarte_cps.Text = "CARTE CPS ACTIVE"
        '
        'SSPanel1
        '
        Me.SSPanel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SSPanel1.Controls.Add(Me.Image2)
        Me.SSPanel1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSPanel1.Location = New System.Drawing.Point(126, 17)
        Me.SSPanel1.Name = "SSPanel1"
        Me.SSPanel1.Padding = New System.Windows.Forms.Padding(0)
        Me.SSPanel1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSPanel1.Size = New System.Drawing.Size(592, 359)
        Me.SSPanel1.TabIndex = 0
        Me.SSPanel1.TabStop = False
        Me.SSPanel1.Text = "PAS D'ECRAN DE DEMARRAGE CHARGE "
        Me.SSPanel1.Visible = False
        '
        'Image2
        '
        Me.Image2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image2.Image = CType(resources.GetObject("Image2.Image"), System.Drawing.Image)
        Me.Image2.Location = New System.Drawing.Point(37, 214)
        Me.Image2.Name = "Image2"
        Me.Image2.Size = New System.Drawing.Size(147, 140)
        Me.Image2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image2.TabIndex = 0
        Me.Image2.TabStop = False
        '
        'TNouvelleVersion
        '
        Me.TNouvelleVersion.BackColor = System.Drawing.Color.Transparent
        Me.TNouvelleVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.TNouvelleVersion.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TNouvelleVersion.ForeColor = System.Drawing.Color.Red
        Me.TNouvelleVersion.Location = New System.Drawing.Point(121, 379)
        Me.TNouvelleVersion.Name = "TNouvelleVersion"
        Me.TNouvelleVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TNouvelleVersion.Size = New System.Drawing.Size(588, 25)
        Me.TNouvelleVersion.TabIndex = 10
        Me.TNouvelleVersion.Text = "NOUVELLE VERSION"
        Me.TNouvelleVersion.Visible = False
        '
        'tout
        '
        Me.tout.Controls.Add(Me.TFocus)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me.Panel1)
        Me.tout.Location = New System.Drawing.Point(12, 12)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(843, 593)
        Me.tout.TabIndex = 14
        '
        'TFocus
        '
        Me.TFocus.Location = New System.Drawing.Point(444, 23)
        Me.TFocus.Name = "TFocus"
        Me.TFocus.Size = New System.Drawing.Size(52, 10)
        Me.TFocus.TabIndex = 19
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.Black
        Me.t_aide.Location = New System.Drawing.Point(156, 78)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 2
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.PictureBox1)
        Me.Panel1.Location = New System.Drawing.Point(56, 184)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(563, 71)
        Me.Panel1.TabIndex = 4
        Me.Panel1.Visible = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(76, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(471, 17)
        Me.Label2.TabIndex = 5
        '
        'PictureBox1
        '
        Me.PictureBox1.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(24, 16)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'frmInfofond
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(861, 600)
        Me.ControlBox = False
        Me.Controls.Add(Me.lmessage)
        Me.Controls.Add(Me.lokay)
        Me.Controls.Add(Me.SSPanel1)
        Me.Controls.Add(Me.TNouvelleVersion)
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Red
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(11, 62)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInfofond"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Chargement du programme Teltarex Compta 2 035"
        Me.lmessage.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lokay.ResumeLayout(False)
        Me.lokay.PerformLayout()
        Me.SSPanel1.ResumeLayout(False)
        CType(Me.Image2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents okay1 As System.Windows.Forms.Button
    Public WithEvents okay As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.Panel
    Public WithEvents TFocus As CTRLTeltarex.Altysecheck
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btInfos As System.Windows.Forms.Button
#End Region
End Class
