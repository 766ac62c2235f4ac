' A fixed white dialog with no close box, centered on screen, showing one label.
Option Compare Text
''' <summary>
''' Window shown while a database is compacted (Label1 names the base).
''' </summary>
Friend Class Compact
	Inherits System.Windows.Forms.Form
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.SuspendLayout()
		Me.Label1.Location = New System.Drawing.Point(8, 16)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(392, 40)
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.BackColor = System.Drawing.Color.White
		Me.ClientSize = New System.Drawing.Size(408, 72)
		Me.ControlBox = False
		Me.Controls.Add(Me.Label1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Name = "Compact"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Compactage de la base de données"
		Me.ResumeLayout(False)
	End Sub
End Class
