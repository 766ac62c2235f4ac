<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmractes
#Region "Code généré par le Concepteur Windows Form "
        Inherits System.Windows.Forms.Form

        'Form remplace la méthode Dispose pour nettoyer la liste des composants.
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
            MyBase.Dispose(Disposing)
        End Sub

        'Requise par le Concepteur Windows Form
        Private components As System.ComponentModel.IContainer
        Public ToolTip1 As System.Windows.Forms.ToolTip

        'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
        'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
        'Ne la modifiez pas à l'aide de l'éditeur de code.
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmractes))
            Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
            Me.tout = New System.Windows.Forms.GroupBox()
            Me.nb_actes = New System.Windows.Forms.Label()
            Me.Tdetailacte = New System.Windows.Forms.TextBox()
            Me.TNomenName = New System.Windows.Forms.TextBox()
            Me.retour = New System.Windows.Forms.Button()
            Me.annule = New System.Windows.Forms.Button()
            Me._soptions_0 = New System.Windows.Forms.GroupBox()
            Me._soptions_2 = New System.Windows.Forms.GroupBox()
            Me.tacte = New System.Windows.Forms.TextBox()
            Me.Label3 = New System.Windows.Forms.Label()
            Me._choix_1 = New System.Windows.Forms.RadioButton()
            Me._choix_0 = New System.Windows.Forms.RadioButton()
            Me._soptions_1 = New System.Windows.Forms.GroupBox()
            Me.CMotcles = New System.Windows.Forms.ComboBox()
            Me.LCriteres = New System.Windows.Forms.ListBox()
            Me.b_addMC = New System.Windows.Forms.Button()
            Me.b_effMC = New System.Windows.Forms.Button()
            Me.Label2 = New System.Windows.Forms.Label()
            Me.Label1 = New System.Windows.Forms.Label()
            Me.Gridresults = New AxMSFlexGridLib.AxMSFlexGrid()
            Me._y_0 = New System.Windows.Forms.Label()
            Me._y_1 = New System.Windows.Forms.Label()
            Me.tout.SuspendLayout()
            Me._soptions_0.SuspendLayout()
            Me._soptions_2.SuspendLayout()
            Me._soptions_1.SuspendLayout()
            CType(Me.Gridresults, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'tout
            '
            Me.tout.BackColor = System.Drawing.SystemColors.Control
            Me.tout.Controls.Add(Me.nb_actes)
            Me.tout.Controls.Add(Me.Tdetailacte)
            Me.tout.Controls.Add(Me.TNomenName)
            Me.tout.Controls.Add(Me.retour)
            Me.tout.Controls.Add(Me.annule)
            Me.tout.Controls.Add(Me._soptions_0)
            Me.tout.Controls.Add(Me._soptions_1)
            Me.tout.Controls.Add(Me._soptions_2)
            Me.tout.Controls.Add(Me.Gridresults)
            Me.tout.Controls.Add(Me._y_0)
            Me.tout.Controls.Add(Me._y_1)
            Me.tout.ForeColor = System.Drawing.Color.Black
            Me.tout.Location = New System.Drawing.Point(1, 1)
            Me.tout.Name = "tout"
            Me.tout.Padding = New System.Windows.Forms.Padding(0)
            Me.tout.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.tout.Size = New System.Drawing.Size(780, 534)
            Me.tout.TabIndex = 1
            Me.tout.TabStop = False
            Me.tout.Text = " "
            '
            'nb_actes
            '
            Me.nb_actes.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
            Me.nb_actes.Location = New System.Drawing.Point(329, 504)
            Me.nb_actes.Name = "nb_actes"
            Me.nb_actes.Size = New System.Drawing.Size(35, 15)
            Me.nb_actes.TabIndex = 22
            Me.nb_actes.Text = "999"
            Me.nb_actes.TextAlign = System.Drawing.ContentAlignment.MiddleRight
            '
            'Tdetailacte
            '
            Me.Tdetailacte.AcceptsReturn = True
            Me.Tdetailacte.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
            Me.Tdetailacte.Cursor = System.Windows.Forms.Cursors.IBeam
            Me.Tdetailacte.ForeColor = System.Drawing.Color.Black
            Me.Tdetailacte.Location = New System.Drawing.Point(8, 472)
            Me.Tdetailacte.MaxLength = 0
            Me.Tdetailacte.Multiline = True
            Me.Tdetailacte.Name = "Tdetailacte"
            Me.Tdetailacte.ReadOnly = True
            Me.Tdetailacte.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Tdetailacte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
            Me.Tdetailacte.Size = New System.Drawing.Size(759, 23)
            Me.Tdetailacte.TabIndex = 21
            '
            'TNomenName
            '
            Me.TNomenName.AcceptsReturn = True
            Me.TNomenName.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
            Me.TNomenName.Cursor = System.Windows.Forms.Cursors.IBeam
            Me.TNomenName.ForeColor = System.Drawing.Color.Black
            Me.TNomenName.Location = New System.Drawing.Point(214, 104)
            Me.TNomenName.MaxLength = 50
            Me.TNomenName.Name = "TNomenName"
            Me.TNomenName.ReadOnly = True
            Me.TNomenName.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.TNomenName.ScrollBars = System.Windows.Forms.ScrollBars.Both
            Me.TNomenName.Size = New System.Drawing.Size(553, 20)
            Me.TNomenName.TabIndex = 18
            Me.TNomenName.WordWrap = False
            '
            'retour
            '
            Me.retour.BackColor = System.Drawing.SystemColors.Control
            Me.retour.Cursor = System.Windows.Forms.Cursors.Default
            Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
            Me.retour.Location = New System.Drawing.Point(592, 500)
            Me.retour.Name = "retour"
            Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.retour.Size = New System.Drawing.Size(113, 28)
            Me.retour.TabIndex = 2
            Me.retour.Text = "Retour"
            Me.retour.UseVisualStyleBackColor = False
            '
            'annule
            '
            Me.annule.BackColor = System.Drawing.SystemColors.Control
            Me.annule.Cursor = System.Windows.Forms.Cursors.Default
            Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
            Me.annule.Location = New System.Drawing.Point(80, 500)
            Me.annule.Name = "annule"
            Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.annule.Size = New System.Drawing.Size(113, 28)
            Me.annule.TabIndex = 3
            Me.annule.Text = "Annuler"
            Me.annule.UseVisualStyleBackColor = False
            '
            '_soptions_0
            '
            Me._soptions_0.BackColor = System.Drawing.SystemColors.Control
            Me._soptions_0.Controls.Add(Me._choix_1)
            Me._soptions_0.Controls.Add(Me._choix_0)
            Me._soptions_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me._soptions_0.Location = New System.Drawing.Point(8, 8)
            Me._soptions_0.Name = "_soptions_0"
            Me._soptions_0.Padding = New System.Windows.Forms.Padding(0)
            Me._soptions_0.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._soptions_0.Size = New System.Drawing.Size(155, 89)
            Me._soptions_0.TabIndex = 4
            Me._soptions_0.TabStop = False
            Me._soptions_0.Text = "Type de recherche"
            '
            '_soptions_2
            '
            Me._soptions_2.BackColor = System.Drawing.SystemColors.Control
            Me._soptions_2.Controls.Add(Me.tacte)
            Me._soptions_2.Controls.Add(Me.Label3)
            Me._soptions_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me._soptions_2.Location = New System.Drawing.Point(98, 8)
            Me._soptions_2.Name = "_soptions_2"
            Me._soptions_2.Padding = New System.Windows.Forms.Padding(0)
            Me._soptions_2.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._soptions_2.Size = New System.Drawing.Size(245, 89)
            Me._soptions_2.TabIndex = 13
            Me._soptions_2.TabStop = False
            Me._soptions_2.Text = "Recherche par code acte"
            Me._soptions_2.Visible = False
            '
            'tacte
            '
            Me.tacte.AcceptsReturn = True
            Me.tacte.BackColor = System.Drawing.SystemColors.Window
            Me.tacte.Cursor = System.Windows.Forms.Cursors.IBeam
            Me.tacte.ForeColor = System.Drawing.Color.Blue
            Me.tacte.Location = New System.Drawing.Point(48, 40)
            Me.tacte.MaxLength = 7
            Me.tacte.Name = "tacte"
            Me.tacte.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.tacte.ScrollBars = System.Windows.Forms.ScrollBars.Both
            Me.tacte.Size = New System.Drawing.Size(127, 20)
            Me.tacte.TabIndex = 15
            Me.tacte.WordWrap = False
            '
            'Label3
            '
            Me.Label3.BackColor = System.Drawing.Color.Transparent
            Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label3.ForeColor = System.Drawing.SystemColors.WindowText
            Me.Label3.Location = New System.Drawing.Point(80, 24)
            Me.Label3.Name = "Label3"
            Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label3.Size = New System.Drawing.Size(56, 13)
            Me.Label3.TabIndex = 14
            Me.Label3.Text = "Code acte"
            '
            '_choix_1
            '
            Me._choix_1.BackColor = System.Drawing.SystemColors.Control
            Me._choix_1.Checked = True
            Me._choix_1.Cursor = System.Windows.Forms.Cursors.Default
            Me._choix_1.ForeColor = System.Drawing.Color.Black
            Me._choix_1.Location = New System.Drawing.Point(3, 48)
            Me._choix_1.Name = "_choix_1"
            Me._choix_1.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._choix_1.Size = New System.Drawing.Size(149, 18)
            Me._choix_1.TabIndex = 5
            Me._choix_1.TabStop = True
            Me._choix_1.Text = "à partir de mot(s) clé(s)"
            Me._choix_1.UseVisualStyleBackColor = False
            '
            '_choix_0
            '
            Me._choix_0.BackColor = System.Drawing.SystemColors.Control
            Me._choix_0.Cursor = System.Windows.Forms.Cursors.Default
            Me._choix_0.ForeColor = System.Drawing.Color.Black
            Me._choix_0.Location = New System.Drawing.Point(3, 24)
            Me._choix_0.Name = "_choix_0"
            Me._choix_0.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._choix_0.Size = New System.Drawing.Size(129, 18)
            Me._choix_0.TabIndex = 6
            Me._choix_0.TabStop = True
            Me._choix_0.Text = "à partir du code acte"
            Me._choix_0.UseVisualStyleBackColor = False
            '
            '_soptions_1
            '
            Me._soptions_1.BackColor = System.Drawing.SystemColors.Control
            Me._soptions_1.Controls.Add(Me.CMotcles)
            Me._soptions_1.Controls.Add(Me.LCriteres)
            Me._soptions_1.Controls.Add(Me.b_addMC)
            Me._soptions_1.Controls.Add(Me.b_effMC)
            Me._soptions_1.Controls.Add(Me.Label2)
            Me._soptions_1.Controls.Add(Me.Label1)
            Me._soptions_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
            Me._soptions_1.Location = New System.Drawing.Point(168, 8)
            Me._soptions_1.Name = "_soptions_1"
            Me._soptions_1.Padding = New System.Windows.Forms.Padding(0)
            Me._soptions_1.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._soptions_1.Size = New System.Drawing.Size(603, 89)
            Me._soptions_1.TabIndex = 7
            Me._soptions_1.TabStop = False
            Me._soptions_1.Text = "Recherche par mot(s) clé(s)"
            '
            'CMotcles
            '
            Me.CMotcles.BackColor = System.Drawing.SystemColors.Window
            Me.CMotcles.Cursor = System.Windows.Forms.Cursors.Default
            Me.CMotcles.ForeColor = System.Drawing.SystemColors.WindowText
            Me.CMotcles.Location = New System.Drawing.Point(8, 32)
            Me.CMotcles.Name = "CMotcles"
            Me.CMotcles.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.CMotcles.Size = New System.Drawing.Size(209, 21)
            Me.CMotcles.TabIndex = 0
            '
            'LCriteres
            '
            Me.LCriteres.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
            Me.LCriteres.Cursor = System.Windows.Forms.Cursors.Default
            Me.LCriteres.ForeColor = System.Drawing.SystemColors.WindowText
            Me.LCriteres.Location = New System.Drawing.Point(360, 24)
            Me.LCriteres.Name = "LCriteres"
            Me.LCriteres.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.LCriteres.Size = New System.Drawing.Size(209, 43)
            Me.LCriteres.TabIndex = 8
            '
            'b_addMC
            '
            Me.b_addMC.BackColor = System.Drawing.SystemColors.Control
            Me.b_addMC.Cursor = System.Windows.Forms.Cursors.Default
            Me.b_addMC.ForeColor = System.Drawing.SystemColors.ControlText
            Me.b_addMC.Location = New System.Drawing.Point(223, 16)
            Me.b_addMC.Name = "b_addMC"
            Me.b_addMC.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.b_addMC.Size = New System.Drawing.Size(110, 20)
            Me.b_addMC.TabIndex = 11
            Me.b_addMC.Tag = "0"
            Me.b_addMC.Text = ">> Ajouter  >>"
            Me.b_addMC.UseVisualStyleBackColor = False
            '
            'b_effMC
            '
            Me.b_effMC.BackColor = System.Drawing.SystemColors.Control
            Me.b_effMC.Cursor = System.Windows.Forms.Cursors.Default
            Me.b_effMC.ForeColor = System.Drawing.SystemColors.ControlText
            Me.b_effMC.Location = New System.Drawing.Point(223, 48)
            Me.b_effMC.Name = "b_effMC"
            Me.b_effMC.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.b_effMC.Size = New System.Drawing.Size(110, 20)
            Me.b_effMC.TabIndex = 12
            Me.b_effMC.Tag = "0"
            Me.b_effMC.Text = "<< Effacer  <<"
            Me.b_effMC.UseVisualStyleBackColor = False
            '
            'Label2
            '
            Me.Label2.BackColor = System.Drawing.Color.Transparent
            Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label2.ForeColor = System.Drawing.SystemColors.WindowText
            Me.Label2.Location = New System.Drawing.Point(56, 16)
            Me.Label2.Name = "Label2"
            Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label2.Size = New System.Drawing.Size(112, 13)
            Me.Label2.TabIndex = 10
            Me.Label2.Text = "Mots clés disponibles"
            '
            'Label1
            '
            Me.Label1.BackColor = System.Drawing.Color.Transparent
            Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
            Me.Label1.ForeColor = System.Drawing.SystemColors.WindowText
            Me.Label1.Location = New System.Drawing.Point(368, 8)
            Me.Label1.Name = "Label1"
            Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.Label1.Size = New System.Drawing.Size(231, 21)
            Me.Label1.TabIndex = 9
            Me.Label1.Text = "Mot(s) clé(s) choisi(s) pour la recherche"
            '
            'Gridresults
            '
            Me.Gridresults.Location = New System.Drawing.Point(8, 128)
            Me.Gridresults.Name = "Gridresults"
            Me.Gridresults.OcxState = CType(resources.GetObject("Gridresults.OcxState"), System.Windows.Forms.AxHost.State)
            Me.Gridresults.Cols = 3
            Me.Gridresults.Size = New System.Drawing.Size(763, 345)
            Me.Gridresults.TabIndex = 19
            '
            '_y_0
            '
            Me._y_0.AutoSize = True
            Me._y_0.BackColor = System.Drawing.Color.Transparent
            Me._y_0.Cursor = System.Windows.Forms.Cursors.Default
            Me._y_0.ForeColor = System.Drawing.SystemColors.WindowText
            Me._y_0.Location = New System.Drawing.Point(11, 107)
            Me._y_0.Name = "_y_0"
            Me._y_0.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._y_0.Size = New System.Drawing.Size(128, 13)
            Me._y_0.TabIndex = 20
            Me._y_0.Text = "Nom de la nomenclature :"
            '
            '_y_1
            '
            Me._y_1.AutoSize = True
            Me._y_1.BackColor = System.Drawing.Color.Transparent
            Me._y_1.Cursor = System.Windows.Forms.Cursors.Default
            Me._y_1.ForeColor = System.Drawing.SystemColors.WindowText
            Me._y_1.Location = New System.Drawing.Point(378, 506)
            Me._y_1.Name = "_y_1"
            Me._y_1.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me._y_1.Size = New System.Drawing.Size(107, 13)
            Me._y_1.TabIndex = 17
            Me._y_1.Text = "acte(s) sélectionné(s)"
            '
            'frmractes
            '
            Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
            Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
            Me.ClientSize = New System.Drawing.Size(781, 535)
            Me.ControlBox = False
            Me.Controls.Add(Me.tout)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
            Me.Location = New System.Drawing.Point(3, 22)
            Me.MaximizeBox = False
            Me.MinimizeBox = False
            Me.Name = "frmractes"
            Me.RightToLeft = System.Windows.Forms.RightToLeft.No
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = "Module de recherche d'acte(s) CCAM"
            Me.tout.ResumeLayout(False)
            Me.tout.PerformLayout()
            Me._soptions_0.ResumeLayout(False)
            Me._soptions_2.ResumeLayout(False)
            Me._soptions_2.PerformLayout()
            Me._soptions_1.ResumeLayout(False)
            CType(Me.Gridresults, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

    End Sub
    Public WithEvents Tdetailacte As TextBox
    Public WithEvents TNomenName As TextBox
    Public WithEvents tacte As TextBox
    Public WithEvents Label3 As Label
    Public WithEvents _soptions_2 As GroupBox
    Public WithEvents retour As Button
    Public WithEvents annule As Button
    Public WithEvents _choix_1 As RadioButton
    Public WithEvents _choix_0 As RadioButton
    Public WithEvents _soptions_0 As GroupBox
    Public WithEvents CMotcles As ComboBox
    Public WithEvents LCriteres As ListBox
    Public WithEvents b_addMC As Button
    Public WithEvents b_effMC As Button
    Public WithEvents Label2 As Label
    Public WithEvents Label1 As Label
    Public WithEvents _soptions_1 As GroupBox
    Public WithEvents Gridresults As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents _y_0 As Label
    Public WithEvents _y_1 As Label
    Public WithEvents tout As GroupBox
#End Region
    Friend WithEvents nb_actes As Label
End Class
