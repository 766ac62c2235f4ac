<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmappareil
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
    Public WithEvents tnummax As System.Windows.Forms.TextBox
	Public WithEvents tnumordre As System.Windows.Forms.TextBox
	Public WithEvents tzone As System.Windows.Forms.TextBox
	Public WithEvents tpuissance As System.Windows.Forms.TextBox
	Public WithEvents tmode As System.Windows.Forms.TextBox
	Public WithEvents cdiscipline As System.Windows.Forms.ComboBox
	Public WithEvents tdate As System.Windows.Forms.TextBox
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents frdetails As System.Windows.Forms.GroupBox
	Public WithEvents cappareil As System.Windows.Forms.ComboBox
	Public WithEvents Retour As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmappareil))
Me.components = New System.ComponentModel.Container()
Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
Me.frdetails = New System.Windows.Forms.GroupBox
Me.tnummax = New System.Windows.Forms.TextBox
Me.tnumordre = New System.Windows.Forms.TextBox
Me.tzone = New System.Windows.Forms.TextBox
Me.tpuissance = New System.Windows.Forms.TextBox
Me.tmode = New System.Windows.Forms.TextBox
Me.cdiscipline = New System.Windows.Forms.ComboBox
Me.tdate = New System.Windows.Forms.TextBox
Me.Label8 = New System.Windows.Forms.Label
Me.Label7 = New System.Windows.Forms.Label
Me.Label6 = New System.Windows.Forms.Label
Me.Label5 = New System.Windows.Forms.Label
Me.Label4 = New System.Windows.Forms.Label
Me.Label3 = New System.Windows.Forms.Label
Me.Label2 = New System.Windows.Forms.Label
Me.cappareil = New System.Windows.Forms.ComboBox
Me.Retour = New System.Windows.Forms.Button
Me.Label1 = New System.Windows.Forms.Label
Me.frdetails.SuspendLayout()
Me.SuspendLayout()
Me.ToolTip1.Active = True
Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
Me.Text = "Numéro d'agrément des appareils ionisants"
Me.ClientSize = New System.Drawing.Size(585, 255)
Me.Location = New System.Drawing.Point(4, 228)
Me.ControlBox = 0
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.SystemColors.Control
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
Me.Enabled = True
Me.KeyPreview = 0
Me.MaximizeBox = 1
Me.MinimizeBox = 1
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ShowInTaskbar = 1
Me.HelpButton = 0
Me.WindowState = System.Windows.Forms.FormWindowState.Normal
Me.Name = "frmappareil"
Me.frdetails.Text = "Détails de l'appareil"
Me.frdetails.Enabled = 0
Me.frdetails.ForeColor = System.Drawing.Color.FromARGB(192, 0, 0)
Me.frdetails.Size = New System.Drawing.Size(553, 153)
Me.frdetails.Location = New System.Drawing.Point(16, 48)
Me.frdetails.TabIndex = 3
Me.frdetails.BackColor = System.Drawing.SystemColors.Control
Me.frdetails.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.frdetails.Visible = True
Me.frdetails.Padding = New System.Windows.Forms.Padding(0)
Me.frdetails.Name = "frdetails"
Me.tnummax.AutoSize = False
Me.tnummax.Size = New System.Drawing.Size(33, 19)
Me.tnummax.Location = New System.Drawing.Point(416, 128)
Me.tnummax.TabIndex = 16
Me.tnummax.AcceptsReturn = True
Me.tnummax.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
Me.tnummax.BackColor = System.Drawing.SystemColors.Window
Me.tnummax.CausesValidation = True
Me.tnummax.Enabled = True
Me.tnummax.ForeColor = System.Drawing.SystemColors.WindowText
Me.tnummax.HideSelection = True
Me.tnummax.ReadOnly = 0
Me.tnummax.Maxlength = 0
Me.tnummax.Cursor = System.Windows.Forms.Cursors.IBeam
Me.tnummax.MultiLine = 0
Me.tnummax.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.tnummax.ScrollBars = System.Windows.Forms.ScrollBars.None
Me.tnummax.TabStop = True
Me.tnummax.Visible = True
Me.tnummax.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.tnummax.Name = "tnummax"
Me.tnumordre.AutoSize = False
Me.tnumordre.Size = New System.Drawing.Size(33, 19)
Me.tnumordre.Location = New System.Drawing.Point(416, 104)
Me.tnumordre.TabIndex = 15
Me.tnumordre.AcceptsReturn = True
Me.tnumordre.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
Me.tnumordre.BackColor = System.Drawing.SystemColors.Window
Me.tnumordre.CausesValidation = True
Me.tnumordre.Enabled = True
Me.tnumordre.ForeColor = System.Drawing.SystemColors.WindowText
Me.tnumordre.HideSelection = True
Me.tnumordre.ReadOnly = 0
Me.tnumordre.Maxlength = 0
Me.tnumordre.Cursor = System.Windows.Forms.Cursors.IBeam
Me.tnumordre.MultiLine = 0
Me.tnumordre.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.tnumordre.ScrollBars = System.Windows.Forms.ScrollBars.None
Me.tnumordre.TabStop = True
Me.tnumordre.Visible = True
Me.tnumordre.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.tnumordre.Name = "tnumordre"
Me.tzone.AutoSize = False
Me.tzone.Size = New System.Drawing.Size(121, 19)
Me.tzone.Location = New System.Drawing.Point(416, 64)
Me.tzone.TabIndex = 13
Me.tzone.AcceptsReturn = True
Me.tzone.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
Me.tzone.BackColor = System.Drawing.SystemColors.Window
Me.tzone.CausesValidation = True
Me.tzone.Enabled = True
Me.tzone.ForeColor = System.Drawing.SystemColors.WindowText
Me.tzone.HideSelection = True
Me.tzone.ReadOnly = 0
Me.tzone.Maxlength = 0
Me.tzone.Cursor = System.Windows.Forms.Cursors.IBeam
Me.tzone.MultiLine = 0
Me.tzone.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.tzone.ScrollBars = System.Windows.Forms.ScrollBars.None
Me.tzone.TabStop = True
Me.tzone.Visible = True
Me.tzone.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.tzone.Name = "tzone"
Me.tpuissance.AutoSize = False
Me.tpuissance.Size = New System.Drawing.Size(129, 19)
Me.tpuissance.Location = New System.Drawing.Point(136, 64)
Me.tpuissance.TabIndex = 11
Me.tpuissance.AcceptsReturn = True
Me.tpuissance.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
Me.tpuissance.BackColor = System.Drawing.SystemColors.Window
Me.tpuissance.CausesValidation = True
Me.tpuissance.Enabled = True
Me.tpuissance.ForeColor = System.Drawing.SystemColors.WindowText
Me.tpuissance.HideSelection = True
Me.tpuissance.ReadOnly = 0
Me.tpuissance.Maxlength = 0
Me.tpuissance.Cursor = System.Windows.Forms.Cursors.IBeam
Me.tpuissance.MultiLine = 0
Me.tpuissance.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.tpuissance.ScrollBars = System.Windows.Forms.ScrollBars.None
Me.tpuissance.TabStop = True
Me.tpuissance.Visible = True
Me.tpuissance.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.tpuissance.Name = "tpuissance"
Me.tmode.AutoSize = False
Me.tmode.Enabled = False
Me.tmode.Size = New System.Drawing.Size(33, 19)
Me.tmode.Location = New System.Drawing.Point(136, 104)
Me.tmode.TabIndex = 9
Me.tmode.AcceptsReturn = True
Me.tmode.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
Me.tmode.BackColor = System.Drawing.SystemColors.Window
Me.tmode.CausesValidation = True
Me.tmode.ForeColor = System.Drawing.SystemColors.WindowText
Me.tmode.HideSelection = True
Me.tmode.ReadOnly = 0
Me.tmode.Maxlength = 0
Me.tmode.Cursor = System.Windows.Forms.Cursors.IBeam
Me.tmode.MultiLine = 0
Me.tmode.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.tmode.ScrollBars = System.Windows.Forms.ScrollBars.None
Me.tmode.TabStop = True
Me.tmode.Visible = True
Me.tmode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.tmode.Name = "tmode"
Me.cdiscipline.Size = New System.Drawing.Size(121, 21)
Me.cdiscipline.Location = New System.Drawing.Point(416, 32)
Me.cdiscipline.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
Me.cdiscipline.TabIndex = 6
Me.cdiscipline.BackColor = System.Drawing.SystemColors.Window
Me.cdiscipline.CausesValidation = True
Me.cdiscipline.Enabled = True
Me.cdiscipline.ForeColor = System.Drawing.SystemColors.WindowText
Me.cdiscipline.IntegralHeight = True
Me.cdiscipline.Cursor = System.Windows.Forms.Cursors.Default
Me.cdiscipline.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cdiscipline.Sorted = False
Me.cdiscipline.TabStop = True
Me.cdiscipline.Visible = True
Me.cdiscipline.Name = "cdiscipline"
Me.tdate.AutoSize = False
Me.tdate.Size = New System.Drawing.Size(103, 19)
Me.tdate.Location = New System.Drawing.Point(136, 32)
Me.tdate.TabIndex = 4
Me.tdate.AcceptsReturn = True
Me.tdate.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
Me.tdate.BackColor = System.Drawing.SystemColors.Window
Me.tdate.CausesValidation = True
Me.tdate.Enabled = True
Me.tdate.ForeColor = System.Drawing.SystemColors.WindowText
Me.tdate.HideSelection = True
Me.tdate.ReadOnly = 0
Me.tdate.Maxlength = 0
Me.tdate.Cursor = System.Windows.Forms.Cursors.IBeam
Me.tdate.MultiLine = 0
Me.tdate.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.tdate.ScrollBars = System.Windows.Forms.ScrollBars.None
Me.tdate.TabStop = True
Me.tdate.Visible = True
Me.tdate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.tdate.Name = "tdate"
Me.Label8.Text = "Nombre max d'examen"
Me.Label8.Size = New System.Drawing.Size(113, 17)
Me.Label8.Location = New System.Drawing.Point(280, 128)
Me.Label8.TabIndex = 17
Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label8.BackColor = System.Drawing.SystemColors.Control
Me.Label8.Enabled = True
Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label8.UseMnemonic = True
Me.Label8.Visible = True
Me.Label8.AutoSize = False
Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label8.Name = "Label8"
Me.Label7.Text = "N°ordre de l'examen"
Me.Label7.Size = New System.Drawing.Size(97, 17)
Me.Label7.Location = New System.Drawing.Point(280, 104)
Me.Label7.TabIndex = 14
Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label7.BackColor = System.Drawing.SystemColors.Control
Me.Label7.Enabled = True
Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label7.UseMnemonic = True
Me.Label7.Visible = True
Me.Label7.AutoSize = False
Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label7.Name = "Label7"
Me.Label6.Text = "Zone d'implantation"
Me.Label6.Size = New System.Drawing.Size(97, 17)
Me.Label6.Location = New System.Drawing.Point(280, 64)
Me.Label6.TabIndex = 12
Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label6.BackColor = System.Drawing.SystemColors.Control
Me.Label6.Enabled = True
Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label6.UseMnemonic = True
Me.Label6.Visible = True
Me.Label6.AutoSize = False
Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label6.Name = "Label6"
Me.Label5.Text = "Puissance"
Me.Label5.Size = New System.Drawing.Size(57, 17)
Me.Label5.Location = New System.Drawing.Point(32, 64)
Me.Label5.TabIndex = 10
Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label5.BackColor = System.Drawing.SystemColors.Control
Me.Label5.Enabled = True
Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label5.UseMnemonic = True
Me.Label5.Visible = True
Me.Label5.AutoSize = False
Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label5.Name = "Label5"
Me.Label4.Text = "Mode de traitement"
Me.Label4.Size = New System.Drawing.Size(105, 17)
Me.Label4.Location = New System.Drawing.Point(32, 104)
Me.Label4.TabIndex = 8
Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label4.BackColor = System.Drawing.SystemColors.Control
Me.Label4.Enabled = True
Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label4.UseMnemonic = True
Me.Label4.Visible = True
Me.Label4.AutoSize = False
Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label4.Name = "Label4"
Me.Label3.Text = "Discipline de prestation"
Me.Label3.Size = New System.Drawing.Size(113, 17)
Me.Label3.Location = New System.Drawing.Point(280, 32)
Me.Label3.TabIndex = 7
Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label3.BackColor = System.Drawing.SystemColors.Control
Me.Label3.Enabled = True
Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label3.UseMnemonic = True
Me.Label3.Visible = True
Me.Label3.AutoSize = False
Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label3.Name = "Label3"
Me.Label2.Text = "Date d'installation"
Me.Label2.Size = New System.Drawing.Size(97, 17)
Me.Label2.Location = New System.Drawing.Point(32, 32)
Me.Label2.TabIndex = 5
Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label2.BackColor = System.Drawing.SystemColors.Control
Me.Label2.Enabled = True
Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label2.UseMnemonic = True
Me.Label2.Visible = True
Me.Label2.AutoSize = False
Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label2.Name = "Label2"
Me.cappareil.Size = New System.Drawing.Size(421, 21)
Me.cappareil.Location = New System.Drawing.Point(144, 16)
Me.cappareil.Sorted = True
Me.cappareil.TabIndex = 0
Me.cappareil.Text = ""
Me.cappareil.BackColor = System.Drawing.SystemColors.Window
Me.cappareil.CausesValidation = True
Me.cappareil.Enabled = True
Me.cappareil.ForeColor = System.Drawing.SystemColors.WindowText
Me.cappareil.IntegralHeight = True
Me.cappareil.Cursor = System.Windows.Forms.Cursors.Default
Me.cappareil.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cappareil.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
Me.cappareil.TabStop = True
Me.cappareil.Visible = True
Me.cappareil.Name = "cappareil"
Me.Retour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
Me.Retour.Text = "OK"
Me.Retour.Enabled = False
Me.Retour.Size = New System.Drawing.Size(85, 24)
Me.Retour.Location = New System.Drawing.Point(240, 216)
Me.Retour.TabIndex = 1
Me.Retour.BackColor = System.Drawing.SystemColors.Control
Me.Retour.CausesValidation = True
Me.Retour.ForeColor = System.Drawing.SystemColors.ControlText
Me.Retour.Cursor = System.Windows.Forms.Cursors.Default
Me.Retour.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Retour.TabStop = True
Me.Retour.Name = "Retour"
Me.Label1.Text = "Numéro d'agrément"
Me.Label1.Size = New System.Drawing.Size(113, 17)
Me.Label1.Location = New System.Drawing.Point(24, 17)
Me.Label1.TabIndex = 2
Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label1.BackColor = System.Drawing.SystemColors.Control
Me.Label1.Enabled = True
Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label1.UseMnemonic = True
Me.Label1.Visible = True
Me.Label1.AutoSize = False
Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label1.Name = "Label1"
Me.Controls.Add(frdetails)
Me.Controls.Add(cappareil)
Me.Controls.Add(Retour)
Me.Controls.Add(Label1)
Me.frdetails.Controls.Add(tnummax)
Me.frdetails.Controls.Add(tnumordre)
Me.frdetails.Controls.Add(tzone)
Me.frdetails.Controls.Add(tpuissance)
Me.frdetails.Controls.Add(tmode)
Me.frdetails.Controls.Add(cdiscipline)
Me.frdetails.Controls.Add(tdate)
Me.frdetails.Controls.Add(Label8)
Me.frdetails.Controls.Add(Label7)
Me.frdetails.Controls.Add(Label6)
Me.frdetails.Controls.Add(Label5)
Me.frdetails.Controls.Add(Label4)
Me.frdetails.Controls.Add(Label3)
Me.frdetails.Controls.Add(Label2)
Me.frdetails.ResumeLayout(False)
Me.ResumeLayout(False)
Me.PerformLayout()
End Sub
#End Region
End Class
