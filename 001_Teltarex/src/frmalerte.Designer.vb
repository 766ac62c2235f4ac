<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmalerte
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
    Public WithEvents _WebBrowser_1 As System.Windows.Forms.WebBrowser
    Public WithEvents SSAbstract As System.Windows.Forms.GroupBox
    Public WithEvents BAbstractComplet As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.BRetour = New System.Windows.Forms.Button()
        Me.SSAbstract = New System.Windows.Forms.GroupBox()
        Me._WebBrowser_0 = New System.Windows.Forms.WebBrowser()
        Me._WebBrowser_1 = New System.Windows.Forms.WebBrowser()
        Me.BAbstractComplet = New System.Windows.Forms.Button()
        Me.Texte = New CTRLTeltarex.RichTextBoxPrintCtrl()
        Me.SSAbstract.SuspendLayout()
        Me.SuspendLayout()
        '
        'BRetour
        '
        Me.BRetour.Location = New System.Drawing.Point(315, 481)
        Me.BRetour.Name = "BRetour"
        Me.BRetour.Size = New System.Drawing.Size(85, 24)
        Me.BRetour.TabIndex = 0
        Me.BRetour.Text = "Retour"
        '
        'SSAbstract
        '
        Me.SSAbstract.Controls.Add(Me._WebBrowser_0)
        Me.SSAbstract.Controls.Add(Me._WebBrowser_1)
        Me.SSAbstract.Location = New System.Drawing.Point(1, 1)
        Me.SSAbstract.Name = "SSAbstract"
        Me.SSAbstract.Size = New System.Drawing.Size(741, 469)
        Me.SSAbstract.TabIndex = 2
        Me.SSAbstract.TabStop = False
        Me.SSAbstract.Visible = False
        '
        '_WebBrowser_0
        '
        Me._WebBrowser_0.Location = New System.Drawing.Point(10, 15)
        Me._WebBrowser_0.Name = "_WebBrowser_0"
        Me._WebBrowser_0.Size = New System.Drawing.Size(700, 219)
        Me._WebBrowser_0.TabIndex = 3
        '
        '_WebBrowser_1
        '
        Me._WebBrowser_1.Location = New System.Drawing.Point(12, 241)
        Me._WebBrowser_1.Name = "_WebBrowser_1"
        Me._WebBrowser_1.Size = New System.Drawing.Size(700, 219)
        Me._WebBrowser_1.TabIndex = 4
        '
        'BAbstractComplet
        '
        Me.BAbstractComplet.Location = New System.Drawing.Point(526, 482)
        Me.BAbstractComplet.Name = "BAbstractComplet"
        Me.BAbstractComplet.Size = New System.Drawing.Size(145, 24)
        Me.BAbstractComplet.TabIndex = 5
        Me.BAbstractComplet.Text = "Abstract Complet"
        Me.BAbstractComplet.Visible = False
        '
        'Texte
        '
        Me.Texte.BackColor = System.Drawing.SystemColors.Window
        Me.Texte.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Texte.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Texte.Location = New System.Drawing.Point(3, 3)
        Me.Texte.MaxLength = 0
        Me.Texte.Multiline = True
        Me.Texte.Name = "Texte"
        Me.Texte.ReadOnly = True
        Me.Texte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Texte.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.Vertical
        Me.Texte.Size = New System.Drawing.Size(728, 469)
        Me.Texte.TabIndex = 7
        Me.Texte.Text = Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'frmalerte
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(748, 510)
        Me.Controls.Add(Me.SSAbstract)
        Me.Controls.Add(Me.Texte)
        Me.Controls.Add(Me.BRetour)
        Me.Controls.Add(Me.BAbstractComplet)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(19, 168)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmalerte"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Interactions médicamenteuses  -  Médicaments " & Global.Microsoft.VisualBasic.ChrW(34) & "interdits" & Global.Microsoft.VisualBasic.ChrW(34) & "  -  Terrains à risques"
        Me.SSAbstract.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Texte As CTRLTeltarex.RichTextBoxPrintCtrl
    Public WithEvents _WebBrowser_0 As System.Windows.Forms.WebBrowser
#End Region
End Class
