<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmpensebete

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents _Menu_Fichier_Imprime_0 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Fichier_Imprime_1 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Fichier_Imprime_2 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Fichier_Imprime_3 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Fichier_Imprime_4 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Fichier_Imprime_5 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Fichier_Imprime_6 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Fichier_Imprime_7 As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents _Menu_Fichier_Imprime_8 As System.Windows.Forms.ToolStripMenuItem

    Public WithEvents menu_Fichier As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_anonyme As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_edition_raz As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_barre_2 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menu_copier As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_coller As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_couper As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_select_tout As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_barre1 As System.Windows.Forms.ToolStripSeparator
    Public WithEvents menu_enregistre_disque As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents edition As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents texte As System.Windows.Forms.TextBox
    Public WithEvents Menu_Fichier_Imprime As Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmpensebete))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.menu_Fichier = New System.Windows.Forms.ToolStripMenuItem()
        Me._Menu_Fichier_Imprime_0 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Menu_Fichier_Imprime_1 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Menu_Fichier_Imprime_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Menu_Fichier_Imprime_3 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Menu_Fichier_Imprime_4 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Menu_Fichier_Imprime_5 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Menu_Fichier_Imprime_6 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Menu_Fichier_Imprime_7 = New System.Windows.Forms.ToolStripMenuItem()
        Me._Menu_Fichier_Imprime_8 = New System.Windows.Forms.ToolStripMenuItem()
        Me.edition = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_anonyme = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_edition_raz = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_barre_2 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_copier = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_coller = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_couper = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_select_tout = New System.Windows.Forms.ToolStripMenuItem()
        Me.menu_barre1 = New System.Windows.Forms.ToolStripSeparator()
        Me.menu_enregistre_disque = New System.Windows.Forms.ToolStripMenuItem()
        Me.texte = New System.Windows.Forms.TextBox()
        Me.Menu_Fichier_Imprime = New Microsoft.VisualBasic.Compatibility.VB6.ToolStripMenuItemArray(Me.components)
        Me.MainMenu1.SuspendLayout()
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        CType(Me.Menu_Fichier_Imprime, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.Text = "Mémo"
        Me.ClientSize = New System.Drawing.Size(383, 144)
        Me.Location = New System.Drawing.Point(218, 181)
        Me.ControlBox = False
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Enabled = True
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmpensebete"
        Me.menu_Fichier.Name = "menu_Fichier"
        Me.menu_Fichier.Text = "Fichier"
        Me.menu_Fichier.Checked = False
        Me.menu_Fichier.Enabled = True
        Me.menu_Fichier.Visible = True
        Me._Menu_Fichier_Imprime_0.Name = "_Menu_Fichier_Imprime_0"
        Me._Menu_Fichier_Imprime_0.Text = "Imprimer vers Imprimante par Defaut"
        Me._Menu_Fichier_Imprime_0.Checked = False
        Me._Menu_Fichier_Imprime_0.Enabled = True
        Me._Menu_Fichier_Imprime_0.Visible = True
        Me._Menu_Fichier_Imprime_1.Name = "_Menu_Fichier_Imprime_1"
        Me._Menu_Fichier_Imprime_1.Text = ""
        Me._Menu_Fichier_Imprime_1.Visible = False
        Me._Menu_Fichier_Imprime_1.Checked = False
        Me._Menu_Fichier_Imprime_1.Enabled = True
        Me._Menu_Fichier_Imprime_2.Name = "_Menu_Fichier_Imprime_2"
        Me._Menu_Fichier_Imprime_2.Text = ""
        Me._Menu_Fichier_Imprime_2.Visible = False
        Me._Menu_Fichier_Imprime_2.Checked = False
        Me._Menu_Fichier_Imprime_2.Enabled = True
        Me._Menu_Fichier_Imprime_3.Name = "_Menu_Fichier_Imprime_3"
        Me._Menu_Fichier_Imprime_3.Text = ""
        Me._Menu_Fichier_Imprime_3.Visible = False
        Me._Menu_Fichier_Imprime_3.Checked = False
        Me._Menu_Fichier_Imprime_3.Enabled = True
        Me._Menu_Fichier_Imprime_4.Name = "_Menu_Fichier_Imprime_4"
        Me._Menu_Fichier_Imprime_4.Text = ""
        Me._Menu_Fichier_Imprime_4.Visible = False
        Me._Menu_Fichier_Imprime_4.Checked = False
        Me._Menu_Fichier_Imprime_4.Enabled = True
        Me._Menu_Fichier_Imprime_5.Name = "_Menu_Fichier_Imprime_5"
        Me._Menu_Fichier_Imprime_5.Text = ""
        Me._Menu_Fichier_Imprime_5.Visible = False
        Me._Menu_Fichier_Imprime_5.Checked = False
        Me._Menu_Fichier_Imprime_5.Enabled = True
        Me._Menu_Fichier_Imprime_6.Name = "_Menu_Fichier_Imprime_6"
        Me._Menu_Fichier_Imprime_6.Text = ""
        Me._Menu_Fichier_Imprime_6.Visible = False
        Me._Menu_Fichier_Imprime_6.Checked = False
        Me._Menu_Fichier_Imprime_6.Enabled = True
        Me._Menu_Fichier_Imprime_7.Name = "_Menu_Fichier_Imprime_7"
        Me._Menu_Fichier_Imprime_7.Text = ""
        Me._Menu_Fichier_Imprime_7.Visible = False
        Me._Menu_Fichier_Imprime_7.Checked = False
        Me._Menu_Fichier_Imprime_7.Enabled = True
        Me._Menu_Fichier_Imprime_8.Name = "_Menu_Fichier_Imprime_8"
        Me._Menu_Fichier_Imprime_8.Text = ""
        Me._Menu_Fichier_Imprime_8.Visible = False
        Me._Menu_Fichier_Imprime_8.Checked = False
        Me._Menu_Fichier_Imprime_8.Enabled = True
        Me.edition.Name = "edition"
        Me.edition.Text = "Edition"
        Me.edition.Checked = False
        Me.edition.Enabled = True
        Me.edition.Visible = True
        Me.menu_anonyme.Name = "menu_anonyme"
        Me.menu_anonyme.Text = "Anonyme"
        Me.menu_anonyme.Checked = False
        Me.menu_anonyme.Enabled = True
        Me.menu_anonyme.Visible = True
        Me.menu_edition_raz.Name = "menu_edition_raz"
        Me.menu_edition_raz.Text = "R.A.Z Mémo"
        Me.menu_edition_raz.Checked = False
        Me.menu_edition_raz.Enabled = True
        Me.menu_edition_raz.Visible = True
        Me.menu_barre_2.Enabled = True
        Me.menu_barre_2.Visible = True
        Me.menu_barre_2.Name = "menu_barre_2"
        Me.menu_copier.Name = "menu_copier"
        Me.menu_copier.Text = "Copier"
        Me.menu_copier.Checked = False
        Me.menu_copier.Enabled = True
        Me.menu_copier.Visible = True
        Me.menu_coller.Name = "menu_coller"
        Me.menu_coller.Text = "Coller"
        Me.menu_coller.Checked = False
        Me.menu_coller.Enabled = True
        Me.menu_coller.Visible = True
        Me.menu_couper.Name = "menu_couper"
        Me.menu_couper.Text = "Couper"
        Me.menu_couper.Checked = False
        Me.menu_couper.Enabled = True
        Me.menu_couper.Visible = True
        Me.menu_select_tout.Name = "menu_select_tout"
        Me.menu_select_tout.Text = "Selectionner Tout"
        Me.menu_select_tout.Checked = False
        Me.menu_select_tout.Enabled = True
        Me.menu_select_tout.Visible = True
        Me.menu_barre1.Enabled = True
        Me.menu_barre1.Visible = True
        Me.menu_barre1.Name = "menu_barre1"
        Me.menu_enregistre_disque.Name = "menu_enregistre_disque"
        Me.menu_enregistre_disque.Text = "Enregistrer sur disquette"
        Me.menu_enregistre_disque.Checked = False
        Me.menu_enregistre_disque.Enabled = True
        Me.menu_enregistre_disque.Visible = True
        Me.texte.AutoSize = False
        Me.texte.Size = New System.Drawing.Size(373, 111)
        Me.texte.Location = New System.Drawing.Point(4, 28)
        Me.texte.Multiline = True
        Me.texte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.texte.TabIndex = 0
        Me.texte.AcceptsReturn = True
        Me.texte.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.texte.BackColor = System.Drawing.SystemColors.Window
        Me.texte.CausesValidation = True
        Me.texte.Enabled = True
        Me.texte.ForeColor = System.Drawing.SystemColors.WindowText
        Me.texte.HideSelection = True
        Me.texte.ReadOnly = False
        Me.texte.MaxLength = 0
        Me.texte.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.texte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.texte.TabStop = True
        Me.texte.Visible = True
        Me.texte.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.texte.Name = "texte"
        Me.Controls.Add(texte)
        Me.Menu_Fichier_Imprime.SetIndex(_Menu_Fichier_Imprime_0, CType(0, Short))
        Me.Menu_Fichier_Imprime.SetIndex(_Menu_Fichier_Imprime_1, CType(1, Short))
        Me.Menu_Fichier_Imprime.SetIndex(_Menu_Fichier_Imprime_2, CType(2, Short))
        Me.Menu_Fichier_Imprime.SetIndex(_Menu_Fichier_Imprime_3, CType(3, Short))
        Me.Menu_Fichier_Imprime.SetIndex(_Menu_Fichier_Imprime_4, CType(4, Short))
        Me.Menu_Fichier_Imprime.SetIndex(_Menu_Fichier_Imprime_5, CType(5, Short))
        Me.Menu_Fichier_Imprime.SetIndex(_Menu_Fichier_Imprime_6, CType(6, Short))
        Me.Menu_Fichier_Imprime.SetIndex(_Menu_Fichier_Imprime_7, CType(7, Short))
        Me.Menu_Fichier_Imprime.SetIndex(_Menu_Fichier_Imprime_8, CType(8, Short))
        CType(Me.Menu_Fichier_Imprime, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_Fichier, Me.edition})
        Me.menu_Fichier.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me._Menu_Fichier_Imprime_0, Me._Menu_Fichier_Imprime_1, Me._Menu_Fichier_Imprime_2, Me._Menu_Fichier_Imprime_3, Me._Menu_Fichier_Imprime_4, Me._Menu_Fichier_Imprime_5, Me._Menu_Fichier_Imprime_6, Me._Menu_Fichier_Imprime_7, Me._Menu_Fichier_Imprime_8})
        Me.edition.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menu_anonyme, Me.menu_edition_raz, Me.menu_barre_2, Me.menu_copier, Me.menu_coller, Me.menu_couper, Me.menu_select_tout, Me.menu_barre1, Me.menu_enregistre_disque})
        Me.Controls.Add(MainMenu1)
        Me.MainMenu1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
