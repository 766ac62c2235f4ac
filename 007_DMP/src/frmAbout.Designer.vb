Imports DMPLibrary

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAbout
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Nom_LPS = New System.Windows.Forms.Label
        Me.lbl_ver = New System.Windows.Forms.Label
        Me.version_lps = New System.Windows.Forms.Label
        Me.Date_Homologation = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label1.Location = New System.Drawing.Point(36, 106)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(88, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Editeur : ZENLAVIA"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label2.Location = New System.Drawing.Point(36, 29)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(118, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "Profils : Alimentation"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label3.Location = New System.Drawing.Point(36, 145)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 14)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "Nom LPS :"
        '
        'Nom_LPS
        '
        Me.Nom_LPS.AutoSize = True
        Me.Nom_LPS.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Nom_LPS.Location = New System.Drawing.Point(142, 145)
        Me.Nom_LPS.Name = "Nom_LPS"
        Me.Nom_LPS.Size = New System.Drawing.Size(13, 14)
        Me.Nom_LPS.TabIndex = 3
        Me.Nom_LPS.Text = "a"
        '
        'lbl_ver
        '
        Me.lbl_ver.AutoSize = True
        Me.lbl_ver.BackColor = System.Drawing.Color.Transparent
        Me.lbl_ver.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lbl_ver.ForeColor = System.Drawing.Color.SteelBlue
        Me.lbl_ver.Location = New System.Drawing.Point(36, 186)
        Me.lbl_ver.Name = "lbl_ver"
        Me.lbl_ver.Size = New System.Drawing.Size(79, 14)
        Me.lbl_ver.TabIndex = 4
        Me.lbl_ver.Text = "Version LPS :"
        '
        'version_lps
        '
        Me.version_lps.AutoSize = True
        Me.version_lps.Location = New System.Drawing.Point(142, 186)
        Me.version_lps.Name = "version_lps"
        Me.version_lps.Size = New System.Drawing.Size(13, 14)
        Me.version_lps.TabIndex = 5
        Me.version_lps.Text = "a"
        '
        'Date_Homologation
        '
        Me.Date_Homologation.AutoSize = True
        Me.Date_Homologation.Location = New System.Drawing.Point(172, 61)
        Me.Date_Homologation.Name = "Date_Homologation"
        Me.Date_Homologation.Size = New System.Drawing.Size(13, 14)
        Me.Date_Homologation.TabIndex = 7
        Me.Date_Homologation.Text = "a"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.SteelBlue
        Me.Label5.Location = New System.Drawing.Point(36, 61)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(130, 14)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "Date d'Homologation :"
        '
        'frmAbout
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(264, 231)
        Me.Controls.Add(Me.Date_Homologation)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.version_lps)
        Me.Controls.Add(Me.lbl_ver)
        Me.Controls.Add(Me.Nom_LPS)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Name = "frmAbout"
        Me.Text = "A Propos"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Nom_LPS As System.Windows.Forms.Label
    Friend WithEvents lbl_ver As System.Windows.Forms.Label
    Friend WithEvents version_lps As System.Windows.Forms.Label
    Friend WithEvents Date_Homologation As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
