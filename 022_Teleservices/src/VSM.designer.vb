<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VSM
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
        Me._y1_4 = New System.Windows.Forms.Label()
        Me._y1_3 = New System.Windows.Forms.Label()
        Me.label_ant_obs = New System.Windows.Forms.Label()
        Me._y1_1 = New System.Windows.Forms.Label()
        Me._y1_0 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lATCDMed = New System.Windows.Forms.ListView()
        Me.lATCDChir = New System.Windows.Forms.ListView()
        Me.lAll = New System.Windows.Forms.ListView()
        Me.lPatho = New System.Windows.Forms.ListView()
        Me.lATCDFamil = New System.Windows.Forms.ListView()
        Me.lALD = New System.Windows.Forms.ListView()
        Me.lFactRisquesPro = New System.Windows.Forms.ListView()
        Me.lFactRisquesFamil = New System.Windows.Forms.ListView()
        Me.lPtVigilance = New System.Windows.Forms.ListView()
        Me.lAutres = New System.Windows.Forms.ListView()
        Me.btIntegrer = New System.Windows.Forms.Button()
        Me.btAnnuler = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        '_y1_4
        '
        Me._y1_4.AutoSize = True
        Me._y1_4.BackColor = System.Drawing.Color.Transparent
        Me._y1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._y1_4.Enabled = False
        Me._y1_4.ForeColor = System.Drawing.Color.Maroon
        Me._y1_4.Location = New System.Drawing.Point(754, 292)
        Me._y1_4.Name = "_y1_4"
        Me._y1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y1_4.Size = New System.Drawing.Size(82, 13)
        Me._y1_4.TabIndex = 27
        Me._y1_4.Text = "ATCD Familiaux"
        '
        '_y1_3
        '
        Me._y1_3.AutoSize = True
        Me._y1_3.BackColor = System.Drawing.Color.Transparent
        Me._y1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._y1_3.Enabled = False
        Me._y1_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._y1_3.Location = New System.Drawing.Point(90, 292)
        Me._y1_3.Name = "_y1_3"
        Me._y1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y1_3.Size = New System.Drawing.Size(46, 13)
        Me._y1_3.TabIndex = 26
        Me._y1_3.Text = "Allergies"
        '
        'label_ant_obs
        '
        Me.label_ant_obs.AutoSize = True
        Me.label_ant_obs.BackColor = System.Drawing.Color.Transparent
        Me.label_ant_obs.Cursor = System.Windows.Forms.Cursors.Default
        Me.label_ant_obs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.label_ant_obs.Location = New System.Drawing.Point(378, 292)
        Me.label_ant_obs.Name = "label_ant_obs"
        Me.label_ant_obs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.label_ant_obs.Size = New System.Drawing.Size(62, 13)
        Me.label_ant_obs.TabIndex = 25
        Me.label_ant_obs.Text = "Pathologies"
        '
        '_y1_1
        '
        Me._y1_1.AutoSize = True
        Me._y1_1.BackColor = System.Drawing.Color.Transparent
        Me._y1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._y1_1.Enabled = False
        Me._y1_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._y1_1.Location = New System.Drawing.Point(710, 26)
        Me._y1_1.Name = "_y1_1"
        Me._y1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y1_1.Size = New System.Drawing.Size(97, 13)
        Me._y1_1.TabIndex = 24
        Me._y1_1.Text = "ATCD Chirurgicaux"
        '
        '_y1_0
        '
        Me._y1_0.AutoSize = True
        Me._y1_0.BackColor = System.Drawing.Color.Transparent
        Me._y1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._y1_0.Enabled = False
        Me._y1_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._y1_0.Location = New System.Drawing.Point(166, 22)
        Me._y1_0.Name = "_y1_0"
        Me._y1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y1_0.Size = New System.Drawing.Size(85, 13)
        Me._y1_0.TabIndex = 23
        Me._y1_0.Text = "ATCD Médicaux"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Enabled = False
        Me.Label2.ForeColor = System.Drawing.Color.Maroon
        Me.Label2.Location = New System.Drawing.Point(701, 501)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(150, 13)
        Me.Label2.TabIndex = 35
        Me.Label2.Text = "Facteurs de Risques Familiaux"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Enabled = False
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(68, 506)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(159, 13)
        Me.Label3.TabIndex = 34
        Me.Label3.Text = "Traitement au Long Cours (ALD)"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(360, 501)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(169, 13)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "Facteurs de Risques Professionels"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Enabled = False
        Me.Label5.ForeColor = System.Drawing.Color.Maroon
        Me.Label5.Location = New System.Drawing.Point(785, 621)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(37, 13)
        Me.Label5.TabIndex = 39
        Me.Label5.Text = "Autres"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(419, 605)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(97, 13)
        Me.Label6.TabIndex = 38
        Me.Label6.Text = "Points de Vigilance"
        '
        'lATCDMed
        '
        Me.lATCDMed.CheckBoxes = True
        Me.lATCDMed.Location = New System.Drawing.Point(12, 42)
        Me.lATCDMed.Name = "lATCDMed"
        Me.lATCDMed.Size = New System.Drawing.Size(480, 245)
        Me.lATCDMed.TabIndex = 40
        Me.lATCDMed.UseCompatibleStateImageBehavior = False
        '
        'lATCDChir
        '
        Me.lATCDChir.CheckBoxes = True
        Me.lATCDChir.Location = New System.Drawing.Point(516, 42)
        Me.lATCDChir.Name = "lATCDChir"
        Me.lATCDChir.Size = New System.Drawing.Size(480, 245)
        Me.lATCDChir.TabIndex = 41
        Me.lATCDChir.UseCompatibleStateImageBehavior = False
        '
        'lAll
        '
        Me.lAll.CheckBoxes = True
        Me.lAll.Location = New System.Drawing.Point(12, 313)
        Me.lAll.Name = "lAll"
        Me.lAll.Size = New System.Drawing.Size(287, 185)
        Me.lAll.TabIndex = 42
        Me.lAll.UseCompatibleStateImageBehavior = False
        '
        'lPatho
        '
        Me.lPatho.CheckBoxes = True
        Me.lPatho.Location = New System.Drawing.Point(314, 313)
        Me.lPatho.Name = "lPatho"
        Me.lPatho.Size = New System.Drawing.Size(317, 185)
        Me.lPatho.TabIndex = 43
        Me.lPatho.UseCompatibleStateImageBehavior = False
        '
        'lATCDFamil
        '
        Me.lATCDFamil.CheckBoxes = True
        Me.lATCDFamil.Location = New System.Drawing.Point(648, 313)
        Me.lATCDFamil.Name = "lATCDFamil"
        Me.lATCDFamil.Size = New System.Drawing.Size(333, 185)
        Me.lATCDFamil.TabIndex = 44
        Me.lATCDFamil.UseCompatibleStateImageBehavior = False
        '
        'lALD
        '
        Me.lALD.CheckBoxes = True
        Me.lALD.Location = New System.Drawing.Point(12, 522)
        Me.lALD.Name = "lALD"
        Me.lALD.Size = New System.Drawing.Size(287, 195)
        Me.lALD.TabIndex = 45
        Me.lALD.UseCompatibleStateImageBehavior = False
        '
        'lFactRisquesPro
        '
        Me.lFactRisquesPro.CheckBoxes = True
        Me.lFactRisquesPro.Location = New System.Drawing.Point(314, 522)
        Me.lFactRisquesPro.Name = "lFactRisquesPro"
        Me.lFactRisquesPro.Size = New System.Drawing.Size(317, 80)
        Me.lFactRisquesPro.TabIndex = 46
        Me.lFactRisquesPro.UseCompatibleStateImageBehavior = False
        '
        'lFactRisquesFamil
        '
        Me.lFactRisquesFamil.CheckBoxes = True
        Me.lFactRisquesFamil.Location = New System.Drawing.Point(648, 522)
        Me.lFactRisquesFamil.Name = "lFactRisquesFamil"
        Me.lFactRisquesFamil.Size = New System.Drawing.Size(333, 96)
        Me.lFactRisquesFamil.TabIndex = 47
        Me.lFactRisquesFamil.UseCompatibleStateImageBehavior = False
        '
        'lPtVigilance
        '
        Me.lPtVigilance.CheckBoxes = True
        Me.lPtVigilance.Location = New System.Drawing.Point(314, 630)
        Me.lPtVigilance.Name = "lPtVigilance"
        Me.lPtVigilance.Size = New System.Drawing.Size(317, 87)
        Me.lPtVigilance.TabIndex = 48
        Me.lPtVigilance.UseCompatibleStateImageBehavior = False
        '
        'lAutres
        '
        Me.lAutres.CheckBoxes = True
        Me.lAutres.Location = New System.Drawing.Point(648, 637)
        Me.lAutres.Name = "lAutres"
        Me.lAutres.Size = New System.Drawing.Size(333, 58)
        Me.lAutres.TabIndex = 49
        Me.lAutres.UseCompatibleStateImageBehavior = False
        '
        'btIntegrer
        '
        Me.btIntegrer.Location = New System.Drawing.Point(832, 701)
        Me.btIntegrer.Name = "btIntegrer"
        Me.btIntegrer.Size = New System.Drawing.Size(149, 27)
        Me.btIntegrer.TabIndex = 50
        Me.btIntegrer.Text = "Intégrer"
        Me.btIntegrer.UseVisualStyleBackColor = True
        '
        'btAnnuler
        '
        Me.btAnnuler.Location = New System.Drawing.Point(648, 701)
        Me.btAnnuler.Name = "btAnnuler"
        Me.btAnnuler.Size = New System.Drawing.Size(149, 27)
        Me.btAnnuler.TabIndex = 51
        Me.btAnnuler.Text = "Annuler"
        Me.btAnnuler.UseVisualStyleBackColor = True
        '
        'VSM
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(1008, 729)
        Me.Controls.Add(Me.btAnnuler)
        Me.Controls.Add(Me.btIntegrer)
        Me.Controls.Add(Me.lAutres)
        Me.Controls.Add(Me.lPtVigilance)
        Me.Controls.Add(Me.lFactRisquesFamil)
        Me.Controls.Add(Me.lFactRisquesPro)
        Me.Controls.Add(Me.lALD)
        Me.Controls.Add(Me.lATCDFamil)
        Me.Controls.Add(Me.lPatho)
        Me.Controls.Add(Me.lAll)
        Me.Controls.Add(Me.lATCDChir)
        Me.Controls.Add(Me.lATCDMed)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me._y1_4)
        Me.Controls.Add(Me._y1_3)
        Me.Controls.Add(Me.label_ant_obs)
        Me.Controls.Add(Me._y1_1)
        Me.Controls.Add(Me._y1_0)
        Me.Name = "VSM"
        Me.Text = "VSM"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents _y1_4 As System.Windows.Forms.Label
    Public WithEvents _y1_3 As System.Windows.Forms.Label
    Public WithEvents label_ant_obs As System.Windows.Forms.Label
    Public WithEvents _y1_1 As System.Windows.Forms.Label
    Public WithEvents _y1_0 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents lATCDMed As System.Windows.Forms.ListView
    Friend WithEvents lATCDChir As System.Windows.Forms.ListView
    Friend WithEvents lAll As System.Windows.Forms.ListView
    Friend WithEvents lPatho As System.Windows.Forms.ListView
    Friend WithEvents lATCDFamil As System.Windows.Forms.ListView
    Friend WithEvents lALD As System.Windows.Forms.ListView
    Friend WithEvents lFactRisquesPro As System.Windows.Forms.ListView
    Friend WithEvents lFactRisquesFamil As System.Windows.Forms.ListView
    Friend WithEvents lPtVigilance As System.Windows.Forms.ListView
    Friend WithEvents lAutres As System.Windows.Forms.ListView
    Friend WithEvents btIntegrer As System.Windows.Forms.Button
    Friend WithEvents btAnnuler As System.Windows.Forms.Button
End Class
