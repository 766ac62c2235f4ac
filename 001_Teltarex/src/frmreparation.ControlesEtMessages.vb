' Lays out the base-repair form and sends its output to two places: a read-only message box logged
' to repare.txt, and a rich-text warning pane logged to warning.txt. Each init routine clears its
' on-screen text and appends a dated banner to its log, so it should run before the matching
' append routine. Each append routine puts a pending header in front of the text once, shows the
' text only when asked, and still writes it to the log if the display step raises an error.
Option Compare Text
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Teleservices

Partial Friend Class frmreparation
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmreparation))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.tout = New System.Windows.Forms.GroupBox
		Me.TMessage = New System.Windows.Forms.TextBox
		Me.lcompteur = New System.Windows.Forms.GroupBox
		Me.ProgressBar = New System.Windows.Forms.ProgressBar
		Me.t_table = New System.Windows.Forms.TextBox
		Me.SSFrame1 = New System.Windows.Forms.GroupBox
		Me._r_base_2 = New System.Windows.Forms.CheckBox
		Me._r_base_3 = New System.Windows.Forms.CheckBox
		Me._r_base_4 = New System.Windows.Forms.CheckBox
		Me._r_base_0 = New System.Windows.Forms.CheckBox
		Me._r_base_1 = New System.Windows.Forms.CheckBox
		Me._r_base_5 = New System.Windows.Forms.CheckBox
		Me._r_base_6 = New System.Windows.Forms.CheckBox
		Me._r_base_7 = New System.Windows.Forms.CheckBox
		Me.BtnSelectBases = New System.Windows.Forms.Button
		Me.BChainage = New System.Windows.Forms.Button
		Me.retour = New System.Windows.Forms.Button
		Me.imprime = New System.Windows.Forms.Button
		Me.annule = New System.Windows.Forms.Button
		Me.BStructuration = New System.Windows.Forms.Button
		Me.efface = New System.Windows.Forms.Button
		Me.BCompactage = New System.Windows.Forms.Button
		Me.maj_liste = New System.Windows.Forms.Button
		Me.T_warning = New CTRLTeltarex.RichTextBoxPrintCtrl
		Me.r_complet = New System.Windows.Forms.CheckBox
		Me.btn_deverrouiller = New System.Windows.Forms.Button
		Me.BCompresseBase = New System.Windows.Forms.Button
		Me.r_base = New Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray(Me.components)
		Me.btRecupConsult = New System.Windows.Forms.Button
		Me.tout.SuspendLayout()
		Me.lcompteur.SuspendLayout()
		Me.SSFrame1.SuspendLayout()
		CType(Me.r_base, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'tout
		'
		Me.tout.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.tout.Controls.Add(Me.btRecupConsult)
		Me.tout.Controls.Add(Me.TMessage)
		Me.tout.Controls.Add(Me.lcompteur)
		Me.tout.Controls.Add(Me.SSFrame1)
		Me.tout.Controls.Add(Me.BChainage)
		Me.tout.Controls.Add(Me.retour)
		Me.tout.Controls.Add(Me.imprime)
		Me.tout.Controls.Add(Me.annule)
		Me.tout.Controls.Add(Me.BStructuration)
		Me.tout.Controls.Add(Me.efface)
		Me.tout.Controls.Add(Me.BCompactage)
		Me.tout.Controls.Add(Me.maj_liste)
		Me.tout.Controls.Add(Me.T_warning)
		Me.tout.Controls.Add(Me.r_complet)
		Me.tout.Controls.Add(Me.btn_deverrouiller)
		Me.tout.Controls.Add(Me.BCompresseBase)
		Me.tout.ForeColor = System.Drawing.SystemColors.ControlText
		Me.tout.Location = New System.Drawing.Point(16, 14)
		Me.tout.Name = "tout"
		Me.tout.Padding = New System.Windows.Forms.Padding(0)
		Me.tout.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tout.Size = New System.Drawing.Size(767, 480)
		Me.tout.TabIndex = 0
		Me.tout.TabStop = False
		'
		'TMessage
		'
		Me.TMessage.AcceptsReturn = True
		Me.TMessage.BackColor = System.Drawing.SystemColors.Window
		Me.TMessage.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TMessage.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TMessage.Location = New System.Drawing.Point(16, 13)
		Me.TMessage.MaxLength = 0
		Me.TMessage.Multiline = True
		Me.TMessage.Name = "TMessage"
		Me.TMessage.ReadOnly = True
		Me.TMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TMessage.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.TMessage.Size = New System.Drawing.Size(551, 204)
		Me.TMessage.TabIndex = 1
		'
		'lcompteur
		'
		Me.lcompteur.BackColor = System.Drawing.SystemColors.Control
		Me.lcompteur.Controls.Add(Me.ProgressBar)
		Me.lcompteur.Controls.Add(Me.t_table)
		Me.lcompteur.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.lcompteur.Location = New System.Drawing.Point(574, 4)
		Me.lcompteur.Name = "lcompteur"
		Me.lcompteur.Padding = New System.Windows.Forms.Padding(0)
		Me.lcompteur.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lcompteur.Size = New System.Drawing.Size(175, 61)
		Me.lcompteur.TabIndex = 2
		Me.lcompteur.TabStop = False
		Me.lcompteur.Text = "Compteur"
		'
		'ProgressBar
		'
		Me.ProgressBar.Location = New System.Drawing.Point(12, 42)
		Me.ProgressBar.Name = "ProgressBar"
		Me.ProgressBar.Size = New System.Drawing.Size(152, 14)
		Me.ProgressBar.TabIndex = 26
		'
		't_table
		'
		Me.t_table.AcceptsReturn = True
		Me.t_table.BackColor = System.Drawing.SystemColors.Window
		Me.t_table.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.t_table.ForeColor = System.Drawing.SystemColors.WindowText
		Me.t_table.Location = New System.Drawing.Point(10, 18)
		Me.t_table.MaxLength = 0
		Me.t_table.Name = "t_table"
		Me.t_table.ReadOnly = True
		Me.t_table.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.t_table.Size = New System.Drawing.Size(153, 20)
		Me.t_table.TabIndex = 3
		'
		'SSFrame1
		'
		Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
		Me.SSFrame1.Controls.Add(Me._r_base_2)
		Me.SSFrame1.Controls.Add(Me._r_base_3)
		Me.SSFrame1.Controls.Add(Me._r_base_4)
		Me.SSFrame1.Controls.Add(Me._r_base_0)
		Me.SSFrame1.Controls.Add(Me._r_base_1)
		Me.SSFrame1.Controls.Add(Me._r_base_5)
		Me.SSFrame1.Controls.Add(Me._r_base_6)
		Me.SSFrame1.Controls.Add(Me._r_base_7)
		Me.SSFrame1.Controls.Add(Me.BtnSelectBases)
		Me.SSFrame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.SSFrame1.Location = New System.Drawing.Point(574, 64)
		Me.SSFrame1.Name = "SSFrame1"
		Me.SSFrame1.Padding = New System.Windows.Forms.Padding(0)
		Me.SSFrame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.SSFrame1.Size = New System.Drawing.Size(175, 153)
		Me.SSFrame1.TabIndex = 4
		Me.SSFrame1.TabStop = False
		Me.SSFrame1.Text = "Liste des bases"
		'
		'_r_base_2
		'
		Me._r_base_2.BackColor = System.Drawing.SystemColors.Control
		Me._r_base_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._r_base_2.ForeColor = System.Drawing.SystemColors.WindowText
		Me.r_base.SetIndex(Me._r_base_2, CType(2, Short))
		Me._r_base_2.Location = New System.Drawing.Point(16, 32)
		Me._r_base_2.Name = "_r_base_2"
		Me._r_base_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._r_base_2.Size = New System.Drawing.Size(144, 22)
		Me._r_base_2.TabIndex = 5
		Me._r_base_2.Text = "Base commune"
		Me._r_base_2.UseVisualStyleBackColor = False
		'
		'_r_base_3
		'
		Me._r_base_3.BackColor = System.Drawing.SystemColors.Control
		Me._r_base_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._r_base_3.ForeColor = System.Drawing.SystemColors.WindowText
		Me.r_base.SetIndex(Me._r_base_3, CType(3, Short))
		Me._r_base_3.Location = New System.Drawing.Point(16, 48)
		Me._r_base_3.Name = "_r_base_3"
		Me._r_base_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._r_base_3.Size = New System.Drawing.Size(144, 22)
		Me._r_base_3.TabIndex = 6
		Me._r_base_3.Text = "Base locale"
		Me._r_base_3.UseVisualStyleBackColor = False
		'
		'_r_base_4
		'
		Me._r_base_4.BackColor = System.Drawing.SystemColors.Control
		Me._r_base_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._r_base_4.ForeColor = System.Drawing.SystemColors.WindowText
		Me.r_base.SetIndex(Me._r_base_4, CType(4, Short))
		Me._r_base_4.Location = New System.Drawing.Point(16, 64)
		Me._r_base_4.Name = "_r_base_4"
		Me._r_base_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._r_base_4.Size = New System.Drawing.Size(144, 22)
		Me._r_base_4.TabIndex = 7
		Me._r_base_4.Text = "Base comptabilité"
		Me._r_base_4.UseVisualStyleBackColor = False
		'
		'_r_base_0
		'
		Me._r_base_0.BackColor = System.Drawing.SystemColors.Control
		Me._r_base_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._r_base_0.ForeColor = System.Drawing.SystemColors.WindowText
		Me.r_base.SetIndex(Me._r_base_0, CType(0, Short))
		Me._r_base_0.Location = New System.Drawing.Point(16, 16)
		Me._r_base_0.Name = "_r_base_0"
		Me._r_base_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._r_base_0.Size = New System.Drawing.Size(98, 22)
		Me._r_base_0.TabIndex = 8
		Me._r_base_0.Text = "Base patient"
		Me._r_base_0.UseVisualStyleBackColor = False
		'
		'_r_base_1
		'
		Me._r_base_1.BackColor = System.Drawing.SystemColors.Control
		Me._r_base_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._r_base_1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.r_base.SetIndex(Me._r_base_1, CType(1, Short))
		Me._r_base_1.Location = New System.Drawing.Point(120, 16)
		Me._r_base_1.Name = "_r_base_1"
		Me._r_base_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._r_base_1.Size = New System.Drawing.Size(52, 22)
		Me._r_base_1.TabIndex = 9
		Me._r_base_1.Text = "Vide"
		Me._r_base_1.UseVisualStyleBackColor = False
		Me._r_base_1.Visible = False
		'
		'_r_base_5
		'
		Me._r_base_5.BackColor = System.Drawing.SystemColors.Control
		Me._r_base_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._r_base_5.ForeColor = System.Drawing.SystemColors.WindowText
		Me.r_base.SetIndex(Me._r_base_5, CType(5, Short))
		Me._r_base_5.Location = New System.Drawing.Point(16, 80)
		Me._r_base_5.Name = "_r_base_5"
		Me._r_base_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._r_base_5.Size = New System.Drawing.Size(148, 22)
		Me._r_base_5.TabIndex = 20
		Me._r_base_5.Text = "Base des consultations"
		Me._r_base_5.UseVisualStyleBackColor = False
		'
		'_r_base_6
		'
		Me._r_base_6.BackColor = System.Drawing.SystemColors.Control
		Me._r_base_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._r_base_6.ForeColor = System.Drawing.SystemColors.WindowText
		Me.r_base.SetIndex(Me._r_base_6, CType(6, Short))
		Me._r_base_6.Location = New System.Drawing.Point(16, 96)
		Me._r_base_6.Name = "_r_base_6"
		Me._r_base_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._r_base_6.Size = New System.Drawing.Size(147, 22)
		Me._r_base_6.TabIndex = 21
		Me._r_base_6.Text = "Base des documents"
		Me._r_base_6.UseVisualStyleBackColor = False
		'
		'_r_base_7
		'
		Me._r_base_7.BackColor = System.Drawing.SystemColors.Control
		Me._r_base_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._r_base_7.ForeColor = System.Drawing.SystemColors.WindowText
		Me.r_base.SetIndex(Me._r_base_7, CType(7, Short))
		Me._r_base_7.Location = New System.Drawing.Point(16, 112)
		Me._r_base_7.Name = "_r_base_7"
		Me._r_base_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._r_base_7.Size = New System.Drawing.Size(147, 22)
		Me._r_base_7.TabIndex = 22
		Me._r_base_7.Text = "Base des variables"
		Me._r_base_7.UseVisualStyleBackColor = False
		'
		'BtnSelectBases
		'
		Me.BtnSelectBases.BackColor = System.Drawing.SystemColors.Control
		Me.BtnSelectBases.Cursor = System.Windows.Forms.Cursors.Default
		Me.BtnSelectBases.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BtnSelectBases.Location = New System.Drawing.Point(16, 135)
		Me.BtnSelectBases.Name = "BtnSelectBases"
		Me.BtnSelectBases.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BtnSelectBases.Size = New System.Drawing.Size(144, 16)
		Me.BtnSelectBases.TabIndex = 23
		Me.BtnSelectBases.Text = "Sélectionner tout"
		Me.BtnSelectBases.UseVisualStyleBackColor = False
		'
		'BChainage
		'
		Me.BChainage.BackColor = System.Drawing.SystemColors.Control
		Me.BChainage.Cursor = System.Windows.Forms.Cursors.Default
		Me.BChainage.Enabled = False
		Me.BChainage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BChainage.Location = New System.Drawing.Point(270, 439)
		Me.BChainage.Name = "BChainage"
		Me.BChainage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BChainage.Size = New System.Drawing.Size(113, 28)
		Me.BChainage.TabIndex = 10
		Me.BChainage.Text = "Chainage"
		Me.BChainage.UseVisualStyleBackColor = False
		'
		'retour
		'
		Me.retour.BackColor = System.Drawing.SystemColors.Control
		Me.retour.Cursor = System.Windows.Forms.Cursors.Default
		Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
		Me.retour.Location = New System.Drawing.Point(649, 439)
		Me.retour.Name = "retour"
		Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.retour.Size = New System.Drawing.Size(113, 28)
		Me.retour.TabIndex = 11
		Me.retour.Text = "Retour"
		Me.retour.UseVisualStyleBackColor = False
		'
		'imprime
		'
		Me.imprime.BackColor = System.Drawing.SystemColors.Control
		Me.imprime.Cursor = System.Windows.Forms.Cursors.Default
		Me.imprime.ForeColor = System.Drawing.SystemColors.ControlText
		Me.imprime.Location = New System.Drawing.Point(523, 439)
		Me.imprime.Name = "imprime"
		Me.imprime.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.imprime.Size = New System.Drawing.Size(113, 28)
		Me.imprime.TabIndex = 12
		Me.imprime.Text = "Imprimer"
		Me.imprime.UseVisualStyleBackColor = False
		'
		'annule
		'
		Me.annule.BackColor = System.Drawing.SystemColors.Control
		Me.annule.Cursor = System.Windows.Forms.Cursors.Default
		Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
		Me.annule.Location = New System.Drawing.Point(16, 439)
		Me.annule.Name = "annule"
		Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.annule.Size = New System.Drawing.Size(113, 28)
		Me.annule.TabIndex = 13
		Me.annule.Text = "Annuler"
		Me.annule.UseVisualStyleBackColor = False
		'
		'BStructuration
		'
		Me.BStructuration.BackColor = System.Drawing.SystemColors.Control
		Me.BStructuration.Cursor = System.Windows.Forms.Cursors.Default
		Me.BStructuration.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BStructuration.Location = New System.Drawing.Point(143, 439)
		Me.BStructuration.Name = "BStructuration"
		Me.BStructuration.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BStructuration.Size = New System.Drawing.Size(113, 28)
		Me.BStructuration.TabIndex = 14
		Me.BStructuration.Text = "Structuration"
		Me.BStructuration.UseVisualStyleBackColor = False
		'
		'efface
		'
		Me.efface.BackColor = System.Drawing.SystemColors.Control
		Me.efface.Cursor = System.Windows.Forms.Cursors.Default
		Me.efface.Enabled = False
		Me.efface.ForeColor = System.Drawing.SystemColors.ControlText
		Me.efface.Location = New System.Drawing.Point(396, 439)
		Me.efface.Name = "efface"
		Me.efface.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.efface.Size = New System.Drawing.Size(113, 28)
		Me.efface.TabIndex = 15
		Me.efface.UseVisualStyleBackColor = False
		'
		'BCompactage
		'
		Me.BCompactage.BackColor = System.Drawing.SystemColors.Control
		Me.BCompactage.Cursor = System.Windows.Forms.Cursors.Default
		Me.BCompactage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BCompactage.Location = New System.Drawing.Point(16, 415)
		Me.BCompactage.Name = "BCompactage"
		Me.BCompactage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BCompactage.Size = New System.Drawing.Size(144, 20)
		Me.BCompactage.TabIndex = 16
		Me.BCompactage.Text = "Compactage et réparation"
		Me.BCompactage.UseVisualStyleBackColor = False
		'
		'maj_liste
		'
		Me.maj_liste.BackColor = System.Drawing.SystemColors.Control
		Me.maj_liste.Cursor = System.Windows.Forms.Cursors.Default
		Me.maj_liste.ForeColor = System.Drawing.SystemColors.ControlText
		Me.maj_liste.Location = New System.Drawing.Point(166, 415)
		Me.maj_liste.Name = "maj_liste"
		Me.maj_liste.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.maj_liste.Size = New System.Drawing.Size(102, 20)
		Me.maj_liste.TabIndex = 17
		Me.maj_liste.Text = "M.A.J. des listes "
		Me.maj_liste.UseVisualStyleBackColor = False
		'
		'T_warning
		'
		Me.T_warning.Location = New System.Drawing.Point(16, 221)
		Me.T_warning.Name = "T_warning"
		Me.T_warning.SelectionAlignment = CtrTeltarexDotnet.TextAlign.Left
		Me.T_warning.Size = New System.Drawing.Size(737, 189)
		Me.T_warning.TabIndex = 18
		Me.T_warning.Text = ""
		'
		'r_complet
		'
		Me.r_complet.BackColor = System.Drawing.SystemColors.Control
		Me.r_complet.Cursor = System.Windows.Forms.Cursors.Default
		Me.r_complet.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.r_complet.Location = New System.Drawing.Point(655, 415)
		Me.r_complet.Name = "r_complet"
		Me.r_complet.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.r_complet.Size = New System.Drawing.Size(79, 22)
		Me.r_complet.TabIndex = 19
		Me.r_complet.Text = "Complet"
		Me.r_complet.UseVisualStyleBackColor = False
		'
		'btn_deverrouiller
		'
		Me.btn_deverrouiller.BackColor = System.Drawing.SystemColors.Control
		Me.btn_deverrouiller.Cursor = System.Windows.Forms.Cursors.Default
		Me.btn_deverrouiller.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btn_deverrouiller.Location = New System.Drawing.Point(274, 415)
		Me.btn_deverrouiller.Name = "btn_deverrouiller"
		Me.btn_deverrouiller.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btn_deverrouiller.Size = New System.Drawing.Size(118, 20)
		Me.btn_deverrouiller.TabIndex = 24
		Me.btn_deverrouiller.Text = "Nettoyage Fichiers"
		Me.btn_deverrouiller.UseVisualStyleBackColor = False
		'
		'BCompresseBase
		'
		Me.BCompresseBase.BackColor = System.Drawing.SystemColors.Control
		Me.BCompresseBase.Cursor = System.Windows.Forms.Cursors.Default
		Me.BCompresseBase.ForeColor = System.Drawing.SystemColors.ControlText
		Me.BCompresseBase.Location = New System.Drawing.Point(398, 415)
		Me.BCompresseBase.Name = "BCompresseBase"
		Me.BCompresseBase.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.BCompresseBase.Size = New System.Drawing.Size(137, 20)
		Me.BCompresseBase.TabIndex = 25
		Me.BCompresseBase.Text = "Compress. BaseDocu"
		Me.BCompresseBase.UseVisualStyleBackColor = False
		'
		'btRecupConsult
		'
		Me.btRecupConsult.BackColor = System.Drawing.SystemColors.Control
		Me.btRecupConsult.Cursor = System.Windows.Forms.Cursors.Default
		Me.btRecupConsult.ForeColor = System.Drawing.SystemColors.ControlText
		Me.btRecupConsult.Location = New System.Drawing.Point(541, 413)
		Me.btRecupConsult.Name = "btRecupConsult"
		Me.btRecupConsult.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.btRecupConsult.Size = New System.Drawing.Size(108, 20)
		Me.btRecupConsult.TabIndex = 26
		Me.btRecupConsult.Text = "Recup Consult"
		Me.btRecupConsult.UseVisualStyleBackColor = False
		'
		'frmreparation
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(792, 499)
		Me.ControlBox = False
		Me.Controls.Add(Me.tout)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Location = New System.Drawing.Point(-2, 44)
		Me.Name = "frmreparation"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "Réparation des bases"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.tout.ResumeLayout(False)
		Me.tout.PerformLayout()
		Me.lcompteur.ResumeLayout(False)
		Me.lcompteur.PerformLayout()
		Me.SSFrame1.ResumeLayout(False)
		CType(Me.r_base, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
    Public WithEvents btRecupConsult As System.Windows.Forms.Button
#End Region

    Private Sub init_warning()
        Dim nfic As Short


        init_rtf(Me, T_warning)
        T_warning.Font = FontChangeName(T_warning.Font, Parametres.Ecran.NamePoliceChasseFixe)
        T_warning.Font = FontChangeSize(T_warning.Font, 8)
        T_warning.SelectedText = " " & CrLf
        T_warning.SelectionLength = 0
        ' Append mode keeps earlier sessions in the log; FreeFile gives an unused file number for
        ' each open.
        nfic = FreeFile
        FileOpen(nfic, RepertoireLoocal + "warning.txt", OpenMode.Append)
        PrintLine(nfic, CrLf & "===============================================================" & CrLf)
        PrintLine(nfic, sDateJourHeure & " Programme " + "réparation des bases " & CrLf)
        PrintLine(nfic, "===============================================================" & CrLf & CrLf)
        FileClose(nfic)
        warning = ""

    End Sub

    Public Sub ajout_warning(ByRef s As String, Optional ByRef f As Object = Nothing)
        Dim Afficher As Boolean
        Dim es As String = ""
        Dim nfic As Short

        ' A missing flag means display; any given value is converted to Boolean.
        If IsNothing(f) Then
            Afficher = True
        Else
            Afficher = f
        End If

        On Error GoTo Reprise

        ' The header is cleared after use, so only the next message carries it.
        If entete_warning <> "" Then
            es = CrLf & " = = = = =    " & entete_warning & "    = = = = =" & CrLf
            entete_warning = ""
        End If

        If Afficher Then
            ' Putting the caret at RTF_MAXCHARS makes the SelectedText assignment add at the end
            ' rather than replace a selection.
            T_warning.SelectionStart = RTF_MAXCHARS
            T_warning.SelectedText = es & s
            T_warning.SelectionLength = 0
        End If
Reprise:
        On Error GoTo 0
        nfic = FreeFile
        FileOpen(nfic, RepertoireLoocal + "warning.txt", OpenMode.Append)
        Print(nfic, es & s)
        FileClose(nfic)

        ' Through ByRef this clears the caller's string, except a lone line break.
        If s <> CrLf Then s = ""

    End Sub
    Private Sub iniTMessage()
        Dim nfic As Short

        TMessage.Text = ""
        nfic = FreeFile
        FileOpen(nfic, RepertoireLoocal + "repare.txt", OpenMode.Append)
        PrintLine(nfic, CrLf & "===============================================================" & CrLf)
        PrintLine(nfic, sDateJourHeure & " Programme " + "réparation des bases " & CrLf)
        PrintLine(nfic, "===============================================================" & CrLf & CrLf)
        FileClose(nfic)
    End Sub

    ' Teste si base au format v4
    Private Function TestVersionBase4(ByRef nom_base As String) As Boolean
        Dim BaseTest = Nothing
        OuvertureBase(BaseTest, nom_base)
        ' Only the exact string "4.0" counts, and the base is closed before returning.
        Dim EstV4 As Boolean = BaseTest.Version = "4.0"
        BaseTest.Close()
        Return EstV4
    End Function


    Public Sub ajouTMessage(ByRef s As String, Optional ByRef f As Object = Nothing)
        Dim es As String
        Dim Afficher As Boolean
        Dim nfic As Short

        es = ""
        If IsNothing(f) Then
            Afficher = True
        Else
            Afficher = f
        End If

        On Error GoTo Reprise
        If entete_message <> "" Then
            es = " = = = = =    " & entete_message & "    = = = = =" & CrLf
            entete_message = ""
        End If

        If Afficher Then
            TMessage.Text = TMessage.Text & es & s
            ' Moving the caret to the end scrolls the newest text into view.
            TMessage.SelectionStart = 99999
        End If
Reprise:
        On Error GoTo 0
        ' Repainting here keeps the box current during long runs.
        TMessage.Refresh()
        nfic = FreeFile
        FileOpen(nfic, RepertoireLoocal & "repare.txt", OpenMode.Append)
        Print(nfic, es & s)
        FileClose(nfic)
    End Sub

End Class
