Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CasParticuliers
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
        Me.victimeAttentatCb = New System.Windows.Forms.CheckBox()
        Me.OriginePrescriptionCb = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'victimeAttentatCb
        '
        Me.victimeAttentatCb.AutoSize = True
        Me.victimeAttentatCb.Location = New System.Drawing.Point(66, 24)
        Me.victimeAttentatCb.Name = "victimeAttentatCb"
        Me.victimeAttentatCb.Size = New System.Drawing.Size(108, 17)
        Me.victimeAttentatCb.TabIndex = 0
        Me.victimeAttentatCb.Text = "Victime d'Attentat"
        Me.victimeAttentatCb.UseVisualStyleBackColor = True
        '
        'OriginePrescriptionCb
        '
        Me.OriginePrescriptionCb.FormattingEnabled = True
        Me.OriginePrescriptionCb.Items.AddRange(New Object() {"", "T : Medecin Traitant", "O : Medecin Correspondant", "P : Autre Situation", "S : Hors Parcours", "A : Renouvellement Adapté", "I : Identique à l'Initial"})
        Me.OriginePrescriptionCb.Location = New System.Drawing.Point(66, 71)
        Me.OriginePrescriptionCb.Name = "OriginePrescriptionCb"
        Me.OriginePrescriptionCb.Size = New System.Drawing.Size(106, 21)
        Me.OriginePrescriptionCb.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(66, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(124, 13)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Origine de la Prescription"
        '
        'CasParticuliers
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(260, 142)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.OriginePrescriptionCb)
        Me.Controls.Add(Me.victimeAttentatCb)
        Me.Name = "CasParticuliers"
        Me.Text = "Situation particulière"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents victimeAttentatCb As CheckBox
    Friend WithEvents OriginePrescriptionCb As ComboBox
    Friend WithEvents Label1 As Label
End Class
End Namespace
