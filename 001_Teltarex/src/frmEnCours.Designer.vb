<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnCours
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Overloads Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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
	Public WithEvents TBaseMed As System.Windows.Forms.TextBox
    Public WithEvents TDateFin As System.Windows.Forms.TextBox
	Public WithEvents TDateDebut As System.Windows.Forms.TextBox
	Public WithEvents CNom As System.Windows.Forms.ComboBox
	Public WithEvents BEnregistrer As System.Windows.Forms.Button
	Public WithEvents BTerminer As System.Windows.Forms.Button
	Public WithEvents BAnnuler As System.Windows.Forms.Button
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents LerrDate As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents SModifTraitement As System.Windows.Forms.GroupBox
	Public WithEvents ok As System.Windows.Forms.Button
	Public WithEvents Texte As System.Windows.Forms.TextBox
	Public WithEvents BModifier As System.Windows.Forms.Button
	Public WithEvents BImprime As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SModifTraitement = New System.Windows.Forms.GroupBox()
        Me.TBaseMed = New System.Windows.Forms.TextBox()
        Me.TDateFin = New System.Windows.Forms.TextBox()
        Me.TDateDebut = New System.Windows.Forms.TextBox()
        Me.CNom = New System.Windows.Forms.ComboBox()
        Me.BEnregistrer = New System.Windows.Forms.Button()
        Me.BTerminer = New System.Windows.Forms.Button()
        Me.BAnnuler = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LerrDate = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ok = New System.Windows.Forms.Button()
        Me.Texte = New System.Windows.Forms.TextBox()
        Me.BModifier = New System.Windows.Forms.Button()
        Me.BImprime = New System.Windows.Forms.Button()
        Me.SModifTraitement.SuspendLayout()
        Me.SuspendLayout()
        '
        'SModifTraitement
        '
        Me.SModifTraitement.Controls.Add(Me.TBaseMed)
        Me.SModifTraitement.Controls.Add(Me.TDateFin)
        Me.SModifTraitement.Controls.Add(Me.TDateDebut)
        Me.SModifTraitement.Controls.Add(Me.CNom)
        Me.SModifTraitement.Controls.Add(Me.BEnregistrer)
        Me.SModifTraitement.Controls.Add(Me.BTerminer)
        Me.SModifTraitement.Controls.Add(Me.BAnnuler)
        Me.SModifTraitement.Controls.Add(Me.Label3)
        Me.SModifTraitement.Controls.Add(Me.LerrDate)
        Me.SModifTraitement.Controls.Add(Me.Label2)
        Me.SModifTraitement.Controls.Add(Me.Label1)
        Me.SModifTraitement.Location = New System.Drawing.Point(21, 262)
        Me.SModifTraitement.Name = "SModifTraitement"
        Me.SModifTraitement.Size = New System.Drawing.Size(669, 169)
        Me.SModifTraitement.TabIndex = 2
        Me.SModifTraitement.TabStop = False
        '
        'TBaseMed
        '
        Me.TBaseMed.AcceptsReturn = True
        Me.TBaseMed.BackColor = System.Drawing.SystemColors.Window
        Me.TBaseMed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TBaseMed.Enabled = False
        Me.TBaseMed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TBaseMed.Location = New System.Drawing.Point(470, 75)
        Me.TBaseMed.MaxLength = 0
        Me.TBaseMed.Name = "TBaseMed"
        Me.TBaseMed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TBaseMed.Size = New System.Drawing.Size(176, 21)
        Me.TBaseMed.TabIndex = 14
        '
        'TDateFin
        '
        Me.TDateFin.AcceptsReturn = True
        Me.TDateFin.BackColor = System.Drawing.SystemColors.Window
        Me.TDateFin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TDateFin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TDateFin.Location = New System.Drawing.Point(275, 75)
        Me.TDateFin.MaxLength = 0
        Me.TDateFin.Name = "TDateFin"
        Me.TDateFin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TDateFin.Size = New System.Drawing.Size(79, 21)
        Me.TDateFin.TabIndex = 13
        '
        'TDateDebut
        '
        Me.TDateDebut.AcceptsReturn = True
        Me.TDateDebut.BackColor = System.Drawing.SystemColors.Window
        Me.TDateDebut.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TDateDebut.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TDateDebut.Location = New System.Drawing.Point(99, 75)
        Me.TDateDebut.MaxLength = 0
        Me.TDateDebut.Name = "TDateDebut"
        Me.TDateDebut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TDateDebut.Size = New System.Drawing.Size(79, 21)
        Me.TDateDebut.TabIndex = 5
        '
        'CNom
        '
        Me.CNom.BackColor = System.Drawing.SystemColors.Window
        Me.CNom.Cursor = System.Windows.Forms.Cursors.Default
        Me.CNom.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CNom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CNom.Location = New System.Drawing.Point(25, 39)
        Me.CNom.Name = "CNom"
        Me.CNom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CNom.Size = New System.Drawing.Size(626, 22)
        Me.CNom.TabIndex = 3
        '
        'BEnregistrer
        '
        Me.BEnregistrer.Location = New System.Drawing.Point(278, 129)
        Me.BEnregistrer.Name = "BEnregistrer"
        Me.BEnregistrer.Size = New System.Drawing.Size(85, 24)
        Me.BEnregistrer.TabIndex = 8
        Me.BEnregistrer.Text = "Enregistrer"
        '
        'BTerminer
        '
        Me.BTerminer.Location = New System.Drawing.Point(451, 129)
        Me.BTerminer.Name = "BTerminer"
        Me.BTerminer.Size = New System.Drawing.Size(85, 24)
        Me.BTerminer.TabIndex = 9
        Me.BTerminer.Text = "Terminer"
        '
        'BAnnuler
        '
        Me.BAnnuler.Location = New System.Drawing.Point(106, 129)
        Me.BAnnuler.Name = "BAnnuler"
        Me.BAnnuler.Size = New System.Drawing.Size(85, 24)
        Me.BAnnuler.TabIndex = 10
        Me.BAnnuler.Text = "Annuler"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(379, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(78, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Base de Ref. : "
        '
        'LerrDate
        '
        Me.LerrDate.AutoSize = True
        Me.LerrDate.BackColor = System.Drawing.SystemColors.Control
        Me.LerrDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LerrDate.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LerrDate.ForeColor = System.Drawing.Color.Red
        Me.LerrDate.Location = New System.Drawing.Point(78, 102)
        Me.LerrDate.Name = "LerrDate"
        Me.LerrDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LerrDate.Size = New System.Drawing.Size(212, 16)
        Me.LerrDate.TabIndex = 12
        Me.LerrDate.Text = "Date de Fin avant Date de début"
        Me.LerrDate.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(203, 79)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "Date fin : "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(21, 79)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(69, 13)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "Date début : "
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(514, 478)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.TabIndex = 0
        Me.ok.Text = "OK"
        '
        'Texte
        '
        Me.Texte.AcceptsReturn = True
        Me.Texte.BackColor = System.Drawing.SystemColors.Window
        Me.Texte.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Texte.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Texte.Location = New System.Drawing.Point(12, 8)
        Me.Texte.MaxLength = 0
        Me.Texte.Multiline = True
        Me.Texte.Name = "Texte"
        Me.Texte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Texte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Texte.Size = New System.Drawing.Size(728, 467)
        Me.Texte.TabIndex = 1
        '
        'BModifier
        '
        Me.BModifier.Location = New System.Drawing.Point(136, 481)
        Me.BModifier.Name = "BModifier"
        Me.BModifier.Size = New System.Drawing.Size(138, 24)
        Me.BModifier.TabIndex = 4
        Me.BModifier.Text = "Modifier Traitement"
        '
        'BImprime
        '
        Me.BImprime.Location = New System.Drawing.Point(319, 480)
        Me.BImprime.Name = "BImprime"
        Me.BImprime.Size = New System.Drawing.Size(138, 24)
        Me.BImprime.TabIndex = 11
        Me.BImprime.Text = "Imprimer Traitement"
        '
        'frmEnCours
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(748, 510)
        Me.ControlBox = False
        Me.Controls.Add(Me.SModifTraitement)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.Texte)
        Me.Controls.Add(Me.BModifier)
        Me.Controls.Add(Me.BImprime)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(19, 168)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEnCours"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Traitement En Cours de "
        Me.SModifTraitement.ResumeLayout(False)
        Me.SModifTraitement.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
