<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmdefcour
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.MDIParent = FrmMdi
		FrmMdi.Show()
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
	Public WithEvents t_aide As System.Windows.Forms.PictureBox
	Public WithEvents lrubrique As System.Windows.Forms.ListBox
	Public WithEvents lmodele As System.Windows.Forms.ListBox
	Public WithEvents ldesti As System.Windows.Forms.ListBox
	Public WithEvents _b_masque_2 As System.Windows.Forms.Button
	Public WithEvents _b_masque_1 As System.Windows.Forms.Button
	Public WithEvents _b_masque_0 As System.Windows.Forms.Button
	Public WithEvents _x_0 As System.Windows.Forms.Label
	Public WithEvents _x_2 As System.Windows.Forms.Label
	Public WithEvents _x_1 As System.Windows.Forms.Label
	Public WithEvents xx As System.Windows.Forms.GroupBox
	Public WithEvents modifie As System.Windows.Forms.Button
	Public WithEvents retour As System.Windows.Forms.Button
	Public WithEvents masque As System.Windows.Forms.Button
	Public WithEvents annule As System.Windows.Forms.Button
	Public WithEvents ajoute As System.Windows.Forms.Button
	Public WithEvents effacer As System.Windows.Forms.Button
	Public WithEvents tout As System.Windows.Forms.Panel
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tout = New System.Windows.Forms.Panel
        Me.t_aide = New System.Windows.Forms.PictureBox
        Me.xx = New System.Windows.Forms.GroupBox
        Me.lrubrique = New System.Windows.Forms.ListBox
        Me.lmodele = New System.Windows.Forms.ListBox
        Me.ldesti = New System.Windows.Forms.ListBox
        Me._b_masque_2 = New System.Windows.Forms.Button
        Me._b_masque_1 = New System.Windows.Forms.Button
        Me._b_masque_0 = New System.Windows.Forms.Button
        Me._x_0 = New System.Windows.Forms.Label
        Me._x_2 = New System.Windows.Forms.Label
        Me._x_1 = New System.Windows.Forms.Label
        Me.modifie = New System.Windows.Forms.Button
        Me.retour = New System.Windows.Forms.Button
        Me.masque = New System.Windows.Forms.Button
        Me.annule = New System.Windows.Forms.Button
        Me.ajoute = New System.Windows.Forms.Button
        Me.effacer = New System.Windows.Forms.Button
        Me.tout.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.xx.SuspendLayout()
        Me.SuspendLayout()
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me.xx)
        Me.tout.Controls.Add(Me.modifie)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.masque)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.effacer)
        Me.tout.Location = New System.Drawing.Point(16, 4)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(767, 480)
        Me.tout.TabIndex = 12
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(50, 92)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 17
        Me.t_aide.Visible = False
        '
        'xx
        '
        Me.xx.Controls.Add(Me.lrubrique)
        Me.xx.Controls.Add(Me.lmodele)
        Me.xx.Controls.Add(Me.ldesti)
        Me.xx.Controls.Add(Me._b_masque_2)
        Me.xx.Controls.Add(Me._b_masque_1)
        Me.xx.Controls.Add(Me._b_masque_0)
        Me.xx.Controls.Add(Me._x_0)
        Me.xx.Controls.Add(Me._x_2)
        Me.xx.Controls.Add(Me._x_1)
        Me.xx.Location = New System.Drawing.Point(8, 8)
        Me.xx.Name = "xx"
        Me.xx.Size = New System.Drawing.Size(750, 427)
        Me.xx.TabIndex = 13
        Me.xx.TabStop = False
        '
        'lrubrique
        '
        Me.lrubrique.BackColor = System.Drawing.SystemColors.Window
        Me.lrubrique.Cursor = System.Windows.Forms.Cursors.Default
        Me.lrubrique.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lrubrique.Location = New System.Drawing.Point(16, 33)
        Me.lrubrique.Name = "lrubrique"
        Me.lrubrique.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lrubrique.Size = New System.Drawing.Size(233, 355)
        Me.lrubrique.TabIndex = 0
        Me.lrubrique.Tag = "-1"
        '
        'lmodele
        '
        Me.lmodele.BackColor = System.Drawing.SystemColors.Window
        Me.lmodele.Cursor = System.Windows.Forms.Cursors.Default
        Me.lmodele.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lmodele.Location = New System.Drawing.Point(504, 34)
        Me.lmodele.Name = "lmodele"
        Me.lmodele.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lmodele.Size = New System.Drawing.Size(233, 355)
        Me.lmodele.TabIndex = 4
        Me.lmodele.Tag = "-1"
        '
        'ldesti
        '
        Me.ldesti.BackColor = System.Drawing.SystemColors.Window
        Me.ldesti.Cursor = System.Windows.Forms.Cursors.Default
        Me.ldesti.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ldesti.Location = New System.Drawing.Point(260, 34)
        Me.ldesti.Name = "ldesti"
        Me.ldesti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ldesti.Size = New System.Drawing.Size(233, 355)
        Me.ldesti.TabIndex = 2
        Me.ldesti.Tag = "-1"
        '
        '_b_masque_2
        '
        Me._b_masque_2.Location = New System.Drawing.Point(530, 396)
        Me._b_masque_2.Name = "_b_masque_2"
        Me._b_masque_2.Size = New System.Drawing.Size(189, 20)
        Me._b_masque_2.TabIndex = 5
        Me._b_masque_2.Text = "Afficher les Var. Annulées"
        '
        '_b_masque_1
        '
        Me._b_masque_1.Location = New System.Drawing.Point(278, 398)
        Me._b_masque_1.Name = "_b_masque_1"
        Me._b_masque_1.Size = New System.Drawing.Size(189, 20)
        Me._b_masque_1.TabIndex = 3
        Me._b_masque_1.Text = "Afficher les Var. Annulées"
        '
        '_b_masque_0
        '
        Me._b_masque_0.Location = New System.Drawing.Point(36, 398)
        Me._b_masque_0.Name = "_b_masque_0"
        Me._b_masque_0.Size = New System.Drawing.Size(189, 20)
        Me._b_masque_0.TabIndex = 1
        Me._b_masque_0.Text = "Afficher les Var. Annulées"
        '
        '_x_0
        '
        Me._x_0.AutoSize = True
        Me._x_0.BackColor = System.Drawing.Color.Transparent
        Me._x_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._x_0.Location = New System.Drawing.Point(40, 12)
        Me._x_0.Name = "_x_0"
        Me._x_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_0.Size = New System.Drawing.Size(128, 13)
        Me._x_0.TabIndex = 16
        Me._x_0.Text = "Répertoire des spécialités"
        '
        '_x_2
        '
        Me._x_2.AutoSize = True
        Me._x_2.BackColor = System.Drawing.Color.Transparent
        Me._x_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._x_2.Location = New System.Drawing.Point(512, 12)
        Me._x_2.Name = "_x_2"
        Me._x_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_2.Size = New System.Drawing.Size(154, 13)
        Me._x_2.TabIndex = 15
        Me._x_2.Text = "Répertoire des document-types"
        '
        '_x_1
        '
        Me._x_1.AutoSize = True
        Me._x_1.BackColor = System.Drawing.Color.Transparent
        Me._x_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._x_1.Location = New System.Drawing.Point(272, 12)
        Me._x_1.Name = "_x_1"
        Me._x_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_1.Size = New System.Drawing.Size(152, 13)
        Me._x_1.TabIndex = 14
        Me._x_1.Text = "Répertoire des correspondants"
        '
        'modifie
        '
        Me.modifie.Location = New System.Drawing.Point(263, 444)
        Me.modifie.Name = "modifie"
        Me.modifie.Size = New System.Drawing.Size(113, 28)
        Me.modifie.TabIndex = 8
        Me.modifie.Text = "Modifier"
        '
        'retour
        '
        Me.retour.Location = New System.Drawing.Point(643, 444)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 11
        Me.retour.Text = "Retour"
        '
        'masque
        '
        Me.masque.Location = New System.Drawing.Point(517, 444)
        Me.masque.Name = "masque"
        Me.masque.Size = New System.Drawing.Size(113, 28)
        Me.masque.TabIndex = 10
        Me.masque.Text = "Masquer"
        '
        'annule
        '
        Me.annule.Location = New System.Drawing.Point(10, 444)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 6
        Me.annule.Text = "Annuler"
        '
        'ajoute
        '
        Me.ajoute.Location = New System.Drawing.Point(137, 444)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.Size = New System.Drawing.Size(113, 28)
        Me.ajoute.TabIndex = 7
        Me.ajoute.Text = "Ajouter"
        '
        'effacer
        '
        Me.effacer.Location = New System.Drawing.Point(390, 444)
        Me.effacer.Name = "effacer"
        Me.effacer.Size = New System.Drawing.Size(113, 28)
        Me.effacer.TabIndex = 9
        Me.effacer.Text = "Effacer"
        '
        'frmdefcour
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(792, 497)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Black
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-67, 158)
        Me.Name = "frmdefcour"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Répertoires (spécialités, correspondants et document-types)"
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me.xx.ResumeLayout(False)
        Me.xx.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
