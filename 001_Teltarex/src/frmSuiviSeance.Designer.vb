<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSuiviSeance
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
	Public WithEvents TSuivi As System.Windows.Forms.TextBox
	Public WithEvents FrSuivi As System.Windows.Forms.GroupBox
	Public WithEvents Bok As System.Windows.Forms.Button
	Public WithEvents Bannule As System.Windows.Forms.Button
	Public WithEvents cnomenclature As System.Windows.Forms.ComboBox
	Public WithEvents Ccomplement As System.Windows.Forms.ComboBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents FrCompActe As System.Windows.Forms.GroupBox
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSuiviSeance))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.FrSuivi = New System.Windows.Forms.GroupBox
		Me.TSuivi = New System.Windows.Forms.TextBox
		Me.Bok = New System.Windows.Forms.Button
		Me.Bannule = New System.Windows.Forms.Button
		Me.FrCompActe = New System.Windows.Forms.GroupBox
		Me.cnomenclature = New System.Windows.Forms.ComboBox
		Me.Ccomplement = New System.Windows.Forms.ComboBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.FrSuivi.SuspendLayout()
		Me.FrCompActe.SuspendLayout()
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Text = "Séance du ..."
		Me.ClientSize = New System.Drawing.Size(489, 234)
		Me.Location = New System.Drawing.Point(3, 22)
		Me.ControlBox = False
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.Enabled = True
		Me.KeyPreview = False
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = True
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmSuiviSeance"
		Me.FrSuivi.Text = "Suivi médical"
		Me.FrSuivi.ForeColor = System.Drawing.Color.FromARGB(128, 64, 0)
		Me.FrSuivi.Size = New System.Drawing.Size(465, 177)
		Me.FrSuivi.Location = New System.Drawing.Point(8, 8)
		Me.FrSuivi.TabIndex = 1
		Me.FrSuivi.BackColor = System.Drawing.SystemColors.Control
		Me.FrSuivi.Enabled = True
		Me.FrSuivi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrSuivi.Visible = True
		Me.FrSuivi.Padding = New System.Windows.Forms.Padding(0)
		Me.FrSuivi.Name = "FrSuivi"
		Me.TSuivi.AutoSize = False
		Me.TSuivi.Size = New System.Drawing.Size(441, 153)
		Me.TSuivi.Location = New System.Drawing.Point(8, 16)
		Me.TSuivi.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TSuivi.MultiLine = True
		Me.TSuivi.TabIndex = 2
		Me.TSuivi.Text = "Text1"
		Me.TSuivi.AcceptsReturn = True
		Me.TSuivi.TextAlign = System.Windows.Forms.HorizontalAlignment.Left
		Me.TSuivi.BackColor = System.Drawing.SystemColors.Window
		Me.TSuivi.CausesValidation = True
		Me.TSuivi.Enabled = True
		Me.TSuivi.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TSuivi.HideSelection = True
		Me.TSuivi.ReadOnly = False
		Me.TSuivi.Maxlength = 0
		Me.TSuivi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TSuivi.ScrollBars = System.Windows.Forms.ScrollBars.None
		Me.TSuivi.TabStop = True
		Me.TSuivi.Visible = True
		Me.TSuivi.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.TSuivi.Name = "TSuivi"
		Me.Bok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Bok.Text = "OK"
		Me.Bok.Size = New System.Drawing.Size(99, 21)
		Me.Bok.Location = New System.Drawing.Point(312, 200)
		Me.Bok.TabIndex = 0
		Me.Bok.BackColor = System.Drawing.SystemColors.Control
		Me.Bok.CausesValidation = True
		Me.Bok.Enabled = True
		Me.Bok.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Bok.Cursor = System.Windows.Forms.Cursors.Default
		Me.Bok.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Bok.TabStop = True
		Me.Bok.Name = "Bok"
		Me.Bannule.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.Bannule.Text = "Annuler"
		Me.Bannule.Size = New System.Drawing.Size(99, 21)
		Me.Bannule.Location = New System.Drawing.Point(40, 200)
		Me.Bannule.TabIndex = 3
		Me.Bannule.BackColor = System.Drawing.SystemColors.Control
		Me.Bannule.CausesValidation = True
		Me.Bannule.Enabled = True
		Me.Bannule.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Bannule.Cursor = System.Windows.Forms.Cursors.Default
		Me.Bannule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Bannule.TabStop = True
		Me.Bannule.Name = "Bannule"
		Me.FrCompActe.Text = "Complément et Acte"
		Me.FrCompActe.ForeColor = System.Drawing.Color.FromARGB(128, 64, 0)
		Me.FrCompActe.Size = New System.Drawing.Size(465, 177)
		Me.FrCompActe.Location = New System.Drawing.Point(8, 8)
		Me.FrCompActe.TabIndex = 4
		Me.FrCompActe.Visible = False
		Me.FrCompActe.BackColor = System.Drawing.SystemColors.Control
		Me.FrCompActe.Enabled = True
		Me.FrCompActe.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrCompActe.Padding = New System.Windows.Forms.Padding(0)
		Me.FrCompActe.Name = "FrCompActe"
		Me.cnomenclature.Size = New System.Drawing.Size(337, 21)
		Me.cnomenclature.Location = New System.Drawing.Point(96, 96)
		Me.cnomenclature.TabIndex = 8
		Me.cnomenclature.Text = "cnomenclature"
		Me.cnomenclature.BackColor = System.Drawing.SystemColors.Window
		Me.cnomenclature.CausesValidation = True
		Me.cnomenclature.Enabled = True
		Me.cnomenclature.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cnomenclature.IntegralHeight = True
		Me.cnomenclature.Cursor = System.Windows.Forms.Cursors.Default
		Me.cnomenclature.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cnomenclature.Sorted = False
		Me.cnomenclature.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
		Me.cnomenclature.TabStop = True
		Me.cnomenclature.Visible = True
		Me.cnomenclature.Name = "cnomenclature"
		Me.Ccomplement.Size = New System.Drawing.Size(337, 24)
		Me.Ccomplement.Location = New System.Drawing.Point(96, 40)
		Me.Ccomplement.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Ccomplement.TabIndex = 5
		Me.Ccomplement.BackColor = System.Drawing.SystemColors.Window
		Me.Ccomplement.CausesValidation = True
		Me.Ccomplement.Enabled = True
		Me.Ccomplement.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Ccomplement.IntegralHeight = True
		Me.Ccomplement.Cursor = System.Windows.Forms.Cursors.Default
		Me.Ccomplement.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Ccomplement.Sorted = False
		Me.Ccomplement.TabStop = True
		Me.Ccomplement.Visible = True
		Me.Ccomplement.Name = "Ccomplement"
		Me.Label2.Text = "Acte"
		Me.Label2.Size = New System.Drawing.Size(41, 17)
		Me.Label2.Location = New System.Drawing.Point(24, 104)
		Me.Label2.TabIndex = 7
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
		Me.Label1.Text = "Complément"
		Me.Label1.Size = New System.Drawing.Size(65, 17)
		Me.Label1.Location = New System.Drawing.Point(24, 48)
		Me.Label1.TabIndex = 6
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
		Me.Controls.Add(FrSuivi)
		Me.Controls.Add(Bok)
		Me.Controls.Add(Bannule)
		Me.Controls.Add(FrCompActe)
		Me.FrSuivi.Controls.Add(TSuivi)
		Me.FrCompActe.Controls.Add(cnomenclature)
		Me.FrCompActe.Controls.Add(Ccomplement)
		Me.FrCompActe.Controls.Add(Label2)
		Me.FrCompActe.Controls.Add(Label1)
		Me.FrSuivi.ResumeLayout(False)
		Me.FrCompActe.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
