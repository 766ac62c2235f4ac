<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RechercheDocumentsDMP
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
        Me.cbTypeDoc = New System.Windows.Forms.ComboBox
        Me.LblTypeDoc = New System.Windows.Forms.Label
        Me.btRecherche = New System.Windows.Forms.Button
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.Email = New System.Windows.Forms.ColumnHeader
        Me.btIntégrer = New System.Windows.Forms.Button
        Me.btSortir = New System.Windows.Forms.Button
        Me.lblNonIntegres = New System.Windows.Forms.Label
        Me.LblIntegres = New System.Windows.Forms.Label
        Me._tdate_1 = New System.Windows.Forms.TextBox
        Me._tdate_0 = New System.Windows.Forms.TextBox
        Me._auto_3 = New System.Windows.Forms.Button
        Me._auto_2 = New System.Windows.Forms.Button
        Me._auto_1 = New System.Windows.Forms.Button
        Me._auto_0 = New System.Windows.Forms.Button
        Me._auto_5 = New System.Windows.Forms.Button
        Me._auto_4 = New System.Windows.Forms.Button
        Me._zz_1 = New System.Windows.Forms.Label
        Me._zz_0 = New System.Windows.Forms.Label
        Me.CbObsoletes = New System.Windows.Forms.CheckBox
        Me.CbMasquePS = New System.Windows.Forms.CheckBox
        Me.CbInvisiblesRep = New System.Windows.Forms.CheckBox
        Me.cbArchives = New System.Windows.Forms.CheckBox
        Me.CbMasquesPatient = New System.Windows.Forms.CheckBox
        Me.btRechDerniereConnexion = New System.Windows.Forms.Button
        Me.btMaj = New System.Windows.Forms.Button
        Me.btCDA = New System.Windows.Forms.Button
        Me.btEditeur = New System.Windows.Forms.Button
        Me.lblBrisDeGlace = New System.Windows.Forms.Label
        Me.btRechDateAjout = New System.Windows.Forms.Button
        Me.btStatut = New System.Windows.Forms.Button
        Me.SuspendLayout
        '
        'cbTypeDoc
        '
        Me.cbTypeDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.cbTypeDoc.FormattingEnabled = true
        Me.cbTypeDoc.Location = New System.Drawing.Point(123, 12)
        Me.cbTypeDoc.Name = "cbTypeDoc"
        Me.cbTypeDoc.Size = New System.Drawing.Size(319, 21)
        Me.cbTypeDoc.TabIndex = 27
        Me.cbTypeDoc.Visible = false
        '
        'LblTypeDoc
        '
        Me.LblTypeDoc.AutoSize = true
        Me.LblTypeDoc.BackColor = System.Drawing.Color.Transparent
        Me.LblTypeDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblTypeDoc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblTypeDoc.Location = New System.Drawing.Point(12, 15)
        Me.LblTypeDoc.Name = "LblTypeDoc"
        Me.LblTypeDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTypeDoc.Size = New System.Drawing.Size(105, 13)
        Me.LblTypeDoc.TabIndex = 26
        Me.LblTypeDoc.Text = "Type du document : "
        Me.LblTypeDoc.Visible = false
        '
        'btRecherche
        '
        Me.btRecherche.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btRecherche.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRecherche.Location = New System.Drawing.Point(319, 448)
        Me.btRecherche.Name = "btRecherche"
        Me.btRecherche.Size = New System.Drawing.Size(99, 32)
        Me.btRecherche.TabIndex = 28
        Me.btRecherche.Text = "Recherche"
        Me.btRecherche.UseVisualStyleBackColor = false
        '
        'ListView1
        '
        Me.ListView1.CheckBoxes = true
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.Email})
        Me.ListView1.FullRowSelect = true
        Me.ListView1.HoverSelection = true
        Me.ListView1.Location = New System.Drawing.Point(28, 110)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(677, 348)
        Me.ListView1.Sorting = System.Windows.Forms.SortOrder.Ascending
        Me.ListView1.TabIndex = 69
        Me.ListView1.UseCompatibleStateImageBehavior = false
        '
        'btIntégrer
        '
        Me.btIntégrer.Location = New System.Drawing.Point(22, 499)
        Me.btIntégrer.Name = "btIntégrer"
        Me.btIntégrer.Size = New System.Drawing.Size(131, 23)
        Me.btIntégrer.TabIndex = 70
        Me.btIntégrer.Text = "Intégrer la sélection"
        Me.btIntégrer.UseVisualStyleBackColor = true
        '
        'btSortir
        '
        Me.btSortir.Location = New System.Drawing.Point(578, 499)
        Me.btSortir.Name = "btSortir"
        Me.btSortir.Size = New System.Drawing.Size(127, 23)
        Me.btSortir.TabIndex = 71
        Me.btSortir.Text = "Sortir sans Intégrer"
        Me.btSortir.UseVisualStyleBackColor = true
        '
        'lblNonIntegres
        '
        Me.lblNonIntegres.AutoSize = true
        Me.lblNonIntegres.Location = New System.Drawing.Point(23, 476)
        Me.lblNonIntegres.Name = "lblNonIntegres"
        Me.lblNonIntegres.Size = New System.Drawing.Size(125, 13)
        Me.lblNonIntegres.TabIndex = 73
        Me.lblNonIntegres.Text = "Documents Non Intégrés"
        '
        'LblIntegres
        '
        Me.LblIntegres.AutoSize = true
        Me.LblIntegres.Location = New System.Drawing.Point(539, 476)
        Me.LblIntegres.Name = "LblIntegres"
        Me.LblIntegres.Size = New System.Drawing.Size(166, 13)
        Me.LblIntegres.TabIndex = 74
        Me.LblIntegres.Text = "Documents Intégrés (non visibles)"
        '
        '_tdate_1
        '
        Me._tdate_1.AcceptsReturn = true
        Me._tdate_1.BackColor = System.Drawing.SystemColors.Window
        Me._tdate_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tdate_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._tdate_1.Location = New System.Drawing.Point(626, 40)
        Me._tdate_1.MaxLength = 0
        Me._tdate_1.Name = "_tdate_1"
        Me._tdate_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tdate_1.Size = New System.Drawing.Size(94, 20)
        Me._tdate_1.TabIndex = 76
        Me._tdate_1.Text = "tdate(1)"
        '
        '_tdate_0
        '
        Me._tdate_0.AcceptsReturn = true
        Me._tdate_0.BackColor = System.Drawing.SystemColors.Window
        Me._tdate_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tdate_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._tdate_0.Location = New System.Drawing.Point(626, 14)
        Me._tdate_0.MaxLength = 0
        Me._tdate_0.Name = "_tdate_0"
        Me._tdate_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tdate_0.Size = New System.Drawing.Size(94, 20)
        Me._tdate_0.TabIndex = 75
        Me._tdate_0.Text = "tdate(0)"
        '
        '_auto_3
        '
        Me._auto_3.BackColor = System.Drawing.SystemColors.Control
        Me._auto_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._auto_3.Location = New System.Drawing.Point(463, 82)
        Me._auto_3.Name = "_auto_3"
        Me._auto_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_3.Size = New System.Drawing.Size(79, 22)
        Me._auto_3.TabIndex = 80
        Me._auto_3.Text = "Année"
        Me._auto_3.UseVisualStyleBackColor = false
        '
        '_auto_2
        '
        Me._auto_2.BackColor = System.Drawing.SystemColors.Control
        Me._auto_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._auto_2.Location = New System.Drawing.Point(463, 58)
        Me._auto_2.Name = "_auto_2"
        Me._auto_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_2.Size = New System.Drawing.Size(79, 22)
        Me._auto_2.TabIndex = 79
        Me._auto_2.Text = "Mois"
        Me._auto_2.UseVisualStyleBackColor = false
        '
        '_auto_1
        '
        Me._auto_1.BackColor = System.Drawing.SystemColors.Control
        Me._auto_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._auto_1.Location = New System.Drawing.Point(463, 35)
        Me._auto_1.Name = "_auto_1"
        Me._auto_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_1.Size = New System.Drawing.Size(79, 22)
        Me._auto_1.TabIndex = 78
        Me._auto_1.Text = "Semaine"
        Me._auto_1.UseVisualStyleBackColor = false
        '
        '_auto_0
        '
        Me._auto_0.BackColor = System.Drawing.SystemColors.Control
        Me._auto_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._auto_0.Location = New System.Drawing.Point(463, 12)
        Me._auto_0.Name = "_auto_0"
        Me._auto_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_0.Size = New System.Drawing.Size(79, 22)
        Me._auto_0.TabIndex = 77
        Me._auto_0.Text = "Aujourd'hui"
        Me._auto_0.UseVisualStyleBackColor = false
        '
        '_auto_5
        '
        Me._auto_5.BackColor = System.Drawing.SystemColors.Control
        Me._auto_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._auto_5.Location = New System.Drawing.Point(682, 65)
        Me._auto_5.Name = "_auto_5"
        Me._auto_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_5.Size = New System.Drawing.Size(15, 15)
        Me._auto_5.TabIndex = 83
        Me._auto_5.Text = "+"
        Me._auto_5.UseVisualStyleBackColor = false
        '
        '_auto_4
        '
        Me._auto_4.BackColor = System.Drawing.SystemColors.Control
        Me._auto_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._auto_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._auto_4.Location = New System.Drawing.Point(658, 65)
        Me._auto_4.Name = "_auto_4"
        Me._auto_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._auto_4.Size = New System.Drawing.Size(15, 15)
        Me._auto_4.TabIndex = 84
        Me._auto_4.Text = "-"
        Me._auto_4.UseVisualStyleBackColor = false
        '
        '_zz_1
        '
        Me._zz_1.AutoSize = true
        Me._zz_1.BackColor = System.Drawing.Color.Transparent
        Me._zz_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zz_1.Location = New System.Drawing.Point(562, 44)
        Me._zz_1.Name = "_zz_1"
        Me._zz_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_1.Size = New System.Drawing.Size(65, 13)
        Me._zz_1.TabIndex = 82
        Me._zz_1.Text = "Date de fin :"
        '
        '_zz_0
        '
        Me._zz_0.AutoSize = true
        Me._zz_0.BackColor = System.Drawing.Color.Transparent
        Me._zz_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zz_0.Location = New System.Drawing.Point(548, 20)
        Me._zz_0.Name = "_zz_0"
        Me._zz_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_0.Size = New System.Drawing.Size(81, 13)
        Me._zz_0.TabIndex = 81
        Me._zz_0.Text = "Date de début :"
        '
        'CbObsoletes
        '
        Me.CbObsoletes.AutoSize = true
        Me.CbObsoletes.Location = New System.Drawing.Point(22, 65)
        Me.CbObsoletes.Name = "CbObsoletes"
        Me.CbObsoletes.Size = New System.Drawing.Size(73, 17)
        Me.CbObsoletes.TabIndex = 88
        Me.CbObsoletes.Text = "Obsolètes"
        Me.CbObsoletes.UseVisualStyleBackColor = true
        '
        'CbMasquePS
        '
        Me.CbMasquePS.AutoSize = true
        Me.CbMasquePS.Location = New System.Drawing.Point(123, 44)
        Me.CbMasquePS.Name = "CbMasquePS"
        Me.CbMasquePS.Size = New System.Drawing.Size(69, 17)
        Me.CbMasquePS.TabIndex = 87
        Me.CbMasquePS.Text = "Masqués"
        Me.CbMasquePS.UseVisualStyleBackColor = true
        '
        'CbInvisiblesRep
        '
        Me.CbInvisiblesRep.AutoSize = true
        Me.CbInvisiblesRep.Location = New System.Drawing.Point(123, 82)
        Me.CbInvisiblesRep.Name = "CbInvisiblesRep"
        Me.CbInvisiblesRep.Size = New System.Drawing.Size(133, 17)
        Me.CbInvisiblesRep.TabIndex = 86
        Me.CbInvisiblesRep.Text = "Invisibles Rép. Légaux"
        Me.CbInvisiblesRep.UseVisualStyleBackColor = true
        '
        'cbArchives
        '
        Me.cbArchives.AutoSize = true
        Me.cbArchives.Location = New System.Drawing.Point(22, 42)
        Me.cbArchives.Name = "cbArchives"
        Me.cbArchives.Size = New System.Drawing.Size(67, 17)
        Me.cbArchives.TabIndex = 85
        Me.cbArchives.Text = "Archivés"
        Me.cbArchives.UseVisualStyleBackColor = true
        '
        'CbMasquesPatient
        '
        Me.CbMasquesPatient.AutoSize = true
        Me.CbMasquesPatient.Location = New System.Drawing.Point(123, 63)
        Me.CbMasquesPatient.Name = "CbMasquesPatient"
        Me.CbMasquesPatient.Size = New System.Drawing.Size(105, 17)
        Me.CbMasquesPatient.TabIndex = 89
        Me.CbMasquesPatient.Text = "Invisibles Patient"
        Me.CbMasquesPatient.UseVisualStyleBackColor = true
        '
        'btRechDerniereConnexion
        '
        Me.btRechDerniereConnexion.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btRechDerniereConnexion.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRechDerniereConnexion.Location = New System.Drawing.Point(22, 528)
        Me.btRechDerniereConnexion.Name = "btRechDerniereConnexion"
        Me.btRechDerniereConnexion.Size = New System.Drawing.Size(329, 32)
        Me.btRechDerniereConnexion.TabIndex = 91
        Me.btRechDerniereConnexion.Text = "Recherche depuis Dernière Connexion"
        Me.btRechDerniereConnexion.UseVisualStyleBackColor = false
        '
        'btMaj
        '
        Me.btMaj.BackColor = System.Drawing.SystemColors.Control
        Me.btMaj.Cursor = System.Windows.Forms.Cursors.Default
        Me.btMaj.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btMaj.Image = My.Resources.Resources.update2
        Me.btMaj.Location = New System.Drawing.Point(682, 220)
        Me.btMaj.Name = "btMaj"
        Me.btMaj.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btMaj.Size = New System.Drawing.Size(50, 47)
        Me.btMaj.TabIndex = 92
        Me.btMaj.Text = "Maj"
        Me.btMaj.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btMaj.UseVisualStyleBackColor = false
        '
        'btCDA
        '
        Me.btCDA.BackColor = System.Drawing.SystemColors.Control
        Me.btCDA.Cursor = System.Windows.Forms.Cursors.Default
        Me.btCDA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btCDA.Image = My.Resources.Resources.loupe2
        Me.btCDA.Location = New System.Drawing.Point(682, 167)
        Me.btCDA.Name = "btCDA"
        Me.btCDA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btCDA.Size = New System.Drawing.Size(50, 47)
        Me.btCDA.TabIndex = 90
        Me.btCDA.Text = "CDA"
        Me.btCDA.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btCDA.UseVisualStyleBackColor = false
        '
        'btEditeur
        '
        Me.btEditeur.BackColor = System.Drawing.SystemColors.Control
        Me.btEditeur.Cursor = System.Windows.Forms.Cursors.Default
        Me.btEditeur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btEditeur.Image = My.Resources.Resources.loupe2
        Me.btEditeur.Location = New System.Drawing.Point(682, 110)
        Me.btEditeur.Name = "btEditeur"
        Me.btEditeur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btEditeur.Size = New System.Drawing.Size(50, 51)
        Me.btEditeur.TabIndex = 72
        Me.btEditeur.Text = "Fichier"
        Me.btEditeur.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btEditeur.UseVisualStyleBackColor = false
        '
        'lblBrisDeGlace
        '
        Me.lblBrisDeGlace.AutoSize = true
        Me.lblBrisDeGlace.ForeColor = System.Drawing.Color.Red
        Me.lblBrisDeGlace.Location = New System.Drawing.Point(662, -2)
        Me.lblBrisDeGlace.Name = "lblBrisDeGlace"
        Me.lblBrisDeGlace.Size = New System.Drawing.Size(70, 13)
        Me.lblBrisDeGlace.TabIndex = 93
        Me.lblBrisDeGlace.Text = "Bris de Glace"
        Me.lblBrisDeGlace.Visible = false
        '
        'btRechDateAjout
        '
        Me.btRechDateAjout.BackColor = System.Drawing.SystemColors.ActiveCaption
        Me.btRechDateAjout.Font = New System.Drawing.Font("Microsoft Sans Serif", 12!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btRechDateAjout.Location = New System.Drawing.Point(376, 528)
        Me.btRechDateAjout.Name = "btRechDateAjout"
        Me.btRechDateAjout.Size = New System.Drawing.Size(329, 32)
        Me.btRechDateAjout.TabIndex = 94
        Me.btRechDateAjout.Text = "Recherche depuis Date d'Ajout"
        Me.btRechDateAjout.UseVisualStyleBackColor = false
        '
        'btStatut
        '
        Me.btStatut.BackColor = System.Drawing.SystemColors.Control
        Me.btStatut.Cursor = System.Windows.Forms.Cursors.Default
        Me.btStatut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btStatut.Image = My.Resources.Resources.update2
        Me.btStatut.Location = New System.Drawing.Point(682, 273)
        Me.btStatut.Name = "btStatut"
        Me.btStatut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btStatut.Size = New System.Drawing.Size(50, 47)
        Me.btStatut.TabIndex = 95
        Me.btStatut.Text = "Statut"
        Me.btStatut.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btStatut.UseVisualStyleBackColor = false
        '
        'RechercheDocumentsDMP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(736, 560)
        Me.Controls.Add(Me.btStatut)
        Me.Controls.Add(Me.btRechDateAjout)
        Me.Controls.Add(Me.lblBrisDeGlace)
        Me.Controls.Add(Me.btMaj)
        Me.Controls.Add(Me.btRechDerniereConnexion)
        Me.Controls.Add(Me.btCDA)
        Me.Controls.Add(Me.CbMasquesPatient)
        Me.Controls.Add(Me.CbObsoletes)
        Me.Controls.Add(Me.CbMasquePS)
        Me.Controls.Add(Me.CbInvisiblesRep)
        Me.Controls.Add(Me.cbArchives)
        Me.Controls.Add(Me.btRecherche)
        Me.Controls.Add(Me._tdate_1)
        Me.Controls.Add(Me._tdate_0)
        Me.Controls.Add(Me._auto_3)
        Me.Controls.Add(Me._auto_2)
        Me.Controls.Add(Me._auto_1)
        Me.Controls.Add(Me._auto_0)
        Me.Controls.Add(Me._auto_5)
        Me.Controls.Add(Me._auto_4)
        Me.Controls.Add(Me._zz_1)
        Me.Controls.Add(Me._zz_0)
        Me.Controls.Add(Me.LblIntegres)
        Me.Controls.Add(Me.lblNonIntegres)
        Me.Controls.Add(Me.btEditeur)
        Me.Controls.Add(Me.btSortir)
        Me.Controls.Add(Me.btIntégrer)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.cbTypeDoc)
        Me.Controls.Add(Me.LblTypeDoc)
        Me.Name = "RechercheDocumentsDMP"
        Me.Text = "RechercheDocumentsDMP"
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents cbTypeDoc As System.Windows.Forms.ComboBox
    Public WithEvents LblTypeDoc As System.Windows.Forms.Label
    Friend WithEvents btRecherche As System.Windows.Forms.Button
    Public WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents Email As System.Windows.Forms.ColumnHeader
    Friend WithEvents btIntégrer As System.Windows.Forms.Button
    Friend WithEvents btSortir As System.Windows.Forms.Button
    Public WithEvents btEditeur As System.Windows.Forms.Button
    Friend WithEvents lblNonIntegres As System.Windows.Forms.Label
    Friend WithEvents LblIntegres As System.Windows.Forms.Label
    Public WithEvents _tdate_1 As System.Windows.Forms.TextBox
    Public WithEvents _tdate_0 As System.Windows.Forms.TextBox
    Public WithEvents _auto_3 As System.Windows.Forms.Button
    Public WithEvents _auto_2 As System.Windows.Forms.Button
    Public WithEvents _auto_1 As System.Windows.Forms.Button
    Public WithEvents _auto_0 As System.Windows.Forms.Button
    Public WithEvents _auto_5 As System.Windows.Forms.Button
    Public WithEvents _auto_4 As System.Windows.Forms.Button
    Public WithEvents _zz_1 As System.Windows.Forms.Label
    Public WithEvents _zz_0 As System.Windows.Forms.Label
    Friend WithEvents CbObsoletes As System.Windows.Forms.CheckBox
    Friend WithEvents CbMasquePS As System.Windows.Forms.CheckBox
    Friend WithEvents CbInvisiblesRep As System.Windows.Forms.CheckBox
    Friend WithEvents cbArchives As System.Windows.Forms.CheckBox
    Friend WithEvents CbMasquesPatient As System.Windows.Forms.CheckBox
    Public WithEvents btCDA As System.Windows.Forms.Button
    Friend WithEvents btRechDerniereConnexion As System.Windows.Forms.Button
    Public WithEvents btMaj As System.Windows.Forms.Button
    Friend WithEvents lblBrisDeGlace As System.Windows.Forms.Label
    Friend WithEvents btRechDateAjout As System.Windows.Forms.Button
    Public WithEvents btStatut As System.Windows.Forms.Button
End Class
