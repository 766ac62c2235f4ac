<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmrepertoire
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
	Public WithEvents nom_fichier As System.Windows.Forms.TextBox
    Public WithEvents fichier As System.Windows.Forms.TextBox
    Public WithEvents File As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents Drive As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
    Public WithEvents Dir_Renamed As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
    Public WithEvents annule_frm As System.Windows.Forms.Button
    Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents nom_dir As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lfichier As System.Windows.Forms.Label
    Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmrepertoire))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.SSFrame1 = New System.Windows.Forms.GroupBox()
        Me.nom_fichier = New System.Windows.Forms.TextBox()
        Me.fichier = New System.Windows.Forms.TextBox()
        Me.File = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox()
        Me.Drive = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox()
        Me.Dir_Renamed = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox()
        Me.annule_frm = New System.Windows.Forms.Button()
        Me.ok = New System.Windows.Forms.Button()
        Me.nom_dir = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lfichier = New System.Windows.Forms.Label()
        Me.SSFrame1.SuspendLayout()
        Me.SuspendLayout()
        Me.ToolTip1.Active = True
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = "Recherche d'un fichier"
        Me.ClientSize = New System.Drawing.Size(646, 302)
        Me.Location = New System.Drawing.Point(69, 127)
        Me.ControlBox = False
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Enabled = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmrepertoire"
        Me.SSFrame1.Text = ""
        Me.SSFrame1.Size = New System.Drawing.Size(625, 279)
        Me.SSFrame1.Location = New System.Drawing.Point(10, 0)
        Me.SSFrame1.TabIndex = 2
        Me.SSFrame1.Name = "SSFrame1"
        Me.nom_fichier.AutoSize = False
        Me.nom_fichier.BackColor = System.Drawing.SystemColors.ScrollBar
        Me.nom_fichier.Size = New System.Drawing.Size(234, 19)
        Me.nom_fichier.Location = New System.Drawing.Point(15, 37)
        Me.nom_fichier.ReadOnly = True
        Me.nom_fichier.TabIndex = 10
        Me.nom_fichier.AcceptsReturn = True
        Me.nom_fichier.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nom_fichier.CausesValidation = True
        Me.nom_fichier.Enabled = True
        Me.nom_fichier.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nom_fichier.HideSelection = True
        Me.nom_fichier.MaxLength = 0
        Me.nom_fichier.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nom_fichier.MultiLine = False
        Me.nom_fichier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nom_fichier.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.nom_fichier.TabStop = True
        Me.nom_fichier.Visible = True
        Me.nom_fichier.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.nom_fichier.Name = "nom_fichier"
        Me.fichier.AutoSize = False
        Me.fichier.Size = New System.Drawing.Size(142, 19)
        Me.fichier.Location = New System.Drawing.Point(104, 246)
        Me.fichier.TabIndex = 6
        Me.fichier.Text = "Text1"
        Me.fichier.Visible = False
        Me.fichier.AcceptsReturn = True
        Me.fichier.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.fichier.BackColor = System.Drawing.SystemColors.Window
        Me.fichier.CausesValidation = True
        Me.fichier.Enabled = True
        Me.fichier.ForeColor = System.Drawing.SystemColors.WindowText
        Me.fichier.HideSelection = True
        Me.fichier.ReadOnly = False
        Me.fichier.MaxLength = 0
        Me.fichier.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.fichier.MultiLine = False
        Me.fichier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.fichier.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.fichier.TabStop = True
        Me.fichier.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.fichier.Name = "fichier"
        Me.File.Size = New System.Drawing.Size(232, 162)
        Me.File.Location = New System.Drawing.Point(15, 64)
        Me.File.TabIndex = 5
        Me.File.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.File.Archive = True
        Me.File.BackColor = System.Drawing.SystemColors.Window
        Me.File.CausesValidation = True
        Me.File.Enabled = True
        Me.File.ForeColor = System.Drawing.SystemColors.WindowText
        Me.File.Hidden = False
        Me.File.Cursor = System.Windows.Forms.Cursors.Default
        Me.File.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.File.Normal = True
        Me.File.Pattern = "*.*"
        Me.File.ReadOnly = True
        Me.File.System = False
        Me.File.TabStop = True
        Me.File.TopIndex = 0
        Me.File.Visible = True
        Me.File.Name = "File"
        Me.Drive.Size = New System.Drawing.Size(235, 21)
        Me.Drive.Location = New System.Drawing.Point(267, 244)
        Me.Drive.TabIndex = 4
        Me.Drive.BackColor = System.Drawing.SystemColors.Window
        Me.Drive.CausesValidation = True
        Me.Drive.Enabled = True
        Me.Drive.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Drive.Cursor = System.Windows.Forms.Cursors.Default
        Me.Drive.TabStop = True
        Me.Drive.Visible = True
        Me.Drive.Name = "Drive"
        Me.Dir_Renamed.Size = New System.Drawing.Size(232, 167)
        Me.Dir_Renamed.Location = New System.Drawing.Point(267, 66)
        Me.Dir_Renamed.TabIndex = 3
        Me.Dir_Renamed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Dir_Renamed.BackColor = System.Drawing.SystemColors.Window
        Me.Dir_Renamed.CausesValidation = True
        Me.Dir_Renamed.Enabled = True
        Me.Dir_Renamed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Dir_Renamed.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dir_Renamed.TabStop = True
        Me.Dir_Renamed.Visible = True
        Me.Dir_Renamed.Name = "Dir_Renamed"
        Me.annule_frm.Text = "Annuler"
        Me.annule_frm.Size = New System.Drawing.Size(85, 24)
        Me.annule_frm.Location = New System.Drawing.Point(525, 75)
        Me.annule_frm.TabIndex = 0
        Me.annule_frm.Name = "annule_frm"
        Me.ok.Text = "OK"
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.Location = New System.Drawing.Point(525, 36)
        Me.ok.TabIndex = 1
        Me.ok.Name = "ok"
        Me.nom_dir.Text = "**"
        Me.nom_dir.Size = New System.Drawing.Size(229, 19)
        Me.nom_dir.Location = New System.Drawing.Point(268, 38)
        Me.nom_dir.TabIndex = 9
        Me.nom_dir.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.nom_dir.BackColor = System.Drawing.SystemColors.Control
        Me.nom_dir.Enabled = True
        Me.nom_dir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.nom_dir.Cursor = System.Windows.Forms.Cursors.Default
        Me.nom_dir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nom_dir.UseMnemonic = True
        Me.nom_dir.Visible = True
        Me.nom_dir.AutoSize = False
        Me.nom_dir.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.nom_dir.Name = "nom_dir"
        Me.Label2.Text = "Répertoire :"
        Me.Label2.Size = New System.Drawing.Size(109, 16)
        Me.Label2.Location = New System.Drawing.Point(270, 18)
        Me.Label2.TabIndex = 8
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
        Me.lfichier.Text = "Nom de fichier :"
        Me.lfichier.Size = New System.Drawing.Size(99, 16)
        Me.lfichier.Location = New System.Drawing.Point(18, 18)
        Me.lfichier.TabIndex = 7
        Me.lfichier.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.lfichier.BackColor = System.Drawing.SystemColors.Control
        Me.lfichier.Enabled = True
        Me.lfichier.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lfichier.Cursor = System.Windows.Forms.Cursors.Default
        Me.lfichier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lfichier.UseMnemonic = True
        Me.lfichier.Visible = True
        Me.lfichier.AutoSize = False
        Me.lfichier.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.lfichier.Name = "lfichier"
        Me.Controls.Add(SSFrame1)
        Me.SSFrame1.Controls.Add(nom_fichier)
        Me.SSFrame1.Controls.Add(fichier)
        Me.SSFrame1.Controls.Add(File)
        Me.SSFrame1.Controls.Add(Drive)
        Me.SSFrame1.Controls.Add(Dir_Renamed)
        Me.SSFrame1.Controls.Add(annule_frm)
        Me.SSFrame1.Controls.Add(ok)
        Me.SSFrame1.Controls.Add(nom_dir)
        Me.SSFrame1.Controls.Add(Label2)
        Me.SSFrame1.Controls.Add(lfichier)
        Me.SSFrame1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
