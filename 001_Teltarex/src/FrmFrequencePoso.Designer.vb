<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFrequencePoso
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
        Me.TrackBar1 = New System.Windows.Forms.TrackBar()
        Me.btMinutes = New System.Windows.Forms.Button()
        Me.btHeures = New System.Windows.Forms.Button()
        Me.btJours = New System.Windows.Forms.Button()
        Me.btSemaines = New System.Windows.Forms.Button()
        Me.btMois = New System.Windows.Forms.Button()
        Me.lFreq = New System.Windows.Forms.Label()
        Me.btOk = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'TrackBar1
        '
        Me.TrackBar1.Location = New System.Drawing.Point(12, 155)
        Me.TrackBar1.Maximum = 180
        Me.TrackBar1.Name = "TrackBar1"
        Me.TrackBar1.Size = New System.Drawing.Size(748, 45)
        Me.TrackBar1.TabIndex = 0
        Me.TrackBar1.TickFrequency = 5
        '
        'btMinutes
        '
        Me.btMinutes.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btMinutes.Location = New System.Drawing.Point(41, 24)
        Me.btMinutes.Name = "btMinutes"
        Me.btMinutes.Size = New System.Drawing.Size(110, 31)
        Me.btMinutes.TabIndex = 1
        Me.btMinutes.Text = "Minutes"
        Me.btMinutes.UseVisualStyleBackColor = True
        '
        'btHeures
        '
        Me.btHeures.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btHeures.Location = New System.Drawing.Point(188, 24)
        Me.btHeures.Name = "btHeures"
        Me.btHeures.Size = New System.Drawing.Size(110, 31)
        Me.btHeures.TabIndex = 2
        Me.btHeures.Text = "Heures"
        Me.btHeures.UseVisualStyleBackColor = True
        '
        'btJours
        '
        Me.btJours.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btJours.Location = New System.Drawing.Point(328, 24)
        Me.btJours.Name = "btJours"
        Me.btJours.Size = New System.Drawing.Size(110, 31)
        Me.btJours.TabIndex = 3
        Me.btJours.Text = "Jours"
        Me.btJours.UseVisualStyleBackColor = True
        '
        'btSemaines
        '
        Me.btSemaines.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btSemaines.Location = New System.Drawing.Point(471, 24)
        Me.btSemaines.Name = "btSemaines"
        Me.btSemaines.Size = New System.Drawing.Size(110, 31)
        Me.btSemaines.TabIndex = 4
        Me.btSemaines.Text = "Semaines"
        Me.btSemaines.UseVisualStyleBackColor = True
        '
        'btMois
        '
        Me.btMois.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btMois.Location = New System.Drawing.Point(615, 24)
        Me.btMois.Name = "btMois"
        Me.btMois.Size = New System.Drawing.Size(110, 31)
        Me.btMois.TabIndex = 5
        Me.btMois.Text = "Mois"
        Me.btMois.UseVisualStyleBackColor = True
        '
        'lFreq
        '
        Me.lFreq.AutoSize = True
        Me.lFreq.Font = New System.Drawing.Font("Microsoft Sans Serif", 18.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lFreq.Location = New System.Drawing.Point(257, 97)
        Me.lFreq.Name = "lFreq"
        Me.lFreq.Size = New System.Drawing.Size(239, 29)
        Me.lFreq.TabIndex = 6
        Me.lFreq.Text = "Toutes les X Minutes"
        '
        'btOk
        '
        Me.btOk.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btOk.Location = New System.Drawing.Point(448, 219)
        Me.btOk.Name = "btOk"
        Me.btOk.Size = New System.Drawing.Size(110, 31)
        Me.btOk.TabIndex = 7
        Me.btOk.Text = "OK"
        Me.btOk.UseVisualStyleBackColor = True
        '
        'Button7
        '
        Me.Button7.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Button7.Location = New System.Drawing.Point(237, 219)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(110, 31)
        Me.Button7.TabIndex = 8
        Me.Button7.Text = "Annuler"
        Me.Button7.UseVisualStyleBackColor = True
        '
        'FrmFrequencePoso
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(772, 248)
        Me.Controls.Add(Me.Button7)
        Me.Controls.Add(Me.btOk)
        Me.Controls.Add(Me.lFreq)
        Me.Controls.Add(Me.btMois)
        Me.Controls.Add(Me.btSemaines)
        Me.Controls.Add(Me.btJours)
        Me.Controls.Add(Me.btHeures)
        Me.Controls.Add(Me.btMinutes)
        Me.Controls.Add(Me.TrackBar1)
        Me.Name = "FrmFrequencePoso"
        Me.Text = "Choix de la Fréquence de Posologie"
        CType(Me.TrackBar1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents TrackBar1 As System.Windows.Forms.TrackBar
    Friend WithEvents btMinutes As System.Windows.Forms.Button
    Friend WithEvents btHeures As System.Windows.Forms.Button
    Friend WithEvents btJours As System.Windows.Forms.Button
    Friend WithEvents btSemaines As System.Windows.Forms.Button
    Friend WithEvents btMois As System.Windows.Forms.Button
    Friend WithEvents lFreq As System.Windows.Forms.Label
    Friend WithEvents btOk As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
End Class
