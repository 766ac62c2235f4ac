<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmRPatient
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents _z_0 As System.Windows.Forms.Label
    Public WithEvents tnom As System.Windows.Forms.TextBox
    Public WithEvents lnom As System.Windows.Forms.ListBox
    Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents nouveau As System.Windows.Forms.Button
    Public WithEvents etendue As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._z_0 = New System.Windows.Forms.Label()
        Me.tnom = New System.Windows.Forms.TextBox()
        Me.lnom = New System.Windows.Forms.ListBox()
        Me.ok = New System.Windows.Forms.Button()
        Me.nouveau = New System.Windows.Forms.Button()
        Me.etendue = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        '_z_0
        '
        Me._z_0.Location = New System.Drawing.Point(12, 15)
        Me._z_0.Name = "_z_0"
        Me._z_0.Size = New System.Drawing.Size(130, 20)
        Me._z_0.Text = "Nom du patient"
        '
        'tnom
        '
        Me.tnom.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.tnom.Location = New System.Drawing.Point(148, 12)
        Me.tnom.Name = "tnom"
        Me.tnom.Size = New System.Drawing.Size(260, 20)
        Me.tnom.TabIndex = 0
        '
        'lnom
        '
        Me.lnom.Location = New System.Drawing.Point(12, 42)
        Me.lnom.Name = "lnom"
        Me.lnom.Size = New System.Drawing.Size(396, 238)
        Me.lnom.TabIndex = 1
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(420, 42)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(130, 28)
        Me.ok.TabIndex = 2
        Me.ok.Text = "Ouvrir le dossier"
        '
        'nouveau
        '
        Me.nouveau.Location = New System.Drawing.Point(420, 78)
        Me.nouveau.Name = "nouveau"
        Me.nouveau.Size = New System.Drawing.Size(130, 28)
        Me.nouveau.TabIndex = 3
        Me.nouveau.Text = "Nouveau patient"
        '
        'etendue
        '
        Me.etendue.Location = New System.Drawing.Point(420, 114)
        Me.etendue.Name = "etendue"
        Me.etendue.Size = New System.Drawing.Size(130, 28)
        Me.etendue.TabIndex = 4
        Me.etendue.Text = "Recherche étendue"
        '
        'annule
        '
        Me.annule.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.annule.Location = New System.Drawing.Point(420, 252)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(130, 28)
        Me.annule.TabIndex = 5
        Me.annule.Text = "Annuler"
        '
        'frmRPatient
        '
        Me.AcceptButton = Me.ok
        Me.CancelButton = Me.annule
        Me.ClientSize = New System.Drawing.Size(562, 292)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me._z_0, Me.tnom, Me.lnom, Me.ok, Me.nouveau, Me.etendue, Me.annule})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRPatient"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Recherche d'un patient"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
