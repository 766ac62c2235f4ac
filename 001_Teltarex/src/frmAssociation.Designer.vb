<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmAssociation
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

	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents CAssociation As System.Windows.Forms.ComboBox
	Public WithEvents ok As System.Windows.Forms.Button
	Public WithEvents Label7 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmAssociation))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.CAssociation = New System.Windows.Forms.ComboBox()
        Me.ok = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmAssociation
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = "Choix du type d'association"
        Me.ClientSize = New System.Drawing.Size(543, 96)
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
        Me.Name = "frmAssociation"
        '
        'CAssociation
        '
        Me.CAssociation.Size = New System.Drawing.Size(373, 21)
        Me.CAssociation.Location = New System.Drawing.Point(136, 24)
        Me.CAssociation.Sorted = True
        Me.CAssociation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CAssociation.TabIndex = 0
        Me.CAssociation.BackColor = System.Drawing.SystemColors.Window
        Me.CAssociation.CausesValidation = True
        Me.CAssociation.Enabled = True
        Me.CAssociation.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CAssociation.IntegralHeight = True
        Me.CAssociation.Cursor = System.Windows.Forms.Cursors.Default
        Me.CAssociation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CAssociation.TabStop = True
        Me.CAssociation.Visible = True
        Me.CAssociation.Name = "CAssociation"
        '
        'ok
        '
        Me.ok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ok.Text = "OK"
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.Location = New System.Drawing.Point(224, 64)
        Me.ok.TabIndex = 2
        Me.ok.BackColor = System.Drawing.SystemColors.Control
        Me.ok.CausesValidation = True
        Me.ok.Enabled = True
        Me.ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ok.Cursor = System.Windows.Forms.Cursors.Default
        Me.ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ok.TabStop = True
        Me.ok.Name = "ok"
        '
        'Label7
        '
        Me.Label7.Text = "Association : "
        Me.Label7.Size = New System.Drawing.Size(94, 16)
        Me.Label7.Location = New System.Drawing.Point(24, 24)
        Me.Label7.TabIndex = 1
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Enabled = True
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.UseMnemonic = True
        Me.Label7.Visible = True
        Me.Label7.AutoSize = True
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.Label7.Name = "Label7"
        '
        'frmAssociation
        '
        Me.Controls.Add(Me.CAssociation)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.Label7)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
