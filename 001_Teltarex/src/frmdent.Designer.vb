<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmdent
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
	Public WithEvents Retour As System.Windows.Forms.Button
	Public WithEvents TDent As System.Windows.Forms.TextBox
	Public WithEvents Ldents As System.Windows.Forms.ListBox
	Public WithEvents b_Add As System.Windows.Forms.Button
	Public WithEvents b_Suppr As System.Windows.Forms.Button
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents FrHelp As System.Windows.Forms.GroupBox
	Public WithEvents FrCCAM As System.Windows.Forms.GroupBox
	Public WithEvents cdent As System.Windows.Forms.ComboBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents FrNGAP As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmdent))
Me.components = New System.ComponentModel.Container()
Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
Me.Retour = New System.Windows.Forms.Button()
Me.FrCCAM = New System.Windows.Forms.GroupBox()
Me.SSFrame1 = New System.Windows.Forms.GroupBox()
Me.TDent = New System.Windows.Forms.TextBox()
Me.Ldents = New System.Windows.Forms.ListBox()
Me.b_Add = New System.Windows.Forms.Button()
Me.b_Suppr = New System.Windows.Forms.Button()
Me.Label3 = New System.Windows.Forms.Label()
Me.Label2 = New System.Windows.Forms.Label()
Me.FrHelp = New System.Windows.Forms.GroupBox()
Me.Label13 = New System.Windows.Forms.Label()
Me.Label12 = New System.Windows.Forms.Label()
Me.Label11 = New System.Windows.Forms.Label()
Me.Label10 = New System.Windows.Forms.Label()
Me.Label9 = New System.Windows.Forms.Label()
Me.Label8 = New System.Windows.Forms.Label()
Me.Label7 = New System.Windows.Forms.Label()
Me.Label6 = New System.Windows.Forms.Label()
Me.Label5 = New System.Windows.Forms.Label()
Me.Label4 = New System.Windows.Forms.Label()
Me.FrNGAP = New System.Windows.Forms.GroupBox()
Me.cdent = New System.Windows.Forms.ComboBox()
Me.Label1 = New System.Windows.Forms.Label()
Me.FrCCAM.SuspendLayout()
Me.SSFrame1.SuspendLayout()
Me.FrHelp.SuspendLayout()
Me.FrNGAP.SuspendLayout()
Me.SuspendLayout()
Me.ToolTip1.Active = True
Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
Me.Text = "Numéro des dents traitées"
Me.ClientSize = New System.Drawing.Size(609, 434)
Me.Location = New System.Drawing.Point(4, 228)
Me.ControlBox = False
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.SystemColors.Control
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
Me.Enabled = True
Me.KeyPreview = False
Me.MaximizeBox = True
Me.MinimizeBox = True
Me.Cursor = System.Windows.Forms.Cursors.Default
Me.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.ShowInTaskbar = True
Me.HelpButton = False
Me.WindowState = System.Windows.Forms.FormWindowState.Normal
Me.Name = "frmdent"
Me.Retour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
Me.Retour.Text = "OK"
Me.Retour.Enabled = False
Me.Retour.Size = New System.Drawing.Size(85, 24)
Me.Retour.Location = New System.Drawing.Point(280, 400)
Me.Retour.TabIndex = 3
Me.Retour.BackColor = System.Drawing.SystemColors.Control
Me.Retour.CausesValidation = True
Me.Retour.ForeColor = System.Drawing.SystemColors.ControlText
Me.Retour.Cursor = System.Windows.Forms.Cursors.Default
Me.Retour.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Retour.TabStop = True
Me.Retour.Name = "Retour"
Me.FrCCAM.Text = "Acte CCAM (Norme ISO 3960-1984)"
Me.FrCCAM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
Me.FrCCAM.Size = New System.Drawing.Size(585, 385)
Me.FrCCAM.Location = New System.Drawing.Point(8, 8)
Me.FrCCAM.TabIndex = 4
Me.FrCCAM.Visible = False
Me.FrCCAM.BackColor = System.Drawing.SystemColors.Control
Me.FrCCAM.Enabled = True
Me.FrCCAM.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.FrCCAM.Padding = New System.Windows.Forms.Padding(0)
Me.FrCCAM.Name = "FrCCAM"
Me.SSFrame1.Size = New System.Drawing.Size(545, 153)
Me.SSFrame1.Location = New System.Drawing.Point(16, 216)
Me.SSFrame1.TabIndex = 16
Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
Me.SSFrame1.Enabled = True
Me.SSFrame1.ForeColor = System.Drawing.SystemColors.ControlText
Me.SSFrame1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.SSFrame1.Visible = True
Me.SSFrame1.Padding = New System.Windows.Forms.Padding(0)
Me.SSFrame1.Name = "SSFrame1"
Me.TDent.AutoSize = False
Me.TDent.Size = New System.Drawing.Size(25, 25)
Me.TDent.Location = New System.Drawing.Point(56, 32)
Me.TDent.MaxLength = 2
Me.TDent.TabIndex = 19
Me.TDent.Text = "00"
Me.TDent.AcceptsReturn = True
Me.TDent.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
Me.TDent.BackColor = System.Drawing.SystemColors.Window
Me.TDent.CausesValidation = True
Me.TDent.Enabled = True
Me.TDent.ForeColor = System.Drawing.SystemColors.WindowText
Me.TDent.HideSelection = True
Me.TDent.ReadOnly = False
Me.TDent.Cursor = System.Windows.Forms.Cursors.IBeam
Me.TDent.Multiline = False
Me.TDent.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.TDent.ScrollBars = System.Windows.Forms.ScrollBars.None
Me.TDent.TabStop = True
Me.TDent.Visible = True
Me.TDent.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.TDent.Name = "TDent"
Me.Ldents.Size = New System.Drawing.Size(217, 111)
Me.Ldents.Location = New System.Drawing.Point(192, 32)
Me.Ldents.TabIndex = 17
Me.Ldents.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
Me.Ldents.BackColor = System.Drawing.SystemColors.Window
Me.Ldents.CausesValidation = True
Me.Ldents.Enabled = True
Me.Ldents.ForeColor = System.Drawing.SystemColors.WindowText
Me.Ldents.IntegralHeight = True
Me.Ldents.Cursor = System.Windows.Forms.Cursors.Default
Me.Ldents.SelectionMode = System.Windows.Forms.SelectionMode.One
Me.Ldents.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Ldents.Sorted = False
Me.Ldents.TabStop = True
Me.Ldents.Visible = True
Me.Ldents.MultiColumn = False
Me.Ldents.Name = "Ldents"
Me.b_Add.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
Me.b_Add.Text = "Ajouter >>"
Me.b_Add.Size = New System.Drawing.Size(57, 25)
Me.b_Add.Location = New System.Drawing.Point(104, 32)
Me.b_Add.TabIndex = 21
Me.b_Add.BackColor = System.Drawing.SystemColors.Control
Me.b_Add.CausesValidation = True
Me.b_Add.Enabled = True
Me.b_Add.ForeColor = System.Drawing.SystemColors.ControlText
Me.b_Add.Cursor = System.Windows.Forms.Cursors.Default
Me.b_Add.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.b_Add.TabStop = True
Me.b_Add.Name = "b_Add"
Me.b_Suppr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
Me.b_Suppr.Text = "Supprimer"
Me.b_Suppr.Size = New System.Drawing.Size(57, 25)
Me.b_Suppr.Location = New System.Drawing.Point(440, 56)
Me.b_Suppr.TabIndex = 22
Me.b_Suppr.BackColor = System.Drawing.SystemColors.Control
Me.b_Suppr.CausesValidation = True
Me.b_Suppr.Enabled = True
Me.b_Suppr.ForeColor = System.Drawing.SystemColors.ControlText
Me.b_Suppr.Cursor = System.Windows.Forms.Cursors.Default
Me.b_Suppr.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.b_Suppr.TabStop = True
Me.b_Suppr.Name = "b_Suppr"
Me.Label3.Text = "N° de la dent à traiter"
Me.Label3.Size = New System.Drawing.Size(137, 17)
Me.Label3.Location = New System.Drawing.Point(24, 8)
Me.Label3.TabIndex = 20
Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label3.BackColor = System.Drawing.SystemColors.Control
Me.Label3.Enabled = True
Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label3.UseMnemonic = True
Me.Label3.Visible = True
Me.Label3.AutoSize = False
Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label3.Name = "Label3"
Me.Label2.Text = "Liste des dents traités"
Me.Label2.Size = New System.Drawing.Size(137, 17)
Me.Label2.Location = New System.Drawing.Point(232, 8)
Me.Label2.TabIndex = 18
Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label2.BackColor = System.Drawing.SystemColors.Control
Me.Label2.Enabled = True
Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label2.UseMnemonic = True
Me.Label2.Visible = True
Me.Label2.AutoSize = False
Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label2.Name = "Label2"
Me.FrHelp.Size = New System.Drawing.Size(545, 193)
Me.FrHelp.Location = New System.Drawing.Point(16, 16)
Me.FrHelp.TabIndex = 5
Me.FrHelp.BackColor = System.Drawing.SystemColors.Control
Me.FrHelp.Enabled = True
Me.FrHelp.ForeColor = System.Drawing.SystemColors.ControlText
Me.FrHelp.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.FrHelp.Visible = True
Me.FrHelp.Padding = New System.Windows.Forms.Padding(0)
Me.FrHelp.Name = "FrHelp"
Me.Label13.Text = "2ème caractère :"
Me.Label13.Size = New System.Drawing.Size(97, 17)
Me.Label13.Location = New System.Drawing.Point(32, 64)
Me.Label13.TabIndex = 15
Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label13.BackColor = System.Drawing.SystemColors.Control
Me.Label13.Enabled = True
Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label13.UseMnemonic = True
Me.Label13.Visible = True
Me.Label13.AutoSize = False
Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label13.Name = "Label13"
Me.Label12.Text = "1er caractère :"
Me.Label12.Size = New System.Drawing.Size(97, 17)
Me.Label12.Location = New System.Drawing.Point(32, 40)
Me.Label12.TabIndex = 14
Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label12.BackColor = System.Drawing.SystemColors.Control
Me.Label12.Enabled = True
Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label12.UseMnemonic = True
Me.Label12.Visible = True
Me.Label12.AutoSize = False
Me.Label12.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label12.Name = "Label12"
Me.Label11.Text = "04 Sextant antéro-supérieur                    08 Sextant inférieur droit"
Me.Label11.Size = New System.Drawing.Size(321, 17)
Me.Label11.Location = New System.Drawing.Point(96, 168)
Me.Label11.TabIndex = 13
Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label11.BackColor = System.Drawing.SystemColors.Control
Me.Label11.Enabled = True
Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label11.UseMnemonic = True
Me.Label11.Visible = True
Me.Label11.AutoSize = False
Me.Label11.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label11.Name = "Label11"
Me.Label10.Text = "03 Sextant supérieur droit                       07 Sextant antéro-inférieur"
Me.Label10.Size = New System.Drawing.Size(329, 17)
Me.Label10.Location = New System.Drawing.Point(96, 152)
Me.Label10.TabIndex = 12
Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label10.BackColor = System.Drawing.SystemColors.Control
Me.Label10.Enabled = True
Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label10.UseMnemonic = True
Me.Label10.Visible = True
Me.Label10.AutoSize = False
Me.Label10.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label10.Name = "Label10"
Me.Label9.Text = "02 mandibule (maxillaire inférieur)            06 Sextant inférieur gauche"
Me.Label9.Size = New System.Drawing.Size(329, 17)
Me.Label9.Location = New System.Drawing.Point(96, 136)
Me.Label9.TabIndex = 11
Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label9.BackColor = System.Drawing.SystemColors.Control
Me.Label9.Enabled = True
Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label9.UseMnemonic = True
Me.Label9.Visible = True
Me.Label9.AutoSize = False
Me.Label9.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label9.Name = "Label9"
Me.Label8.Text = "01 maxillaire supérieur                             05 Sextant supérieur gauche"
Me.Label8.Size = New System.Drawing.Size(345, 17)
Me.Label8.Location = New System.Drawing.Point(96, 120)
Me.Label8.TabIndex = 10
Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label8.BackColor = System.Drawing.SystemColors.Control
Me.Label8.Enabled = True
Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label8.UseMnemonic = True
Me.Label8.Visible = True
Me.Label8.AutoSize = False
Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label8.Name = "Label8"
Me.Label7.Text = "Numérotation sextants et maxillaires :"
Me.Label7.Size = New System.Drawing.Size(217, 17)
Me.Label7.Location = New System.Drawing.Point(16, 88)
Me.Label7.TabIndex = 9
Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label7.BackColor = System.Drawing.SystemColors.Control
Me.Label7.Enabled = True
Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label7.UseMnemonic = True
Me.Label7.Visible = True
Me.Label7.AutoSize = False
Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label7.Name = "Label7"
Me.Label6.Text = "localisation de la dent dans un même quadrant : de 1 à 8."
Me.Label6.Size = New System.Drawing.Size(289, 17)
Me.Label6.Location = New System.Drawing.Point(136, 64)
Me.Label6.TabIndex = 8
Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label6.BackColor = System.Drawing.SystemColors.Control
Me.Label6.Enabled = True
Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label6.UseMnemonic = True
Me.Label6.Visible = True
Me.Label6.AutoSize = False
Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label6.Name = "Label6"
Me.Label5.Text = "indication du quadrant : 1 à 4 pour les dents définitives, 5 à 8 pour les dents de lait"
Me.Label5.Size = New System.Drawing.Size(401, 17)
Me.Label5.Location = New System.Drawing.Point(136, 40)
Me.Label5.TabIndex = 7
Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label5.BackColor = System.Drawing.SystemColors.Control
Me.Label5.Enabled = True
Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label5.UseMnemonic = True
Me.Label5.Visible = True
Me.Label5.AutoSize = False
Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label5.Name = "Label5"
Me.Label4.Text = "Numérotation des dents :"
Me.Label4.Size = New System.Drawing.Size(145, 17)
Me.Label4.Location = New System.Drawing.Point(16, 16)
Me.Label4.TabIndex = 6
Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label4.BackColor = System.Drawing.SystemColors.Control
Me.Label4.Enabled = True
Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label4.UseMnemonic = True
Me.Label4.Visible = True
Me.Label4.AutoSize = False
Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label4.Name = "Label4"
Me.FrNGAP.Text = "Acte NGAP (Norme N.F. S 91011)"
Me.FrNGAP.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128,Byte),Integer), CType(CType(0,Byte),Integer), CType(CType(0,Byte),Integer))
Me.FrNGAP.Size = New System.Drawing.Size(585, 385)
Me.FrNGAP.Location = New System.Drawing.Point(8, 8)
Me.FrNGAP.TabIndex = 0
Me.FrNGAP.BackColor = System.Drawing.SystemColors.Control
Me.FrNGAP.Enabled = True
Me.FrNGAP.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.FrNGAP.Visible = True
Me.FrNGAP.Padding = New System.Windows.Forms.Padding(0)
Me.FrNGAP.Name = "FrNGAP"
Me.cdent.Size = New System.Drawing.Size(253, 21)
Me.cdent.Location = New System.Drawing.Point(176, 184)
Me.cdent.Sorted = True
Me.cdent.TabIndex = 1
Me.cdent.Text = ""
Me.cdent.BackColor = System.Drawing.SystemColors.Window
Me.cdent.CausesValidation = True
Me.cdent.Enabled = True
Me.cdent.ForeColor = System.Drawing.SystemColors.WindowText
Me.cdent.IntegralHeight = True
Me.cdent.Cursor = System.Windows.Forms.Cursors.Default
Me.cdent.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.cdent.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
Me.cdent.TabStop = True
Me.cdent.Visible = True
Me.cdent.Name = "cdent"
Me.Label1.Text = "N° de la dent :"
Me.Label1.Size = New System.Drawing.Size(73, 17)
Me.Label1.Location = New System.Drawing.Point(256, 144)
Me.Label1.TabIndex = 2
Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopLeft
Me.Label1.BackColor = System.Drawing.SystemColors.Control
Me.Label1.Enabled = True
Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.Label1.UseMnemonic = True
Me.Label1.Visible = True
Me.Label1.AutoSize = False
Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.None
Me.Label1.Name = "Label1"
Me.Controls.Add(Retour)
Me.Controls.Add(FrCCAM)
Me.Controls.Add(FrNGAP)
Me.FrCCAM.Controls.Add(SSFrame1)
Me.FrCCAM.Controls.Add(FrHelp)
Me.SSFrame1.Controls.Add(TDent)
Me.SSFrame1.Controls.Add(Ldents)
Me.SSFrame1.Controls.Add(b_Add)
Me.SSFrame1.Controls.Add(b_Suppr)
Me.SSFrame1.Controls.Add(Label3)
Me.SSFrame1.Controls.Add(Label2)
Me.FrHelp.Controls.Add(Label13)
Me.FrHelp.Controls.Add(Label12)
Me.FrHelp.Controls.Add(Label11)
Me.FrHelp.Controls.Add(Label10)
Me.FrHelp.Controls.Add(Label9)
Me.FrHelp.Controls.Add(Label8)
Me.FrHelp.Controls.Add(Label7)
Me.FrHelp.Controls.Add(Label6)
Me.FrHelp.Controls.Add(Label5)
Me.FrHelp.Controls.Add(Label4)
Me.FrNGAP.Controls.Add(cdent)
Me.FrNGAP.Controls.Add(Label1)
Me.FrCCAM.ResumeLayout(false)
Me.SSFrame1.ResumeLayout(false)
Me.FrHelp.ResumeLayout(false)
Me.FrNGAP.ResumeLayout(false)
Me.ResumeLayout(false)
Me.PerformLayout
End Sub
#End Region 
End Class
