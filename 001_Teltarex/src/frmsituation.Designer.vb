<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmsituation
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
	Public WithEvents csituation As System.Windows.Forms.ComboBox
    Public WithEvents ok As System.Windows.Forms.Button
    '''NOTE: The following procedure is required by the Windows Form Designer
    '''It can be modified using the Windows Form Designer.
    '''Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmsituation))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.csituation = New System.Windows.Forms.ComboBox
        Me.ok = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = "Choix d'une situation"
        Me.ClientSize = New System.Drawing.Size(322, 90)
        Me.Location = New System.Drawing.Point(225, 215)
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
        Me.Name = "frmsituation"
        Me.csituation.ForeColor = System.Drawing.Color.FromARGB(Int(128), Int(0), Int(0))
        Me.csituation.Size = New System.Drawing.Size(273, 21)
        Me.csituation.Location = New System.Drawing.Point(24, 16)
        Me.csituation.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.csituation.TabIndex = 1
        Me.csituation.BackColor = System.Drawing.SystemColors.Window
        Me.csituation.CausesValidation = True
        Me.csituation.Enabled = True
        Me.csituation.IntegralHeight = True
        Me.csituation.Cursor = System.Windows.Forms.Cursors.Default
        Me.csituation.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.csituation.Sorted = False
        Me.csituation.TabStop = True
        Me.csituation.Visible = True
        Me.csituation.Name = "csituation"
        Me.ok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ok.Text = "OK"
        Me.AcceptButton = Me.ok
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.Location = New System.Drawing.Point(112, 48)
        Me.ok.TabIndex = 0
        Me.ok.BackColor = System.Drawing.SystemColors.Control
        Me.ok.CausesValidation = True
        Me.ok.Enabled = True
        Me.ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ok.Cursor = System.Windows.Forms.Cursors.Default
        Me.ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ok.TabStop = True
        Me.ok.Name = "ok"
        Me.Controls.Add(csituation)
        Me.Controls.Add(ok)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
