<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmoptim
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
	Public WithEvents Lequ As System.Windows.Forms.ListBox
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
	Public WithEvents tmed As System.Windows.Forms.Label
	Public WithEvents SSFrame2 As System.Windows.Forms.GroupBox
	Public WithEvents annule As System.Windows.Forms.Button
	Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.SSFrame1 = New System.Windows.Forms.GroupBox()
        Me.Lequ = New System.Windows.Forms.ListBox()
        Me._Label1_0 = New System.Windows.Forms.Label()
        Me.SSFrame2 = New System.Windows.Forms.GroupBox()
        Me.tmed = New System.Windows.Forms.Label()
        Me.annule = New System.Windows.Forms.Button()
        Me.ok = New System.Windows.Forms.Button()
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.SSFrame1.SuspendLayout()
        Me.SSFrame2.SuspendLayout()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SSFrame1
        '
        Me.SSFrame1.Controls.Add(Me.Lequ)
        Me.SSFrame1.Controls.Add(Me._Label1_0)
        Me.SSFrame1.Location = New System.Drawing.Point(6, 66)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Size = New System.Drawing.Size(745, 351)
        Me.SSFrame1.TabIndex = 3
        Me.SSFrame1.TabStop = False
        Me.SSFrame1.Text = "Médicaments strictement équivalents au médicament appelé (composition et voie d'a" &
    "dministration)"
        '
        'Lequ
        '
        Me.Lequ.BackColor = System.Drawing.SystemColors.Window
        Me.Lequ.Cursor = System.Windows.Forms.Cursors.Default
        Me.Lequ.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Lequ.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Lequ.ItemHeight = 14
        Me.Lequ.Location = New System.Drawing.Point(10, 40)
        Me.Lequ.Name = "Lequ"
        Me.Lequ.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Lequ.Size = New System.Drawing.Size(725, 298)
        Me.Lequ.TabIndex = 1
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(12, 22)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(725, 15)
        Me._Label1_0.TabIndex = 6
        Me._Label1_0.Text = "Médicaments équivalents                                                                              Prix de la boite     Prix de l'unité de prise  Remboursement"
        '
        'SSFrame2
        '
        Me.SSFrame2.Controls.Add(Me.tmed)
        Me.SSFrame2.Location = New System.Drawing.Point(6, 6)
        Me.SSFrame2.Name = "SSFrame2"
        Me.SSFrame2.Size = New System.Drawing.Size(745, 57)
        Me.SSFrame2.TabIndex = 4
        Me.SSFrame2.TabStop = False
        Me.SSFrame2.Text = "Médicament appelé"
        '
        'tmed
        '
        Me.tmed.BackColor = System.Drawing.SystemColors.Control
        Me.tmed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.tmed.Cursor = System.Windows.Forms.Cursors.Default
        Me.tmed.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tmed.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tmed.Location = New System.Drawing.Point(8, 22)
        Me.tmed.Name = "tmed"
        Me.tmed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tmed.Size = New System.Drawing.Size(727, 23)
        Me.tmed.TabIndex = 5
        Me.tmed.Text = "Label1"
        '
        'annule
        '
        Me.annule.Location = New System.Drawing.Point(440, 426)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(85, 24)
        Me.annule.TabIndex = 2
        Me.annule.Text = "Annuler"
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(222, 426)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.TabIndex = 0
        Me.ok.Text = "OK"
        '
        'frmoptim
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(759, 458)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSFrame1)
        Me.Controls.Add(Me.SSFrame2)
        Me.Controls.Add(Me.annule)
        Me.Controls.Add(Me.ok)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(11, 104)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmoptim"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Optimisation des prescriptions médicamenteuses"
        Me.SSFrame1.ResumeLayout(False)
        Me.SSFrame2.ResumeLayout(False)
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
