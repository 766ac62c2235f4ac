<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmabstract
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
	Public WithEvents Texte As System.Windows.Forms.TextBox
	Public WithEvents _memo_2 As System.Windows.Forms.Button
	Public WithEvents _memo_4 As System.Windows.Forms.Button
	Public WithEvents _memo_3 As System.Windows.Forms.Button
	Public WithEvents _memo_1 As System.Windows.Forms.Button
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents _memo_0 As System.Windows.Forms.Button
	Public WithEvents ok As System.Windows.Forms.Button
	Public WithEvents WebBrowser As System.Windows.Forms.WebBrowser
	Public WithEvents BImprime As System.Windows.Forms.Button
	Public WithEvents nom As System.Windows.Forms.Label
	Public WithEvents z As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.z = New System.Windows.Forms.GroupBox
		Me.Texte = New System.Windows.Forms.TextBox
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me._memo_2 = New System.Windows.Forms.Button
		Me._memo_4 = New System.Windows.Forms.Button
		Me._memo_3 = New System.Windows.Forms.Button
		Me._memo_1 = New System.Windows.Forms.Button
		Me._memo_0 = New System.Windows.Forms.Button
		Me.ok = New System.Windows.Forms.Button
		Me.WebBrowser = New System.Windows.Forms.WebBrowser
		Me.BImprime = New System.Windows.Forms.Button
		Me.nom = New System.Windows.Forms.Label
		Me.z.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.SuspendLayout()
		Me.z.BackColor = System.Drawing.SystemColors.Control
		Me.z.Controls.Add(Me.Texte)
		Me.z.Controls.Add(Me.Frame3)
		Me.z.Controls.Add(Me._memo_0)
		Me.z.Controls.Add(Me.ok)
		Me.z.Controls.Add(Me.WebBrowser)
		Me.z.Controls.Add(Me.BImprime)
		Me.z.Controls.Add(Me.nom)
		Me.z.ForeColor = System.Drawing.Color.FromARGB(128, 0, 0)
		Me.z.Location = New System.Drawing.Point(4, 0)
		Me.z.Name = "z"
		Me.z.Padding = New System.Windows.Forms.Padding(0)
		Me.z.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.z.Size = New System.Drawing.Size(1090, 708)
		Me.z.TabIndex = 2
		Me.z.TabStop = False
		Me.Texte.AcceptsReturn = True
		Me.Texte.BackColor = System.Drawing.SystemColors.Window
		Me.Texte.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Texte.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Texte.Location = New System.Drawing.Point(11, 49)
		Me.Texte.MaxLength = 0
		Me.Texte.Multiline = True
		Me.Texte.Name = "Texte"
		Me.Texte.ReadOnly = True
		Me.Texte.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Texte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.Texte.Size = New System.Drawing.Size(922, 647)
		Me.Texte.TabIndex = 8
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me._memo_2)
		Me.Frame3.Controls.Add(Me._memo_4)
		Me.Frame3.Controls.Add(Me._memo_3)
		Me.Frame3.Controls.Add(Me._memo_1)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.Control
		Me.Frame3.Location = New System.Drawing.Point(937, 372)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(143, 165)
		Me.Frame3.TabIndex = 3
		Me.Frame3.TabStop = False
		Me._memo_2.BackColor = System.Drawing.SystemColors.Control
		Me._memo_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._memo_2.Enabled = False
		Me._memo_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._memo_2.Location = New System.Drawing.Point(6, 49)
		Me._memo_2.Name = "_memo_2"
		Me._memo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._memo_2.Size = New System.Drawing.Size(133, 33)
		Me._memo_2.TabIndex = 4
		Me._memo_2.Text = "Composition"
		Me._memo_2.UseVisualStyleBackColor = False
		Me._memo_4.BackColor = System.Drawing.SystemColors.Control
		Me._memo_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._memo_4.Enabled = False
		Me._memo_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._memo_4.Location = New System.Drawing.Point(6, 123)
		Me._memo_4.Name = "_memo_4"
		Me._memo_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._memo_4.Size = New System.Drawing.Size(133, 33)
		Me._memo_4.TabIndex = 5
		Me._memo_4.Text = "Divers"
		Me._memo_4.UseVisualStyleBackColor = False
		Me._memo_3.BackColor = System.Drawing.SystemColors.Control
		Me._memo_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._memo_3.Enabled = False
		Me._memo_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._memo_3.Location = New System.Drawing.Point(6, 86)
		Me._memo_3.Name = "_memo_3"
		Me._memo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._memo_3.Size = New System.Drawing.Size(133, 33)
		Me._memo_3.TabIndex = 6
		Me._memo_3.Text = "ASMR"
		Me._memo_3.UseVisualStyleBackColor = False
		Me._memo_1.BackColor = System.Drawing.SystemColors.Control
		Me._memo_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._memo_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._memo_1.Location = New System.Drawing.Point(6, 12)
		Me._memo_1.Name = "_memo_1"
		Me._memo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._memo_1.Size = New System.Drawing.Size(133, 33)
		Me._memo_1.TabIndex = 10
		Me._memo_1.Text = "Abstract Vidal"
		Me._memo_1.UseVisualStyleBackColor = False
		Me._memo_0.BackColor = System.Drawing.SystemColors.Control
		Me._memo_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._memo_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._memo_0.Location = New System.Drawing.Point(826, 14)
		Me._memo_0.Name = "_memo_0"
		Me._memo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._memo_0.Size = New System.Drawing.Size(99, 21)
		Me._memo_0.TabIndex = 0
		Me._memo_0.Text = "Base"
		Me._memo_0.UseVisualStyleBackColor = False
		Me._memo_0.Visible = False
		Me.ok.BackColor = System.Drawing.SystemColors.Control
		Me.ok.Cursor = System.Windows.Forms.Cursors.Default
		Me.ok.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ok.Location = New System.Drawing.Point(944, 598)
		Me.ok.Name = "ok"
		Me.ok.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ok.Size = New System.Drawing.Size(133, 33)
		Me.ok.TabIndex = 7
		Me.ok.Text = "OK"
		Me.ok.UseVisualStyleBackColor = False
		Me.WebBrowser.Location = New System.Drawing.Point(7, 45)
		Me.WebBrowser.Name = "WebBrowser"
		Me.WebBrowser.Size = New System.Drawing.Size(924, 653)
		Me.WebBrowser.TabIndex = 9
		Me.BImprime.BackColor = System.Drawing.SystemColors.Control
		Me.BImprime.Cursor = System.Windows.Forms.Cursors.Default
		Me.BImprime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BImprime.Location = New System.Drawing.Point(944, 556)
		Me.BImprime.Name = "BImprime"
		Me.BImprime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BImprime.Size = New System.Drawing.Size(133, 33)
		Me.BImprime.TabIndex = 11
		Me.BImprime.Text = "Imprimer"
		Me.BImprime.UseVisualStyleBackColor = False
		Me.nom.BackColor = System.Drawing.Color.White
		Me.nom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.nom.Cursor = System.Windows.Forms.Cursors.Default
		Me.nom.ForeColor = System.Drawing.SystemColors.ControlText
		Me.nom.Location = New System.Drawing.Point(9, 13)
		Me.nom.Name = "nom"
		Me.nom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.nom.Size = New System.Drawing.Size(791, 27)
		Me.nom.TabIndex = 1
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.ClientSize = New System.Drawing.Size(1100, 716)
		Me.ControlBox = False
		Me.Controls.Add(Me.z)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(8, 98)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmabstract"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Tag = "2"
		Me.Text = "Abstrats de la base de médicaments VIDAL Semp"
		Me.z.ResumeLayout(False)
		Me.z.PerformLayout()
		Me.Frame3.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
