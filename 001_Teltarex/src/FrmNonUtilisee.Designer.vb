<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmNonUtilisee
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
	Public WithEvents NonUtilisePourChargementOcx_1 As AxMSFlexGridLib.AxMSFlexGrid
	Public WithEvents NonUtilisePourChargementOcx As AxGraphLib.AxGraph
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmNonUtilisee))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.NonUtilisePourChargementOcx_1 = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.NonUtilisePourChargementOcx = New AxGraphLib.AxGraph()
        CType(Me.NonUtilisePourChargementOcx_1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NonUtilisePourChargementOcx, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NonUtilisePourChargementOcx_1
        '
        Me.NonUtilisePourChargementOcx_1.Location = New System.Drawing.Point(0, 0)
        Me.NonUtilisePourChargementOcx_1.Name = "NonUtilisePourChargementOcx_1"
        Me.NonUtilisePourChargementOcx_1.OcxState = CType(resources.GetObject("NonUtilisePourChargementOcx_1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.NonUtilisePourChargementOcx_1.Size = New System.Drawing.Size(110, 25)
        Me.NonUtilisePourChargementOcx_1.TabIndex = 0
        Me.NonUtilisePourChargementOcx_1.Visible = False
        '
        'NonUtilisePourChargementOcx
        '
        Me.NonUtilisePourChargementOcx.Location = New System.Drawing.Point(13, 43)
        Me.NonUtilisePourChargementOcx.Name = "NonUtilisePourChargementOcx"
        Me.NonUtilisePourChargementOcx.OcxState = CType(resources.GetObject("NonUtilisePourChargementOcx.OcxState"), System.Windows.Forms.AxHost.State)
        Me.NonUtilisePourChargementOcx.Size = New System.Drawing.Size(112, 25)
        Me.NonUtilisePourChargementOcx.TabIndex = 1
        Me.NonUtilisePourChargementOcx.Visible = False
        '
        'FrmNonUtilisee
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(312, 209)
        Me.ControlBox = False
        Me.Controls.Add(Me.NonUtilisePourChargementOcx_1)
        Me.Controls.Add(Me.NonUtilisePourChargementOcx)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(4, 27)
        Me.Name = "FrmNonUtilisee"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "Form1"
        CType(Me.NonUtilisePourChargementOcx_1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NonUtilisePourChargementOcx, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
