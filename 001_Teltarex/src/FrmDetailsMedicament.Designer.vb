<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDetailsMedicament
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.tbACL = New System.Windows.Forms.TextBox()
        Me.tbRef13 = New System.Windows.Forms.TextBox()
        Me.tbMedicabase = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Code ACL"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 55)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 13)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Code Ref13"
        '
        'tbACL
        '
        Me.tbACL.Location = New System.Drawing.Point(111, 16)
        Me.tbACL.MaxLength = 13
        Me.tbACL.Name = "tbACL"
        Me.tbACL.Size = New System.Drawing.Size(126, 20)
        Me.tbACL.TabIndex = 2
        '
        'tbRef13
        '
        Me.tbRef13.Location = New System.Drawing.Point(111, 52)
        Me.tbRef13.MaxLength = 13
        Me.tbRef13.Name = "tbRef13"
        Me.tbRef13.Size = New System.Drawing.Size(126, 20)
        Me.tbRef13.TabIndex = 3
        '
        'tbMedicabase
        '
        Me.tbMedicabase.Location = New System.Drawing.Point(111, 89)
        Me.tbMedicabase.MaxLength = 13
        Me.tbMedicabase.Name = "tbMedicabase"
        Me.tbMedicabase.Size = New System.Drawing.Size(126, 20)
        Me.tbMedicabase.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(93, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "Code Medicabase"
        '
        'FrmDetailsMedicament
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(261, 131)
        Me.Controls.Add(Me.tbMedicabase)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbRef13)
        Me.Controls.Add(Me.tbACL)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Name = "FrmDetailsMedicament"
        Me.Text = "Details de la Prescription"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents tbACL As TextBox
    Friend WithEvents tbRef13 As TextBox
    Friend WithEvents tbMedicabase As TextBox
    Friend WithEvents Label3 As Label
End Class
