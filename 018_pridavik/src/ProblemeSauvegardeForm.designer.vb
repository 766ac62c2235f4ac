<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ProblemeSauvegardeForm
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ProblemeSauvegardeForm))
        Me.SaveDriveCb = New System.Windows.Forms.CheckBox
        Me.OkButton = New System.Windows.Forms.Button
        Me.CancelButton = New System.Windows.Forms.Button
        Me.LecteursLocauxCb = New System.Windows.Forms.CheckBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.SupportsSauvegardeCb = New System.Windows.Forms.ComboBox
        Me.RefreshButton = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.UniteLbl = New System.Windows.Forms.Label
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'SaveDriveCb
        '
        Me.SaveDriveCb.AutoSize = True
        Me.SaveDriveCb.Location = New System.Drawing.Point(17, 159)
        Me.SaveDriveCb.Name = "SaveDriveCb"
        Me.SaveDriveCb.Size = New System.Drawing.Size(241, 17)
        Me.SaveDriveCb.TabIndex = 2
        Me.SaveDriveCb.Text = "Enregistrer le nouveau lecteur de sauvegarde"
        Me.SaveDriveCb.UseVisualStyleBackColor = True
        '
        'OkButton
        '
        Me.OkButton.Location = New System.Drawing.Point(17, 190)
        Me.OkButton.Name = "OkButton"
        Me.OkButton.Size = New System.Drawing.Size(97, 23)
        Me.OkButton.TabIndex = 3
        Me.OkButton.Text = "OK"
        Me.OkButton.UseVisualStyleBackColor = True
        '
        'CancelButton
        '
        Me.CancelButton.Location = New System.Drawing.Point(161, 190)
        Me.CancelButton.Name = "CancelButton"
        Me.CancelButton.Size = New System.Drawing.Size(97, 23)
        Me.CancelButton.TabIndex = 4
        Me.CancelButton.Text = "Annuler"
        Me.CancelButton.UseVisualStyleBackColor = True
        '
        'LecteursLocauxCb
        '
        Me.LecteursLocauxCb.AutoSize = True
        Me.LecteursLocauxCb.Location = New System.Drawing.Point(17, 119)
        Me.LecteursLocauxCb.Name = "LecteursLocauxCb"
        Me.LecteursLocauxCb.Size = New System.Drawing.Size(152, 17)
        Me.LecteursLocauxCb.TabIndex = 5
        Me.LecteursLocauxCb.Text = "Afficher les lecteurs locaux"
        Me.LecteursLocauxCb.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(17, 69)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(26, 41)
        Me.PictureBox1.TabIndex = 6
        Me.PictureBox1.TabStop = False
        '
        'SupportsSauvegardeCb
        '
        Me.SupportsSauvegardeCb.FormattingEnabled = True
        Me.SupportsSauvegardeCb.Location = New System.Drawing.Point(60, 79)
        Me.SupportsSauvegardeCb.Name = "SupportsSauvegardeCb"
        Me.SupportsSauvegardeCb.Size = New System.Drawing.Size(170, 21)
        Me.SupportsSauvegardeCb.TabIndex = 7
        '
        'RefreshButton
        '
        Me.RefreshButton.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.RefreshButton.Image = CType(resources.GetObject("RefreshButton.Image"), System.Drawing.Image)
        Me.RefreshButton.Location = New System.Drawing.Point(245, 75)
        Me.RefreshButton.Name = "RefreshButton"
        Me.RefreshButton.Size = New System.Drawing.Size(27, 27)
        Me.RefreshButton.TabIndex = 8
        Me.RefreshButton.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(26, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(232, 44)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "L'unité de destination pour la sauvegarde n'a pas étée trouvée "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(26, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(213, 13)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "Veuillez indiquer un autre lecteur ou annuler"
        '
        'UniteLbl
        '
        Me.UniteLbl.AutoSize = True
        Me.UniteLbl.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.UniteLbl.Location = New System.Drawing.Point(119, 22)
        Me.UniteLbl.Name = "UniteLbl"
        Me.UniteLbl.Size = New System.Drawing.Size(0, 15)
        Me.UniteLbl.TabIndex = 11
        '
        'ProblemeSauvegardeForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(284, 248)
        Me.Controls.Add(Me.UniteLbl)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.RefreshButton)
        Me.Controls.Add(Me.SupportsSauvegardeCb)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.LecteursLocauxCb)
        Me.Controls.Add(Me.CancelButton)
        Me.Controls.Add(Me.OkButton)
        Me.Controls.Add(Me.SaveDriveCb)
        Me.Name = "ProblemeSauvegardeForm"
        Me.Text = "Choix du lecteur de sauvegarde"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents SaveDriveCb As System.Windows.Forms.CheckBox
    Friend WithEvents OkButton As System.Windows.Forms.Button
    Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents LecteursLocauxCb As System.Windows.Forms.CheckBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents SupportsSauvegardeCb As System.Windows.Forms.ComboBox
    Friend WithEvents RefreshButton As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents UniteLbl As System.Windows.Forms.Label
End Class
