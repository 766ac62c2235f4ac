<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStatutDMP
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStatutDMP))
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblStatut = New System.Windows.Forms.Label()
        Me.lblAutorisation = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblMed = New System.Windows.Forms.Label()
        Me.imgMedecinTraitant = New System.Windows.Forms.PictureBox()
        Me.imgAutorisation = New System.Windows.Forms.PictureBox()
        Me.imgStatut = New System.Windows.Forms.PictureBox()
        Me.lblMedecin = New System.Windows.Forms.Label()
        CType(Me.imgMedecinTraitant, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgAutorisation, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.imgStatut, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(66, 144)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(173, 32)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.Location = New System.Drawing.Point(35, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Statut Actuel :"
        '
        'lblStatut
        '
        Me.lblStatut.AutoSize = True
        Me.lblStatut.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblStatut.Location = New System.Drawing.Point(169, 26)
        Me.lblStatut.Name = "lblStatut"
        Me.lblStatut.Size = New System.Drawing.Size(39, 13)
        Me.lblStatut.TabIndex = 2
        Me.lblStatut.Text = "Label2"
        '
        'lblAutorisation
        '
        Me.lblAutorisation.AutoSize = True
        Me.lblAutorisation.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblAutorisation.Location = New System.Drawing.Point(169, 63)
        Me.lblAutorisation.Name = "lblAutorisation"
        Me.lblAutorisation.Size = New System.Drawing.Size(39, 13)
        Me.lblAutorisation.TabIndex = 4
        Me.lblAutorisation.Text = "Label2"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label3.Location = New System.Drawing.Point(35, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 13)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "Autorisation :"
        '
        'lblMed
        '
        Me.lblMed.AutoSize = True
        Me.lblMed.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMed.Location = New System.Drawing.Point(35, 104)
        Me.lblMed.Name = "lblMed"
        Me.lblMed.Size = New System.Drawing.Size(93, 13)
        Me.lblMed.TabIndex = 13
        Me.lblMed.Text = "Médecin Traitant :"
        '
        'imgMedecinTraitant
        '
        Me.imgMedecinTraitant.Location = New System.Drawing.Point(143, 104)
        Me.imgMedecinTraitant.Name = "imgMedecinTraitant"
        Me.imgMedecinTraitant.Size = New System.Drawing.Size(15, 15)
        Me.imgMedecinTraitant.TabIndex = 14
        Me.imgMedecinTraitant.TabStop = False
        '
        'imgAutorisation
        '
        Me.imgAutorisation.Location = New System.Drawing.Point(115, 55)
        Me.imgAutorisation.Name = "imgAutorisation"
        Me.imgAutorisation.Size = New System.Drawing.Size(31, 32)
        Me.imgAutorisation.TabIndex = 12
        Me.imgAutorisation.TabStop = False
        '
        'imgStatut
        '
        Me.imgStatut.Location = New System.Drawing.Point(115, 20)
        Me.imgStatut.Name = "imgStatut"
        Me.imgStatut.Size = New System.Drawing.Size(31, 32)
        Me.imgStatut.TabIndex = 11
        Me.imgStatut.TabStop = False
        '
        'lblMedecin
        '
        Me.lblMedecin.AutoSize = True
        Me.lblMedecin.ForeColor = System.Drawing.Color.SteelBlue
        Me.lblMedecin.Location = New System.Drawing.Point(169, 106)
        Me.lblMedecin.Name = "lblMedecin"
        Me.lblMedecin.Size = New System.Drawing.Size(27, 13)
        Me.lblMedecin.TabIndex = 15
        Me.lblMedecin.Text = "Non"
        '
        'frmStatutDMP
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(306, 190)
        Me.Controls.Add(Me.lblMedecin)
        Me.Controls.Add(Me.imgMedecinTraitant)
        Me.Controls.Add(Me.lblMed)
        Me.Controls.Add(Me.imgAutorisation)
        Me.Controls.Add(Me.imgStatut)
        Me.Controls.Add(Me.lblAutorisation)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblStatut)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmStatutDMP"
        Me.Text = "Statut du DMP"
        CType(Me.imgMedecinTraitant, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgAutorisation, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.imgStatut, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents lblStatut As System.Windows.Forms.Label
    Friend WithEvents lblAutorisation As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents imgStatut As System.Windows.Forms.PictureBox
    Friend WithEvents imgAutorisation As System.Windows.Forms.PictureBox
    Friend WithEvents lblMed As System.Windows.Forms.Label
    Friend WithEvents imgMedecinTraitant As System.Windows.Forms.PictureBox
    Friend WithEvents lblMedecin As System.Windows.Forms.Label
End Class
