<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmsauve
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		' Add any initialization after the InitializeComponent() call.
		Me.MDIParent = FrmMdi
		FrmMdi.Show()
	End Sub
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents t_aide As System.Windows.Forms.PictureBox
	Public WithEvents sauve As System.Windows.Forms.Button
	Public WithEvents _ssauve_6 As System.Windows.Forms.RadioButton
	Public WithEvents _ssauve_5 As System.Windows.Forms.RadioButton
	Public WithEvents _ssauve_4 As System.Windows.Forms.RadioButton
	Public WithEvents _ssauve_3 As System.Windows.Forms.RadioButton
	Public WithEvents _ssauve_2 As System.Windows.Forms.RadioButton
	Public WithEvents _ssauve_1 As System.Windows.Forms.RadioButton
	Public WithEvents _ssauve_0 As System.Windows.Forms.RadioButton
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
	Public WithEvents File As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Public WithEvents ConfirmResto As System.Windows.Forms.CheckBox
	Public WithEvents restaure As System.Windows.Forms.Button
	Public WithEvents _srestore_6 As System.Windows.Forms.RadioButton
	Public WithEvents _srestore_5 As System.Windows.Forms.RadioButton
	Public WithEvents _srestore_4 As System.Windows.Forms.RadioButton
	Public WithEvents _srestore_3 As System.Windows.Forms.RadioButton
	Public WithEvents _srestore_2 As System.Windows.Forms.RadioButton
	Public WithEvents _srestore_1 As System.Windows.Forms.RadioButton
	Public WithEvents _srestore_0 As System.Windows.Forms.RadioButton
	Public WithEvents SSFrame2 As System.Windows.Forms.GroupBox
	Public WithEvents enregistre As System.Windows.Forms.Button
	Public WithEvents retour As System.Windows.Forms.Button
	Public WithEvents imprime As System.Windows.Forms.Button
	Public WithEvents annule As System.Windows.Forms.Button
	Public WithEvents nouveau As System.Windows.Forms.Button
	Public WithEvents efface As System.Windows.Forms.Button
	Public WithEvents tout As System.Windows.Forms.GroupBox
	Public WithEvents srestore As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents ssauve As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmsauve))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.lmessage = New System.Windows.Forms.GroupBox()
		Me.TMessage = New System.Windows.Forms.Label()
		Me.Image1 = New System.Windows.Forms.PictureBox()
		Me.tout = New System.Windows.Forms.GroupBox()
		Me.t_aide = New System.Windows.Forms.PictureBox()
		Me.SSFrame1 = New System.Windows.Forms.GroupBox()
		Me.sauve = New System.Windows.Forms.Button()
		Me._ssauve_6 = New System.Windows.Forms.RadioButton()
		Me._ssauve_5 = New System.Windows.Forms.RadioButton()
		Me._ssauve_4 = New System.Windows.Forms.RadioButton()
		Me._ssauve_3 = New System.Windows.Forms.RadioButton()
		Me._ssauve_2 = New System.Windows.Forms.RadioButton()
		Me._ssauve_1 = New System.Windows.Forms.RadioButton()
		Me._ssauve_0 = New System.Windows.Forms.RadioButton()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.SSFrame2 = New System.Windows.Forms.GroupBox()
		Me.File = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox()
		Me.ConfirmResto = New System.Windows.Forms.CheckBox()
		Me.restaure = New System.Windows.Forms.Button()
		Me._srestore_6 = New System.Windows.Forms.RadioButton()
		Me._srestore_5 = New System.Windows.Forms.RadioButton()
		Me._srestore_4 = New System.Windows.Forms.RadioButton()
		Me._srestore_3 = New System.Windows.Forms.RadioButton()
		Me._srestore_2 = New System.Windows.Forms.RadioButton()
		Me._srestore_1 = New System.Windows.Forms.RadioButton()
		Me._srestore_0 = New System.Windows.Forms.RadioButton()
		Me.enregistre = New System.Windows.Forms.Button()
		Me.retour = New System.Windows.Forms.Button()
		Me.imprime = New System.Windows.Forms.Button()
		Me.annule = New System.Windows.Forms.Button()
		Me.nouveau = New System.Windows.Forms.Button()
		Me.efface = New System.Windows.Forms.Button()
		Me.srestore = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.ssauve = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
		Me.lmessage.SuspendLayout()
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tout.SuspendLayout()
		CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SSFrame1.SuspendLayout()
		Me.SSFrame2.SuspendLayout()
		CType(Me.srestore, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.ssauve, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'lmessage
		'
		Me.lmessage.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.lmessage.Controls.Add(Me.TMessage)
		Me.lmessage.Controls.Add(Me.Image1)
		Me.lmessage.ForeColor = System.Drawing.Color.Red
		Me.lmessage.Location = New System.Drawing.Point(128, 168)
		Me.lmessage.Name = "lmessage"
		Me.lmessage.Padding = New System.Windows.Forms.Padding(0)
		Me.lmessage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lmessage.Size = New System.Drawing.Size(563, 71)
		Me.lmessage.TabIndex = 26
		Me.lmessage.TabStop = False
		Me.lmessage.Visible = False
		'
		'TMessage
		'
		Me.TMessage.BackColor = System.Drawing.Color.Transparent
		Me.TMessage.Cursor = System.Windows.Forms.Cursors.Default
		Me.TMessage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TMessage.Location = New System.Drawing.Point(76, 26)
		Me.TMessage.Name = "TMessage"
		Me.TMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TMessage.Size = New System.Drawing.Size(471, 33)
		Me.TMessage.TabIndex = 27
		'
		'Image1
		'
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
		Me.Image1.Location = New System.Drawing.Point(24, 16)
		Me.Image1.Name = "Image1"
		Me.Image1.Size = New System.Drawing.Size(32, 32)
		Me.Image1.TabIndex = 28
		Me.Image1.TabStop = False
		'
		'tout
		'
		Me.tout.BackColor = System.Drawing.SystemColors.Control
		Me.tout.Controls.Add(Me.t_aide)
		Me.tout.Controls.Add(Me.SSFrame1)
		Me.tout.Controls.Add(Me.SSFrame2)
		Me.tout.Controls.Add(Me.enregistre)
		Me.tout.Controls.Add(Me.retour)
		Me.tout.Controls.Add(Me.imprime)
		Me.tout.Controls.Add(Me.annule)
		Me.tout.Controls.Add(Me.nouveau)
		Me.tout.Controls.Add(Me.efface)
		Me.tout.ForeColor = System.Drawing.Color.Black
		Me.tout.Location = New System.Drawing.Point(18, 14)
		Me.tout.Name = "tout"
		Me.tout.Padding = New System.Windows.Forms.Padding(0)
		Me.tout.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tout.Size = New System.Drawing.Size(767, 480)
		Me.tout.TabIndex = 22
		Me.tout.TabStop = False
		Me.tout.Visible = False
		'
		't_aide
		'
		Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
		Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.t_aide.Location = New System.Drawing.Point(144, 146)
		Me.t_aide.Name = "t_aide"
		Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.t_aide.Size = New System.Drawing.Size(111, 57)
		Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.t_aide.TabIndex = 25
		Me.t_aide.TabStop = False
		Me.t_aide.Visible = False
		'
		'SSFrame1
		'
		Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame1.Controls.Add(Me.sauve)
		Me.SSFrame1.Controls.Add(Me._ssauve_6)
		Me.SSFrame1.Controls.Add(Me._ssauve_5)
		Me.SSFrame1.Controls.Add(Me._ssauve_4)
		Me.SSFrame1.Controls.Add(Me._ssauve_3)
		Me.SSFrame1.Controls.Add(Me._ssauve_2)
		Me.SSFrame1.Controls.Add(Me._ssauve_1)
		Me.SSFrame1.Controls.Add(Me._ssauve_0)
		Me.SSFrame1.Controls.Add(Me.Label1)
		Me.SSFrame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.SSFrame1.Location = New System.Drawing.Point(10, 7)
		Me.SSFrame1.Name = "SSFrame1"
		Me.SSFrame1.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame1.Size = New System.Drawing.Size(370, 428)
		Me.SSFrame1.TabIndex = 23
		Me.SSFrame1.TabStop = False
		Me.SSFrame1.Text = "Sauvegarde des données (Format .LZH)"
		'
		'sauve
		'
		Me.sauve.BackColor = System.Drawing.SystemColors.Control
		Me.sauve.Cursor = System.Windows.Forms.Cursors.Default
		Me.sauve.ForeColor = System.Drawing.SystemColors.ControlText
		Me.sauve.Location = New System.Drawing.Point(34, 384)
		Me.sauve.Name = "sauve"
		Me.sauve.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.sauve.Size = New System.Drawing.Size(292, 28)
		Me.sauve.TabIndex = 1
		Me.sauve.Text = "Sauvegarde des données"
		Me.sauve.UseVisualStyleBackColor = False
		'
		'_ssauve_6
		'
		Me._ssauve_6.BackColor = System.Drawing.SystemColors.Control
		Me._ssauve_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._ssauve_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ssauve.SetIndex(Me._ssauve_6, CType(6, Short))
		Me._ssauve_6.Location = New System.Drawing.Point(17, 237)
		Me._ssauve_6.Name = "_ssauve_6"
		Me._ssauve_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ssauve_6.Size = New System.Drawing.Size(339, 22)
		Me._ssauve_6.TabIndex = 13
		Me._ssauve_6.TabStop = True
		Me._ssauve_6.Text = "SSOption1"
		Me._ssauve_6.UseVisualStyleBackColor = False
		Me._ssauve_6.Visible = False
		'
		'_ssauve_5
		'
		Me._ssauve_5.BackColor = System.Drawing.SystemColors.Control
		Me._ssauve_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._ssauve_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ssauve.SetIndex(Me._ssauve_5, CType(5, Short))
		Me._ssauve_5.Location = New System.Drawing.Point(17, 204)
		Me._ssauve_5.Name = "_ssauve_5"
		Me._ssauve_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ssauve_5.Size = New System.Drawing.Size(339, 22)
		Me._ssauve_5.TabIndex = 12
		Me._ssauve_5.TabStop = True
		Me._ssauve_5.Text = "SSOption1"
		Me._ssauve_5.UseVisualStyleBackColor = False
		Me._ssauve_5.Visible = False
		'
		'_ssauve_4
		'
		Me._ssauve_4.BackColor = System.Drawing.SystemColors.Control
		Me._ssauve_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._ssauve_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ssauve.SetIndex(Me._ssauve_4, CType(4, Short))
		Me._ssauve_4.Location = New System.Drawing.Point(17, 171)
		Me._ssauve_4.Name = "_ssauve_4"
		Me._ssauve_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ssauve_4.Size = New System.Drawing.Size(339, 22)
		Me._ssauve_4.TabIndex = 11
		Me._ssauve_4.TabStop = True
		Me._ssauve_4.Text = "SSOption1"
		Me._ssauve_4.UseVisualStyleBackColor = False
		Me._ssauve_4.Visible = False
		'
		'_ssauve_3
		'
		Me._ssauve_3.BackColor = System.Drawing.SystemColors.Control
		Me._ssauve_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._ssauve_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ssauve.SetIndex(Me._ssauve_3, CType(3, Short))
		Me._ssauve_3.Location = New System.Drawing.Point(17, 137)
		Me._ssauve_3.Name = "_ssauve_3"
		Me._ssauve_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ssauve_3.Size = New System.Drawing.Size(339, 22)
		Me._ssauve_3.TabIndex = 10
		Me._ssauve_3.TabStop = True
		Me._ssauve_3.Text = "SSOption1"
		Me._ssauve_3.UseVisualStyleBackColor = False
		Me._ssauve_3.Visible = False
		'
		'_ssauve_2
		'
		Me._ssauve_2.BackColor = System.Drawing.SystemColors.Control
		Me._ssauve_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._ssauve_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ssauve.SetIndex(Me._ssauve_2, CType(2, Short))
		Me._ssauve_2.Location = New System.Drawing.Point(17, 104)
		Me._ssauve_2.Name = "_ssauve_2"
		Me._ssauve_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ssauve_2.Size = New System.Drawing.Size(339, 22)
		Me._ssauve_2.TabIndex = 9
		Me._ssauve_2.TabStop = True
		Me._ssauve_2.Text = "SSOption1"
		Me._ssauve_2.UseVisualStyleBackColor = False
		Me._ssauve_2.Visible = False
		'
		'_ssauve_1
		'
		Me._ssauve_1.BackColor = System.Drawing.SystemColors.Control
		Me._ssauve_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._ssauve_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ssauve.SetIndex(Me._ssauve_1, CType(1, Short))
		Me._ssauve_1.Location = New System.Drawing.Point(17, 71)
		Me._ssauve_1.Name = "_ssauve_1"
		Me._ssauve_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ssauve_1.Size = New System.Drawing.Size(347, 22)
		Me._ssauve_1.TabIndex = 8
		Me._ssauve_1.TabStop = True
		Me._ssauve_1.Text = "SSOption1"
		Me._ssauve_1.UseVisualStyleBackColor = False
		Me._ssauve_1.Visible = False
		'
		'_ssauve_0
		'
		Me._ssauve_0.BackColor = System.Drawing.SystemColors.Control
		Me._ssauve_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._ssauve_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ssauve.SetIndex(Me._ssauve_0, CType(0, Short))
		Me._ssauve_0.Location = New System.Drawing.Point(17, 37)
		Me._ssauve_0.Name = "_ssauve_0"
		Me._ssauve_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._ssauve_0.Size = New System.Drawing.Size(339, 22)
		Me._ssauve_0.TabIndex = 7
		Me._ssauve_0.TabStop = True
		Me._ssauve_0.Text = "SSOption1"
		Me._ssauve_0.UseVisualStyleBackColor = False
		Me._ssauve_0.Visible = False
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.White
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.Color.Red
		Me.Label1.Location = New System.Drawing.Point(16, 272)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(329, 65)
		Me.Label1.TabIndex = 28
		Me.Label1.Text = "Nous préconisons d'effectuer une sauvegarde une fois par jour à partir du poste S" &
    "ERVEUR (celui qui possède les bases d'Teltarex)"
		'
		'SSFrame2
		'
		Me.SSFrame2.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame2.Controls.Add(Me.File)
		Me.SSFrame2.Controls.Add(Me.ConfirmResto)
		Me.SSFrame2.Controls.Add(Me.restaure)
		Me.SSFrame2.Controls.Add(Me._srestore_6)
		Me.SSFrame2.Controls.Add(Me._srestore_5)
		Me.SSFrame2.Controls.Add(Me._srestore_4)
		Me.SSFrame2.Controls.Add(Me._srestore_3)
		Me.SSFrame2.Controls.Add(Me._srestore_2)
		Me.SSFrame2.Controls.Add(Me._srestore_1)
		Me.SSFrame2.Controls.Add(Me._srestore_0)
		Me.SSFrame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.SSFrame2.Location = New System.Drawing.Point(388, 7)
		Me.SSFrame2.Name = "SSFrame2"
		Me.SSFrame2.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame2.Size = New System.Drawing.Size(370, 428)
		Me.SSFrame2.TabIndex = 24
		Me.SSFrame2.TabStop = False
		Me.SSFrame2.Text = "Restauration des données  (Format .LZH)"
		'
		'File
		'
		Me.File.BackColor = System.Drawing.SystemColors.Window
		Me.File.Cursor = System.Windows.Forms.Cursors.Default
		Me.File.ForeColor = System.Drawing.SystemColors.WindowText
		Me.File.FormattingEnabled = True
		Me.File.Location = New System.Drawing.Point(0, 0)
		Me.File.Name = "File"
		Me.File.Pattern = "*.*"
		Me.File.Size = New System.Drawing.Size(109, 56)
		Me.File.TabIndex = 30
		Me.File.Visible = False
		'
		'ConfirmResto
		'
		Me.ConfirmResto.BackColor = System.Drawing.SystemColors.Control
		Me.ConfirmResto.Cursor = System.Windows.Forms.Cursors.Default
		Me.ConfirmResto.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ConfirmResto.Location = New System.Drawing.Point(24, 352)
		Me.ConfirmResto.Name = "ConfirmResto"
		Me.ConfirmResto.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ConfirmResto.Size = New System.Drawing.Size(329, 17)
		Me.ConfirmResto.TabIndex = 29
		Me.ConfirmResto.Text = "Confirmer la restauration des bases d'teltarex"
		Me.ConfirmResto.UseVisualStyleBackColor = False
		'
		'restaure
		'
		Me.restaure.BackColor = System.Drawing.SystemColors.Control
		Me.restaure.Cursor = System.Windows.Forms.Cursors.Default
		Me.restaure.ForeColor = System.Drawing.SystemColors.ControlText
		Me.restaure.Location = New System.Drawing.Point(42, 384)
		Me.restaure.Name = "restaure"
		Me.restaure.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.restaure.Size = New System.Drawing.Size(292, 28)
		Me.restaure.TabIndex = 14
		Me.restaure.Text = "Restauration des données"
		Me.restaure.UseVisualStyleBackColor = False
		'
		'_srestore_6
		'
		Me._srestore_6.BackColor = System.Drawing.SystemColors.Control
		Me._srestore_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._srestore_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.srestore.SetIndex(Me._srestore_6, CType(6, Short))
		Me._srestore_6.Location = New System.Drawing.Point(17, 235)
		Me._srestore_6.Name = "_srestore_6"
		Me._srestore_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._srestore_6.Size = New System.Drawing.Size(339, 22)
		Me._srestore_6.TabIndex = 21
		Me._srestore_6.TabStop = True
		Me._srestore_6.Text = "SSOption1"
		Me._srestore_6.UseVisualStyleBackColor = False
		Me._srestore_6.Visible = False
		'
		'_srestore_5
		'
		Me._srestore_5.BackColor = System.Drawing.SystemColors.Control
		Me._srestore_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._srestore_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.srestore.SetIndex(Me._srestore_5, CType(5, Short))
		Me._srestore_5.Location = New System.Drawing.Point(17, 202)
		Me._srestore_5.Name = "_srestore_5"
		Me._srestore_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._srestore_5.Size = New System.Drawing.Size(347, 22)
		Me._srestore_5.TabIndex = 20
		Me._srestore_5.TabStop = True
		Me._srestore_5.Text = "SSOption1"
		Me._srestore_5.UseVisualStyleBackColor = False
		Me._srestore_5.Visible = False
		'
		'_srestore_4
		'
		Me._srestore_4.BackColor = System.Drawing.SystemColors.Control
		Me._srestore_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._srestore_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.srestore.SetIndex(Me._srestore_4, CType(4, Short))
		Me._srestore_4.Location = New System.Drawing.Point(17, 168)
		Me._srestore_4.Name = "_srestore_4"
		Me._srestore_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._srestore_4.Size = New System.Drawing.Size(347, 22)
		Me._srestore_4.TabIndex = 19
		Me._srestore_4.TabStop = True
		Me._srestore_4.Text = "SSOption1"
		Me._srestore_4.UseVisualStyleBackColor = False
		Me._srestore_4.Visible = False
		'
		'_srestore_3
		'
		Me._srestore_3.BackColor = System.Drawing.SystemColors.Control
		Me._srestore_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._srestore_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.srestore.SetIndex(Me._srestore_3, CType(3, Short))
		Me._srestore_3.Location = New System.Drawing.Point(17, 137)
		Me._srestore_3.Name = "_srestore_3"
		Me._srestore_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._srestore_3.Size = New System.Drawing.Size(347, 22)
		Me._srestore_3.TabIndex = 18
		Me._srestore_3.TabStop = True
		Me._srestore_3.Text = "SSOption1"
		Me._srestore_3.UseVisualStyleBackColor = False
		Me._srestore_3.Visible = False
		'
		'_srestore_2
		'
		Me._srestore_2.BackColor = System.Drawing.SystemColors.Control
		Me._srestore_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._srestore_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.srestore.SetIndex(Me._srestore_2, CType(2, Short))
		Me._srestore_2.Location = New System.Drawing.Point(17, 102)
		Me._srestore_2.Name = "_srestore_2"
		Me._srestore_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._srestore_2.Size = New System.Drawing.Size(347, 22)
		Me._srestore_2.TabIndex = 17
		Me._srestore_2.TabStop = True
		Me._srestore_2.Text = "SSOption1"
		Me._srestore_2.UseVisualStyleBackColor = False
		Me._srestore_2.Visible = False
		'
		'_srestore_1
		'
		Me._srestore_1.BackColor = System.Drawing.SystemColors.Control
		Me._srestore_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._srestore_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.srestore.SetIndex(Me._srestore_1, CType(1, Short))
		Me._srestore_1.Location = New System.Drawing.Point(17, 68)
		Me._srestore_1.Name = "_srestore_1"
		Me._srestore_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._srestore_1.Size = New System.Drawing.Size(347, 22)
		Me._srestore_1.TabIndex = 16
		Me._srestore_1.TabStop = True
		Me._srestore_1.Text = "SSOption1"
		Me._srestore_1.UseVisualStyleBackColor = False
		Me._srestore_1.Visible = False
		'
		'_srestore_0
		'
		Me._srestore_0.BackColor = System.Drawing.SystemColors.Control
		Me._srestore_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._srestore_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.srestore.SetIndex(Me._srestore_0, CType(0, Short))
		Me._srestore_0.Location = New System.Drawing.Point(17, 35)
		Me._srestore_0.Name = "_srestore_0"
		Me._srestore_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._srestore_0.Size = New System.Drawing.Size(347, 13)
		Me._srestore_0.TabIndex = 15
		Me._srestore_0.TabStop = True
		Me._srestore_0.Text = "SSOption1"
		Me._srestore_0.UseVisualStyleBackColor = False
		Me._srestore_0.Visible = False
		'
		'enregistre
		'
		Me.enregistre.BackColor = System.Drawing.SystemColors.Control
		Me.enregistre.Cursor = System.Windows.Forms.Cursors.Default
		Me.enregistre.Enabled = False
		Me.enregistre.ForeColor = System.Drawing.SystemColors.ControlText
		Me.enregistre.Location = New System.Drawing.Point(263, 444)
		Me.enregistre.Name = "enregistre"
		Me.enregistre.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.enregistre.Size = New System.Drawing.Size(113, 28)
		Me.enregistre.TabIndex = 3
		Me.enregistre.UseVisualStyleBackColor = False
		'
		'retour
		'
		Me.retour.BackColor = System.Drawing.SystemColors.Control
		Me.retour.Cursor = System.Windows.Forms.Cursors.Default
		Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
		Me.retour.Location = New System.Drawing.Point(643, 444)
		Me.retour.Name = "retour"
		Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.retour.Size = New System.Drawing.Size(113, 28)
		Me.retour.TabIndex = 6
		Me.retour.Text = "Retour"
		Me.retour.UseVisualStyleBackColor = False
		'
		'imprime
		'
		Me.imprime.BackColor = System.Drawing.SystemColors.Control
		Me.imprime.Cursor = System.Windows.Forms.Cursors.Default
		Me.imprime.Enabled = False
		Me.imprime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.imprime.Location = New System.Drawing.Point(517, 444)
		Me.imprime.Name = "imprime"
		Me.imprime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.imprime.Size = New System.Drawing.Size(113, 28)
		Me.imprime.TabIndex = 5
		Me.imprime.UseVisualStyleBackColor = False
		'
		'annule
		'
		Me.annule.BackColor = System.Drawing.SystemColors.Control
		Me.annule.Cursor = System.Windows.Forms.Cursors.Default
		Me.annule.Enabled = False
		Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
		Me.annule.Location = New System.Drawing.Point(10, 444)
		Me.annule.Name = "annule"
		Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.annule.Size = New System.Drawing.Size(113, 28)
		Me.annule.TabIndex = 0
		Me.annule.UseVisualStyleBackColor = False
		'
		'nouveau
		'
		Me.nouveau.BackColor = System.Drawing.SystemColors.Control
		Me.nouveau.Cursor = System.Windows.Forms.Cursors.Default
		Me.nouveau.Enabled = False
		Me.nouveau.ForeColor = System.Drawing.SystemColors.ControlText
		Me.nouveau.Location = New System.Drawing.Point(137, 444)
		Me.nouveau.Name = "nouveau"
		Me.nouveau.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.nouveau.Size = New System.Drawing.Size(113, 28)
		Me.nouveau.TabIndex = 2
		Me.nouveau.UseVisualStyleBackColor = False
		'
		'efface
		'
		Me.efface.BackColor = System.Drawing.SystemColors.Control
		Me.efface.Cursor = System.Windows.Forms.Cursors.Default
		Me.efface.Enabled = False
		Me.efface.ForeColor = System.Drawing.SystemColors.ControlText
		Me.efface.Location = New System.Drawing.Point(390, 444)
		Me.efface.Name = "efface"
		Me.efface.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.efface.Size = New System.Drawing.Size(113, 28)
		Me.efface.TabIndex = 4
		Me.efface.UseVisualStyleBackColor = False
		'
		'frmsauve
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(792, 566)
		Me.ControlBox = False
		Me.Controls.Add(Me.lmessage)
		Me.Controls.Add(Me.tout)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(-8, 82)
		Me.Name = "frmsauve"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "Sauvegarde des données inscrites dans Teltarex"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.lmessage.ResumeLayout(False)
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tout.ResumeLayout(False)
		Me.tout.PerformLayout()
		CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
		Me.SSFrame1.ResumeLayout(False)
		Me.SSFrame2.ResumeLayout(False)
		CType(Me.srestore, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.ssauve, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
