<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frminterdit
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
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.tout = New System.Windows.Forms.Panel
		Me._x_1 = New System.Windows.Forms.GroupBox
		Me._Cnom_0 = New System.Windows.Forms.ComboBox
		Me._Lnom_0 = New System.Windows.Forms.ListBox
		Me._x_0 = New System.Windows.Forms.GroupBox
		Me._Lnom_1 = New System.Windows.Forms.ListBox
		Me._Cnom_1 = New System.Windows.Forms.ComboBox
		Me._x_2 = New System.Windows.Forms.GroupBox
		Me._Lnom_2 = New System.Windows.Forms.ListBox
		Me._Cnom_2 = New System.Windows.Forms.ComboBox
		Me.BAnnule = New System.Windows.Forms.Button
		Me.BRetour = New System.Windows.Forms.Button
		Me.tout.SuspendLayout()
		Me._x_1.SuspendLayout()
		Me._x_0.SuspendLayout()
		Me._x_2.SuspendLayout()
		Me.SuspendLayout()
		'
		'tout
		'
		Me.tout.BackColor = System.Drawing.SystemColors.Control
		Me.tout.Controls.Add(Me._x_1)
		Me.tout.Controls.Add(Me._x_0)
		Me.tout.Controls.Add(Me._x_2)
		Me.tout.Controls.Add(Me.BAnnule)
		Me.tout.Controls.Add(Me.BRetour)
		Me.tout.Location = New System.Drawing.Point(4, 3)
		Me.tout.Name = "tout"
		Me.tout.Size = New System.Drawing.Size(755, 447)
		Me.tout.TabIndex = 0
		'
		'_x_1
		'
		Me._x_1.BackColor = System.Drawing.SystemColors.Control
		Me._x_1.Controls.Add(Me._Cnom_0)
		Me._x_1.Controls.Add(Me._Lnom_0)
		Me._x_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._x_1.ForeColor = System.Drawing.Color.Maroon
		Me._x_1.Location = New System.Drawing.Point(6, 7)
		Me._x_1.Name = "_x_1"
		Me._x_1.Size = New System.Drawing.Size(321, 212)
		Me._x_1.TabIndex = 7
		Me._x_1.TabStop = False
		Me._x_1.Text = "Par spécialité"
		'
		'_Cnom_0
		'
		Me._Cnom_0.BackColor = System.Drawing.SystemColors.Window
		Me._Cnom_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Cnom_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Cnom_0.Location = New System.Drawing.Point(7, 16)
		Me._Cnom_0.Name = "_Cnom_0"
		Me._Cnom_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Cnom_0.Size = New System.Drawing.Size(306, 24)
		Me._Cnom_0.TabIndex = 0
		'
		'_Lnom_0
		'
		Me._Lnom_0.BackColor = System.Drawing.SystemColors.Window
		Me._Lnom_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lnom_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Lnom_0.ItemHeight = 16
		Me._Lnom_0.Location = New System.Drawing.Point(7, 43)
		Me._Lnom_0.Name = "_Lnom_0"
		Me._Lnom_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lnom_0.Size = New System.Drawing.Size(306, 148)
		Me._Lnom_0.TabIndex = 1
		'
		'_x_0
		'
		Me._x_0.BackColor = System.Drawing.SystemColors.Control
		Me._x_0.Controls.Add(Me._Lnom_1)
		Me._x_0.Controls.Add(Me._Cnom_1)
		Me._x_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._x_0.ForeColor = System.Drawing.Color.Maroon
		Me._x_0.Location = New System.Drawing.Point(6, 228)
		Me._x_0.Name = "_x_0"
		Me._x_0.Size = New System.Drawing.Size(321, 212)
		Me._x_0.TabIndex = 8
		Me._x_0.TabStop = False
		Me._x_0.Text = "Par substance"
		'
		'_Lnom_1
		'
		Me._Lnom_1.BackColor = System.Drawing.SystemColors.Window
		Me._Lnom_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lnom_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Lnom_1.ItemHeight = 16
		Me._Lnom_1.Location = New System.Drawing.Point(7, 45)
		Me._Lnom_1.Name = "_Lnom_1"
		Me._Lnom_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lnom_1.Size = New System.Drawing.Size(306, 148)
		Me._Lnom_1.TabIndex = 10
		'
		'_Cnom_1
		'
		Me._Cnom_1.BackColor = System.Drawing.SystemColors.Window
		Me._Cnom_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Cnom_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Cnom_1.Location = New System.Drawing.Point(7, 18)
		Me._Cnom_1.Name = "_Cnom_1"
		Me._Cnom_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Cnom_1.Size = New System.Drawing.Size(306, 24)
		Me._Cnom_1.TabIndex = 9
		'
		'_x_2
		'
		Me._x_2.BackColor = System.Drawing.SystemColors.Control
		Me._x_2.Controls.Add(Me._Lnom_2)
		Me._x_2.Controls.Add(Me._Cnom_2)
		Me._x_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._x_2.ForeColor = System.Drawing.Color.Maroon
		Me._x_2.Location = New System.Drawing.Point(332, 7)
		Me._x_2.Name = "_x_2"
		Me._x_2.Size = New System.Drawing.Size(321, 212)
		Me._x_2.TabIndex = 9
		Me._x_2.TabStop = False
		Me._x_2.Text = "Par voies d'administration"
		'
		'_Lnom_2
		'
		Me._Lnom_2.BackColor = System.Drawing.SystemColors.Window
		Me._Lnom_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Lnom_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Lnom_2.ItemHeight = 16
		Me._Lnom_2.Location = New System.Drawing.Point(8, 42)
		Me._Lnom_2.Name = "_Lnom_2"
		Me._Lnom_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Lnom_2.Size = New System.Drawing.Size(306, 148)
		Me._Lnom_2.TabIndex = 8
		'
		'_Cnom_2
		'
		Me._Cnom_2.BackColor = System.Drawing.SystemColors.Window
		Me._Cnom_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._Cnom_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._Cnom_2.Location = New System.Drawing.Point(8, 15)
		Me._Cnom_2.Name = "_Cnom_2"
		Me._Cnom_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Cnom_2.Size = New System.Drawing.Size(306, 24)
		Me._Cnom_2.TabIndex = 7
		'
		'BAnnule
		'
		Me.BAnnule.Location = New System.Drawing.Point(663, 49)
		Me.BAnnule.Name = "BAnnule"
		Me.BAnnule.Size = New System.Drawing.Size(85, 24)
		Me.BAnnule.TabIndex = 10
		Me.BAnnule.Text = "Annuler"
		'
		'BRetour
		'
		Me.BRetour.Location = New System.Drawing.Point(663, 10)
		Me.BRetour.Name = "BRetour"
		Me.BRetour.Size = New System.Drawing.Size(85, 24)
		Me.BRetour.TabIndex = 11
		Me.BRetour.Text = "Retour"
		'
		'frminterdit
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.ClientSize = New System.Drawing.Size(761, 452)
		Me.ControlBox = False
		Me.Controls.Add(Me.tout)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(15, 98)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frminterdit"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Interactions Médicaments (signalement automatisé lors des prescriptions médica" & _
		"menteuses)"
		Me.tout.ResumeLayout(False)
		Me._x_1.ResumeLayout(False)
		Me._x_0.ResumeLayout(False)
		Me._x_2.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents tout As System.Windows.Forms.Panel
	Public WithEvents _x_1 As System.Windows.Forms.GroupBox
	Public WithEvents _Cnom_0 As System.Windows.Forms.ComboBox
	Public WithEvents _Lnom_0 As System.Windows.Forms.ListBox
	Public WithEvents _x_0 As System.Windows.Forms.GroupBox
	Public WithEvents _Lnom_1 As System.Windows.Forms.ListBox
	Public WithEvents _Cnom_1 As System.Windows.Forms.ComboBox
	Public WithEvents _x_2 As System.Windows.Forms.GroupBox
	Public WithEvents _Lnom_2 As System.Windows.Forms.ListBox
	Public WithEvents _Cnom_2 As System.Windows.Forms.ComboBox
	Public WithEvents BAnnule As System.Windows.Forms.Button
	Public WithEvents BRetour As System.Windows.Forms.Button
#End Region
End Class
