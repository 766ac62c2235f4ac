<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class prolongationAssistanceExpiree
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(prolongationAssistanceExpiree))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbExpire = New System.Windows.Forms.TextBox()
        Me.brFermer = New System.Windows.Forms.Button()
        Me.Teleassistance = New System.Windows.Forms.Label()
        Me.lblAppel = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btAnyDesk = New System.Windows.Forms.Button()
        Me.btAssistance = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(49, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 13)
        Me.Label1.TabIndex = 0
        '
        'tbExpire
        '
        Me.tbExpire.BackColor = System.Drawing.Color.White
        Me.tbExpire.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbExpire.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.tbExpire.ForeColor = System.Drawing.Color.Maroon
        Me.tbExpire.Location = New System.Drawing.Point(8, 64)
        Me.tbExpire.Multiline = True
        Me.tbExpire.Name = "tbExpire"
        Me.tbExpire.ReadOnly = True
        Me.tbExpire.Size = New System.Drawing.Size(459, 115)
        Me.tbExpire.TabIndex = 1
        Me.tbExpire.Text = "Votre assistance est expirée depuis le 1er Juin 2020, veuillez contacter le servic" &
    "e commercial au 01 23 45 67 89 pour reprendre une assistance"
        '
        'brFermer
        '
        Me.brFermer.Location = New System.Drawing.Point(165, 211)
        Me.brFermer.Name = "brFermer"
        Me.brFermer.Size = New System.Drawing.Size(125, 38)
        Me.brFermer.TabIndex = 2
        Me.brFermer.Text = "Fermer"
        Me.brFermer.UseVisualStyleBackColor = True
        '
        'Teleassistance
        '
        Me.Teleassistance.AutoSize = True
        Me.Teleassistance.Location = New System.Drawing.Point(311, 192)
        Me.Teleassistance.Name = "Teleassistance"
        Me.Teleassistance.Size = New System.Drawing.Size(78, 13)
        Me.Teleassistance.TabIndex = 9
        Me.Teleassistance.Text = "Téléassistance"
        '
        'lblAppel
        '
        Me.lblAppel.AutoSize = True
        Me.lblAppel.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblAppel.Location = New System.Drawing.Point(150, 9)
        Me.lblAppel.Name = "lblAppel"
        Me.lblAppel.Size = New System.Drawing.Size(308, 16)
        Me.lblAppel.TabIndex = 10
        Me.lblAppel.Text = "Numéro de l'Assistance Technique : 01 23 45 67 90"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(409, 192)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(50, 13)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "AnyDesk"
        '
        'btAnyDesk
        '
        Me.btAnyDesk.AccessibleDescription = "Lancer la téléassistance"
        Me.btAnyDesk.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btAnyDesk.Image = My.Resources.Resources.anydesk
        Me.btAnyDesk.Location = New System.Drawing.Point(412, 208)
        Me.btAnyDesk.Name = "btAnyDesk"
        Me.btAnyDesk.Size = New System.Drawing.Size(46, 45)
        Me.btAnyDesk.TabIndex = 11
        Me.btAnyDesk.UseVisualStyleBackColor = True
        '
        'btAssistance
        '
        Me.btAssistance.AccessibleDescription = "Lancer la téléassistance"
        Me.btAssistance.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btAssistance.Image = My.Resources.Resources.teamviewer
        Me.btAssistance.Location = New System.Drawing.Point(330, 208)
        Me.btAssistance.Name = "btAssistance"
        Me.btAssistance.Size = New System.Drawing.Size(46, 45)
        Me.btAssistance.TabIndex = 8
        Me.btAssistance.UseVisualStyleBackColor = True
        '
        'prolongationAssistanceExpiree
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(470, 261)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btAnyDesk)
        Me.Controls.Add(Me.lblAppel)
        Me.Controls.Add(Me.Teleassistance)
        Me.Controls.Add(Me.btAssistance)
        Me.Controls.Add(Me.brFermer)
        Me.Controls.Add(Me.tbExpire)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "prolongationAssistanceExpiree"
        Me.Text = "Assistance Technique"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbExpire As System.Windows.Forms.TextBox
    Friend WithEvents brFermer As System.Windows.Forms.Button
    Friend WithEvents Teleassistance As Label
    Friend WithEvents btAssistance As Button
    Friend WithEvents lblAppel As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btAnyDesk As Button
End Class
