<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmmessage
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Cmderreur As System.Windows.Forms.Button
    Public WithEvents ok As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Cmderreur = New System.Windows.Forms.Button()
        Me.ok = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Text1
        '
        Me.Text1.Location = New System.Drawing.Point(12, 12)
        Me.Text1.Multiline = True
        Me.Text1.Name = "Text1"
        Me.Text1.ReadOnly = True
        Me.Text1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Text1.Size = New System.Drawing.Size(460, 200)
        Me.Text1.TabIndex = 0
        '
        'Cmderreur
        '
        Me.Cmderreur.Location = New System.Drawing.Point(12, 222)
        Me.Cmderreur.Name = "Cmderreur"
        Me.Cmderreur.Size = New System.Drawing.Size(120, 26)
        Me.Cmderreur.TabIndex = 1
        Me.Cmderreur.Text = "Imprimer"
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(392, 222)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(80, 26)
        Me.ok.TabIndex = 2
        Me.ok.Text = "OK"
        '
        'frmmessage
        '
        Me.AcceptButton = Me.ok
        Me.ClientSize = New System.Drawing.Size(484, 260)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Cmderreur)
        Me.Controls.Add(Me.ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmmessage"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
