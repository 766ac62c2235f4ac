<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmdialog
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents lmessage As System.Windows.Forms.Label
    Public WithEvents _choix_1 As System.Windows.Forms.Button
    Public WithEvents _choix_2 As System.Windows.Forms.Button
    Public WithEvents _choix_3 As System.Windows.Forms.Button
    Public WithEvents check As System.Windows.Forms.CheckBox

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lmessage = New System.Windows.Forms.Label()
        Me._choix_1 = New System.Windows.Forms.Button()
        Me._choix_2 = New System.Windows.Forms.Button()
        Me._choix_3 = New System.Windows.Forms.Button()
        Me.check = New System.Windows.Forms.CheckBox()
        Me.SuspendLayout()
        '
        'lmessage
        '
        Me.lmessage.Location = New System.Drawing.Point(12, 12)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Size = New System.Drawing.Size(436, 48)
        Me.lmessage.TabIndex = 0
        '
        '_choix_1
        '
        Me._choix_1.Location = New System.Drawing.Point(12, 68)
        Me._choix_1.Name = "_choix_1"
        Me._choix_1.Size = New System.Drawing.Size(140, 28)
        Me._choix_1.TabIndex = 1
        '
        '_choix_2
        '
        Me._choix_2.Location = New System.Drawing.Point(160, 68)
        Me._choix_2.Name = "_choix_2"
        Me._choix_2.Size = New System.Drawing.Size(140, 28)
        Me._choix_2.TabIndex = 2
        '
        '_choix_3
        '
        Me._choix_3.Location = New System.Drawing.Point(308, 68)
        Me._choix_3.Name = "_choix_3"
        Me._choix_3.Size = New System.Drawing.Size(140, 28)
        Me._choix_3.TabIndex = 3
        '
        'check
        '
        Me.check.Location = New System.Drawing.Point(12, 104)
        Me.check.Name = "check"
        Me.check.Size = New System.Drawing.Size(436, 24)
        Me.check.TabIndex = 4
        '
        'frmdialog
        '
        Me.ClientSize = New System.Drawing.Size(460, 136)
        Me.Controls.Add(Me.lmessage)
        Me.Controls.Add(Me._choix_1)
        Me.Controls.Add(Me._choix_2)
        Me.Controls.Add(Me._choix_3)
        Me.Controls.Add(Me.check)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmdialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.ResumeLayout(False)
    End Sub
End Class
