<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmAllergie
#Region "Code généré par le Concepteur Windows Form "
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Requise par le Concepteur Windows Form
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents BAnnule As System.Windows.Forms.Button
	Public WithEvents BRetour As System.Windows.Forms.Button
	Public WithEvents _LNom_0 As System.Windows.Forms.ListBox
	Public WithEvents _CNom_0 As System.Windows.Forms.ComboBox
	Public WithEvents _x_3 As System.Windows.Forms.GroupBox
	Public WithEvents _CNom_2 As System.Windows.Forms.ComboBox
	Public WithEvents _LNom_2 As System.Windows.Forms.ListBox
	Public WithEvents _x_2 As System.Windows.Forms.GroupBox
	Public WithEvents _CNom_1 As System.Windows.Forms.ComboBox
	Public WithEvents _LNom_1 As System.Windows.Forms.ListBox
	Public WithEvents _x_1 As System.Windows.Forms.GroupBox
	Public WithEvents _LNom_3 As System.Windows.Forms.ListBox
	Public WithEvents _CNom_3 As System.Windows.Forms.ComboBox
	Public WithEvents _x_0 As System.Windows.Forms.GroupBox
	'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
	'Elle peut être modifiée à l'aide du Concepteur Windows Form.
	'Ne la modifiez pas à l'aide de l'éditeur de code.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.BAnnule = New System.Windows.Forms.Button
		Me.BRetour = New System.Windows.Forms.Button
		Me._x_3 = New System.Windows.Forms.GroupBox
		Me._LNom_0 = New System.Windows.Forms.ListBox
		Me._CNom_0 = New System.Windows.Forms.ComboBox
		Me._x_2 = New System.Windows.Forms.GroupBox
		Me._CNom_2 = New System.Windows.Forms.ComboBox
		Me._LNom_2 = New System.Windows.Forms.ListBox
		Me._x_1 = New System.Windows.Forms.GroupBox
		Me._CNom_1 = New System.Windows.Forms.ComboBox
		Me._LNom_1 = New System.Windows.Forms.ListBox
		Me._x_0 = New System.Windows.Forms.GroupBox
		Me._LNom_3 = New System.Windows.Forms.ListBox
		Me._CNom_3 = New System.Windows.Forms.ComboBox
		Me._x_3.SuspendLayout()
		Me._x_2.SuspendLayout()
		Me._x_1.SuspendLayout()
		Me._x_0.SuspendLayout()
		Me.SuspendLayout()
		'
		'BAnnule
		'
		Me.BAnnule.Location = New System.Drawing.Point(985, 126)
		Me.BAnnule.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.BAnnule.Name = "BAnnule"
		Me.BAnnule.Size = New System.Drawing.Size(171, 44)
		Me.BAnnule.TabIndex = 0
		Me.BAnnule.Text = "Annuler"
		'
		'BRetour
		'
		Me.BRetour.Location = New System.Drawing.Point(985, 74)
		Me.BRetour.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.BRetour.Name = "BRetour"
		Me.BRetour.Size = New System.Drawing.Size(171, 44)
		Me.BRetour.TabIndex = 1
		Me.BRetour.Text = "Retour"
		'
		'_x_3
		'
		Me._x_3.Controls.Add(Me._LNom_0)
		Me._x_3.Controls.Add(Me._CNom_0)
		Me._x_3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._x_3.Location = New System.Drawing.Point(-3, 2)
		Me._x_3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._x_3.Name = "_x_3"
		Me._x_3.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._x_3.Size = New System.Drawing.Size(500, 283)
		Me._x_3.TabIndex = 2
		Me._x_3.TabStop = False
		Me._x_3.Text = "Par Unité de Vente"
		'
		'_LNom_0
		'
		Me._LNom_0.BackColor = System.Drawing.SystemColors.Window
		Me._LNom_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._LNom_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._LNom_0.ItemHeight = 20
		Me._LNom_0.Location = New System.Drawing.Point(27, 71)
		Me._LNom_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._LNom_0.Name = "_LNom_0"
		Me._LNom_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LNom_0.Size = New System.Drawing.Size(460, 184)
		Me._LNom_0.TabIndex = 4
		'
		'_CNom_0
		'
		Me._CNom_0.BackColor = System.Drawing.SystemColors.Window
		Me._CNom_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._CNom_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._CNom_0.Location = New System.Drawing.Point(27, 27)
		Me._CNom_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._CNom_0.Name = "_CNom_0"
		Me._CNom_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._CNom_0.Size = New System.Drawing.Size(460, 28)
		Me._CNom_0.Sorted = True
		Me._CNom_0.TabIndex = 3
		'
		'_x_2
		'
		Me._x_2.Controls.Add(Me._CNom_2)
		Me._x_2.Controls.Add(Me._LNom_2)
		Me._x_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._x_2.Location = New System.Drawing.Point(505, 2)
		Me._x_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._x_2.Name = "_x_2"
		Me._x_2.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._x_2.Size = New System.Drawing.Size(472, 283)
		Me._x_2.TabIndex = 5
		Me._x_2.TabStop = False
		Me._x_2.Text = "Par Substance"
		'
		'_CNom_2
		'
		Me._CNom_2.BackColor = System.Drawing.SystemColors.Window
		Me._CNom_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._CNom_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._CNom_2.Location = New System.Drawing.Point(27, 27)
		Me._CNom_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._CNom_2.Name = "_CNom_2"
		Me._CNom_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._CNom_2.Size = New System.Drawing.Size(432, 28)
		Me._CNom_2.Sorted = True
		Me._CNom_2.TabIndex = 7
		'
		'_LNom_2
		'
		Me._LNom_2.BackColor = System.Drawing.SystemColors.Window
		Me._LNom_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._LNom_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me._LNom_2.ItemHeight = 20
		Me._LNom_2.Location = New System.Drawing.Point(27, 71)
		Me._LNom_2.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._LNom_2.Name = "_LNom_2"
		Me._LNom_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LNom_2.Size = New System.Drawing.Size(432, 184)
		Me._LNom_2.TabIndex = 6
		'
		'_x_1
		'
		Me._x_1.Controls.Add(Me._CNom_1)
		Me._x_1.Controls.Add(Me._LNom_1)
		Me._x_1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._x_1.Location = New System.Drawing.Point(-3, 292)
		Me._x_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._x_1.Name = "_x_1"
		Me._x_1.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._x_1.Size = New System.Drawing.Size(500, 271)
		Me._x_1.TabIndex = 8
		Me._x_1.TabStop = False
		Me._x_1.Text = "Par Spécialité"
		'
		'_CNom_1
		'
		Me._CNom_1.BackColor = System.Drawing.SystemColors.Window
		Me._CNom_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._CNom_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._CNom_1.Location = New System.Drawing.Point(27, 27)
		Me._CNom_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._CNom_1.Name = "_CNom_1"
		Me._CNom_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._CNom_1.Size = New System.Drawing.Size(460, 28)
		Me._CNom_1.Sorted = True
		Me._CNom_1.TabIndex = 10
		'
		'_LNom_1
		'
		Me._LNom_1.BackColor = System.Drawing.SystemColors.Window
		Me._LNom_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._LNom_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me._LNom_1.ItemHeight = 20
		Me._LNom_1.Location = New System.Drawing.Point(27, 71)
		Me._LNom_1.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._LNom_1.Name = "_LNom_1"
		Me._LNom_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LNom_1.Size = New System.Drawing.Size(460, 164)
		Me._LNom_1.TabIndex = 9
		'
		'_x_0
		'
		Me._x_0.Controls.Add(Me._LNom_3)
		Me._x_0.Controls.Add(Me._CNom_3)
		Me._x_0.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._x_0.Location = New System.Drawing.Point(505, 292)
		Me._x_0.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._x_0.Name = "_x_0"
		Me._x_0.Padding = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._x_0.Size = New System.Drawing.Size(472, 271)
		Me._x_0.TabIndex = 11
		Me._x_0.TabStop = False
		Me._x_0.Text = "Par Classe d'Allergie"
		'
		'_LNom_3
		'
		Me._LNom_3.BackColor = System.Drawing.SystemColors.Window
		Me._LNom_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._LNom_3.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._LNom_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._LNom_3.ItemHeight = 18
		Me._LNom_3.Location = New System.Drawing.Point(27, 71)
		Me._LNom_3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._LNom_3.Name = "_LNom_3"
		Me._LNom_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._LNom_3.Size = New System.Drawing.Size(432, 166)
		Me._LNom_3.TabIndex = 13
		'
		'_CNom_3
		'
		Me._CNom_3.BackColor = System.Drawing.SystemColors.Window
		Me._CNom_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._CNom_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me._CNom_3.Location = New System.Drawing.Point(27, 27)
		Me._CNom_3.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me._CNom_3.Name = "_CNom_3"
		Me._CNom_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._CNom_3.Size = New System.Drawing.Size(432, 28)
		Me._CNom_3.Sorted = True
		Me._CNom_3.TabIndex = 12
		'
		'FrmAllergie
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.ClientSize = New System.Drawing.Size(1172, 556)
		Me.ControlBox = False
		Me.Controls.Add(Me.BAnnule)
		Me.Controls.Add(Me.BRetour)
		Me.Controls.Add(Me._x_3)
		Me.Controls.Add(Me._x_2)
		Me.Controls.Add(Me._x_1)
		Me.Controls.Add(Me._x_0)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(15, 98)
		Me.Margin = New System.Windows.Forms.Padding(4, 4, 4, 4)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "FrmAllergie"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Tag = "1"
		Me.Text = "Interactions Médicaments (signalement automatisé lors des prescriptions médic" & _
				"amenteuses)"
		Me._x_3.ResumeLayout(False)
		Me._x_2.ResumeLayout(False)
		Me._x_1.ResumeLayout(False)
		Me._x_0.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
