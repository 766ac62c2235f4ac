Partial Class frmresume
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tout = New System.Windows.Forms.GroupBox
        Me.ccomplet = New System.Windows.Forms.Button
        Me.cconsult = New System.Windows.Forms.Button
        Me.cdocument = New System.Windows.Forms.Button
        Me.cbiologie = New System.Windows.Forms.Button
        Me.cimagerie = New System.Windows.Forms.Button
        Me.ccourrier = New System.Windows.Forms.Button
        Me.cmaquette = New System.Windows.Forms.Button
        Me.cdessin = New System.Windows.Forms.Button
        Me.mot_clef = New System.Windows.Forms.TextBox
        Me.lDossierRTF = New CTRLTeltarex.RichTextBoxPrintCtrl
        Me.t_aide = New System.Windows.Forms.PictureBox
        Me.BDetail = New System.Windows.Forms.Button
        Me.BPrintFSP = New System.Windows.Forms.Button
        Me.annule = New System.Windows.Forms.Button
        Me.efface = New System.Windows.Forms.Button
        Me.imprime = New System.Windows.Forms.Button
        Me.retour = New System.Windows.Forms.Button
        Me.PrintDocument1 = New System.Drawing.Printing.PrintDocument
        Me.tout.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tout
        '
        Me.tout.Controls.Add(Me.ccomplet)
        Me.tout.Controls.Add(Me.cconsult)
        Me.tout.Controls.Add(Me.cdocument)
        Me.tout.Controls.Add(Me.cbiologie)
        Me.tout.Controls.Add(Me.cimagerie)
        Me.tout.Controls.Add(Me.ccourrier)
        Me.tout.Controls.Add(Me.cmaquette)
        Me.tout.Controls.Add(Me.cdessin)
        Me.tout.Controls.Add(Me.mot_clef)
        Me.tout.Controls.Add(Me.lDossierRTF)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me.BDetail)
        Me.tout.Controls.Add(Me.BPrintFSP)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.Controls.Add(Me.imprime)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Location = New System.Drawing.Point(0, 0)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(992, 681)
        Me.tout.TabIndex = 0
        Me.tout.TabStop = False
        '
        'ccomplet
        '
        Me.ccomplet.Location = New System.Drawing.Point(8, 12)
        Me.ccomplet.Name = "ccomplet"
        Me.ccomplet.Size = New System.Drawing.Size(97, 25)
        Me.ccomplet.TabIndex = 1
        Me.ccomplet.Text = "Complet"
        Me.ToolTip1.SetToolTip(Me.ccomplet, "Toute la synthèse du dossier")
        '
        'cconsult
        '
        Me.cconsult.Location = New System.Drawing.Point(108, 12)
        Me.cconsult.Name = "cconsult"
        Me.cconsult.Size = New System.Drawing.Size(97, 25)
        Me.cconsult.TabIndex = 2
        Me.cconsult.Text = "Consultations"
        '
        'cdocument
        '
        Me.cdocument.Location = New System.Drawing.Point(208, 12)
        Me.cdocument.Name = "cdocument"
        Me.cdocument.Size = New System.Drawing.Size(97, 25)
        Me.cdocument.TabIndex = 3
        Me.cdocument.Text = "Prescriptions"
        '
        'cbiologie
        '
        Me.cbiologie.Location = New System.Drawing.Point(308, 12)
        Me.cbiologie.Name = "cbiologie"
        Me.cbiologie.Size = New System.Drawing.Size(97, 25)
        Me.cbiologie.TabIndex = 4
        Me.cbiologie.Text = "Biologie"
        '
        'cimagerie
        '
        Me.cimagerie.Location = New System.Drawing.Point(408, 12)
        Me.cimagerie.Name = "cimagerie"
        Me.cimagerie.Size = New System.Drawing.Size(97, 25)
        Me.cimagerie.TabIndex = 5
        Me.cimagerie.Text = "Imagerie"
        '
        'ccourrier
        '
        Me.ccourrier.Location = New System.Drawing.Point(508, 12)
        Me.ccourrier.Name = "ccourrier"
        Me.ccourrier.Size = New System.Drawing.Size(97, 25)
        Me.ccourrier.TabIndex = 6
        Me.ccourrier.Text = "Courriers"
        '
        'cmaquette
        '
        Me.cmaquette.Location = New System.Drawing.Point(608, 12)
        Me.cmaquette.Name = "cmaquette"
        Me.cmaquette.Size = New System.Drawing.Size(97, 25)
        Me.cmaquette.TabIndex = 7
        Me.cmaquette.Text = "Protocoles"
        '
        'cdessin
        '
        Me.cdessin.Location = New System.Drawing.Point(708, 12)
        Me.cdessin.Name = "cdessin"
        Me.cdessin.Size = New System.Drawing.Size(97, 25)
        Me.cdessin.TabIndex = 8
        Me.cdessin.Text = "Documents"
        '
        'mot_clef
        '
        Me.mot_clef.Location = New System.Drawing.Point(812, 14)
        Me.mot_clef.Name = "mot_clef"
        Me.mot_clef.Size = New System.Drawing.Size(172, 20)
        Me.mot_clef.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.mot_clef, "Mot clé : seules les lignes qui le contiennent sont affichées")
        '
        'lDossierRTF
        '
        Me.lDossierRTF.BackColor = System.Drawing.Color.White
        Me.lDossierRTF.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lDossierRTF.Location = New System.Drawing.Point(8, 44)
        Me.lDossierRTF.Name = "lDossierRTF"
        Me.lDossierRTF.ReadOnly = True
        Me.lDossierRTF.Size = New System.Drawing.Size(976, 584)
        Me.lDossierRTF.TabIndex = 10
        Me.lDossierRTF.Text = ""
        '
        't_aide
        '
        Me.t_aide.Location = New System.Drawing.Point(8, 44)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.Size = New System.Drawing.Size(17, 17)
        Me.t_aide.TabIndex = 11
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        'BDetail
        '
        Me.BDetail.Location = New System.Drawing.Point(8, 638)
        Me.BDetail.Name = "BDetail"
        Me.BDetail.Size = New System.Drawing.Size(97, 33)
        Me.BDetail.TabIndex = 12
        Me.BDetail.Text = "Détail"
        Me.ToolTip1.SetToolTip(Me.BDetail, "Affiche ou masque le détail des consultations")
        '
        'BPrintFSP
        '
        Me.BPrintFSP.Location = New System.Drawing.Point(108, 638)
        Me.BPrintFSP.Name = "BPrintFSP"
        Me.BPrintFSP.Size = New System.Drawing.Size(97, 33)
        Me.BPrintFSP.TabIndex = 13
        Me.BPrintFSP.Text = "Imprimer FSP"
        Me.ToolTip1.SetToolTip(Me.BPrintFSP, "Imprime la feuille de soins papier de la facture sélectionnée")
        '
        'annule
        '
        Me.annule.Location = New System.Drawing.Point(587, 638)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(97, 33)
        Me.annule.TabIndex = 14
        Me.annule.Text = "Annuler"
        '
        'efface
        '
        Me.efface.Location = New System.Drawing.Point(687, 638)
        Me.efface.Name = "efface"
        Me.efface.Size = New System.Drawing.Size(97, 33)
        Me.efface.TabIndex = 15
        Me.efface.Text = "Effacer"
        Me.ToolTip1.SetToolTip(Me.efface, "Efface le mot clé")
        '
        'imprime
        '
        Me.imprime.Location = New System.Drawing.Point(787, 638)
        Me.imprime.Name = "imprime"
        Me.imprime.Size = New System.Drawing.Size(97, 33)
        Me.imprime.TabIndex = 16
        Me.imprime.Text = "Imprimer"
        '
        'retour
        '
        Me.retour.Location = New System.Drawing.Point(887, 638)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(97, 33)
        Me.retour.TabIndex = 17
        Me.retour.Text = "Retour"
        '
        'frmresume
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(992, 681)
        Me.Controls.Add(Me.tout)
        Me.KeyPreview = True
        Me.Name = "frmresume"
        Me.Text = "Synthèse du dossier"
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
