<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmtexte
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
	Public WithEvents Texte As System.Windows.Forms.TextBox
	Public WithEvents num As System.Windows.Forms.TextBox
	Public WithEvents liaison As System.Windows.Forms.TextBox
	Public WithEvents _l_texte_1 As System.Windows.Forms.Label
	Public WithEvents _l_texte_0 As System.Windows.Forms.Label
	Public WithEvents ss_aide As System.Windows.Forms.GroupBox
	Public WithEvents imprime As System.Windows.Forms.Button
	Public WithEvents annule As System.Windows.Forms.Button
	Public WithEvents ok As System.Windows.Forms.Button
	Public WithEvents BEcranPlein As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager
		resources = New System.Resources.ResourceManager(GetType(frmtexte))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Texte = New System.Windows.Forms.TextBox()
		Me.ss_aide = New System.Windows.Forms.GroupBox()
		Me.num = New System.Windows.Forms.TextBox()
		Me.liaison = New System.Windows.Forms.TextBox()
		Me._l_texte_1 = New System.Windows.Forms.Label()
		Me._l_texte_0 = New System.Windows.Forms.Label()
		Me.imprime = New System.Windows.Forms.Button()
		Me.annule = New System.Windows.Forms.Button()
		Me.ok = New System.Windows.Forms.Button()
		Me.BEcranPlein = New System.Windows.Forms.Button()
		Me.ss_aide.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Aide en ligne"
		Me.ClientSize = New System.Drawing.Size(782, 420)
		Me.Location = New System.Drawing.Point(14, 103)
		Me.ControlBox = False
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.ShowInTaskbar = False
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmtexte"
		Me.Texte.AutoSize = False
		Me.Texte.Size = New System.Drawing.Size(656, 396)
		Me.Texte.Location = New System.Drawing.Point(8, 8)
		Me.Texte.Multiline = True
		Me.Texte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.Texte.TabIndex = 3
		Me.Texte.Text = "Text1"
		Me.Texte.AcceptsReturn = True
		Me.Texte.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.Texte.BackColor = System.Drawing.SystemColors.Window
		Me.Texte.CausesValidation = True
		Me.Texte.Enabled = True
		Me.Texte.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Texte.HideSelection = True
		Me.Texte.ReadOnly = False
		Me.Texte.MaxLength = 0
		Me.Texte.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Texte.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Texte.TabStop = True
		Me.Texte.Visible = True
		Me.Texte.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Texte.Name = "Texte"
		Me.ss_aide.Text = ""
		Me.ss_aide.Size = New System.Drawing.Size(101, 147)
		Me.ss_aide.Location = New System.Drawing.Point(672, 252)
		Me.ss_aide.TabIndex = 4
		Me.ss_aide.Visible = False
		Me.ss_aide.Name = "ss_aide"
		Me.num.AutoSize = False
		Me.num.Size = New System.Drawing.Size(77, 19)
		Me.num.Location = New System.Drawing.Point(13, 41)
		Me.num.ReadOnly = True
		Me.num.TabIndex = 6
		Me.num.Text = "Text1"
		Me.num.Visible = False
		Me.num.AcceptsReturn = True
		Me.num.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.num.BackColor = System.Drawing.SystemColors.Window
		Me.num.CausesValidation = True
		Me.num.Enabled = True
		Me.num.ForeColor = System.Drawing.SystemColors.WindowText
		Me.num.HideSelection = True
		Me.num.MaxLength = 0
		Me.num.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.num.MultiLine = False
		Me.num.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.num.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.num.TabStop = True
		Me.num.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.num.Name = "num"
		Me.liaison.AutoSize = False
		Me.liaison.Size = New System.Drawing.Size(77, 19)
		Me.liaison.Location = New System.Drawing.Point(15, 94)
		Me.liaison.TabIndex = 5
		Me.liaison.Text = "Text1"
		Me.liaison.Visible = False
		Me.liaison.AcceptsReturn = True
		Me.liaison.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.liaison.BackColor = System.Drawing.SystemColors.Window
		Me.liaison.CausesValidation = True
		Me.liaison.Enabled = True
		Me.liaison.ForeColor = System.Drawing.SystemColors.WindowText
		Me.liaison.HideSelection = True
		Me.liaison.ReadOnly = False
		Me.liaison.MaxLength = 0
		Me.liaison.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.liaison.MultiLine = False
		Me.liaison.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.liaison.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.liaison.TabStop = True
		Me.liaison.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.liaison.Name = "liaison"
		Me._l_texte_1.Text = "Num de l'aide"
		Me._l_texte_1.Size = New System.Drawing.Size(64, 13)
		Me._l_texte_1.Location = New System.Drawing.Point(15, 23)
		Me._l_texte_1.TabIndex = 8
		Me._l_texte_1.Visible = False
		Me._l_texte_1.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me._l_texte_1.BackColor = System.Drawing.SystemColors.Control
		Me._l_texte_1.Enabled = True
		Me._l_texte_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._l_texte_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._l_texte_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._l_texte_1.UseMnemonic = True
		Me._l_texte_1.AutoSize = True
		Me._l_texte_1.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._l_texte_1.Name = "_l_texte_1"
		Me._l_texte_0.Text = "Copie de :"
		Me._l_texte_0.Size = New System.Drawing.Size(48, 13)
		Me._l_texte_0.Location = New System.Drawing.Point(24, 73)
		Me._l_texte_0.TabIndex = 7
		Me._l_texte_0.Visible = False
		Me._l_texte_0.TextAlign = System.Drawing.ContentAlignment.TopLeft
		Me._l_texte_0.BackColor = System.Drawing.SystemColors.Control
		Me._l_texte_0.Enabled = True
		Me._l_texte_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._l_texte_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._l_texte_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._l_texte_0.UseMnemonic = True
		Me._l_texte_0.AutoSize = True
		Me._l_texte_0.BorderStyle = System.Windows.Forms.BorderStyle.None
		Me._l_texte_0.Name = "_l_texte_0"
		Me.imprime.Text = "Imprimer"
		Me.imprime.Size = New System.Drawing.Size(85, 24)
		Me.imprime.Location = New System.Drawing.Point(680, 140)
		Me.imprime.TabIndex = 2
		Me.imprime.Name = "imprime"
		Me.annule.Text = "Annuler"
		Me.annule.Size = New System.Drawing.Size(85, 24)
		Me.annule.Location = New System.Drawing.Point(680, 64)
		Me.annule.TabIndex = 1
		Me.annule.Name = "annule"
		Me.ok.Text = "OK"
		Me.ok.Size = New System.Drawing.Size(85, 24)
		Me.ok.Location = New System.Drawing.Point(680, 24)
		Me.ok.TabIndex = 0
		Me.ok.Name = "ok"
		Me.BEcranPlein.Text = ""
		Me.BEcranPlein.Size = New System.Drawing.Size(85, 24)
		Me.BEcranPlein.Location = New System.Drawing.Point(680, 184)
		Me.BEcranPlein.TabIndex = 9
		Me.BEcranPlein.Visible = False
		Me.BEcranPlein.Name = "BEcranPlein"
		Me.Controls.Add(Texte)
		Me.Controls.Add(ss_aide)
		Me.Controls.Add(imprime)
		Me.Controls.Add(annule)
		Me.Controls.Add(ok)
		Me.Controls.Add(BEcranPlein)
		Me.ss_aide.Controls.Add(num)
		Me.ss_aide.Controls.Add(liaison)
		Me.ss_aide.Controls.Add(_l_texte_1)
		Me.ss_aide.Controls.Add(_l_texte_0)
		Me.ss_aide.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
