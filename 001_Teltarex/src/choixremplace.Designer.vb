<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class choixremplace
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents List1 As System.Windows.Forms.ListBox
    Public WithEvents Command1 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.List1 = New System.Windows.Forms.ListBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(12, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(400, 20)
        Me.Label1.Text = "Facturer en remplacement de :"
        Me.List1.Location = New System.Drawing.Point(12, 36)
        Me.List1.Name = "List1"
        Me.List1.Size = New System.Drawing.Size(400, 108)
        Me.List1.TabIndex = 0
        Me.Command1.Location = New System.Drawing.Point(322, 154)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(90, 25)
        Me.Command1.TabIndex = 1
        Me.Command1.Text = "&OK"
        Me.AcceptButton = Me.Command1
        Me.ClientSize = New System.Drawing.Size(424, 191)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.List1)
        Me.Controls.Add(Me.Command1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "choixremplace"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Remplacement"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
