Imports DMPLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAjoutAutorisation
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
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

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAjoutAutorisation))
        Me.TextBox2 = New System.Windows.Forms.TextBox
        Me.btEnvoyer = New System.Windows.Forms.Button
        Me.tbBrisDeGlace = New System.Windows.Forms.TextBox
        Me.lblBrisDeGlace = New System.Windows.Forms.Label
        Me.rbAutorisationAcces = New System.Windows.Forms.RadioButton
        Me.rbBrisDeGlace = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.bt_fermer = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TextBox2
        '
        Me.TextBox2.BackColor = System.Drawing.Color.White
        Me.TextBox2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TextBox2.Enabled = False
        Me.TextBox2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TextBox2.ForeColor = System.Drawing.Color.SteelBlue
        Me.TextBox2.Location = New System.Drawing.Point(34, 76)
        Me.TextBox2.Multiline = True
        Me.TextBox2.Name = "TextBox2"
        Me.TextBox2.Size = New System.Drawing.Size(349, 34)
        Me.TextBox2.TabIndex = 10
        Me.TextBox2.Text = "J'accède en urgence au DMP. Le patient est hors d'état d'exprimer sa volonté, et i" & _
            "l y a un risque immédiat pour sa santé (accès bris de glace)"
        '
        'btEnvoyer
        '
        Me.btEnvoyer.Image = My.Resources.Resources.BoutonGenerique_20x20
        Me.btEnvoyer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btEnvoyer.Location = New System.Drawing.Point(157, 225)
        Me.btEnvoyer.Name = "btEnvoyer"
        Me.btEnvoyer.Size = New System.Drawing.Size(90, 32)
        Me.btEnvoyer.TabIndex = 11
        Me.btEnvoyer.Text = "Envoyer"
        Me.btEnvoyer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btEnvoyer.UseVisualStyleBackColor = True
        '
        'tbBrisDeGlace
        '
        Me.tbBrisDeGlace.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.tbBrisDeGlace.Location = New System.Drawing.Point(12, 147)
        Me.tbBrisDeGlace.Multiline = True
        Me.tbBrisDeGlace.Name = "tbBrisDeGlace"
        Me.tbBrisDeGlace.Size = New System.Drawing.Size(402, 72)
        Me.tbBrisDeGlace.TabIndex = 12
        Me.tbBrisDeGlace.Visible = False
        '
        'lblBrisDeGlace
        '
        Me.lblBrisDeGlace.AutoSize = True
        Me.lblBrisDeGlace.Font = New System.Drawing.Font("Tahoma", 8.25!)
        Me.lblBrisDeGlace.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblBrisDeGlace.Location = New System.Drawing.Point(12, 131)
        Me.lblBrisDeGlace.Name = "lblBrisDeGlace"
        Me.lblBrisDeGlace.Size = New System.Drawing.Size(187, 13)
        Me.lblBrisDeGlace.TabIndex = 13
        Me.lblBrisDeGlace.Text = "Motif de l'accès en mode bris de glace"
        Me.lblBrisDeGlace.Visible = False
        '
        'rbAutorisationAcces
        '
        Me.rbAutorisationAcces.AutoSize = True
        Me.rbAutorisationAcces.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAutorisationAcces.ForeColor = System.Drawing.Color.SteelBlue
        Me.rbAutorisationAcces.Location = New System.Drawing.Point(16, 43)
        Me.rbAutorisationAcces.Name = "rbAutorisationAcces"
        Me.rbAutorisationAcces.Size = New System.Drawing.Size(371, 17)
        Me.rbAutorisationAcces.TabIndex = 14
        Me.rbAutorisationAcces.TabStop = True
        Me.rbAutorisationAcces.Text = "Le Patient (ou son représentant légal) m'a autorisé à accéder à son DMP"
        Me.rbAutorisationAcces.UseVisualStyleBackColor = True
        '
        'rbBrisDeGlace
        '
        Me.rbBrisDeGlace.AutoSize = True
        Me.rbBrisDeGlace.ForeColor = System.Drawing.Color.SteelBlue
        Me.rbBrisDeGlace.Location = New System.Drawing.Point(16, 76)
        Me.rbBrisDeGlace.Name = "rbBrisDeGlace"
        Me.rbBrisDeGlace.Size = New System.Drawing.Size(14, 13)
        Me.rbBrisDeGlace.TabIndex = 15
        Me.rbBrisDeGlace.TabStop = True
        Me.rbBrisDeGlace.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbBrisDeGlace)
        Me.GroupBox1.Controls.Add(Me.rbAutorisationAcces)
        Me.GroupBox1.Controls.Add(Me.TextBox2)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(404, 116)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Confirmez-vous que M/Mme XXXX (ou son représentant légal) vous autorise à accéder" & _
            " à son DMP ?"
        '
        'bt_fermer
        '
        Me.bt_fermer.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_fermer.ForeColor = System.Drawing.Color.Black
        Me.bt_fermer.Location = New System.Drawing.Point(332, 229)
        Me.bt_fermer.Margin = New System.Windows.Forms.Padding(0)
        Me.bt_fermer.Name = "bt_fermer"
        Me.bt_fermer.Size = New System.Drawing.Size(85, 28)
        Me.bt_fermer.TabIndex = 33
        Me.bt_fermer.Text = "&Fermer"
        Me.bt_fermer.UseVisualStyleBackColor = True
        '
        'frmAjoutAutorisation
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(426, 266)
        Me.Controls.Add(Me.bt_fermer)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.lblBrisDeGlace)
        Me.Controls.Add(Me.tbBrisDeGlace)
        Me.Controls.Add(Me.btEnvoyer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAjoutAutorisation"
        Me.Text = "Ajout d'Autorisation"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents btEnvoyer As System.Windows.Forms.Button
    Friend WithEvents tbBrisDeGlace As System.Windows.Forms.TextBox
    Friend WithEvents lblBrisDeGlace As System.Windows.Forms.Label
    Friend WithEvents rbAutorisationAcces As System.Windows.Forms.RadioButton
    Friend WithEvents rbBrisDeGlace As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents bt_fermer As System.Windows.Forms.Button
End Class
