<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmferie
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
	Public WithEvents LDays As System.Windows.Forms.ListBox
	Public WithEvents ok As System.Windows.Forms.Button
	Public WithEvents efface As System.Windows.Forms.Button
	Public WithEvents ajoute As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LDays = New System.Windows.Forms.ListBox
        Me.ok = New System.Windows.Forms.Button
        Me.efface = New System.Windows.Forms.Button
        Me.ajoute = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LDays
        '
        Me.LDays.BackColor = System.Drawing.SystemColors.Window
        Me.LDays.Cursor = System.Windows.Forms.Cursors.Default
        Me.LDays.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LDays.Location = New System.Drawing.Point(40, 24)
        Me.LDays.Name = "LDays"
        Me.LDays.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LDays.Size = New System.Drawing.Size(129, 212)
        Me.LDays.TabIndex = 3
        '
        'ok
        '
        Me.ok.BackColor = System.Drawing.SystemColors.Control
        Me.ok.Cursor = System.Windows.Forms.Cursors.Default
        Me.ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ok.Location = New System.Drawing.Point(200, 24)
        Me.ok.Name = "ok"
        Me.ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.TabIndex = 0
        Me.ok.Text = "OK"
        Me.ok.UseVisualStyleBackColor = False
        '
        'efface
        '
        Me.efface.BackColor = System.Drawing.SystemColors.Control
        Me.efface.Cursor = System.Windows.Forms.Cursors.Default
        Me.efface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.efface.Location = New System.Drawing.Point(200, 88)
        Me.efface.Name = "efface"
        Me.efface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.efface.Size = New System.Drawing.Size(85, 24)
        Me.efface.TabIndex = 1
        Me.efface.Text = "Effacer"
        Me.efface.UseVisualStyleBackColor = False
        '
        'ajoute
        '
        Me.ajoute.BackColor = System.Drawing.SystemColors.Control
        Me.ajoute.Cursor = System.Windows.Forms.Cursors.Default
        Me.ajoute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ajoute.Location = New System.Drawing.Point(200, 56)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ajoute.Size = New System.Drawing.Size(85, 24)
        Me.ajoute.TabIndex = 2
        Me.ajoute.Text = "Ajouter"
        Me.ajoute.UseVisualStyleBackColor = False
        '
        'frmferie
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(308, 272)
        Me.ControlBox = False
        Me.Controls.Add(Me.LDays)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.efface)
        Me.Controls.Add(Me.ajoute)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmferie"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Gestion des jours fériés"
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
