<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNouveauPatient
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		Try
			If Disposing AndAlso components IsNot Nothing Then
				components.Dispose()
			End If
		Finally
			MyBase.Dispose(Disposing)
		End Try
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNouveauPatient))
        Me.OK_bt = New System.Windows.Forms.Button()
        Me.NirCertifieTextBox = New System.Windows.Forms.TextBox()
        Me.Adr_Button = New System.Windows.Forms.Button()
        Me.Sans_Adr_Button = New System.Windows.Forms.Button()
        Me.cbRecupererVSM = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.GroupBox1 = New Teltarex.GroupBoxStyle()
        Me.NumAssureTextBox = New System.Windows.Forms.TextBox()
        Me.CodeCentreTextBox = New System.Windows.Forms.TextBox()
        Me.CodeCaisseTextBox = New System.Windows.Forms.TextBox()
        Me.CleNirCertifieTextBox = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.FenetreEtendueBt = New System.Windows.Forms.Button()
        Me.RegimeTextBox = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cleTextBox = New System.Windows.Forms.TextBox()
        Me._Label18_2 = New System.Windows.Forms.Label()
        Me.rangGemTextBox = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.DateNaissanceTextBox = New System.Windows.Forms.TextBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'OK_bt
        '
        Me.OK_bt.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.OK_bt.BackColor = System.Drawing.SystemColors.Control
        Me.OK_bt.Location = New System.Drawing.Point(115, 233)
        Me.OK_bt.Name = "OK_bt"
        Me.OK_bt.Size = New System.Drawing.Size(90, 28)
        Me.OK_bt.TabIndex = 108
        Me.OK_bt.Text = "OK"
        Me.OK_bt.UseVisualStyleBackColor = True
        '
        'NirCertifieTextBox
        '
        Me.NirCertifieTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.NirCertifieTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NirCertifieTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NirCertifieTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NirCertifieTextBox.Location = New System.Drawing.Point(410, 101)
        Me.NirCertifieTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.NirCertifieTextBox.MaxLength = 0
        Me.NirCertifieTextBox.Name = "NirCertifieTextBox"
        Me.NirCertifieTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NirCertifieTextBox.Size = New System.Drawing.Size(100, 20)
        Me.NirCertifieTextBox.TabIndex = 120
        '
        'Adr_Button
        '
        Me.Adr_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Adr_Button.Location = New System.Drawing.Point(95, 198)
        Me.Adr_Button.Name = "Adr_Button"
        Me.Adr_Button.Size = New System.Drawing.Size(66, 62)
        Me.Adr_Button.TabIndex = 107
        Me.Adr_Button.UseVisualStyleBackColor = True
        Me.Adr_Button.Visible = False
        '
        'Sans_Adr_Button
        '
        Me.Sans_Adr_Button.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Sans_Adr_Button.Location = New System.Drawing.Point(188, 196)
        Me.Sans_Adr_Button.Name = "Sans_Adr_Button"
        Me.Sans_Adr_Button.Size = New System.Drawing.Size(66, 64)
        Me.Sans_Adr_Button.TabIndex = 109
        Me.Sans_Adr_Button.UseVisualStyleBackColor = True
        Me.Sans_Adr_Button.Visible = False
        '
        'cbRecupererVSM
        '
        Me.cbRecupererVSM.AutoSize = True
        Me.cbRecupererVSM.Checked = True
        Me.cbRecupererVSM.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbRecupererVSM.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbRecupererVSM.Location = New System.Drawing.Point(16, 207)
        Me.cbRecupererVSM.Name = "cbRecupererVSM"
        Me.cbRecupererVSM.Size = New System.Drawing.Size(122, 20)
        Me.cbRecupererVSM.TabIndex = 124
        Me.cbRecupererVSM.Text = "Récupérer VSM"
        Me.cbRecupererVSM.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Checked = True
        Me.CheckBox1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckBox1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.Location = New System.Drawing.Point(16, 169)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(115, 20)
        Me.CheckBox1.TabIndex = 127
        Me.CheckBox1.Text = "Récupérer INS"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.BackgroundImage = My.Resources.insi2
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox2.Location = New System.Drawing.Point(143, 169)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox2.TabIndex = 128
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.BoutonAction_Consulter20x20
        Me.PictureBox1.Location = New System.Drawing.Point(143, 207)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(20, 20)
        Me.PictureBox1.TabIndex = 125
        Me.PictureBox1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.White
        Me.GroupBox1.Controls.Add(Me.NumAssureTextBox)
        Me.GroupBox1.Controls.Add(Me.CodeCentreTextBox)
        Me.GroupBox1.Controls.Add(Me.CodeCaisseTextBox)
        Me.GroupBox1.Controls.Add(Me.CleNirCertifieTextBox)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.FenetreEtendueBt)
        Me.GroupBox1.Controls.Add(Me.RegimeTextBox)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cleTextBox)
        Me.GroupBox1.Controls.Add(Me._Label18_2)
        Me.GroupBox1.Controls.Add(Me.rangGemTextBox)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.DateNaissanceTextBox)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.GroupBox1.ForeColor = System.Drawing.Color.Navy
        Me.GroupBox1.Location = New System.Drawing.Point(3, 3)
        Me.GroupBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.Size = New System.Drawing.Size(326, 160)
        Me.GroupBox1.TabIndex = 126
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Informations Patient"
        '
        'NumAssureTextBox
        '
        Me.NumAssureTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.NumAssureTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumAssureTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NumAssureTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumAssureTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NumAssureTextBox.Location = New System.Drawing.Point(139, 32)
        Me.NumAssureTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.NumAssureTextBox.MaxLength = 18
        Me.NumAssureTextBox.Name = "NumAssureTextBox"
        Me.NumAssureTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NumAssureTextBox.Size = New System.Drawing.Size(117, 22)
        Me.NumAssureTextBox.TabIndex = 102
        '
        'CodeCentreTextBox
        '
        Me.CodeCentreTextBox.AcceptsReturn = True
        Me.CodeCentreTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.CodeCentreTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CodeCentreTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CodeCentreTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CodeCentreTextBox.Location = New System.Drawing.Point(400, 122)
        Me.CodeCentreTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.CodeCentreTextBox.MaxLength = 4
        Me.CodeCentreTextBox.Name = "CodeCentreTextBox"
        Me.CodeCentreTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CodeCentreTextBox.Size = New System.Drawing.Size(28, 20)
        Me.CodeCentreTextBox.TabIndex = 123
        Me.CodeCentreTextBox.Text = "0000"
        Me.CodeCentreTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CodeCaisseTextBox
        '
        Me.CodeCaisseTextBox.AcceptsReturn = True
        Me.CodeCaisseTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.CodeCaisseTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CodeCaisseTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CodeCaisseTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CodeCaisseTextBox.Location = New System.Drawing.Point(400, 94)
        Me.CodeCaisseTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.CodeCaisseTextBox.MaxLength = 3
        Me.CodeCaisseTextBox.Name = "CodeCaisseTextBox"
        Me.CodeCaisseTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CodeCaisseTextBox.Size = New System.Drawing.Size(24, 20)
        Me.CodeCaisseTextBox.TabIndex = 122
        Me.CodeCaisseTextBox.Text = "000"
        Me.CodeCaisseTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'CleNirCertifieTextBox
        '
        Me.CleNirCertifieTextBox.AcceptsReturn = True
        Me.CleNirCertifieTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.CleNirCertifieTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.CleNirCertifieTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.CleNirCertifieTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CleNirCertifieTextBox.Location = New System.Drawing.Point(400, 64)
        Me.CleNirCertifieTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.CleNirCertifieTextBox.MaxLength = 2
        Me.CleNirCertifieTextBox.Name = "CleNirCertifieTextBox"
        Me.CleNirCertifieTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CleNirCertifieTextBox.Size = New System.Drawing.Size(21, 20)
        Me.CleNirCertifieTextBox.TabIndex = 121
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label6.Location = New System.Drawing.Point(324, 62)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(70, 13)
        Me.Label6.TabIndex = 119
        Me.Label6.Text = "Clé nir certifié"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label5.Location = New System.Drawing.Point(340, 31)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(54, 13)
        Me.Label5.TabIndex = 118
        Me.Label5.Text = "Nir certifié"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label4.Location = New System.Drawing.Point(329, 120)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(65, 13)
        Me.Label4.TabIndex = 117
        Me.Label4.Text = "Code centre"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label3.Location = New System.Drawing.Point(329, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(65, 13)
        Me.Label3.TabIndex = 116
        Me.Label3.Text = "Code caisse"
        '
        'FenetreEtendueBt
        '
        Me.FenetreEtendueBt.BackColor = System.Drawing.SystemColors.Control
        Me.FenetreEtendueBt.Location = New System.Drawing.Point(292, 123)
        Me.FenetreEtendueBt.Name = "FenetreEtendueBt"
        Me.FenetreEtendueBt.Size = New System.Drawing.Size(28, 21)
        Me.FenetreEtendueBt.TabIndex = 115
        Me.FenetreEtendueBt.Text = "..."
        Me.FenetreEtendueBt.UseVisualStyleBackColor = True
        '
        'RegimeTextBox
        '
        Me.RegimeTextBox.AcceptsReturn = True
        Me.RegimeTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.RegimeTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.RegimeTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.RegimeTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.RegimeTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RegimeTextBox.Location = New System.Drawing.Point(139, 126)
        Me.RegimeTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.RegimeTextBox.MaxLength = 2
        Me.RegimeTextBox.Name = "RegimeTextBox"
        Me.RegimeTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.RegimeTextBox.Size = New System.Drawing.Size(21, 22)
        Me.RegimeTextBox.TabIndex = 113
        Me.RegimeTextBox.Text = "01"
        Me.RegimeTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(1, 123)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(131, 16)
        Me.Label2.TabIndex = 114
        Me.Label2.Text = "Code Grand Régime"
        '
        'cleTextBox
        '
        Me.cleTextBox.AcceptsReturn = True
        Me.cleTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.cleTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cleTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cleTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cleTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cleTextBox.Location = New System.Drawing.Point(292, 32)
        Me.cleTextBox.MaxLength = 2
        Me.cleTextBox.Name = "cleTextBox"
        Me.cleTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cleTextBox.Size = New System.Drawing.Size(21, 22)
        Me.cleTextBox.TabIndex = 104
        '
        '_Label18_2
        '
        Me._Label18_2.BackColor = System.Drawing.Color.Transparent
        Me._Label18_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label18_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label18_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label18_2.Location = New System.Drawing.Point(248, 33)
        Me._Label18_2.Name = "_Label18_2"
        Me._Label18_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label18_2.Size = New System.Drawing.Size(38, 18)
        Me._Label18_2.TabIndex = 112
        Me._Label18_2.Text = "Clé"
        Me._Label18_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'rangGemTextBox
        '
        Me.rangGemTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.rangGemTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rangGemTextBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.rangGemTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rangGemTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.rangGemTextBox.Location = New System.Drawing.Point(139, 94)
        Me.rangGemTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.rangGemTextBox.MaxLength = 1
        Me.rangGemTextBox.Name = "rangGemTextBox"
        Me.rangGemTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rangGemTextBox.Size = New System.Drawing.Size(17, 22)
        Me.rangGemTextBox.TabIndex = 110
        Me.rangGemTextBox.Text = "1"
        Me.rangGemTextBox.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label12.Location = New System.Drawing.Point(3, 92)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(109, 16)
        Me.Label12.TabIndex = 111
        Me.Label12.Text = "Rang Gémellaire"
        '
        'DateNaissanceTextBox
        '
        Me.DateNaissanceTextBox.AcceptsReturn = True
        Me.DateNaissanceTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.DateNaissanceTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.DateNaissanceTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.DateNaissanceTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DateNaissanceTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.DateNaissanceTextBox.Location = New System.Drawing.Point(139, 64)
        Me.DateNaissanceTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.DateNaissanceTextBox.MaxLength = 0
        Me.DateNaissanceTextBox.Name = "DateNaissanceTextBox"
        Me.DateNaissanceTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DateNaissanceTextBox.Size = New System.Drawing.Size(79, 22)
        Me.DateNaissanceTextBox.TabIndex = 105
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label17.Location = New System.Drawing.Point(3, 34)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(95, 16)
        Me.Label17.TabIndex = 106
        Me.Label17.Text = "N° d' assuré(e)"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label10.Location = New System.Drawing.Point(3, 62)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(120, 16)
        Me.Label10.TabIndex = 103
        Me.Label10.Text = "Date de naissance"
        '
        'FrmNouveauPatient
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(338, 272)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.cbRecupererVSM)
        Me.Controls.Add(Me.OK_bt)
        Me.Controls.Add(Me.NirCertifieTextBox)
        Me.Controls.Add(Me.Adr_Button)
        Me.Controls.Add(Me.Sans_Adr_Button)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmNouveauPatient"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.Text = "Teltarex - Nouveau Patient"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_bt As System.Windows.Forms.Button
    Public WithEvents CodeCentreTextBox As System.Windows.Forms.TextBox
    Public WithEvents CodeCaisseTextBox As System.Windows.Forms.TextBox
    Public WithEvents CleNirCertifieTextBox As System.Windows.Forms.TextBox
    Public WithEvents NirCertifieTextBox As System.Windows.Forms.TextBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents FenetreEtendueBt As System.Windows.Forms.Button
    Public WithEvents RegimeTextBox As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents cleTextBox As System.Windows.Forms.TextBox
    Public WithEvents _Label18_2 As System.Windows.Forms.Label
    Public WithEvents rangGemTextBox As System.Windows.Forms.TextBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Adr_Button As System.Windows.Forms.Button
    Friend WithEvents Sans_Adr_Button As System.Windows.Forms.Button
    Public WithEvents DateNaissanceTextBox As System.Windows.Forms.TextBox
    Public WithEvents NumAssureTextBox As System.Windows.Forms.TextBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbRecupererVSM As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As GroupBoxStyle
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
#End Region
End Class
