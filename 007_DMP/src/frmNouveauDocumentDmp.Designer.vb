<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNouveauDocumentDmp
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNouveauDocumentDmp))
        Me.CheckBox2 = New System.Windows.Forms.CheckBox()
        Me.CheckBox1 = New System.Windows.Forms.CheckBox()
        Me.tbCim10 = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cbTypeDoc = New System.Windows.Forms.ComboBox()
        Me.btEnvoyer = New System.Windows.Forms.Button()
        Me.btCim10 = New System.Windows.Forms.Button()
        Me.tbTitreDocument = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblBrisDeGlace = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.rtfCommentaire = New System.Windows.Forms.RichTextBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.bt_fermer = New System.Windows.Forms.Button()
        Me.CheckBox3 = New System.Windows.Forms.CheckBox()
        Me.ConnectionSecrete = New System.Windows.Forms.CheckBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CheckBox2
        '
        Me.CheckBox2.AutoSize = True
        Me.CheckBox2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.CheckBox2.Location = New System.Drawing.Point(194, 105)
        Me.CheckBox2.Name = "CheckBox2"
        Me.CheckBox2.Size = New System.Drawing.Size(214, 20)
        Me.CheckBox2.TabIndex = 22
        Me.CheckBox2.Text = "Visible pour les Autres Praticiens"
        Me.CheckBox2.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.CheckBox1.Location = New System.Drawing.Point(14, 105)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(151, 20)
        Me.CheckBox1.TabIndex = 21
        Me.CheckBox1.Text = "Visible pour le Patient"
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'tbCim10
        '
        Me.tbCim10.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.tbCim10.Location = New System.Drawing.Point(15, 445)
        Me.tbCim10.Name = "tbCim10"
        Me.tbCim10.Size = New System.Drawing.Size(463, 23)
        Me.tbCim10.TabIndex = 20
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(14, 427)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(126, 16)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Code maladie CIM10"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(11, 366)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(114, 16)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "Type de document"
        '
        'cbTypeDoc
        '
        Me.cbTypeDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.cbTypeDoc.FormattingEnabled = True
        Me.cbTypeDoc.Location = New System.Drawing.Point(14, 386)
        Me.cbTypeDoc.Name = "cbTypeDoc"
        Me.cbTypeDoc.Size = New System.Drawing.Size(485, 24)
        Me.cbTypeDoc.TabIndex = 16
        '
        'btEnvoyer
        '
        Me.btEnvoyer.Font = New System.Drawing.Font("Tahoma", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btEnvoyer.ForeColor = System.Drawing.Color.Black
        Me.btEnvoyer.Image = My.Resources.Resources.BoutonAction_Alimenter20x20
        Me.btEnvoyer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btEnvoyer.Location = New System.Drawing.Point(143, 495)
        Me.btEnvoyer.Name = "btEnvoyer"
        Me.btEnvoyer.Size = New System.Drawing.Size(208, 43)
        Me.btEnvoyer.TabIndex = 24
        Me.btEnvoyer.Text = "Envoyer le document"
        Me.btEnvoyer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btEnvoyer.UseVisualStyleBackColor = True
        '
        'btCim10
        '
        Me.btCim10.Image = My.Resources.Resources.ecran_recherche
        Me.btCim10.Location = New System.Drawing.Point(476, 444)
        Me.btCim10.Name = "btCim10"
        Me.btCim10.Size = New System.Drawing.Size(23, 25)
        Me.btCim10.TabIndex = 19
        Me.btCim10.UseVisualStyleBackColor = True
        '
        'tbTitreDocument
        '
        Me.tbTitreDocument.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.tbTitreDocument.Location = New System.Drawing.Point(15, 175)
        Me.tbTitreDocument.Name = "tbTitreDocument"
        Me.tbTitreDocument.Size = New System.Drawing.Size(485, 23)
        Me.tbTitreDocument.TabIndex = 25
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(14, 156)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 16)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Titre Document"
        '
        'lblBrisDeGlace
        '
        Me.lblBrisDeGlace.AutoSize = True
        Me.lblBrisDeGlace.ForeColor = System.Drawing.Color.Red
        Me.lblBrisDeGlace.Location = New System.Drawing.Point(427, 75)
        Me.lblBrisDeGlace.Name = "lblBrisDeGlace"
        Me.lblBrisDeGlace.Size = New System.Drawing.Size(82, 16)
        Me.lblBrisDeGlace.TabIndex = 27
        Me.lblBrisDeGlace.Text = "Bris de Glace"
        Me.lblBrisDeGlace.Visible = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(14, 215)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(146, 16)
        Me.Label4.TabIndex = 28
        Me.Label4.Text = "Commentaire Document"
        '
        'rtfCommentaire
        '
        Me.rtfCommentaire.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.rtfCommentaire.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtfCommentaire.Location = New System.Drawing.Point(15, 233)
        Me.rtfCommentaire.Name = "rtfCommentaire"
        Me.rtfCommentaire.Size = New System.Drawing.Size(485, 118)
        Me.rtfCommentaire.TabIndex = 29
        Me.rtfCommentaire.Text = ""
        '
        'PictureBox1
        '
        Me.PictureBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox1.Image = My.Resources.Resources.dmp_dalneria
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(509, 75)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 30
        Me.PictureBox1.TabStop = False
        '
        'bt_fermer
        '
        Me.bt_fermer.ForeColor = System.Drawing.Color.Black
        Me.bt_fermer.Location = New System.Drawing.Point(415, 526)
        Me.bt_fermer.Name = "bt_fermer"
        Me.bt_fermer.Size = New System.Drawing.Size(85, 28)
        Me.bt_fermer.TabIndex = 31
        Me.bt_fermer.Text = "&Fermer"
        Me.bt_fermer.UseVisualStyleBackColor = True
        '
        'CheckBox3
        '
        Me.CheckBox3.AutoSize = True
        Me.CheckBox3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CheckBox3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.CheckBox3.Location = New System.Drawing.Point(194, 131)
        Me.CheckBox3.Name = "CheckBox3"
        Me.CheckBox3.Size = New System.Drawing.Size(282, 20)
        Me.CheckBox3.TabIndex = 32
        Me.CheckBox3.Text = "Cacher aux Représentants Légaux du Patient"
        Me.CheckBox3.UseVisualStyleBackColor = True
        '
        'ConnectionSecrete
        '
        Me.ConnectionSecrete.AutoSize = True
        Me.ConnectionSecrete.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ConnectionSecrete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.ConnectionSecrete.Location = New System.Drawing.Point(14, 131)
        Me.ConnectionSecrete.Name = "ConnectionSecrete"
        Me.ConnectionSecrete.Size = New System.Drawing.Size(138, 20)
        Me.ConnectionSecrete.TabIndex = 33
        Me.ConnectionSecrete.Text = "Connection Secrète"
        Me.ConnectionSecrete.UseVisualStyleBackColor = True
        '
        'frmNouveauDocumentDmp
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(508, 566)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.ConnectionSecrete)
        Me.Controls.Add(Me.CheckBox3)
        Me.Controls.Add(Me.bt_fermer)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.rtfCommentaire)
        Me.Controls.Add(Me.lblBrisDeGlace)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbTitreDocument)
        Me.Controls.Add(Me.btEnvoyer)
        Me.Controls.Add(Me.CheckBox2)
        Me.Controls.Add(Me.CheckBox1)
        Me.Controls.Add(Me.tbCim10)
        Me.Controls.Add(Me.btCim10)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbTypeDoc)
        Me.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(96, Byte), Integer), CType(CType(137, Byte), Integer), CType(CType(200, Byte), Integer))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNouveauDocumentDmp"
        Me.Text = "Nouveau Document Dmp"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CheckBox2 As System.Windows.Forms.CheckBox
    Friend WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Friend WithEvents tbCim10 As System.Windows.Forms.TextBox
    Friend WithEvents btCim10 As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbTypeDoc As System.Windows.Forms.ComboBox
    Friend WithEvents btEnvoyer As System.Windows.Forms.Button
    Friend WithEvents tbTitreDocument As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents lblBrisDeGlace As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents rtfCommentaire As System.Windows.Forms.RichTextBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents bt_fermer As System.Windows.Forms.Button
    Friend WithEvents CheckBox3 As System.Windows.Forms.CheckBox
    Friend WithEvents ConnectionSecrete As System.Windows.Forms.CheckBox
End Class
