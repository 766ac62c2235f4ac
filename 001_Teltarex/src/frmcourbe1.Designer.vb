<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmcourbe1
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
    Public PrintForm1 As Microsoft.VisualBasic.PowerPacks.Printing.PrintForm
    Public WithEvents graph As System.Windows.Forms.DataVisualization.Charting.Chart
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents _type_graph_0 As System.Windows.Forms.Button
    Public WithEvents _type_graph_1 As System.Windows.Forms.Button
    Public WithEvents _type_graph_2 As System.Windows.Forms.Button
    Public WithEvents _courbe_1 As System.Windows.Forms.Button
    Public WithEvents grille As System.Windows.Forms.DataGridView
    Public WithEvents _courbe_0 As System.Windows.Forms.Button
    Public WithEvents Titre As System.Windows.Forms.Label
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmcourbe1))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.PrintForm1 = New Microsoft.VisualBasic.PowerPacks.Printing.PrintForm(components)
        Me.graph = New System.Windows.Forms.DataVisualization.Charting.Chart
        Me.imprime = New System.Windows.Forms.Button
        Me.ok = New System.Windows.Forms.Button
        Me._type_graph_0 = New System.Windows.Forms.Button
        Me._type_graph_1 = New System.Windows.Forms.Button
        Me._type_graph_2 = New System.Windows.Forms.Button
        Me._courbe_1 = New System.Windows.Forms.Button
        Me.grille = New System.Windows.Forms.DataGridView
        Me._courbe_0 = New System.Windows.Forms.Button
        Me.Titre = New System.Windows.Forms.Label
        CType(Me.graph, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grille, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PrintForm1
        '
        Me.PrintForm1.DocumentName = "document"
        Me.PrintForm1.Form = Me
        Me.PrintForm1.PrintAction = System.Drawing.Printing.PrintAction.PrintToPrinter
        Me.PrintForm1.PrinterSettings = CType(resources.GetObject("PrintForm1.PrinterSettings"), System.Drawing.Printing.PrinterSettings)
        Me.PrintForm1.PrintFileName = Nothing
        '
        'graph
        '
        Me.graph.BackColor = System.Drawing.Color.Silver
        Me.graph.Location = New System.Drawing.Point(15, 109)
        Me.graph.Name = "graph"
        Me.graph.Size = New System.Drawing.Size(625, 325)
        Me.graph.TabIndex = 6
        '
        'imprime
        '
        Me.imprime.Location = New System.Drawing.Point(657, 368)
        Me.imprime.Name = "imprime"
        Me.imprime.Size = New System.Drawing.Size(85, 24)
        Me.imprime.TabIndex = 1
        Me.imprime.Text = "Imprimer"
        '
        'ok
        '
        Me.ok.Location = New System.Drawing.Point(657, 116)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.TabIndex = 0
        Me.ok.Text = "Ok"
        '
        '_type_graph_0
        '
        Me._type_graph_0.Location = New System.Drawing.Point(657, 208)
        Me._type_graph_0.Name = "_type_graph_0"
        Me._type_graph_0.Size = New System.Drawing.Size(85, 24)
        Me._type_graph_0.TabIndex = 4
        Me._type_graph_0.Text = "Style"
        '
        '_type_graph_1
        '
        Me._type_graph_1.Location = New System.Drawing.Point(657, 244)
        Me._type_graph_1.Name = "_type_graph_1"
        Me._type_graph_1.Size = New System.Drawing.Size(85, 24)
        Me._type_graph_1.TabIndex = 3
        Me._type_graph_1.Text = "Présentation"
        '
        '_type_graph_2
        '
        Me._type_graph_2.Location = New System.Drawing.Point(657, 280)
        Me._type_graph_2.Name = "_type_graph_2"
        Me._type_graph_2.Size = New System.Drawing.Size(85, 24)
        Me._type_graph_2.TabIndex = 2
        Me._type_graph_2.Text = "Axes"
        '
        '_courbe_1
        '
        Me._courbe_1.Location = New System.Drawing.Point(657, 366)
        Me._courbe_1.Name = "_courbe_1"
        Me._courbe_1.Size = New System.Drawing.Size(91, 24)
        Me._courbe_1.TabIndex = 8
        Me._courbe_1.Text = "Courbe par dates"
        Me._courbe_1.Visible = False
        '
        'grille
        '
        Me.grille.Location = New System.Drawing.Point(12, 42)
        Me.grille.Name = "grille"
        Me.grille.Size = New System.Drawing.Size(100, 50)
        Me.grille.TabIndex = 7
        '
        '_courbe_0
        '
        Me._courbe_0.Location = New System.Drawing.Point(657, 364)
        Me._courbe_0.Name = "_courbe_0"
        Me._courbe_0.Size = New System.Drawing.Size(77, 24)
        Me._courbe_0.TabIndex = 5
        Me._courbe_0.Text = "Courbe"
        Me._courbe_0.Visible = False
        '
        'Titre
        '
        Me.Titre.AutoSize = True
        Me.Titre.BackColor = System.Drawing.Color.Transparent
        Me.Titre.Cursor = System.Windows.Forms.Cursors.Default
        Me.Titre.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Titre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Titre.Location = New System.Drawing.Point(13, 10)
        Me.Titre.Name = "Titre"
        Me.Titre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Titre.Size = New System.Drawing.Size(46, 16)
        Me.Titre.TabIndex = 10
        Me.Titre.Text = "Label1"
        '
        'frmcourbe1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.ClientSize = New System.Drawing.Size(766, 466)
        Me.ControlBox = False
        Me.Controls.Add(Me.graph)
        Me.Controls.Add(Me.imprime)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me._type_graph_0)
        Me.Controls.Add(Me._type_graph_1)
        Me.Controls.Add(Me._type_graph_2)
        Me.Controls.Add(Me._courbe_1)
        Me.Controls.Add(Me.grille)
        Me.Controls.Add(Me._courbe_0)
        Me.Controls.Add(Me.Titre)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(17, 96)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmcourbe1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Résultat de la recherche d'antériorité"
        CType(Me.graph, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grille, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
