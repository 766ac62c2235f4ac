<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPathologie
	Inherits System.Windows.Forms.Form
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
	Public WithEvents TPatho As System.Windows.Forms.TextBox
    Public WithEvents LPatho As System.Windows.Forms.ListBox
    Public WithEvents Patho As System.Windows.Forms.TreeView
    Public WithEvents BRaz As System.Windows.Forms.Button
    Public WithEvents BAnnule As System.Windows.Forms.Button
    Public WithEvents BRetour As System.Windows.Forms.Button
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents tout As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Me.components = New System.ComponentModel.Container
Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
Me.tout = New System.Windows.Forms.GroupBox
Me.TPatho = New System.Windows.Forms.TextBox
Me.LPatho = New System.Windows.Forms.ListBox
Me.Patho = New System.Windows.Forms.TreeView
Me.BRaz = New System.Windows.Forms.Button
Me.BAnnule = New System.Windows.Forms.Button
Me.BRetour = New System.Windows.Forms.Button
Me.Label1 = New System.Windows.Forms.Label
Me.tout.SuspendLayout()
Me.SuspendLayout()
'
'tout
'
Me.tout.Controls.Add(TPatho)
Me.tout.Controls.Add(LPatho)
Me.tout.Controls.Add(Patho)
Me.tout.Controls.Add(BRaz)
Me.tout.Controls.Add(BAnnule)
Me.tout.Controls.Add(BRetour)
Me.tout.Controls.Add(Label1)
Me.tout.Location = New System.Drawing.Point(2, 5)
Me.tout.Name = "tout"
Me.tout.Size = New System.Drawing.Size(752, 435)
Me.tout.TabIndex = 0
Me.tout.TabStop = False
'
'TPatho
'
Me.TPatho.AcceptsReturn = True
Me.TPatho.BackColor = System.Drawing.SystemColors.Window
Me.TPatho.Cursor = System.Windows.Forms.Cursors.IBeam
Me.TPatho.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.TPatho.ForeColor = System.Drawing.SystemColors.WindowText
Me.TPatho.Location = New System.Drawing.Point(12, 20)
Me.TPatho.MaxLength = 0
Me.TPatho.Name = "TPatho"
Me.TPatho.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.TPatho.Size = New System.Drawing.Size(502, 20)
Me.TPatho.TabIndex = 3
'
'LPatho
'
Me.LPatho.BackColor = System.Drawing.SystemColors.Window
Me.LPatho.Cursor = System.Windows.Forms.Cursors.Default
Me.LPatho.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.LPatho.ForeColor = System.Drawing.SystemColors.WindowText
Me.LPatho.ItemHeight = 14
Me.LPatho.Location = New System.Drawing.Point(403, 59)
Me.LPatho.Name = "LPatho"
Me.LPatho.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.LPatho.Size = New System.Drawing.Size(335, 312)
Me.LPatho.TabIndex = 2
'
'Patho
'
Me.Patho.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Patho.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Patho.LabelEdit = True
Me.Patho.Location = New System.Drawing.Point(9, 59)
Me.Patho.Name = "Patho"
Me.Patho.Size = New System.Drawing.Size(335, 312)
Me.Patho.TabIndex = 1
'
'BRaz
'
Me.BRaz.Location = New System.Drawing.Point(533, 20)
Me.BRaz.Name = "BRaz"
Me.BRaz.Size = New System.Drawing.Size(183, 28)
Me.BRaz.TabIndex = 4
Me.BRaz.Text = "Liste des Pathologies"
'
'BAnnule
'
Me.BAnnule.Location = New System.Drawing.Point(399, 395)
Me.BAnnule.Name = "BAnnule"
Me.BAnnule.Size = New System.Drawing.Size(85, 24)
Me.BAnnule.TabIndex = 7
Me.BAnnule.Text = "Annuler"
'
'BRetour
'
Me.BRetour.Location = New System.Drawing.Point(221, 395)
Me.BRetour.Name = "BRetour"
Me.BRetour.Size = New System.Drawing.Size(85, 24)
Me.BRetour.TabIndex = 8
Me.BRetour.Text = "OK"
'
'Label1
'
Me.Label1.BackColor = System.Drawing.SystemColors.Control
Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
Me.Label1.Font = New System.Drawing.Font("Arial", 26.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label1.Location = New System.Drawing.Point(341, 174)
Me.Label1.Name = "Label1"
Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label1.Size = New System.Drawing.Size(62, 40)
Me.Label1.TabIndex = 5
Me.Label1.Text = "=>"
'
'FrmPathologie
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.SystemColors.ControlLightLight
Me.ClientSize = New System.Drawing.Size(761, 452)
Me.ControlBox = False
Me.Controls.Add(tout)
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.ForeColor = System.Drawing.SystemColors.WindowText
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
Me.KeyPreview = True
Me.Location = New System.Drawing.Point(38, 115)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "FrmPathologie"
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ShowInTaskbar = False
Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
Me.Text = "Pathologies"
Me.tout.ResumeLayout(False)
Me.tout.PerformLayout()
Me.ResumeLayout(False)

End Sub
#End Region 
End Class
