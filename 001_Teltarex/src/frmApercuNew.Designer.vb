<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmApercuNew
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
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents PictureBox As System.Windows.Forms.Panel
    Public WithEvents BImprime As System.Windows.Forms.Button
	Public WithEvents Bok As System.Windows.Forms.Button

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PictureBox = New System.Windows.Forms.Panel()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.BImprime = New System.Windows.Forms.Button()
        Me.Bok = New System.Windows.Forms.Button()
        Me.PictureBox.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox
        '
        Me.PictureBox.BackColor = System.Drawing.SystemColors.Control
        Me.PictureBox.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PictureBox.Controls.Add(Me.Image1)
        Me.PictureBox.Cursor = System.Windows.Forms.Cursors.Default
        Me.PictureBox.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PictureBox.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox.Name = "PictureBox"
        Me.PictureBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PictureBox.Size = New System.Drawing.Size(362, 498)
        Me.PictureBox.TabIndex = 2
        Me.PictureBox.TabStop = True
        Me.PictureBox.Visible = False
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Location = New System.Drawing.Point(-2, 3)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(357, 488)
        Me.Image1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.Image1.TabIndex = 0
        Me.Image1.TabStop = False
        '
        'BImprime
        '
        Me.BImprime.BackColor = System.Drawing.SystemColors.Control
        Me.BImprime.Cursor = System.Windows.Forms.Cursors.Default
        Me.BImprime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BImprime.Location = New System.Drawing.Point(395, 51)
        Me.BImprime.Name = "BImprime"
        Me.BImprime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BImprime.Size = New System.Drawing.Size(85, 24)
        Me.BImprime.TabIndex = 1
        Me.BImprime.Text = "Imprimer"
        Me.BImprime.UseVisualStyleBackColor = False
        '
        'Bok
        '
        Me.Bok.BackColor = System.Drawing.SystemColors.Control
        Me.Bok.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Bok.Location = New System.Drawing.Point(395, 17)
        Me.Bok.Name = "Bok"
        Me.Bok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bok.Size = New System.Drawing.Size(85, 24)
        Me.Bok.TabIndex = 0
        Me.Bok.Text = "OK"
        Me.Bok.UseVisualStyleBackColor = False
        '
        'frmApercuNew
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(495, 532)
        Me.Controls.Add(Me.PictureBox)
        Me.Controls.Add(Me.BImprime)
        Me.Controls.Add(Me.Bok)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmApercuNew"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Aperçu avant l'impression de votre Demande d'Entente Préalable"
        Me.PictureBox.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
