<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class EDITRTF
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = My.Forms.FrmMdi
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents tout As System.Windows.Forms.GroupBox
    Public WithEvents barre As System.Windows.Forms.ToolStrip
    Public WithEvents Bold As System.Windows.Forms.ToolStripButton
    Public WithEvents Italic As System.Windows.Forms.ToolStripButton
    Public WithEvents Under As System.Windows.Forms.ToolStripButton
    Public WithEvents Strike As System.Windows.Forms.ToolStripButton
    Public WithEvents Cmdcolors As System.Windows.Forms.ToolStripButton
    Public WithEvents texte As TexteRTF
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tout = New System.Windows.Forms.GroupBox()
        Me.barre = New System.Windows.Forms.ToolStrip()
        Me.Bold = New System.Windows.Forms.ToolStripButton()
        Me.Italic = New System.Windows.Forms.ToolStripButton()
        Me.Under = New System.Windows.Forms.ToolStripButton()
        Me.Strike = New System.Windows.Forms.ToolStripButton()
        Me.Cmdcolors = New System.Windows.Forms.ToolStripButton()
        Me.texte = New TexteRTF()
        Me.enregistre = New System.Windows.Forms.Button()
        Me.imprime = New System.Windows.Forms.Button()
        Me.retour = New System.Windows.Forms.Button()
        Me.tout.SuspendLayout()
        Me.barre.SuspendLayout()
        Me.SuspendLayout()
        '
        'barre
        '
        Me.barre.Dock = System.Windows.Forms.DockStyle.None
        Me.barre.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Bold, Me.Italic, Me.Under, Me.Strike, Me.Cmdcolors})
        Me.barre.Location = New System.Drawing.Point(8, 16)
        Me.barre.Name = "barre"
        Me.Bold.CheckOnClick = True
        Me.Bold.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Bold.Name = "Bold"
        Me.Bold.Text = "G"
        Me.Bold.ToolTipText = "Gras"
        Me.Italic.CheckOnClick = True
        Me.Italic.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Italic)
        Me.Italic.Name = "Italic"
        Me.Italic.Text = "I"
        Me.Italic.ToolTipText = "Italique"
        Me.Under.CheckOnClick = True
        Me.Under.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Underline)
        Me.Under.Name = "Under"
        Me.Under.Text = "S"
        Me.Under.ToolTipText = "Souligné"
        Me.Strike.CheckOnClick = True
        Me.Strike.Font = New System.Drawing.Font("Arial", 9.0!, System.Drawing.FontStyle.Strikeout)
        Me.Strike.Name = "Strike"
        Me.Strike.Text = "B"
        Me.Strike.ToolTipText = "Barré"
        Me.Cmdcolors.Name = "Cmdcolors"
        Me.Cmdcolors.Text = "Couleur"
        '
        'texte
        '
        Me.texte.AcceptsTab = True
        Me.texte.HideSelection = False
        Me.texte.Location = New System.Drawing.Point(8, 44)
        Me.texte.Name = "texte"
        Me.texte.Size = New System.Drawing.Size(744, 420)
        Me.texte.TabIndex = 0
        '
        'enregistre
        '
        Me.enregistre.Location = New System.Drawing.Point(8, 472)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.Size = New System.Drawing.Size(100, 28)
        Me.enregistre.TabIndex = 1
        Me.enregistre.Text = "Enregistrer"
        '
        'imprime
        '
        Me.imprime.Location = New System.Drawing.Point(116, 472)
        Me.imprime.Name = "imprime"
        Me.imprime.Size = New System.Drawing.Size(100, 28)
        Me.imprime.TabIndex = 2
        Me.imprime.Text = "Imprimer"
        '
        'retour
        '
        Me.retour.Location = New System.Drawing.Point(652, 472)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(100, 28)
        Me.retour.TabIndex = 3
        Me.retour.Text = "Retour"
        '
        'tout
        '
        Me.tout.Controls.AddRange(New System.Windows.Forms.Control() {Me.barre, Me.texte, Me.enregistre, Me.imprime, Me.retour})
        Me.tout.Location = New System.Drawing.Point(0, 0)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(760, 508)
        Me.tout.Text = "Traitement de texte"
        '
        'EDITRTF
        '
        Me.ClientSize = New System.Drawing.Size(770, 516)
        Me.Controls.Add(Me.tout)
        Me.KeyPreview = True
        Me.Name = "EDITRTF"
        Me.Text = "Traitement de texte"
        Me.barre.ResumeLayout(False)
        Me.barre.PerformLayout()
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        Me.ResumeLayout(False)
    End Sub
End Class
