Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmdefFormule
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
	Public WithEvents GridParam As AxMSFlexGridLib.AxMSFlexGrid
	Public WithEvents retour As System.Windows.Forms.Button
	Public WithEvents annule_frm As System.Windows.Forms.Button
	Public WithEvents modifie As System.Windows.Forms.Button
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmdefFormule))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GridParam = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.retour = New System.Windows.Forms.Button()
        Me.annule_frm = New System.Windows.Forms.Button()
        Me.modifie = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        CType(Me.GridParam, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Text = "Paramètre(s) de la formule : "
        Me.ClientSize = New System.Drawing.Size(381, 316)
        Me.Location = New System.Drawing.Point(4, 23)
        Me.ControlBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Sizable
        Me.Enabled = True
        Me.KeyPreview = False
        Me.MaximizeBox = True
        Me.MinimizeBox = True
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmdefFormule"
        Me.GridParam.OcxState = CType(resources.GetObject("GridParam.OcxState"), System.Windows.Forms.AxHost.State)
        Me.GridParam.Size = New System.Drawing.Size(347, 209)
        Me.GridParam.Location = New System.Drawing.Point(16, 24)
        Me.GridParam.TabIndex = 0
        Me.GridParam.Name = "GridParam"
        Me.retour.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.retour.Text = "Retour"
        Me.retour.Size = New System.Drawing.Size(85, 24)
        Me.retour.Location = New System.Drawing.Point(264, 264)
        Me.retour.TabIndex = 1
        Me.retour.BackColor = System.Drawing.SystemColors.Control
        Me.retour.CausesValidation = True
        Me.retour.Enabled = True
        Me.retour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.retour.Cursor = System.Windows.Forms.Cursors.Default
        Me.retour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.retour.TabStop = True
        Me.retour.Name = "retour"
        Me.annule_frm.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.annule_frm.Text = "Annuler"
        Me.annule_frm.Size = New System.Drawing.Size(85, 24)
        Me.annule_frm.Location = New System.Drawing.Point(16, 264)
        Me.annule_frm.TabIndex = 2
        Me.annule_frm.BackColor = System.Drawing.SystemColors.Control
        Me.annule_frm.CausesValidation = True
        Me.annule_frm.Enabled = True
        Me.annule_frm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annule_frm.Cursor = System.Windows.Forms.Cursors.Default
        Me.annule_frm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annule_frm.TabStop = True
        Me.annule_frm.Name = "annule_frm"
        Me.modifie.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.modifie.Text = "Modifier"
        Me.modifie.Size = New System.Drawing.Size(85, 24)
        Me.modifie.Location = New System.Drawing.Point(136, 264)
        Me.modifie.TabIndex = 3
        Me.modifie.BackColor = System.Drawing.SystemColors.Control
        Me.modifie.CausesValidation = True
        Me.modifie.Enabled = True
        Me.modifie.ForeColor = System.Drawing.SystemColors.ControlText
        Me.modifie.Cursor = System.Windows.Forms.Cursors.Default
        Me.modifie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.modifie.TabStop = True
        Me.modifie.Name = "modifie"
        Me.Controls.Add(GridParam)
        Me.Controls.Add(retour)
        Me.Controls.Add(annule_frm)
        Me.Controls.Add(modifie)
        CType(Me.GridParam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
#End Region 
End Class
