<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFacteursDeRisques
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
        Me._ant_1 = New System.Windows.Forms.TextBox()
        Me._ant_0 = New System.Windows.Forms.TextBox()
        Me._y1_1 = New System.Windows.Forms.Label()
        Me._y1_0 = New System.Windows.Forms.Label()
        Me.btOK = New System.Windows.Forms.Button()
        Me.btAnnuler = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        '_ant_1
        '
        Me._ant_1.AcceptsReturn = True
        Me._ant_1.BackColor = System.Drawing.SystemColors.Window
        Me._ant_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._ant_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._ant_1.Location = New System.Drawing.Point(392, 38)
        Me._ant_1.MaxLength = 64000
        Me._ant_1.Multiline = True
        Me._ant_1.Name = "_ant_1"
        Me._ant_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ant_1.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._ant_1.Size = New System.Drawing.Size(360, 193)
        Me._ant_1.TabIndex = 19
        Me._ant_1.Tag = "2"
        '
        '_ant_0
        '
        Me._ant_0.AcceptsReturn = True
        Me._ant_0.BackColor = System.Drawing.SystemColors.Window
        Me._ant_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._ant_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._ant_0.Location = New System.Drawing.Point(22, 38)
        Me._ant_0.MaxLength = 64000
        Me._ant_0.Multiline = True
        Me._ant_0.Name = "_ant_0"
        Me._ant_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._ant_0.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me._ant_0.Size = New System.Drawing.Size(360, 193)
        Me._ant_0.TabIndex = 18
        Me._ant_0.Tag = "2"
        '
        '_y1_1
        '
        Me._y1_1.AutoSize = True
        Me._y1_1.BackColor = System.Drawing.Color.Transparent
        Me._y1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._y1_1.Enabled = False
        Me._y1_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._y1_1.Location = New System.Drawing.Point(489, 18)
        Me._y1_1.Name = "_y1_1"
        Me._y1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y1_1.Size = New System.Drawing.Size(169, 13)
        Me._y1_1.TabIndex = 21
        Me._y1_1.Text = "Facteurs de Risques Professionels"
        '
        '_y1_0
        '
        Me._y1_0.AutoSize = True
        Me._y1_0.BackColor = System.Drawing.Color.Transparent
        Me._y1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._y1_0.Enabled = False
        Me._y1_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me._y1_0.Location = New System.Drawing.Point(136, 18)
        Me._y1_0.Name = "_y1_0"
        Me._y1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._y1_0.Size = New System.Drawing.Size(150, 13)
        Me._y1_0.TabIndex = 20
        Me._y1_0.Text = "Facteurs de Risques Familiaux"
        '
        'btOK
        '
        Me.btOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btOK.Location = New System.Drawing.Point(392, 246)
        Me.btOK.Name = "btOK"
        Me.btOK.Size = New System.Drawing.Size(196, 36)
        Me.btOK.TabIndex = 22
        Me.btOK.Text = "OK"
        Me.btOK.UseVisualStyleBackColor = True
        '
        'btAnnuler
        '
        Me.btAnnuler.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btAnnuler.Location = New System.Drawing.Point(186, 246)
        Me.btAnnuler.Name = "btAnnuler"
        Me.btAnnuler.Size = New System.Drawing.Size(196, 36)
        Me.btAnnuler.TabIndex = 23
        Me.btAnnuler.Text = "Annuler"
        Me.btAnnuler.UseVisualStyleBackColor = True
        '
        'frmFacteursDeRisques
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(777, 284)
        Me.Controls.Add(Me.btAnnuler)
        Me.Controls.Add(Me.btOK)
        Me.Controls.Add(Me._ant_1)
        Me.Controls.Add(Me._ant_0)
        Me.Controls.Add(Me._y1_1)
        Me.Controls.Add(Me._y1_0)
        Me.Name = "frmFacteursDeRisques"
        Me.Text = "Facteurs De Risques"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents _ant_1 As System.Windows.Forms.TextBox
    Public WithEvents _ant_0 As System.Windows.Forms.TextBox
    Public WithEvents _y1_1 As System.Windows.Forms.Label
    Public WithEvents _y1_0 As System.Windows.Forms.Label
    Friend WithEvents btOK As System.Windows.Forms.Button
    Friend WithEvents btAnnuler As System.Windows.Forms.Button
End Class
