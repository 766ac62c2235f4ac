<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmrmo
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
	Public WithEvents inter2 As System.Windows.Forms.TextBox
	Public WithEvents inter1 As System.Windows.Forms.TextBox
	Public WithEvents physio As System.Windows.Forms.ComboBox
	Public WithEvents t_age2 As System.Windows.Forms.TextBox
	Public WithEvents t_age1 As System.Windows.Forms.TextBox
	Public WithEvents t_test As System.Windows.Forms.TextBox
	Public WithEvents t_sexe As System.Windows.Forms.TextBox
	Public WithEvents cnom As System.Windows.Forms.ComboBox
	Public WithEvents text_Renamed As System.Windows.Forms.TextBox
	Public WithEvents Frame3D1 As System.Windows.Forms.GroupBox
	Public WithEvents enregistre_frm As System.Windows.Forms.Button
	Public WithEvents ok As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
		<System.Diagnostics.DebuggerStepThrough()>
		Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmrmo))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.inter2 = New System.Windows.Forms.TextBox()
		Me.inter1 = New System.Windows.Forms.TextBox()
		Me.physio = New System.Windows.Forms.ComboBox()
		Me.t_age2 = New System.Windows.Forms.TextBox()
		Me.t_age1 = New System.Windows.Forms.TextBox()
		Me.t_test = New System.Windows.Forms.TextBox()
		Me.t_sexe = New System.Windows.Forms.TextBox()
		Me.Frame3D1 = New System.Windows.Forms.GroupBox()
		Me.cnom = New System.Windows.Forms.ComboBox()
		Me.text_Renamed = New System.Windows.Forms.TextBox()
		Me.enregistre_frm = New System.Windows.Forms.Button()
		Me.ok = New System.Windows.Forms.Button()
		Me.Frame3D1.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "IAM.  -  interdits  -  terrains à risques"
		Me.ClientSize = New System.Drawing.Size(762, 472)
		Me.Location = New System.Drawing.Point(7, 14)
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
		Me.Name = "frmrmo"
		Me.inter2.AutoSize = False
		Me.inter2.Size = New System.Drawing.Size(103, 23)
		Me.inter2.Location = New System.Drawing.Point(638, 464)
		Me.inter2.TabIndex = 11
		Me.inter2.Visible = False
		Me.inter2.AcceptsReturn = True
		Me.inter2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.inter2.BackColor = System.Drawing.SystemColors.Window
		Me.inter2.CausesValidation = True
		Me.inter2.Enabled = True
		Me.inter2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.inter2.HideSelection = True
		Me.inter2.ReadOnly = False
		Me.inter2.Maxlength = 0
		Me.inter2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.inter2.MultiLine = False
		Me.inter2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.inter2.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.inter2.TabStop = True
		Me.inter2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.inter2.Name = "inter2"
		Me.inter1.AutoSize = False
		Me.inter1.Size = New System.Drawing.Size(733, 23)
		Me.inter1.Location = New System.Drawing.Point(8, 462)
		Me.inter1.TabIndex = 10
		Me.inter1.Visible = False
		Me.inter1.AcceptsReturn = True
		Me.inter1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.inter1.BackColor = System.Drawing.SystemColors.Window
		Me.inter1.CausesValidation = True
		Me.inter1.Enabled = True
		Me.inter1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.inter1.HideSelection = True
		Me.inter1.ReadOnly = False
		Me.inter1.Maxlength = 0
		Me.inter1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.inter1.MultiLine = False
		Me.inter1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.inter1.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.inter1.TabStop = True
		Me.inter1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.inter1.Name = "inter1"
		Me.physio.Size = New System.Drawing.Size(189, 21)
		Me.physio.Location = New System.Drawing.Point(8, 438)
		Me.physio.TabIndex = 9
		Me.physio.Text = ""
		Me.physio.Visible = False
		Me.physio.BackColor = System.Drawing.SystemColors.Window
		Me.physio.CausesValidation = True
		Me.physio.Enabled = True
		Me.physio.ForeColor = System.Drawing.SystemColors.WindowText
		Me.physio.IntegralHeight = True
		Me.physio.Cursor = System.Windows.Forms.Cursors.Default
		Me.physio.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.physio.Sorted = False
		Me.physio.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
		Me.physio.TabStop = True
		Me.physio.Name = "physio"
		Me.t_age2.AutoSize = False
		Me.t_age2.Size = New System.Drawing.Size(47, 23)
		Me.t_age2.Location = New System.Drawing.Point(694, 436)
		Me.t_age2.TabIndex = 8
		Me.t_age2.Text = "t_age2"
		Me.t_age2.Visible = False
		Me.t_age2.AcceptsReturn = True
		Me.t_age2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.t_age2.BackColor = System.Drawing.SystemColors.Window
		Me.t_age2.CausesValidation = True
		Me.t_age2.Enabled = True
		Me.t_age2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.t_age2.HideSelection = True
		Me.t_age2.ReadOnly = False
		Me.t_age2.Maxlength = 0
		Me.t_age2.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.t_age2.MultiLine = False
		Me.t_age2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.t_age2.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.t_age2.TabStop = True
		Me.t_age2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.t_age2.Name = "t_age2"
		Me.t_age1.AutoSize = False
		Me.t_age1.Size = New System.Drawing.Size(47, 23)
		Me.t_age1.Location = New System.Drawing.Point(644, 436)
		Me.t_age1.TabIndex = 7
		Me.t_age1.Text = "t_age1"
		Me.t_age1.Visible = False
		Me.t_age1.AcceptsReturn = True
		Me.t_age1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.t_age1.BackColor = System.Drawing.SystemColors.Window
		Me.t_age1.CausesValidation = True
		Me.t_age1.Enabled = True
		Me.t_age1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.t_age1.HideSelection = True
		Me.t_age1.ReadOnly = False
		Me.t_age1.Maxlength = 0
		Me.t_age1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.t_age1.MultiLine = False
		Me.t_age1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.t_age1.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.t_age1.TabStop = True
		Me.t_age1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.t_age1.Name = "t_age1"
		Me.t_test.AutoSize = False
		Me.t_test.Size = New System.Drawing.Size(47, 23)
		Me.t_test.Location = New System.Drawing.Point(592, 436)
		Me.t_test.TabIndex = 6
		Me.t_test.Text = "Text1"
		Me.t_test.Visible = False
		Me.t_test.AcceptsReturn = True
		Me.t_test.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.t_test.BackColor = System.Drawing.SystemColors.Window
		Me.t_test.CausesValidation = True
		Me.t_test.Enabled = True
		Me.t_test.ForeColor = System.Drawing.SystemColors.WindowText
		Me.t_test.HideSelection = True
		Me.t_test.ReadOnly = False
		Me.t_test.Maxlength = 0
		Me.t_test.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.t_test.MultiLine = False
		Me.t_test.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.t_test.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.t_test.TabStop = True
		Me.t_test.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.t_test.Name = "t_test"
		Me.t_sexe.AutoSize = False
		Me.t_sexe.Size = New System.Drawing.Size(45, 23)
		Me.t_sexe.Location = New System.Drawing.Point(478, 438)
		Me.t_sexe.TabIndex = 5
		Me.t_sexe.Text = "Text1"
		Me.t_sexe.Visible = False
		Me.t_sexe.AcceptsReturn = True
		Me.t_sexe.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.t_sexe.BackColor = System.Drawing.SystemColors.Window
		Me.t_sexe.CausesValidation = True
		Me.t_sexe.Enabled = True
		Me.t_sexe.ForeColor = System.Drawing.SystemColors.WindowText
		Me.t_sexe.HideSelection = True
		Me.t_sexe.ReadOnly = False
		Me.t_sexe.Maxlength = 0
		Me.t_sexe.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.t_sexe.MultiLine = False
		Me.t_sexe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.t_sexe.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.t_sexe.TabStop = True
		Me.t_sexe.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.t_sexe.Name = "t_sexe"
		Me.Frame3D1.Text = ""
		Me.Frame3D1.Size = New System.Drawing.Size(733, 425)
		Me.Frame3D1.Location = New System.Drawing.Point(8, 8)
		Me.Frame3D1.TabIndex = 2
		Me.Frame3D1.Name = "Frame3D1"
		Me.cnom.Size = New System.Drawing.Size(707, 21)
		Me.cnom.Location = New System.Drawing.Point(12, 22)
		Me.cnom.TabIndex = 3
		Me.cnom.BackColor = System.Drawing.SystemColors.Window
		Me.cnom.CausesValidation = True
		Me.cnom.Enabled = True
		Me.cnom.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cnom.IntegralHeight = True
		Me.cnom.Cursor = System.Windows.Forms.Cursors.Default
		Me.cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cnom.Sorted = False
		Me.cnom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
		Me.cnom.TabStop = True
		Me.cnom.Visible = True
		Me.cnom.Name = "cnom"
		Me.text_Renamed.AutoSize = False
		Me.text_Renamed.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.text_Renamed.Size = New System.Drawing.Size(709, 363)
		Me.text_Renamed.Location = New System.Drawing.Point(14, 52)
		Me.text_Renamed.ReadOnly = True
		Me.text_Renamed.MultiLine = True
		Me.text_Renamed.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.text_Renamed.TabIndex = 1
		Me.text_Renamed.Text = "Text1"
		Me.text_Renamed.AcceptsReturn = True
		Me.text_Renamed.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.text_Renamed.BackColor = System.Drawing.SystemColors.Window
		Me.text_Renamed.CausesValidation = True
		Me.text_Renamed.Enabled = True
		Me.text_Renamed.ForeColor = System.Drawing.SystemColors.WindowText
		Me.text_Renamed.HideSelection = True
		Me.text_Renamed.Maxlength = 0
		Me.text_Renamed.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.text_Renamed.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.text_Renamed.TabStop = True
		Me.text_Renamed.Visible = True
		Me.text_Renamed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.text_Renamed.Name = "text_Renamed"
		Me.enregistre_frm.Text = "Enregistrer"
		Me.enregistre_frm.Size = New System.Drawing.Size(95, 24)
		Me.enregistre_frm.Location = New System.Drawing.Point(208, 440)
		Me.enregistre_frm.TabIndex = 4
		Me.enregistre_frm.Visible = False
		Me.enregistre_frm.Name = "enregistre_frm"
		Me.ok.Text = "OK"
		Me.ok.Size = New System.Drawing.Size(85, 24)
		Me.ok.Location = New System.Drawing.Point(332, 442)
		Me.ok.TabIndex = 0
		Me.ok.Name = "ok"
		Me.Controls.Add(inter2)
		Me.Controls.Add(inter1)
		Me.Controls.Add(physio)
		Me.Controls.Add(t_age2)
		Me.Controls.Add(t_age1)
		Me.Controls.Add(t_test)
		Me.Controls.Add(t_sexe)
		Me.Controls.Add(Frame3D1)
		Me.Controls.Add(enregistre_frm)
		Me.Controls.Add(ok)
		Me.Frame3D1.Controls.Add(cnom)
		Me.Frame3D1.Controls.Add(text_Renamed)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 

End Class
