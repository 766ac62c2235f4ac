<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RPatient_Etendu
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
        Me.tbNomNaiss = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tbPrenom1 = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DateNaissanceTextBox = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.NumAssureTextBox = New System.Windows.Forms.TextBox()
        Me.cleTextBox = New System.Windows.Forms.TextBox()
        Me._Label18_2 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'tbNomNaiss
        '
        Me.tbNomNaiss.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.tbNomNaiss.Location = New System.Drawing.Point(158, 17)
        Me.tbNomNaiss.Name = "tbNomNaiss"
        Me.tbNomNaiss.Size = New System.Drawing.Size(145, 22)
        Me.tbNomNaiss.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label1.Location = New System.Drawing.Point(29, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 16)
        Me.Label1.TabIndex = 46
        Me.Label1.Text = "Nom"
        '
        'tbPrenom1
        '
        Me.tbPrenom1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.tbPrenom1.Location = New System.Drawing.Point(158, 52)
        Me.tbPrenom1.Name = "tbPrenom1"
        Me.tbPrenom1.Size = New System.Drawing.Size(145, 22)
        Me.tbPrenom1.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label3.Location = New System.Drawing.Point(29, 58)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(54, 16)
        Me.Label3.TabIndex = 50
        Me.Label3.Text = "Prénom"
        '
        'DateNaissanceTextBox
        '
        Me.DateNaissanceTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.DateNaissanceTextBox.Location = New System.Drawing.Point(158, 89)
        Me.DateNaissanceTextBox.Name = "DateNaissanceTextBox"
        Me.DateNaissanceTextBox.Size = New System.Drawing.Size(145, 22)
        Me.DateNaissanceTextBox.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!)
        Me.Label4.Location = New System.Drawing.Point(29, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(123, 16)
        Me.Label4.TabIndex = 52
        Me.Label4.Text = "Date de Naissance"
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(158, 162)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 20
        Me.Button1.Text = "OK"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'NumAssureTextBox
        '
        Me.NumAssureTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.NumAssureTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumAssureTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.NumAssureTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.NumAssureTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.NumAssureTextBox.Location = New System.Drawing.Point(158, 123)
        Me.NumAssureTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.NumAssureTextBox.MaxLength = 18
        Me.NumAssureTextBox.Name = "NumAssureTextBox"
        Me.NumAssureTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.NumAssureTextBox.Size = New System.Drawing.Size(117, 22)
        Me.NumAssureTextBox.TabIndex = 10
        '
        'cleTextBox
        '
        Me.cleTextBox.AcceptsReturn = True
        Me.cleTextBox.BackColor = System.Drawing.SystemColors.Window
        Me.cleTextBox.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.cleTextBox.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.cleTextBox.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cleTextBox.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cleTextBox.Location = New System.Drawing.Point(311, 123)
        Me.cleTextBox.MaxLength = 2
        Me.cleTextBox.Name = "cleTextBox"
        Me.cleTextBox.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cleTextBox.Size = New System.Drawing.Size(21, 22)
        Me.cleTextBox.TabIndex = 11
        '
        '_Label18_2
        '
        Me._Label18_2.BackColor = System.Drawing.Color.Transparent
        Me._Label18_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label18_2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me._Label18_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label18_2.Location = New System.Drawing.Point(267, 124)
        Me._Label18_2.Name = "_Label18_2"
        Me._Label18_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label18_2.Size = New System.Drawing.Size(38, 18)
        Me._Label18_2.TabIndex = 116
        Me._Label18_2.Text = "Clé"
        Me._Label18_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Label17.Location = New System.Drawing.Point(29, 125)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(86, 16)
        Me.Label17.TabIndex = 115
        Me.Label17.Text = "Matricule INS"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'RPatient_Etendu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(351, 193)
        Me.Controls.Add(Me.NumAssureTextBox)
        Me.Controls.Add(Me.cleTextBox)
        Me.Controls.Add(Me._Label18_2)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Button1)
        Me.Controls.Add(Me.DateNaissanceTextBox)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.tbPrenom1)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.tbNomNaiss)
        Me.Controls.Add(Me.Label1)
        Me.Name = "RPatient_Etendu"
        Me.Text = "Recherche Avancée"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tbNomNaiss As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tbPrenom1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DateNaissanceTextBox As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Public WithEvents NumAssureTextBox As TextBox
    Public WithEvents cleTextBox As TextBox
    Public WithEvents _Label18_2 As Label
    Public WithEvents Label17 As Label
End Class
