<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmrformule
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
	Public WithEvents CFormuleAMC As System.Windows.Forms.ComboBox
	Public WithEvents bparamformulefact As System.Windows.Forms.Button
	Public WithEvents ok As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmrformule))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.CFormuleAMC = New System.Windows.Forms.ComboBox
		Me.bparamformulefact = New System.Windows.Forms.Button
		Me.ok = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Text = "Choix d'une formule AMC"
		Me.ClientSize = New System.Drawing.Size(341, 108)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.ControlBox = False
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmrformule"
		Me.CFormuleAMC.Size = New System.Drawing.Size(273, 21)
		Me.CFormuleAMC.Location = New System.Drawing.Point(16, 24)
		Me.CFormuleAMC.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.CFormuleAMC.TabIndex = 0
		Me.CFormuleAMC.BackColor = System.Drawing.SystemColors.Window
		Me.CFormuleAMC.CausesValidation = True
		Me.CFormuleAMC.Enabled = True
		Me.CFormuleAMC.ForeColor = System.Drawing.SystemColors.WindowText
		Me.CFormuleAMC.IntegralHeight = True
		Me.CFormuleAMC.Cursor = System.Windows.Forms.Cursors.Default
		Me.CFormuleAMC.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CFormuleAMC.Sorted = False
		Me.CFormuleAMC.TabStop = True
		Me.CFormuleAMC.Visible = True
		Me.CFormuleAMC.Name = "CFormuleAMC"
		Me.bparamformulefact.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.bparamformulefact.Text = "---"
		Me.bparamformulefact.Size = New System.Drawing.Size(29, 13)
		Me.bparamformulefact.Location = New System.Drawing.Point(296, 27)
		Me.bparamformulefact.TabIndex = 1
		Me.bparamformulefact.BackColor = System.Drawing.SystemColors.Control
		Me.bparamformulefact.CausesValidation = True
		Me.bparamformulefact.Enabled = True
		Me.bparamformulefact.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bparamformulefact.Cursor = System.Windows.Forms.Cursors.Default
		Me.bparamformulefact.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bparamformulefact.TabStop = True
		Me.bparamformulefact.Name = "bparamformulefact"
		Me.ok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.ok.Text = "OK"
		Me.AcceptButton = Me.ok
		Me.ok.Size = New System.Drawing.Size(85, 24)
		Me.ok.Location = New System.Drawing.Point(112, 64)
		Me.ok.TabIndex = 2
		Me.ok.BackColor = System.Drawing.SystemColors.Control
		Me.ok.CausesValidation = True
		Me.ok.Enabled = True
		Me.ok.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ok.Cursor = System.Windows.Forms.Cursors.Default
		Me.ok.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ok.TabStop = True
		Me.ok.Name = "ok"
		Me.Controls.Add(CFormuleAMC)
		Me.Controls.Add(bparamformulefact)
		Me.Controls.Add(ok)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region
End Class
