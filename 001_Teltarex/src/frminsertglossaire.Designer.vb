<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frminsertglossaire
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents nom As System.Windows.Forms.TextBox
    Public WithEvents texte As System.Windows.Forms.TextBox
    Public WithEvents bouton_doc_fin As System.Windows.Forms.Button
    Public WithEvents bouton_doc_suivant As System.Windows.Forms.Button
    Public WithEvents bouton_doc_debut As System.Windows.Forms.Button
    Public WithEvents bouton_doc_precedent As System.Windows.Forms.Button
    Public WithEvents protection As Teltarex.protectionbouton
    Public WithEvents flg_enr As CTRLTeltarex.Altysecheck
    Public WithEvents lsous_glossaire As System.Windows.Forms.Label
    Public WithEvents lglossaire As System.Windows.Forms.Label
    Public WithEvents _x_0 As System.Windows.Forms.Label
    Public WithEvents _x_2 As System.Windows.Forms.Label
    Public WithEvents y As System.Windows.Forms.GroupBox
    Public WithEvents efface_frm As System.Windows.Forms.Button
    Public WithEvents enregistre_frm As System.Windows.Forms.Button
    Public WithEvents annule_frm As System.Windows.Forms.Button
    Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents Nouveau As System.Windows.Forms.Button
    Public WithEvents _sous_glossaire_0 As CTRLTeltarex.Altysecheck
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frminsertglossaire))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.y = New System.Windows.Forms.GroupBox()
        Me.nom = New System.Windows.Forms.TextBox()
        Me.texte = New System.Windows.Forms.TextBox()
        Me.bouton_doc_fin = New System.Windows.Forms.Button()
        Me.bouton_doc_suivant = New System.Windows.Forms.Button()
        Me.bouton_doc_debut = New System.Windows.Forms.Button()
        Me.bouton_doc_precedent = New System.Windows.Forms.Button()
        Me.protection = New Teltarex.protectionbouton()
        Me.flg_enr = New CTRLTeltarex.Altysecheck()
        Me.lsous_glossaire = New System.Windows.Forms.Label()
        Me.lglossaire = New System.Windows.Forms.Label()
        Me._x_0 = New System.Windows.Forms.Label()
        Me._x_2 = New System.Windows.Forms.Label()
        Me.efface_frm = New System.Windows.Forms.Button()
        Me.enregistre_frm = New System.Windows.Forms.Button()
        Me.annule_frm = New System.Windows.Forms.Button()
        Me.ok = New System.Windows.Forms.Button()
        Me.Nouveau = New System.Windows.Forms.Button()
        Me._sous_glossaire_0 = New CTRLTeltarex.Altysecheck()
        Me.y.SuspendLayout()
        Me.SuspendLayout()
        '
        'y
        '
        Me.y.Controls.Add(Me.nom)
        Me.y.Controls.Add(Me.texte)
        Me.y.Controls.Add(Me.bouton_doc_fin)
        Me.y.Controls.Add(Me.bouton_doc_suivant)
        Me.y.Controls.Add(Me.bouton_doc_debut)
        Me.y.Controls.Add(Me.bouton_doc_precedent)
        Me.y.Controls.Add(Me.protection)
        Me.y.Controls.Add(Me.flg_enr)
        Me.y.Controls.Add(Me.lsous_glossaire)
        Me.y.Controls.Add(Me.lglossaire)
        Me.y.Controls.Add(Me._x_0)
        Me.y.Controls.Add(Me._x_2)
        Me.y.Location = New System.Drawing.Point(15, 6)
        Me.y.Name = "y"
        Me.y.Size = New System.Drawing.Size(314, 383)
        Me.y.TabIndex = 13
        Me.y.TabStop = False
        '
        'nom
        '
        Me.nom.AcceptsReturn = True
        Me.nom.BackColor = System.Drawing.SystemColors.Window
        Me.nom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nom.Location = New System.Drawing.Point(12, 109)
        Me.nom.MaxLength = 0
        Me.nom.Name = "nom"
        Me.nom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nom.Size = New System.Drawing.Size(269, 19)
        Me.nom.TabIndex = 1
        Me.nom.Text = "nom"
        '
        'texte
        '
        Me.texte.AcceptsReturn = True
        Me.texte.BackColor = System.Drawing.SystemColors.Window
        Me.texte.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.texte.ForeColor = System.Drawing.SystemColors.WindowText
        Me.texte.Location = New System.Drawing.Point(12, 148)
        Me.texte.MaxLength = 0
        Me.texte.Multiline = True
        Me.texte.Name = "texte"
        Me.texte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.texte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.texte.Size = New System.Drawing.Size(287, 197)
        Me.texte.TabIndex = 0
        Me.texte.Text = "texte"
        '
        'bouton_doc_fin
        '
        Me.bouton_doc_fin.Location = New System.Drawing.Point(189, 68)
        Me.bouton_doc_fin.Name = "bouton_doc_fin"
        Me.bouton_doc_fin.Size = New System.Drawing.Size(33, 20)
        Me.bouton_doc_fin.TabIndex = 11
        Me.bouton_doc_fin.Text = ">>"
        '
        'bouton_doc_suivant
        '
        Me.bouton_doc_suivant.Location = New System.Drawing.Point(156, 68)
        Me.bouton_doc_suivant.Name = "bouton_doc_suivant"
        Me.bouton_doc_suivant.Size = New System.Drawing.Size(33, 20)
        Me.bouton_doc_suivant.TabIndex = 10
        Me.bouton_doc_suivant.Text = ">"
        '
        'bouton_doc_debut
        '
        Me.bouton_doc_debut.Location = New System.Drawing.Point(58, 68)
        Me.bouton_doc_debut.Name = "bouton_doc_debut"
        Me.bouton_doc_debut.Size = New System.Drawing.Size(33, 20)
        Me.bouton_doc_debut.TabIndex = 7
        Me.bouton_doc_debut.Text = "<<"
        '
        'bouton_doc_precedent
        '
        Me.bouton_doc_precedent.Location = New System.Drawing.Point(91, 68)
        Me.bouton_doc_precedent.Name = "bouton_doc_precedent"
        Me.bouton_doc_precedent.Size = New System.Drawing.Size(33, 20)
        Me.bouton_doc_precedent.TabIndex = 8
        Me.bouton_doc_precedent.Text = "<"
        '
        'protection
        '
        Me.protection.BackColor = System.Drawing.Color.Transparent
        Me.protection.Location = New System.Drawing.Point(123, 68)
        Me.protection.Name = "protection"
        Me.protection.Size = New System.Drawing.Size(33, 20)
        Me.protection.TabIndex = 9
        Me.protection.value = CType(0, Short)
        '
        'flg_enr
        '
        Me.flg_enr.Location = New System.Drawing.Point(14, 356)
        Me.flg_enr.Name = "flg_enr"
        Me.flg_enr.Size = New System.Drawing.Size(283, 21)
        Me.flg_enr.TabIndex = 18
        Me.flg_enr.Text = "Enregistrement pour tous les champs de l'ecran"
        '
        'lsous_glossaire
        '
        Me.lsous_glossaire.BackColor = System.Drawing.SystemColors.Control
        Me.lsous_glossaire.Cursor = System.Windows.Forms.Cursors.Default
        Me.lsous_glossaire.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lsous_glossaire.Location = New System.Drawing.Point(12, 45)
        Me.lsous_glossaire.Name = "lsous_glossaire"
        Me.lsous_glossaire.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lsous_glossaire.Size = New System.Drawing.Size(292, 16)
        Me.lsous_glossaire.TabIndex = 17
        Me.lsous_glossaire.Text = "Sous Glossaire :"
        '
        'lglossaire
        '
        Me.lglossaire.BackColor = System.Drawing.SystemColors.Control
        Me.lglossaire.Cursor = System.Windows.Forms.Cursors.Default
        Me.lglossaire.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lglossaire.Location = New System.Drawing.Point(12, 21)
        Me.lglossaire.Name = "lglossaire"
        Me.lglossaire.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lglossaire.Size = New System.Drawing.Size(292, 16)
        Me.lglossaire.TabIndex = 16
        Me.lglossaire.Text = "Glossaire :"
        '
        '_x_0
        '
        Me._x_0.AutoSize = True
        Me._x_0.BackColor = System.Drawing.Color.Transparent
        Me._x_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._x_0.Location = New System.Drawing.Point(100, 131)
        Me._x_0.Name = "_x_0"
        Me._x_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_0.Size = New System.Drawing.Size(74, 13)
        Me._x_0.TabIndex = 15
        Me._x_0.Text = "Texte complet"
        '
        '_x_2
        '
        Me._x_2.AutoSize = True
        Me._x_2.BackColor = System.Drawing.Color.Transparent
        Me._x_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._x_2.Location = New System.Drawing.Point(10, 91)
        Me._x_2.Name = "_x_2"
        Me._x_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_2.Size = New System.Drawing.Size(268, 13)
        Me._x_2.TabIndex = 14
        Me._x_2.Text = "Texte pour la recherche dans le glossaire ( 30 car. max)"
        '
        'efface_frm
        '
        Me.efface_frm.Location = New System.Drawing.Point(344, 216)
        Me.efface_frm.Name = "efface_frm"
        Me.efface_frm.Size = New System.Drawing.Size(85, 24)
        Me.efface_frm.TabIndex = 4
        Me.efface_frm.Text = "Effacer"
        '
        'enregistre_frm
        '
        Me.enregistre_frm.Location = New System.Drawing.Point(344, 328)
        Me.enregistre_frm.Name = "enregistre_frm"
        Me.enregistre_frm.Size = New System.Drawing.Size(85, 24)
        Me.enregistre_frm.TabIndex = 2
        Me.enregistre_frm.Text = "Enregistrer"
        '
        'annule_frm
        '
        Me.annule_frm.Location = New System.Drawing.Point(344, 72)
        Me.annule_frm.Name = "annule_frm"
        Me.annule_frm.Size = New System.Drawing.Size(85, 24)
        Me.annule_frm.TabIndex = 5
        Me.annule_frm.Text = "Annuler"
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(344, 40)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.TabIndex = 6
        Me.ok.Text = "OK"
        '
        'Nouveau
        '
        Me.Nouveau.Location = New System.Drawing.Point(344, 185)
        Me.Nouveau.Name = "Nouveau"
        Me.Nouveau.Size = New System.Drawing.Size(85, 24)
        Me.Nouveau.TabIndex = 3
        Me.Nouveau.Text = "Nouveau"
        '
        '_sous_glossaire_0
        '
        Me._sous_glossaire_0.Location = New System.Drawing.Point(24, 12)
        Me._sous_glossaire_0.Name = "_sous_glossaire_0"
        Me._sous_glossaire_0.Text = "ne pas effacer (0)"
        Me._sous_glossaire_0.Size = New System.Drawing.Size(133, 13)
        Me._sous_glossaire_0.TabIndex = 12
        Me._sous_glossaire_0.Visible = False
        '
        'frminsertglossaire
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(442, 406)
        Me.ControlBox = False
        Me.Controls.Add(Me.y)
        Me.Controls.Add(Me.efface_frm)
        Me.Controls.Add(Me.enregistre_frm)
        Me.Controls.Add(Me.annule_frm)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.Nouveau)
        Me.Controls.Add(Me._sous_glossaire_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(165, 120)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frminsertglossaire"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Création, modification et suppression des items du glossaire"
        Me.y.ResumeLayout(False)
        Me.y.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
