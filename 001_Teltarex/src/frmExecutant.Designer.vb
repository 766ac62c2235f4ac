<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmExecutant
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
Public WithEvents Cspecialite As System.Windows.Forms.ComboBox
Public WithEvents Cconvention As System.Windows.Forms.ComboBox
Public WithEvents ctarif As System.Windows.Forms.ComboBox
Public WithEvents TNumIdentification As System.Windows.Forms.TextBox
Public WithEvents CExercice As System.Windows.Forms.ComboBox
Public WithEvents annule As System.Windows.Forms.Button
Public WithEvents retour As System.Windows.Forms.Button
Public WithEvents bCPS As System.Windows.Forms.Button
Public WithEvents labLecture As System.Windows.Forms.Label
Public WithEvents lspecialite As System.Windows.Forms.Label
Public WithEvents Label2 As System.Windows.Forms.Label
Public WithEvents Label3 As System.Windows.Forms.Label
Public WithEvents Label5 As System.Windows.Forms.Label
Public WithEvents Label7 As System.Windows.Forms.Label
'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
'Elle peut être modifiée à l'aide du Concepteur Windows Form.
'Ne la modifiez pas à l'aide de l'éditeur de code.
<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.Cspecialite = New System.Windows.Forms.ComboBox
		Me.Cconvention = New System.Windows.Forms.ComboBox
		Me.ctarif = New System.Windows.Forms.ComboBox
		Me.TNumIdentification = New System.Windows.Forms.TextBox
		Me.CExercice = New System.Windows.Forms.ComboBox
		Me.annule = New System.Windows.Forms.Button
		Me.retour = New System.Windows.Forms.Button
		Me.bCPS = New System.Windows.Forms.Button
		Me.labLecture = New System.Windows.Forms.Label
		Me.lspecialite = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
        Me.StructureTxt = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.RPPSTxt = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Cspecialite
        '
        Me.Cspecialite.BackColor = System.Drawing.SystemColors.Window
        Me.Cspecialite.Cursor = System.Windows.Forms.Cursors.Default
        Me.Cspecialite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Cspecialite.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Cspecialite.Location = New System.Drawing.Point(128, 48)
		Me.Cspecialite.Name = "Cspecialite"
		Me.Cspecialite.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cspecialite.Size = New System.Drawing.Size(287, 21)
		Me.Cspecialite.Sorted = True
		Me.Cspecialite.TabIndex = 4
		'
		'Cconvention
		'
		Me.Cconvention.BackColor = System.Drawing.SystemColors.Window
		Me.Cconvention.Cursor = System.Windows.Forms.Cursors.Default
		Me.Cconvention.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.Cconvention.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Cconvention.Location = New System.Drawing.Point(128, 80)
		Me.Cconvention.Name = "Cconvention"
		Me.Cconvention.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Cconvention.Size = New System.Drawing.Size(287, 21)
		Me.Cconvention.TabIndex = 3
		'
		'ctarif
		'
		Me.ctarif.BackColor = System.Drawing.SystemColors.Window
		Me.ctarif.Cursor = System.Windows.Forms.Cursors.Default
		Me.ctarif.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.ctarif.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ctarif.Location = New System.Drawing.Point(128, 112)
		Me.ctarif.Name = "ctarif"
		Me.ctarif.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ctarif.Size = New System.Drawing.Size(287, 21)
		Me.ctarif.Sorted = True
		Me.ctarif.TabIndex = 2
		'
		'TNumIdentification
		'
		Me.TNumIdentification.AcceptsReturn = True
		Me.TNumIdentification.BackColor = System.Drawing.Color.White
		Me.TNumIdentification.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.TNumIdentification.ForeColor = System.Drawing.SystemColors.WindowText
		Me.TNumIdentification.Location = New System.Drawing.Point(128, 13)
        Me.TNumIdentification.MaxLength = 0
		Me.TNumIdentification.Name = "TNumIdentification"
		Me.TNumIdentification.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TNumIdentification.Size = New System.Drawing.Size(106, 22)
		Me.TNumIdentification.TabIndex = 1
		'
		'CExercice
		'
		Me.CExercice.BackColor = System.Drawing.SystemColors.Window
		Me.CExercice.Cursor = System.Windows.Forms.Cursors.Default
		Me.CExercice.ForeColor = System.Drawing.Color.Black
		Me.CExercice.Items.AddRange(New Object(){"L", "S", "R", "  "})
		Me.CExercice.Location = New System.Drawing.Point(128, 144)
		Me.CExercice.Name = "CExercice"
		Me.CExercice.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.CExercice.Size = New System.Drawing.Size(39, 21)
		Me.CExercice.TabIndex = 0
		Me.CExercice.Text = "CExercice"
		'
		'annule
		'
		Me.annule.BackColor = System.Drawing.SystemColors.Control
		Me.annule.Cursor = System.Windows.Forms.Cursors.Default
		Me.annule.ForeColor = System.Drawing.SystemColors.ControlText
		Me.annule.Location = New System.Drawing.Point(35, 252)
		Me.annule.Name = "annule"
		Me.annule.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.annule.Size = New System.Drawing.Size(85, 24)
		Me.annule.TabIndex = 10
		Me.annule.Text = "Annuler"
		Me.annule.UseVisualStyleBackColor = False
		'
		'retour
		'
		Me.retour.BackColor = System.Drawing.SystemColors.Control
		Me.retour.Cursor = System.Windows.Forms.Cursors.Default
		Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
		Me.retour.Location = New System.Drawing.Point(331, 252)
		Me.retour.Name = "retour"
		Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.retour.Size = New System.Drawing.Size(85, 24)
		Me.retour.TabIndex = 11
		Me.retour.Text = "Retour"
		Me.retour.UseVisualStyleBackColor = False
		'
		'bCPS
		'
		Me.bCPS.BackColor = System.Drawing.SystemColors.Control
		Me.bCPS.Cursor = System.Windows.Forms.Cursors.Default
		Me.bCPS.ForeColor = System.Drawing.SystemColors.ControlText
		Me.bCPS.Location = New System.Drawing.Point(163, 252)
		Me.bCPS.Name = "bCPS"
		Me.bCPS.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.bCPS.Size = New System.Drawing.Size(125, 24)
		Me.bCPS.TabIndex = 12
		Me.bCPS.Text = "Lire CPx Executant"
		Me.bCPS.UseVisualStyleBackColor = False
		'
		'labLecture
		'
		Me.labLecture.BackColor = System.Drawing.SystemColors.Control
		Me.labLecture.Cursor = System.Windows.Forms.Cursors.Default
		Me.labLecture.ForeColor = System.Drawing.Color.Blue
		Me.labLecture.Location = New System.Drawing.Point(74, 288)
		Me.labLecture.Name = "labLecture"
		Me.labLecture.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.labLecture.Size = New System.Drawing.Size(297, 17)
		Me.labLecture.TabIndex = 13
		Me.labLecture.Text = "Lecture de la carte CPx de l'exécutant en cours ..."
		Me.labLecture.Visible = False
		'
		'lspecialite
		'
		Me.lspecialite.AutoSize = True
		Me.lspecialite.BackColor = System.Drawing.SystemColors.Control
		Me.lspecialite.Cursor = System.Windows.Forms.Cursors.Default
		Me.lspecialite.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lspecialite.Location = New System.Drawing.Point(32, 56)
		Me.lspecialite.Name = "lspecialite"
		Me.lspecialite.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lspecialite.Size = New System.Drawing.Size(59, 13)
		Me.lspecialite.TabIndex = 9
		Me.lspecialite.Text = "Spécialité :"
		'
		'Label2
		'
		Me.Label2.AutoSize = True
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(32, 88)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(67, 13)
		Me.Label2.TabIndex = 8
		Me.Label2.Text = "Convention :"
		'
		'Label3
		'
		Me.Label3.AutoSize = True
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(32, 120)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(75, 13)
		Me.Label3.TabIndex = 7
		Me.Label3.Text = "Zone tarifaire :"
		'
		'Label5
		'
		Me.Label5.AutoSize = True
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(32, 18)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(95, 13)
		Me.Label5.TabIndex = 6
		Me.Label5.Text = "N° d'identification :"
		'
		'Label7
		'
		Me.Label7.AutoSize = True
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.ForeColor = System.Drawing.Color.Black
		Me.Label7.Location = New System.Drawing.Point(32, 152)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(54, 13)
		Me.Label7.TabIndex = 5
		Me.Label7.Text = "Exercice :"
		'
		'StructureTxt
		'
		Me.StructureTxt.AcceptsReturn = True
		Me.StructureTxt.BackColor = System.Drawing.SystemColors.Window
		Me.StructureTxt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.StructureTxt.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.StructureTxt.ForeColor = System.Drawing.SystemColors.WindowText
		Me.StructureTxt.Location = New System.Drawing.Point(128, 216)
		Me.StructureTxt.MaxLength = 14
		Me.StructureTxt.Name = "StructureTxt"
		Me.StructureTxt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StructureTxt.Size = New System.Drawing.Size(114, 20)
		Me.StructureTxt.TabIndex = 114
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(32, 218)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(86, 13)
		Me.Label1.TabIndex = 115
		Me.Label1.Text = "N° de Structure :"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'RPPSTxt
		'
		Me.RPPSTxt.AcceptsReturn = True
		Me.RPPSTxt.BackColor = System.Drawing.SystemColors.Window
		Me.RPPSTxt.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.RPPSTxt.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.RPPSTxt.ForeColor = System.Drawing.SystemColors.WindowText
		Me.RPPSTxt.Location = New System.Drawing.Point(128, 181)
		Me.RPPSTxt.MaxLength = 11
		Me.RPPSTxt.Name = "RPPSTxt"
		Me.RPPSTxt.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.RPPSTxt.Size = New System.Drawing.Size(114, 20)
		Me.RPPSTxt.TabIndex = 112
		'
		'Label4
		'
		Me.Label4.AutoSize = True
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(32, 183)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(82, 13)
		Me.Label4.TabIndex = 113
		Me.Label4.Text = "Numéro RPPS :"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'frmExecutant
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(463, 320)
		Me.ControlBox = False
		Me.Controls.Add(Me.StructureTxt)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.RPPSTxt)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Cspecialite)
		Me.Controls.Add(Me.Cconvention)
		Me.Controls.Add(Me.ctarif)
		Me.Controls.Add(Me.TNumIdentification)
		Me.Controls.Add(Me.CExercice)
		Me.Controls.Add(Me.annule)
		Me.Controls.Add(Me.retour)
		Me.Controls.Add(Me.bCPS)
		Me.Controls.Add(Me.labLecture)
		Me.Controls.Add(Me.lspecialite)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label7)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmExecutant"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "Identification de l'exécutant de l'acte"
		Me.ResumeLayout(False)
		Me.PerformLayout()

End Sub
    Public WithEvents StructureTxt As System.Windows.Forms.TextBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents RPPSTxt As System.Windows.Forms.TextBox
    Public WithEvents Label4 As System.Windows.Forms.Label
#End Region 
End Class
