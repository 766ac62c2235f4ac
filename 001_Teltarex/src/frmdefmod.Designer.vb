<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmdefmod
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents cnom As System.Windows.Forms.ComboBox
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents ldesti As System.Windows.Forms.ListBox
    Public WithEvents tnom As System.Windows.Forms.TextBox
    Public WithEvents _b_masque_0 As System.Windows.Forms.Button
    Public WithEvents lldesti As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _x_3 As System.Windows.Forms.GroupBox
    Public WithEvents tmodele As CTRLTeltarex.RichTextBoxPrintCtrl
    Public WithEvents _x_0 As System.Windows.Forms.GroupBox
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents masque As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents ajoute As System.Windows.Forms.Button
    Public WithEvents duplique As System.Windows.Forms.Button
    Public WithEvents bouton_doc_fin As System.Windows.Forms.Button
    Public WithEvents bouton_doc_suivant As System.Windows.Forms.Button
    Public WithEvents bouton_doc_debut As System.Windows.Forms.Button
    Public WithEvents bouton_doc_precedent As System.Windows.Forms.Button
    Public WithEvents protection As protectionbouton
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.GroupBox
    Public WithEvents l_caption As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmdefmod))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tout = New System.Windows.Forms.GroupBox
        Me.cnom = New System.Windows.Forms.ComboBox
        Me.t_aide = New System.Windows.Forms.PictureBox
        Me._x_3 = New System.Windows.Forms.GroupBox
        Me.cbTypeDoc = New System.Windows.Forms.ComboBox
        Me.LblTypeDoc = New System.Windows.Forms.Label
        Me.ldesti = New System.Windows.Forms.ListBox
        Me.tnom = New System.Windows.Forms.TextBox
        Me._b_masque_0 = New System.Windows.Forms.Button
        Me.lldesti = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me._x_0 = New System.Windows.Forms.GroupBox
        Me.tmodele = New CTRLTeltarex.RichTextBoxPrintCtrl
        Me.enregistre = New System.Windows.Forms.Button
        Me.retour = New System.Windows.Forms.Button
        Me.masque = New System.Windows.Forms.Button
        Me.annule = New System.Windows.Forms.Button
        Me.ajoute = New System.Windows.Forms.Button
        Me.duplique = New System.Windows.Forms.Button
        Me.bouton_doc_fin = New System.Windows.Forms.Button
        Me.bouton_doc_suivant = New System.Windows.Forms.Button
        Me.bouton_doc_debut = New System.Windows.Forms.Button
        Me.bouton_doc_precedent = New System.Windows.Forms.Button
        Me.protection = New protectionbouton
        Me.efface = New System.Windows.Forms.Button
        Me.l_caption = New System.Windows.Forms.Label
        Me.tout.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._x_3.SuspendLayout()
        Me._x_0.SuspendLayout()
        Me.SuspendLayout()
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.cnom)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me._x_3)
        Me.tout.Controls.Add(Me._x_0)
        Me.tout.Controls.Add(Me.enregistre)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.masque)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.duplique)
        Me.tout.Controls.Add(Me.bouton_doc_fin)
        Me.tout.Controls.Add(Me.bouton_doc_suivant)
        Me.tout.Controls.Add(Me.bouton_doc_debut)
        Me.tout.Controls.Add(Me.bouton_doc_precedent)
        Me.tout.Controls.Add(Me.protection)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tout.Location = New System.Drawing.Point(7, 12)
        Me.tout.Name = "tout"
        Me.tout.Padding = New System.Windows.Forms.Padding(0)
        Me.tout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tout.Size = New System.Drawing.Size(767, 480)
        Me.tout.TabIndex = 14
        Me.tout.TabStop = False
        Me.tout.Visible = False
        '
        'cnom
        '
        Me.cnom.BackColor = System.Drawing.SystemColors.Window
        Me.cnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cnom.Location = New System.Drawing.Point(10, 9)
        Me.cnom.Name = "cnom"
        Me.cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnom.Size = New System.Drawing.Size(567, 21)
        Me.cnom.TabIndex = 0
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(0, 0)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 19
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        '_x_3
        '
        Me._x_3.BackColor = System.Drawing.SystemColors.Control
        Me._x_3.Controls.Add(Me.cbTypeDoc)
        Me._x_3.Controls.Add(Me.LblTypeDoc)
        Me._x_3.Controls.Add(Me.ldesti)
        Me._x_3.Controls.Add(Me.tnom)
        Me._x_3.Controls.Add(Me._b_masque_0)
        Me._x_3.Controls.Add(Me.lldesti)
        Me._x_3.Controls.Add(Me.Label1)
        Me._x_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._x_3.Location = New System.Drawing.Point(10, 37)
        Me._x_3.Name = "_x_3"
        Me._x_3.Padding = New System.Windows.Forms.Padding(0)
        Me._x_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_3.Size = New System.Drawing.Size(370, 396)
        Me._x_3.TabIndex = 16
        Me._x_3.TabStop = False
        Me._x_3.Text = "Définition du document type"
        '
        'cbTypeDoc
        '
        Me.cbTypeDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.cbTypeDoc.FormattingEnabled = True
        Me.cbTypeDoc.Location = New System.Drawing.Point(116, 42)
        Me.cbTypeDoc.Name = "cbTypeDoc"
        Me.cbTypeDoc.Size = New System.Drawing.Size(243, 21)
        Me.cbTypeDoc.TabIndex = 23
        Me.cbTypeDoc.Visible = False
        '
        'LblTypeDoc
        '
        Me.LblTypeDoc.AutoSize = True
        Me.LblTypeDoc.BackColor = System.Drawing.Color.Transparent
        Me.LblTypeDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblTypeDoc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblTypeDoc.Location = New System.Drawing.Point(12, 45)
        Me.LblTypeDoc.Name = "LblTypeDoc"
        Me.LblTypeDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTypeDoc.Size = New System.Drawing.Size(105, 13)
        Me.LblTypeDoc.TabIndex = 22
        Me.LblTypeDoc.Text = "Type du document : "
        Me.LblTypeDoc.Visible = False
        '
        'ldesti
        '
        Me.ldesti.BackColor = System.Drawing.SystemColors.Window
        Me.ldesti.Cursor = System.Windows.Forms.Cursors.Default
        Me.ldesti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ldesti.Location = New System.Drawing.Point(8, 86)
        Me.ldesti.Name = "ldesti"
        Me.ldesti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ldesti.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.ldesti.Size = New System.Drawing.Size(351, 277)
        Me.ldesti.TabIndex = 2
        '
        'tnom
        '
        Me.tnom.AcceptsReturn = True
        Me.tnom.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.tnom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tnom.Location = New System.Drawing.Point(116, 16)
        Me.tnom.MaxLength = 0
        Me.tnom.Name = "tnom"
        Me.tnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tnom.Size = New System.Drawing.Size(243, 20)
        Me.tnom.TabIndex = 1
        '
        '_b_masque_0
        '
        Me._b_masque_0.BackColor = System.Drawing.SystemColors.Control
        Me._b_masque_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._b_masque_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._b_masque_0.Location = New System.Drawing.Point(84, 371)
        Me._b_masque_0.Name = "_b_masque_0"
        Me._b_masque_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._b_masque_0.Size = New System.Drawing.Size(189, 20)
        Me._b_masque_0.TabIndex = 20
        Me._b_masque_0.Tag = "0"
        Me._b_masque_0.Text = "Afficher les Var. Annulées"
        Me._b_masque_0.UseVisualStyleBackColor = False
        '
        'lldesti
        '
        Me.lldesti.AutoSize = True
        Me.lldesti.BackColor = System.Drawing.Color.Transparent
        Me.lldesti.Cursor = System.Windows.Forms.Cursors.Default
        Me.lldesti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lldesti.Location = New System.Drawing.Point(13, 70)
        Me.lldesti.Name = "lldesti"
        Me.lldesti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lldesti.Size = New System.Drawing.Size(260, 13)
        Me.lldesti.TabIndex = 17
        Me.lldesti.Text = "Correspondant(s) en relation avec ce document type :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(103, 13)
        Me.Label1.TabIndex = 18
        Me.Label1.Text = "Nom du document : "
        '
        '_x_0
        '
        Me._x_0.BackColor = System.Drawing.SystemColors.Control
        Me._x_0.Controls.Add(Me.tmodele)
        Me._x_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._x_0.Location = New System.Drawing.Point(388, 37)
        Me._x_0.Name = "_x_0"
        Me._x_0.Padding = New System.Windows.Forms.Padding(0)
        Me._x_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_0.Size = New System.Drawing.Size(370, 396)
        Me._x_0.TabIndex = 15
        Me._x_0.TabStop = False
        Me._x_0.Text = "Aperçu du document type"
        '
        'tmodele
        '
        Me.tmodele.Location = New System.Drawing.Point(9, 19)
        Me.tmodele.Name = "tmodele"
        Me.tmodele.SelectionAlignment = CtrTeltarexDotnet.TextAlign.[Default]
        Me.tmodele.Size = New System.Drawing.Size(350, 366)
        Me.tmodele.TabIndex = 23
        Me.tmodele.Text = ""
        '
        'enregistre
        '
        Me.enregistre.BackColor = System.Drawing.SystemColors.Control
        Me.enregistre.Cursor = System.Windows.Forms.Cursors.Default
        Me.enregistre.Enabled = False
        Me.enregistre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.enregistre.Location = New System.Drawing.Point(265, 444)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.enregistre.Size = New System.Drawing.Size(113, 28)
        Me.enregistre.TabIndex = 10
        Me.enregistre.Text = "Enregistrer"
        Me.enregistre.UseVisualStyleBackColor = False
        '
        'retour
        '
        Me.retour.BackColor = System.Drawing.SystemColors.Control
        Me.retour.Cursor = System.Windows.Forms.Cursors.Default
        Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.retour.Location = New System.Drawing.Point(645, 444)
        Me.retour.Name = "retour"
        Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 13
        Me.retour.Text = "Retour"
        Me.retour.UseVisualStyleBackColor = False
        '
        'masque
        '
        Me.masque.BackColor = System.Drawing.SystemColors.Control
        Me.masque.Cursor = System.Windows.Forms.Cursors.Default
        Me.masque.Enabled = False
        Me.masque.ForeColor = System.Drawing.SystemColors.ControlText
        Me.masque.Location = New System.Drawing.Point(519, 444)
        Me.masque.Name = "masque"
        Me.masque.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.masque.Size = New System.Drawing.Size(113, 28)
        Me.masque.TabIndex = 12
        Me.masque.Text = "Masquer"
        Me.masque.UseVisualStyleBackColor = False
        '
        'annule
        '
        Me.annule.BackColor = System.Drawing.SystemColors.Control
        Me.annule.Cursor = System.Windows.Forms.Cursors.Default
        Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annule.Location = New System.Drawing.Point(12, 444)
        Me.annule.Name = "annule"
        Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 8
        Me.annule.Text = "Annuler"
        Me.annule.UseVisualStyleBackColor = False
        '
        'ajoute
        '
        Me.ajoute.BackColor = System.Drawing.SystemColors.Control
        Me.ajoute.Cursor = System.Windows.Forms.Cursors.Default
        Me.ajoute.Enabled = False
        Me.ajoute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ajoute.Location = New System.Drawing.Point(139, 444)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ajoute.Size = New System.Drawing.Size(113, 28)
        Me.ajoute.TabIndex = 9
        Me.ajoute.Text = "Ajouter"
        Me.ajoute.UseVisualStyleBackColor = False
        '
        'duplique
        '
        Me.duplique.BackColor = System.Drawing.SystemColors.Control
        Me.duplique.Cursor = System.Windows.Forms.Cursors.Default
        Me.duplique.Enabled = False
        Me.duplique.ForeColor = System.Drawing.SystemColors.ControlText
        Me.duplique.Location = New System.Drawing.Point(392, 444)
        Me.duplique.Name = "duplique"
        Me.duplique.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.duplique.Size = New System.Drawing.Size(113, 28)
        Me.duplique.TabIndex = 11
        Me.duplique.Text = "Dupliquer"
        Me.duplique.UseVisualStyleBackColor = False
        '
        'bouton_doc_fin
        '
        Me.bouton_doc_fin.BackColor = System.Drawing.SystemColors.Control
        Me.bouton_doc_fin.Cursor = System.Windows.Forms.Cursors.Default
        Me.bouton_doc_fin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bouton_doc_fin.Location = New System.Drawing.Point(722, 9)
        Me.bouton_doc_fin.Name = "bouton_doc_fin"
        Me.bouton_doc_fin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bouton_doc_fin.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_fin.TabIndex = 7
        Me.bouton_doc_fin.Text = ">>"
        Me.bouton_doc_fin.UseVisualStyleBackColor = False
        '
        'bouton_doc_suivant
        '
        Me.bouton_doc_suivant.BackColor = System.Drawing.SystemColors.Control
        Me.bouton_doc_suivant.Cursor = System.Windows.Forms.Cursors.Default
        Me.bouton_doc_suivant.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bouton_doc_suivant.Location = New System.Drawing.Point(689, 9)
        Me.bouton_doc_suivant.Name = "bouton_doc_suivant"
        Me.bouton_doc_suivant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bouton_doc_suivant.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_suivant.TabIndex = 6
        Me.bouton_doc_suivant.Text = ">"
        Me.bouton_doc_suivant.UseVisualStyleBackColor = False
        '
        'bouton_doc_debut
        '
        Me.bouton_doc_debut.BackColor = System.Drawing.SystemColors.Control
        Me.bouton_doc_debut.Cursor = System.Windows.Forms.Cursors.Default
        Me.bouton_doc_debut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bouton_doc_debut.Location = New System.Drawing.Point(591, 9)
        Me.bouton_doc_debut.Name = "bouton_doc_debut"
        Me.bouton_doc_debut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bouton_doc_debut.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_debut.TabIndex = 3
        Me.bouton_doc_debut.Text = "<<"
        Me.bouton_doc_debut.UseVisualStyleBackColor = False
        '
        'bouton_doc_precedent
        '
        Me.bouton_doc_precedent.BackColor = System.Drawing.SystemColors.Control
        Me.bouton_doc_precedent.Cursor = System.Windows.Forms.Cursors.Default
        Me.bouton_doc_precedent.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bouton_doc_precedent.Location = New System.Drawing.Point(624, 9)
        Me.bouton_doc_precedent.Name = "bouton_doc_precedent"
        Me.bouton_doc_precedent.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bouton_doc_precedent.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_precedent.TabIndex = 4
        Me.bouton_doc_precedent.Text = "<"
        Me.bouton_doc_precedent.UseVisualStyleBackColor = False
        '
        'protection
        '
        Me.protection.BackColor = System.Drawing.Color.Gray
        Me.protection.BackgroundImage = CType(resources.GetObject("protection.BackgroundImage"), System.Drawing.Image)
        Me.protection.Location = New System.Drawing.Point(656, 9)
        Me.protection.Name = "protection"
        Me.protection.Size = New System.Drawing.Size(33, 25)
        Me.protection.TabIndex = 5
        Me.protection.value = 0
        '
        'efface
        '
        Me.efface.BackColor = System.Drawing.SystemColors.Control
        Me.efface.Cursor = System.Windows.Forms.Cursors.Default
        Me.efface.Enabled = False
        Me.efface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.efface.Location = New System.Drawing.Point(434, 442)
        Me.efface.Name = "efface"
        Me.efface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.efface.Size = New System.Drawing.Size(113, 28)
        Me.efface.TabIndex = 22
        Me.efface.Text = "Effacer"
        Me.efface.UseVisualStyleBackColor = False
        Me.efface.Visible = False
        '
        'l_caption
        '
        Me.l_caption.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.l_caption.Cursor = System.Windows.Forms.Cursors.Default
        Me.l_caption.ForeColor = System.Drawing.Color.White
        Me.l_caption.Location = New System.Drawing.Point(4, 287)
        Me.l_caption.Name = "l_caption"
        Me.l_caption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_caption.Size = New System.Drawing.Size(802, 21)
        Me.l_caption.TabIndex = 21
        Me.l_caption.Text = "Label3"
        Me.l_caption.Visible = False
        '
        'frmdefmod
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(787, 504)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Controls.Add(Me.l_caption)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-2, 64)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmdefmod"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Répertoire des document-types"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._x_3.ResumeLayout(False)
        Me._x_3.PerformLayout()
        Me._x_0.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents LblTypeDoc As System.Windows.Forms.Label
    Friend WithEvents cbTypeDoc As System.Windows.Forms.ComboBox
#End Region
End Class
