<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMajStatutDocument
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMajStatutDocument))
        Me.cbNouveauStatut = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btMaj = New System.Windows.Forms.Button()
        Me.lblBrisDeGlace = New System.Windows.Forms.Label()
        Me.bt_fermer = New System.Windows.Forms.Button()
        Me.lblEtatDocument = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'cbNouveauStatut
        '
        Me.cbNouveauStatut.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.cbNouveauStatut.FormattingEnabled = True
        Me.cbNouveauStatut.Items.AddRange(New Object() {"Archiver", "Desarchiver", "ArchiverPatient", "DesarchiverPatient", "Obsolète", "Supprimer", "SupprimerPatient"})
        Me.cbNouveauStatut.Location = New System.Drawing.Point(29, 70)
        Me.cbNouveauStatut.Name = "cbNouveauStatut"
        Me.cbNouveauStatut.Size = New System.Drawing.Size(190, 21)
        Me.cbNouveauStatut.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.Location = New System.Drawing.Point(12, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(103, 16)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Nouveau Statut :"
        '
        'btMaj
        '
        Me.btMaj.Font = New System.Drawing.Font("Tahoma", 12.0!)
        Me.btMaj.Image = Global.DMP.My.Resources.Resources.BoutonGenerique_20x20
        Me.btMaj.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btMaj.Location = New System.Drawing.Point(29, 97)
        Me.btMaj.Name = "btMaj"
        Me.btMaj.Size = New System.Drawing.Size(190, 43)
        Me.btMaj.TabIndex = 2
        Me.btMaj.Text = "Mettre à Jour"
        Me.btMaj.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btMaj.UseVisualStyleBackColor = True
        '
        'lblBrisDeGlace
        '
        Me.lblBrisDeGlace.AutoSize = True
        Me.lblBrisDeGlace.ForeColor = System.Drawing.Color.Red
        Me.lblBrisDeGlace.Location = New System.Drawing.Point(185, 0)
        Me.lblBrisDeGlace.Name = "lblBrisDeGlace"
        Me.lblBrisDeGlace.Size = New System.Drawing.Size(70, 13)
        Me.lblBrisDeGlace.TabIndex = 28
        Me.lblBrisDeGlace.Text = "Bris de Glace"
        Me.lblBrisDeGlace.Visible = False
        '
        'bt_fermer
        '
        Me.bt_fermer.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_fermer.ForeColor = System.Drawing.Color.Black
        Me.bt_fermer.Location = New System.Drawing.Point(161, 157)
        Me.bt_fermer.Margin = New System.Windows.Forms.Padding(0)
        Me.bt_fermer.Name = "bt_fermer"
        Me.bt_fermer.Size = New System.Drawing.Size(85, 28)
        Me.bt_fermer.TabIndex = 32
        Me.bt_fermer.Text = "&Fermer"
        Me.bt_fermer.UseVisualStyleBackColor = True
        '
        'lblEtatDocument
        '
        Me.lblEtatDocument.AutoSize = True
        Me.lblEtatDocument.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblEtatDocument.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblEtatDocument.Location = New System.Drawing.Point(12, 21)
        Me.lblEtatDocument.Name = "lblEtatDocument"
        Me.lblEtatDocument.Size = New System.Drawing.Size(103, 16)
        Me.lblEtatDocument.TabIndex = 33
        Me.lblEtatDocument.Text = "Etat Document : "
        '
        'frmMajStatutDocument
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(255, 194)
        Me.Controls.Add(Me.lblEtatDocument)
        Me.Controls.Add(Me.bt_fermer)
        Me.Controls.Add(Me.lblBrisDeGlace)
        Me.Controls.Add(Me.btMaj)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbNouveauStatut)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmMajStatutDocument"
        Me.Text = "Mise a Jour Statut Document"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbNouveauStatut As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btMaj As System.Windows.Forms.Button
    Friend WithEvents lblBrisDeGlace As System.Windows.Forms.Label
    Friend WithEvents bt_fermer As System.Windows.Forms.Button
    Friend WithEvents lblEtatDocument As System.Windows.Forms.Label
End Class
