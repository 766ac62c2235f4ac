Partial Class frmfse
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart5()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmfse))
        Me.CPieceAT.BackColor = System.Drawing.SystemColors.Window
        Me.CPieceAT.Cursor = System.Windows.Forms.Cursors.Default
        Me.CPieceAT.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CPieceAT.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CPieceAT.Location = New System.Drawing.Point(312, 88)
        Me.CPieceAT.Name = "CPieceAT"
        Me.CPieceAT.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CPieceAT.Size = New System.Drawing.Size(196, 21)
        Me.CPieceAT.Sorted = True
        Me.CPieceAT.TabIndex = 178
        '
        'PremSoins
        '
        Me.PremSoins.BackColor = System.Drawing.SystemColors.Control
        Me.PremSoins.Cursor = System.Windows.Forms.Cursors.Default
        Me.PremSoins.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PremSoins.Location = New System.Drawing.Point(544, 88)
        Me.PremSoins.Name = "PremSoins"
        Me.PremSoins.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PremSoins.Size = New System.Drawing.Size(124, 15)
        Me.PremSoins.TabIndex = 223
        Me.PremSoins.Text = "Premiers soins"
        Me.PremSoins.UseVisualStyleBackColor = False
        '
        'lab_nbjour
        '
        Me.lab_nbjour.AutoSize = True
        Me.lab_nbjour.BackColor = System.Drawing.SystemColors.Control
        Me.lab_nbjour.Cursor = System.Windows.Forms.Cursors.Default
        Me.lab_nbjour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lab_nbjour.Location = New System.Drawing.Point(16, 67)
        Me.lab_nbjour.Name = "lab_nbjour"
        Me.lab_nbjour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lab_nbjour.Size = New System.Drawing.Size(128, 13)
        Me.lab_nbjour.TabIndex = 263
        Me.lab_nbjour.Text = "Nombre de jour(s) d'arrêt :"
        '
        '_l_2
        '
        Me._l_2.AutoSize = True
        Me._l_2.BackColor = System.Drawing.SystemColors.Control
        Me._l_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._l_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.l.SetIndex(Me._l_2, CType(2, Short))
        Me._l_2.Location = New System.Drawing.Point(16, 43)
        Me._l_2.Name = "_l_2"
        Me._l_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._l_2.Size = New System.Drawing.Size(126, 13)
        Me._l_2.TabIndex = 186
        Me._l_2.Text = "Date accident du travail :"
        Me._l_2.Visible = False
        '
        '_l_4
        '
        Me._l_4.AutoSize = True
        Me._l_4.BackColor = System.Drawing.SystemColors.Control
        Me._l_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._l_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.l.SetIndex(Me._l_4, CType(4, Short))
        Me._l_4.Location = New System.Drawing.Point(604, 43)
        Me._l_4.Name = "_l_4"
        Me._l_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._l_4.Size = New System.Drawing.Size(12, 13)
        Me._l_4.TabIndex = 185
        Me._l_4.Text = "/"
        Me._l_4.Visible = False
        '
        '_l_3
        '
        Me._l_3.BackColor = System.Drawing.SystemColors.Control
        Me._l_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._l_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.l.SetIndex(Me._l_3, CType(3, Short))
        Me._l_3.Location = New System.Drawing.Point(376, 44)
        Me._l_3.Name = "_l_3"
        Me._l_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._l_3.Size = New System.Drawing.Size(139, 11)
        Me._l_3.TabIndex = 184
        Me._l_3.Text = "N°accident du travail :"
        Me._l_3.Visible = False
        '
        '_zz_39
        '
        Me._zz_39.AutoSize = True
        Me._zz_39.BackColor = System.Drawing.SystemColors.Control
        Me._zz_39.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_39.ForeColor = System.Drawing.SystemColors.ControlText
        Me.zz.SetIndex(Me._zz_39, CType(39, Short))
        Me._zz_39.Location = New System.Drawing.Point(192, 88)
        Me._zz_39.Name = "_zz_39"
        Me._zz_39.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_39.Size = New System.Drawing.Size(95, 13)
        Me._zz_39.TabIndex = 179
        Me._zz_39.Text = "Pièce justificative :"
        '
        '_ss_fse_TabPage4
        '
        Me._ss_fse_TabPage4.Controls.Add(Me.Frame1)
        Me._ss_fse_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me._ss_fse_TabPage4.Name = "_ss_fse_TabPage4"
        Me._ss_fse_TabPage4.Size = New System.Drawing.Size(753, 439)
        Me._ss_fse_TabPage4.TabIndex = 4
        Me._ss_fse_TabPage4.Text = "Détails Facture"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.GridFse)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(3, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(737, 433)
        Me.Frame1.TabIndex = 260
        Me.Frame1.TabStop = False
        '
        'GridFse
        '
        Me.GridFse.Location = New System.Drawing.Point(8, 16)
        Me.GridFse.Name = "GridFse"
        Me.GridFse.OcxState = CType(resources.GetObject("GridFse.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridFse.Size = New System.Drawing.Size(721, 377)
        Me.GridFse.TabIndex = 261
        '
        '_ss_fse_TabPage5
        '
        Me._ss_fse_TabPage5.Controls.Add(Me.Check3)
        Me._ss_fse_TabPage5.Controls.Add(Me.Check5)
        Me._ss_fse_TabPage5.Controls.Add(Me.speciaprescrip)
        Me._ss_fse_TabPage5.Controls.Add(Me.agreeratpx)
        Me._ss_fse_TabPage5.Controls.Add(Me.opagmines)
        Me._ss_fse_TabPage5.Controls.Add(Me.Label17)
        Me._ss_fse_TabPage5.Location = New System.Drawing.Point(4, 22)
        Me._ss_fse_TabPage5.Name = "_ss_fse_TabPage5"
        Me._ss_fse_TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me._ss_fse_TabPage5.Size = New System.Drawing.Size(753, 439)
        Me._ss_fse_TabPage5.TabIndex = 5
        Me._ss_fse_TabPage5.Text = "Rég. Spéciaux"
        Me._ss_fse_TabPage5.UseVisualStyleBackColor = True
        '
        'speciaprescrip
        '
        Me.speciaprescrip.BackColor = System.Drawing.SystemColors.Window
        Me.speciaprescrip.Cursor = System.Windows.Forms.Cursors.Default
        Me.speciaprescrip.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.speciaprescrip.ForeColor = System.Drawing.SystemColors.WindowText
        Me.speciaprescrip.Location = New System.Drawing.Point(87, 208)
        Me.speciaprescrip.Name = "speciaprescrip"
        Me.speciaprescrip.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.speciaprescrip.Size = New System.Drawing.Size(126, 21)
        Me.speciaprescrip.Sorted = True
        Me.speciaprescrip.TabIndex = 115
        '
        'opagmines
        '
        Me.opagmines.BackColor = System.Drawing.Color.Transparent
        Me.opagmines.Cursor = System.Windows.Forms.Cursors.Default
        Me.opagmines.ForeColor = System.Drawing.SystemColors.ControlText
        Me.opagmines.Location = New System.Drawing.Point(87, 240)
        Me.opagmines.Name = "opagmines"
        Me.opagmines.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.opagmines.Size = New System.Drawing.Size(131, 57)
        Me.opagmines.TabIndex = 113
        Me.opagmines.Text = "Médecin partenaire régime des mines"
        Me.opagmines.UseVisualStyleBackColor = False
        Me.opagmines.Visible = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(85, 190)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(128, 15)
        Me.Label17.TabIndex = 118
        Me.Label17.Text = "Spécialité prescripteur"
        '
        'retour
        '
        Me.retour.BackColor = System.Drawing.SystemColors.Control
        Me.retour.Cursor = System.Windows.Forms.Cursors.Default
        Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.retour.Location = New System.Drawing.Point(472, 480)
        Me.retour.Name = "retour"
        Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.retour.Size = New System.Drawing.Size(85, 24)
        Me.retour.TabIndex = 2
        Me.retour.Text = "Retour"
        Me.retour.UseVisualStyleBackColor = False
        '
        'annule_frm
        '
        Me.annule_frm.BackColor = System.Drawing.SystemColors.Control
        Me.annule_frm.Cursor = System.Windows.Forms.Cursors.Default
        Me.annule_frm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annule_frm.Location = New System.Drawing.Point(184, 480)
        Me.annule_frm.Name = "annule_frm"
        Me.annule_frm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annule_frm.Size = New System.Drawing.Size(85, 24)
        Me.annule_frm.TabIndex = 0
        Me.annule_frm.Text = "Annuler"
        Me.annule_frm.UseVisualStyleBackColor = False
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Document = Me.PrintDocument1
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'datesActesBt
        '
        Me.datesActesBt.BackColor = System.Drawing.SystemColors.Control
        Me.datesActesBt.Cursor = System.Windows.Forms.Cursors.Default
        Me.datesActesBt.ForeColor = System.Drawing.SystemColors.ControlText
        Me.datesActesBt.Location = New System.Drawing.Point(657, 480)
        Me.datesActesBt.Name = "datesActesBt"
        Me.datesActesBt.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.datesActesBt.Size = New System.Drawing.Size(85, 24)
        Me.datesActesBt.TabIndex = 3
        Me.datesActesBt.Text = "Dates actes"
        Me.datesActesBt.UseVisualStyleBackColor = False
        '
        'frmfse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(781, 506)
        Me.ControlBox = False
        Me.Controls.Add(Me.datesActesBt)
        Me.Controls.Add(Me.ss_fse)
        Me.Controls.Add(Me.retour)
        Me.Controls.Add(Me.annule_frm)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(8, 58)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmfse"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Feuille de soins électronique"
        Me.lmessage.ResumeLayout(False)
        Me.lmessage.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ss_fse.ResumeLayout(False)
        Me._ss_fse_TabPage0.ResumeLayout(False)
        Me.SSFrame8.ResumeLayout(False)
        Me.SSFrame8.PerformLayout()
        Me.SSFrame4.ResumeLayout(False)
        Me.SSFrame4.PerformLayout()
        Me._ss_fse_TabPage1.ResumeLayout(False)
        Me.SSFrame7.ResumeLayout(False)
        Me.SSFrame7.PerformLayout()
        Me._SSFrame1_1.ResumeLayout(False)
        Me._SSFrame1_1.PerformLayout()
        Me.SSFrame5.ResumeLayout(False)
        Me.SSFrame2.ResumeLayout(False)
        Me.SSFrame6.ResumeLayout(False)
        Me.ss_recap.ResumeLayout(False)
        Me.ss_recap.PerformLayout()
        Me.sappareil.ResumeLayout(False)
        Me.SS_entente.ResumeLayout(False)
        Me.SS_entente.PerformLayout()
        Me.SSFrame3.ResumeLayout(False)
        Me._ss_fse_TabPage2.ResumeLayout(False)
        Me.SSFrame9.ResumeLayout(False)
        Me.SSFrame9.PerformLayout()
        CType(Me.GridCCAM, System.ComponentModel.ISupportInitialize).EndInit()
        Me._ss_fse_TabPage3.ResumeLayout(False)
        Me.FrAT.ResumeLayout(False)
        Me.FrAT.PerformLayout()
        Me.SSFrame10.ResumeLayout(False)
        Me.SSFrame10.PerformLayout()
        Me._ss_fse_TabPage4.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        CType(Me.GridFse, System.ComponentModel.ISupportInitialize).EndInit()
        Me._ss_fse_TabPage5.ResumeLayout(False)
        CType(Me.CFormuleAMCActe, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CQualif, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Prev, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SSFrame1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.bparamformule, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.carnet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cexo_tm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.choix, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.coeff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ddate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.idf, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.l, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.montant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.montant_amo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.montant_depassement, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.montant_rmbt_amc, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.montant_rmbt_amo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nature, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.nb_km, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.prix_unit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.taux, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.x, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.y, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.zz, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
