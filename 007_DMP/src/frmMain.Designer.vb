<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Public ToolTip1 As System.Windows.Forms.ToolTip
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btAnnuler = New System.Windows.Forms.Button()
        Me.lPatient = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btChoixDocument = New System.Windows.Forms.Button()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.BtAccesDirect = New System.Windows.Forms.Button()
        Me.btMajAutorisation = New System.Windows.Forms.Button()
        Me.btStatutDMP = New System.Windows.Forms.Button()
        Me.maj_pat = New System.Windows.Forms.Button()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.VerifierBt = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btAnnuler
        '
        Me.btAnnuler.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAnnuler.Location = New System.Drawing.Point(331, 200)
        Me.btAnnuler.Name = "btAnnuler"
        Me.btAnnuler.Size = New System.Drawing.Size(85, 28)
        Me.btAnnuler.TabIndex = 5
        Me.btAnnuler.Text = "Annuler"
        Me.btAnnuler.UseVisualStyleBackColor = True
        '
        'lPatient
        '
        Me.lPatient.AutoSize = True
        Me.lPatient.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lPatient.ForeColor = System.Drawing.Color.SteelBlue
        Me.lPatient.Location = New System.Drawing.Point(187, 51)
        Me.lPatient.Name = "lPatient"
        Me.lPatient.Size = New System.Drawing.Size(47, 16)
        Me.lPatient.TabIndex = 6
        Me.lPatient.Text = "Patient"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.Location = New System.Drawing.Point(107, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(64, 16)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Patient :"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.Size = New System.Drawing.Size(435, 24)
        Me.MenuStrip1.TabIndex = 20
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(24, 20)
        Me.ToolStripMenuItem1.Text = "?"
        '
        'btChoixDocument
        '
        Me.btChoixDocument.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btChoixDocument.Image = My.Resources.Resources.BoutonAction_Alimenter_50x60
        Me.btChoixDocument.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btChoixDocument.Location = New System.Drawing.Point(17, 155)
        Me.btChoixDocument.Name = "btChoixDocument"
        Me.btChoixDocument.Size = New System.Drawing.Size(180, 73)
        Me.btChoixDocument.TabIndex = 18
        Me.btChoixDocument.Text = "Choix Document"
        Me.btChoixDocument.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btChoixDocument.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.BoutonDMPcompatible_noir50x60
        Me.PictureBox1.Location = New System.Drawing.Point(21, 27)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(55, 64)
        Me.PictureBox1.TabIndex = 17
        Me.PictureBox1.TabStop = False
        '
        'BtAccesDirect
        '
        Me.BtAccesDirect.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtAccesDirect.Image = My.Resources.Resources.BoutonGenerique_20x20
        Me.BtAccesDirect.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BtAccesDirect.Location = New System.Drawing.Point(152, 106)
        Me.BtAccesDirect.Name = "BtAccesDirect"
        Me.BtAccesDirect.Size = New System.Drawing.Size(129, 30)
        Me.BtAccesDirect.TabIndex = 13
        Me.BtAccesDirect.Text = "Acces direct"
        Me.BtAccesDirect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.BtAccesDirect.UseVisualStyleBackColor = True
        '
        'btMajAutorisation
        '
        Me.btMajAutorisation.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btMajAutorisation.Image = My.Resources.Resources.BoutonGenerique_20x20
        Me.btMajAutorisation.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btMajAutorisation.Location = New System.Drawing.Point(287, 106)
        Me.btMajAutorisation.Name = "btMajAutorisation"
        Me.btMajAutorisation.Size = New System.Drawing.Size(129, 30)
        Me.btMajAutorisation.TabIndex = 12
        Me.btMajAutorisation.Text = "Maj Autorisation"
        Me.btMajAutorisation.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btMajAutorisation.UseVisualStyleBackColor = True
        '
        'btStatutDMP
        '
        Me.btStatutDMP.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btStatutDMP.Image = My.Resources.Resources.BoutonAction_Consulter20x20
        Me.btStatutDMP.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btStatutDMP.Location = New System.Drawing.Point(17, 106)
        Me.btStatutDMP.Name = "btStatutDMP"
        Me.btStatutDMP.Size = New System.Drawing.Size(129, 30)
        Me.btStatutDMP.TabIndex = 11
        Me.btStatutDMP.Text = "Statut DMP"
        Me.btStatutDMP.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btStatutDMP.UseVisualStyleBackColor = True
        '
        'maj_pat
        '
        Me.maj_pat.Location = New System.Drawing.Point(405, 37)
        Me.maj_pat.Name = "maj_pat"
        Me.maj_pat.Size = New System.Drawing.Size(19, 20)
        Me.maj_pat.TabIndex = 21
        Me.maj_pat.Text = "C"
        Me.maj_pat.UseVisualStyleBackColor = True
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(389, 0)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.Size = New System.Drawing.Size(46, 24)
        Me.WebBrowser1.TabIndex = 0
        Me.WebBrowser1.Visible = False
        '
        'VerifierBt
        '
        Me.VerifierBt.Location = New System.Drawing.Point(0, 27)
        Me.VerifierBt.Name = "VerifierBt"
        Me.VerifierBt.Size = New System.Drawing.Size(18, 24)
        Me.VerifierBt.TabIndex = 22
        Me.VerifierBt.Text = "V"
        Me.VerifierBt.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(435, 240)
        Me.Controls.Add(Me.VerifierBt)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Controls.Add(Me.maj_pat)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btChoixDocument)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.BtAccesDirect)
        Me.Controls.Add(Me.btMajAutorisation)
        Me.Controls.Add(Me.btStatutDMP)
        Me.Controls.Add(Me.lPatient)
        Me.Controls.Add(Me.btAnnuler)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(142, 170)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Alimentation du DMP"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btAnnuler As System.Windows.Forms.Button
    Friend WithEvents lPatient As System.Windows.Forms.Label
    Friend WithEvents btStatutDMP As System.Windows.Forms.Button
    Friend WithEvents btMajAutorisation As System.Windows.Forms.Button
    Friend WithEvents BtAccesDirect As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents btChoixDocument As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents maj_pat As System.Windows.Forms.Button
    Public WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Friend WithEvents VerifierBt As System.Windows.Forms.Button
End Class
