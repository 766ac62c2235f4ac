<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCreerAccesDMP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCreerAccesDMP))
        Me.btEnvoyer = New System.Windows.Forms.Button
        Me.rbAccesMail = New System.Windows.Forms.RadioButton
        Me.rbAccesTel = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tbConfirmer = New System.Windows.Forms.TextBox
        Me.lblConfirmer = New System.Windows.Forms.Label
        Me.tbMailSms = New System.Windows.Forms.TextBox
        Me.lblMailSms = New System.Windows.Forms.Label
        Me.bt_fermer = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btEnvoyer
        '
        Me.btEnvoyer.Image = My.Resources.Resources.BoutonGenerique_20x20
        Me.btEnvoyer.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btEnvoyer.Location = New System.Drawing.Point(108, 187)
        Me.btEnvoyer.Name = "btEnvoyer"
        Me.btEnvoyer.Size = New System.Drawing.Size(66, 32)
        Me.btEnvoyer.TabIndex = 11
        Me.btEnvoyer.Text = "Créer"
        Me.btEnvoyer.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.btEnvoyer.UseVisualStyleBackColor = True
        '
        'rbAccesMail
        '
        Me.rbAccesMail.AutoSize = True
        Me.rbAccesMail.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAccesMail.ForeColor = System.Drawing.Color.SteelBlue
        Me.rbAccesMail.Location = New System.Drawing.Point(16, 21)
        Me.rbAccesMail.Name = "rbAccesMail"
        Me.rbAccesMail.Size = New System.Drawing.Size(133, 17)
        Me.rbAccesMail.TabIndex = 14
        Me.rbAccesMail.TabStop = True
        Me.rbAccesMail.Text = "Accès Via Adresse Mail"
        Me.rbAccesMail.UseVisualStyleBackColor = True
        '
        'rbAccesTel
        '
        Me.rbAccesTel.AutoSize = True
        Me.rbAccesTel.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.rbAccesTel.ForeColor = System.Drawing.Color.SteelBlue
        Me.rbAccesTel.Location = New System.Drawing.Point(16, 44)
        Me.rbAccesTel.Name = "rbAccesTel"
        Me.rbAccesTel.Size = New System.Drawing.Size(156, 17)
        Me.rbAccesTel.TabIndex = 15
        Me.rbAccesTel.TabStop = True
        Me.rbAccesTel.Text = "Accès Via Téléphone Mobile"
        Me.rbAccesTel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tbConfirmer)
        Me.GroupBox1.Controls.Add(Me.lblConfirmer)
        Me.GroupBox1.Controls.Add(Me.tbMailSms)
        Me.GroupBox1.Controls.Add(Me.lblMailSms)
        Me.GroupBox1.Controls.Add(Me.rbAccesTel)
        Me.GroupBox1.Controls.Add(Me.rbAccesMail)
        Me.GroupBox1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox1.ForeColor = System.Drawing.Color.SteelBlue
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(404, 151)
        Me.GroupBox1.TabIndex = 16
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Création de l'accès au DMP pour le Patient"
        '
        'tbConfirmer
        '
        Me.tbConfirmer.Location = New System.Drawing.Point(124, 110)
        Me.tbConfirmer.Name = "tbConfirmer"
        Me.tbConfirmer.Size = New System.Drawing.Size(260, 22)
        Me.tbConfirmer.TabIndex = 19
        '
        'lblConfirmer
        '
        Me.lblConfirmer.AutoSize = True
        Me.lblConfirmer.Location = New System.Drawing.Point(13, 113)
        Me.lblConfirmer.Name = "lblConfirmer"
        Me.lblConfirmer.Size = New System.Drawing.Size(94, 14)
        Me.lblConfirmer.TabIndex = 18
        Me.lblConfirmer.Text = "Confirmer Mail : "
        '
        'tbMailSms
        '
        Me.tbMailSms.Location = New System.Drawing.Point(124, 75)
        Me.tbMailSms.Name = "tbMailSms"
        Me.tbMailSms.Size = New System.Drawing.Size(260, 22)
        Me.tbMailSms.TabIndex = 17
        '
        'lblMailSms
        '
        Me.lblMailSms.AutoSize = True
        Me.lblMailSms.Location = New System.Drawing.Point(13, 78)
        Me.lblMailSms.Name = "lblMailSms"
        Me.lblMailSms.Size = New System.Drawing.Size(85, 14)
        Me.lblMailSms.TabIndex = 16
        Me.lblMailSms.Text = "Adresse Mail : "
        '
        'bt_fermer
        '
        Me.bt_fermer.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.bt_fermer.ForeColor = System.Drawing.Color.Black
        Me.bt_fermer.Location = New System.Drawing.Point(244, 187)
        Me.bt_fermer.Margin = New System.Windows.Forms.Padding(0)
        Me.bt_fermer.Name = "bt_fermer"
        Me.bt_fermer.Size = New System.Drawing.Size(61, 32)
        Me.bt_fermer.TabIndex = 33
        Me.bt_fermer.Text = "&Fermer"
        Me.bt_fermer.UseVisualStyleBackColor = True
        '
        'frmCreerAccesDMP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(426, 231)
        Me.Controls.Add(Me.bt_fermer)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btEnvoyer)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCreerAccesDMP"
        Me.Text = "Ajout d'Autorisation"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btEnvoyer As System.Windows.Forms.Button
    Friend WithEvents rbAccesMail As System.Windows.Forms.RadioButton
    Friend WithEvents rbAccesTel As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents bt_fermer As System.Windows.Forms.Button
    Friend WithEvents tbMailSms As System.Windows.Forms.TextBox
    Friend WithEvents lblMailSms As System.Windows.Forms.Label
    Friend WithEvents tbConfirmer As System.Windows.Forms.TextBox
    Friend WithEvents lblConfirmer As System.Windows.Forms.Label
End Class
