<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmsysinfo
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
	Public WithEvents retour As System.Windows.Forms.Button
	Public WithEvents texte As System.Windows.Forms.TextBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.retour = New System.Windows.Forms.Button()
		Me.texte = New System.Windows.Forms.TextBox()
		Me.SuspendLayout()
		'
		'retour
		'
		Me.retour.BackColor = System.Drawing.SystemColors.Control
		Me.retour.Cursor = System.Windows.Forms.Cursors.Default
		Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
		Me.retour.Location = New System.Drawing.Point(165, 298)
		Me.retour.Name = "retour"
		Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.retour.Size = New System.Drawing.Size(99, 22)
		Me.retour.TabIndex = 1
		Me.retour.Text = "Retour"
		Me.retour.UseVisualStyleBackColor = False
		'
		'texte
		'
		Me.texte.AcceptsReturn = True
		Me.texte.BackColor = System.Drawing.SystemColors.Window
		Me.texte.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.texte.ForeColor = System.Drawing.SystemColors.WindowText
		Me.texte.Location = New System.Drawing.Point(45, 22)
		Me.texte.MaxLength = 0
		Me.texte.Multiline = True
		Me.texte.Name = "texte"
		Me.texte.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.texte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.texte.Size = New System.Drawing.Size(340, 255)
		Me.texte.TabIndex = 0
		'
		'frmsysinfo
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(432, 339)
		Me.ControlBox = False
		Me.Controls.Add(Me.retour)
		Me.Controls.Add(Me.texte)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(43, 140)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmsysinfo"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "Informations système"
		Me.TopMost = True
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
