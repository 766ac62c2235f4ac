<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmterrain
#Region "Code généré par le Concepteur Windows Form "
	Inherits System.Windows.Forms.Form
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
	'Requise par le Concepteur Windows Form
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents _var_11 As System.Windows.Forms.CheckBox
	Public WithEvents _var_30 As System.Windows.Forms.CheckBox
	Public WithEvents _var_13 As System.Windows.Forms.CheckBox
	Public WithEvents _var_14 As System.Windows.Forms.CheckBox
	Public WithEvents _var_33 As System.Windows.Forms.CheckBox
	Public WithEvents _var_5 As System.Windows.Forms.CheckBox
	Public WithEvents _var_8 As System.Windows.Forms.CheckBox
	Public WithEvents _var_6 As System.Windows.Forms.CheckBox
	Public WithEvents _var_1 As System.Windows.Forms.CheckBox
	Public WithEvents _var_3 As System.Windows.Forms.CheckBox
	Public WithEvents _var_0 As System.Windows.Forms.CheckBox
	Public WithEvents _var_2 As System.Windows.Forms.CheckBox
	Public WithEvents _var_22 As System.Windows.Forms.CheckBox
	Public WithEvents _var_32 As System.Windows.Forms.CheckBox
	Public WithEvents _var_17 As System.Windows.Forms.CheckBox
	Public WithEvents _var_7 As System.Windows.Forms.CheckBox
	Public WithEvents _var_12 As System.Windows.Forms.CheckBox
	Public WithEvents _var_9 As System.Windows.Forms.CheckBox
	Public WithEvents _var_10 As System.Windows.Forms.CheckBox
	Public WithEvents _var_18 As System.Windows.Forms.CheckBox
	Public WithEvents _var_31 As System.Windows.Forms.CheckBox
	Public WithEvents _var_34 As System.Windows.Forms.CheckBox
	Public WithEvents _var_4 As System.Windows.Forms.CheckBox
	Public WithEvents _var_23 As System.Windows.Forms.CheckBox
	Public WithEvents _var_25 As System.Windows.Forms.CheckBox
	Public WithEvents _var_16 As System.Windows.Forms.CheckBox
	Public WithEvents _x_0 As System.Windows.Forms.GroupBox
	Public WithEvents _var_35 As System.Windows.Forms.CheckBox
	Public WithEvents _var_26 As System.Windows.Forms.CheckBox
	Public WithEvents _var_19 As System.Windows.Forms.CheckBox
	Public WithEvents _var_24 As System.Windows.Forms.CheckBox
	Public WithEvents _var_21 As System.Windows.Forms.CheckBox
	Public WithEvents _var_29 As System.Windows.Forms.CheckBox
	Public WithEvents _var_27 As System.Windows.Forms.CheckBox
	Public WithEvents _var_15 As System.Windows.Forms.CheckBox
	Public WithEvents _var_20 As System.Windows.Forms.CheckBox
	Public WithEvents _var_28 As System.Windows.Forms.CheckBox
	Public WithEvents _x_2 As System.Windows.Forms.GroupBox
	Public WithEvents annule_frm As System.Windows.Forms.Button
	Public WithEvents ok As System.Windows.Forms.Button
	'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
	'Elle peut être modifiée à l'aide du Concepteur Windows Form.
	'Ne la modifiez pas à l'aide de l'éditeur de code.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmterrain))
		Me.components = New System.ComponentModel.Container()
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me._x_0 = New System.Windows.Forms.GroupBox
		Me._var_11 = New System.Windows.Forms.CheckBox
		Me._var_30 = New System.Windows.Forms.CheckBox
		Me._var_13 = New System.Windows.Forms.CheckBox
		Me._var_14 = New System.Windows.Forms.CheckBox
		Me._var_33 = New System.Windows.Forms.CheckBox
		Me._var_5 = New System.Windows.Forms.CheckBox
		Me._var_8 = New System.Windows.Forms.CheckBox
		Me._var_6 = New System.Windows.Forms.CheckBox
		Me._var_1 = New System.Windows.Forms.CheckBox
		Me._var_3 = New System.Windows.Forms.CheckBox
		Me._var_0 = New System.Windows.Forms.CheckBox
		Me._var_2 = New System.Windows.Forms.CheckBox
		Me._var_22 = New System.Windows.Forms.CheckBox
		Me._var_32 = New System.Windows.Forms.CheckBox
		Me._var_17 = New System.Windows.Forms.CheckBox
		Me._var_7 = New System.Windows.Forms.CheckBox
		Me._var_12 = New System.Windows.Forms.CheckBox
		Me._var_9 = New System.Windows.Forms.CheckBox
		Me._var_10 = New System.Windows.Forms.CheckBox
		Me._var_18 = New System.Windows.Forms.CheckBox
		Me._var_31 = New System.Windows.Forms.CheckBox
		Me._var_34 = New System.Windows.Forms.CheckBox
		Me._var_4 = New System.Windows.Forms.CheckBox
		Me._var_23 = New System.Windows.Forms.CheckBox
		Me._var_25 = New System.Windows.Forms.CheckBox
		Me._var_16 = New System.Windows.Forms.CheckBox
		Me._x_2 = New System.Windows.Forms.GroupBox
		Me._var_35 = New System.Windows.Forms.CheckBox
		Me._var_26 = New System.Windows.Forms.CheckBox
		Me._var_19 = New System.Windows.Forms.CheckBox
		Me._var_24 = New System.Windows.Forms.CheckBox
		Me._var_21 = New System.Windows.Forms.CheckBox
		Me._var_29 = New System.Windows.Forms.CheckBox
		Me._var_27 = New System.Windows.Forms.CheckBox
		Me._var_15 = New System.Windows.Forms.CheckBox
		Me._var_20 = New System.Windows.Forms.CheckBox
		Me._var_28 = New System.Windows.Forms.CheckBox
		Me.annule_frm = New System.Windows.Forms.Button
		Me.ok = New System.Windows.Forms.Button
		Me.SuspendLayout()
		Me.ToolTip1.Active = True
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.BackColor = System.Drawing.SystemColors.ControlLightLight
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Text = "Terrains à risques"
		Me.ClientSize = New System.Drawing.Size(706, 439)
		Me.Location = New System.Drawing.Point(38, 115)
		Me.ControlBox = False
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.KeyPreview = True
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.ShowInTaskbar = False
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.Enabled = True
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.HelpButton = False
		Me.WindowState = System.Windows.Forms.FormWindowState.Normal
		Me.Name = "frmterrain"
		Me._x_0.Text = ""
		Me._x_0.Size = New System.Drawing.Size(594, 287)
		Me._x_0.Location = New System.Drawing.Point(6, 4)
		Me._x_0.TabIndex = 38
		Me._x_0.Name = "_x_0"
		Me._var_11.Size = New System.Drawing.Size(267, 17)
		Me._var_11.Location = New System.Drawing.Point(320, 260)
		Me._var_11.TabIndex = 25
		Me._var_11.Visible = False
		Me._var_11.Name = "_var_11"
		Me._var_30.Size = New System.Drawing.Size(267, 17)
		Me._var_30.Location = New System.Drawing.Point(320, 240)
		Me._var_30.TabIndex = 24
		Me._var_30.Visible = False
		Me._var_30.Name = "_var_30"
		Me._var_13.Size = New System.Drawing.Size(267, 17)
		Me._var_13.Location = New System.Drawing.Point(320, 220)
		Me._var_13.TabIndex = 23
		Me._var_13.Visible = False
		Me._var_13.Name = "_var_13"
		Me._var_14.Size = New System.Drawing.Size(267, 17)
		Me._var_14.Location = New System.Drawing.Point(320, 200)
		Me._var_14.TabIndex = 22
		Me._var_14.Visible = False
		Me._var_14.Name = "_var_14"
		Me._var_33.Size = New System.Drawing.Size(267, 17)
		Me._var_33.Location = New System.Drawing.Point(320, 180)
		Me._var_33.TabIndex = 21
		Me._var_33.Visible = False
		Me._var_33.Name = "_var_33"
		Me._var_5.Size = New System.Drawing.Size(267, 17)
		Me._var_5.Location = New System.Drawing.Point(320, 160)
		Me._var_5.TabIndex = 20
		Me._var_5.Visible = False
		Me._var_5.Name = "_var_5"
		Me._var_8.Size = New System.Drawing.Size(267, 17)
		Me._var_8.Location = New System.Drawing.Point(320, 140)
		Me._var_8.TabIndex = 19
		Me._var_8.Visible = False
		Me._var_8.Name = "_var_8"
		Me._var_6.Size = New System.Drawing.Size(267, 17)
		Me._var_6.Location = New System.Drawing.Point(320, 120)
		Me._var_6.TabIndex = 18
		Me._var_6.Visible = False
		Me._var_6.Name = "_var_6"
		Me._var_1.Size = New System.Drawing.Size(267, 17)
		Me._var_1.Location = New System.Drawing.Point(320, 100)
		Me._var_1.TabIndex = 17
		Me._var_1.Visible = False
		Me._var_1.Name = "_var_1"
		Me._var_3.Size = New System.Drawing.Size(267, 17)
		Me._var_3.Location = New System.Drawing.Point(320, 80)
		Me._var_3.TabIndex = 16
		Me._var_3.Visible = False
		Me._var_3.Name = "_var_3"
		Me._var_0.Size = New System.Drawing.Size(267, 17)
		Me._var_0.Location = New System.Drawing.Point(320, 60)
		Me._var_0.TabIndex = 15
		Me._var_0.Visible = False
		Me._var_0.Name = "_var_0"
		Me._var_2.Size = New System.Drawing.Size(267, 17)
		Me._var_2.Location = New System.Drawing.Point(320, 40)
		Me._var_2.TabIndex = 14
		Me._var_2.Visible = False
		Me._var_2.Name = "_var_2"
		Me._var_22.Size = New System.Drawing.Size(267, 17)
		Me._var_22.Location = New System.Drawing.Point(320, 20)
		Me._var_22.TabIndex = 13
		Me._var_22.Visible = False
		Me._var_22.Name = "_var_22"
		Me._var_32.Size = New System.Drawing.Size(267, 17)
		Me._var_32.Location = New System.Drawing.Point(10, 260)
		Me._var_32.TabIndex = 12
		Me._var_32.Visible = False
		Me._var_32.Name = "_var_32"
		Me._var_17.Size = New System.Drawing.Size(267, 17)
		Me._var_17.Location = New System.Drawing.Point(10, 240)
		Me._var_17.TabIndex = 11
		Me._var_17.Visible = False
		Me._var_17.Name = "_var_17"
		Me._var_7.Size = New System.Drawing.Size(267, 17)
		Me._var_7.Location = New System.Drawing.Point(10, 220)
		Me._var_7.TabIndex = 10
		Me._var_7.Visible = False
		Me._var_7.Name = "_var_7"
		Me._var_12.Size = New System.Drawing.Size(267, 17)
		Me._var_12.Location = New System.Drawing.Point(10, 200)
		Me._var_12.TabIndex = 9
		Me._var_12.Visible = False
		Me._var_12.Name = "_var_12"
		Me._var_9.Size = New System.Drawing.Size(267, 17)
		Me._var_9.Location = New System.Drawing.Point(10, 180)
		Me._var_9.TabIndex = 8
		Me._var_9.Visible = False
		Me._var_9.Name = "_var_9"
		Me._var_10.Size = New System.Drawing.Size(267, 17)
		Me._var_10.Location = New System.Drawing.Point(10, 160)
		Me._var_10.TabIndex = 7
		Me._var_10.Visible = False
		Me._var_10.Name = "_var_10"
		Me._var_18.Size = New System.Drawing.Size(267, 17)
		Me._var_18.Location = New System.Drawing.Point(10, 140)
		Me._var_18.TabIndex = 6
		Me._var_18.Visible = False
		Me._var_18.Name = "_var_18"
		Me._var_31.Size = New System.Drawing.Size(267, 17)
		Me._var_31.Location = New System.Drawing.Point(10, 120)
		Me._var_31.TabIndex = 5
		Me._var_31.Visible = False
		Me._var_31.Name = "_var_31"
		Me._var_34.Size = New System.Drawing.Size(267, 17)
		Me._var_34.Location = New System.Drawing.Point(10, 100)
		Me._var_34.TabIndex = 4
		Me._var_34.Visible = False
		Me._var_34.Name = "_var_34"
		Me._var_4.Size = New System.Drawing.Size(267, 17)
		Me._var_4.Location = New System.Drawing.Point(10, 80)
		Me._var_4.TabIndex = 3
		Me._var_4.Visible = False
		Me._var_4.Name = "_var_4"
		Me._var_23.Size = New System.Drawing.Size(267, 17)
		Me._var_23.Location = New System.Drawing.Point(10, 60)
		Me._var_23.TabIndex = 2
		Me._var_23.Visible = False
		Me._var_23.Name = "_var_23"
		Me._var_25.Size = New System.Drawing.Size(267, 17)
		Me._var_25.Location = New System.Drawing.Point(10, 40)
		Me._var_25.TabIndex = 1
		Me._var_25.Visible = False
		Me._var_25.Name = "_var_25"
		Me._var_16.Size = New System.Drawing.Size(267, 17)
		Me._var_16.Location = New System.Drawing.Point(10, 21)
		Me._var_16.TabIndex = 0
		Me._var_16.Visible = False
		Me._var_16.Name = "_var_16"
		Me._x_2.Text = ""
		Me._x_2.Size = New System.Drawing.Size(593, 131)
		Me._x_2.Location = New System.Drawing.Point(6, 294)
		Me._x_2.TabIndex = 39
		Me._x_2.Name = "_x_2"
		Me._var_35.Size = New System.Drawing.Size(267, 17)
		Me._var_35.Location = New System.Drawing.Point(320, 100)
		Me._var_35.TabIndex = 35
		Me._var_35.Visible = False
		Me._var_35.Name = "_var_35"
		Me._var_26.Size = New System.Drawing.Size(267, 17)
		Me._var_26.Location = New System.Drawing.Point(320, 80)
		Me._var_26.TabIndex = 34
		Me._var_26.Visible = False
		Me._var_26.Name = "_var_26"
		Me._var_19.Size = New System.Drawing.Size(267, 17)
		Me._var_19.Location = New System.Drawing.Point(320, 60)
		Me._var_19.TabIndex = 33
		Me._var_19.Visible = False
		Me._var_19.Name = "_var_19"
		Me._var_24.Size = New System.Drawing.Size(267, 17)
		Me._var_24.Location = New System.Drawing.Point(320, 40)
		Me._var_24.TabIndex = 32
		Me._var_24.Visible = False
		Me._var_24.Name = "_var_24"
		Me._var_21.Size = New System.Drawing.Size(267, 17)
		Me._var_21.Location = New System.Drawing.Point(320, 20)
		Me._var_21.TabIndex = 31
		Me._var_21.Visible = False
		Me._var_21.Name = "_var_21"
		Me._var_29.Size = New System.Drawing.Size(267, 17)
		Me._var_29.Location = New System.Drawing.Point(10, 100)
		Me._var_29.TabIndex = 30
		Me._var_29.Visible = False
		Me._var_29.Name = "_var_29"
		Me._var_27.Size = New System.Drawing.Size(267, 17)
		Me._var_27.Location = New System.Drawing.Point(10, 80)
		Me._var_27.TabIndex = 29
		Me._var_27.Visible = False
		Me._var_27.Name = "_var_27"
		Me._var_15.Size = New System.Drawing.Size(267, 17)
		Me._var_15.Location = New System.Drawing.Point(10, 60)
		Me._var_15.TabIndex = 28
		Me._var_15.Visible = False
		Me._var_15.Name = "_var_15"
		Me._var_20.Size = New System.Drawing.Size(267, 17)
		Me._var_20.Location = New System.Drawing.Point(10, 40)
		Me._var_20.TabIndex = 27
		Me._var_20.Visible = False
		Me._var_20.Name = "_var_20"
		Me._var_28.Size = New System.Drawing.Size(267, 17)
		Me._var_28.Location = New System.Drawing.Point(10, 20)
		Me._var_28.TabIndex = 26
		Me._var_28.Visible = False
		Me._var_28.Name = "_var_28"
		Me.annule_frm.Text = "Annuler"
		Me.annule_frm.Size = New System.Drawing.Size(85, 24)
		Me.annule_frm.Location = New System.Drawing.Point(610, 46)
		Me.annule_frm.TabIndex = 36
		Me.annule_frm.Name = "annule_frm"
		Me.ok.Text = "OK"
		Me.ok.Size = New System.Drawing.Size(85, 24)
		Me.ok.Location = New System.Drawing.Point(610, 14)
		Me.ok.TabIndex = 37
		Me.ok.Name = "ok"
		Me.Controls.Add(_x_0)
		Me.Controls.Add(_x_2)
		Me.Controls.Add(annule_frm)
		Me.Controls.Add(ok)
		Me._x_0.Controls.Add(_var_11)
		Me._x_0.Controls.Add(_var_30)
		Me._x_0.Controls.Add(_var_13)
		Me._x_0.Controls.Add(_var_14)
		Me._x_0.Controls.Add(_var_33)
		Me._x_0.Controls.Add(_var_5)
		Me._x_0.Controls.Add(_var_8)
		Me._x_0.Controls.Add(_var_6)
		Me._x_0.Controls.Add(_var_1)
		Me._x_0.Controls.Add(_var_3)
		Me._x_0.Controls.Add(_var_0)
		Me._x_0.Controls.Add(_var_2)
		Me._x_0.Controls.Add(_var_22)
		Me._x_0.Controls.Add(_var_32)
		Me._x_0.Controls.Add(_var_17)
		Me._x_0.Controls.Add(_var_7)
		Me._x_0.Controls.Add(_var_12)
		Me._x_0.Controls.Add(_var_9)
		Me._x_0.Controls.Add(_var_10)
		Me._x_0.Controls.Add(_var_18)
		Me._x_0.Controls.Add(_var_31)
		Me._x_0.Controls.Add(_var_34)
		Me._x_0.Controls.Add(_var_4)
		Me._x_0.Controls.Add(_var_23)
		Me._x_0.Controls.Add(_var_25)
		Me._x_0.Controls.Add(_var_16)
		Me._x_2.Controls.Add(_var_35)
		Me._x_2.Controls.Add(_var_26)
		Me._x_2.Controls.Add(_var_19)
		Me._x_2.Controls.Add(_var_24)
		Me._x_2.Controls.Add(_var_21)
		Me._x_2.Controls.Add(_var_29)
		Me._x_2.Controls.Add(_var_27)
		Me._x_2.Controls.Add(_var_15)
		Me._x_2.Controls.Add(_var_20)
		Me._x_2.Controls.Add(_var_28)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
#End Region 
End Class
