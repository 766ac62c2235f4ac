<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNomDocu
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
    Public WithEvents BRetour As System.Windows.Forms.Button
    Public WithEvents Texte As System.Windows.Forms.TextBox
    Public WithEvents Bannuler As System.Windows.Forms.Button
    Public WithEvents Libelle As System.Windows.Forms.Label
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.BRetour = New System.Windows.Forms.Button
        Me.Texte = New System.Windows.Forms.TextBox
        Me.Bannuler = New System.Windows.Forms.Button
        Me.Libelle = New System.Windows.Forms.Label
        Me.cbDMP = New System.Windows.Forms.CheckBox
        Me.cbTypeDoc = New System.Windows.Forms.ComboBox
        Me.LblTypeDoc = New System.Windows.Forms.Label
        Me.cbMssante = New System.Windows.Forms.CheckBox
        Me.lblAvertissement = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'BRetour
        '
        Me.BRetour.BackColor = System.Drawing.SystemColors.Control
        Me.BRetour.Cursor = System.Windows.Forms.Cursors.Default
        Me.BRetour.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BRetour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BRetour.Location = New System.Drawing.Point(423, 281)
        Me.BRetour.Margin = New System.Windows.Forms.Padding(4)
        Me.BRetour.Name = "BRetour"
        Me.BRetour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BRetour.Size = New System.Drawing.Size(127, 32)
        Me.BRetour.TabIndex = 1
        Me.BRetour.Text = "OK"
        Me.BRetour.UseVisualStyleBackColor = False
        '
        'Texte
        '
        Me.Texte.AcceptsReturn = True
        Me.Texte.BackColor = System.Drawing.SystemColors.Window
        Me.Texte.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Texte.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Texte.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Texte.Location = New System.Drawing.Point(33, 98)
        Me.Texte.Margin = New System.Windows.Forms.Padding(4)
        Me.Texte.MaxLength = 0
        Me.Texte.Multiline = True
        Me.Texte.Name = "Texte"
        Me.Texte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Texte.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.Texte.Size = New System.Drawing.Size(513, 105)
        Me.Texte.TabIndex = 0
        Me.Texte.Text = "Text1"
        '
        'Bannuler
        '
        Me.Bannuler.BackColor = System.Drawing.SystemColors.Control
        Me.Bannuler.Cursor = System.Windows.Forms.Cursors.Default
        Me.Bannuler.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Bannuler.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Bannuler.Location = New System.Drawing.Point(35, 281)
        Me.Bannuler.Margin = New System.Windows.Forms.Padding(4)
        Me.Bannuler.Name = "Bannuler"
        Me.Bannuler.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Bannuler.Size = New System.Drawing.Size(127, 32)
        Me.Bannuler.TabIndex = 2
        Me.Bannuler.Text = "Annuler"
        Me.Bannuler.UseVisualStyleBackColor = False
        '
        'Libelle
        '
        Me.Libelle.BackColor = System.Drawing.SystemColors.Control
        Me.Libelle.Cursor = System.Windows.Forms.Cursors.Default
        Me.Libelle.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Libelle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Libelle.Location = New System.Drawing.Point(29, 25)
        Me.Libelle.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.Libelle.Name = "Libelle"
        Me.Libelle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Libelle.Size = New System.Drawing.Size(511, 27)
        Me.Libelle.TabIndex = 3
        Me.Libelle.Text = "Label1"
        '
        'cbDMP
        '
        Me.cbDMP.AutoSize = True
        Me.cbDMP.Enabled = False
        Me.cbDMP.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbDMP.Location = New System.Drawing.Point(311, 22)
        Me.cbDMP.Margin = New System.Windows.Forms.Padding(4)
        Me.cbDMP.Name = "cbDMP"
        Me.cbDMP.Size = New System.Drawing.Size(179, 24)
        Me.cbDMP.TabIndex = 4
        Me.cbDMP.Text = "Envoyer dans le DMP"
        Me.cbDMP.UseVisualStyleBackColor = True
        '
        'cbTypeDoc
        '
        Me.cbTypeDoc.BackColor = System.Drawing.Color.FromArgb(CType(CType(244, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(251, Byte), Integer))
        Me.cbTypeDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbTypeDoc.FormattingEnabled = True
        Me.cbTypeDoc.Location = New System.Drawing.Point(228, 229)
        Me.cbTypeDoc.Margin = New System.Windows.Forms.Padding(4)
        Me.cbTypeDoc.Name = "cbTypeDoc"
        Me.cbTypeDoc.Size = New System.Drawing.Size(320, 28)
        Me.cbTypeDoc.TabIndex = 25
        Me.cbTypeDoc.Visible = False
        '
        'LblTypeDoc
        '
        Me.LblTypeDoc.AutoSize = True
        Me.LblTypeDoc.BackColor = System.Drawing.Color.Transparent
        Me.LblTypeDoc.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblTypeDoc.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblTypeDoc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.LblTypeDoc.Location = New System.Drawing.Point(29, 233)
        Me.LblTypeDoc.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.LblTypeDoc.Name = "LblTypeDoc"
        Me.LblTypeDoc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTypeDoc.Size = New System.Drawing.Size(152, 20)
        Me.LblTypeDoc.TabIndex = 24
        Me.LblTypeDoc.Text = "Type du document : "
        Me.LblTypeDoc.Visible = False
        '
        'cbMssante
        '
        Me.cbMssante.AutoSize = True
        Me.cbMssante.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbMssante.Location = New System.Drawing.Point(311, 56)
        Me.cbMssante.Margin = New System.Windows.Forms.Padding(4)
        Me.cbMssante.Name = "cbMssante"
        Me.cbMssante.Size = New System.Drawing.Size(177, 24)
        Me.cbMssante.TabIndex = 26
        Me.cbMssante.Text = "Envoyer par Mssanté"
        Me.cbMssante.UseVisualStyleBackColor = True
        '
        'lblAvertissement
        '
        Me.lblAvertissement.BackColor = System.Drawing.SystemColors.Control
        Me.lblAvertissement.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAvertissement.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAvertissement.ForeColor = System.Drawing.Color.Red
        Me.lblAvertissement.Location = New System.Drawing.Point(32, 5)
        Me.lblAvertissement.Margin = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.lblAvertissement.Name = "lblAvertissement"
        Me.lblAvertissement.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAvertissement.Size = New System.Drawing.Size(511, 20)
        Me.lblAvertissement.TabIndex = 27
        Me.lblAvertissement.Text = "Ce type de Document fait partie des Types dont l'Envoi vers MSSanté est Recommand" & _
            "é "
        Me.lblAvertissement.Visible = False
        '
        'FrmNomDocu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 16.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(578, 337)
        Me.ControlBox = False
        Me.Controls.Add(Me.lblAvertissement)
        Me.Controls.Add(Me.cbMssante)
        Me.Controls.Add(Me.cbTypeDoc)
        Me.Controls.Add(Me.LblTypeDoc)
        Me.Controls.Add(Me.cbDMP)
        Me.Controls.Add(Me.BRetour)
        Me.Controls.Add(Me.Texte)
        Me.Controls.Add(Me.Bannuler)
        Me.Controls.Add(Me.Libelle)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmNomDocu"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Form1"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cbDMP As System.Windows.Forms.CheckBox
    Friend WithEvents cbTypeDoc As System.Windows.Forms.ComboBox
    Public WithEvents LblTypeDoc As System.Windows.Forms.Label
    Friend WithEvents cbMssante As System.Windows.Forms.CheckBox
    Public WithEvents lblAvertissement As System.Windows.Forms.Label
#End Region
End Class
