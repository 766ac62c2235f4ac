<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDiag
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents remarque As System.Windows.Forms.Label

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDiag))
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ok = New System.Windows.Forms.Button()
        Me.remarque = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'ToolTip1
        '
        Me.ToolTip1.Active = True
        '
        'frmDiag
        '
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Text = "Contrôle de la nomenclature"
        Me.ClientSize = New System.Drawing.Size(369, 248)
        Me.Location = New System.Drawing.Point(3, 22)
        Me.ControlBox = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Enabled = True
        Me.KeyPreview = False
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = True
        Me.HelpButton = False
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        Me.Name = "frmDiag"
        Me.ok.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.ok.Text = "OK"
        Me.ok.Size = New System.Drawing.Size(99, 21)
        Me.ok.Location = New System.Drawing.Point(128, 216)
        Me.ok.TabIndex = 0
        Me.ok.BackColor = System.Drawing.SystemColors.Control
        Me.ok.CausesValidation = True
        Me.ok.Enabled = True
        Me.ok.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ok.Cursor = System.Windows.Forms.Cursors.Default
        Me.ok.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ok.TabStop = True
        Me.ok.Name = "ok"
        '
        'remarque
        '
        Me.remarque.BackColor = System.Drawing.Color.White
        Me.remarque.ForeColor = System.Drawing.Color.Red
        Me.remarque.Size = New System.Drawing.Size(332, 193)
        Me.remarque.Location = New System.Drawing.Point(16, 8)
        Me.remarque.TabIndex = 1
        Me.remarque.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.remarque.Enabled = True
        Me.remarque.Cursor = System.Windows.Forms.Cursors.Default
        Me.remarque.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.remarque.UseMnemonic = True
        Me.remarque.Visible = True
        Me.remarque.AutoSize = False
        Me.remarque.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.remarque.Name = "remarque"
        Me.Controls.Add(ok)
        Me.Controls.Add(remarque)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
