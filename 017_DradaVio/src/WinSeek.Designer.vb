<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class WinSeek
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
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents drvList As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Public WithEvents dirList As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Public WithEvents filList As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Public WithEvents txtSearchSpec As System.Windows.Forms.TextBox
	Public WithEvents lblCriteria As System.Windows.Forms.Label
	Public WithEvents Picture1 As System.Windows.Forms.Panel
	'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(WinSeek))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Command2 = New System.Windows.Forms.Button()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.drvList = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox()
        Me.dirList = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox()
        Me.filList = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox()
        Me.txtSearchSpec = New System.Windows.Forms.TextBox()
        Me.lblCriteria = New System.Windows.Forms.Label()
        Me.Picture1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Command2
        '
        Me.Command2.BackColor = System.Drawing.SystemColors.Control
        Me.Command2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command2.Enabled = False
        Me.Command2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command2.Location = New System.Drawing.Point(249, 219)
        Me.Command2.Name = "Command2"
        Me.Command2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command2.Size = New System.Drawing.Size(81, 21)
        Me.Command2.TabIndex = 7
        Me.Command2.Text = "&Ok"
        Me.Command2.UseVisualStyleBackColor = True
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(337, 219)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(81, 21)
        Me.Command1.TabIndex = 6
        Me.Command1.Text = "&Annuler"
        Me.Command1.UseVisualStyleBackColor = True
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.White
        Me.Picture1.Controls.Add(Me.drvList)
        Me.Picture1.Controls.Add(Me.dirList)
        Me.Picture1.Controls.Add(Me.filList)
        Me.Picture1.Controls.Add(Me.txtSearchSpec)
        Me.Picture1.Controls.Add(Me.lblCriteria)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(429, 213)
        Me.Picture1.TabIndex = 0
        Me.Picture1.TabStop = True
        '
        'drvList
        '
        Me.drvList.BackColor = System.Drawing.SystemColors.Window
        Me.drvList.Cursor = System.Windows.Forms.Cursors.Default
        Me.drvList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.drvList.FormattingEnabled = True
        Me.drvList.Location = New System.Drawing.Point(0, 4)
        Me.drvList.Name = "drvList"
        Me.drvList.Size = New System.Drawing.Size(196, 21)
        Me.drvList.TabIndex = 5
        '
        'dirList
        '
        Me.dirList.BackColor = System.Drawing.SystemColors.Window
        Me.dirList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.dirList.Cursor = System.Windows.Forms.Cursors.Default
        Me.dirList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.dirList.FormattingEnabled = True
        Me.dirList.IntegralHeight = False
        Me.dirList.Location = New System.Drawing.Point(0, 30)
        Me.dirList.Name = "dirList"
        Me.dirList.Size = New System.Drawing.Size(198, 157)
        Me.dirList.TabIndex = 4
        '
        'filList
        '
        Me.filList.BackColor = System.Drawing.SystemColors.Window
        Me.filList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.filList.Cursor = System.Windows.Forms.Cursors.Default
        Me.filList.ForeColor = System.Drawing.SystemColors.WindowText
        Me.filList.FormattingEnabled = True
        Me.filList.Location = New System.Drawing.Point(202, 0)
        Me.filList.Name = "filList"
        Me.filList.Pattern = "*.*"
        Me.filList.Size = New System.Drawing.Size(224, 184)
        Me.filList.TabIndex = 3
        '
        'txtSearchSpec
        '
        Me.txtSearchSpec.AcceptsReturn = True
        Me.txtSearchSpec.BackColor = System.Drawing.SystemColors.Window
        Me.txtSearchSpec.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtSearchSpec.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSearchSpec.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSearchSpec.Location = New System.Drawing.Point(202, 190)
        Me.txtSearchSpec.MaxLength = 0
        Me.txtSearchSpec.Name = "txtSearchSpec"
        Me.txtSearchSpec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSearchSpec.Size = New System.Drawing.Size(227, 20)
        Me.txtSearchSpec.TabIndex = 2
        Me.txtSearchSpec.Text = "*.*"
        '
        'lblCriteria
        '
        Me.lblCriteria.BackColor = System.Drawing.Color.Transparent
        Me.lblCriteria.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCriteria.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCriteria.ForeColor = System.Drawing.Color.FromArgb(CType(CType(31, Byte), Integer), CType(CType(66, Byte), Integer), CType(CType(131, Byte), Integer))
        Me.lblCriteria.Location = New System.Drawing.Point(73, 190)
        Me.lblCriteria.Name = "lblCriteria"
        Me.lblCriteria.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCriteria.Size = New System.Drawing.Size(125, 17)
        Me.lblCriteria.TabIndex = 1
        Me.lblCriteria.Text = "Nom du fichier"
        Me.lblCriteria.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'WinSeek
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(201, Byte), Integer), CType(CType(215, Byte), Integer), CType(CType(250, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(430, 243)
        Me.Controls.Add(Me.Command2)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.Picture1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(615, 358)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "WinSeek"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Recherche de fichier"
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
