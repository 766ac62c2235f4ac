<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmvide
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		
		Me.MdiParent = FrmMdi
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
	Public WithEvents pmesure As System.Windows.Forms.PictureBox
	Public WithEvents Barret As System.Windows.Forms.Button
	Public WithEvents t_table As System.Windows.Forms.TextBox
	Public WithEvents compteur As System.Windows.Forms.Label
	Public WithEvents compteur_max As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents lcompteur As System.Windows.Forms.GroupBox
	Public WithEvents tautremess As System.Windows.Forms.Label
	Public WithEvents TextAvance As System.Windows.Forms.Label
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents lmessage As System.Windows.Forms.GroupBox
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmvide))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.pmesure = New System.Windows.Forms.PictureBox()
        Me.lmessage = New System.Windows.Forms.GroupBox()
        Me.TMessage = New System.Windows.Forms.Label()
        Me.Barret = New System.Windows.Forms.Button()
        Me.lcompteur = New System.Windows.Forms.GroupBox()
        Me.t_table = New System.Windows.Forms.TextBox()
        Me.compteur = New System.Windows.Forms.Label()
        Me.compteur_max = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tautremess = New System.Windows.Forms.Label()
        Me.TextAvance = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        CType(Me.pmesure, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lmessage.SuspendLayout()
        Me.lcompteur.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pmesure
        '
        Me.pmesure.BackColor = System.Drawing.SystemColors.Window
        Me.pmesure.Cursor = System.Windows.Forms.Cursors.Default
        Me.pmesure.ForeColor = System.Drawing.SystemColors.WindowText
        Me.pmesure.Location = New System.Drawing.Point(83, 86)
        Me.pmesure.Name = "pmesure"
        Me.pmesure.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.pmesure.Size = New System.Drawing.Size(405, 150)
        Me.pmesure.TabIndex = 10
        Me.pmesure.TabStop = False
        Me.pmesure.Visible = False
        '
        'lmessage
        '
        Me.lmessage.BackColor = System.Drawing.SystemColors.Control
        Me.lmessage.Controls.Add(Me.TMessage)
        Me.lmessage.Controls.Add(Me.Barret)
        Me.lmessage.Controls.Add(Me.lcompteur)
        Me.lmessage.Controls.Add(Me.tautremess)
        Me.lmessage.Controls.Add(Me.TextAvance)
        Me.lmessage.Controls.Add(Me.Image1)
        Me.lmessage.Location = New System.Drawing.Point(43, 139)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Size = New System.Drawing.Size(793, 51)
        Me.lmessage.TabIndex = 0
        Me.lmessage.TabStop = False
        Me.lmessage.Visible = False
        '
        'TMessage
        '
        Me.TMessage.AutoSize = True
        Me.TMessage.BackColor = System.Drawing.SystemColors.Control
        Me.TMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.TMessage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TMessage.Location = New System.Drawing.Point(61, 25)
        Me.TMessage.Name = "TMessage"
        Me.TMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TMessage.Size = New System.Drawing.Size(39, 14)
        Me.TMessage.TabIndex = 11
        Me.TMessage.Text = "Label1"
        '
        'Barret
        '
        Me.Barret.BackColor = System.Drawing.SystemColors.Control
        Me.Barret.Cursor = System.Windows.Forms.Cursors.Default
        Me.Barret.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Barret.Location = New System.Drawing.Point(511, 10)
        Me.Barret.Name = "Barret"
        Me.Barret.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Barret.Size = New System.Drawing.Size(96, 29)
        Me.Barret.TabIndex = 6
        Me.Barret.Text = "Arret"
        Me.Barret.UseVisualStyleBackColor = False
        Me.Barret.Visible = False
        '
        'lcompteur
        '
        Me.lcompteur.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.lcompteur.Controls.Add(Me.t_table)
        Me.lcompteur.Controls.Add(Me.compteur)
        Me.lcompteur.Controls.Add(Me.compteur_max)
        Me.lcompteur.Controls.Add(Me.Label4)
        Me.lcompteur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lcompteur.Location = New System.Drawing.Point(369, -3)
        Me.lcompteur.Name = "lcompteur"
        Me.lcompteur.Padding = New System.Windows.Forms.Padding(0)
        Me.lcompteur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lcompteur.Size = New System.Drawing.Size(138, 55)
        Me.lcompteur.TabIndex = 1
        Me.lcompteur.TabStop = False
        Me.lcompteur.Visible = False
        '
        't_table
        '
        Me.t_table.AcceptsReturn = True
        Me.t_table.BackColor = System.Drawing.SystemColors.Window
        Me.t_table.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.t_table.ForeColor = System.Drawing.SystemColors.WindowText
        Me.t_table.Location = New System.Drawing.Point(5, 11)
        Me.t_table.MaxLength = 0
        Me.t_table.Name = "t_table"
        Me.t_table.ReadOnly = True
        Me.t_table.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_table.Size = New System.Drawing.Size(129, 20)
        Me.t_table.TabIndex = 2
        '
        'compteur
        '
        Me.compteur.BackColor = System.Drawing.Color.White
        Me.compteur.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.compteur.Cursor = System.Windows.Forms.Cursors.Default
        Me.compteur.ForeColor = System.Drawing.SystemColors.ControlText
        Me.compteur.Location = New System.Drawing.Point(4, 30)
        Me.compteur.Name = "compteur"
        Me.compteur.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.compteur.Size = New System.Drawing.Size(57, 15)
        Me.compteur.TabIndex = 5
        '
        'compteur_max
        '
        Me.compteur_max.BackColor = System.Drawing.Color.White
        Me.compteur_max.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.compteur_max.Cursor = System.Windows.Forms.Cursors.Default
        Me.compteur_max.ForeColor = System.Drawing.SystemColors.ControlText
        Me.compteur_max.Location = New System.Drawing.Point(75, 30)
        Me.compteur_max.Name = "compteur_max"
        Me.compteur_max.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.compteur_max.Size = New System.Drawing.Size(57, 15)
        Me.compteur_max.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(68, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(12, 13)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "/"
        '
        'tautremess
        '
        Me.tautremess.BackColor = System.Drawing.Color.Transparent
        Me.tautremess.Cursor = System.Windows.Forms.Cursors.Default
        Me.tautremess.ForeColor = System.Drawing.Color.Red
        Me.tautremess.Location = New System.Drawing.Point(78, 7)
        Me.tautremess.Name = "tautremess"
        Me.tautremess.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tautremess.Size = New System.Drawing.Size(175, 12)
        Me.tautremess.TabIndex = 8
        Me.tautremess.Text = "CDC 1.40 : Etape N / Y"
        Me.tautremess.Visible = False
        '
        'TextAvance
        '
        Me.TextAvance.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TextAvance.Cursor = System.Windows.Forms.Cursors.Default
        Me.TextAvance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TextAvance.Location = New System.Drawing.Point(560, 8)
        Me.TextAvance.Name = "TextAvance"
        Me.TextAvance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TextAvance.Size = New System.Drawing.Size(33, 49)
        Me.TextAvance.TabIndex = 7
        Me.TextAvance.Visible = False
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(23, 9)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 10
        Me.Image1.TabStop = False
        '
        'frmvide
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(880, 304)
        Me.ControlBox = False
        Me.Controls.Add(Me.lmessage)
        Me.Controls.Add(Me.pmesure)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Red
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(7, 107)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmvide"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "- - - -"
        CType(Me.pmesure, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lmessage.ResumeLayout(False)
        Me.lmessage.PerformLayout()
        Me.lcompteur.ResumeLayout(False)
        Me.lcompteur.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
	Public WithEvents TMessage As System.Windows.Forms.Label
#End Region 
End Class
