Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmparregroup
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
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents ListView1 As System.Windows.Forms.ListView
	Public WithEvents Command2 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.ListView1 = New System.Windows.Forms.ListView()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.SuspendLayout()
		Me.Label1.Location = New System.Drawing.Point(12, 9)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(560, 20)
		Me.ListView1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.ListView1.Columns.Add("Code", 80)
		Me.ListView1.Columns.Add("Libellé", 450)
		Me.ListView1.FullRowSelect = True
		Me.ListView1.Location = New System.Drawing.Point(12, 32)
		Me.ListView1.Name = "ListView1"
		Me.ListView1.Size = New System.Drawing.Size(560, 340)
		Me.ListView1.TabIndex = 0
		Me.ListView1.View = System.Windows.Forms.View.Details
		Me.Command2.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.Command2.Location = New System.Drawing.Point(482, 382)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(90, 25)
		Me.Command2.TabIndex = 1
		Me.Command2.Text = "&Fermer"
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(584, 419)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.ListView1)
		Me.Controls.Add(Me.Command2)
		Me.MinimizeBox = False
		Me.Name = "frmparregroup"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Paramètres Codes Regroupement CCAM"
		Me.ResumeLayout(False)
	End Sub
End Class
End Namespace
