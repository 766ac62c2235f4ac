<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class MsgBoxCheckboxFrm
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents LMessage As System.Windows.Forms.Label
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents ok As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.LMessage = New System.Windows.Forms.Label()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.ok = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'LMessage
        '
        Me.LMessage.Location = New System.Drawing.Point(12, 12)
        Me.LMessage.Name = "LMessage"
        Me.LMessage.Size = New System.Drawing.Size(400, 60)
        Me.LMessage.TabIndex = 0
        '
        'CheckBox1
        '
        Me.CheckBox1.Location = New System.Drawing.Point(12, 80)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(300, 24)
        Me.CheckBox1.TabIndex = 1
        '
        'ok
        '
        Me.ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ok.Location = New System.Drawing.Point(332, 80)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(80, 24)
        Me.ok.TabIndex = 2
        Me.ok.Text = "OK"
        '
        'MsgBoxCheckboxFrm
        '
        Me.AcceptButton = Me.ok
        Me.ClientSize = New System.Drawing.Size(424, 116)
        Me.Controls.Add(Me.LMessage)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MsgBoxCheckboxFrm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
    End Sub
End Class
