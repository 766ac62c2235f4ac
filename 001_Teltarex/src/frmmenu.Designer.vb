<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmmenu
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.MdiParent = My.Forms.FrmMdi
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents tout As System.Windows.Forms.GroupBox
    Public WithEvents _Bouton_0 As System.Windows.Forms.Button
    Public WithEvents _Bouton_1 As System.Windows.Forms.Button
    Public WithEvents _Bouton_2 As System.Windows.Forms.Button
    Public WithEvents _Bouton_3 As System.Windows.Forms.Button
    Public WithEvents _Bouton_4 As System.Windows.Forms.Button
    Public WithEvents _Bouton_5 As System.Windows.Forms.Button
    Public WithEvents _Bouton_6 As System.Windows.Forms.Button
    Public WithEvents _Bouton_7 As System.Windows.Forms.Button
    Public WithEvents _Bouton_8 As System.Windows.Forms.Button
    Public WithEvents _Bouton_9 As System.Windows.Forms.Button
    Public WithEvents _Bouton_10 As System.Windows.Forms.Button
    Public WithEvents _Bouton_11 As System.Windows.Forms.Button
    Public WithEvents _Bouton_12 As System.Windows.Forms.Button
    Public WithEvents LMessage As System.Windows.Forms.GroupBox
    Public WithEvents TMessage As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.tout = New System.Windows.Forms.GroupBox()
        Me._Bouton_0 = New System.Windows.Forms.Button()
        Me._Bouton_1 = New System.Windows.Forms.Button()
        Me._Bouton_2 = New System.Windows.Forms.Button()
        Me._Bouton_3 = New System.Windows.Forms.Button()
        Me._Bouton_4 = New System.Windows.Forms.Button()
        Me._Bouton_5 = New System.Windows.Forms.Button()
        Me._Bouton_6 = New System.Windows.Forms.Button()
        Me._Bouton_7 = New System.Windows.Forms.Button()
        Me._Bouton_8 = New System.Windows.Forms.Button()
        Me._Bouton_9 = New System.Windows.Forms.Button()
        Me._Bouton_10 = New System.Windows.Forms.Button()
        Me._Bouton_11 = New System.Windows.Forms.Button()
        Me._Bouton_12 = New System.Windows.Forms.Button()
        Me.LMessage = New System.Windows.Forms.GroupBox()
        Me.TMessage = New System.Windows.Forms.Label()
        Me.tout.SuspendLayout()
        Me.LMessage.SuspendLayout()
        Me.SuspendLayout()
        Me._Bouton_0.Location = New System.Drawing.Point(20, 24)
        Me._Bouton_0.Name = "_Bouton_0"
        Me._Bouton_0.Size = New System.Drawing.Size(180, 44)
        Me._Bouton_0.TabIndex = 0
        Me._Bouton_0.Text = "Dossiers patients"
        Me._Bouton_1.Location = New System.Drawing.Point(220, 24)
        Me._Bouton_1.Name = "_Bouton_1"
        Me._Bouton_1.Size = New System.Drawing.Size(180, 44)
        Me._Bouton_1.TabIndex = 1
        Me._Bouton_1.Text = "Personnalisation"
        Me._Bouton_2.Location = New System.Drawing.Point(420, 24)
        Me._Bouton_2.Name = "_Bouton_2"
        Me._Bouton_2.Size = New System.Drawing.Size(180, 44)
        Me._Bouton_2.TabIndex = 2
        Me._Bouton_2.Text = "Recettes"
        Me._Bouton_3.Location = New System.Drawing.Point(20, 80)
        Me._Bouton_3.Name = "_Bouton_3"
        Me._Bouton_3.Size = New System.Drawing.Size(180, 44)
        Me._Bouton_3.TabIndex = 3
        Me._Bouton_3.Text = "Sauvegarde"
        Me._Bouton_4.Location = New System.Drawing.Point(220, 80)
        Me._Bouton_4.Name = "_Bouton_4"
        Me._Bouton_4.Size = New System.Drawing.Size(180, 44)
        Me._Bouton_4.TabIndex = 4
        Me._Bouton_4.Text = "Statistiques"
        Me._Bouton_5.Location = New System.Drawing.Point(420, 80)
        Me._Bouton_5.Name = "_Bouton_5"
        Me._Bouton_5.Size = New System.Drawing.Size(180, 44)
        Me._Bouton_5.TabIndex = 5
        Me._Bouton_5.Text = "Recherche multicritères"
        Me._Bouton_6.Location = New System.Drawing.Point(20, 136)
        Me._Bouton_6.Name = "_Bouton_6"
        Me._Bouton_6.Size = New System.Drawing.Size(180, 44)
        Me._Bouton_6.TabIndex = 6
        Me._Bouton_6.Text = "Traitement de texte"
        Me._Bouton_7.Location = New System.Drawing.Point(220, 136)
        Me._Bouton_7.Name = "_Bouton_7"
        Me._Bouton_7.Size = New System.Drawing.Size(180, 44)
        Me._Bouton_7.TabIndex = 7
        Me._Bouton_7.Text = "Sesam Vitale"
        Me._Bouton_8.Location = New System.Drawing.Point(420, 136)
        Me._Bouton_8.Name = "_Bouton_8"
        Me._Bouton_8.Size = New System.Drawing.Size(180, 44)
        Me._Bouton_8.TabIndex = 8
        Me._Bouton_8.Text = "Boîte aux lettres"
        Me._Bouton_9.Location = New System.Drawing.Point(20, 192)
        Me._Bouton_9.Name = "_Bouton_9"
        Me._Bouton_9.Size = New System.Drawing.Size(180, 44)
        Me._Bouton_9.TabIndex = 9
        Me._Bouton_9.Text = "Base de médicaments"
        Me._Bouton_10.Location = New System.Drawing.Point(220, 192)
        Me._Bouton_10.Name = "_Bouton_10"
        Me._Bouton_10.Size = New System.Drawing.Size(180, 44)
        Me._Bouton_10.TabIndex = 10
        Me._Bouton_10.Text = "Correspondants"
        Me._Bouton_11.Location = New System.Drawing.Point(420, 192)
        Me._Bouton_11.Name = "_Bouton_11"
        Me._Bouton_11.Size = New System.Drawing.Size(180, 44)
        Me._Bouton_11.TabIndex = 11
        Me._Bouton_11.Text = "Agenda"
        Me._Bouton_12.Location = New System.Drawing.Point(20, 248)
        Me._Bouton_12.Name = "_Bouton_12"
        Me._Bouton_12.Size = New System.Drawing.Size(180, 44)
        Me._Bouton_12.TabIndex = 12
        Me._Bouton_12.Text = "Quitter"
        Me.tout.Controls.AddRange(New System.Windows.Forms.Control() {Me._Bouton_0, Me._Bouton_1, Me._Bouton_2, Me._Bouton_3, Me._Bouton_4, Me._Bouton_5, Me._Bouton_6, Me._Bouton_7, Me._Bouton_8, Me._Bouton_9, Me._Bouton_10, Me._Bouton_11, Me._Bouton_12})
        Me.tout.Location = New System.Drawing.Point(0, 0)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(620, 312)
        Me.tout.Text = "Logiciel TELTAREX"
        Me.TMessage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TMessage.Name = "TMessage"
        Me.TMessage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.LMessage.Controls.Add(Me.TMessage)
        Me.LMessage.Location = New System.Drawing.Point(110, 320)
        Me.LMessage.Name = "lmessage"
        Me.LMessage.Size = New System.Drawing.Size(400, 60)
        Me.LMessage.Visible = False
        Me.ClientSize = New System.Drawing.Size(640, 400)
        Me.Controls.Add(Me.LMessage)
        Me.Controls.Add(Me.tout)
        Me.Name = "frmmenu"
        Me.Text = "Ecran d'orientation"
        Me.LMessage.ResumeLayout(False)
        Me.tout.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub
End Class
