<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmimage
#Region "Windows Form Designer generated code "
	<Global.System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
    InitializeComponent()
    MdiParent = FrmMdi
    FrmMdi.Show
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
	Public WithEvents cvariable As System.Windows.Forms.ComboBox
	Public WithEvents t_aide As System.Windows.Forms.PictureBox
	Public WithEvents cnom As System.Windows.Forms.ComboBox
	Public WithEvents radio As System.Windows.Forms.ComboBox
	Public WithEvents date_preleve As System.Windows.Forms.TextBox
	Public WithEvents motif As System.Windows.Forms.TextBox
	Public WithEvents conclusion As System.Windows.Forms.TextBox
	Public WithEvents zzz As System.Windows.Forms.Button
	Public WithEvents administration As System.Windows.Forms.Button
	Public WithEvents courbe As System.Windows.Forms.Button
	Public WithEvents examen As System.Windows.Forms.Button
	Public WithEvents _zz_0 As System.Windows.Forms.Label
	Public WithEvents _zz_8 As System.Windows.Forms.Label
	Public WithEvents _z_3 As System.Windows.Forms.GroupBox
	Public WithEvents compte_rendu As System.Windows.Forms.TextBox
	Public WithEvents x_resultats As System.Windows.Forms.GroupBox
	Public WithEvents _z_0 As System.Windows.Forms.GroupBox
	Public WithEvents enregistre As System.Windows.Forms.Button
	Public WithEvents retour As System.Windows.Forms.Button
	Public WithEvents imprime As System.Windows.Forms.Button
	Public WithEvents annule As System.Windows.Forms.Button
	Public WithEvents ajoute As System.Windows.Forms.Button
	Public WithEvents efface As System.Windows.Forms.Button
	Public WithEvents bouton_doc_fin As System.Windows.Forms.Button
	Public WithEvents bouton_doc_suivant As System.Windows.Forms.Button
	Public WithEvents bouton_doc_debut As System.Windows.Forms.Button
	Public WithEvents bouton_doc_precedent As System.Windows.Forms.Button
	Public WithEvents protection As protectionbouton
	Public WithEvents tout As System.Windows.Forms.Panel
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmimage))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.tout = New System.Windows.Forms.Panel
		Me.cvariable = New System.Windows.Forms.ComboBox
		Me.t_aide = New System.Windows.Forms.PictureBox
		Me.cnom = New System.Windows.Forms.ComboBox
		Me._z_3 = New System.Windows.Forms.GroupBox
		Me.radio = New System.Windows.Forms.ComboBox
		Me.date_preleve = New System.Windows.Forms.TextBox
		Me.motif = New System.Windows.Forms.TextBox
		Me.conclusion = New System.Windows.Forms.TextBox
		Me.zzz = New System.Windows.Forms.Button
		Me.administration = New System.Windows.Forms.Button
		Me.courbe = New System.Windows.Forms.Button
		Me.examen = New System.Windows.Forms.Button
		Me._zz_0 = New System.Windows.Forms.Label
		Me._zz_8 = New System.Windows.Forms.Label
		Me._z_4 = New System.Windows.Forms.GroupBox
		Me.compte_rendu = New System.Windows.Forms.TextBox
		Me.x_resultats = New System.Windows.Forms.GroupBox
		Me._z_0 = New System.Windows.Forms.GroupBox
		Me.enregistre = New System.Windows.Forms.Button
		Me.retour = New System.Windows.Forms.Button
		Me.imprime = New System.Windows.Forms.Button
		Me.annule = New System.Windows.Forms.Button
		Me.ajoute = New System.Windows.Forms.Button
		Me.efface = New System.Windows.Forms.Button
		Me.bouton_doc_fin = New System.Windows.Forms.Button
		Me.bouton_doc_suivant = New System.Windows.Forms.Button
		Me.bouton_doc_debut = New System.Windows.Forms.Button
		Me.bouton_doc_precedent = New System.Windows.Forms.Button
		Me.protection = New Teltarex.protectionbouton
		Me.tout.SuspendLayout()
		CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
		Me._z_3.SuspendLayout()
		Me._z_4.SuspendLayout()
		Me.SuspendLayout()
		'
		'tout
		'
		Me.tout.BackColor = System.Drawing.SystemColors.Control
		Me.tout.Controls.Add(Me.cvariable)
		Me.tout.Controls.Add(Me.t_aide)
		Me.tout.Controls.Add(Me.cnom)
		Me.tout.Controls.Add(Me._z_3)
		Me.tout.Controls.Add(Me._z_4)
		Me.tout.Controls.Add(Me.x_resultats)
		Me.tout.Controls.Add(Me._z_0)
		Me.tout.Controls.Add(Me.enregistre)
		Me.tout.Controls.Add(Me.retour)
		Me.tout.Controls.Add(Me.imprime)
		Me.tout.Controls.Add(Me.annule)
		Me.tout.Controls.Add(Me.ajoute)
		Me.tout.Controls.Add(Me.efface)
		Me.tout.Controls.Add(Me.bouton_doc_fin)
		Me.tout.Controls.Add(Me.bouton_doc_suivant)
		Me.tout.Controls.Add(Me.bouton_doc_debut)
		Me.tout.Controls.Add(Me.bouton_doc_precedent)
		Me.tout.Controls.Add(Me.protection)
		Me.tout.Location = New System.Drawing.Point(15, 8)
		Me.tout.Name = "tout"
		Me.tout.Size = New System.Drawing.Size(767, 480)
		Me.tout.TabIndex = 22
		Me.tout.Visible = False
		'
		'cvariable
		'
		Me.cvariable.BackColor = System.Drawing.Color.White
		Me.cvariable.Cursor = System.Windows.Forms.Cursors.Default
		Me.cvariable.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cvariable.Location = New System.Drawing.Point(15, 57)
		Me.cvariable.Name = "cvariable"
		Me.cvariable.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cvariable.Size = New System.Drawing.Size(354, 21)
		Me.cvariable.TabIndex = 1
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
		Me.t_aide.TabIndex = 28
		Me.t_aide.TabStop = False
		Me.t_aide.Visible = False
		'
		'cnom
		'
		Me.cnom.BackColor = System.Drawing.Color.White
		Me.cnom.Cursor = System.Windows.Forms.Cursors.Default
		Me.cnom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cnom.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cnom.Location = New System.Drawing.Point(10, 9)
		Me.cnom.Name = "cnom"
		Me.cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cnom.Size = New System.Drawing.Size(567, 21)
		Me.cnom.TabIndex = 0
		'
		'_z_3
		'
		Me._z_3.Controls.Add(Me.radio)
		Me._z_3.Controls.Add(Me.date_preleve)
		Me._z_3.Controls.Add(Me.motif)
		Me._z_3.Controls.Add(Me.conclusion)
		Me._z_3.Controls.Add(Me.zzz)
		Me._z_3.Controls.Add(Me.administration)
		Me._z_3.Controls.Add(Me.courbe)
		Me._z_3.Controls.Add(Me.examen)
		Me._z_3.Controls.Add(Me._zz_0)
		Me._z_3.Controls.Add(Me._zz_8)
		Me._z_3.Location = New System.Drawing.Point(8, 88)
		Me._z_3.Name = "_z_3"
		Me._z_3.Size = New System.Drawing.Size(369, 345)
		Me._z_3.TabIndex = 23
		Me._z_3.TabStop = False
		'
		'radio
		'
		Me.radio.BackColor = System.Drawing.SystemColors.Window
		Me.radio.Cursor = System.Windows.Forms.Cursors.Default
		Me.radio.ForeColor = System.Drawing.SystemColors.WindowText
		Me.radio.Location = New System.Drawing.Point(206, 20)
		Me.radio.Name = "radio"
		Me.radio.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.radio.Size = New System.Drawing.Size(153, 21)
		Me.radio.Sorted = True
		Me.radio.TabIndex = 4
		'
		'date_preleve
		'
		Me.date_preleve.AcceptsReturn = True
		Me.date_preleve.BackColor = System.Drawing.SystemColors.Window
		Me.date_preleve.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.date_preleve.ForeColor = System.Drawing.SystemColors.WindowText
		Me.date_preleve.Location = New System.Drawing.Point(81, 20)
		Me.date_preleve.MaxLength = 0
		Me.date_preleve.Name = "date_preleve"
		Me.date_preleve.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.date_preleve.Size = New System.Drawing.Size(90, 20)
		Me.date_preleve.TabIndex = 3
		'
		'motif
		'
		Me.motif.AcceptsReturn = True
		Me.motif.BackColor = System.Drawing.SystemColors.Window
		Me.motif.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.motif.ForeColor = System.Drawing.SystemColors.WindowText
		Me.motif.Location = New System.Drawing.Point(8, 48)
		Me.motif.MaxLength = 0
		Me.motif.Multiline = True
		Me.motif.Name = "motif"
		Me.motif.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.motif.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.motif.Size = New System.Drawing.Size(352, 47)
		Me.motif.TabIndex = 5
		'
		'conclusion
		'
		Me.conclusion.AcceptsReturn = True
		Me.conclusion.BackColor = System.Drawing.SystemColors.Window
		Me.conclusion.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.conclusion.ForeColor = System.Drawing.SystemColors.WindowText
		Me.conclusion.Location = New System.Drawing.Point(8, 104)
		Me.conclusion.MaxLength = 0
		Me.conclusion.Multiline = True
		Me.conclusion.Name = "conclusion"
		Me.conclusion.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.conclusion.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.conclusion.Size = New System.Drawing.Size(351, 203)
		Me.conclusion.TabIndex = 6
		'
		'zzz
		'
		Me.zzz.Location = New System.Drawing.Point(188, 316)
		Me.zzz.Name = "zzz"
		Me.zzz.Size = New System.Drawing.Size(80, 20)
		Me.zzz.TabIndex = 10
		'
		'administration
		'
		Me.administration.Location = New System.Drawing.Point(10, 316)
		Me.administration.Name = "administration"
		Me.administration.Size = New System.Drawing.Size(80, 20)
		Me.administration.TabIndex = 8
		Me.administration.Text = "Administration"
		'
		'courbe
		'
		Me.courbe.Location = New System.Drawing.Point(277, 316)
		Me.courbe.Name = "courbe"
		Me.courbe.Size = New System.Drawing.Size(80, 20)
		Me.courbe.TabIndex = 11
		'
		'examen
		'
		Me.examen.Location = New System.Drawing.Point(99, 316)
		Me.examen.Name = "examen"
		Me.examen.Size = New System.Drawing.Size(80, 20)
		Me.examen.TabIndex = 9
		Me.examen.Text = "Création Item"
		'
		'_zz_0
		'
		Me._zz_0.AutoSize = True
		Me._zz_0.BackColor = System.Drawing.Color.Transparent
		Me._zz_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._zz_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me._zz_0.Location = New System.Drawing.Point(176, 22)
		Me._zz_0.Name = "_zz_0"
		Me._zz_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._zz_0.Size = New System.Drawing.Size(29, 13)
		Me._zz_0.TabIndex = 27
		Me._zz_0.Text = "Par :"
		'
		'_zz_8
		'
		Me._zz_8.AutoSize = True
		Me._zz_8.BackColor = System.Drawing.Color.Transparent
		Me._zz_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._zz_8.ForeColor = System.Drawing.SystemColors.WindowText
		Me._zz_8.Location = New System.Drawing.Point(8, 22)
		Me._zz_8.Name = "_zz_8"
		Me._zz_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._zz_8.Size = New System.Drawing.Size(59, 13)
		Me._zz_8.TabIndex = 25
		Me._zz_8.Text = "Réalisé le :"
		'
		'_z_4
		'
		Me._z_4.Controls.Add(Me.compte_rendu)
		Me._z_4.Location = New System.Drawing.Point(383, 27)
		Me._z_4.Name = "_z_4"
		Me._z_4.Size = New System.Drawing.Size(372, 406)
		Me._z_4.TabIndex = 28
		Me._z_4.TabStop = False
		'
		'compte_rendu
		'
		Me.compte_rendu.AcceptsReturn = True
		Me.compte_rendu.BackColor = System.Drawing.SystemColors.Window
		Me.compte_rendu.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.compte_rendu.ForeColor = System.Drawing.SystemColors.WindowText
		Me.compte_rendu.Location = New System.Drawing.Point(8, 19)
		Me.compte_rendu.MaxLength = 0
		Me.compte_rendu.Multiline = True
		Me.compte_rendu.Name = "compte_rendu"
		Me.compte_rendu.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.compte_rendu.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.compte_rendu.Size = New System.Drawing.Size(355, 355)
		Me.compte_rendu.TabIndex = 7
		'
		'x_resultats
		'
		Me.x_resultats.Location = New System.Drawing.Point(0, 0)
		Me.x_resultats.Name = "x_resultats"
		Me.x_resultats.Size = New System.Drawing.Size(200, 100)
		Me.x_resultats.TabIndex = 29
		Me.x_resultats.TabStop = False
		Me.x_resultats.Visible = False
		'
		'_z_0
		'
		Me._z_0.Location = New System.Drawing.Point(8, 37)
		Me._z_0.Name = "_z_0"
		Me._z_0.Size = New System.Drawing.Size(370, 51)
		Me._z_0.TabIndex = 26
		Me._z_0.TabStop = False
		'
		'enregistre
		'
		Me.enregistre.Location = New System.Drawing.Point(263, 444)
		Me.enregistre.Name = "enregistre"
		Me.enregistre.Size = New System.Drawing.Size(113, 28)
		Me.enregistre.TabIndex = 18
		Me.enregistre.Text = "Enregistrer"
		'
		'retour
		'
		Me.retour.Location = New System.Drawing.Point(643, 444)
		Me.retour.Name = "retour"
		Me.retour.Size = New System.Drawing.Size(113, 28)
		Me.retour.TabIndex = 21
		Me.retour.Text = "Retour"
		'
		'imprime
		'
		Me.imprime.Location = New System.Drawing.Point(517, 444)
		Me.imprime.Name = "imprime"
		Me.imprime.Size = New System.Drawing.Size(113, 28)
		Me.imprime.TabIndex = 20
		Me.imprime.Text = "Imprimer"
		'
		'annule
		'
		Me.annule.Location = New System.Drawing.Point(10, 444)
		Me.annule.Name = "annule"
		Me.annule.Size = New System.Drawing.Size(113, 28)
		Me.annule.TabIndex = 16
		Me.annule.Text = "Annuler"
		'
		'ajoute
		'
		Me.ajoute.Location = New System.Drawing.Point(137, 444)
		Me.ajoute.Name = "ajoute"
		Me.ajoute.Size = New System.Drawing.Size(113, 28)
		Me.ajoute.TabIndex = 17
		Me.ajoute.Text = "Ajouter"
		'
		'efface
		'
		Me.efface.Location = New System.Drawing.Point(390, 444)
		Me.efface.Name = "efface"
		Me.efface.Size = New System.Drawing.Size(113, 28)
		Me.efface.TabIndex = 19
		Me.efface.Text = "Effacer"
		'
		'bouton_doc_fin
		'
		Me.bouton_doc_fin.Location = New System.Drawing.Point(719, 9)
		Me.bouton_doc_fin.Name = "bouton_doc_fin"
		Me.bouton_doc_fin.Size = New System.Drawing.Size(33, 25)
		Me.bouton_doc_fin.TabIndex = 15
		Me.bouton_doc_fin.Text = ">>"
		'
		'bouton_doc_suivant
		'
		Me.bouton_doc_suivant.Location = New System.Drawing.Point(686, 9)
		Me.bouton_doc_suivant.Name = "bouton_doc_suivant"
		Me.bouton_doc_suivant.Size = New System.Drawing.Size(33, 25)
		Me.bouton_doc_suivant.TabIndex = 14
		Me.bouton_doc_suivant.Text = ">"
		'
		'bouton_doc_debut
		'
		Me.bouton_doc_debut.Location = New System.Drawing.Point(588, 9)
		Me.bouton_doc_debut.Name = "bouton_doc_debut"
		Me.bouton_doc_debut.Size = New System.Drawing.Size(33, 25)
		Me.bouton_doc_debut.TabIndex = 12
		Me.bouton_doc_debut.Text = "<<"
		'
		'bouton_doc_precedent
		'
		Me.bouton_doc_precedent.Location = New System.Drawing.Point(621, 9)
		Me.bouton_doc_precedent.Name = "bouton_doc_precedent"
		Me.bouton_doc_precedent.Size = New System.Drawing.Size(33, 25)
		Me.bouton_doc_precedent.TabIndex = 13
		Me.bouton_doc_precedent.Text = "<"
		'
		'protection
		'
		Me.protection.BackColor = System.Drawing.Color.Gray
		Me.protection.BackgroundImage = CType(resources.GetObject("protection.BackgroundImage"), System.Drawing.Image)
		Me.protection.Location = New System.Drawing.Point(653, 9)
		Me.protection.Name = "protection"
		Me.protection.Size = New System.Drawing.Size(33, 25)
		Me.protection.TabIndex = 2
		Me.protection.value = 0
		'
		'frmimage
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(792, 520)
		Me.ControlBox = False
		Me.Controls.Add(Me.tout)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(12, 46)
		Me.Name = "frmimage"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "Résultats d'imagerie"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.tout.ResumeLayout(False)
		Me.tout.PerformLayout()
		CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
		Me._z_3.ResumeLayout(False)
		Me._z_3.PerformLayout()
		Me._z_4.ResumeLayout(False)
		Me._z_4.PerformLayout()
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents _z_4 As System.Windows.Forms.GroupBox
#End Region 
End Class
