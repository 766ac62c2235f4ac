<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmChoixAldConsult
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents lald As System.Windows.Forms.ListBox
    Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lald = New System.Windows.Forms.ListBox()
        Me.ok = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lald
        '
        Me.lald.Location = New System.Drawing.Point(12, 12)
        Me.lald.Name = "lald"
        Me.lald.Size = New System.Drawing.Size(460, 108)
        Me.lald.TabIndex = 0
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(304, 128)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(80, 26)
        Me.ok.TabIndex = 1
        Me.ok.Text = "OK"
        '
        'annule
        '
        Me.annule.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.annule.Location = New System.Drawing.Point(392, 128)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(80, 26)
        Me.annule.TabIndex = 2
        Me.annule.Text = "Annuler"
        '
        'FrmChoixAldConsult
        '
        Me.AcceptButton = Me.ok
        Me.CancelButton = Me.annule
        Me.ClientSize = New System.Drawing.Size(484, 166)
        Me.Controls.Add(Me.lald)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.annule)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmChoixAldConsult"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ALD concernée par la consultation"
        Me.ResumeLayout(False)
    End Sub
End Class
