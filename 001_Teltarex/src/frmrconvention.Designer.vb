<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmrconvention
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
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
	Public WithEvents tmessage As System.Windows.Forms.TextBox
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents lmessage As System.Windows.Forms.GroupBox
	Public WithEvents gridconv As AxMSFlexGridLib.AxMSFlexGrid
	Public WithEvents BRetour As System.Windows.Forms.Button
	Public WithEvents annule As System.Windows.Forms.Button
	Public WithEvents efface As System.Windows.Forms.Button
	Public WithEvents ajoute As System.Windows.Forms.Button
	Public WithEvents modifie As System.Windows.Forms.Button
	Public WithEvents bVidage As System.Windows.Forms.Button
	Public WithEvents FrConvReg As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmrconvention))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.FrConvReg = New System.Windows.Forms.GroupBox()
        Me.ChargerFichier = New System.Windows.Forms.Button()
        Me.lmessage = New System.Windows.Forms.GroupBox()
        Me.tmessage = New System.Windows.Forms.TextBox()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.gridconv = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.BRetour = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.efface = New System.Windows.Forms.Button()
        Me.ajoute = New System.Windows.Forms.Button()
        Me.modifie = New System.Windows.Forms.Button()
        Me.bVidage = New System.Windows.Forms.Button()
        Me.FrConvReg.SuspendLayout()
        Me.lmessage.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridconv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'FrConvReg
        '
        Me.FrConvReg.BackColor = System.Drawing.SystemColors.Control
        Me.FrConvReg.Controls.Add(Me.ChargerFichier)
        Me.FrConvReg.Controls.Add(Me.lmessage)
        Me.FrConvReg.Controls.Add(Me.gridconv)
        Me.FrConvReg.Controls.Add(Me.BRetour)
        Me.FrConvReg.Controls.Add(Me.annule)
        Me.FrConvReg.Controls.Add(Me.efface)
        Me.FrConvReg.Controls.Add(Me.ajoute)
        Me.FrConvReg.Controls.Add(Me.modifie)
        Me.FrConvReg.Controls.Add(Me.bVidage)
        Me.FrConvReg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FrConvReg.Location = New System.Drawing.Point(0, 8)
        Me.FrConvReg.Name = "FrConvReg"
        Me.FrConvReg.Padding = New System.Windows.Forms.Padding(0)
        Me.FrConvReg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrConvReg.Size = New System.Drawing.Size(777, 521)
        Me.FrConvReg.TabIndex = 0
        Me.FrConvReg.TabStop = False
        Me.FrConvReg.Text = "Sélection d'une convention AMC"
        '
        'ChargerFichier
        '
        Me.ChargerFichier.BackColor = System.Drawing.SystemColors.Control
        Me.ChargerFichier.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChargerFichier.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ChargerFichier.Location = New System.Drawing.Point(680, 301)
        Me.ChargerFichier.Name = "ChargerFichier"
        Me.ChargerFichier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChargerFichier.Size = New System.Drawing.Size(85, 58)
        Me.ChargerFichier.TabIndex = 10
        Me.ChargerFichier.Text = "Charger Fichier"
        Me.ChargerFichier.UseVisualStyleBackColor = False
        '
        'lmessage
        '
        Me.lmessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lmessage.Controls.Add(Me.tmessage)
        Me.lmessage.Controls.Add(Me.Image1)
        Me.lmessage.ForeColor = System.Drawing.Color.Red
        Me.lmessage.Location = New System.Drawing.Point(104, 208)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Padding = New System.Windows.Forms.Padding(0)
        Me.lmessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lmessage.Size = New System.Drawing.Size(563, 71)
        Me.lmessage.TabIndex = 2
        Me.lmessage.TabStop = False
        Me.lmessage.Visible = False
        '
        'tmessage
        '
        Me.tmessage.AcceptsReturn = True
        Me.tmessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tmessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tmessage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tmessage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tmessage.Location = New System.Drawing.Point(67, 26)
        Me.tmessage.MaxLength = 0
        Me.tmessage.Name = "tmessage"
        Me.tmessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tmessage.Size = New System.Drawing.Size(486, 13)
        Me.tmessage.TabIndex = 3
        Me.tmessage.Text = "Text1"
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(24, 16)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.TabIndex = 4
        Me.Image1.TabStop = False
        '
        'gridconv
        '
        Me.gridconv.Location = New System.Drawing.Point(8, 32)
        Me.gridconv.Name = "gridconv"
        Me.gridconv.OcxState = CType(resources.GetObject("gridconv.OcxState"), System.Windows.Forms.AxHost.State)
        Me.gridconv.Size = New System.Drawing.Size(665, 481)
        Me.gridconv.TabIndex = 1
        '
        'BRetour
        '
        Me.BRetour.BackColor = System.Drawing.SystemColors.Control
        Me.BRetour.Cursor = System.Windows.Forms.Cursors.Default
        Me.BRetour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BRetour.Location = New System.Drawing.Point(680, 32)
        Me.BRetour.Name = "BRetour"
        Me.BRetour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BRetour.Size = New System.Drawing.Size(85, 24)
        Me.BRetour.TabIndex = 4
        Me.BRetour.Text = "OK"
        Me.BRetour.UseVisualStyleBackColor = False
        '
        'annule
        '
        Me.annule.BackColor = System.Drawing.SystemColors.Control
        Me.annule.Cursor = System.Windows.Forms.Cursors.Default
        Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annule.Location = New System.Drawing.Point(680, 64)
        Me.annule.Name = "annule"
        Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annule.Size = New System.Drawing.Size(85, 24)
        Me.annule.TabIndex = 5
        Me.annule.Text = "Annuler"
        Me.annule.UseVisualStyleBackColor = False
        '
        'efface
        '
        Me.efface.BackColor = System.Drawing.SystemColors.Control
        Me.efface.Cursor = System.Windows.Forms.Cursors.Default
        Me.efface.ForeColor = System.Drawing.SystemColors.ControlText
        Me.efface.Location = New System.Drawing.Point(680, 184)
        Me.efface.Name = "efface"
        Me.efface.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.efface.Size = New System.Drawing.Size(85, 24)
        Me.efface.TabIndex = 6
        Me.efface.Text = "Effacer"
        Me.efface.UseVisualStyleBackColor = False
        '
        'ajoute
        '
        Me.ajoute.BackColor = System.Drawing.SystemColors.Control
        Me.ajoute.Cursor = System.Windows.Forms.Cursors.Default
        Me.ajoute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ajoute.Location = New System.Drawing.Point(680, 120)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ajoute.Size = New System.Drawing.Size(85, 24)
        Me.ajoute.TabIndex = 7
        Me.ajoute.Text = "Ajouter"
        Me.ajoute.UseVisualStyleBackColor = False
        '
        'modifie
        '
        Me.modifie.BackColor = System.Drawing.SystemColors.Control
        Me.modifie.Cursor = System.Windows.Forms.Cursors.Default
        Me.modifie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.modifie.Location = New System.Drawing.Point(680, 152)
        Me.modifie.Name = "modifie"
        Me.modifie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.modifie.Size = New System.Drawing.Size(85, 24)
        Me.modifie.TabIndex = 8
        Me.modifie.Text = "Modifier"
        Me.modifie.UseVisualStyleBackColor = False
        '
        'bVidage
        '
        Me.bVidage.BackColor = System.Drawing.SystemColors.Control
        Me.bVidage.Cursor = System.Windows.Forms.Cursors.Default
        Me.bVidage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.bVidage.Location = New System.Drawing.Point(680, 240)
        Me.bVidage.Name = "bVidage"
        Me.bVidage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.bVidage.Size = New System.Drawing.Size(85, 32)
        Me.bVidage.TabIndex = 9
        Me.bVidage.Text = "Vidage Total"
        Me.bVidage.UseVisualStyleBackColor = False
        '
        'frmrconvention
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(779, 537)
        Me.ControlBox = False
        Me.Controls.Add(Me.FrConvReg)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmrconvention"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Module de recherche d'une convention"
        Me.FrConvReg.ResumeLayout(False)
        Me.lmessage.ResumeLayout(False)
        Me.lmessage.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridconv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents ChargerFichier As System.Windows.Forms.Button
#End Region
End Class
