<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmcourrier
#Region "Code généré par le Concepteur Windows Form"
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Forms
    'Elle peut être modifiée à l'aide du Concepteur Windows Forms.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmcourrier))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tout = New System.Windows.Forms.GroupBox()
        Me.btMssante = New System.Windows.Forms.Button()
        Me.btLireDocumentsDMP = New System.Windows.Forms.Button()
        Me.btMajStatutDocumentDMP = New System.Windows.Forms.Button()
        Me.btEnvoyerDMP = New System.Windows.Forms.Button()
        Me.t_aide = New System.Windows.Forms.PictureBox()
        Me.cnom = New System.Windows.Forms.ComboBox()
        Me._x_1 = New System.Windows.Forms.GroupBox()
        Me.Tmodele = New System.Windows.Forms.TextBox()
        Me.lmodele = New Teltarex.ListBoxTypeAhead()
        Me._x_3 = New System.Windows.Forms.GroupBox()
        Me.Tdestinataire = New System.Windows.Forms.TextBox()
        Me.ldestinataire = New Teltarex.ListBoxTypeAhead()
        Me._x_4 = New System.Windows.Forms.GroupBox()
        Me.lcourrier = New System.Windows.Forms.ListBox()
        Me._x_0 = New System.Windows.Forms.GroupBox()
        Me.Trubrique = New System.Windows.Forms.TextBox()
        Me.lrubrique = New Teltarex.ListBoxTypeAhead()
        Me.protection = New Teltarex.protectionbouton()
        Me.bouton_doc_precedent = New System.Windows.Forms.Button()
        Me.bouton_doc_debut = New System.Windows.Forms.Button()
        Me.bouton_doc_suivant = New System.Windows.Forms.Button()
        Me.bouton_doc_fin = New System.Windows.Forms.Button()
        Me.b_correspondant = New System.Windows.Forms.Button()
        Me.modifie = New System.Windows.Forms.Button()
        Me.retour = New System.Windows.Forms.Button()
        Me.imprime = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.ajoute = New System.Windows.Forms.Button()
        Me.efface = New System.Windows.Forms.Button()
        Me.b_modele = New System.Windows.Forms.Button()
        Me.administration = New System.Windows.Forms.Button()
        Me.b_courrier_recu = New System.Windows.Forms.Button()
        Me.b_courrier_envoye = New System.Windows.Forms.Button()
        Me.b_specialite = New System.Windows.Forms.Button()
        Me.tout.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._x_1.SuspendLayout()
        Me._x_3.SuspendLayout()
        Me._x_4.SuspendLayout()
        Me._x_0.SuspendLayout()
        Me.SuspendLayout()
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.btMssante)
        Me.tout.Controls.Add(Me.btLireDocumentsDMP)
        Me.tout.Controls.Add(Me.btMajStatutDocumentDMP)
        Me.tout.Controls.Add(Me.btEnvoyerDMP)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me.cnom)
        Me.tout.Controls.Add(Me._x_1)
        Me.tout.Controls.Add(Me._x_3)
        Me.tout.Controls.Add(Me._x_4)
        Me.tout.Controls.Add(Me._x_0)
        Me.tout.Controls.Add(Me.protection)
        Me.tout.Controls.Add(Me.bouton_doc_precedent)
        Me.tout.Controls.Add(Me.bouton_doc_debut)
        Me.tout.Controls.Add(Me.bouton_doc_suivant)
        Me.tout.Controls.Add(Me.bouton_doc_fin)
        Me.tout.Controls.Add(Me.b_correspondant)
        Me.tout.Controls.Add(Me.modifie)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.imprime)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.Controls.Add(Me.b_modele)
        Me.tout.Controls.Add(Me.administration)
        Me.tout.Controls.Add(Me.b_courrier_recu)
        Me.tout.Controls.Add(Me.b_courrier_envoye)
        Me.tout.Controls.Add(Me.b_specialite)
        Me.tout.Location = New System.Drawing.Point(22, 8)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(767, 509)
        Me.tout.TabIndex = 27
        Me.tout.TabStop = False
        Me.tout.Visible = False
        '
        'btMssante
        '
        Me.btMssante.Location = New System.Drawing.Point(389, 478)
        Me.btMssante.Name = "btMssante"
        Me.btMssante.Size = New System.Drawing.Size(113, 23)
        Me.btMssante.TabIndex = 30
        Me.btMssante.Text = "Vers MSSanté"
        Me.btMssante.UseVisualStyleBackColor = True
        Me.btMssante.Visible = False
        '
        'btLireDocumentsDMP
        '
        Me.btLireDocumentsDMP.Location = New System.Drawing.Point(262, 478)
        Me.btLireDocumentsDMP.Name = "btLireDocumentsDMP"
        Me.btLireDocumentsDMP.Size = New System.Drawing.Size(113, 23)
        Me.btLireDocumentsDMP.TabIndex = 29
        Me.btLireDocumentsDMP.Text = "Lire Docs DMP"
        Me.btLireDocumentsDMP.UseVisualStyleBackColor = True
        Me.btLireDocumentsDMP.Visible = False
        '
        'btMajStatutDocumentDMP
        '
        Me.btMajStatutDocumentDMP.Location = New System.Drawing.Point(136, 478)
        Me.btMajStatutDocumentDMP.Name = "btMajStatutDocumentDMP"
        Me.btMajStatutDocumentDMP.Size = New System.Drawing.Size(113, 23)
        Me.btMajStatutDocumentDMP.TabIndex = 28
        Me.btMajStatutDocumentDMP.Text = "Maj Statut DMP"
        Me.btMajStatutDocumentDMP.UseVisualStyleBackColor = True
        '
        'btEnvoyerDMP
        '
        Me.btEnvoyerDMP.Location = New System.Drawing.Point(9, 478)
        Me.btEnvoyerDMP.Name = "btEnvoyerDMP"
        Me.btEnvoyerDMP.Size = New System.Drawing.Size(113, 23)
        Me.btEnvoyerDMP.TabIndex = 27
        Me.btEnvoyerDMP.Text = "Maj DMP"
        Me.btEnvoyerDMP.UseVisualStyleBackColor = True
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(224, 184)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 26
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        'cnom
        '
        Me.cnom.BackColor = System.Drawing.Color.White
        Me.cnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cnom.Location = New System.Drawing.Point(12, 10)
        Me.cnom.Name = "cnom"
        Me.cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnom.Size = New System.Drawing.Size(567, 21)
        Me.cnom.TabIndex = 6
        '
        '_x_1
        '
        Me._x_1.Controls.Add(Me.Tmodele)
        Me._x_1.Controls.Add(Me.lmodele)
        Me._x_1.Location = New System.Drawing.Point(512, 37)
        Me._x_1.Name = "_x_1"
        Me._x_1.Size = New System.Drawing.Size(245, 192)
        Me._x_1.TabIndex = 25
        Me._x_1.TabStop = False
        '
        'Tmodele
        '
        Me.Tmodele.AcceptsReturn = True
        Me.Tmodele.BackColor = System.Drawing.SystemColors.Window
        Me.Tmodele.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tmodele.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tmodele.Location = New System.Drawing.Point(7, 24)
        Me.Tmodele.MaxLength = 0
        Me.Tmodele.Name = "Tmodele"
        Me.Tmodele.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tmodele.Size = New System.Drawing.Size(230, 20)
        Me.Tmodele.TabIndex = 2
        '
        'lmodele
        '
        Me.lmodele.BackColor = System.Drawing.SystemColors.Window
        Me.lmodele.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lmodele.Cursor = System.Windows.Forms.Cursors.Default
        Me.lmodele.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lmodele.Location = New System.Drawing.Point(7, 55)
        Me.lmodele.Name = "lmodele"
        Me.lmodele.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lmodele.Size = New System.Drawing.Size(230, 132)
        Me.lmodele.Sorted = True
        Me.lmodele.TabIndex = 30
        Me.lmodele.TabStop = False
        '
        '_x_3
        '
        Me._x_3.Controls.Add(Me.Tdestinataire)
        Me._x_3.Controls.Add(Me.ldestinataire)
        Me._x_3.Location = New System.Drawing.Point(262, 37)
        Me._x_3.Name = "_x_3"
        Me._x_3.Size = New System.Drawing.Size(245, 192)
        Me._x_3.TabIndex = 22
        Me._x_3.TabStop = False
        '
        'Tdestinataire
        '
        Me.Tdestinataire.AcceptsReturn = True
        Me.Tdestinataire.BackColor = System.Drawing.SystemColors.Window
        Me.Tdestinataire.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Tdestinataire.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Tdestinataire.Location = New System.Drawing.Point(7, 24)
        Me.Tdestinataire.MaxLength = 0
        Me.Tdestinataire.Name = "Tdestinataire"
        Me.Tdestinataire.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Tdestinataire.Size = New System.Drawing.Size(230, 20)
        Me.Tdestinataire.TabIndex = 1
        '
        'ldestinataire
        '
        Me.ldestinataire.BackColor = System.Drawing.SystemColors.Window
        Me.ldestinataire.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ldestinataire.Cursor = System.Windows.Forms.Cursors.Default
        Me.ldestinataire.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ldestinataire.Location = New System.Drawing.Point(7, 55)
        Me.ldestinataire.Name = "ldestinataire"
        Me.ldestinataire.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ldestinataire.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.ldestinataire.Size = New System.Drawing.Size(230, 132)
        Me.ldestinataire.Sorted = True
        Me.ldestinataire.TabIndex = 29
        Me.ldestinataire.TabStop = False
        '
        '_x_4
        '
        Me._x_4.Controls.Add(Me.lcourrier)
        Me._x_4.Location = New System.Drawing.Point(8, 232)
        Me._x_4.Name = "_x_4"
        Me._x_4.Size = New System.Drawing.Size(747, 177)
        Me._x_4.TabIndex = 24
        Me._x_4.TabStop = False
        '
        'lcourrier
        '
        Me.lcourrier.BackColor = System.Drawing.SystemColors.Window
        Me.lcourrier.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lcourrier.Cursor = System.Windows.Forms.Cursors.Default
        Me.lcourrier.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lcourrier.Location = New System.Drawing.Point(8, 24)
        Me.lcourrier.Name = "lcourrier"
        Me.lcourrier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lcourrier.Size = New System.Drawing.Size(731, 145)
        Me.lcourrier.TabIndex = 3
        '
        '_x_0
        '
        Me._x_0.Controls.Add(Me.Trubrique)
        Me._x_0.Controls.Add(Me.lrubrique)
        Me._x_0.Location = New System.Drawing.Point(10, 37)
        Me._x_0.Name = "_x_0"
        Me._x_0.Size = New System.Drawing.Size(245, 192)
        Me._x_0.TabIndex = 23
        Me._x_0.TabStop = False
        '
        'Trubrique
        '
        Me.Trubrique.AcceptsReturn = True
        Me.Trubrique.BackColor = System.Drawing.SystemColors.Window
        Me.Trubrique.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Trubrique.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Trubrique.Location = New System.Drawing.Point(8, 24)
        Me.Trubrique.MaxLength = 0
        Me.Trubrique.Name = "Trubrique"
        Me.Trubrique.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Trubrique.Size = New System.Drawing.Size(225, 20)
        Me.Trubrique.TabIndex = 0
        '
        'lrubrique
        '
        Me.lrubrique.BackColor = System.Drawing.SystemColors.Window
        Me.lrubrique.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lrubrique.Cursor = System.Windows.Forms.Cursors.Default
        Me.lrubrique.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lrubrique.Location = New System.Drawing.Point(7, 55)
        Me.lrubrique.Name = "lrubrique"
        Me.lrubrique.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lrubrique.Size = New System.Drawing.Size(230, 132)
        Me.lrubrique.Sorted = True
        Me.lrubrique.TabIndex = 28
        Me.lrubrique.TabStop = False
        '
        'protection
        '
        Me.protection.BackColor = System.Drawing.Color.Gray
        Me.protection.BackgroundImage = CType(resources.GetObject("protection.BackgroundImage"), System.Drawing.Image)
        Me.protection.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.protection.Location = New System.Drawing.Point(655, 9)
        Me.protection.Name = "protection"
        Me.protection.Size = New System.Drawing.Size(33, 25)
        Me.protection.TabIndex = 13
        Me.protection.value = 0
        '
        'bouton_doc_precedent
        '
        Me.bouton_doc_precedent.Location = New System.Drawing.Point(623, 9)
        Me.bouton_doc_precedent.Name = "bouton_doc_precedent"
        Me.bouton_doc_precedent.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_precedent.TabIndex = 12
        Me.bouton_doc_precedent.Text = "<"
        '
        'bouton_doc_debut
        '
        Me.bouton_doc_debut.Location = New System.Drawing.Point(590, 9)
        Me.bouton_doc_debut.Name = "bouton_doc_debut"
        Me.bouton_doc_debut.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_debut.TabIndex = 11
        Me.bouton_doc_debut.Text = "<<"
        '
        'bouton_doc_suivant
        '
        Me.bouton_doc_suivant.Location = New System.Drawing.Point(688, 9)
        Me.bouton_doc_suivant.Name = "bouton_doc_suivant"
        Me.bouton_doc_suivant.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_suivant.TabIndex = 14
        Me.bouton_doc_suivant.Text = ">"
        '
        'bouton_doc_fin
        '
        Me.bouton_doc_fin.Location = New System.Drawing.Point(721, 9)
        Me.bouton_doc_fin.Name = "bouton_doc_fin"
        Me.bouton_doc_fin.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_fin.TabIndex = 15
        Me.bouton_doc_fin.Text = ">>"
        '
        'b_correspondant
        '
        Me.b_correspondant.Location = New System.Drawing.Point(516, 415)
        Me.b_correspondant.Name = "b_correspondant"
        Me.b_correspondant.Size = New System.Drawing.Size(113, 20)
        Me.b_correspondant.TabIndex = 9
        Me.b_correspondant.Text = "Correspondants"
        '
        'modifie
        '
        Me.modifie.Location = New System.Drawing.Point(262, 444)
        Me.modifie.Name = "modifie"
        Me.modifie.Size = New System.Drawing.Size(113, 28)
        Me.modifie.TabIndex = 18
        Me.modifie.Text = "Modifier"
        '
        'retour
        '
        Me.retour.Location = New System.Drawing.Point(642, 444)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 21
        Me.retour.Text = "Retour"
        '
        'imprime
        '
        Me.imprime.Location = New System.Drawing.Point(516, 444)
        Me.imprime.Name = "imprime"
        Me.imprime.Size = New System.Drawing.Size(113, 28)
        Me.imprime.TabIndex = 20
        Me.imprime.Text = "Imprimer"
        '
        'annule
        '
        Me.annule.Location = New System.Drawing.Point(9, 444)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 16
        Me.annule.Text = "Annuler"
        '
        'ajoute
        '
        Me.ajoute.Location = New System.Drawing.Point(136, 444)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.Size = New System.Drawing.Size(113, 28)
        Me.ajoute.TabIndex = 17
        Me.ajoute.Text = "Ajouter"
        '
        'efface
        '
        Me.efface.Location = New System.Drawing.Point(389, 444)
        Me.efface.Name = "efface"
        Me.efface.Size = New System.Drawing.Size(113, 28)
        Me.efface.TabIndex = 19
        Me.efface.Text = "Effacer"
        '
        'b_modele
        '
        Me.b_modele.Location = New System.Drawing.Point(642, 415)
        Me.b_modele.Name = "b_modele"
        Me.b_modele.Size = New System.Drawing.Size(113, 20)
        Me.b_modele.TabIndex = 10
        Me.b_modele.Text = "Documents types"
        '
        'administration
        '
        Me.administration.Location = New System.Drawing.Point(10, 415)
        Me.administration.Name = "administration"
        Me.administration.Size = New System.Drawing.Size(113, 20)
        Me.administration.TabIndex = 7
        Me.administration.Text = "Administration"
        '
        'b_courrier_recu
        '
        Me.b_courrier_recu.Location = New System.Drawing.Point(262, 415)
        Me.b_courrier_recu.Name = "b_courrier_recu"
        Me.b_courrier_recu.Size = New System.Drawing.Size(113, 20)
        Me.b_courrier_recu.TabIndex = 5
        Me.b_courrier_recu.Text = "Courrier reçu"
        '
        'b_courrier_envoye
        '
        Me.b_courrier_envoye.Location = New System.Drawing.Point(136, 415)
        Me.b_courrier_envoye.Name = "b_courrier_envoye"
        Me.b_courrier_envoye.Size = New System.Drawing.Size(113, 20)
        Me.b_courrier_envoye.TabIndex = 4
        Me.b_courrier_envoye.Text = "Courrier envoyé"
        '
        'b_specialite
        '
        Me.b_specialite.Location = New System.Drawing.Point(388, 415)
        Me.b_specialite.Name = "b_specialite"
        Me.b_specialite.Size = New System.Drawing.Size(113, 20)
        Me.b_specialite.TabIndex = 8
        Me.b_specialite.Text = "Spécialités"
        '
        'frmcourrier
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(792, 529)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Black
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-7, 96)
        Me.Name = "frmcourrier"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Courriers"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._x_1.ResumeLayout(False)
        Me._x_1.PerformLayout()
        Me._x_3.ResumeLayout(False)
        Me._x_3.PerformLayout()
        Me._x_4.ResumeLayout(False)
        Me._x_0.ResumeLayout(False)
        Me._x_0.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents cnom As System.Windows.Forms.ComboBox
    Public WithEvents Tmodele As System.Windows.Forms.TextBox
    Public WithEvents lmodele As Teltarex.ListBoxTypeAhead
    Public WithEvents _x_1 As System.Windows.Forms.GroupBox
    Public WithEvents Tdestinataire As System.Windows.Forms.TextBox
    Public WithEvents ldestinataire As Teltarex.ListBoxTypeAhead
    Public WithEvents _x_3 As System.Windows.Forms.GroupBox
    Public WithEvents lcourrier As System.Windows.Forms.ListBox
    Public WithEvents _x_4 As System.Windows.Forms.GroupBox
    Public WithEvents Trubrique As System.Windows.Forms.TextBox
    Public WithEvents lrubrique As Teltarex.ListBoxTypeAhead
    Public WithEvents _x_0 As System.Windows.Forms.GroupBox
    Public WithEvents protection As Teltarex.protectionbouton
    Public WithEvents bouton_doc_precedent As System.Windows.Forms.Button
    Public WithEvents bouton_doc_debut As System.Windows.Forms.Button
    Public WithEvents bouton_doc_suivant As System.Windows.Forms.Button
    Public WithEvents bouton_doc_fin As System.Windows.Forms.Button
    Public WithEvents b_correspondant As System.Windows.Forms.Button
    Public WithEvents modifie As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents ajoute As System.Windows.Forms.Button
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents b_modele As System.Windows.Forms.Button
    Public WithEvents administration As System.Windows.Forms.Button
    Public WithEvents b_courrier_recu As System.Windows.Forms.Button
    Public WithEvents b_courrier_envoye As System.Windows.Forms.Button
    Public WithEvents b_specialite As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.GroupBox
    Friend WithEvents btEnvoyerDMP As System.Windows.Forms.Button
    Friend WithEvents btMajStatutDocumentDMP As System.Windows.Forms.Button
    Friend WithEvents btLireDocumentsDMP As System.Windows.Forms.Button
    Friend WithEvents btMssante As System.Windows.Forms.Button
#End Region
End Class
