<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmimage_adm
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Cconsult As System.Windows.Forms.ComboBox
    Public WithEvents cmedecin As System.Windows.Forms.ComboBox
    Public WithEvents tdate As System.Windows.Forms.TextBox
    Public WithEvents prescripteur As System.Windows.Forms.ComboBox
    Public WithEvents date_prescrit As System.Windows.Forms.TextBox
    Public WithEvents radio As System.Windows.Forms.ComboBox
    Public WithEvents date_preleve As System.Windows.Forms.TextBox
    Public WithEvents _z_8 As System.Windows.Forms.Label
    Public WithEvents _z_9 As System.Windows.Forms.Label
    Public WithEvents _z_10 As System.Windows.Forms.Label
    Public WithEvents archive As System.Windows.Forms.Label
    Public WithEvents _z_1 As System.Windows.Forms.Label
    Public WithEvents _z_7 As System.Windows.Forms.Label
    Public WithEvents _z_4 As System.Windows.Forms.Label
    Public WithEvents _z_2 As System.Windows.Forms.Label
    Public WithEvents _z_5 As System.Windows.Forms.Label
    Public WithEvents zz As System.Windows.Forms.GroupBox
    Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents annule_frm As System.Windows.Forms.Button
    ' REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    ' Elle peut être modifiée à l'aide du Concepteur Windows Form.
    ' Ne la modifiez pas à l'aide de l'éditeur de code.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmimage_adm))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.zz = New System.Windows.Forms.GroupBox()
        Me.Cconsult = New System.Windows.Forms.ComboBox()
        Me.cmedecin = New System.Windows.Forms.ComboBox()
        Me.tdate = New System.Windows.Forms.TextBox()
        Me.prescripteur = New System.Windows.Forms.ComboBox()
        Me.date_prescrit = New System.Windows.Forms.TextBox()
        Me.radio = New System.Windows.Forms.ComboBox()
        Me.date_preleve = New System.Windows.Forms.TextBox()
        Me._z_8 = New System.Windows.Forms.Label()
        Me._z_9 = New System.Windows.Forms.Label()
        Me._z_10 = New System.Windows.Forms.Label()
        Me.archive = New System.Windows.Forms.Label()
        Me._z_1 = New System.Windows.Forms.Label()
        Me._z_7 = New System.Windows.Forms.Label()
        Me._z_4 = New System.Windows.Forms.Label()
        Me._z_2 = New System.Windows.Forms.Label()
        Me._z_5 = New System.Windows.Forms.Label()
        Me.ok = New System.Windows.Forms.Button()
        Me.annule_frm = New System.Windows.Forms.Button()
        Me.zz.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'zz
        '
        Me.zz.Controls.Add(Me.Cconsult)
        Me.zz.Controls.Add(Me.cmedecin)
        Me.zz.Controls.Add(Me.tdate)
        Me.zz.Controls.Add(Me.prescripteur)
        Me.zz.Controls.Add(Me.date_prescrit)
        Me.zz.Controls.Add(Me.radio)
        Me.zz.Controls.Add(Me.date_preleve)
        Me.zz.Controls.Add(Me._z_8)
        Me.zz.Controls.Add(Me._z_9)
        Me.zz.Controls.Add(Me._z_10)
        Me.zz.Controls.Add(Me.archive)
        Me.zz.Controls.Add(Me._z_1)
        Me.zz.Controls.Add(Me._z_7)
        Me.zz.Controls.Add(Me._z_4)
        Me.zz.Controls.Add(Me._z_2)
        Me.zz.Controls.Add(Me._z_5)
        Me.zz.Location = New System.Drawing.Point(16, 7)
        Me.zz.Name = "zz"
        Me.zz.Size = New System.Drawing.Size(584, 308)
        Me.zz.TabIndex = 7
        Me.zz.Text = ""
        '
        'Cconsult
        '
        Me.Cconsult.BackColor = System.Drawing.SystemColors.Window
        Me.Cconsult.CausesValidation = True
        Me.Cconsult.Enabled = True
        Me.Cconsult.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cconsult.IntegralHeight = True
        Me.Cconsult.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cconsult.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cconsult.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Cconsult.Sorted = False
        Me.Cconsult.TabStop = True
        Me.Cconsult.Visible = True
        Me.Cconsult.Location = New System.Drawing.Point(135, 78)
        Me.Cconsult.Name = "Cconsult"
        Me.Cconsult.Size = New System.Drawing.Size(430, 21)
        Me.Cconsult.TabIndex = 15
        '
        'cmedecin
        '
        Me.cmedecin.BackColor = System.Drawing.SystemColors.Window
        Me.cmedecin.CausesValidation = True
        Me.cmedecin.Enabled = True
        Me.cmedecin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmedecin.IntegralHeight = True
        Me.cmedecin.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmedecin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmedecin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmedecin.Sorted = False
        Me.cmedecin.TabStop = True
        Me.cmedecin.Visible = True
        Me.cmedecin.Location = New System.Drawing.Point(136, 47)
        Me.cmedecin.Name = "cmedecin"
        Me.cmedecin.Size = New System.Drawing.Size(203, 21)
        Me.cmedecin.TabIndex = 14
        '
        'tdate
        '
        Me.tdate.AcceptsReturn = True
        Me.tdate.AutoSize = False
        Me.tdate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.tdate.BackColor = System.Drawing.SystemColors.Window
        Me.tdate.CausesValidation = True
        Me.tdate.Enabled = True
        Me.tdate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tdate.HideSelection = True
        Me.tdate.ReadOnly = False
        Me.tdate.MaxLength = 0
        Me.tdate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tdate.Multiline = False
        Me.tdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tdate.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.tdate.TabStop = True
        Me.tdate.Visible = True
        Me.tdate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tdate.Text = "tdate"
        Me.tdate.Location = New System.Drawing.Point(137, 17)
        Me.tdate.Name = "tdate"
        Me.tdate.Size = New System.Drawing.Size(123, 20)
        Me.tdate.TabIndex = 13
        '
        'prescripteur
        '
        Me.prescripteur.BackColor = System.Drawing.SystemColors.Window
        Me.prescripteur.CausesValidation = True
        Me.prescripteur.Enabled = True
        Me.prescripteur.ForeColor = System.Drawing.SystemColors.WindowText
        Me.prescripteur.IntegralHeight = True
        Me.prescripteur.Cursor = System.Windows.Forms.Cursors.Default
        Me.prescripteur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.prescripteur.Sorted = False
        Me.prescripteur.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.prescripteur.TabStop = True
        Me.prescripteur.Visible = True
        Me.prescripteur.Text = "prescripteur"
        Me.prescripteur.Location = New System.Drawing.Point(134, 175)
        Me.prescripteur.Name = "prescripteur"
        Me.prescripteur.Size = New System.Drawing.Size(160, 21)
        Me.prescripteur.TabIndex = 2
        '
        'date_prescrit
        '
        Me.date_prescrit.AcceptsReturn = True
        Me.date_prescrit.AutoSize = False
        Me.date_prescrit.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.date_prescrit.BackColor = System.Drawing.SystemColors.Window
        Me.date_prescrit.CausesValidation = True
        Me.date_prescrit.Enabled = True
        Me.date_prescrit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.date_prescrit.HideSelection = True
        Me.date_prescrit.ReadOnly = False
        Me.date_prescrit.MaxLength = 0
        Me.date_prescrit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.date_prescrit.Multiline = False
        Me.date_prescrit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.date_prescrit.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.date_prescrit.TabStop = True
        Me.date_prescrit.Visible = True
        Me.date_prescrit.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.date_prescrit.Text = "date_prescrit"
        Me.date_prescrit.Location = New System.Drawing.Point(135, 142)
        Me.date_prescrit.Name = "date_prescrit"
        Me.date_prescrit.Size = New System.Drawing.Size(136, 20)
        Me.date_prescrit.TabIndex = 1
        '
        'radio
        '
        Me.radio.BackColor = System.Drawing.SystemColors.Window
        Me.radio.CausesValidation = True
        Me.radio.Enabled = True
        Me.radio.ForeColor = System.Drawing.SystemColors.WindowText
        Me.radio.IntegralHeight = True
        Me.radio.Cursor = System.Windows.Forms.Cursors.Default
        Me.radio.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.radio.Sorted = False
        Me.radio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        Me.radio.TabStop = True
        Me.radio.Visible = True
        Me.radio.Text = "radio"
        Me.radio.Location = New System.Drawing.Point(134, 252)
        Me.radio.Name = "radio"
        Me.radio.Size = New System.Drawing.Size(160, 21)
        Me.radio.TabIndex = 4
        '
        'date_preleve
        '
        Me.date_preleve.AcceptsReturn = True
        Me.date_preleve.AutoSize = False
        Me.date_preleve.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.date_preleve.BackColor = System.Drawing.SystemColors.Window
        Me.date_preleve.CausesValidation = True
        Me.date_preleve.Enabled = True
        Me.date_preleve.ForeColor = System.Drawing.SystemColors.WindowText
        Me.date_preleve.HideSelection = True
        Me.date_preleve.ReadOnly = False
        Me.date_preleve.MaxLength = 0
        Me.date_preleve.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.date_preleve.Multiline = False
        Me.date_preleve.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.date_preleve.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.date_preleve.TabStop = True
        Me.date_preleve.Visible = True
        Me.date_preleve.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.date_preleve.Text = "date_preleve"
        Me.date_preleve.Location = New System.Drawing.Point(133, 224)
        Me.date_preleve.Name = "date_preleve"
        Me.date_preleve.Size = New System.Drawing.Size(136, 20)
        Me.date_preleve.TabIndex = 3
        '
        '_z_8
        '
        Me._z_8.BackColor = System.Drawing.Color.Transparent
        Me._z_8.Enabled = True
        Me._z_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_8.UseMnemonic = True
        Me._z_8.Visible = True
        Me._z_8.AutoSize = True
        Me._z_8.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_8.Text = "Consultation :"
        Me._z_8.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_8.Location = New System.Drawing.Point(48, 80)
        Me._z_8.Name = "_z_8"
        Me._z_8.Size = New System.Drawing.Size(79, 16)
        Me._z_8.TabIndex = 18
        '
        '_z_9
        '
        Me._z_9.BackColor = System.Drawing.Color.Transparent
        Me._z_9.Enabled = True
        Me._z_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_9.UseMnemonic = True
        Me._z_9.Visible = True
        Me._z_9.AutoSize = True
        Me._z_9.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_9.Text = "Nom du médecin :"
        Me._z_9.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_9.Location = New System.Drawing.Point(20, 48)
        Me._z_9.Name = "_z_9"
        Me._z_9.Size = New System.Drawing.Size(108, 16)
        Me._z_9.TabIndex = 17
        '
        '_z_10
        '
        Me._z_10.BackColor = System.Drawing.Color.Transparent
        Me._z_10.Enabled = True
        Me._z_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_10.UseMnemonic = True
        Me._z_10.Visible = True
        Me._z_10.AutoSize = True
        Me._z_10.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_10.Text = "Date : "
        Me._z_10.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_10.Location = New System.Drawing.Point(93, 19)
        Me._z_10.Name = "_z_10"
        Me._z_10.Size = New System.Drawing.Size(38, 16)
        Me._z_10.TabIndex = 16
        '
        'archive
        '
        Me.archive.BackColor = System.Drawing.Color.White
        Me.archive.Enabled = True
        Me.archive.ForeColor = System.Drawing.SystemColors.ControlText
        Me.archive.Cursor = System.Windows.Forms.Cursors.Default
        Me.archive.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.archive.UseMnemonic = True
        Me.archive.Visible = True
        Me.archive.AutoSize = False
        Me.archive.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.archive.Text = "archive"
        Me.archive.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.archive.Location = New System.Drawing.Point(465, 143)
        Me.archive.Name = "archive"
        Me.archive.Size = New System.Drawing.Size(97, 19)
        Me.archive.TabIndex = 0
        '
        '_z_1
        '
        Me._z_1.BackColor = System.Drawing.Color.Transparent
        Me._z_1.Text = "Prescrit le :"
        Me._z_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_1.Enabled = True
        Me._z_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_1.UseMnemonic = True
        Me._z_1.Visible = True
        Me._z_1.AutoSize = True
        Me._z_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_1.Location = New System.Drawing.Point(62, 144)
        Me._z_1.Name = "_z_1"
        Me._z_1.Size = New System.Drawing.Size(65, 16)
        Me._z_1.TabIndex = 12
        '
        '_z_7
        '
        Me._z_7.BackColor = System.Drawing.Color.Transparent
        Me._z_7.Text = "Archivage maison :"
        Me._z_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_7.Enabled = True
        Me._z_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_7.UseMnemonic = True
        Me._z_7.Visible = True
        Me._z_7.AutoSize = True
        Me._z_7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_7.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_7.Location = New System.Drawing.Point(346, 143)
        Me._z_7.Name = "_z_7"
        Me._z_7.Size = New System.Drawing.Size(114, 16)
        Me._z_7.TabIndex = 11
        '
        '_z_4
        '
        Me._z_4.BackColor = System.Drawing.Color.Transparent
        Me._z_4.Text = "Prescripteur :"
        Me._z_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_4.Enabled = True
        Me._z_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_4.UseMnemonic = True
        Me._z_4.Visible = True
        Me._z_4.AutoSize = True
        Me._z_4.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_4.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_4.Location = New System.Drawing.Point(49, 177)
        Me._z_4.Name = "_z_4"
        Me._z_4.Size = New System.Drawing.Size(78, 16)
        Me._z_4.TabIndex = 10
        '
        '_z_2
        '
        Me._z_2.BackColor = System.Drawing.Color.Transparent
        Me._z_2.Text = "Réalisateur :"
        Me._z_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_2.Enabled = True
        Me._z_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_2.UseMnemonic = True
        Me._z_2.Visible = True
        Me._z_2.AutoSize = True
        Me._z_2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_2.Location = New System.Drawing.Point(49, 254)
        Me._z_2.Name = "_z_2"
        Me._z_2.Size = New System.Drawing.Size(75, 16)
        Me._z_2.TabIndex = 9
        '
        '_z_5
        '
        Me._z_5.BackColor = System.Drawing.Color.Transparent
        Me._z_5.Text = "Exécuté le :"
        Me._z_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_5.Enabled = True
        Me._z_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_5.UseMnemonic = True
        Me._z_5.Visible = True
        Me._z_5.AutoSize = True
        Me._z_5.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._z_5.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._z_5.Location = New System.Drawing.Point(57, 226)
        Me._z_5.Name = "_z_5"
        Me._z_5.Size = New System.Drawing.Size(68, 16)
        Me._z_5.TabIndex = 8
        '
        'ok
        '
        Me.ok.Text = "OK"
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.Location = New System.Drawing.Point(617, 20)
        Me.ok.TabIndex = 6
        Me.ok.Name = "ok"
        '
        'annule_frm
        '
        Me.annule_frm.Text = "Annuler"
        Me.annule_frm.Size = New System.Drawing.Size(85, 24)
        Me.annule_frm.Location = New System.Drawing.Point(617, 57)
        Me.annule_frm.TabIndex = 5
        Me.annule_frm.Name = "annule_frm"
        '
        'frmimage_adm
        '
        Me.Text = "Imagerie - administratif"
        Me.ClientSize = New System.Drawing.Size(709, 331)
        Me.Location = New System.Drawing.Point(17, 322)
        Me.ControlBox = False
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Enabled = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Name = "frmimage_adm"
        Me.Controls.Add(Me.zz)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.annule_frm)
        Me.zz.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
