<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmglossaire
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents lglossaire As System.Windows.Forms.Label
    Public WithEvents liste As System.Windows.Forms.ListBox
    Public WithEvents apercu As System.Windows.Forms.TextBox
    Public WithEvents inserer As System.Windows.Forms.Button
    Public WithEvents modifier As System.Windows.Forms.Button
    Public WithEvents nouveau As System.Windows.Forms.Button
    Public WithEvents fermer As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.lglossaire = New System.Windows.Forms.Label()
        Me.liste = New System.Windows.Forms.ListBox()
        Me.apercu = New System.Windows.Forms.TextBox()
        Me.inserer = New System.Windows.Forms.Button()
        Me.modifier = New System.Windows.Forms.Button()
        Me.nouveau = New System.Windows.Forms.Button()
        Me.fermer = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lglossaire
        '
        Me.lglossaire.Location = New System.Drawing.Point(4, 4)
        Me.lglossaire.Name = "lglossaire"
        Me.lglossaire.Size = New System.Drawing.Size(312, 18)
        '
        'liste
        '
        Me.liste.Location = New System.Drawing.Point(4, 24)
        Me.liste.Name = "liste"
        Me.liste.Size = New System.Drawing.Size(312, 134)
        Me.liste.TabIndex = 0
        '
        'apercu
        '
        Me.apercu.Location = New System.Drawing.Point(4, 162)
        Me.apercu.Multiline = True
        Me.apercu.Name = "apercu"
        Me.apercu.ReadOnly = True
        Me.apercu.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.apercu.Size = New System.Drawing.Size(312, 56)
        Me.apercu.TabStop = False
        '
        'inserer
        '
        Me.inserer.Location = New System.Drawing.Point(4, 222)
        Me.inserer.Name = "inserer"
        Me.inserer.Size = New System.Drawing.Size(75, 24)
        Me.inserer.TabIndex = 1
        Me.inserer.Text = "Insérer"
        '
        'modifier
        '
        Me.modifier.Location = New System.Drawing.Point(83, 222)
        Me.modifier.Name = "modifier"
        Me.modifier.Size = New System.Drawing.Size(75, 24)
        Me.modifier.TabIndex = 2
        Me.modifier.Text = "Modifier"
        '
        'nouveau
        '
        Me.nouveau.Location = New System.Drawing.Point(162, 222)
        Me.nouveau.Name = "nouveau"
        Me.nouveau.Size = New System.Drawing.Size(75, 24)
        Me.nouveau.TabIndex = 3
        Me.nouveau.Text = "Nouveau"
        '
        'fermer
        '
        Me.fermer.Location = New System.Drawing.Point(241, 222)
        Me.fermer.Name = "fermer"
        Me.fermer.Size = New System.Drawing.Size(75, 24)
        Me.fermer.TabIndex = 4
        Me.fermer.Text = "Fermer"
        '
        'frmglossaire
        '
        Me.ClientSize = New System.Drawing.Size(320, 250)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.lglossaire, Me.liste, Me.apercu, Me.inserer, Me.modifier, Me.nouveau, Me.fermer})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "frmglossaire"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Abrégé-glossaire"
        Me.TopMost = True
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
