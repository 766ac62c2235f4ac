<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmEnrFSEAux
#Region "Code généré par le Concepteur Windows Form "
	Inherits System.Windows.Forms.Form

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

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

	'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
	'Elle doit être modifiée à l'aide du Concepteur Windows Form.
	'Ne la modifiez pas à l'aide de l'éditeur de code.
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _choix_5 As System.Windows.Forms.CheckBox
	Public WithEvents _choix_4 As System.Windows.Forms.CheckBox
	Public WithEvents BOK As System.Windows.Forms.Button
	Public WithEvents BAnnule As System.Windows.Forms.Button
	Public WithEvents choix As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(FrmEnrFSEAux))
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._choix_5 = New System.Windows.Forms.CheckBox
		Me._choix_4 = New System.Windows.Forms.CheckBox
		Me.BOK = New System.Windows.Forms.Button
		Me.BAnnule = New System.Windows.Forms.Button
		Me.choix = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(components)
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		CType(Me.choix, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Text = "Enregistrement de votre FSE/DRE"
		Me.ClientSize = New System.Drawing.Size(281, 115)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.ControlBox = False
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultLocation
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "FrmEnrFSEAux"
		Me._choix_5.Text = "Tiers Payant Mutuelle / AMC"
		Me._choix_5.ForeColor = System.Drawing.Color.Blue
		Me._choix_5.Size = New System.Drawing.Size(159, 15)
		Me._choix_5.Location = New System.Drawing.Point(48, 40)
		Me._choix_5.TabIndex = 2
		Me._choix_5.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._choix_5.FlatStyle = System.Windows.Forms.FlatStyle.Standard
		Me._choix_5.BackColor = System.Drawing.SystemColors.Control
		Me._choix_5.CausesValidation = True
		Me._choix_5.Enabled = True
		Me._choix_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._choix_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._choix_5.Appearance = System.Windows.Forms.Appearance.Normal
		Me._choix_5.TabStop = True
		Me._choix_5.CheckState = System.Windows.Forms.CheckState.Unchecked
		Me._choix_5.Visible = True
		Me._choix_5.Name = "_choix_5"
		Me._choix_4.Text = "Tiers Payant Sécurité Sociale"
		Me._choix_4.ForeColor = System.Drawing.Color.Blue
		Me._choix_4.Size = New System.Drawing.Size(161, 15)
		Me._choix_4.Location = New System.Drawing.Point(48, 16)
		Me._choix_4.TabIndex = 3
		Me._choix_4.CheckAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me._choix_4.FlatStyle = System.Windows.Forms.FlatStyle.Standard
		Me._choix_4.BackColor = System.Drawing.SystemColors.Control
		Me._choix_4.CausesValidation = True
		Me._choix_4.Enabled = True
		Me._choix_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._choix_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._choix_4.Appearance = System.Windows.Forms.Appearance.Normal
		Me._choix_4.TabStop = True
		Me._choix_4.CheckState = System.Windows.Forms.CheckState.Unchecked
		Me._choix_4.Visible = True
		Me._choix_4.Name = "_choix_4"
		Me.BOK.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.BOK.Text = "OK"
		Me.BOK.Size = New System.Drawing.Size(95, 26)
		Me.BOK.Location = New System.Drawing.Point(160, 72)
		Me.BOK.TabIndex = 0
		Me.BOK.BackColor = System.Drawing.SystemColors.Control
		Me.BOK.CausesValidation = True
		Me.BOK.Enabled = True
		Me.BOK.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BOK.Cursor = System.Windows.Forms.Cursors.Default
		Me.BOK.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BOK.TabStop = True
		Me.BOK.Name = "BOK"
		Me.BAnnule.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.BAnnule.Text = "Annuler"
		Me.BAnnule.Size = New System.Drawing.Size(95, 26)
		Me.BAnnule.Location = New System.Drawing.Point(16, 72)
		Me.BAnnule.TabIndex = 1
		Me.BAnnule.BackColor = System.Drawing.SystemColors.Control
		Me.BAnnule.CausesValidation = True
		Me.BAnnule.Enabled = True
		Me.BAnnule.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BAnnule.Cursor = System.Windows.Forms.Cursors.Default
		Me.BAnnule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BAnnule.TabStop = True
		Me.BAnnule.Name = "BAnnule"
		Me.Controls.Add(_choix_5)
		Me.Controls.Add(_choix_4)
		Me.Controls.Add(BOK)
		Me.Controls.Add(BAnnule)
		Me.choix.SetIndex(_choix_5, CType(5, Short))
		Me.choix.SetIndex(_choix_4, CType(4, Short))
		CType(Me.choix, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
