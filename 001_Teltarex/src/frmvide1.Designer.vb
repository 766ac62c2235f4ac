<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmvide1
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents FlgArret As System.Windows.Forms.CheckBox
    Public WithEvents TMessage As System.Windows.Forms.Label
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents LMessage As System.Windows.Forms.GroupBox
	Public WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
	'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
	'Elle peut être modifiée à l'aide du Concepteur Windows Form.
	'Ne la modifiez pas à l'aide de l'éditeur de code.
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmvide1))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.FlgArret = New System.Windows.Forms.CheckBox
		Me.LMessage = New System.Windows.Forms.GroupBox
		Me.TMessage = New System.Windows.Forms.Label
		Me.Image1 = New System.Windows.Forms.PictureBox
		Me.ProgressBar2 = New System.Windows.Forms.ProgressBar
		Me.LMessage.SuspendLayout()
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Location = New System.Drawing.Point(78, 184)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(605, 27)
		Me.ProgressBar1.TabIndex = 3
		Me.ProgressBar1.Visible = False
		'
		'FlgArret
		'
		Me.FlgArret.BackColor = System.Drawing.SystemColors.Control
		Me.FlgArret.Cursor = System.Windows.Forms.Cursors.Default
		Me.FlgArret.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FlgArret.Location = New System.Drawing.Point(209, 136)
		Me.FlgArret.Name = "FlgArret"
		Me.FlgArret.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FlgArret.Size = New System.Drawing.Size(243, 27)
		Me.FlgArret.TabIndex = 1
		Me.FlgArret.Text = "Arret création BaseSemp"
		Me.FlgArret.UseVisualStyleBackColor = False
		Me.FlgArret.Visible = False
		'
		'LMessage
		'
		Me.LMessage.BackColor = System.Drawing.SystemColors.Control
		Me.LMessage.Controls.Add(Me.TMessage)
		Me.LMessage.Controls.Add(Me.Image1)
		Me.LMessage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LMessage.Location = New System.Drawing.Point(55, 49)
		Me.LMessage.Name = "LMessage"
		Me.LMessage.Padding = New System.Windows.Forms.Padding(0)
		Me.LMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LMessage.Size = New System.Drawing.Size(611, 51)
		Me.LMessage.TabIndex = 0
		Me.LMessage.TabStop = False
		'
		'TMessage
		'
		Me.TMessage.AutoSize = True
		Me.TMessage.BackColor = System.Drawing.SystemColors.Control
		Me.TMessage.Cursor = System.Windows.Forms.Cursors.Default
		Me.TMessage.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.TMessage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TMessage.Location = New System.Drawing.Point(66, 19)
		Me.TMessage.Name = "TMessage"
		Me.TMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TMessage.Size = New System.Drawing.Size(120, 14)
		Me.TMessage.TabIndex = 2
		Me.TMessage.Text = "Ouverture de la fenetre"
		'
		'Image1
		'
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
		Me.Image1.Location = New System.Drawing.Point(23, 9)
		Me.Image1.Name = "Image1"
		Me.Image1.Size = New System.Drawing.Size(32, 32)
		Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.Image1.TabIndex = 3
		Me.Image1.TabStop = False
		'
		'ProgressBar2
		'
		Me.ProgressBar2.Location = New System.Drawing.Point(75, 230)
		Me.ProgressBar2.Name = "ProgressBar2"
		Me.ProgressBar2.Size = New System.Drawing.Size(605, 27)
		Me.ProgressBar2.TabIndex = 4
		Me.ProgressBar2.Visible = False
		'
		'frmvide1
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(914, 319)
		Me.ControlBox = False
		Me.Controls.Add(Me.LMessage)
		Me.Controls.Add(Me.ProgressBar1)
		Me.Controls.Add(Me.FlgArret)
		Me.Controls.Add(Me.ProgressBar2)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.Color.Red
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(7, 107)
		Me.Name = "frmvide1"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
		Me.Text = "- - - -"
		Me.TopMost = True
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.LMessage.ResumeLayout(False)
		Me.LMessage.PerformLayout()
		CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
End Class
