<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTerminalCB
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents MenuSysTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents MenuPaiement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuFonctions As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuQuitter As System.Windows.Forms.ToolStripMenuItem

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.MenuSysTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.MenuPaiement = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuFonctions = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuQuitter = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuSysTray.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuSysTray
        '
        Me.MenuSysTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuPaiement, Me.MenuFonctions, Me.MenuQuitter})
        Me.MenuSysTray.Name = "MenuSysTray"
        '
        'MenuPaiement
        '
        Me.MenuPaiement.Name = "MenuPaiement"
        Me.MenuPaiement.Text = "Paiement par carte bancaire..."
        '
        'MenuFonctions
        '
        Me.MenuFonctions.Name = "MenuFonctions"
        Me.MenuFonctions.Text = "Fonctions du terminal..."
        '
        'MenuQuitter
        '
        Me.MenuQuitter.Name = "MenuQuitter"
        Me.MenuQuitter.Text = "Quitter"
        '
        'frmTerminalCB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(240, 40)
        Me.Name = "frmTerminalCB"
        Me.ShowInTaskbar = False
        Me.Text = "FISI - Paiement Carte Bancaire (Ascom)"
        Me.MenuSysTray.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
