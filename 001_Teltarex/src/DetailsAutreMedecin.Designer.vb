<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class DetailsAutreMedecin
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents TNom As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents TSpecialite As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TNom = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TSpecialite = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 20)
        Me.Label1.Text = "Nom :"
        Me.TNom.Location = New System.Drawing.Point(112, 12)
        Me.TNom.Name = "TNom"
        Me.TNom.Size = New System.Drawing.Size(260, 20)
        Me.TNom.TabIndex = 0
        Me.Label2.Location = New System.Drawing.Point(12, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 20)
        Me.Label2.Text = "Spécialité :"
        Me.TSpecialite.Location = New System.Drawing.Point(112, 42)
        Me.TSpecialite.Name = "TSpecialite"
        Me.TSpecialite.Size = New System.Drawing.Size(260, 20)
        Me.TSpecialite.TabIndex = 1
        Me.Command1.Location = New System.Drawing.Point(184, 76)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(90, 25)
        Me.Command1.TabIndex = 2
        Me.Command1.Text = "&OK"
        Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command2.Location = New System.Drawing.Point(282, 76)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(90, 25)
        Me.Command2.TabIndex = 3
        Me.Command2.Text = "&Annuler"
        Me.AcceptButton = Me.Command1
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(384, 113)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TNom)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TSpecialite)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Command2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DetailsAutreMedecin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Autre médecin"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
