<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class Formoptps1
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents Coordination As System.Windows.Forms.CheckBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents TDateInstall As System.Windows.Forms.TextBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents TDateZone As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Coordination = New System.Windows.Forms.CheckBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TDateInstall = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TDateZone = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Coordination.Location = New System.Drawing.Point(12, 12)
        Me.Coordination.Name = "Coordination"
        Me.Coordination.Size = New System.Drawing.Size(300, 20)
        Me.Coordination.TabIndex = 0
        Me.Coordination.Text = "Option de coordination"
        Me.Label1.Location = New System.Drawing.Point(12, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(220, 20)
        Me.Label1.Text = "Première installation (jj/mm/aaaa) :"
        Me.TDateInstall.Location = New System.Drawing.Point(240, 42)
        Me.TDateInstall.MaxLength = 10
        Me.TDateInstall.Name = "TDateInstall"
        Me.TDateInstall.Size = New System.Drawing.Size(90, 20)
        Me.TDateInstall.TabIndex = 1
        Me.Label2.Location = New System.Drawing.Point(12, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(220, 20)
        Me.Label2.Text = "Zone sous-médicalisée (jj/mm/aaaa) :"
        Me.TDateZone.Location = New System.Drawing.Point(240, 70)
        Me.TDateZone.MaxLength = 10
        Me.TDateZone.Name = "TDateZone"
        Me.TDateZone.Size = New System.Drawing.Size(90, 20)
        Me.TDateZone.TabIndex = 2
        Me.Command1.Location = New System.Drawing.Point(240, 104)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(90, 25)
        Me.Command1.TabIndex = 3
        Me.Command1.Text = "&OK"
        Me.AcceptButton = Me.Command1
        Me.ClientSize = New System.Drawing.Size(344, 141)
        Me.Controls.Add(Me.Coordination)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.TDateInstall)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.TDateZone)
        Me.Controls.Add(Me.Command1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Formoptps1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Options du praticien"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
