<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmseldossier
#Region "Code généré par le Concepteur Windows Form "
	Inherits System.Windows.Forms.Form
	
	'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents ldossier As System.Windows.Forms.ListBox
	Public WithEvents sldossier As System.Windows.Forms.GroupBox
	Public WithEvents nom_dossier As System.Windows.Forms.TextBox
    Public WithEvents cdossier As system.Windows.Forms.ComboBox
	Public WithEvents _y_1 As System.Windows.Forms.Label
	Public WithEvents _y_0 As System.Windows.Forms.Label
	Public WithEvents _x_0 As System.Windows.Forms.GroupBox
	Public WithEvents annule_frm As System.Windows.Forms.Button
	Public WithEvents ok As System.Windows.Forms.Button
	'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
	'Elle peut être modifiée à l'aide du Concepteur Windows Form.
	'Ne la modifiez pas à l'aide de l'éditeur de code.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmseldossier))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.sldossier = New System.Windows.Forms.GroupBox()
        Me.ldossier = New System.Windows.Forms.listbox
        Me._x_0 = New System.Windows.Forms.GroupBox
        Me.nom_dossier = New System.Windows.Forms.textbox
        Me.cdossier = New system.Windows.Forms.combobox
        Me._y_1 = New System.Windows.Forms.label
        Me._y_0 = New System.Windows.Forms.label
        Me.annule_frm = New System.Windows.Forms.Button
        Me.ok = New System.Windows.Forms.Button
        Me.sldossier.SuspendLayout()
        Me._x_0.SuspendLayout()
        Me.SuspendLayout()
        ' 
        'ToolTip1
        ' 
        Me.ToolTip1.Active = True
        ' 
        'frmseldossier
        ' 
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Sélection d'un nouveau protocole"
        Me.ClientSize = New System.Drawing.Size(615, 169)
        Me.Location = New System.Drawing.Point(95, 234)
        Me.ControlBox = False
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Enabled = true
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmseldossier"
        ' 
        'sldossier
        ' 
        Me.sldossier.Text = ""
        Me.sldossier.Size = New System.Drawing.Size(237, 157)
        Me.sldossier.Location = New System.Drawing.Point(4, 4)
        Me.sldossier.TabIndex = 8
        Me.sldossier.Name = "sldossier"
        ' 
        'ldossier
        ' 
        Me.ldossier.Size = New System.Drawing.Size(217, 137)
        Me.ldossier.Location = New System.Drawing.Point(8, 16)
        Me.ldossier.TabIndex = 4
        Me.ldossier.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.ldossier.BackColor = System.Drawing.SystemColors.Window
        Me.ldossier.CausesValidation = True
        Me.ldossier.Enabled = True
        Me.ldossier.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ldossier.IntegralHeight = True
        Me.ldossier.Cursor = System.Windows.Forms.Cursors.Default
        Me.ldossier.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.ldossier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ldossier.Sorted = False
        Me.ldossier.TabStop = True
        Me.ldossier.Visible = True
        Me.ldossier.MultiColumn = False
        Me.ldossier.Name = "ldossier"
        ' 
        '_x_0
        ' 
        Me._x_0.Text = ""
        Me._x_0.Size = New System.Drawing.Size(237, 157)
        Me._x_0.Location = New System.Drawing.Point(248, 4)
        Me._x_0.TabIndex = 5
        Me._x_0.Name = "_x_0"
        ' 
        'nom_dossier
        ' 
        Me.nom_dossier.AutoSize = False
        Me.nom_dossier.Size = New System.Drawing.Size(209, 23)
        Me.nom_dossier.Location = New System.Drawing.Point(16, 108)
        Me.nom_dossier.TabIndex = 1
        Me.nom_dossier.Text = "nom_dossier"
        Me.nom_dossier.AcceptsReturn = True
        Me.nom_dossier.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.nom_dossier.BackColor = System.Drawing.SystemColors.Window
        Me.nom_dossier.CausesValidation = True
        Me.nom_dossier.Enabled = True
        Me.nom_dossier.ForeColor = System.Drawing.SystemColors.WindowText
        Me.nom_dossier.HideSelection = True
        Me.nom_dossier.ReadOnly = False
        Me.nom_dossier.MaxLength = 0
        Me.nom_dossier.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.nom_dossier.MultiLine = False
        Me.nom_dossier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.nom_dossier.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.nom_dossier.TabStop = True
        Me.nom_dossier.Visible = True
        Me.nom_dossier.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.nom_dossier.Name = "nom_dossier"
        ' 
        'cdossier
        ' 
        Me.cdossier.Size = New System.Drawing.Size(209, 21)
        Me.cdossier.Location = New System.Drawing.Point(16, 48)
        Me.cdossier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cdossier.TabIndex = 0
        Me.cdossier.BackColor = System.Drawing.SystemColors.Window
        Me.cdossier.CausesValidation = True
        Me.cdossier.Enabled = True
        Me.cdossier.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cdossier.IntegralHeight = True
        Me.cdossier.Cursor = System.Windows.Forms.Cursors.Default
        Me.cdossier.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cdossier.Sorted = False
        Me.cdossier.TabStop = True
        Me.cdossier.Visible = True
        Me.cdossier.Name = "cdossier"
        ' 
        '_y_1
        ' 
        Me._y_1.BackColor = System.Drawing.Color.Transparent
        Me._y_1.Text = "Sélection d'un protocole"
        Me._y_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._y_1.Size = New System.Drawing.Size(114, 13)
        Me._y_1.Location = New System.Drawing.Point(32, 28)
        Me._y_1.TabIndex = 7
        Me._y_1.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._y_1.Enabled = True
        Me._y_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._y_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y_1.UseMnemonic = True
        Me._y_1.Visible = True
        Me._y_1.AutoSize = True
        Me._y_1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._y_1.Name = "_y_1"
        ' 
        '_y_0
        ' 
        Me._y_0.BackColor = System.Drawing.Color.Transparent
        Me._y_0.Text = "Nom du nouveau protocole"
        Me._y_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._y_0.Size = New System.Drawing.Size(129, 13)
        Me._y_0.Location = New System.Drawing.Point(34, 88)
        Me._y_0.TabIndex = 6
        Me._y_0.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me._y_0.Enabled = True
        Me._y_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._y_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y_0.UseMnemonic = True
        Me._y_0.Visible = True
        Me._y_0.AutoSize = True
        Me._y_0.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me._y_0.Name = "_y_0"
        ' 
        'annule_frm
        ' 
        Me.annule_frm.Text = "Annuler"
        Me.annule_frm.Size = New System.Drawing.Size(85, 24)
        Me.annule_frm.Location = New System.Drawing.Point(510, 51)
        Me.annule_frm.TabIndex = 2
        Me.annule_frm.Name = "annule_frm"
        ' 
        'ok
        ' 
        Me.ok.Text = "OK"
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.Location = New System.Drawing.Point(510, 18)
        Me.ok.TabIndex = 3
        Me.ok.Name = "ok"
        Me.Controls.Add(sldossier)
        Me.Controls.Add(_x_0)
        Me.Controls.Add(annule_frm)
        Me.Controls.Add(ok)
        Me.sldossier.Controls.Add(ldossier)
        Me._x_0.Controls.Add(nom_dossier)
        Me._x_0.Controls.Add(cdossier)
        Me._x_0.Controls.Add(_y_1)
        Me._x_0.Controls.Add(_y_0)
        Me.sldossier.ResumeLayout(False)
        Me._x_0.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
