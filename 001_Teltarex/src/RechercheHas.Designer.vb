<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class RechercheHas
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents HasUserControl1 As HASUserControl
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents rechercher As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.imprime = New System.Windows.Forms.Button()
        Me.rechercher = New System.Windows.Forms.Button()
        Me.HasUserControl1 = New Teltarex.HASUserControl()
        Me.SuspendLayout()
        '
        'imprime
        '
        Me.imprime.BackColor = System.Drawing.SystemColors.Control
        Me.imprime.Cursor = System.Windows.Forms.Cursors.Default
        Me.imprime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.imprime.Location = New System.Drawing.Point(602, 591)
        Me.imprime.Name = "imprime"
        Me.imprime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.imprime.Size = New System.Drawing.Size(113, 28)
        Me.imprime.TabIndex = 5
        Me.imprime.Text = "Imprimer"
        Me.imprime.UseVisualStyleBackColor = False
        '
        'rechercher
        '
        Me.rechercher.BackColor = System.Drawing.SystemColors.Control
        Me.rechercher.Cursor = System.Windows.Forms.Cursors.Default
        Me.rechercher.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rechercher.Location = New System.Drawing.Point(381, 591)
        Me.rechercher.Name = "rechercher"
        Me.rechercher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.rechercher.Size = New System.Drawing.Size(113, 28)
        Me.rechercher.TabIndex = 6
        Me.rechercher.Text = "Rechercher"
        Me.rechercher.UseVisualStyleBackColor = False
        '
        'HasUserControl1
        '
        Me.HasUserControl1.AutoSize = True
        Me.HasUserControl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HasUserControl1.Location = New System.Drawing.Point(0, 0)
        Me.HasUserControl1.Name = "HasUserControl1"
        Me.HasUserControl1.Size = New System.Drawing.Size(1025, 631)
        Me.HasUserControl1.TabIndex = 0
        '
        'RechercheHas
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1025, 631)
        Me.Controls.Add(Me.rechercher)
        Me.Controls.Add(Me.imprime)
        Me.Controls.Add(Me.HasUserControl1)
        Me.Name = "RechercheHas"
        Me.Text = "RechercheHas"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
