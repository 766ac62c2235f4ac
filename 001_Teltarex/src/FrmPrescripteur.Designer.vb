<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class FrmPrescripteur
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents _z_0 As System.Windows.Forms.Label
    Public WithEvents _z_1 As System.Windows.Forms.Label
    Public WithEvents _z_2 As System.Windows.Forms.Label
    Public WithEvents _z_3 As System.Windows.Forms.Label
    Public WithEvents _z_4 As System.Windows.Forms.Label
    Public WithEvents tnom As System.Windows.Forms.TextBox
    Public WithEvents tNumId As System.Windows.Forms.TextBox
    Public WithEvents tRPPS As System.Windows.Forms.TextBox
    Public WithEvents cspecialite As System.Windows.Forms.ComboBox
    Public WithEvents tdate As System.Windows.Forms.TextBox
    Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._z_0 = New System.Windows.Forms.Label()
        Me._z_1 = New System.Windows.Forms.Label()
        Me._z_2 = New System.Windows.Forms.Label()
        Me._z_3 = New System.Windows.Forms.Label()
        Me._z_4 = New System.Windows.Forms.Label()
        Me.tnom = New System.Windows.Forms.TextBox()
        Me.tNumId = New System.Windows.Forms.TextBox()
        Me.tRPPS = New System.Windows.Forms.TextBox()
        Me.cspecialite = New System.Windows.Forms.ComboBox()
        Me.tdate = New System.Windows.Forms.TextBox()
        Me.ok = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me._z_0.Location = New System.Drawing.Point(12, 15)
        Me._z_0.Size = New System.Drawing.Size(130, 20)
        Me._z_0.Text = "Nom du prescripteur"
        Me._z_1.Location = New System.Drawing.Point(12, 43)
        Me._z_1.Size = New System.Drawing.Size(130, 20)
        Me._z_1.Text = "N° d'identification"
        Me._z_2.Location = New System.Drawing.Point(12, 71)
        Me._z_2.Size = New System.Drawing.Size(130, 20)
        Me._z_2.Text = "N° RPPS"
        Me._z_3.Location = New System.Drawing.Point(12, 99)
        Me._z_3.Size = New System.Drawing.Size(130, 20)
        Me._z_3.Text = "Spécialité"
        Me._z_4.Location = New System.Drawing.Point(12, 127)
        Me._z_4.Size = New System.Drawing.Size(130, 20)
        Me._z_4.Text = "Date de prescription"
        Me.tnom.Location = New System.Drawing.Point(148, 12)
        Me.tnom.Name = "tnom"
        Me.tnom.Size = New System.Drawing.Size(260, 20)
        Me.tnom.TabIndex = 0
        Me.tNumId.Location = New System.Drawing.Point(148, 40)
        Me.tNumId.MaxLength = 9
        Me.tNumId.Name = "tNumId"
        Me.tNumId.Size = New System.Drawing.Size(120, 20)
        Me.tNumId.TabIndex = 1
        Me.tRPPS.Location = New System.Drawing.Point(148, 68)
        Me.tRPPS.MaxLength = 11
        Me.tRPPS.Name = "tRPPS"
        Me.tRPPS.Size = New System.Drawing.Size(120, 20)
        Me.tRPPS.TabIndex = 2
        Me.cspecialite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cspecialite.Location = New System.Drawing.Point(148, 96)
        Me.cspecialite.Name = "cspecialite"
        Me.cspecialite.Size = New System.Drawing.Size(260, 21)
        Me.cspecialite.TabIndex = 3
        Me.tdate.Location = New System.Drawing.Point(148, 124)
        Me.tdate.Name = "tdate"
        Me.tdate.Size = New System.Drawing.Size(90, 20)
        Me.tdate.TabIndex = 4
        Me.ok.Location = New System.Drawing.Point(240, 158)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(80, 26)
        Me.ok.TabIndex = 5
        Me.ok.Text = "OK"
        Me.annule.Location = New System.Drawing.Point(328, 158)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(80, 26)
        Me.annule.TabIndex = 6
        Me.annule.Text = "Annuler"
        Me.AcceptButton = Me.ok
        Me.CancelButton = Me.annule
        Me.ClientSize = New System.Drawing.Size(420, 196)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me._z_0, Me._z_1, Me._z_2, Me._z_3, Me._z_4, Me.tnom, Me.tNumId, Me.tRPPS, Me.cspecialite, Me.tdate, Me.ok, Me.annule})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPrescripteur"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Prescripteur de la facture"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
