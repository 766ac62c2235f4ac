<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class messageSupressionLigneVaccin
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
        Me.cbDmp = New System.Windows.Forms.CheckBox()
        Me.btOui = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(22, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(228, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Etes vous sur de vouloir supprimer ce Vaccin ?"
        '
        'cbDmp
        '
        Me.cbDmp.AutoSize = True
        Me.cbDmp.Checked = True
        Me.cbDmp.CheckState = System.Windows.Forms.CheckState.Checked
        Me.cbDmp.Location = New System.Drawing.Point(27, 50)
        Me.cbDmp.Name = "cbDmp"
        Me.cbDmp.Size = New System.Drawing.Size(142, 17)
        Me.cbDmp.TabIndex = 1
        Me.cbDmp.Text = "Supprimer aussi du DMP"
        Me.cbDmp.UseVisualStyleBackColor = True
        '
        'btOui
        '
        Me.btOui.Location = New System.Drawing.Point(85, 79)
        Me.btOui.Name = "btOui"
        Me.btOui.Size = New System.Drawing.Size(84, 26)
        Me.btOui.TabIndex = 2
        Me.btOui.Text = "Oui"
        Me.btOui.UseVisualStyleBackColor = True
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(175, 79)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(84, 26)
        Me.Button2.TabIndex = 3
        Me.Button2.Text = "Non"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'messageSupressionLigneVaccin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(276, 117)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.btOui)
        Me.Controls.Add(Me.cbDmp)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Name = "messageSupressionLigneVaccin"
        Me.Text = "Suppression"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents cbDmp As CheckBox
    Friend WithEvents btOui As Button
    Friend WithEvents Button2 As Button
End Class
