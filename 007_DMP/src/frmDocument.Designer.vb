<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocument
    Inherits System.Windows.Forms.Form

    'Form remplace Dispose pour nettoyer la liste de composants.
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

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form.
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDocument))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblEtatDocument = New System.Windows.Forms.Label()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtBase = New System.Windows.Forms.TextBox()
        Me.btDocument = New System.Windows.Forms.Button()
        Me.tbDocument = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtDoc = New System.Windows.Forms.TextBox()
        Me.btUpdate = New System.Windows.Forms.Button()
        Me.updateBt = New System.Windows.Forms.Button()
        Me.btEnvoyer = New System.Windows.Forms.Button()
        Me.cbBrisDeGlace = New System.Windows.Forms.CheckBox()
        Me.bt_fermer = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.Location = New System.Drawing.Point(26, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(115, 14)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Choix du Document"
        '
        'lblEtatDocument
        '
        Me.lblEtatDocument.AutoSize = True
        Me.lblEtatDocument.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.lblEtatDocument.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblEtatDocument.Location = New System.Drawing.Point(42, 162)
        Me.lblEtatDocument.Name = "lblEtatDocument"
        Me.lblEtatDocument.Size = New System.Drawing.Size(91, 14)
        Me.lblEtatDocument.TabIndex = 24
        Me.lblEtatDocument.Text = "Etat Document"
        Me.lblEtatDocument.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label2.Location = New System.Drawing.Point(72, 99)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(69, 14)
        Me.Label2.TabIndex = 25
        Me.Label2.Text = "Code Table"
        '
        'txtBase
        '
        Me.txtBase.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.txtBase.Location = New System.Drawing.Point(140, 93)
        Me.txtBase.Name = "txtBase"
        Me.txtBase.Size = New System.Drawing.Size(78, 20)
        Me.txtBase.TabIndex = 26
        '
        'btDocument
        '
        Me.btDocument.Location = New System.Drawing.Point(322, 65)
        Me.btDocument.Name = "btDocument"
        Me.btDocument.Size = New System.Drawing.Size(24, 22)
        Me.btDocument.TabIndex = 27
        Me.btDocument.Text = "..."
        Me.btDocument.UseVisualStyleBackColor = True
        '
        'tbDocument
        '
        Me.tbDocument.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.tbDocument.Location = New System.Drawing.Point(140, 66)
        Me.tbDocument.Name = "tbDocument"
        Me.tbDocument.Size = New System.Drawing.Size(182, 20)
        Me.tbDocument.TabIndex = 28
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.Label3.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label3.Location = New System.Drawing.Point(42, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 14)
        Me.Label3.TabIndex = 29
        Me.Label3.Text = "Code Document"
        '
        'txtDoc
        '
        Me.txtDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.txtDoc.Location = New System.Drawing.Point(140, 124)
        Me.txtDoc.Name = "txtDoc"
        Me.txtDoc.Size = New System.Drawing.Size(78, 20)
        Me.txtDoc.TabIndex = 30
        '
        'btUpdate
        '
        Me.btUpdate.Image = My.Resources.Resources.update
        Me.btUpdate.Location = New System.Drawing.Point(8, 155)
        Me.btUpdate.Name = "btUpdate"
        Me.btUpdate.Size = New System.Drawing.Size(28, 27)
        Me.btUpdate.TabIndex = 31
        Me.btUpdate.UseVisualStyleBackColor = True
        '
        'updateBt
        '
        Me.updateBt.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.updateBt.Image = My.Resources.Resources.BoutonGenerique_20x20
        Me.updateBt.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.updateBt.Location = New System.Drawing.Point(164, 188)
        Me.updateBt.Name = "updateBt"
        Me.updateBt.Size = New System.Drawing.Size(196, 46)
        Me.updateBt.TabIndex = 16
        Me.updateBt.Text = "Mise à Jour Statut Document"
        Me.updateBt.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.updateBt.UseVisualStyleBackColor = True
        '
        'btEnvoyer
        '
        Me.btEnvoyer.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btEnvoyer.Image = My.Resources.Resources.BoutonAction_Alimenter20x20
        Me.btEnvoyer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btEnvoyer.Location = New System.Drawing.Point(8, 188)
        Me.btEnvoyer.Name = "btEnvoyer"
        Me.btEnvoyer.Size = New System.Drawing.Size(150, 46)
        Me.btEnvoyer.TabIndex = 15
        Me.btEnvoyer.Text = "Envoyer Document"
        Me.btEnvoyer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btEnvoyer.UseVisualStyleBackColor = True
        '
        'cbBrisDeGlace
        '
        Me.cbBrisDeGlace.AutoSize = True
        Me.cbBrisDeGlace.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Me.cbBrisDeGlace.ForeColor = System.Drawing.Color.SteelBlue
        Me.cbBrisDeGlace.Location = New System.Drawing.Point(140, 23)
        Me.cbBrisDeGlace.Name = "cbBrisDeGlace"
        Me.cbBrisDeGlace.Size = New System.Drawing.Size(129, 18)
        Me.cbBrisDeGlace.TabIndex = 32
        Me.cbBrisDeGlace.Text = "Mode Bris de Glace"
        Me.cbBrisDeGlace.UseVisualStyleBackColor = True
        '
        'bt_fermer
        '
        Me.bt_fermer.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_fermer.ForeColor = System.Drawing.Color.Black
        Me.bt_fermer.Location = New System.Drawing.Point(275, 239)
        Me.bt_fermer.Margin = New System.Windows.Forms.Padding(0)
        Me.bt_fermer.Name = "bt_fermer"
        Me.bt_fermer.Size = New System.Drawing.Size(85, 28)
        Me.bt_fermer.TabIndex = 34
        Me.bt_fermer.Text = "&Fermer"
        Me.bt_fermer.UseVisualStyleBackColor = True
        '
        'frmDocument
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(365, 276)
        Me.Controls.Add(Me.bt_fermer)
        Me.Controls.Add(Me.btDocument)
        Me.Controls.Add(Me.cbBrisDeGlace)
        Me.Controls.Add(Me.btUpdate)
        Me.Controls.Add(Me.txtDoc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbDocument)
        Me.Controls.Add(Me.txtBase)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblEtatDocument)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.updateBt)
        Me.Controls.Add(Me.btEnvoyer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDocument"
        Me.Text = "Gestion Document DMP"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents updateBt As System.Windows.Forms.Button
    Friend WithEvents btEnvoyer As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblEtatDocument As System.Windows.Forms.Label
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtBase As System.Windows.Forms.TextBox
    Friend WithEvents btDocument As System.Windows.Forms.Button
    Friend WithEvents tbDocument As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDoc As System.Windows.Forms.TextBox
    Friend WithEvents btUpdate As System.Windows.Forms.Button
    Friend WithEvents cbBrisDeGlace As System.Windows.Forms.CheckBox
    Friend WithEvents bt_fermer As System.Windows.Forms.Button
End Class
