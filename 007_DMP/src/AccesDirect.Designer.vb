<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class AccesDirect
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AccesDirect))
        Me.btDMP = New System.Windows.Forms.Button()
        Me.btDMP_Patient = New System.Windows.Forms.Button()
        Me.btHistoriquePatient = New System.Windows.Forms.Button()
        Me.btInfos = New System.Windows.Forms.Button()
        Me.btDocuments = New System.Windows.Forms.Button()
        Me.btParcours = New System.Windows.Forms.Button()
        Me.btParamPs = New System.Windows.Forms.Button()
        Me.btCreationDMP = New System.Windows.Forms.Button()
        Me.btVolontes = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.bt_fermer = New System.Windows.Forms.Button()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btDMP
        '
        Me.btDMP.BackColor = System.Drawing.Color.Transparent
        Me.btDMP.FlatAppearance.BorderSize = 0
        Me.btDMP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Coral
        Me.btDMP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.btDMP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btDMP.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btDMP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btDMP.Location = New System.Drawing.Point(39, 88)
        Me.btDMP.Margin = New System.Windows.Forms.Padding(0)
        Me.btDMP.Name = "btDMP"
        Me.btDMP.Size = New System.Drawing.Size(200, 40)
        Me.btDMP.TabIndex = 1
        Me.btDMP.Text = "Accéder au DMP"
        Me.btDMP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDMP.UseVisualStyleBackColor = False
        '
        'btDMP_Patient
        '
        Me.btDMP_Patient.BackColor = System.Drawing.Color.Transparent
        Me.btDMP_Patient.FlatAppearance.BorderSize = 0
        Me.btDMP_Patient.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Coral
        Me.btDMP_Patient.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.btDMP_Patient.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btDMP_Patient.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btDMP_Patient.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btDMP_Patient.Location = New System.Drawing.Point(39, 128)
        Me.btDMP_Patient.Margin = New System.Windows.Forms.Padding(0)
        Me.btDMP_Patient.Name = "btDMP_Patient"
        Me.btDMP_Patient.Size = New System.Drawing.Size(200, 40)
        Me.btDMP_Patient.TabIndex = 2
        Me.btDMP_Patient.Text = "DMP du Patient"
        Me.btDMP_Patient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDMP_Patient.UseVisualStyleBackColor = False
        '
        'btHistoriquePatient
        '
        Me.btHistoriquePatient.BackColor = System.Drawing.Color.Transparent
        Me.btHistoriquePatient.FlatAppearance.BorderSize = 0
        Me.btHistoriquePatient.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Coral
        Me.btHistoriquePatient.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.btHistoriquePatient.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btHistoriquePatient.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btHistoriquePatient.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btHistoriquePatient.Location = New System.Drawing.Point(266, 128)
        Me.btHistoriquePatient.Margin = New System.Windows.Forms.Padding(0)
        Me.btHistoriquePatient.Name = "btHistoriquePatient"
        Me.btHistoriquePatient.Size = New System.Drawing.Size(200, 40)
        Me.btHistoriquePatient.TabIndex = 7
        Me.btHistoriquePatient.Text = "Historique du Patient"
        Me.btHistoriquePatient.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btHistoriquePatient.UseVisualStyleBackColor = False
        '
        'btInfos
        '
        Me.btInfos.BackColor = System.Drawing.Color.Transparent
        Me.btInfos.FlatAppearance.BorderSize = 0
        Me.btInfos.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Coral
        Me.btInfos.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.btInfos.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btInfos.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btInfos.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btInfos.Location = New System.Drawing.Point(39, 168)
        Me.btInfos.Margin = New System.Windows.Forms.Padding(0)
        Me.btInfos.Name = "btInfos"
        Me.btInfos.Size = New System.Drawing.Size(200, 40)
        Me.btInfos.TabIndex = 3
        Me.btInfos.Text = "Infos du Patient"
        Me.btInfos.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btInfos.UseVisualStyleBackColor = False
        '
        'btDocuments
        '
        Me.btDocuments.BackColor = System.Drawing.Color.Transparent
        Me.btDocuments.FlatAppearance.BorderSize = 0
        Me.btDocuments.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Coral
        Me.btDocuments.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.btDocuments.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btDocuments.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btDocuments.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btDocuments.Location = New System.Drawing.Point(39, 208)
        Me.btDocuments.Margin = New System.Windows.Forms.Padding(0)
        Me.btDocuments.Name = "btDocuments"
        Me.btDocuments.Size = New System.Drawing.Size(200, 40)
        Me.btDocuments.TabIndex = 4
        Me.btDocuments.Text = "Documents du Patient"
        Me.btDocuments.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btDocuments.UseVisualStyleBackColor = False
        '
        'btParcours
        '
        Me.btParcours.BackColor = System.Drawing.Color.Transparent
        Me.btParcours.FlatAppearance.BorderSize = 0
        Me.btParcours.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Coral
        Me.btParcours.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.btParcours.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btParcours.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btParcours.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btParcours.Location = New System.Drawing.Point(266, 88)
        Me.btParcours.Margin = New System.Windows.Forms.Padding(0)
        Me.btParcours.Name = "btParcours"
        Me.btParcours.Size = New System.Drawing.Size(200, 40)
        Me.btParcours.TabIndex = 6
        Me.btParcours.Text = "Parcours du Patient"
        Me.btParcours.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btParcours.UseVisualStyleBackColor = False
        '
        'btParamPs
        '
        Me.btParamPs.BackColor = System.Drawing.Color.Transparent
        Me.btParamPs.FlatAppearance.BorderSize = 0
        Me.btParamPs.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Coral
        Me.btParamPs.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.btParamPs.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btParamPs.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btParamPs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btParamPs.Location = New System.Drawing.Point(266, 208)
        Me.btParamPs.Margin = New System.Windows.Forms.Padding(0)
        Me.btParamPs.Name = "btParamPs"
        Me.btParamPs.Size = New System.Drawing.Size(200, 40)
        Me.btParamPs.TabIndex = 9
        Me.btParamPs.Text = "Paramétrage PS"
        Me.btParamPs.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btParamPs.UseVisualStyleBackColor = False
        '
        'btCreationDMP
        '
        Me.btCreationDMP.BackColor = System.Drawing.Color.Transparent
        Me.btCreationDMP.FlatAppearance.BorderSize = 0
        Me.btCreationDMP.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Coral
        Me.btCreationDMP.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.btCreationDMP.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btCreationDMP.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCreationDMP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btCreationDMP.Location = New System.Drawing.Point(39, 248)
        Me.btCreationDMP.Margin = New System.Windows.Forms.Padding(0)
        Me.btCreationDMP.Name = "btCreationDMP"
        Me.btCreationDMP.Size = New System.Drawing.Size(200, 40)
        Me.btCreationDMP.TabIndex = 5
        Me.btCreationDMP.Text = "Creation DMP"
        Me.btCreationDMP.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btCreationDMP.UseVisualStyleBackColor = False
        '
        'btVolontes
        '
        Me.btVolontes.BackColor = System.Drawing.Color.Transparent
        Me.btVolontes.FlatAppearance.BorderSize = 0
        Me.btVolontes.FlatAppearance.MouseDownBackColor = System.Drawing.Color.Coral
        Me.btVolontes.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(244, Byte), Integer), CType(CType(243, Byte), Integer))
        Me.btVolontes.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btVolontes.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btVolontes.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.btVolontes.Location = New System.Drawing.Point(266, 168)
        Me.btVolontes.Margin = New System.Windows.Forms.Padding(0)
        Me.btVolontes.Name = "btVolontes"
        Me.btVolontes.Size = New System.Drawing.Size(200, 40)
        Me.btVolontes.TabIndex = 8
        Me.btVolontes.Text = "Volontés et Droits"
        Me.btVolontes.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btVolontes.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.dmp_fisi
        Me.PictureBox1.Location = New System.Drawing.Point(-1, 0)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(509, 71)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 9
        Me.PictureBox1.TabStop = False
        '
        'bt_fermer
        '
        Me.bt_fermer.Location = New System.Drawing.Point(411, 272)
        Me.bt_fermer.Name = "bt_fermer"
        Me.bt_fermer.Size = New System.Drawing.Size(85, 28)
        Me.bt_fermer.TabIndex = 0
        Me.bt_fermer.Text = "&Fermer"
        Me.bt_fermer.UseVisualStyleBackColor = True
        '
        'AccesDirect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(508, 312)
        Me.Controls.Add(Me.bt_fermer)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.btVolontes)
        Me.Controls.Add(Me.btCreationDMP)
        Me.Controls.Add(Me.btParamPs)
        Me.Controls.Add(Me.btParcours)
        Me.Controls.Add(Me.btDocuments)
        Me.Controls.Add(Me.btInfos)
        Me.Controls.Add(Me.btHistoriquePatient)
        Me.Controls.Add(Me.btDMP_Patient)
        Me.Controls.Add(Me.btDMP)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AccesDirect"
        Me.Text = "AccesDirect"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btDMP As System.Windows.Forms.Button
    Friend WithEvents btDMP_Patient As System.Windows.Forms.Button
    Friend WithEvents btHistoriquePatient As System.Windows.Forms.Button
    Friend WithEvents btInfos As System.Windows.Forms.Button
    Friend WithEvents btDocuments As System.Windows.Forms.Button
    Friend WithEvents btParcours As System.Windows.Forms.Button
    Friend WithEvents btParamPs As System.Windows.Forms.Button
    Friend WithEvents btCreationDMP As System.Windows.Forms.Button
    Friend WithEvents btVolontes As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_fermer As System.Windows.Forms.Button
End Class
