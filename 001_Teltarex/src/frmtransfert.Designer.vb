<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmtransfert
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

    Public WithEvents TextePreview As System.Windows.Forms.RichTextBox
    Public WithEvents _docu_file_1 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents _docu_file_0 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents ImagePreview As System.Windows.Forms.PictureBox
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _x_2 As System.Windows.Forms.GroupBox
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents tnom As System.Windows.Forms.TextBox
    Public WithEvents lnom As System.Windows.Forms.ListBox
    Public WithEvents _xx_0 As System.Windows.Forms.Label
    Public WithEvents _x_0 As System.Windows.Forms.GroupBox
    Public WithEvents docu_nom As System.Windows.Forms.TextBox
    Public WithEvents patient_nom As System.Windows.Forms.TextBox
    Public WithEvents _xx_1 As System.Windows.Forms.Label
    Public WithEvents _x_1 As System.Windows.Forms.GroupBox
    Public WithEvents transfert As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents ajoute As System.Windows.Forms.Button
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.GroupBox
    Public WithEvents docu_file As Microsoft.VisualBasic.Compatibility.VB6.FileListBoxArray
    Public WithEvents x As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents xx As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public ToolTip1 As System.Windows.Forms.ToolTip

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tout = New System.Windows.Forms.GroupBox
        Me._x_2 = New System.Windows.Forms.GroupBox
        Me.olepreview = New System.Windows.Forms.WebBrowser
        Me.TextePreview = New System.Windows.Forms.RichTextBox
        Me._docu_file_1 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me._docu_file_0 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.ImagePreview = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.t_aide = New System.Windows.Forms.PictureBox
        Me._x_0 = New System.Windows.Forms.GroupBox
        Me.btEditeur = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.tnom = New System.Windows.Forms.TextBox
        Me.lnom = New System.Windows.Forms.ListBox
        Me._xx_0 = New System.Windows.Forms.Label
        Me._x_1 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.docu_nom = New System.Windows.Forms.TextBox
        Me.patient_nom = New System.Windows.Forms.TextBox
        Me._xx_1 = New System.Windows.Forms.Label
        Me.transfert = New System.Windows.Forms.Button
        Me.retour = New System.Windows.Forms.Button
        Me.imprime = New System.Windows.Forms.Button
        Me.annule = New System.Windows.Forms.Button
        Me.ajoute = New System.Windows.Forms.Button
        Me.efface = New System.Windows.Forms.Button
        Me.docu_file = New Microsoft.VisualBasic.Compatibility.VB6.FileListBoxArray(Me.components)
        Me.x = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.xx = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.tout.SuspendLayout()
        Me._x_2.SuspendLayout()
        CType(Me.ImagePreview, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._x_0.SuspendLayout()
        Me._x_1.SuspendLayout()
        CType(Me.docu_file, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.x, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.xx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me._x_2)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me._x_0)
        Me.tout.Controls.Add(Me._x_1)
        Me.tout.Controls.Add(Me.transfert)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.imprime)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.ForeColor = System.Drawing.Color.Black
        Me.tout.Location = New System.Drawing.Point(15, 8)
        Me.tout.Name = "tout"
        Me.tout.Padding = New System.Windows.Forms.Padding(0)
        Me.tout.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tout.Size = New System.Drawing.Size(767, 480)
        Me.tout.TabIndex = 11
        Me.tout.TabStop = False
        Me.tout.Text = " "
        Me.tout.Visible = False
        '
        '_x_2
        '
        Me._x_2.BackColor = System.Drawing.SystemColors.Control
        Me._x_2.Controls.Add(Me.olepreview)
        Me._x_2.Controls.Add(Me.TextePreview)
        Me._x_2.Controls.Add(Me._docu_file_1)
        Me._x_2.Controls.Add(Me._docu_file_0)
        Me._x_2.Controls.Add(Me.ImagePreview)
        Me._x_2.Controls.Add(Me.Label2)
        Me._x_2.Controls.Add(Me.Label1)
        Me._x_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.x.SetIndex(Me._x_2, CType(2, Short))
        Me._x_2.Location = New System.Drawing.Point(9, 55)
        Me._x_2.Name = "_x_2"
        Me._x_2.Padding = New System.Windows.Forms.Padding(0)
        Me._x_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_2.Size = New System.Drawing.Size(750, 219)
        Me._x_2.TabIndex = 14
        Me._x_2.TabStop = False
        '
        'olepreview
        '
        Me.olepreview.Location = New System.Drawing.Point(364, 14)
        Me.olepreview.MinimumSize = New System.Drawing.Size(20, 20)
        Me.olepreview.Name = "olepreview"
        Me.olepreview.Size = New System.Drawing.Size(383, 200)
        Me.olepreview.TabIndex = 24
        '
        'TextePreview
        '
        Me.TextePreview.Location = New System.Drawing.Point(407, 8)
        Me.TextePreview.Name = "TextePreview"
        Me.TextePreview.Size = New System.Drawing.Size(251, 205)
        Me.TextePreview.TabIndex = 22
        Me.TextePreview.Text = "RichTextBox1"
        '
        '_docu_file_1
        '
        Me._docu_file_1.BackColor = System.Drawing.SystemColors.Window
        Me._docu_file_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._docu_file_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._docu_file_1.FormattingEnabled = True
        Me.docu_file.SetIndex(Me._docu_file_1, CType(1, Short))
        Me._docu_file_1.Location = New System.Drawing.Point(9, 127)
        Me._docu_file_1.Name = "_docu_file_1"
        Me._docu_file_1.Pattern = "*.*"
        Me._docu_file_1.Size = New System.Drawing.Size(345, 82)
        Me._docu_file_1.TabIndex = 18
        '
        '_docu_file_0
        '
        Me._docu_file_0.BackColor = System.Drawing.SystemColors.Window
        Me._docu_file_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._docu_file_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._docu_file_0.FormattingEnabled = True
        Me.docu_file.SetIndex(Me._docu_file_0, CType(0, Short))
        Me._docu_file_0.Location = New System.Drawing.Point(9, 25)
        Me._docu_file_0.Name = "_docu_file_0"
        Me._docu_file_0.Pattern = "*.*"
        Me._docu_file_0.Size = New System.Drawing.Size(345, 82)
        Me._docu_file_0.TabIndex = 2
        '
        'ImagePreview
        '
        Me.ImagePreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImagePreview.Location = New System.Drawing.Point(289, 12)
        Me.ImagePreview.Name = "ImagePreview"
        Me.ImagePreview.Size = New System.Drawing.Size(188, 198)
        Me.ImagePreview.TabIndex = 23
        Me.ImagePreview.TabStop = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(11, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(215, 13)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "Documents en attente dans la boite à lettres"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(12, 114)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(209, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Documents en attente dans la bibliothèque"
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(14, 4)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 12
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        '_x_0
        '
        Me._x_0.BackColor = System.Drawing.SystemColors.Control
        Me._x_0.Controls.Add(Me.btEditeur)
        Me._x_0.Controls.Add(Me.Label3)
        Me._x_0.Controls.Add(Me.tnom)
        Me._x_0.Controls.Add(Me.lnom)
        Me._x_0.Controls.Add(Me._xx_0)
        Me._x_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.x.SetIndex(Me._x_0, CType(0, Short))
        Me._x_0.Location = New System.Drawing.Point(8, 272)
        Me._x_0.Name = "_x_0"
        Me._x_0.Padding = New System.Windows.Forms.Padding(0)
        Me._x_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_0.Size = New System.Drawing.Size(750, 167)
        Me._x_0.TabIndex = 13
        Me._x_0.TabStop = False
        '
        'btEditeur
        '
        Me.btEditeur.BackColor = System.Drawing.SystemColors.Control
        Me.btEditeur.Cursor = System.Windows.Forms.Cursors.Default
        Me.btEditeur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btEditeur.Image = My.Resources.Resources.loupe2
        Me.btEditeur.Location = New System.Drawing.Point(705, 13)
        Me.btEditeur.Name = "btEditeur"
        Me.btEditeur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btEditeur.Size = New System.Drawing.Size(42, 28)
        Me.btEditeur.TabIndex = 17
        Me.btEditeur.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(167, 13)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "Recherche du patient destinataire"
        '
        'tnom
        '
        Me.tnom.AcceptsReturn = True
        Me.tnom.BackColor = System.Drawing.SystemColors.Window
        Me.tnom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tnom.ForeColor = System.Drawing.Color.Black
        Me.tnom.Location = New System.Drawing.Point(53, 21)
        Me.tnom.MaxLength = 0
        Me.tnom.Name = "tnom"
        Me.tnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tnom.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.tnom.Size = New System.Drawing.Size(345, 20)
        Me.tnom.TabIndex = 3
        Me.tnom.WordWrap = False
        '
        'lnom
        '
        Me.lnom.BackColor = System.Drawing.Color.White
        Me.lnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lnom.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lnom.ItemHeight = 14
        Me.lnom.Location = New System.Drawing.Point(10, 51)
        Me.lnom.Name = "lnom"
        Me.lnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lnom.Size = New System.Drawing.Size(721, 88)
        Me.lnom.Sorted = True
        Me.lnom.TabIndex = 4
        '
        '_xx_0
        '
        Me._xx_0.AutoSize = True
        Me._xx_0.BackColor = System.Drawing.SystemColors.Control
        Me._xx_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._xx_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.xx.SetIndex(Me._xx_0, CType(0, Short))
        Me._xx_0.Location = New System.Drawing.Point(16, 24)
        Me._xx_0.Name = "_xx_0"
        Me._xx_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._xx_0.Size = New System.Drawing.Size(35, 13)
        Me._xx_0.TabIndex = 15
        Me._xx_0.Text = "Nom :"
        '
        '_x_1
        '
        Me._x_1.BackColor = System.Drawing.SystemColors.Control
        Me._x_1.Controls.Add(Me.Label4)
        Me._x_1.Controls.Add(Me.docu_nom)
        Me._x_1.Controls.Add(Me.patient_nom)
        Me._x_1.Controls.Add(Me._xx_1)
        Me._x_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.x.SetIndex(Me._x_1, CType(1, Short))
        Me._x_1.Location = New System.Drawing.Point(9, 4)
        Me._x_1.Name = "_x_1"
        Me._x_1.Padding = New System.Windows.Forms.Padding(0)
        Me._x_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._x_1.Size = New System.Drawing.Size(750, 49)
        Me._x_1.TabIndex = 16
        Me._x_1.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(11, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(172, 13)
        Me.Label4.TabIndex = 18
        Me.Label4.Text = "Transfert dans le dossier du patient"
        '
        'docu_nom
        '
        Me.docu_nom.AcceptsReturn = True
        Me.docu_nom.BackColor = System.Drawing.SystemColors.Window
        Me.docu_nom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.docu_nom.ForeColor = System.Drawing.Color.Blue
        Me.docu_nom.Location = New System.Drawing.Point(12, 16)
        Me.docu_nom.MaxLength = 0
        Me.docu_nom.Name = "docu_nom"
        Me.docu_nom.ReadOnly = True
        Me.docu_nom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.docu_nom.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.docu_nom.Size = New System.Drawing.Size(295, 20)
        Me.docu_nom.TabIndex = 0
        Me.docu_nom.WordWrap = False
        '
        'patient_nom
        '
        Me.patient_nom.AcceptsReturn = True
        Me.patient_nom.BackColor = System.Drawing.SystemColors.Window
        Me.patient_nom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.patient_nom.ForeColor = System.Drawing.Color.Blue
        Me.patient_nom.Location = New System.Drawing.Point(360, 16)
        Me.patient_nom.MaxLength = 0
        Me.patient_nom.Name = "patient_nom"
        Me.patient_nom.ReadOnly = True
        Me.patient_nom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.patient_nom.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.patient_nom.Size = New System.Drawing.Size(373, 20)
        Me.patient_nom.TabIndex = 1
        Me.patient_nom.WordWrap = False
        '
        '_xx_1
        '
        Me._xx_1.AutoSize = True
        Me._xx_1.BackColor = System.Drawing.SystemColors.Control
        Me._xx_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._xx_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.xx.SetIndex(Me._xx_1, CType(1, Short))
        Me._xx_1.Location = New System.Drawing.Point(318, 14)
        Me._xx_1.Name = "_xx_1"
        Me._xx_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._xx_1.Size = New System.Drawing.Size(19, 13)
        Me._xx_1.TabIndex = 17
        Me._xx_1.Text = "=>"
        '
        'transfert
        '
        Me.transfert.BackColor = System.Drawing.SystemColors.Control
        Me.transfert.Cursor = System.Windows.Forms.Cursors.Default
        Me.transfert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.transfert.Location = New System.Drawing.Point(263, 444)
        Me.transfert.Name = "transfert"
        Me.transfert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.transfert.Size = New System.Drawing.Size(113, 28)
        Me.transfert.TabIndex = 7
        Me.transfert.Text = "Transferer"
        Me.transfert.UseVisualStyleBackColor = False
        '
        'retour
        '
        Me.retour.BackColor = System.Drawing.SystemColors.Control
        Me.retour.Cursor = System.Windows.Forms.Cursors.Default
        Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.retour.Location = New System.Drawing.Point(643, 444)
        Me.retour.Name = "retour"
        Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 10
        Me.retour.Text = "Retour"
        Me.retour.UseVisualStyleBackColor = False
        '
        'imprime
        '
        Me.imprime.BackColor = System.Drawing.SystemColors.Control
        Me.imprime.Cursor = System.Windows.Forms.Cursors.Default
        Me.imprime.Enabled = False
        Me.imprime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.imprime.Location = New System.Drawing.Point(517, 444)
        Me.imprime.Name = "imprime"
        Me.imprime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.imprime.Size = New System.Drawing.Size(113, 28)
        Me.imprime.TabIndex = 9
        Me.imprime.UseVisualStyleBackColor = False
        '
        'annule
        '
        Me.annule.BackColor = System.Drawing.SystemColors.Control
        Me.annule.Cursor = System.Windows.Forms.Cursors.Default
        Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annule.Location = New System.Drawing.Point(10, 444)
        Me.annule.Name = "annule"
        Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 5
        Me.annule.Text = "Annuler"
        Me.annule.UseVisualStyleBackColor = False
        '
        'ajoute
        '
        Me.ajoute.BackColor = System.Drawing.SystemColors.Control
        Me.ajoute.Cursor = System.Windows.Forms.Cursors.Default
        Me.ajoute.Enabled = False
        Me.ajoute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ajoute.Location = New System.Drawing.Point(137, 444)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ajoute.Size = New System.Drawing.Size(113, 28)
        Me.ajoute.TabIndex = 6
        Me.ajoute.UseVisualStyleBackColor = False
        '
        'efface
        '
        Me.efface.BackColor = System.Drawing.SystemColors.Control
        Me.efface.Cursor = System.Windows.Forms.Cursors.Default
        Me.efface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.efface.Location = New System.Drawing.Point(390, 444)
        Me.efface.Name = "efface"
        Me.efface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.efface.Size = New System.Drawing.Size(113, 28)
        Me.efface.TabIndex = 8
        Me.efface.Text = "Effacer"
        Me.efface.UseVisualStyleBackColor = False
        '
        'frmtransfert
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(791, 573)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-13, 79)
        Me.Name = "frmtransfert"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Boite à lettres      "
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        Me._x_2.ResumeLayout(False)
        Me._x_2.PerformLayout()
        CType(Me.ImagePreview, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._x_0.ResumeLayout(False)
        Me._x_0.PerformLayout()
        Me._x_1.ResumeLayout(False)
        Me._x_1.PerformLayout()
        CType(Me.docu_file, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.x, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.xx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents olepreview As System.Windows.Forms.WebBrowser
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents btEditeur As System.Windows.Forms.Button
End Class
