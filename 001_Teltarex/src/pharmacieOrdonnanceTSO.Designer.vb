<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class pharmacieOrdonnanceTSO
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(pharmacieOrdonnanceTSO))
        Me.tb2 = New System.Windows.Forms.TextBox()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.btCancel = New System.Windows.Forms.Button()
        Me.btOK = New System.Windows.Forms.Button()
        Me.tb1 = New System.Windows.Forms.TextBox()
        Me.tbObligatoire = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'tb2
        '
        Me.tb2.BackColor = System.Drawing.Color.White
        Me.tb2.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tb2.Enabled = False
        Me.tb2.Location = New System.Drawing.Point(12, 79)
        Me.tb2.Multiline = True
        Me.tb2.Name = "tb2"
        Me.tb2.ReadOnly = True
        Me.tb2.Size = New System.Drawing.Size(260, 97)
        Me.tb2.TabIndex = 0
        Me.tb2.Text = resources.GetString("tb2.Text")
        '
        'ComboBox1
        '
        Me.ComboBox1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ComboBox1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(12, 182)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(260, 21)
        Me.ComboBox1.TabIndex = 1
        '
        'btCancel
        '
        Me.btCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btCancel.Location = New System.Drawing.Point(12, 209)
        Me.btCancel.Name = "btCancel"
        Me.btCancel.Size = New System.Drawing.Size(123, 26)
        Me.btCancel.TabIndex = 2
        Me.btCancel.Text = "Annuler"
        Me.btCancel.UseVisualStyleBackColor = True
        '
        'btOK
        '
        Me.btOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btOK.Location = New System.Drawing.Point(149, 209)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(123, 26)
        Me.btOK.TabIndex = 3
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'tb1
        '
        Me.tb1.BackColor = System.Drawing.Color.White
        Me.tb1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tb1.Enabled = False
        Me.tb1.Location = New System.Drawing.Point(12, 13)
        Me.tb1.Multiline = True
        Me.tb1.Name = "tb1"
        Me.tb1.ReadOnly = True
        Me.tb1.Size = New System.Drawing.Size(260, 66)
        Me.tb1.TabIndex = 4
        Me.tb1.Text = resources.GetString("tb1.Text")
        '
        'tbObligatoire
        '
        Me.tbObligatoire.BackColor = System.Drawing.Color.White
        Me.tbObligatoire.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.tbObligatoire.Enabled = False
        Me.tbObligatoire.Location = New System.Drawing.Point(185, 118)
        Me.tbObligatoire.Multiline = True
        Me.tbObligatoire.Name = "tbObligatoire"
        Me.tbObligatoire.ReadOnly = True
        Me.tbObligatoire.Size = New System.Drawing.Size(58, 16)
        Me.tbObligatoire.TabIndex = 5
        Me.tbObligatoire.Text = "(obligatoire)"
        '
        'pharmacieOrdonnanceTSO
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(284, 247)
        Me.Controls.Add(Me.tbObligatoire)
        Me.Controls.Add(Me.tb1)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me.btCancel)
        Me.Controls.Add(Me.ComboBox1)
        Me.Controls.Add(Me.tb2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "pharmacieOrdonnanceTSO"
        Me.Text = "pharmacieOrdonnanceProduitException"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tb2 As System.Windows.Forms.TextBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents btCancel As System.Windows.Forms.Button
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents tb1 As System.Windows.Forms.TextBox
    Friend WithEvents tbObligatoire As System.Windows.Forms.TextBox
End Class
