<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmcpsmessage
#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents centre As System.Windows.Forms.TextBox
    Public WithEvents caisse As System.Windows.Forms.TextBox
    Public WithEvents Corganisme As System.Windows.Forms.ComboBox
    Public WithEvents cregime As System.Windows.Forms.ComboBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
    Public WithEvents message As System.Windows.Forms.TextBox
    Public WithEvents SSFrame2 As System.Windows.Forms.GroupBox
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents Retour As System.Windows.Forms.Button
    Public WithEvents annule_frm As System.Windows.Forms.Button
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
        Me.SSFrame1 = New System.Windows.Forms.GroupBox()
        Me.centre = New System.Windows.Forms.TextBox()
        Me.caisse = New System.Windows.Forms.TextBox()
        Me.Corganisme = New System.Windows.Forms.ComboBox()
        Me.cregime = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SSFrame2 = New System.Windows.Forms.GroupBox()
        Me.message = New System.Windows.Forms.TextBox()
        Me.enregistre = New System.Windows.Forms.Button()
        Me.Retour = New System.Windows.Forms.Button()
        Me.annule_frm = New System.Windows.Forms.Button()
        Me.SSFrame1.SuspendLayout()
        Me.SSFrame2.SuspendLayout()
        Me.SuspendLayout()
        '
        'SSFrame1
        '
        Me.SSFrame1.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame1.Controls.Add(Me.centre)
        Me.SSFrame1.Controls.Add(Me.caisse)
        Me.SSFrame1.Controls.Add(Me.Corganisme)
        Me.SSFrame1.Controls.Add(Me.cregime)
        Me.SSFrame1.Controls.Add(Me.Label5)
        Me.SSFrame1.Controls.Add(Me.Label4)
        Me.SSFrame1.Controls.Add(Me.Label3)
        Me.SSFrame1.Controls.Add(Me.Label1)
        Me.SSFrame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSFrame1.Location = New System.Drawing.Point(16, 8)
        Me.SSFrame1.Name = "SSFrame1"
        Me.SSFrame1.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame1.Size = New System.Drawing.Size(590, 152)
        Me.SSFrame1.TabIndex = 8
        Me.SSFrame1.TabStop = False
        Me.SSFrame1.Text = "Organisme payeur destinataire"
        '
        'centre
        '
        Me.centre.AcceptsReturn = True
        Me.centre.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.centre.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.centre.ForeColor = System.Drawing.SystemColors.WindowText
        Me.centre.Location = New System.Drawing.Point(126, 115)
        Me.centre.MaxLength = 0
        Me.centre.Name = "centre"
        Me.centre.ReadOnly = True
        Me.centre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.centre.Size = New System.Drawing.Size(73, 19)
        Me.centre.TabIndex = 3
        Me.centre.Text = "Text2"
        '
        'caisse
        '
        Me.caisse.AcceptsReturn = True
        Me.caisse.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.caisse.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.caisse.ForeColor = System.Drawing.SystemColors.WindowText
        Me.caisse.Location = New System.Drawing.Point(127, 85)
        Me.caisse.MaxLength = 0
        Me.caisse.Name = "caisse"
        Me.caisse.ReadOnly = True
        Me.caisse.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.caisse.Size = New System.Drawing.Size(73, 19)
        Me.caisse.TabIndex = 2
        Me.caisse.Text = "Text2"
        '
        'Corganisme
        '
        Me.Corganisme.BackColor = System.Drawing.SystemColors.Window
        Me.Corganisme.Cursor = System.Windows.Forms.Cursors.Default
        Me.Corganisme.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Corganisme.Location = New System.Drawing.Point(127, 53)
        Me.Corganisme.Name = "Corganisme"
        Me.Corganisme.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Corganisme.Size = New System.Drawing.Size(452, 21)
        Me.Corganisme.Sorted = True
        Me.Corganisme.TabIndex = 1
        Me.Corganisme.Text = ""
        '
        'cregime
        '
        Me.cregime.BackColor = System.Drawing.SystemColors.Window
        Me.cregime.Cursor = System.Windows.Forms.Cursors.Default
        Me.cregime.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cregime.Location = New System.Drawing.Point(128, 21)
        Me.cregime.Name = "cregime"
        Me.cregime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cregime.Size = New System.Drawing.Size(452, 21)
        Me.cregime.Sorted = True
        Me.cregime.TabIndex = 0
        Me.cregime.Text = ""
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(20, 116)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(104, 13)
        Me.Label5.TabIndex = 12
        Me.Label5.Text = "Centre gestionnaire :"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(22, 88)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(104, 13)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "Caisse gestionnaire :"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(6, 56)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(120, 13)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "Organisme destinataire :"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(54, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(72, 13)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "Code régime :"
        '
        'SSFrame2
        '
        Me.SSFrame2.BackColor = System.Drawing.SystemColors.Control
        Me.SSFrame2.Controls.Add(Me.message)
        Me.SSFrame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.SSFrame2.Location = New System.Drawing.Point(16, 160)
        Me.SSFrame2.Name = "SSFrame2"
        Me.SSFrame2.Padding = New System.Windows.Forms.Padding(0)
        Me.SSFrame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SSFrame2.Size = New System.Drawing.Size(686, 230)
        Me.SSFrame2.TabIndex = 13
        Me.SSFrame2.TabStop = False
        Me.SSFrame2.Text = "Message de 37 caractères maximum"
        '
        'message
        '
        Me.message.AcceptsReturn = True
        Me.message.BackColor = System.Drawing.SystemColors.Window
        Me.message.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.message.ForeColor = System.Drawing.SystemColors.WindowText
        Me.message.Location = New System.Drawing.Point(11, 18)
        Me.message.MaxLength = 0
        Me.message.Multiline = True
        Me.message.Name = "message"
        Me.message.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.message.Size = New System.Drawing.Size(666, 201)
        Me.message.TabIndex = 4
        '
        'enregistre
        '
        Me.enregistre.BackColor = System.Drawing.SystemColors.Control
        Me.enregistre.Cursor = System.Windows.Forms.Cursors.Default
        Me.enregistre.ForeColor = System.Drawing.SystemColors.ControlText
        Me.enregistre.Location = New System.Drawing.Point(619, 56)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.enregistre.Size = New System.Drawing.Size(85, 24)
        Me.enregistre.TabIndex = 6
        Me.enregistre.Text = "Enregistrer"
        Me.enregistre.UseVisualStyleBackColor = False
        '
        'Retour
        '
        Me.Retour.BackColor = System.Drawing.SystemColors.Control
        Me.Retour.Cursor = System.Windows.Forms.Cursors.Default
        Me.Retour.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Retour.Location = New System.Drawing.Point(619, 21)
        Me.Retour.Name = "Retour"
        Me.Retour.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Retour.Size = New System.Drawing.Size(85, 24)
        Me.Retour.TabIndex = 7
        Me.Retour.Text = "OK"
        Me.Retour.UseVisualStyleBackColor = False
        '
        'annule_frm
        '
        Me.annule_frm.BackColor = System.Drawing.SystemColors.Control
        Me.annule_frm.Cursor = System.Windows.Forms.Cursors.Default
        Me.annule_frm.ForeColor = System.Drawing.SystemColors.ControlText
        Me.annule_frm.Location = New System.Drawing.Point(619, 90)
        Me.annule_frm.Name = "annule_frm"
        Me.annule_frm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.annule_frm.Size = New System.Drawing.Size(85, 24)
        Me.annule_frm.TabIndex = 5
        Me.annule_frm.Text = "Annuler"
        Me.annule_frm.UseVisualStyleBackColor = False
        '
        'frmcpsmessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(716, 396)
        Me.ControlBox = False
        Me.Controls.Add(Me.SSFrame1)
        Me.Controls.Add(Me.SSFrame2)
        Me.Controls.Add(Me.enregistre)
        Me.Controls.Add(Me.Retour)
        Me.Controls.Add(Me.annule_frm)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Location = New System.Drawing.Point(37, 119)
        Me.Name = "frmcpsmessage"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Message adressé à un organisme payeur"
        Me.SSFrame1.ResumeLayout(False)
        Me.SSFrame1.PerformLayout()
        Me.SSFrame2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
