Partial Class Frmparametre
    Inherits System.Windows.Forms.Form

#Region "Vue Concepteur Windows Form "

    '''REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    '''Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    '''Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart6()
        '
        '_c_54
        '
        Me._c_54.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_54, CType(54, Short))
        Me._c_54.Location = New System.Drawing.Point(8, 32)
        Me._c_54.Name = "_c_54"
        Me._c_54.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_54.Size = New System.Drawing.Size(431, 19)
        Me._c_54.TabIndex = 182
        Me._c_54.Text = "Autorise les actes en série et les actes multiples"
        Me._c_54.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.cbAffConvUnique)
        Me.Frame4.Controls.Add(Me.formdef)
        Me.Frame4.Controls.Add(Me.Label25)
        Me.Frame4.Controls.Add(Me._cc_3)
        Me.Frame4.Controls.Add(Me._c_46)
        Me.Frame4.Controls.Add(Me._c_43)
        Me.Frame4.Controls.Add(Me._c_42)
        Me.Frame4.Controls.Add(Me._c_50)
        Me.Frame4.Controls.Add(Me._x_83)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(8, 304)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(625, 81)
        Me.Frame4.TabIndex = 174
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "Service de Tarification Spécifique (STS) de la part complémentaire de tous les ac" &
    "tes (NGAP + CCAM)"
        '
        'cbAffConvUnique
        '
        Me.cbAffConvUnique.BackColor = System.Drawing.Color.Transparent
        Me.cbAffConvUnique.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbAffConvUnique.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbAffConvUnique.Location = New System.Drawing.Point(16, 67)
        Me.cbAffConvUnique.Name = "cbAffConvUnique"
        Me.cbAffConvUnique.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbAffConvUnique.Size = New System.Drawing.Size(221, 18)
        Me.cbAffConvUnique.TabIndex = 183
        Me.cbAffConvUnique.Text = "Afficher les conventions uniques"
        Me.cbAffConvUnique.UseVisualStyleBackColor = False
        '
        'formdef
        '
        Me.formdef.AcceptsReturn = True
        Me.formdef.BackColor = System.Drawing.SystemColors.Window
        Me.formdef.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.formdef.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.formdef.ForeColor = System.Drawing.SystemColors.WindowText
        Me.formdef.Location = New System.Drawing.Point(290, 22)
        Me.formdef.MaxLength = 3
        Me.formdef.Name = "formdef"
        Me.formdef.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.formdef.Size = New System.Drawing.Size(38, 21)
        Me.formdef.TabIndex = 181
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.Transparent
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(166, 26)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(132, 17)
        Me.Label25.TabIndex = 182
        Me.Label25.Text = "Formule par défaut : "
        '
        '_cc_3
        '
        Me._cc_3.AcceptsReturn = True
        Me._cc_3.BackColor = System.Drawing.SystemColors.Window
        Me._cc_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._cc_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cc.SetIndex(Me._cc_3, CType(3, Short))
        Me._cc_3.Location = New System.Drawing.Point(16, 45)
        Me._cc_3.MaxLength = 0
        Me._cc_3.Name = "_cc_3"
        Me._cc_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cc_3.Size = New System.Drawing.Size(17, 21)
        Me._cc_3.TabIndex = 175
        '
        '_c_46
        '
        Me._c_46.BackColor = System.Drawing.SystemColors.Control
        Me._c_46.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_46.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_46, CType(46, Short))
        Me._c_46.Location = New System.Drawing.Point(16, 24)
        Me._c_46.Name = "_c_46"
        Me._c_46.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_46.Size = New System.Drawing.Size(249, 21)
        Me._c_46.TabIndex = 176
        Me._c_46.Text = "Activer les STS"
        Me._c_46.UseVisualStyleBackColor = False
        '
        '_c_43
        '
        Me._c_43.BackColor = System.Drawing.SystemColors.Control
        Me._c_43.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_43.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_43, CType(43, Short))
        Me._c_43.Location = New System.Drawing.Point(350, 24)
        Me._c_43.Name = "_c_43"
        Me._c_43.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_43.Size = New System.Drawing.Size(255, 13)
        Me._c_43.TabIndex = 177
        Me._c_43.Text = "Activer le mode automatique pour les STS"
        Me._c_43.UseVisualStyleBackColor = False
        '
        '_c_42
        '
        Me._c_42.BackColor = System.Drawing.SystemColors.Control
        Me._c_42.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_42.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_42, CType(42, Short))
        Me._c_42.Location = New System.Drawing.Point(350, 43)
        Me._c_42.Name = "_c_42"
        Me._c_42.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_42.Size = New System.Drawing.Size(249, 13)
        Me._c_42.TabIndex = 178
        Me._c_42.Text = "Activer l'appel automatique à l'assistance STS"
        Me._c_42.UseVisualStyleBackColor = False
        '
        '_c_50
        '
        Me._c_50.BackColor = System.Drawing.SystemColors.Control
        Me._c_50.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_50.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_50, CType(50, Short))
        Me._c_50.Location = New System.Drawing.Point(350, 62)
        Me._c_50.Name = "_c_50"
        Me._c_50.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_50.Size = New System.Drawing.Size(150, 13)
        Me._c_50.TabIndex = 179
        Me._c_50.Text = "Activer les traces STS"
        Me._c_50.UseVisualStyleBackColor = False
        '
        '_x_83
        '
        Me._x_83.AutoSize = True
        Me._x_83.BackColor = System.Drawing.SystemColors.Control
        Me._x_83.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_83.ForeColor = System.Drawing.SystemColors.ControlText
        Me._x_83.Location = New System.Drawing.Point(40, 48)
        Me._x_83.Name = "_x_83"
        Me._x_83.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_83.Size = New System.Drawing.Size(172, 15)
        Me._x_83.TabIndex = 180
        Me._x_83.Text = "Niveau de diagnostic des STS"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me._cc_4)
        Me.Frame5.Controls.Add(Me._c_41)
        Me.Frame5.Controls.Add(Me._c_47)
        Me.Frame5.Controls.Add(Me._c_60)
        Me.Frame5.Controls.Add(Me._x_90)
        Me.Frame5.Controls.Add(Me._x_12)
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(8, 216)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(625, 81)
        Me.Frame5.TabIndex = 167
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "Service de Règlementation et de Tarification (SRT) de la part obligatoire des ac" &
    "tes CCAM"
        '
        '_cc_4
        '
        Me._cc_4.AcceptsReturn = True
        Me._cc_4.BackColor = System.Drawing.SystemColors.Window
        Me._cc_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._cc_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cc.SetIndex(Me._cc_4, CType(4, Short))
        Me._cc_4.Location = New System.Drawing.Point(238, 48)
        Me._cc_4.MaxLength = 0
        Me._cc_4.Name = "_cc_4"
        Me._cc_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cc_4.Size = New System.Drawing.Size(45, 21)
        Me._cc_4.TabIndex = 168
        '
        '_c_41
        '
        Me._c_41.BackColor = System.Drawing.SystemColors.Control
        Me._c_41.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_41.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_41, CType(41, Short))
        Me._c_41.Location = New System.Drawing.Point(16, 24)
        Me._c_41.Name = "_c_41"
        Me._c_41.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_41.Size = New System.Drawing.Size(291, 13)
        Me._c_41.TabIndex = 169
        Me._c_41.Text = "Activer la gestion des nomenclatures CCAM"
        Me._c_41.UseVisualStyleBackColor = False
        '
        '_c_47
        '
        Me._c_47.BackColor = System.Drawing.SystemColors.Control
        Me._c_47.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_47.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_47, CType(47, Short))
        Me._c_47.Location = New System.Drawing.Point(368, 24)
        Me._c_47.Name = "_c_47"
        Me._c_47.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_47.Size = New System.Drawing.Size(185, 13)
        Me._c_47.TabIndex = 170
        Me._c_47.Text = "Activer les traces SRT"
        Me._c_47.UseVisualStyleBackColor = False
        '
        '_c_60
        '
        Me._c_60.BackColor = System.Drawing.SystemColors.Control
        Me._c_60.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_60.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_60, CType(60, Short))
        Me._c_60.Location = New System.Drawing.Point(368, 48)
        Me._c_60.Name = "_c_60"
        Me._c_60.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_60.Size = New System.Drawing.Size(214, 17)
        Me._c_60.TabIndex = 171
        Me._c_60.Text = "Activer la recherche par code acte"
        Me._c_60.UseVisualStyleBackColor = False
        '
        '_x_90
        '
        Me._x_90.AutoSize = True
        Me._x_90.BackColor = System.Drawing.SystemColors.Control
        Me._x_90.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_90.ForeColor = System.Drawing.SystemColors.ControlText
        Me._x_90.Location = New System.Drawing.Point(16, 51)
        Me._x_90.Name = "_x_90"
        Me._x_90.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_90.Size = New System.Drawing.Size(221, 15)
        Me._x_90.TabIndex = 173
        Me._x_90.Text = "Plafond Mensuel de la Sécurité Sociale"
        '
        '_x_12
        '
        Me._x_12.AutoSize = True
        Me._x_12.BackColor = System.Drawing.SystemColors.Control
        Me._x_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me._x_12.Location = New System.Drawing.Point(289, 51)
        Me._x_12.Name = "_x_12"
        Me._x_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_12.Size = New System.Drawing.Size(39, 15)
        Me._x_12.TabIndex = 172
        Me._x_12.Text = "euros"
        '
        'SSFrame27
        '
        Me.SSFrame27.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame27.Controls.Add(Me._c_15)
        Me.SSFrame27.Controls.Add(Me._c_14)
        Me.SSFrame27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame27.Location = New System.Drawing.Point(8, 160)
        Me.SSFrame27.Name = "SSFrame27"
        Me.SSFrame27.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame27.Size = New System.Drawing.Size(625, 49)
        Me.SSFrame27.TabIndex = 183
        Me.SSFrame27.TabStop = False
        Me.SSFrame27.Text = "Secrétaire"
        '
        '_c_15
        '
        Me._c_15.BackColor = System.Drawing.SystemColors.Control
        Me._c_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_15, CType(15, Short))
        Me._c_15.Location = New System.Drawing.Point(16, 16)
        Me._c_15.Name = "_c_15"
        Me._c_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_15.Size = New System.Drawing.Size(332, 13)
        Me._c_15.TabIndex = 184
        Me._c_15.Text = "La secrétaire n'a pas accès à l'écran ""Recettes"""
        Me._c_15.UseVisualStyleBackColor = False
        '
        '_c_14
        '
        Me._c_14.BackColor = System.Drawing.SystemColors.Control
        Me._c_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_14, CType(14, Short))
        Me._c_14.Location = New System.Drawing.Point(16, 32)
        Me._c_14.Name = "_c_14"
        Me._c_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_14.Size = New System.Drawing.Size(502, 13)
        Me._c_14.TabIndex = 185
        Me._c_14.Text = "La ""Boite aux lettres"" et les documentaires sont accessibles à la secrétaire"
        Me._c_14.UseVisualStyleBackColor = False
        '
        'SSFrame21
        '
        Me.SSFrame21.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame21.Controls.Add(Me._c_25)
        Me.SSFrame21.Controls.Add(Me._c_27)
        Me.SSFrame21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame21.Location = New System.Drawing.Point(8, 78)
        Me.SSFrame21.Name = "SSFrame21"
        Me.SSFrame21.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame21.Size = New System.Drawing.Size(625, 75)
        Me.SSFrame21.TabIndex = 186
        Me.SSFrame21.TabStop = False
        Me.SSFrame21.Text = "Remplaçants"
        '
        '_c_25
        '
        Me._c_25.BackColor = System.Drawing.SystemColors.Control
        Me._c_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_25, CType(25, Short))
        Me._c_25.Location = New System.Drawing.Point(8, 16)
        Me._c_25.Name = "_c_25"
        Me._c_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_25.Size = New System.Drawing.Size(603, 25)
        Me._c_25.TabIndex = 187
        Me._c_25.Text = "Les médecins remplaçants ne peuvent pas modifier les documents et consultations c" &
    "réés par les médecins titulaires"
        Me._c_25.UseVisualStyleBackColor = False
        '
        '_c_27
        '
        Me._c_27.BackColor = System.Drawing.SystemColors.Control
        Me._c_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_27, CType(27, Short))
        Me._c_27.Location = New System.Drawing.Point(8, 48)
        Me._c_27.Name = "_c_27"
        Me._c_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_27.Size = New System.Drawing.Size(545, 22)
        Me._c_27.TabIndex = 188
        Me._c_27.Text = "Les médecins remplaçants peuvent encaisser les honoraires du titulaire"
        Me._c_27.UseVisualStyleBackColor = False
        '
        '_sstab1_TabPage13
        '
        Me._sstab1_TabPage13.Controls.Add(Me.SSFrame16)
        Me._sstab1_TabPage13.Location = New System.Drawing.Point(4, 85)
        Me._sstab1_TabPage13.Name = "_sstab1_TabPage13"
        Me._sstab1_TabPage13.Size = New System.Drawing.Size(698, 406)
        Me._sstab1_TabPage13.TabIndex = 13
        Me._sstab1_TabPage13.Text = "Prescription-Impression"
        '
        'SSFrame16
        '
        Me.SSFrame16.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame16.Controls.Add(Me.SSFrame19)
        Me.SSFrame16.Controls.Add(Me.SSFrame35)
        Me.SSFrame16.Controls.Add(Me.SSFrame18)
        Me.SSFrame16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame16.Location = New System.Drawing.Point(3, 5)
        Me.SSFrame16.Name = "SSFrame16"
        Me.SSFrame16.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame16.Size = New System.Drawing.Size(633, 405)
        Me.SSFrame16.TabIndex = 121
        Me.SSFrame16.TabStop = False
        '
        'SSFrame19
        '
        Me.SSFrame19.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame19.Controls.Add(Me._cc_1)
        Me.SSFrame19.Controls.Add(Me._cc_0)
        Me.SSFrame19.Controls.Add(Me._c_44)
        Me.SSFrame19.Controls.Add(Me._c_8)
        Me.SSFrame19.Controls.Add(Me._c_6)
        Me.SSFrame19.Controls.Add(Me._c_16)
        Me.SSFrame19.Controls.Add(Me._c_4)
        Me.SSFrame19.Controls.Add(Me._c_40)
        Me.SSFrame19.Controls.Add(Me._c_69)
        Me.SSFrame19.Controls.Add(Me._c_38)
        Me.SSFrame19.Controls.Add(Me._x_71)
        Me.SSFrame19.Controls.Add(Me._x_70)
        Me.SSFrame19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame19.Location = New System.Drawing.Point(295, 253)
        Me.SSFrame19.Name = "SSFrame19"
        Me.SSFrame19.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame19.Size = New System.Drawing.Size(617, 161)
        Me.SSFrame19.TabIndex = 122
        Me.SSFrame19.TabStop = False
        Me.SSFrame19.Text = "Prescription"
        Me.SSFrame19.Visible = False
        '
        '_cc_1
        '
        Me._cc_1.AcceptsReturn = True
        Me._cc_1.BackColor = System.Drawing.SystemColors.Window
        Me._cc_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._cc_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cc.SetIndex(Me._cc_1, CType(1, Short))
        Me._cc_1.Location = New System.Drawing.Point(88, 136)
        Me._cc_1.MaxLength = 3
        Me._cc_1.Name = "_cc_1"
        Me._cc_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cc_1.Size = New System.Drawing.Size(33, 21)
        Me._cc_1.TabIndex = 127
        '
        '_cc_0
        '
        Me._cc_0.AcceptsReturn = True
        Me._cc_0.BackColor = System.Drawing.SystemColors.Window
        Me._cc_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._cc_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cc.SetIndex(Me._cc_0, CType(0, Short))
        Me._cc_0.Location = New System.Drawing.Point(88, 112)
        Me._cc_0.MaxLength = 3
        Me._cc_0.Name = "_cc_0"
        Me._cc_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cc_0.Size = New System.Drawing.Size(33, 21)
        Me._cc_0.TabIndex = 126
        '
        '_c_44
        '
        Me._c_44.BackColor = System.Drawing.SystemColors.Control
        Me._c_44.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_44.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_44, CType(44, Short))
        Me._c_44.Location = New System.Drawing.Point(198, 34)
        Me._c_44.Name = "_c_44"
        Me._c_44.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_44.Size = New System.Drawing.Size(81, 13)
        Me._c_44.TabIndex = 123
        Me._c_44.Text = "Non utilisé"
        Me._c_44.UseVisualStyleBackColor = False
        Me._c_44.Visible = False
        '
        '_c_8
        '
        Me._c_8.BackColor = System.Drawing.SystemColors.Control
        Me._c_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_8, CType(8, Short))
        Me._c_8.Location = New System.Drawing.Point(100, 32)
        Me._c_8.Name = "_c_8"
        Me._c_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_8.Size = New System.Drawing.Size(74, 13)
        Me._c_8.TabIndex = 124
        Me._c_8.Text = "Non utilise"
        Me._c_8.UseVisualStyleBackColor = False
        '
        '_c_6
        '
        Me._c_6.BackColor = System.Drawing.SystemColors.Control
        Me._c_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_6, CType(6, Short))
        Me._c_6.Location = New System.Drawing.Point(16, 48)
        Me._c_6.Name = "_c_6"
        Me._c_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_6.Size = New System.Drawing.Size(589, 13)
        Me._c_6.TabIndex = 125
        Me._c_6.Text = "Pas d'appel automatique de l'écran ""Prescriptions médicamenteuses"" en cliquant s" &
    "ur le bouton ""Prescriptions - Résultats"""
        Me._c_6.UseVisualStyleBackColor = False
        '
        '_c_16
        '
        Me._c_16.BackColor = System.Drawing.SystemColors.Control
        Me._c_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_16, CType(16, Short))
        Me._c_16.Location = New System.Drawing.Point(16, 64)
        Me._c_16.Name = "_c_16"
        Me._c_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_16.Size = New System.Drawing.Size(433, 13)
        Me._c_16.TabIndex = 128
        Me._c_16.Text = "Suppression du code de couleurs pour le contrôle des RMO dans les prescriptions"
        Me._c_16.UseVisualStyleBackColor = False
        '
        '_c_4
        '
        Me._c_4.BackColor = System.Drawing.SystemColors.Control
        Me._c_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_4, CType(4, Short))
        Me._c_4.Location = New System.Drawing.Point(16, 80)
        Me._c_4.Name = "_c_4"
        Me._c_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_4.Size = New System.Drawing.Size(307, 13)
        Me._c_4.TabIndex = 129
        Me._c_4.Text = "Suppression de la recherche automatisée des RMO"
        Me._c_4.UseVisualStyleBackColor = False
        '
        '_c_40
        '
        Me._c_40.BackColor = System.Drawing.SystemColors.Control
        Me._c_40.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_40.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_40, CType(40, Short))
        Me._c_40.Location = New System.Drawing.Point(16, 16)
        Me._c_40.Name = "_c_40"
        Me._c_40.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_40.Size = New System.Drawing.Size(443, 13)
        Me._c_40.TabIndex = 130
        Me._c_40.Text = "Ne pas utiliser la substitution pour les médicaments composés de plus de 4 princi" &
    "pes actifs"
        Me._c_40.UseVisualStyleBackColor = False
        '
        '_c_69
        '
        Me._c_69.BackColor = System.Drawing.SystemColors.Control
        Me._c_69.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_69.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_69, CType(69, Short))
        Me._c_69.Location = New System.Drawing.Point(13, 30)
        Me._c_69.Name = "_c_69"
        Me._c_69.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_69.Size = New System.Drawing.Size(70, 13)
        Me._c_69.TabIndex = 131
        Me._c_69.Text = "Non utilisé"
        Me._c_69.UseVisualStyleBackColor = False
        Me._c_69.Visible = False
        '
        '_c_38
        '
        Me._c_38.BackColor = System.Drawing.SystemColors.Control
        Me._c_38.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_38.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_38, CType(38, Short))
        Me._c_38.Location = New System.Drawing.Point(7, 96)
        Me._c_38.Name = "_c_38"
        Me._c_38.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_38.Size = New System.Drawing.Size(537, 13)
        Me._c_38.TabIndex = 132
        Me._c_38.UseVisualStyleBackColor = False
        '
        '_x_71
        '
        Me._x_71.AutoSize = True
        Me._x_71.BackColor = System.Drawing.Color.Transparent
        Me._x_71.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_71.ForeColor = System.Drawing.SystemColors.ControlText
        Me._x_71.Location = New System.Drawing.Point(16, 136)
        Me._x_71.Name = "_x_71"
        Me._x_71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_71.Size = New System.Drawing.Size(604, 15)
        Me._x_71.TabIndex = 134
        Me._x_71.Text = "Au dessus de                 ans, les alertes pour contre indications d'âge sont " &
    "activées chez les personnes âgées"
        '
        '_x_70
        '
        Me._x_70.AutoSize = True
        Me._x_70.BackColor = System.Drawing.SystemColors.Control
        Me._x_70.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_70.ForeColor = System.Drawing.SystemColors.ControlText
        Me._x_70.Location = New System.Drawing.Point(16, 112)
        Me._x_70.Name = "_x_70"
        Me._x_70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_70.Size = New System.Drawing.Size(591, 15)
        Me._x_70.TabIndex = 133
        Me._x_70.Text = "Au dessus de                 ans, les alertes pour contre indications d'âge ne so" &
    "nt plus activées chez les enfants"
        '
        'SSFrame35
        '
        Me.SSFrame35.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame35.Controls.Add(Me._Label2_4)
        Me.SSFrame35.Controls.Add(Me.tbAttente)
        Me.SSFrame35.Controls.Add(Me._Label2_2)
        Me.SSFrame35.Controls.Add(Me.cbNbCar)
        Me.SSFrame35.Controls.Add(Me._c_78)
        Me.SSFrame35.Controls.Add(Me.cbEnvoyerTracesEPresc)
        Me.SSFrame35.Controls.Add(Me.CbTracesEPresc)
        Me.SSFrame35.Controls.Add(Me.cbEPrescIntegre)
        Me.SSFrame35.Controls.Add(Me._c_68)
        Me.SSFrame35.Controls.Add(Me._c_67)
        Me.SSFrame35.Controls.Add(Me._c_11)
        Me.SSFrame35.Controls.Add(Me._c_75)
        Me.SSFrame35.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame35.Location = New System.Drawing.Point(9, 9)
        Me.SSFrame35.Name = "SSFrame35"
        Me.SSFrame35.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame35.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame35.Size = New System.Drawing.Size(617, 119)
        Me.SSFrame35.TabIndex = 135
        Me.SSFrame35.TabStop = False
        Me.SSFrame35.Text = "Prescription"
        '
        '_Label2_4
        '
        Me._Label2_4.BackColor = System.Drawing.Color.Transparent
        Me._Label2_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_4.ForeColor = System.Drawing.Color.Black
        Me._Label2_4.Location = New System.Drawing.Point(371, 70)
        Me._Label2_4.Name = "_Label2_4"
        Me._Label2_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_4.Size = New System.Drawing.Size(142, 20)
        Me._Label2_4.TabIndex = 463
        Me._Label2_4.Text = "Temps d'attente"
        Me._Label2_4.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me._Label2_4.UseMnemonic = False
        '
        'tbAttente
        '
        Me.tbAttente.AcceptsReturn = True
        Me.tbAttente.BackColor = System.Drawing.Color.Azure
        Me.tbAttente.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbAttente.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbAttente.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbAttente.Location = New System.Drawing.Point(310, 70)
        Me.tbAttente.MaxLength = 0
        Me.tbAttente.Name = "tbAttente"
        Me.tbAttente.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbAttente.Size = New System.Drawing.Size(59, 21)
        Me.tbAttente.TabIndex = 462
        '
        '_Label2_2
        '
        Me._Label2_2.BackColor = System.Drawing.Color.Transparent
        Me._Label2_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label2_2.ForeColor = System.Drawing.Color.Black
        Me._Label2_2.Location = New System.Drawing.Point(370, 93)
        Me._Label2_2.Name = "_Label2_2"
        Me._Label2_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label2_2.Size = New System.Drawing.Size(247, 21)
        Me._Label2_2.TabIndex = 461
        Me._Label2_2.Text = "Nb de car. avant de lancer la recherche."
        Me._Label2_2.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me._Label2_2.UseMnemonic = False
        '
        'cbNbCar
        '
        Me.cbNbCar.BackColor = System.Drawing.Color.Azure
        Me.cbNbCar.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbNbCar.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbNbCar.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cbNbCar.Items.AddRange(New Object() {"1", "2", "3", "4", "5", "6", "7"})
        Me.cbNbCar.Location = New System.Drawing.Point(310, 93)
        Me.cbNbCar.Name = "cbNbCar"
        Me.cbNbCar.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbNbCar.Size = New System.Drawing.Size(59, 23)
        Me.cbNbCar.TabIndex = 460
        '
        '_c_78
        '
        Me._c_78.BackColor = System.Drawing.SystemColors.Control
        Me._c_78.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_78.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_78, CType(78, Short))
        Me._c_78.Location = New System.Drawing.Point(11, 93)
        Me._c_78.Name = "_c_78"
        Me._c_78.Size = New System.Drawing.Size(269, 13)
        Me._c_78.TabIndex = 457
        Me._c_78.Text = "Activation de la zone de commentaire patient"
        Me._c_78.UseVisualStyleBackColor = False
        '
        'cbEnvoyerTracesEPresc
        '
        Me.cbEnvoyerTracesEPresc.BackColor = System.Drawing.SystemColors.Control
        Me.cbEnvoyerTracesEPresc.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEnvoyerTracesEPresc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbEnvoyerTracesEPresc.Location = New System.Drawing.Point(437, 56)
        Me.cbEnvoyerTracesEPresc.Name = "cbEnvoyerTracesEPresc"
        Me.cbEnvoyerTracesEPresc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbEnvoyerTracesEPresc.Size = New System.Drawing.Size(149, 18)
        Me.cbEnvoyerTracesEPresc.TabIndex = 459
        Me.cbEnvoyerTracesEPresc.Text = "Envoyer Traces"
        Me.cbEnvoyerTracesEPresc.UseVisualStyleBackColor = False
        Me.cbEnvoyerTracesEPresc.Visible = False
        '
        'CbTracesEPresc
        '
        Me.CbTracesEPresc.BackColor = System.Drawing.SystemColors.Control
        Me.CbTracesEPresc.Cursor = System.Windows.Forms.Cursors.Default
        Me.CbTracesEPresc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CbTracesEPresc.Location = New System.Drawing.Point(437, 38)
        Me.CbTracesEPresc.Name = "CbTracesEPresc"
        Me.CbTracesEPresc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CbTracesEPresc.Size = New System.Drawing.Size(149, 18)
        Me.CbTracesEPresc.TabIndex = 458
        Me.CbTracesEPresc.Text = "Traces ePrescription"
        Me.CbTracesEPresc.UseVisualStyleBackColor = False
        Me.CbTracesEPresc.Visible = False
        '
        'cbEPrescIntegre
        '
        Me.cbEPrescIntegre.BackColor = System.Drawing.SystemColors.Control
        Me.cbEPrescIntegre.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbEPrescIntegre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbEPrescIntegre.Location = New System.Drawing.Point(293, 37)
        Me.cbEPrescIntegre.Name = "cbEPrescIntegre"
        Me.cbEPrescIntegre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbEPrescIntegre.Size = New System.Drawing.Size(149, 18)
        Me.cbEPrescIntegre.TabIndex = 137
        Me.cbEPrescIntegre.Text = "Activer ePrescription"
        Me.cbEPrescIntegre.UseVisualStyleBackColor = False
        Me.cbEPrescIntegre.Visible = False
        '
        '_c_68
        '
        Me._c_68.BackColor = System.Drawing.SystemColors.Control
        Me._c_68.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_68.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_68, CType(68, Short))
        Me._c_68.Location = New System.Drawing.Point(11, 37)
        Me._c_68.Name = "_c_68"
        Me._c_68.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_68.Size = New System.Drawing.Size(537, 13)
        Me._c_68.TabIndex = 136
        Me._c_68.Text = "Classement des médicaments par prix"
        Me._c_68.UseVisualStyleBackColor = False
        '
        '_c_67
        '
        Me._c_67.BackColor = System.Drawing.SystemColors.Control
        Me._c_67.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_67.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_67, CType(67, Short))
        Me._c_67.Location = New System.Drawing.Point(11, 55)
        Me._c_67.Name = "_c_67"
        Me._c_67.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_67.Size = New System.Drawing.Size(537, 13)
        Me._c_67.TabIndex = 137
        Me._c_67.Text = "Saisie de la Posologie d'un médicament Non Obligatoire"
        Me._c_67.UseVisualStyleBackColor = False
        '
        '_c_11
        '
        Me._c_11.BackColor = System.Drawing.SystemColors.Control
        Me._c_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_11, CType(11, Short))
        Me._c_11.Location = New System.Drawing.Point(11, 19)
        Me._c_11.Name = "_c_11"
        Me._c_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_11.Size = New System.Drawing.Size(590, 13)
        Me._c_11.TabIndex = 138
        Me._c_11.Text = "La position du séparateur des ordonnances ALD est fixe (suppression du caractère " &
    """flottant"" de la barre ALD)"
        Me._c_11.UseVisualStyleBackColor = False
        '
        '_c_75
        '
        Me._c_75.BackColor = System.Drawing.SystemColors.Control
        Me._c_75.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_75.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_75, CType(75, Short))
        Me._c_75.Location = New System.Drawing.Point(11, 74)
        Me._c_75.Name = "_c_75"
        Me._c_75.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_75.Size = New System.Drawing.Size(321, 13)
        Me._c_75.TabIndex = 456
        Me._c_75.Text = "Utiliser les anciennes Unités de Posologies"
        Me._c_75.UseVisualStyleBackColor = False
        '
        'SSFrame18
        '
        Me.SSFrame18.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame18.Controls.Add(Me._c_82)
        Me.SSFrame18.Controls.Add(Me._c_81)
        Me.SSFrame18.Controls.Add(Me._c_80)
        Me.SSFrame18.Controls.Add(Me.cbChaqueImpression)
        Me.SSFrame18.Controls.Add(Me._TBasOrdo_1)
        Me.SSFrame18.Controls.Add(Me._TBasOrdo_0)
        Me.SSFrame18.Controls.Add(Me._cc_2)
        Me.SSFrame18.Controls.Add(Me._c_61)
        Me.SSFrame18.Controls.Add(Me._c_22)
        Me.SSFrame18.Controls.Add(Me._c_23)
        Me.SSFrame18.Controls.Add(Me._c_31)
        Me.SSFrame18.Controls.Add(Me._c_2)
        Me.SSFrame18.Controls.Add(Me._c_34)
        Me.SSFrame18.Controls.Add(Me._c_52)
        Me.SSFrame18.Controls.Add(Me._c_57)
        Me.SSFrame18.Controls.Add(Me._c_65)
        Me.SSFrame18.Controls.Add(Me._c_49)
        Me.SSFrame18.Controls.Add(Me._c_74)
        Me.SSFrame18.Controls.Add(Me._x_5)
        Me.SSFrame18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.SSFrame18.Location = New System.Drawing.Point(9, 128)
        Me.SSFrame18.Name = "SSFrame18"
        Me.SSFrame18.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame18.Size = New System.Drawing.Size(617, 264)
        Me.SSFrame18.TabIndex = 139
        Me.SSFrame18.TabStop = False
        Me.SSFrame18.Text = "Impression des ordonnances"
        '
        '_c_82
        '
        Me._c_82.BackColor = System.Drawing.SystemColors.Control
        Me._c_82.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_82.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_82, CType(82, Short))
        Me._c_82.Location = New System.Drawing.Point(399, 56)
        Me._c_82.Name = "_c_82"
        Me._c_82.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_82.Size = New System.Drawing.Size(275, 13)
        Me._c_82.TabIndex = 158
        Me._c_82.Text = "Liste des Prénoms de Naissance"
        Me._c_82.UseVisualStyleBackColor = False
        '
        '_c_81
        '
        Me._c_81.BackColor = System.Drawing.SystemColors.Control
        Me._c_81.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_81.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_81, CType(81, Short))
        Me._c_81.Location = New System.Drawing.Point(399, 40)
        Me._c_81.Name = "_c_81"
        Me._c_81.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_81.Size = New System.Drawing.Size(275, 13)
        Me._c_81.TabIndex = 157
        Me._c_81.Text = "Code Lieu de Naissance"
        Me._c_81.UseVisualStyleBackColor = False
        '
        '_c_80
        '
        Me._c_80.BackColor = System.Drawing.SystemColors.Control
        Me._c_80.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_80.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_80, CType(80, Short))
        Me._c_80.Location = New System.Drawing.Point(213, 40)
        Me._c_80.Name = "_c_80"
        Me._c_80.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_80.Size = New System.Drawing.Size(275, 13)
        Me._c_80.TabIndex = 156
        Me._c_80.Text = " Nom et Prénoms Utilisés"
        Me._c_80.UseVisualStyleBackColor = False
        '
        'cbChaqueImpression
        '
        Me.cbChaqueImpression.BackColor = System.Drawing.SystemColors.Control
        Me.cbChaqueImpression.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbChaqueImpression.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbChaqueImpression.Location = New System.Drawing.Point(16, 246)
        Me.cbChaqueImpression.Name = "cbChaqueImpression"
        Me.cbChaqueImpression.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbChaqueImpression.Size = New System.Drawing.Size(280, 13)
        Me.cbChaqueImpression.TabIndex = 155
        Me.cbChaqueImpression.Text = "Choix de l'imprimante à chaque impression"
        Me.cbChaqueImpression.UseVisualStyleBackColor = False
        '
        '_TBasOrdo_1
        '
        Me._TBasOrdo_1.AcceptsReturn = True
        Me._TBasOrdo_1.BackColor = System.Drawing.SystemColors.Window
        Me._TBasOrdo_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TBasOrdo_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TBasOrdo_1.Location = New System.Drawing.Point(16, 128)
        Me._TBasOrdo_1.MaxLength = 0
        Me._TBasOrdo_1.Name = "_TBasOrdo_1"
        Me._TBasOrdo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TBasOrdo_1.Size = New System.Drawing.Size(593, 21)
        Me._TBasOrdo_1.TabIndex = 143
        '
        '_TBasOrdo_0
        '
        Me._TBasOrdo_0.AcceptsReturn = True
        Me._TBasOrdo_0.BackColor = System.Drawing.SystemColors.Window
        Me._TBasOrdo_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._TBasOrdo_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._TBasOrdo_0.Location = New System.Drawing.Point(16, 104)
        Me._TBasOrdo_0.MaxLength = 0
        Me._TBasOrdo_0.Name = "_TBasOrdo_0"
        Me._TBasOrdo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._TBasOrdo_0.Size = New System.Drawing.Size(593, 21)
        Me._TBasOrdo_0.TabIndex = 142
        '
        '_cc_2
        '
        Me._cc_2.AcceptsReturn = True
        Me._cc_2.BackColor = System.Drawing.SystemColors.Window
        Me._cc_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._cc_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cc.SetIndex(Me._cc_2, CType(2, Short))
        Me._cc_2.Location = New System.Drawing.Point(100, 152)
        Me._cc_2.MaxLength = 3
        Me._cc_2.Name = "_cc_2"
        Me._cc_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._cc_2.Size = New System.Drawing.Size(33, 21)
        Me._cc_2.TabIndex = 141
        '
        '_c_61
        '
        Me._c_61.BackColor = System.Drawing.SystemColors.Control
        Me._c_61.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_61.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_61, CType(61, Short))
        Me._c_61.Location = New System.Drawing.Point(464, 152)
        Me._c_61.Name = "_c_61"
        Me._c_61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_61.Size = New System.Drawing.Size(145, 25)
        Me._c_61.TabIndex = 140
        Me._c_61.Text = "Afficher toujours les poids"
        Me._c_61.UseVisualStyleBackColor = False
        '
        '_c_22
        '
        Me._c_22.BackColor = System.Drawing.SystemColors.Control
        Me._c_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_22, CType(22, Short))
        Me._c_22.Location = New System.Drawing.Point(16, 24)
        Me._c_22.Name = "_c_22"
        Me._c_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_22.Size = New System.Drawing.Size(580, 13)
        Me._c_22.TabIndex = 144
        Me._c_22.Text = """Mr"", ""Mme"" ou ""Mlle"" inscrit sur les ordonnances à gauche du nom du patient"
        Me._c_22.UseVisualStyleBackColor = False
        '
        '_c_23
        '
        Me._c_23.BackColor = System.Drawing.SystemColors.Control
        Me._c_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_23, CType(23, Short))
        Me._c_23.Location = New System.Drawing.Point(16, 40)
        Me._c_23.Name = "_c_23"
        Me._c_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_23.Size = New System.Drawing.Size(504, 13)
        Me._c_23.TabIndex = 145
        Me._c_23.Text = """Prénom"" puis ""Nom"""
        Me._c_23.UseVisualStyleBackColor = False
        '
        '_c_31
        '
        Me._c_31.BackColor = System.Drawing.SystemColors.Control
        Me._c_31.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_31, CType(31, Short))
        Me._c_31.Location = New System.Drawing.Point(16, 56)
        Me._c_31.Name = "_c_31"
        Me._c_31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_31.Size = New System.Drawing.Size(357, 13)
        Me._c_31.TabIndex = 146
        Me._c_31.Text = "Inscription de la date de naissance des adultes sur l'ordonnance"
        Me._c_31.UseVisualStyleBackColor = False
        '
        '_c_2
        '
        Me._c_2.BackColor = System.Drawing.SystemColors.Control
        Me._c_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_2, CType(2, Short))
        Me._c_2.Location = New System.Drawing.Point(16, 72)
        Me._c_2.Name = "_c_2"
        Me._c_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_2.Size = New System.Drawing.Size(580, 13)
        Me._c_2.TabIndex = 147
        Me._c_2.Text = "Inscription en bas des ordonnances de la mention : "" Membre d'une association de" &
    " gestion agréée .... """
        Me._c_2.UseVisualStyleBackColor = False
        '
        '_c_34
        '
        Me._c_34.BackColor = System.Drawing.SystemColors.Control
        Me._c_34.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_34, CType(34, Short))
        Me._c_34.Location = New System.Drawing.Point(16, 88)
        Me._c_34.Name = "_c_34"
        Me._c_34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_34.Size = New System.Drawing.Size(202, 13)
        Me._c_34.TabIndex = 148
        Me._c_34.Text = "2 lignes en bas des ordonnances "
        Me._c_34.UseVisualStyleBackColor = False
        '
        '_c_52
        '
        Me._c_52.BackColor = System.Drawing.SystemColors.Control
        Me._c_52.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_52.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_52, CType(52, Short))
        Me._c_52.Location = New System.Drawing.Point(16, 176)
        Me._c_52.Name = "_c_52"
        Me._c_52.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_52.Size = New System.Drawing.Size(550, 13)
        Me._c_52.TabIndex = 149
        Me._c_52.Text = "Impression de l'ordonnance et du duplicata sur la même page (si le nombre de médi" &
    "caments le permet)"
        Me._c_52.UseVisualStyleBackColor = False
        '
        '_c_57
        '
        Me._c_57.BackColor = System.Drawing.SystemColors.Control
        Me._c_57.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_57.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_57, CType(57, Short))
        Me._c_57.Location = New System.Drawing.Point(213, 88)
        Me._c_57.Name = "_c_57"
        Me._c_57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_57.Size = New System.Drawing.Size(398, 13)
        Me._c_57.TabIndex = 150
        Me._c_57.Text = "Augmenter les interlignes entre les médicaments (seulement sous Windows 98)"
        Me._c_57.UseVisualStyleBackColor = False
        Me._c_57.Visible = False
        '
        '_c_65
        '
        Me._c_65.BackColor = System.Drawing.SystemColors.Control
        Me._c_65.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_65.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_65, CType(65, Short))
        Me._c_65.Location = New System.Drawing.Point(16, 194)
        Me._c_65.Name = "_c_65"
        Me._c_65.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_65.Size = New System.Drawing.Size(440, 13)
        Me._c_65.TabIndex = 151
        Me._c_65.Text = "Confirmation avant de lancer l'impression de l'ordonnance et de son duplicata"
        Me._c_65.UseVisualStyleBackColor = False
        '
        '_c_49
        '
        Me._c_49.BackColor = System.Drawing.SystemColors.Control
        Me._c_49.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_49.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_49, CType(49, Short))
        Me._c_49.Location = New System.Drawing.Point(16, 212)
        Me._c_49.Name = "_c_49"
        Me._c_49.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_49.Size = New System.Drawing.Size(392, 13)
        Me._c_49.TabIndex = 152
        Me._c_49.Text = "Impression d'un duplicata pour l'ordonnance"
        Me._c_49.UseVisualStyleBackColor = False
        '
        '_c_74
        '
        Me._c_74.BackColor = System.Drawing.SystemColors.Control
        Me._c_74.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_74.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_74, CType(74, Short))
        Me._c_74.Location = New System.Drawing.Point(16, 229)
        Me._c_74.Name = "_c_74"
        Me._c_74.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_74.Size = New System.Drawing.Size(392, 13)
        Me._c_74.TabIndex = 153
        Me._c_74.Text = "Impression du nombre de médicaments sur l'ordonnance"
        Me._c_74.UseVisualStyleBackColor = False
        '
        '_x_5
        '
        Me._x_5.AutoSize = True
        Me._x_5.BackColor = System.Drawing.SystemColors.Control
        Me._x_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._x_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._x_5.Location = New System.Drawing.Point(16, 157)
        Me._x_5.Name = "_x_5"
        Me._x_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_5.Size = New System.Drawing.Size(504, 15)
        Me._x_5.TabIndex = 154
        Me._x_5.Text = "Au dessus de                 mois, le poids du patient n'est plus mentionné sur le" &
    "s ordonnances"
        '
        '_sstab1_TabPage14
        '
        Me._sstab1_TabPage14.Controls.Add(Me.cbCourriersMssante)
        Me._sstab1_TabPage14.Controls.Add(Me.cbPrescMssante)
        Me._sstab1_TabPage14.Controls.Add(Me.cbResultatRecu)
        Me._sstab1_TabPage14.Controls.Add(Me.btMAJTousVSM)
        Me._sstab1_TabPage14.Controls.Add(Me.cbAffMajAutoVSM)
        Me._sstab1_TabPage14.Controls.Add(Me.lblAffMajAutoVSM)
        Me._sstab1_TabPage14.Controls.Add(Me.cbPatientsVSM)
        Me._sstab1_TabPage14.Controls.Add(Me.lblPatientsVSM)
        Me._sstab1_TabPage14.Controls.Add(Me.lblFreqVSM)
        Me._sstab1_TabPage14.Controls.Add(Me.cbFreqVSM)
        Me._sstab1_TabPage14.Controls.Add(Me._c_79)
        Me._sstab1_TabPage14.Controls.Add(Me.tbSAM)
        Me._sstab1_TabPage14.Controls.Add(Me.Label36)
        Me._sstab1_TabPage14.Controls.Add(Me._c_76)
        Me._sstab1_TabPage14.Controls.Add(Me._c_77)
        Me._sstab1_TabPage14.Controls.Add(Me.SSFrame36)
        Me._sstab1_TabPage14.Location = New System.Drawing.Point(4, 85)
        Me._sstab1_TabPage14.Name = "_sstab1_TabPage14"
        Me._sstab1_TabPage14.Size = New System.Drawing.Size(698, 406)
        Me._sstab1_TabPage14.TabIndex = 14
        Me._sstab1_TabPage14.Text = "Alertes Prescriptions"
        '
        'cbCourriersMssante
        '
        Me.cbCourriersMssante.BackColor = System.Drawing.SystemColors.Control
        Me.cbCourriersMssante.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbCourriersMssante.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbCourriersMssante.Location = New System.Drawing.Point(21, 182)
        Me.cbCourriersMssante.Name = "cbCourriersMssante"
        Me.cbCourriersMssante.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbCourriersMssante.Size = New System.Drawing.Size(320, 21)
        Me.cbCourriersMssante.TabIndex = 138
        Me.cbCourriersMssante.Text = "Proposer l'envoi des courriers par MSSanté"
        Me.cbCourriersMssante.UseVisualStyleBackColor = False
        '
        'cbPrescMssante
        '
        Me.cbPrescMssante.BackColor = System.Drawing.SystemColors.Control
        Me.cbPrescMssante.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbPrescMssante.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbPrescMssante.Location = New System.Drawing.Point(21, 155)
        Me.cbPrescMssante.Name = "cbPrescMssante"
        Me.cbPrescMssante.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbPrescMssante.Size = New System.Drawing.Size(320, 21)
        Me.cbPrescMssante.TabIndex = 137
        Me.cbPrescMssante.Text = "Proposer l'envoi des prescriptions par MSSanté"
        Me.cbPrescMssante.UseVisualStyleBackColor = False
        '
        'cbResultatRecu
        '
        Me.cbResultatRecu.BackColor = System.Drawing.SystemColors.Control
        Me.cbResultatRecu.Cursor = System.Windows.Forms.Cursors.Default
        Me.cbResultatRecu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cbResultatRecu.Location = New System.Drawing.Point(21, 128)
        Me.cbResultatRecu.Name = "cbResultatRecu"
        Me.cbResultatRecu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cbResultatRecu.Size = New System.Drawing.Size(250, 21)
        Me.cbResultatRecu.TabIndex = 136
        Me.cbResultatRecu.Text = "Alerter quand un résultat a été reçu"
        Me.cbResultatRecu.UseVisualStyleBackColor = False
        '
        'btMAJTousVSM
        '
        Me.btMAJTousVSM.ForeColor = System.Drawing.Color.Black
        Me.btMAJTousVSM.Location = New System.Drawing.Point(21, 361)
        Me.btMAJTousVSM.Name = "btMAJTousVSM"
        Me.btMAJTousVSM.Size = New System.Drawing.Size(346, 24)
        Me.btMAJTousVSM.TabIndex = 135
        Me.btMAJTousVSM.Text = "Mettre à jour tous les VSM du DMP pour les patients ALD"
        Me.btMAJTousVSM.UseVisualStyleBackColor = True
        Me.btMAJTousVSM.Visible = False
        '
        'cbAffMajAutoVSM
        '
        Me.cbAffMajAutoVSM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbAffMajAutoVSM.FormattingEnabled = True
        Me.cbAffMajAutoVSM.Items.AddRange(New Object() {"Pas d'Affichage", "Au Lancement"})
        Me.cbAffMajAutoVSM.Location = New System.Drawing.Point(117, 308)
        Me.cbAffMajAutoVSM.Name = "cbAffMajAutoVSM"
        Me.cbAffMajAutoVSM.Size = New System.Drawing.Size(112, 24)
        Me.cbAffMajAutoVSM.TabIndex = 82
        Me.cbAffMajAutoVSM.Text = "Pas d'Affichage"
        Me.cbAffMajAutoVSM.Visible = False
        '
        'lblAffMajAutoVSM
        '
        Me.lblAffMajAutoVSM.AutoSize = True
        Me.lblAffMajAutoVSM.ForeColor = System.Drawing.Color.Black
        Me.lblAffMajAutoVSM.Location = New System.Drawing.Point(18, 312)
        Me.lblAffMajAutoVSM.Name = "lblAffMajAutoVSM"
        Me.lblAffMajAutoVSM.Size = New System.Drawing.Size(63, 15)
        Me.lblAffMajAutoVSM.TabIndex = 81
        Me.lblAffMajAutoVSM.Text = "Affichage :"
        Me.lblAffMajAutoVSM.Visible = False
        '
        'cbPatientsVSM
        '
        Me.cbPatientsVSM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbPatientsVSM.FormattingEnabled = True
        Me.cbPatientsVSM.Items.AddRange(New Object() {"ALD", "Tous"})
        Me.cbPatientsVSM.Location = New System.Drawing.Point(524, 279)
        Me.cbPatientsVSM.Name = "cbPatientsVSM"
        Me.cbPatientsVSM.Size = New System.Drawing.Size(63, 24)
        Me.cbPatientsVSM.TabIndex = 80
        Me.cbPatientsVSM.Text = "ALD"
        Me.cbPatientsVSM.Visible = False
        '
        'lblPatientsVSM
        '
        Me.lblPatientsVSM.AutoSize = True
        Me.lblPatientsVSM.ForeColor = System.Drawing.Color.Black
        Me.lblPatientsVSM.Location = New System.Drawing.Point(396, 283)
        Me.lblPatientsVSM.Name = "lblPatientsVSM"
        Me.lblPatientsVSM.Size = New System.Drawing.Size(122, 15)
        Me.lblPatientsVSM.TabIndex = 79
        Me.lblPatientsVSM.Text = "Patients Concernés :"
        Me.lblPatientsVSM.Visible = False
        '
        'lblFreqVSM
        '
        Me.lblFreqVSM.AutoSize = True
        Me.lblFreqVSM.ForeColor = System.Drawing.Color.Black
        Me.lblFreqVSM.Location = New System.Drawing.Point(18, 283)
        Me.lblFreqVSM.Name = "lblFreqVSM"
        Me.lblFreqVSM.Size = New System.Drawing.Size(227, 15)
        Me.lblFreqVSM.TabIndex = 78
        Me.lblFreqVSM.Text = "Rappels Automatiques de MAJ du VSM : "
        Me.lblFreqVSM.Visible = False
        '
        'cbFreqVSM
        '
        Me.cbFreqVSM.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbFreqVSM.FormattingEnabled = True
        Me.cbFreqVSM.Items.AddRange(New Object() {"Jamais", "Toutes les Semaines", "Tous les Mois", "Tous les 6 Mois", "Tous les Ans"})
        Me.cbFreqVSM.Location = New System.Drawing.Point(251, 279)
        Me.cbFreqVSM.Name = "cbFreqVSM"
        Me.cbFreqVSM.Size = New System.Drawing.Size(138, 24)
        Me.cbFreqVSM.TabIndex = 77
        Me.cbFreqVSM.Text = "Jamais"
        Me.cbFreqVSM.Visible = False
        '
        '_c_79
        '
        Me._c_79.BackColor = System.Drawing.SystemColors.Control
        Me._c_79.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_79.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_79, CType(79, Short))
        Me._c_79.Location = New System.Drawing.Point(21, 256)
        Me._c_79.Name = "_c_79"
        Me._c_79.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_79.Size = New System.Drawing.Size(537, 18)
        Me._c_79.TabIndex = 14
        Me._c_79.Text = "Empêcher la récurrence d'alertes SAM"
        Me._c_79.UseVisualStyleBackColor = False
        '
        'tbSAM
        '
        Me.tbSAM.AcceptsReturn = True
        Me.tbSAM.BackColor = System.Drawing.Color.Azure
        Me.tbSAM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.tbSAM.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbSAM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbSAM.Location = New System.Drawing.Point(117, 337)
        Me.tbSAM.Margin = New System.Windows.Forms.Padding(0)
        Me.tbSAM.MaxLength = 0
        Me.tbSAM.Name = "tbSAM"
        Me.tbSAM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbSAM.Size = New System.Drawing.Size(470, 21)
        Me.tbSAM.TabIndex = 133
        '
        'Label36
        '
        Me.Label36.AutoSize = True
        Me.Label36.BackColor = System.Drawing.Color.Transparent
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.ForeColor = System.Drawing.Color.Black
        Me.Label36.Location = New System.Drawing.Point(18, 339)
        Me.Label36.Margin = New System.Windows.Forms.Padding(0)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(82, 15)
        Me.Label36.TabIndex = 134
        Me.Label36.Text = "SAM Ignorés :"
        '
        '_c_76
        '
        Me._c_76.BackColor = System.Drawing.SystemColors.Control
        Me._c_76.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_76.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_76, CType(76, Short))
        Me._c_76.Location = New System.Drawing.Point(21, 232)
        Me._c_76.Name = "_c_76"
        Me._c_76.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_76.Size = New System.Drawing.Size(537, 18)
        Me._c_76.TabIndex = 13
        Me._c_76.Text = "Pas de controle des posologies sur les Prise Min et Prise Max"
        Me._c_76.UseVisualStyleBackColor = False
        '
        '_c_77
        '
        Me._c_77.BackColor = System.Drawing.SystemColors.Control
        Me._c_77.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_77.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_77, CType(77, Short))
        Me._c_77.Location = New System.Drawing.Point(21, 209)
        Me._c_77.Name = "_c_77"
        Me._c_77.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_77.Size = New System.Drawing.Size(443, 17)
        Me._c_77.TabIndex = 12
        Me._c_77.Text = "Actualiser automatiquement les physiologies expirées"
        Me._c_77.UseVisualStyleBackColor = False
        '
        'SSFrame36
        '
        Me.SSFrame36.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame36.Controls.Add(Me._c_70)
        Me.SSFrame36.Controls.Add(Me._c_71)
        Me.SSFrame36.Controls.Add(Me._c_72)
        Me.SSFrame36.Controls.Add(Me._c_73)
        Me.SSFrame36.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSFrame36.Location = New System.Drawing.Point(3, 5)
        Me.SSFrame36.Name = "SSFrame36"
        Me.SSFrame36.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame36.Size = New System.Drawing.Size(620, 117)
        Me.SSFrame36.TabIndex = 7
        Me.SSFrame36.TabStop = False
        Me.SSFrame36.Text = "Les Alertes et le Traitement en Cours prennent en compte :"
        '
        '_c_70
        '
        Me._c_70.BackColor = System.Drawing.SystemColors.Control
        Me._c_70.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_70.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_70, CType(70, Short))
        Me._c_70.Location = New System.Drawing.Point(18, 51)
        Me._c_70.Name = "_c_70"
        Me._c_70.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_70.Size = New System.Drawing.Size(566, 18)
        Me._c_70.TabIndex = 8
        Me._c_70.Text = "La Prescription En Cours"
        Me._c_70.UseVisualStyleBackColor = False
        '
        '_c_71
        '
        Me._c_71.BackColor = System.Drawing.SystemColors.Control
        Me._c_71.Cursor = System.Windows.Forms.Cursors.Default
        Me._c_71.ForeColor = System.Drawing.SystemColors.ControlText
        Me.c.SetIndex(Me._c_71, CType(71, Short))
        Me._c_71.Location = New System.Drawing.Point(318, 28)
        Me._c_71.Name = "_c_71"
        Me._c_71.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._c_71.Size = New System.Drawing.Size(298, 17)
        Me._c_71.TabIndex = 9
        Me._c_71.Text = "Les Prescriptions Chroniques"
        Me._c_71.UseVisualStyleBackColor = False
        '
        '_c_72
        '
        Me._c_72.BackColor = System.Drawing.SystemColors.Control
        Me._c_72.Cursor = System.Windows.Forms.Cursors.Default
    End Sub

#End Region

End Class
