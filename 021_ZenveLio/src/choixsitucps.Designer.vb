Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class choixsitucps
	Inherits System.Windows.Forms.Form
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso components IsNot Nothing Then components.Dispose()
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public WithEvents List1 As System.Windows.Forms.ListBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.List1 = New System.Windows.Forms.ListBox()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		Me.List1.Location = New System.Drawing.Point(8, 8)
		Me.List1.Name = "List1"
		Me.List1.Size = New System.Drawing.Size(400, 108)
		Me.List1.TabIndex = 0
		Me.Command1.Location = New System.Drawing.Point(218, 122)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(92, 25)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "&OK"
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.Location = New System.Drawing.Point(316, 122)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(92, 25)
		Me.Command2.TabIndex = 2
		Me.Command2.Text = "&Annuler"
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(416, 155)
		Me.Controls.Add(Me.List1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "choixsitucps"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Situations CPS"
		Me.ResumeLayout(False)
	End Sub
End Class
End Namespace
