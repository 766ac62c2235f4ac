<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmselvar
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents selectionne As System.Windows.Forms.Button
    Public WithEvents _x_1 As System.Windows.Forms.GroupBox
    Public WithEvents _classe_0 As System.Windows.Forms.RadioButton
    Public WithEvents _classe_4 As System.Windows.Forms.RadioButton
    Public WithEvents _classe_9 As System.Windows.Forms.RadioButton
    Public WithEvents _classe_1 As System.Windows.Forms.RadioButton
    Public WithEvents _x_2 As System.Windows.Forms.GroupBox
    Public WithEvents lnom As System.Windows.Forms.ListBox
    Public WithEvents _x_0 As System.Windows.Forms.GroupBox
	'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
	'Elle peut être modifiée à l'aide du Concepteur Windows Form.
	'Ne la modifiez pas à l'aide de l'éditeur de code.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmselvar))
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me._x_1 = New System.Windows.Forms.GroupBox
        Me.annule = New System.Windows.Forms.Button
        Me.selectionne = New System.Windows.Forms.Button
        Me._x_2 = New System.Windows.Forms.GroupBox
        Me._classe_0 = New System.Windows.Forms.RadioButton
        Me._classe_4 = New System.Windows.Forms.RadioButton
        Me._classe_9 = New System.Windows.Forms.RadioButton
        Me._classe_1 = New System.Windows.Forms.RadioButton
        Me._x_0 = New System.Windows.Forms.GroupBox
        Me.lnom = New System.Windows.Forms.ListBox
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmselvar
        '
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.Text = "selection d'une variable"
        Me.ClientSize = New System.Drawing.Size(362, 395)
        Me.Location = New System.Drawing.Point(210, 104)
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
        Me.Name = "frmselvar"
        '
        '_x_1
        '
        Me._x_1.Text = ""
        Me._x_1.Size = New System.Drawing.Size(353, 41)
        Me._x_1.Location = New System.Drawing.Point(4, 350)
        Me._x_1.TabIndex = 7
        Me._x_1.Name = "_x_1"
        '
        'annule
        '
        Me.annule.Text = "Annuler"
        Me.annule.Size = New System.Drawing.Size(101, 21)
        Me.annule.Location = New System.Drawing.Point(232, 12)
        Me.annule.TabIndex = 9
        Me.annule.Name = "annule"
        '
        'selectionne
        '
        Me.selectionne.Text = "Sélectionner"
        Me.selectionne.Size = New System.Drawing.Size(101, 21)
        Me.selectionne.Location = New System.Drawing.Point(22, 12)
        Me.selectionne.TabIndex = 8
        Me.selectionne.Name = "selectionne"
        '
        '_x_2
        '
        Me._x_2.Text = ""
        Me._x_2.Size = New System.Drawing.Size(353, 45)
        Me._x_2.Location = New System.Drawing.Point(4, 4)
        Me._x_2.TabIndex = 1
        Me._x_2.Name = "_x_2"
        '
        '_classe_0
        '
        Me._classe_0.Text = "Maquette en cours"
        Me._classe_0.Size = New System.Drawing.Size(105, 13)
        Me._classe_0.Location = New System.Drawing.Point(16, 20)
        Me._classe_0.TabIndex = 5
        Me._classe_0.Name = "_classe_0"
        '
        '_classe_4
        '
        Me._classe_4.Text = "Biologique"
        Me._classe_4.Size = New System.Drawing.Size(69, 13)
        Me._classe_4.Location = New System.Drawing.Point(244, 20)
        Me._classe_4.TabIndex = 4
        Me._classe_4.Name = "_classe_4"
        '
        '_classe_9
        '
        Me._classe_9.Text = "Générale"
        Me._classe_9.Size = New System.Drawing.Size(69, 13)
        Me._classe_9.Location = New System.Drawing.Point(160, 20)
        Me._classe_9.TabIndex = 3
        Me._classe_9.Name = "_classe_9"
        '
        '_classe_1
        '
        Me._classe_1.Text = "Maquette"
        Me._classe_1.Size = New System.Drawing.Size(65, 13)
        Me._classe_1.Location = New System.Drawing.Point(280, 20)
        Me._classe_1.TabIndex = 2
        Me._classe_1.Visible = False
        Me._classe_1.Name = "_classe_1"
        '
        '_x_0
        '
        Me._x_0.Text = ""
        Me._x_0.Size = New System.Drawing.Size(353, 297)
        Me._x_0.Location = New System.Drawing.Point(4, 52)
        Me._x_0.TabIndex = 0
        Me._x_0.Name = "_x_0"
        '
        'lnom
        '
        Me.lnom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lnom.Size = New System.Drawing.Size(337, 265)
        Me.lnom.Location = New System.Drawing.Point(8, 22)
        Me.lnom.Sorted = True
        Me.lnom.TabIndex = 6
        Me.lnom.BackColor = System.Drawing.SystemColors.Window
        Me.lnom.CausesValidation = True
        Me.lnom.Enabled = True
        Me.lnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lnom.IntegralHeight = True
        Me.lnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.lnom.SelectionMode = System.Windows.Forms.SelectionMode.One
        Me.lnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lnom.TabStop = True
        Me.lnom.Visible = True
        Me.lnom.MultiColumn = False
        Me.lnom.Name = "lnom"
        Me.Controls.Add(_x_1)
        Me.Controls.Add(_x_2)
        Me.Controls.Add(_x_0)
        Me._x_1.Controls.Add(annule)
        Me._x_1.Controls.Add(selectionne)
        Me._x_2.Controls.Add(_classe_0)
        Me._x_2.Controls.Add(_classe_4)
        Me._x_2.Controls.Add(_classe_9)
        Me._x_2.Controls.Add(_classe_1)
        Me._x_0.Controls.Add(lnom)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    End Class
