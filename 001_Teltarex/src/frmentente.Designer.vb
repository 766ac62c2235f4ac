<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmentente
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
	Public WithEvents tdate As System.Windows.Forms.TextBox
	Public WithEvents centente As System.Windows.Forms.ComboBox
	Public WithEvents Retour As System.Windows.Forms.Button
	Public WithEvents z As System.Windows.Forms.Label
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmentente))
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.tdate = New System.Windows.Forms.TextBox
		Me.centente = New System.Windows.Forms.ComboBox
		Me.Retour = New System.Windows.Forms.Button
		Me.z = New System.Windows.Forms.Label
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Entente préalable"
		Me.ClientSize = New System.Drawing.Size(489, 82)
		Me.Location = New System.Drawing.Point(183, 276)
		Me.ControlBox = False
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
		Me.Enabled = True
		Me.KeyPreview = False
		Me.MaximizeBox = True
		Me.MinimizeBox = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmentente"
		Me.tdate.AutoSize = False
		Me.tdate.Size = New System.Drawing.Size(151, 21)
		Me.tdate.Location = New System.Drawing.Point(164, 50)
		Me.tdate.TabIndex = 1
		Me.tdate.Text = "Text1"
		Me.tdate.AcceptsReturn = True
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
		Me.tdate.Name = "tdate"
		Me.centente.Size = New System.Drawing.Size(334, 21)
		Me.centente.Location = New System.Drawing.Point(24, 16)
		Me.centente.Sorted = True
		Me.centente.TabIndex = 0
		Me.centente.Text = ""
		Me.centente.BackColor = System.Drawing.SystemColors.Window
		Me.centente.CausesValidation = True
		Me.centente.Enabled = True
		Me.centente.ForeColor = System.Drawing.SystemColors.WindowText
		Me.centente.IntegralHeight = True
		Me.centente.Cursor = System.Windows.Forms.Cursors.Default
		Me.centente.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.centente.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
		Me.centente.TabStop = True
		Me.centente.Visible = True
		Me.centente.Name = "centente"
		Me.Retour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Retour.Text = "OK"
		Me.Retour.Size = New System.Drawing.Size(85, 24)
		Me.Retour.Location = New System.Drawing.Point(387, 14)
		Me.Retour.TabIndex = 2
		Me.Retour.BackColor = System.Drawing.SystemColors.Control
		Me.Retour.CausesValidation = True
		Me.Retour.Enabled = True
		Me.Retour.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Retour.Cursor = System.Windows.Forms.Cursors.Default
		Me.Retour.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Retour.TabStop = True
		Me.Retour.Name = "Retour"
		Me.z.Text = "Date de postage :"
		Me.z.Size = New System.Drawing.Size(127, 17)
		Me.z.Location = New System.Drawing.Point(24, 52)
		Me.z.TabIndex = 3
		Me.z.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.z.BackColor = System.Drawing.SystemColors.Control
		Me.z.Enabled = True
		Me.z.ForeColor = System.Drawing.SystemColors.ControlText
		Me.z.Cursor = System.Windows.Forms.Cursors.Default
		Me.z.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.z.UseMnemonic = True
		Me.z.Visible = True
		Me.z.AutoSize = False
		Me.z.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me.z.Name = "z"
		Me.Controls.Add(tdate)
		Me.Controls.Add(centente)
		Me.Controls.Add(Retour)
		Me.Controls.Add(z)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
