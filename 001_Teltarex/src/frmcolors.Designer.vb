<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmcolors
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
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents _Picture1_15 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_14 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_13 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_12 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_11 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_10 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_9 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_8 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_7 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_6 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_5 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_4 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_3 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_0 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_2 As System.Windows.Forms.PictureBox
	Public WithEvents _Picture1_1 As System.Windows.Forms.PictureBox
	Public WithEvents Picture1 As Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmcolors))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Command1 = New System.Windows.Forms.Button
		Me._Picture1_15 = New System.Windows.Forms.PictureBox
		Me._Picture1_14 = New System.Windows.Forms.PictureBox
		Me._Picture1_13 = New System.Windows.Forms.PictureBox
		Me._Picture1_12 = New System.Windows.Forms.PictureBox
		Me._Picture1_11 = New System.Windows.Forms.PictureBox
		Me._Picture1_10 = New System.Windows.Forms.PictureBox
		Me._Picture1_9 = New System.Windows.Forms.PictureBox
		Me._Picture1_8 = New System.Windows.Forms.PictureBox
		Me._Picture1_7 = New System.Windows.Forms.PictureBox
		Me._Picture1_6 = New System.Windows.Forms.PictureBox
		Me._Picture1_5 = New System.Windows.Forms.PictureBox
		Me._Picture1_4 = New System.Windows.Forms.PictureBox
		Me._Picture1_3 = New System.Windows.Forms.PictureBox
		Me._Picture1_0 = New System.Windows.Forms.PictureBox
		Me._Picture1_2 = New System.Windows.Forms.PictureBox
		Me._Picture1_1 = New System.Windows.Forms.PictureBox
		Me.Picture1 = New Microsoft.VisualBasic.Compatibility.VB6.PictureBoxArray(components)
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.BackColor = System.Drawing.SystemColors.Window
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Text = "Colors"
		Me.ClientSize = New System.Drawing.Size(79, 198)
		Me.Location = New System.Drawing.Point(232, 194)
		Me.ControlBox = False
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Enabled = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmcolors"
		Me.Command1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Command1.BackColor = System.Drawing.SystemColors.Control
		Me.Command1.Text = "Annuler"
		Me.Command1.Size = New System.Drawing.Size(81, 33)
		Me.Command1.Location = New System.Drawing.Point(0, 168)
		Me.Command1.TabIndex = 16
		Me.Command1.CausesValidation = True
		Me.Command1.Enabled = True
		Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Command1.TabStop = True
		Me.Command1.Name = "Command1"
		Me._Picture1_15.BackColor = System.Drawing.SystemColors.Window
		Me._Picture1_15.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_15.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_15.Location = New System.Drawing.Point(39, 147)
		Me._Picture1_15.TabIndex = 15
		Me._Picture1_15.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_15.CausesValidation = True
		Me._Picture1_15.Enabled = True
		Me._Picture1_15.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_15.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_15.TabStop = True
		Me._Picture1_15.Visible = True
		Me._Picture1_15.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_15.Name = "_Picture1_15"
		Me._Picture1_14.BackColor = System.Drawing.SystemColors.Window
		Me._Picture1_14.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_14.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_14.Location = New System.Drawing.Point(39, 126)
		Me._Picture1_14.TabIndex = 14
		Me._Picture1_14.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_14.CausesValidation = True
		Me._Picture1_14.Enabled = True
		Me._Picture1_14.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_14.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_14.TabStop = True
		Me._Picture1_14.Visible = True
		Me._Picture1_14.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_14.Name = "_Picture1_14"
		Me._Picture1_13.BackColor = System.Drawing.SystemColors.Window
		Me._Picture1_13.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_13.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_13.Location = New System.Drawing.Point(39, 105)
		Me._Picture1_13.TabIndex = 13
		Me._Picture1_13.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_13.CausesValidation = True
		Me._Picture1_13.Enabled = True
		Me._Picture1_13.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_13.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_13.TabStop = True
		Me._Picture1_13.Visible = True
		Me._Picture1_13.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_13.Name = "_Picture1_13"
		Me._Picture1_12.BackColor = System.Drawing.Color.FromArgb(128, 255, 255)
		Me._Picture1_12.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_12.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_12.Location = New System.Drawing.Point(39, 84)
		Me._Picture1_12.TabIndex = 12
		Me._Picture1_12.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_12.CausesValidation = True
		Me._Picture1_12.Enabled = True
		Me._Picture1_12.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_12.TabStop = True
		Me._Picture1_12.Visible = True
		Me._Picture1_12.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_12.Name = "_Picture1_12"
		Me._Picture1_11.BackColor = System.Drawing.SystemColors.Window
		Me._Picture1_11.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_11.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_11.Location = New System.Drawing.Point(39, 63)
		Me._Picture1_11.TabIndex = 11
		Me._Picture1_11.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_11.CausesValidation = True
		Me._Picture1_11.Enabled = True
		Me._Picture1_11.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_11.TabStop = True
		Me._Picture1_11.Visible = True
		Me._Picture1_11.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_11.Name = "_Picture1_11"
		Me._Picture1_10.BackColor = System.Drawing.SystemColors.Window
		Me._Picture1_10.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_10.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_10.Location = New System.Drawing.Point(39, 42)
		Me._Picture1_10.TabIndex = 10
		Me._Picture1_10.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_10.CausesValidation = True
		Me._Picture1_10.Enabled = True
		Me._Picture1_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_10.TabStop = True
		Me._Picture1_10.Visible = True
		Me._Picture1_10.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_10.Name = "_Picture1_10"
		Me._Picture1_9.BackColor = System.Drawing.SystemColors.Window
		Me._Picture1_9.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_9.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_9.Location = New System.Drawing.Point(39, 21)
		Me._Picture1_9.TabIndex = 9
		Me._Picture1_9.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_9.CausesValidation = True
		Me._Picture1_9.Enabled = True
		Me._Picture1_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_9.TabStop = True
		Me._Picture1_9.Visible = True
		Me._Picture1_9.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_9.Name = "_Picture1_9"
		Me._Picture1_8.BackColor = System.Drawing.SystemColors.Window
		Me._Picture1_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_8.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_8.Location = New System.Drawing.Point(39, 0)
		Me._Picture1_8.TabIndex = 8
		Me._Picture1_8.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_8.CausesValidation = True
		Me._Picture1_8.Enabled = True
		Me._Picture1_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_8.TabStop = True
		Me._Picture1_8.Visible = True
		Me._Picture1_8.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_8.Name = "_Picture1_8"
		Me._Picture1_7.BackColor = System.Drawing.SystemColors.Window
		Me._Picture1_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_7.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_7.Location = New System.Drawing.Point(0, 147)
		Me._Picture1_7.TabIndex = 7
		Me._Picture1_7.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_7.CausesValidation = True
		Me._Picture1_7.Enabled = True
		Me._Picture1_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_7.TabStop = True
		Me._Picture1_7.Visible = True
		Me._Picture1_7.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_7.Name = "_Picture1_7"
		Me._Picture1_6.BackColor = System.Drawing.SystemColors.Window
		Me._Picture1_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_6.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_6.Location = New System.Drawing.Point(0, 126)
		Me._Picture1_6.TabIndex = 6
		Me._Picture1_6.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_6.CausesValidation = True
		Me._Picture1_6.Enabled = True
		Me._Picture1_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_6.TabStop = True
		Me._Picture1_6.Visible = True
		Me._Picture1_6.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_6.Name = "_Picture1_6"
		Me._Picture1_5.BackColor = System.Drawing.SystemColors.Window
		Me._Picture1_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_5.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_5.Location = New System.Drawing.Point(0, 105)
		Me._Picture1_5.TabIndex = 5
		Me._Picture1_5.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_5.CausesValidation = True
		Me._Picture1_5.Enabled = True
		Me._Picture1_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_5.TabStop = True
		Me._Picture1_5.Visible = True
		Me._Picture1_5.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_5.Name = "_Picture1_5"
		Me._Picture1_4.BackColor = System.Drawing.SystemColors.Window
		Me._Picture1_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_4.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_4.Location = New System.Drawing.Point(0, 84)
		Me._Picture1_4.TabIndex = 4
		Me._Picture1_4.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_4.CausesValidation = True
		Me._Picture1_4.Enabled = True
		Me._Picture1_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_4.TabStop = True
		Me._Picture1_4.Visible = True
		Me._Picture1_4.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_4.Name = "_Picture1_4"
		Me._Picture1_3.BackColor = System.Drawing.SystemColors.Window
		Me._Picture1_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_3.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_3.Location = New System.Drawing.Point(0, 63)
		Me._Picture1_3.TabIndex = 3
		Me._Picture1_3.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_3.CausesValidation = True
		Me._Picture1_3.Enabled = True
		Me._Picture1_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_3.TabStop = True
		Me._Picture1_3.Visible = True
		Me._Picture1_3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_3.Name = "_Picture1_3"
		Me._Picture1_0.BackColor = System.Drawing.Color.Black
		Me._Picture1_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_0.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_0.Location = New System.Drawing.Point(0, 0)
		Me._Picture1_0.TabIndex = 2
		Me._Picture1_0.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_0.CausesValidation = True
		Me._Picture1_0.Enabled = True
		Me._Picture1_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_0.TabStop = True
		Me._Picture1_0.Visible = True
		Me._Picture1_0.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_0.Name = "_Picture1_0"
		Me._Picture1_2.BackColor = System.Drawing.SystemColors.Window
		Me._Picture1_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_2.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_2.Location = New System.Drawing.Point(0, 42)
		Me._Picture1_2.TabIndex = 1
		Me._Picture1_2.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_2.CausesValidation = True
		Me._Picture1_2.Enabled = True
		Me._Picture1_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_2.TabStop = True
		Me._Picture1_2.Visible = True
		Me._Picture1_2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_2.Name = "_Picture1_2"
		Me._Picture1_1.BackColor = System.Drawing.Color.FromArgb(0, 0, 128)
		Me._Picture1_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Picture1_1.Size = New System.Drawing.Size(41, 21)
		Me._Picture1_1.Location = New System.Drawing.Point(0, 21)
		Me._Picture1_1.TabIndex = 0
		Me._Picture1_1.Dock = System.Windows.Forms.DockStyle.None
		Me._Picture1_1.CausesValidation = True
		Me._Picture1_1.Enabled = True
		Me._Picture1_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Picture1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Picture1_1.TabStop = True
		Me._Picture1_1.Visible = True
		Me._Picture1_1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Normal
		Me._Picture1_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me._Picture1_1.Name = "_Picture1_1"
		Me.Controls.Add(Command1)
		Me.Controls.Add(_Picture1_15)
		Me.Controls.Add(_Picture1_14)
		Me.Controls.Add(_Picture1_13)
		Me.Controls.Add(_Picture1_12)
		Me.Controls.Add(_Picture1_11)
		Me.Controls.Add(_Picture1_10)
		Me.Controls.Add(_Picture1_9)
		Me.Controls.Add(_Picture1_8)
		Me.Controls.Add(_Picture1_7)
		Me.Controls.Add(_Picture1_6)
		Me.Controls.Add(_Picture1_5)
		Me.Controls.Add(_Picture1_4)
		Me.Controls.Add(_Picture1_3)
		Me.Controls.Add(_Picture1_0)
		Me.Controls.Add(_Picture1_2)
		Me.Controls.Add(_Picture1_1)
		Me.Picture1.SetIndex(_Picture1_15, CType(15, Short))
		Me.Picture1.SetIndex(_Picture1_14, CType(14, Short))
		Me.Picture1.SetIndex(_Picture1_13, CType(13, Short))
		Me.Picture1.SetIndex(_Picture1_12, CType(12, Short))
		Me.Picture1.SetIndex(_Picture1_11, CType(11, Short))
		Me.Picture1.SetIndex(_Picture1_10, CType(10, Short))
		Me.Picture1.SetIndex(_Picture1_9, CType(9, Short))
		Me.Picture1.SetIndex(_Picture1_8, CType(8, Short))
		Me.Picture1.SetIndex(_Picture1_7, CType(7, Short))
		Me.Picture1.SetIndex(_Picture1_6, CType(6, Short))
		Me.Picture1.SetIndex(_Picture1_5, CType(5, Short))
		Me.Picture1.SetIndex(_Picture1_4, CType(4, Short))
		Me.Picture1.SetIndex(_Picture1_3, CType(3, Short))
		Me.Picture1.SetIndex(_Picture1_0, CType(0, Short))
		Me.Picture1.SetIndex(_Picture1_2, CType(2, Short))
		Me.Picture1.SetIndex(_Picture1_1, CType(1, Short))
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
