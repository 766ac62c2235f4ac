Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmimpaye
	Inherits System.Windows.Forms.Form
	
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents impaye_perso As System.Windows.Forms.ListBox
	Public WithEvents total_perso As System.Windows.Forms.Label
	Public WithEvents _zz_0 As System.Windows.Forms.Label
	Public WithEvents Impayés As System.Windows.Forms.GroupBox
	Public WithEvents ok As System.Windows.Forms.Button
	
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmimpaye))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Impayés = New System.Windows.Forms.GroupBox
		Me.impaye_perso = New System.Windows.Forms.ListBox
		Me.total_perso = New System.Windows.Forms.Label
		Me._zz_0 = New System.Windows.Forms.Label
		Me.ok = New System.Windows.Forms.Button
		Me.Impayés.SuspendLayout()
		Me.SuspendLayout()
		'
		'ToolTip1
		'
		Me.ToolTip1.Active = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Impayés"
		Me.ClientSize = New System.Drawing.Size(579, 181)
		Me.Location = New System.Drawing.Point(110, 228)
		Me.ControlBox = False
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.Enabled = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmimpaye"
		'
		'Impayés
		'
		Me.Impayés.Text = ""
		Me.Impayés.Size = New System.Drawing.Size(449, 165)
		Me.Impayés.Location = New System.Drawing.Point(9, 3)
		Me.Impayés.TabIndex = 3
		Me.Impayés.Name = "Impayés"
		'
		'impaye_perso
		'
		Me.impaye_perso.Size = New System.Drawing.Size(422, 98)
		Me.impaye_perso.Location = New System.Drawing.Point(10, 24)
		Me.impaye_perso.TabIndex = 1
		Me.impaye_perso.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.impaye_perso.BackColor = System.Drawing.SystemColors.Window
		Me.impaye_perso.CausesValidation = True
		Me.impaye_perso.Enabled = True
		Me.impaye_perso.ForeColor = System.Drawing.SystemColors.WindowText
		Me.impaye_perso.IntegralHeight = True
		Me.impaye_perso.Cursor = System.Windows.Forms.Cursors.Default
		Me.impaye_perso.SelectionMode = System.Windows.Forms.SelectionMode.One
		Me.impaye_perso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.impaye_perso.Sorted = False
		Me.impaye_perso.TabStop = True
		Me.impaye_perso.Visible = True
		Me.impaye_perso.MultiColumn = False
		Me.impaye_perso.Name = "impaye_perso"
		'
		'total_perso
		'
		Me.total_perso.BackColor = System.Drawing.Color.White
		Me.total_perso.Size = New System.Drawing.Size(113, 24)
		Me.total_perso.Location = New System.Drawing.Point(315, 127)
		Me.total_perso.TabIndex = 2
		Me.total_perso.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me.total_perso.Enabled = True
		Me.total_perso.ForeColor = System.Drawing.SystemColors.ControlText
		Me.total_perso.Cursor = System.Windows.Forms.Cursors.Default
		Me.total_perso.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.total_perso.UseMnemonic = True
		Me.total_perso.Visible = True
		Me.total_perso.AutoSize = False
		Me.total_perso.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.total_perso.Name = "total_perso"
		'
		'_zz_0
		'
		Me._zz_0.BackColor = System.Drawing.Color.Transparent
		Me._zz_0.Text = "Total :"
		Me._zz_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._zz_0.Size = New System.Drawing.Size(45, 16)
		Me._zz_0.Location = New System.Drawing.Point(265, 134)
		Me._zz_0.TabIndex = 4
		Me._zz_0.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me._zz_0.Enabled = True
		Me._zz_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._zz_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._zz_0.UseMnemonic = True
		Me._zz_0.Visible = True
		Me._zz_0.AutoSize = True
		Me._zz_0.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._zz_0.Name = "_zz_0"
		'
		'ok
		'
		Me.ok.Text = "OK"
		Me.ok.Size = New System.Drawing.Size(85, 24)
		Me.ok.Location = New System.Drawing.Point(480, 36)
		Me.ok.TabIndex = 0
		Me.ok.Name = "ok"
		Me.Controls.Add(Me.Impayés)
		Me.Controls.Add(Me.ok)
		Impayés.Controls.Add(Me.impaye_perso)
		Impayés.Controls.Add(Me.total_perso)
		Impayés.Controls.Add(Me._zz_0)
		Me.Impayés.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
