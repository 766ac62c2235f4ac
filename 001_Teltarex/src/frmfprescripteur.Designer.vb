<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmfprescripteur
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
    Public WithEvents tnom As System.Windows.Forms.TextBox
    Public WithEvents tNumIdFacture As System.Windows.Forms.TextBox
    Public WithEvents ttelephone As System.Windows.Forms.TextBox
    Public WithEvents cspecialite As System.Windows.Forms.ComboBox
    Public WithEvents salarie As System.Windows.Forms.CheckBox
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._z_0 = New System.Windows.Forms.Label()
        Me._z_1 = New System.Windows.Forms.Label()
        Me._z_2 = New System.Windows.Forms.Label()
        Me._z_3 = New System.Windows.Forms.Label()
        Me.tnom = New System.Windows.Forms.TextBox()
        Me.tNumIdFacture = New System.Windows.Forms.TextBox()
        Me.ttelephone = New System.Windows.Forms.TextBox()
        Me.cspecialite = New System.Windows.Forms.ComboBox()
        Me.salarie = New System.Windows.Forms.CheckBox()
        Me.enregistre = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me._z_0.Location = New System.Drawing.Point(12, 15)
        Me._z_0.Size = New System.Drawing.Size(120, 20)
        Me._z_0.Text = "Nom"
        Me._z_1.Location = New System.Drawing.Point(12, 43)
        Me._z_1.Size = New System.Drawing.Size(120, 20)
        Me._z_1.Text = "N° d'identification"
        Me._z_2.Location = New System.Drawing.Point(12, 71)
        Me._z_2.Size = New System.Drawing.Size(120, 20)
        Me._z_2.Text = "Téléphone"
        Me._z_3.Location = New System.Drawing.Point(12, 99)
        Me._z_3.Size = New System.Drawing.Size(120, 20)
        Me._z_3.Text = "Spécialité"
        Me.tnom.Location = New System.Drawing.Point(138, 12)
        Me.tnom.Name = "tnom"
        Me.tnom.Size = New System.Drawing.Size(270, 20)
        Me.tnom.TabIndex = 0
        Me.tNumIdFacture.Location = New System.Drawing.Point(138, 40)
        Me.tNumIdFacture.MaxLength = 9
        Me.tNumIdFacture.Name = "tNumIdFacture"
        Me.tNumIdFacture.Size = New System.Drawing.Size(120, 20)
        Me.tNumIdFacture.TabIndex = 1
        Me.ttelephone.Location = New System.Drawing.Point(138, 68)
        Me.ttelephone.Name = "ttelephone"
        Me.ttelephone.Size = New System.Drawing.Size(120, 20)
        Me.ttelephone.TabIndex = 2
        Me.cspecialite.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cspecialite.Location = New System.Drawing.Point(138, 96)
        Me.cspecialite.Name = "cspecialite"
        Me.cspecialite.Size = New System.Drawing.Size(270, 21)
        Me.cspecialite.TabIndex = 3
        Me.salarie.Location = New System.Drawing.Point(138, 124)
        Me.salarie.Name = "salarie"
        Me.salarie.Size = New System.Drawing.Size(200, 22)
        Me.salarie.TabIndex = 4
        Me.salarie.Text = "Prescripteur salarié"
        Me.enregistre.Location = New System.Drawing.Point(240, 156)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.Size = New System.Drawing.Size(80, 26)
        Me.enregistre.TabIndex = 5
        Me.enregistre.Text = "Enregistrer"
        Me.annule.Location = New System.Drawing.Point(328, 156)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(80, 26)
        Me.annule.TabIndex = 6
        Me.annule.Text = "Annuler"
        Me.AcceptButton = Me.enregistre
        Me.CancelButton = Me.annule
        Me.ClientSize = New System.Drawing.Size(420, 194)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me._z_0, Me._z_1, Me._z_2, Me._z_3, Me.tnom, Me.tNumIdFacture, Me.ttelephone, Me.cspecialite, Me.salarie, Me.enregistre, Me.annule})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmfprescripteur"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Fiche du prescripteur"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
