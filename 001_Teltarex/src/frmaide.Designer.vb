<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmaide
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents texte As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.texte = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'texte
        '
        Me.texte.Dock = System.Windows.Forms.DockStyle.Fill
        Me.texte.Name = "texte"
        Me.texte.Padding = New System.Windows.Forms.Padding(6)
        Me.texte.TabIndex = 0
        '
        'frmaide
        '
        Me.BackColor = System.Drawing.Color.LightYellow
        Me.ClientSize = New System.Drawing.Size(300, 80)
        Me.ControlBox = False
        Me.Controls.Add(Me.texte)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmaide"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.TopMost = True
        Me.ResumeLayout(False)
    End Sub
End Class
