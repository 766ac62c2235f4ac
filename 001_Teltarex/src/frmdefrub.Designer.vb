<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmdefrub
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
    Public WithEvents tnom As System.Windows.Forms.TextBox
    Public WithEvents ldesti As System.Windows.Forms.ListBox
	Public WithEvents _b_masque_0 As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents _x_3 As System.Windows.Forms.GroupBox
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents masque As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents ajoute As System.Windows.Forms.Button
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents protection As protectionbouton
    Public WithEvents bouton_doc_precedent As System.Windows.Forms.Button
    Public WithEvents bouton_doc_debut As System.Windows.Forms.Button
    Public WithEvents bouton_doc_suivant As System.Windows.Forms.Button
    Public WithEvents bouton_doc_fin As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.Panel
    Public WithEvents l_caption As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tout = New System.Windows.Forms.Panel()
        Me.cnom = New System.Windows.Forms.ComboBox()
        Me.t_aide = New System.Windows.Forms.PictureBox()
        Me._x_3 = New System.Windows.Forms.GroupBox()
        Me.tnom = New System.Windows.Forms.TextBox()
        Me.ldesti = New System.Windows.Forms.ListBox()
        Me._b_masque_0 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.enregistre = New System.Windows.Forms.Button()
        Me.retour = New System.Windows.Forms.Button()
        Me.masque = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.ajoute = New System.Windows.Forms.Button()
        Me.efface = New System.Windows.Forms.Button()
        Me.protection = New Teltarex.protectionbouton()
        Me.bouton_doc_precedent = New System.Windows.Forms.Button()
        Me.bouton_doc_debut = New System.Windows.Forms.Button()
        Me.bouton_doc_suivant = New System.Windows.Forms.Button()
        Me.bouton_doc_fin = New System.Windows.Forms.Button()
        Me.l_caption = New System.Windows.Forms.Label()
        Me.tout.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._x_3.SuspendLayout()
        Me.SuspendLayout()
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.cnom)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me._x_3)
        Me.tout.Controls.Add(Me.enregistre)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.masque)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.Controls.Add(Me.protection)
        Me.tout.Controls.Add(Me.bouton_doc_precedent)
        Me.tout.Controls.Add(Me.bouton_doc_debut)
        Me.tout.Controls.Add(Me.bouton_doc_suivant)
        Me.tout.Controls.Add(Me.bouton_doc_fin)
        Me.tout.Location = New System.Drawing.Point(1, 25)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(767, 480)
        Me.tout.TabIndex = 14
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
        Me.cnom.Sorted = False
        Me.cnom.TabIndex = 0
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(428, 138)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 18
        Me.t_aide.Visible = False
        '
        '_x_3
        '
        Me._x_3.Controls.Add(Me.tnom)
        Me._x_3.Controls.Add(Me.ldesti)
        Me._x_3.Controls.Add(Me._b_masque_0)
        Me._x_3.Controls.Add(Me.Label1)
        Me._x_3.Controls.Add(Me.Label2)
        Me._x_3.Location = New System.Drawing.Point(8, 37)
        Me._x_3.Name = "_x_3"
        Me._x_3.Size = New System.Drawing.Size(750, 396)
        Me._x_3.TabIndex = 17
        Me._x_3.TabStop = False
        '
        'tnom
        '
        Me.tnom.AcceptsReturn = True
        Me.tnom.BackColor = System.Drawing.SystemColors.Window
        Me.tnom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tnom.Location = New System.Drawing.Point(122, 20)
        Me.tnom.MaxLength = 0
        Me.tnom.Name = "tnom"
        Me.tnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tnom.Size = New System.Drawing.Size(227, 19)
        Me.tnom.TabIndex = 1
        '
        'ldesti
        '
        Me.ldesti.BackColor = System.Drawing.SystemColors.Window
        Me.ldesti.Cursor = System.Windows.Forms.Cursors.Default
        Me.ldesti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ldesti.Location = New System.Drawing.Point(16, 61)
        Me.ldesti.Name = "ldesti"
        Me.ldesti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ldesti.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.ldesti.Size = New System.Drawing.Size(335, 303)
        Me.ldesti.Sorted = False
        Me.ldesti.TabIndex = 2
        '
        '_b_masque_0
        '
        Me._b_masque_0.Location = New System.Drawing.Point(90, 369)
        Me._b_masque_0.Name = "_b_masque_0"
        Me._b_masque_0.Size = New System.Drawing.Size(189, 20)
        Me._b_masque_0.TabIndex = 19
        Me._b_masque_0.Text = "Afficher les Var. Annulées"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label1.Location = New System.Drawing.Point(16, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(111, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Nom de la spécialité : "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label2.Location = New System.Drawing.Point(16, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(246, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Correspondant(s) en relation avec cette spécialité :"
        '
        'enregistre
        '
        Me.enregistre.Location = New System.Drawing.Point(263, 444)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.Size = New System.Drawing.Size(113, 28)
        Me.enregistre.TabIndex = 10
        Me.enregistre.Text = "Enregistrer"
        '
        'retour
        '
        Me.retour.Location = New System.Drawing.Point(643, 444)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 13
        Me.retour.Text = "Retour"
        '
        'masque
        '
        Me.masque.Location = New System.Drawing.Point(517, 444)
        Me.masque.Name = "masque"
        Me.masque.Size = New System.Drawing.Size(113, 28)
        Me.masque.TabIndex = 12
        Me.masque.Text = "Masquer"
        '
        'annule
        '
        Me.annule.Location = New System.Drawing.Point(10, 444)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 8
        Me.annule.Text = "Annuler"
        '
        'ajoute
        '
        Me.ajoute.Location = New System.Drawing.Point(136, 443)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.Size = New System.Drawing.Size(113, 28)
        Me.ajoute.TabIndex = 9
        Me.ajoute.Text = "Ajouter"
        '
        'efface
        '
        Me.efface.Location = New System.Drawing.Point(390, 444)
        Me.efface.Name = "efface"
        Me.efface.Size = New System.Drawing.Size(113, 28)
        Me.efface.TabIndex = 11
        Me.efface.Text = "Effacer"
        '
        'protection
        '
        Me.protection.BackColor = System.Drawing.Color.Transparent
        Me.protection.Location = New System.Drawing.Point(656, 9)
        Me.protection.Name = "protection"
        Me.protection.Size = New System.Drawing.Size(33, 25)
        Me.protection.TabIndex = 5
        Me.protection.value = 0
        '
        'bouton_doc_precedent
        '
        Me.bouton_doc_precedent.Location = New System.Drawing.Point(624, 9)
        Me.bouton_doc_precedent.Name = "bouton_doc_precedent"
        Me.bouton_doc_precedent.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_precedent.TabIndex = 4
        Me.bouton_doc_precedent.Text = "<"
        '
        'bouton_doc_debut
        '
        Me.bouton_doc_debut.Location = New System.Drawing.Point(591, 9)
        Me.bouton_doc_debut.Name = "bouton_doc_debut"
        Me.bouton_doc_debut.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_debut.TabIndex = 3
        Me.bouton_doc_debut.Text = "<"
        '
        'bouton_doc_suivant
        '
        Me.bouton_doc_suivant.Location = New System.Drawing.Point(689, 9)
        Me.bouton_doc_suivant.Name = "bouton_doc_suivant"
        Me.bouton_doc_suivant.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_suivant.TabIndex = 6
        Me.bouton_doc_suivant.Text = "<<"
        '
        'bouton_doc_fin
        '
        Me.bouton_doc_fin.Location = New System.Drawing.Point(722, 9)
        Me.bouton_doc_fin.Name = "bouton_doc_fin"
        Me.bouton_doc_fin.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_fin.TabIndex = 7
        Me.bouton_doc_fin.Text = ">>"
        '
        'l_caption
        '
        Me.l_caption.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.l_caption.Cursor = System.Windows.Forms.Cursors.Default
        Me.l_caption.ForeColor = System.Drawing.Color.White
        Me.l_caption.Location = New System.Drawing.Point(-2, 1)
        Me.l_caption.Name = "l_caption"
        Me.l_caption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_caption.Size = New System.Drawing.Size(802, 21)
        Me.l_caption.TabIndex = 20
        Me.l_caption.Text = "Label3"
        Me.l_caption.Visible = False
        '
        'frmdefrub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1234, 768)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Controls.Add(Me.l_caption)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 65)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmdefrub"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Répertoire des spécialités"
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._x_3.ResumeLayout(False)
        Me._x_3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
