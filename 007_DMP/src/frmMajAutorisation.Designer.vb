<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMajAutorisation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMajAutorisation))
        Me.cbMedecinTraitant = New System.Windows.Forms.CheckBox()
        Me.cbAutorisationAcces = New System.Windows.Forms.CheckBox()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.bt_fermer = New System.Windows.Forms.Button()
        Me.btEnvoyerMT = New System.Windows.Forms.Button()
        Me.btEnvoyer = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'cbMedecinTraitant
        '
        Me.cbMedecinTraitant.AutoSize = True
        Me.cbMedecinTraitant.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMedecinTraitant.ForeColor = System.Drawing.Color.SteelBlue
        Me.cbMedecinTraitant.Location = New System.Drawing.Point(21, 111)
        Me.cbMedecinTraitant.Name = "cbMedecinTraitant"
        Me.cbMedecinTraitant.Size = New System.Drawing.Size(360, 17)
        Me.cbMedecinTraitant.TabIndex = 0
        Me.cbMedecinTraitant.Text = "M’attribuer le statut de médecin traitant pour le DMP de M/Mme XXXX."
        Me.cbMedecinTraitant.UseVisualStyleBackColor = True
        Me.cbMedecinTraitant.Visible = False
        '
        'cbAutorisationAcces
        '
        Me.cbAutorisationAcces.AutoSize = True
        Me.cbAutorisationAcces.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAutorisationAcces.ForeColor = System.Drawing.Color.SteelBlue
        Me.cbAutorisationAcces.Location = New System.Drawing.Point(21, 73)
        Me.cbAutorisationAcces.Name = "cbAutorisationAcces"
        Me.cbAutorisationAcces.Size = New System.Drawing.Size(372, 17)
        Me.cbAutorisationAcces.TabIndex = 1
        Me.cbAutorisationAcces.Text = "Le Patient (ou son représentant légal) m'a autorisé à accéder à son DMP"
        Me.cbAutorisationAcces.UseVisualStyleBackColor = True
        '
        'TextBox1
        '
        Me.TextBox1.BackColor = System.Drawing.Color.White
        Me.TextBox1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox1.Enabled = False
        Me.TextBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox1.ForeColor = System.Drawing.Color.SteelBlue
        Me.TextBox1.Location = New System.Drawing.Point(21, 22)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(377, 34)
        Me.TextBox1.TabIndex = 4
        Me.TextBox1.Text = "Confirmez-vous que M/Mme XXXX (ou son représentant légal) vous autorise à accéder" & 
    " à son DMP ?"
        '
        'bt_fermer
        '
        Me.bt_fermer.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_fermer.ForeColor = System.Drawing.Color.Black
        Me.bt_fermer.Location = New System.Drawing.Point(340, 158)
        Me.bt_fermer.Margin = New System.Windows.Forms.Padding(0)
        Me.bt_fermer.Name = "bt_fermer"
        Me.bt_fermer.Size = New System.Drawing.Size(85, 28)
        Me.bt_fermer.TabIndex = 33
        Me.bt_fermer.Text = "&Fermer"
        Me.bt_fermer.UseVisualStyleBackColor = True
        '
        'btEnvoyerMT
        '
        Me.btEnvoyerMT.Image = My.Resources.Resources.ARW02RT
        Me.btEnvoyerMT.Location = New System.Drawing.Point(422, 109)
        Me.btEnvoyerMT.Name = "btEnvoyerMT"
        Me.btEnvoyerMT.Size = New System.Drawing.Size(28, 19)
        Me.btEnvoyerMT.TabIndex = 34
        Me.btEnvoyerMT.UseVisualStyleBackColor = True
        Me.btEnvoyerMT.Visible = False
        '
        'btEnvoyer
        '
        Me.btEnvoyer.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btEnvoyer.Image = My.Resources.Resources.BoutonGenerique_20x20
        Me.btEnvoyer.Location = New System.Drawing.Point(132, 140)
        Me.btEnvoyer.Name = "btEnvoyer"
        Me.btEnvoyer.Size = New System.Drawing.Size(135, 43)
        Me.btEnvoyer.TabIndex = 3
        Me.btEnvoyer.Text = "Envoyer"
        Me.btEnvoyer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btEnvoyer.UseVisualStyleBackColor = True
        '
        'frmMajAutorisation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(453, 195)
        Me.Controls.Add(Me.btEnvoyerMT)
        Me.Controls.Add(Me.bt_fermer)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.btEnvoyer)
        Me.Controls.Add(Me.cbAutorisationAcces)
        Me.Controls.Add(Me.cbMedecinTraitant)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMajAutorisation"
        Me.Text = "Mise a Jour de l'Autorisation d'Accès"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbMedecinTraitant As CheckBox
    Friend WithEvents cbAutorisationAcces As CheckBox
    Friend WithEvents btEnvoyer As Button
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents bt_fermer As Button
    Friend WithEvents btEnvoyerMT As Button
End Class
