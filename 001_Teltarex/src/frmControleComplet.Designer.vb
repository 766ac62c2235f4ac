<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmControleComplet
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents lmessage As System.Windows.Forms.Label
    Public WithEvents lforcage As System.Windows.Forms.CheckedListBox
    Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lmessage = New System.Windows.Forms.Label()
        Me.lforcage = New System.Windows.Forms.CheckedListBox()
        Me.ok = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lmessage
        '
        Me.lmessage.Location = New System.Drawing.Point(12, 9)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Size = New System.Drawing.Size(560, 20)
        Me.lmessage.Text = "Cochez les contrôles à forcer :"
        '
        'lforcage
        '
        Me.lforcage.CheckOnClick = True
        Me.lforcage.HorizontalScrollbar = True
        Me.lforcage.Location = New System.Drawing.Point(12, 32)
        Me.lforcage.Name = "lforcage"
        Me.lforcage.Size = New System.Drawing.Size(560, 184)
        Me.lforcage.TabIndex = 0
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(404, 224)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(80, 26)
        Me.ok.TabIndex = 1
        Me.ok.Text = "OK"
        '
        'annule
        '
        Me.annule.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.annule.Location = New System.Drawing.Point(492, 224)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(80, 26)
        Me.annule.TabIndex = 2
        Me.annule.Text = "Annuler"
        '
        'frmControleComplet
        '
        Me.AcceptButton = Me.ok
        Me.CancelButton = Me.annule
        Me.ClientSize = New System.Drawing.Size(584, 262)
        Me.Controls.Add(Me.lmessage)
        Me.Controls.Add(Me.lforcage)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.annule)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmControleComplet"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Contrôle complet CCAM : règles à forcer"
        Me.ResumeLayout(False)
    End Sub
End Class
