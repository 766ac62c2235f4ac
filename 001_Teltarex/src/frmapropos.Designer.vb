<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmapropos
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
	Public WithEvents Text3 As System.Windows.Forms.TextBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents LDefinitionEcran As System.Windows.Forms.Label
	Public WithEvents LabOrg As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label_famille As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label_sesam As System.Windows.Forms.Label
	Public WithEvents LOption As System.Windows.Forms.Label
	Public WithEvents lab_version_medi As System.Windows.Forms.Label
	Public WithEvents lab_num_serie As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lab_disque As System.Windows.Forms.Label
	Public WithEvents lab_nom As System.Windows.Forms.Label
	Public WithEvents lab_num_version As System.Windows.Forms.Label
	Public WithEvents lab_version As System.Windows.Forms.Label
	Public WithEvents zz As System.Windows.Forms.GroupBox
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents sysinfo As System.Windows.Forms.Button
    Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents bversionSRT As System.Windows.Forms.Button
	Public WithEvents bversionSTS As System.Windows.Forms.Button
	Public WithEvents BConvention As System.Windows.Forms.Button
	Public WithEvents Texte As System.Windows.Forms.TextBox
	Public WithEvents z As System.Windows.Forms.Label
    Public WithEvents Button1 As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmapropos))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Text3 = New System.Windows.Forms.TextBox()
        Me.Text2 = New System.Windows.Forms.TextBox()
        Me.zz = New System.Windows.Forms.GroupBox()
        Me.LDefinitionEcran = New System.Windows.Forms.Label()
        Me.LabOrg = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label_famille = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label_sesam = New System.Windows.Forms.Label()
        Me.LOption = New System.Windows.Forms.Label()
        Me.lab_version_medi = New System.Windows.Forms.Label()
        Me.lab_num_serie = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lab_disque = New System.Windows.Forms.Label()
        Me.lab_nom = New System.Windows.Forms.Label()
        Me.lab_num_version = New System.Windows.Forms.Label()
        Me.lab_version = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.sysinfo = New System.Windows.Forms.Button()
        Me.ok = New System.Windows.Forms.Button()
        Me.bversionSRT = New System.Windows.Forms.Button()
        Me.bversionSTS = New System.Windows.Forms.Button()
        Me.BConvention = New System.Windows.Forms.Button()
        Me.Texte = New System.Windows.Forms.TextBox()
        Me.z = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.zz.SuspendLayout()
        Me.SuspendLayout()
        '
        'Text3
        '
        Me.Text3.AcceptsReturn = True
        Me.Text3.BackColor = System.Drawing.SystemColors.Control
        Me.Text3.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text3.Location = New System.Drawing.Point(8, 335)
        Me.Text3.MaxLength = 0
        Me.Text3.Multiline = True
        Me.Text3.Name = "Text3"
        Me.Text3.ReadOnly = True
        Me.Text3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text3.Size = New System.Drawing.Size(301, 69)
        Me.Text3.TabIndex = 22
        Me.Text3.Text = resources.GetString("Text3.Text")
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Control
        Me.Text2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Enabled = False
        Me.Text2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text2.Location = New System.Drawing.Point(8, 406)
        Me.Text2.MaxLength = 0
        Me.Text2.Multiline = True
        Me.Text2.Name = "Text2"
        Me.Text2.ReadOnly = True
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(301, 91)
        Me.Text2.TabIndex = 4
        Me.Text2.Text = resources.GetString("Text2.Text")
        '
        'zz
        '
        Me.zz.BackColor = System.Drawing.SystemColors.Control
        Me.zz.Controls.Add(Me.LDefinitionEcran)
        Me.zz.Controls.Add(Me.LabOrg)
        Me.zz.Controls.Add(Me.Label3)
        Me.zz.Controls.Add(Me.Label_famille)
        Me.zz.Controls.Add(Me.Label2)
        Me.zz.Controls.Add(Me.Label_sesam)
        Me.zz.Controls.Add(Me.LOption)
        Me.zz.Controls.Add(Me.lab_version_medi)
        Me.zz.Controls.Add(Me.lab_num_serie)
        Me.zz.Controls.Add(Me.Label1)
        Me.zz.Controls.Add(Me.lab_disque)
        Me.zz.Controls.Add(Me.lab_nom)
        Me.zz.Controls.Add(Me.lab_num_version)
        Me.zz.Controls.Add(Me.lab_version)
        Me.zz.ForeColor = System.Drawing.SystemColors.ControlText
        Me.zz.Location = New System.Drawing.Point(5, 101)
        Me.zz.Name = "zz"
        Me.zz.Padding = New System.Windows.Forms.Padding(0)
        Me.zz.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.zz.Size = New System.Drawing.Size(550, 228)
        Me.zz.TabIndex = 2
        Me.zz.TabStop = False
        '
        'LDefinitionEcran
        '
        Me.LDefinitionEcran.BackColor = System.Drawing.SystemColors.Control
        Me.LDefinitionEcran.Cursor = System.Windows.Forms.Cursors.Default
        Me.LDefinitionEcran.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LDefinitionEcran.Location = New System.Drawing.Point(13, 143)
        Me.LDefinitionEcran.Name = "LDefinitionEcran"
        Me.LDefinitionEcran.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LDefinitionEcran.Size = New System.Drawing.Size(528, 16)
        Me.LDefinitionEcran.TabIndex = 23
        Me.LDefinitionEcran.Text = "Nom5"
        '
        'LabOrg
        '
        Me.LabOrg.BackColor = System.Drawing.SystemColors.Control
        Me.LabOrg.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabOrg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabOrg.Location = New System.Drawing.Point(164, 200)
        Me.LabOrg.Name = "LabOrg"
        Me.LabOrg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabOrg.Size = New System.Drawing.Size(236, 16)
        Me.LabOrg.TabIndex = 21
        Me.LabOrg.Text = "?.???"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(13, 199)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(528, 16)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "Organisme destinataire :"
        '
        'Label_famille
        '
        Me.Label_famille.BackColor = System.Drawing.SystemColors.Control
        Me.Label_famille.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_famille.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label_famille.Location = New System.Drawing.Point(103, 180)
        Me.Label_famille.Name = "Label_famille"
        Me.Label_famille.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_famille.Size = New System.Drawing.Size(201, 16)
        Me.Label_famille.TabIndex = 18
        Me.Label_famille.Text = "Prescripteur"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(13, 181)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(528, 16)
        Me.Label2.TabIndex = 17
        Me.Label2.Text = "Famille de PS :"
        '
        'Label_sesam
        '
        Me.Label_sesam.BackColor = System.Drawing.SystemColors.Control
        Me.Label_sesam.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_sesam.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label_sesam.Location = New System.Drawing.Point(208, 106)
        Me.Label_sesam.Name = "Label_sesam"
        Me.Label_sesam.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label_sesam.Size = New System.Drawing.Size(198, 16)
        Me.Label_sesam.TabIndex = 16
        Me.Label_sesam.Text = "X.XX"
        '
        'LOption
        '
        Me.LOption.BackColor = System.Drawing.SystemColors.Control
        Me.LOption.Cursor = System.Windows.Forms.Cursors.Default
        Me.LOption.ForeColor = System.Drawing.Color.Red
        Me.LOption.Location = New System.Drawing.Point(13, 162)
        Me.LOption.Name = "LOption"
        Me.LOption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LOption.Size = New System.Drawing.Size(528, 16)
        Me.LOption.TabIndex = 15
        Me.LOption.Text = "LOption"
        '
        'lab_version_medi
        '
        Me.lab_version_medi.BackColor = System.Drawing.SystemColors.Control
        Me.lab_version_medi.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_version_medi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lab_version_medi.Location = New System.Drawing.Point(13, 87)
        Me.lab_version_medi.Name = "lab_version_medi"
        Me.lab_version_medi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_version_medi.Size = New System.Drawing.Size(528, 16)
        Me.lab_version_medi.TabIndex = 12
        Me.lab_version_medi.Text = "Nom6"
        '
        'lab_num_serie
        '
        Me.lab_num_serie.BackColor = System.Drawing.SystemColors.Control
        Me.lab_num_serie.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_num_serie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lab_num_serie.Location = New System.Drawing.Point(13, 69)
        Me.lab_num_serie.Name = "lab_num_serie"
        Me.lab_num_serie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_num_serie.Size = New System.Drawing.Size(528, 16)
        Me.lab_num_serie.TabIndex = 11
        Me.lab_num_serie.Text = "Nom5"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(13, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(528, 16)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "Version Sesam Vitale (1.40.5.2) :"
        '
        'lab_disque
        '
        Me.lab_disque.BackColor = System.Drawing.SystemColors.Control
        Me.lab_disque.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_disque.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lab_disque.Location = New System.Drawing.Point(13, 125)
        Me.lab_disque.Name = "lab_disque"
        Me.lab_disque.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_disque.Size = New System.Drawing.Size(528, 16)
        Me.lab_disque.TabIndex = 9
        Me.lab_disque.Text = "Nom4"
        '
        'lab_nom
        '
        Me.lab_nom.BackColor = System.Drawing.SystemColors.Control
        Me.lab_nom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_nom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lab_nom.Location = New System.Drawing.Point(13, 51)
        Me.lab_nom.Name = "lab_nom"
        Me.lab_nom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_nom.Size = New System.Drawing.Size(528, 16)
        Me.lab_nom.TabIndex = 7
        Me.lab_nom.Text = "Nom3"
        '
        'lab_num_version
        '
        Me.lab_num_version.BackColor = System.Drawing.SystemColors.Control
        Me.lab_num_version.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_num_version.ForeColor = System.Drawing.Color.Blue
        Me.lab_num_version.Location = New System.Drawing.Point(13, 32)
        Me.lab_num_version.Name = "lab_num_version"
        Me.lab_num_version.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_num_version.Size = New System.Drawing.Size(528, 16)
        Me.lab_num_version.TabIndex = 6
        Me.lab_num_version.Text = "Nom2"
        '
        'lab_version
        '
        Me.lab_version.BackColor = System.Drawing.SystemColors.Control
        Me.lab_version.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_version.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lab_version.Location = New System.Drawing.Point(13, 13)
        Me.lab_version.Name = "lab_version"
        Me.lab_version.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_version.Size = New System.Drawing.Size(528, 16)
        Me.lab_version.TabIndex = 5
        Me.lab_version.Text = "Nom1"
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Control
        Me.Text1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Enabled = False
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(167, 4)
        Me.Text1.MaxLength = 0
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.ReadOnly = True
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(256, 100)
        Me.Text1.TabIndex = 1
        Me.Text1.Text = "Logiciel de gestion pour cabinet médical" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "développé pour Windows 32 bits et 64 bits" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Copyright 1992 -2024  " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & " " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Licence d'utilisation accordée à :" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'sysinfo
        '
        Me.sysinfo.Location = New System.Drawing.Point(356, 440)
        Me.sysinfo.Name = "sysinfo"
        Me.sysinfo.Size = New System.Drawing.Size(150, 25)
        Me.sysinfo.TabIndex = 8
        Me.sysinfo.Text = "Système"
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(356, 472)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(150, 25)
        Me.ok.TabIndex = 0
        Me.ok.Text = "OK"
        '
        'bversionSRT
        '
        Me.bversionSRT.Location = New System.Drawing.Point(356, 392)
        Me.bversionSRT.Name = "bversionSRT"
        Me.bversionSRT.Size = New System.Drawing.Size(150, 21)
        Me.bversionSRT.TabIndex = 13
        Me.bversionSRT.Text = "Version SRT (CCAM)"
        '
        'bversionSTS
        '
        Me.bversionSTS.Location = New System.Drawing.Point(356, 368)
        Me.bversionSTS.Name = "bversionSTS"
        Me.bversionSTS.Size = New System.Drawing.Size(150, 21)
        Me.bversionSTS.TabIndex = 14
        Me.bversionSTS.Text = "Infos SSV"
        '
        'BConvention
        '
        Me.BConvention.Location = New System.Drawing.Point(356, 416)
        Me.BConvention.Name = "BConvention"
        Me.BConvention.Size = New System.Drawing.Size(150, 21)
        Me.BConvention.TabIndex = 19
        Me.BConvention.Text = "Conventions"
        '
        'Texte
        '
        Me.Texte.AcceptsReturn = True
        Me.Texte.BackColor = System.Drawing.SystemColors.Window
        Me.Texte.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Texte.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Texte.Location = New System.Drawing.Point(4, 63)
        Me.Texte.MaxLength = 0
        Me.Texte.Multiline = True
        Me.Texte.Name = "Texte"
        Me.Texte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Texte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Texte.Size = New System.Drawing.Size(549, 443)
        Me.Texte.TabIndex = 24
        Me.Texte.Visible = False
        '
        'z
        '
        Me.z.AutoSize = True
        Me.z.BackColor = System.Drawing.SystemColors.Control
        Me.z.Cursor = System.Windows.Forms.Cursors.Default
        Me.z.Font = New System.Drawing.Font("Arial", 24.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.z.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.z.Location = New System.Drawing.Point(12, 26)
        Me.z.Name = "z"
        Me.z.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.z.Size = New System.Drawing.Size(134, 36)
        Me.z.TabIndex = 3
        Me.z.Text = "TELTAREX"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(493, 26)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(62, 25)
        Me.Button1.TabIndex = 25
        Me.Button1.Text = "CGU"
        '
        'frmapropos
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(567, 509)
        Me.ControlBox = False
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.Text3)
        Me.Controls.Add(Me.Text2)
        Me.Controls.Add(Me.zz)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.sysinfo)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.bversionSRT)
        Me.Controls.Add(Me.bversionSTS)
        Me.Controls.Add(Me.BConvention)
        Me.Controls.Add(Me.Texte)
        Me.Controls.Add(Me.z)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(141, 117)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmapropos"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "A propos d' Teltarex"
        Me.zz.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
