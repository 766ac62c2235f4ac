<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmkey
	Inherits System.Windows.Forms.Form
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
	Public WithEvents numero_serie As System.Windows.Forms.TextBox
	Public WithEvents TCodeVersion As System.Windows.Forms.TextBox
	Public WithEvents l_version As System.Windows.Forms.GroupBox
	Public WithEvents _key_0 As System.Windows.Forms.TextBox
	Public WithEvents _key_1 As System.Windows.Forms.TextBox
	Public WithEvents _key_2 As System.Windows.Forms.TextBox
	Public WithEvents _key_3 As System.Windows.Forms.TextBox
	Public WithEvents _key_4 As System.Windows.Forms.TextBox
	Public WithEvents l_key As System.Windows.Forms.GroupBox
	Public WithEvents imprime As System.Windows.Forms.Button
	Public WithEvents annule_frm As System.Windows.Forms.Button
	Public WithEvents BRetour As System.Windows.Forms.Button
    Public WithEvents key As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmkey))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.l_version = New System.Windows.Forms.GroupBox()
        Me.numero_serie = New System.Windows.Forms.TextBox()
        Me.TCodeVersion = New System.Windows.Forms.TextBox()
        Me.l_key = New System.Windows.Forms.GroupBox()
        Me._key_0 = New System.Windows.Forms.TextBox()
        Me._key_1 = New System.Windows.Forms.TextBox()
        Me._key_2 = New System.Windows.Forms.TextBox()
        Me._key_3 = New System.Windows.Forms.TextBox()
        Me._key_4 = New System.Windows.Forms.TextBox()
        Me.imprime = New System.Windows.Forms.Button()
        Me.annule_frm = New System.Windows.Forms.Button()
        Me.BRetour = New System.Windows.Forms.Button()
        Me.key = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.l_version.SuspendLayout()
        Me.l_key.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        CType(Me.key, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Text = "Personnalisation des médecins"
        Me.ClientSize = New System.Drawing.Size(555, 182)
        Me.Location = New System.Drawing.Point(17, 322)
        Me.ControlBox = False
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Enabled = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmkey"
        Me.l_version.Text = "Numéro de version d'Teltarex"
        Me.l_version.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.l_version.Size = New System.Drawing.Size(344, 58)
        Me.l_version.Location = New System.Drawing.Point(34, 17)
        Me.l_version.TabIndex = 0
        Me.l_version.BackColor = System.Drawing.SystemColors.Control
        Me.l_version.Enabled = True
        Me.l_version.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_version.Visible = True
        Me.l_version.Padding = New System.Windows.Forms.Padding(0)
        Me.l_version.Name = "l_version"
        Me.numero_serie.AutoSize = False
        Me.numero_serie.Size = New System.Drawing.Size(198, 22)
        Me.numero_serie.Location = New System.Drawing.Point(27, 23)
        Me.numero_serie.TabIndex = 2
        Me.numero_serie.Text = "123"
        Me.numero_serie.AcceptsReturn = True
        Me.numero_serie.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.numero_serie.BackColor = System.Drawing.SystemColors.Window
        Me.numero_serie.CausesValidation = True
        Me.numero_serie.Enabled = True
        Me.numero_serie.ForeColor = System.Drawing.SystemColors.WindowText
        Me.numero_serie.HideSelection = True
        Me.numero_serie.ReadOnly = False
        Me.numero_serie.MaxLength = 0
        Me.numero_serie.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.numero_serie.MultiLine = False
        Me.numero_serie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.numero_serie.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.numero_serie.TabStop = True
        Me.numero_serie.Visible = True
        Me.numero_serie.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.numero_serie.Name = "numero_serie"
        Me.TCodeVersion.AutoSize = False
        Me.TCodeVersion.Size = New System.Drawing.Size(71, 21)
        Me.TCodeVersion.Location = New System.Drawing.Point(248, 24)
        Me.TCodeVersion.TabIndex = 1
        Me.TCodeVersion.Text = "Text1"
        Me.TCodeVersion.Visible = False
        Me.TCodeVersion.AcceptsReturn = True
        Me.TCodeVersion.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me.TCodeVersion.BackColor = System.Drawing.SystemColors.Window
        Me.TCodeVersion.CausesValidation = True
        Me.TCodeVersion.Enabled = True
        Me.TCodeVersion.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TCodeVersion.HideSelection = True
        Me.TCodeVersion.ReadOnly = False
        Me.TCodeVersion.MaxLength = 0
        Me.TCodeVersion.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TCodeVersion.MultiLine = False
        Me.TCodeVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TCodeVersion.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.TCodeVersion.TabStop = True
        Me.TCodeVersion.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.TCodeVersion.Name = "TCodeVersion"
        Me.l_key.Text = "Code de validation"
        Me.l_key.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.l_key.Size = New System.Drawing.Size(346, 62)
        Me.l_key.Location = New System.Drawing.Point(31, 87)
        Me.l_key.TabIndex = 3
        Me.l_key.BackColor = System.Drawing.SystemColors.Control
        Me.l_key.Enabled = True
        Me.l_key.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_key.Visible = True
        Me.l_key.Padding = New System.Windows.Forms.Padding(0)
        Me.l_key.Name = "l_key"
        Me._key_0.AutoSize = False
        Me._key_0.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._key_0.Size = New System.Drawing.Size(50, 26)
        Me._key_0.Location = New System.Drawing.Point(17, 26)
        Me._key_0.TabIndex = 8
        Me._key_0.Text = "ABCD"
        Me._key_0.AcceptsReturn = True
        Me._key_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me._key_0.BackColor = System.Drawing.SystemColors.Window
        Me._key_0.CausesValidation = True
        Me._key_0.Enabled = True
        Me._key_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._key_0.HideSelection = True
        Me._key_0.ReadOnly = False
        Me._key_0.MaxLength = 0
        Me._key_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._key_0.MultiLine = False
        Me._key_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._key_0.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._key_0.TabStop = True
        Me._key_0.Visible = True
        Me._key_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._key_0.Name = "_key_0"
        Me._key_1.AutoSize = False
        Me._key_1.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._key_1.Size = New System.Drawing.Size(50, 26)
        Me._key_1.Location = New System.Drawing.Point(78, 22)
        Me._key_1.TabIndex = 7
        Me._key_1.Text = "ABCD"
        Me._key_1.AcceptsReturn = True
        Me._key_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me._key_1.BackColor = System.Drawing.SystemColors.Window
        Me._key_1.CausesValidation = True
        Me._key_1.Enabled = True
        Me._key_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._key_1.HideSelection = True
        Me._key_1.ReadOnly = False
        Me._key_1.MaxLength = 0
        Me._key_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._key_1.MultiLine = False
        Me._key_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._key_1.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._key_1.TabStop = True
        Me._key_1.Visible = True
        Me._key_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._key_1.Name = "_key_1"
        Me._key_2.AutoSize = False
        Me._key_2.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._key_2.Size = New System.Drawing.Size(50, 26)
        Me._key_2.Location = New System.Drawing.Point(139, 22)
        Me._key_2.TabIndex = 6
        Me._key_2.Text = "ABCD"
        Me._key_2.AcceptsReturn = True
        Me._key_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me._key_2.BackColor = System.Drawing.SystemColors.Window
        Me._key_2.CausesValidation = True
        Me._key_2.Enabled = True
        Me._key_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._key_2.HideSelection = True
        Me._key_2.ReadOnly = False
        Me._key_2.MaxLength = 0
        Me._key_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._key_2.MultiLine = False
        Me._key_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._key_2.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._key_2.TabStop = True
        Me._key_2.Visible = True
        Me._key_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._key_2.Name = "_key_2"
        Me._key_3.AutoSize = False
        Me._key_3.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._key_3.Size = New System.Drawing.Size(50, 26)
        Me._key_3.Location = New System.Drawing.Point(204, 22)
        Me._key_3.TabIndex = 5
        Me._key_3.Text = "ABCD"
        Me._key_3.AcceptsReturn = True
        Me._key_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me._key_3.BackColor = System.Drawing.SystemColors.Window
        Me._key_3.CausesValidation = True
        Me._key_3.Enabled = True
        Me._key_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._key_3.HideSelection = True
        Me._key_3.ReadOnly = False
        Me._key_3.MaxLength = 0
        Me._key_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._key_3.MultiLine = False
        Me._key_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._key_3.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._key_3.TabStop = True
        Me._key_3.Visible = True
        Me._key_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._key_3.Name = "_key_3"
        Me._key_4.AutoSize = False
        Me._key_4.Font = New System.Drawing.Font("Courier New", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._key_4.Size = New System.Drawing.Size(50, 26)
        Me._key_4.Location = New System.Drawing.Point(267, 22)
        Me._key_4.TabIndex = 4
        Me._key_4.Text = "ABCD"
        Me._key_4.AcceptsReturn = True
        Me._key_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
        Me._key_4.BackColor = System.Drawing.SystemColors.Window
        Me._key_4.CausesValidation = True
        Me._key_4.Enabled = True
        Me._key_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._key_4.HideSelection = True
        Me._key_4.ReadOnly = False
        Me._key_4.MaxLength = 0
        Me._key_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._key_4.MultiLine = False
        Me._key_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._key_4.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me._key_4.TabStop = True
        Me._key_4.Visible = True
        Me._key_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._key_4.Name = "_key_4"
        Me.imprime.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.imprime.Text = "Imprimer"
        Me.imprime.Size = New System.Drawing.Size(85, 24)
        Me.imprime.Location = New System.Drawing.Point(412, 111)
        Me.imprime.TabIndex = 9
        Me.imprime.BackColor = System.Drawing.SystemColors.Control
        Me.imprime.CausesValidation = True
        Me.imprime.Enabled = True
        Me.imprime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.imprime.Cursor = System.Windows.Forms.Cursors.Default
        Me.imprime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.imprime.TabStop = True
        Me.imprime.Name = "imprime"
        Me.annule_frm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.annule_frm.Text = "Annuler"
        Me.annule_frm.Size = New System.Drawing.Size(85, 24)
        Me.annule_frm.Location = New System.Drawing.Point(411, 47)
        Me.annule_frm.TabIndex = 10
        Me.annule_frm.BackColor = System.Drawing.SystemColors.Control
        Me.annule_frm.CausesValidation = True
        Me.annule_frm.Enabled = True
        Me.annule_frm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annule_frm.Cursor = System.Windows.Forms.Cursors.Default
        Me.annule_frm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annule_frm.TabStop = True
        Me.annule_frm.Name = "annule_frm"
        Me.BRetour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.BRetour.Text = "OK"
        Me.BRetour.Size = New System.Drawing.Size(85, 24)
        Me.BRetour.Location = New System.Drawing.Point(411, 14)
        Me.BRetour.TabIndex = 11
        Me.BRetour.BackColor = System.Drawing.SystemColors.Control
        Me.BRetour.CausesValidation = True
        Me.BRetour.Enabled = True
        Me.BRetour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BRetour.Cursor = System.Windows.Forms.Cursors.Default
        Me.BRetour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BRetour.TabStop = True
        Me.BRetour.Name = "BRetour"
        Me.Controls.Add(l_version)
        Me.Controls.Add(l_key)
        Me.Controls.Add(imprime)
        Me.Controls.Add(annule_frm)
        Me.Controls.Add(BRetour)
        Me.l_version.Controls.Add(numero_serie)
        Me.l_version.Controls.Add(TCodeVersion)
        Me.l_key.Controls.Add(_key_0)
        Me.l_key.Controls.Add(_key_1)
        Me.l_key.Controls.Add(_key_2)
        Me.l_key.Controls.Add(_key_3)
        Me.l_key.Controls.Add(_key_4)
        Me.key.SetIndex(_key_0, CType(0, Short))
        Me.key.SetIndex(_key_1, CType(1, Short))
        Me.key.SetIndex(_key_2, CType(2, Short))
        Me.key.SetIndex(_key_3, CType(3, Short))
        Me.key.SetIndex(_key_4, CType(4, Short))
        CType(Me.key, System.ComponentModel.ISupportInitialize).EndInit()
        Me.l_version.ResumeLayout(False)
        Me.l_key.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region 
End Class
