<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmantecedent

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        InitializeComponent()
        MyBase.MdiParent = FrmMdi
        FrmMdi.Show()
    End Sub

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents bouton_interdit As System.Windows.Forms.Button
    Public WithEvents BPathologie As System.Windows.Forms.Button
    Public WithEvents BAutre As System.Windows.Forms.Button
    Public WithEvents BAllergies As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents _ant_2 As System.Windows.Forms.TextBox
    Public WithEvents _ant_3 As System.Windows.Forms.TextBox
    Public WithEvents _ant_4 As System.Windows.Forms.TextBox
    Public WithEvents _ant_1 As System.Windows.Forms.TextBox
    Public WithEvents _ant_0 As System.Windows.Forms.TextBox
    Public WithEvents _y1_4 As System.Windows.Forms.Label
    Public WithEvents _y1_3 As System.Windows.Forms.Label
    Public WithEvents label_ant_obs As System.Windows.Forms.Label
    Public WithEvents _y1_1 As System.Windows.Forms.Label
    Public WithEvents _y1_0 As System.Windows.Forms.Label
    Public WithEvents _x1_1 As System.Windows.Forms.GroupBox
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents ajoute As System.Windows.Forms.Button
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents bouton_terrain As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.GroupBox
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form. 
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tout = New System.Windows.Forms.GroupBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.bouton_interdit = New System.Windows.Forms.Button()
        Me.BPathologie = New System.Windows.Forms.Button()
        Me.BAutre = New System.Windows.Forms.Button()
        Me.BAllergies = New System.Windows.Forms.Button()
        Me.t_aide = New System.Windows.Forms.PictureBox()
        Me._x1_1 = New System.Windows.Forms.GroupBox()
        Me._ant_2 = New System.Windows.Forms.TextBox()
        Me._ant_3 = New System.Windows.Forms.TextBox()
        Me._ant_4 = New System.Windows.Forms.TextBox()
        Me._ant_1 = New System.Windows.Forms.TextBox()
        Me._ant_0 = New System.Windows.Forms.TextBox()
        Me._y1_4 = New System.Windows.Forms.Label()
        Me._y1_3 = New System.Windows.Forms.Label()
        Me.label_ant_obs = New System.Windows.Forms.Label()
        Me._y1_1 = New System.Windows.Forms.Label()
        Me._y1_0 = New System.Windows.Forms.Label()
        Me.enregistre = New System.Windows.Forms.Button()
        Me.retour = New System.Windows.Forms.Button()
        Me.imprime = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.ajoute = New System.Windows.Forms.Button()
        Me.efface = New System.Windows.Forms.Button()
        Me.bouton_terrain = New System.Windows.Forms.Button()
        Me.tout.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._x1_1.SuspendLayout()
        Me.SuspendLayout()
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.Frame1)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me._x1_1)
        Me.tout.Controls.Add(Me.enregistre)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.imprime)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.Controls.Add(Me.bouton_terrain)
        Me.tout.Location = New System.Drawing.Point(14, 8)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(767, 480)
        Me.tout.TabIndex = 11
        Me.tout.TabStop = False
        Me.tout.Visible = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.bouton_interdit)
        Me.Frame1.Controls.Add(Me.BPathologie)
        Me.Frame1.Controls.Add(Me.BAutre)
        Me.Frame1.Controls.Add(Me.BAllergies)
        Me.Frame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame1.Location = New System.Drawing.Point(7, 393)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(492, 41)
        Me.Frame1.TabIndex = 19
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Alertes à la Prescription"
        '
        'bouton_interdit
        '
        Me.bouton_interdit.ForeColor = System.Drawing.Color.Teal
        Me.bouton_interdit.Location = New System.Drawing.Point(5, 15)
        Me.bouton_interdit.Name = "bouton_interdit"
        Me.bouton_interdit.Size = New System.Drawing.Size(105, 20)
        Me.bouton_interdit.TabIndex = 20
        Me.bouton_interdit.Text = "Médicaments"
        '
        'BPathologie
        '
        Me.BPathologie.ForeColor = System.Drawing.Color.Teal
        Me.BPathologie.Location = New System.Drawing.Point(127, 15)
        Me.BPathologie.Name = "BPathologie"
        Me.BPathologie.Size = New System.Drawing.Size(105, 20)
        Me.BPathologie.TabIndex = 21
        Me.BPathologie.Text = "Pathologies"
        '
        'BAutre
        '
        Me.BAutre.ForeColor = System.Drawing.Color.Teal
        Me.BAutre.Location = New System.Drawing.Point(370, 15)
        Me.BAutre.Name = "BAutre"
        Me.BAutre.Size = New System.Drawing.Size(105, 20)
        Me.BAutre.TabIndex = 23
        Me.BAutre.Text = "Physiologies"
        '
        'BAllergies
        '
        Me.BAllergies.ForeColor = System.Drawing.Color.Teal
        Me.BAllergies.Location = New System.Drawing.Point(249, 15)
        Me.BAllergies.Name = "BAllergies"
        Me.BAllergies.Size = New System.Drawing.Size(105, 20)
        Me.BAllergies.TabIndex = 24
        Me.BAllergies.Text = "Allergies"
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(16, 8)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 18
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        '_x1_1
        '
        Me._x1_1.Controls.Add(Me._ant_2)
        Me._x1_1.Controls.Add(Me._ant_3)
        Me._x1_1.Controls.Add(Me._ant_4)
        Me._x1_1.Controls.Add(Me._ant_1)
        Me._x1_1.Controls.Add(Me._ant_0)
        Me._x1_1.Controls.Add(Me._y1_4)
        Me._x1_1.Controls.Add(Me._y1_3)
        Me._x1_1.Controls.Add(Me.label_ant_obs)
        Me._x1_1.Controls.Add(Me._y1_1)
        Me._x1_1.Controls.Add(Me._y1_0)
        Me._x1_1.Location = New System.Drawing.Point(7, -2)
        Me._x1_1.Name = "_x1_1"
        Me._x1_1.Size = New System.Drawing.Size(750, 395)
        Me._x1_1.TabIndex = 12
        Me._x1_1.TabStop = False
        Me._x1_1.Text = "x1_1"
        '
        '_ant_2
        '
        Me._ant_2.AcceptsReturn = True
        Me._ant_2.BackColor = System.Drawing.SystemColors.Window
        Me._ant_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._ant_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._ant_2.Location = New System.Drawing.Point(11, 241)
        Me._ant_2.MaxLength = 64000
        Me._ant_2.Multiline = True
        Me._ant_2.Name = "_ant_2"
        Me._ant_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ant_2.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._ant_2.Size = New System.Drawing.Size(234, 145)
        Me._ant_2.TabIndex = 2
        Me._ant_2.Tag = "1"
        '
        '_ant_3
        '
        Me._ant_3.AcceptsReturn = True
        Me._ant_3.BackColor = System.Drawing.SystemColors.Window
        Me._ant_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._ant_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._ant_3.Location = New System.Drawing.Point(507, 241)
        Me._ant_3.MaxLength = 64000
        Me._ant_3.Multiline = True
        Me._ant_3.Name = "_ant_3"
        Me._ant_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ant_3.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._ant_3.Size = New System.Drawing.Size(234, 145)
        Me._ant_3.TabIndex = 4
        Me._ant_3.Tag = "1"
        '
        '_ant_4
        '
        Me._ant_4.AcceptsReturn = True
        Me._ant_4.BackColor = System.Drawing.SystemColors.Window
        Me._ant_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._ant_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._ant_4.Location = New System.Drawing.Point(260, 241)
        Me._ant_4.MaxLength = 64000
        Me._ant_4.Multiline = True
        Me._ant_4.Name = "_ant_4"
        Me._ant_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ant_4.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._ant_4.Size = New System.Drawing.Size(234, 145)
        Me._ant_4.TabIndex = 3
        Me._ant_4.Tag = "1"
        '
        '_ant_1
        '
        Me._ant_1.AcceptsReturn = True
        Me._ant_1.BackColor = System.Drawing.SystemColors.Window
        Me._ant_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._ant_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._ant_1.Location = New System.Drawing.Point(380, 28)
        Me._ant_1.MaxLength = 64000
        Me._ant_1.Multiline = True
        Me._ant_1.Name = "_ant_1"
        Me._ant_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ant_1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._ant_1.Size = New System.Drawing.Size(360, 193)
        Me._ant_1.TabIndex = 1
        Me._ant_1.Tag = "2"
        '
        '_ant_0
        '
        Me._ant_0.AcceptsReturn = True
        Me._ant_0.BackColor = System.Drawing.SystemColors.Window
        Me._ant_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._ant_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._ant_0.Location = New System.Drawing.Point(10, 28)
        Me._ant_0.MaxLength = 64000
        Me._ant_0.Multiline = True
        Me._ant_0.Name = "_ant_0"
        Me._ant_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ant_0.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._ant_0.Size = New System.Drawing.Size(360, 193)
        Me._ant_0.TabIndex = 0
        Me._ant_0.Tag = "2"
        '
        '_y1_4
        '
        Me._y1_4.AutoSize = True
        Me._y1_4.BackColor = System.Drawing.Color.Transparent
        Me._y1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._y1_4.Enabled = False
        Me._y1_4.ForeColor = System.Drawing.Color.Maroon
        Me._y1_4.Location = New System.Drawing.Point(564, 220)
        Me._y1_4.Name = "_y1_4"
        Me._y1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y1_4.Size = New System.Drawing.Size(82, 13)
        Me._y1_4.TabIndex = 17
        Me._y1_4.Text = "ATCD Familiaux"
        '
        '_y1_3
        '
        Me._y1_3.AutoSize = True
        Me._y1_3.BackColor = System.Drawing.Color.Transparent
        Me._y1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._y1_3.Enabled = False
        Me._y1_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._y1_3.Location = New System.Drawing.Point(47, 220)
        Me._y1_3.Name = "_y1_3"
        Me._y1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y1_3.Size = New System.Drawing.Size(118, 13)
        Me._y1_3.TabIndex = 16
        Me._y1_3.Text = "Allergies et intolérances"
        '
        'label_ant_obs
        '
        Me.label_ant_obs.AutoSize = True
        Me.label_ant_obs.BackColor = System.Drawing.Color.Transparent
        Me.label_ant_obs.Cursor = System.Windows.Forms.Cursors.Default
        Me.label_ant_obs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.label_ant_obs.Location = New System.Drawing.Point(270, 220)
        Me.label_ant_obs.Name = "label_ant_obs"
        Me.label_ant_obs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.label_ant_obs.Size = New System.Drawing.Size(144, 13)
        Me.label_ant_obs.TabIndex = 15
        Me.label_ant_obs.Text = "ATCD Gynéco - Obstétricaux"
        '
        '_y1_1
        '
        Me._y1_1.AutoSize = True
        Me._y1_1.BackColor = System.Drawing.Color.Transparent
        Me._y1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._y1_1.Enabled = False
        Me._y1_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._y1_1.Location = New System.Drawing.Point(488, 8)
        Me._y1_1.Name = "_y1_1"
        Me._y1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y1_1.Size = New System.Drawing.Size(97, 13)
        Me._y1_1.TabIndex = 14
        Me._y1_1.Text = "ATCD Chirurgicaux"
        '
        '_y1_0
        '
        Me._y1_0.AutoSize = True
        Me._y1_0.BackColor = System.Drawing.Color.Transparent
        Me._y1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._y1_0.Enabled = False
        Me._y1_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._y1_0.Location = New System.Drawing.Point(124, 8)
        Me._y1_0.Name = "_y1_0"
        Me._y1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y1_0.Size = New System.Drawing.Size(85, 13)
        Me._y1_0.TabIndex = 13
        Me._y1_0.Text = "ATCD Médicaux"
        '
        'enregistre
        '
        Me.enregistre.ForeColor = System.Drawing.Color.Purple
        Me.enregistre.Location = New System.Drawing.Point(262, 444)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.Size = New System.Drawing.Size(113, 28)
        Me.enregistre.TabIndex = 7
        Me.enregistre.Text = "Enregistrer"
        '
        'retour
        '
        Me.retour.ForeColor = System.Drawing.Color.Purple
        Me.retour.Location = New System.Drawing.Point(642, 444)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 10
        Me.retour.Text = "Retour"
        '
        'imprime
        '
        Me.imprime.ForeColor = System.Drawing.Color.Purple
        Me.imprime.Location = New System.Drawing.Point(516, 444)
        Me.imprime.Name = "imprime"
        Me.imprime.Size = New System.Drawing.Size(113, 28)
        Me.imprime.TabIndex = 9
        Me.imprime.Text = "Imprimer"
        '
        'annule
        '
        Me.annule.ForeColor = System.Drawing.Color.Purple
        Me.annule.Location = New System.Drawing.Point(9, 444)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 5
        Me.annule.Text = "Annuler"
        '
        'ajoute
        '
        Me.ajoute.ForeColor = System.Drawing.Color.Purple
        Me.ajoute.Location = New System.Drawing.Point(136, 444)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.Size = New System.Drawing.Size(113, 28)
        Me.ajoute.TabIndex = 6
        Me.ajoute.Text = "Ajouter"
        '
        'efface
        '
        Me.efface.ForeColor = System.Drawing.Color.Purple
        Me.efface.Location = New System.Drawing.Point(389, 444)
        Me.efface.Name = "efface"
        Me.efface.Size = New System.Drawing.Size(113, 28)
        Me.efface.TabIndex = 8
        Me.efface.Text = "Effacer"
        '
        'bouton_terrain
        '
        Me.bouton_terrain.ForeColor = System.Drawing.Color.Teal
        Me.bouton_terrain.Location = New System.Drawing.Point(571, 405)
        Me.bouton_terrain.Name = "bouton_terrain"
        Me.bouton_terrain.Size = New System.Drawing.Size(178, 20)
        Me.bouton_terrain.TabIndex = 22
        Me.bouton_terrain.Text = "Terrains à risques"
        Me.bouton_terrain.Visible = False
        '
        'frmantecedent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(796, 500)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(0, 130)
        Me.Name = "frmantecedent"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Antécédents - Terrains à Risques"
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        Me.Frame1.ResumeLayout(False)
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._x1_1.ResumeLayout(False)
        Me._x1_1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
