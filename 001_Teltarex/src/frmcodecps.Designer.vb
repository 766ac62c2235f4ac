<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmcodecps
    Inherits System.Windows.Forms.Form

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents Timer_Renamed As System.Windows.Forms.Timer
    Public WithEvents code As System.Windows.Forms.TextBox
    Public WithEvents annule_frm As System.Windows.Forms.Button
    Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents libelle1 As System.Windows.Forms.Label
    Public WithEvents Libelle As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer_Renamed = New System.Windows.Forms.Timer(Me.components)
        Me.code = New System.Windows.Forms.TextBox()
        Me.annule_frm = New System.Windows.Forms.Button()
        Me.ok = New System.Windows.Forms.Button()
        Me.libelle1 = New System.Windows.Forms.Label()
        Me.Libelle = New System.Windows.Forms.Label()
        Me.btPSC = New System.Windows.Forms.Button()
        Me.btCGU_PSC = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Timer_Renamed
        '
        Me.Timer_Renamed.Interval = 1000
        '
        'code
        '
        Me.code.AcceptsReturn = True
        Me.code.BackColor = System.Drawing.SystemColors.Window
        Me.code.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.code.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.code.ForeColor = System.Drawing.SystemColors.WindowText
        Me.code.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.code.Location = New System.Drawing.Point(37, 34)
        Me.code.MaxLength = 0
        Me.code.Name = "code"
        Me.code.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.code.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.code.Size = New System.Drawing.Size(153, 22)
        Me.code.TabIndex = 0
        '
        'annule_frm
        '
        Me.annule_frm.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.annule_frm.Location = New System.Drawing.Point(168, 82)
        Me.annule_frm.Name = "annule_frm"
        Me.annule_frm.Size = New System.Drawing.Size(203, 24)
        Me.annule_frm.TabIndex = 1
        Me.annule_frm.Text = "Se connecter avec Mdp"
        '
        'ok
        '
        Me.ok.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ok.Location = New System.Drawing.Point(242, 32)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(85, 24)
        Me.ok.TabIndex = 2
        Me.ok.Text = "OK"
        '
        'libelle1
        '
        Me.libelle1.AutoSize = True
        Me.libelle1.BackColor = System.Drawing.Color.Transparent
        Me.libelle1.Cursor = System.Windows.Forms.Cursors.Default
        Me.libelle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.libelle1.Location = New System.Drawing.Point(155, 66)
        Me.libelle1.Name = "libelle1"
        Me.libelle1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.libelle1.Size = New System.Drawing.Size(61, 13)
        Me.libelle1.TabIndex = 4
        Me.libelle1.Text = "123456789"
        Me.libelle1.Visible = False
        '
        'Libelle
        '
        Me.Libelle.AutoSize = True
        Me.Libelle.BackColor = System.Drawing.Color.Transparent
        Me.Libelle.Cursor = System.Windows.Forms.Cursors.Default
        Me.Libelle.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Libelle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Libelle.Location = New System.Drawing.Point(37, 14)
        Me.Libelle.Name = "Libelle"
        Me.Libelle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Libelle.Size = New System.Drawing.Size(136, 16)
        Me.Libelle.TabIndex = 3
        Me.Libelle.Text = "Code de la carte CPS"
        '
        'btPSC
        '
        Me.btPSC.BackgroundImage = Global.Teltarex.My.Resources.Resources.R
        Me.btPSC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btPSC.Location = New System.Drawing.Point(37, 86)
        Me.btPSC.Name = "btPSC"
        Me.btPSC.Size = New System.Drawing.Size(109, 20)
        Me.btPSC.TabIndex = 6
        Me.btPSC.UseVisualStyleBackColor = True
        '
        'btCGU_PSC
        '
        Me.btCGU_PSC.BackgroundImage = Global.Teltarex.My.Resources.Resources.ProSanteConnect_PICTO_COULEURS_moyen
        Me.btCGU_PSC.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btCGU_PSC.Location = New System.Drawing.Point(1, 86)
        Me.btCGU_PSC.Name = "btCGU_PSC"
        Me.btCGU_PSC.Size = New System.Drawing.Size(20, 20)
        Me.btCGU_PSC.TabIndex = 5
        Me.btCGU_PSC.UseVisualStyleBackColor = True
        '
        'frmcodecps
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ControlBox = False
        Me.Controls.Add(Me.btPSC)
        Me.Controls.Add(Me.btCGU_PSC)
        Me.Controls.Add(Me.code)
        Me.Controls.Add(Me.annule_frm)
        Me.Controls.Add(Me.ok)
        Me.Controls.Add(Me.libelle1)
        Me.Controls.Add(Me.Libelle)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(225, 215)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmcodecps"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Saisie du code de la carte CPS"
        Me.ClientSize = New System.Drawing.Size(383, 109)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btCGU_PSC As Button
    Friend WithEvents btPSC As Button
End Class
