<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmprofession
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
	Public WithEvents CSociete As System.Windows.Forms.ComboBox
	Public WithEvents TSiret As System.Windows.Forms.TextBox
	Public WithEvents CProfession As System.Windows.Forms.ComboBox
	Public WithEvents TAdresse As System.Windows.Forms.TextBox
	Public WithEvents _y_4 As System.Windows.Forms.Label
	Public WithEvents _y_3 As System.Windows.Forms.Label
	Public WithEvents _y_2 As System.Windows.Forms.Label
	Public WithEvents _y_0 As System.Windows.Forms.Label
	Public WithEvents _x_0 As System.Windows.Forms.GroupBox
	Public WithEvents _BProfession_1 As System.Windows.Forms.Button
	Public WithEvents _BProfession_0 As System.Windows.Forms.Button
	Public WithEvents BAnnule As System.Windows.Forms.Button
	Public WithEvents BRetour As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._x_0 = New System.Windows.Forms.GroupBox
		Me.CSociete = New System.Windows.Forms.ComboBox
		Me.TSiret = New System.Windows.Forms.TextBox
		Me.CProfession = New System.Windows.Forms.ComboBox
		Me.TAdresse = New System.Windows.Forms.TextBox
		Me._y_4 = New System.Windows.Forms.Label
		Me._y_3 = New System.Windows.Forms.Label
		Me._y_2 = New System.Windows.Forms.Label
		Me._y_0 = New System.Windows.Forms.Label
		Me._BProfession_1 = New System.Windows.Forms.Button
		Me._BProfession_0 = New System.Windows.Forms.Button
		Me.BAnnule = New System.Windows.Forms.Button
		Me.BRetour = New System.Windows.Forms.Button
		Me._x_0.SuspendLayout()
		Me.SuspendLayout()
		'
		'_x_0
		'
		Me._x_0.Controls.Add(CSociete)
		Me._x_0.Controls.Add(TSiret)
		Me._x_0.Controls.Add(CProfession)
		Me._x_0.Controls.Add(TAdresse)
		Me._x_0.Controls.Add(_y_4)
		Me._x_0.Controls.Add(_y_3)
		Me._x_0.Controls.Add(_y_2)
		Me._x_0.Controls.Add(_y_0)
		Me._x_0.Location = New System.Drawing.Point(17, 13)
		Me._x_0.Name = "_x_0"
		Me._x_0.Size = New System.Drawing.Size(353, 230)
		Me._x_0.TabIndex = 8
		Me._x_0.TabStop = False
		'
		'CSociete
		'
		Me.CSociete.BackColor = System.Drawing.SystemColors.Window
		Me.CSociete.Cursor = System.Windows.Forms.Cursors.Default
		Me.CSociete.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CSociete.Location = New System.Drawing.Point(80, 54)
		Me.CSociete.Name = "CSociete"
		Me.CSociete.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CSociete.Size = New System.Drawing.Size(257, 21)
		Me.CSociete.Sorted = True
		Me.CSociete.TabIndex = 2
		Me.CSociete.Text = "societe(0)"
		'
		'TSiret
		'
		Me.TSiret.AcceptsReturn = True
		Me.TSiret.BackColor = System.Drawing.SystemColors.Window
		Me.TSiret.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TSiret.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TSiret.Location = New System.Drawing.Point(80, 193)
		Me.TSiret.MaxLength = 0
		Me.TSiret.Name = "TSiret"
		Me.TSiret.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TSiret.Size = New System.Drawing.Size(257, 20)
		Me.TSiret.TabIndex = 4
		Me.TSiret.Text = "adr2(0)"
		'
		'CProfession
		'
		Me.CProfession.BackColor = System.Drawing.SystemColors.Window
		Me.CProfession.Cursor = System.Windows.Forms.Cursors.Default
		Me.CProfession.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CProfession.Location = New System.Drawing.Point(80, 22)
		Me.CProfession.Name = "CProfession"
		Me.CProfession.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CProfession.Size = New System.Drawing.Size(257, 21)
		Me.CProfession.Sorted = True
		Me.CProfession.TabIndex = 1
		Me.CProfession.Text = "profession(0)"
		'
		'TAdresse
		'
		Me.TAdresse.AcceptsReturn = True
		Me.TAdresse.BackColor = System.Drawing.SystemColors.Window
		Me.TAdresse.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TAdresse.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TAdresse.Location = New System.Drawing.Point(80, 85)
		Me.TAdresse.MaxLength = 0
		Me.TAdresse.Multiline = True
		Me.TAdresse.Name = "TAdresse"
		Me.TAdresse.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TAdresse.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.TAdresse.Size = New System.Drawing.Size(257, 91)
		Me.TAdresse.TabIndex = 3
		Me.TAdresse.Text = "adr1(0)"
		'
		'_y_4
		'
		Me._y_4.AutoSize = True
		Me._y_4.BackColor = System.Drawing.Color.Transparent
		Me._y_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._y_4.ForeColor = System.Drawing.Color.Black
		Me._y_4.Location = New System.Drawing.Point(10, 197)
		Me._y_4.Name = "_y_4"
		Me._y_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._y_4.Size = New System.Drawing.Size(60, 13)
		Me._y_4.TabIndex = 12
		Me._y_4.Text = "N° SIRET :"
		'
		'_y_3
		'
		Me._y_3.AutoSize = True
		Me._y_3.BackColor = System.Drawing.Color.Transparent
		Me._y_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._y_3.ForeColor = System.Drawing.Color.Black
		Me._y_3.Location = New System.Drawing.Point(7, 27)
		Me._y_3.Name = "_y_3"
		Me._y_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._y_3.Size = New System.Drawing.Size(62, 13)
		Me._y_3.TabIndex = 11
		Me._y_3.Text = "Profession :"
		'
		'_y_2
		'
		Me._y_2.AutoSize = True
		Me._y_2.BackColor = System.Drawing.Color.Transparent
		Me._y_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._y_2.ForeColor = System.Drawing.Color.Black
		Me._y_2.Location = New System.Drawing.Point(25, 58)
		Me._y_2.Name = "_y_2"
		Me._y_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._y_2.Size = New System.Drawing.Size(49, 13)
		Me._y_2.TabIndex = 10
		Me._y_2.Text = "Société :"
		'
		'_y_0
		'
		Me._y_0.AutoSize = True
		Me._y_0.BackColor = System.Drawing.Color.Transparent
		Me._y_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._y_0.ForeColor = System.Drawing.Color.Black
		Me._y_0.Location = New System.Drawing.Point(15, 90)
		Me._y_0.Name = "_y_0"
		Me._y_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._y_0.Size = New System.Drawing.Size(51, 13)
		Me._y_0.TabIndex = 9
		Me._y_0.Text = "Adresse :"
		'
		'_BProfession_1
		'
		Me._BProfession_1.Location = New System.Drawing.Point(395, 160)
		Me._BProfession_1.Name = "_BProfession_1"
		Me._BProfession_1.Size = New System.Drawing.Size(85, 24)
		Me._BProfession_1.TabIndex = 6
		Me._BProfession_1.Text = "Profession 2"
		'
		'_BProfession_0
		'
		Me._BProfession_0.Location = New System.Drawing.Point(395, 124)
		Me._BProfession_0.Name = "_BProfession_0"
		Me._BProfession_0.Size = New System.Drawing.Size(85, 24)
		Me._BProfession_0.TabIndex = 0
		Me._BProfession_0.Text = "Profession 1"
		'
		'BAnnule
		'
		Me.BAnnule.Location = New System.Drawing.Point(395, 50)
		Me.BAnnule.Name = "BAnnule"
		Me.BAnnule.Size = New System.Drawing.Size(85, 24)
		Me.BAnnule.TabIndex = 5
		Me.BAnnule.Text = "Annuler"
		'
		'BRetour
		'
		Me.BRetour.Location = New System.Drawing.Point(394, 11)
		Me.BRetour.Name = "BRetour"
		Me.BRetour.Size = New System.Drawing.Size(85, 24)
		Me.BRetour.TabIndex = 7
		Me.BRetour.Text = "Retour"
		'
		'frmprofession
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(506, 248)
		Me.ControlBox = False
		Me.Controls.Add(_x_0)
		Me.Controls.Add(_BProfession_1)
		Me.Controls.Add(_BProfession_0)
		Me.Controls.Add(BAnnule)
		Me.Controls.Add(BRetour)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.Color.Black
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(71, 137)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmprofession"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Professions"
		Me._x_0.ResumeLayout(False)
		Me._x_0.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
