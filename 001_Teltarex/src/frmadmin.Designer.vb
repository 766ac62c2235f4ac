<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmadmin
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents _z_0 As System.Windows.Forms.Label
    Public WithEvents _z_1 As System.Windows.Forms.Label
    Public WithEvents _z_2 As System.Windows.Forms.Label
    Public WithEvents tdate As System.Windows.Forms.TextBox
    Public WithEvents cmedecin As System.Windows.Forms.ComboBox
    Public WithEvents cconsult As System.Windows.Forms.ComboBox
    Public WithEvents ok As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me._z_0 = New System.Windows.Forms.Label()
        Me._z_1 = New System.Windows.Forms.Label()
        Me._z_2 = New System.Windows.Forms.Label()
        Me.tdate = New System.Windows.Forms.TextBox()
        Me.cmedecin = New System.Windows.Forms.ComboBox()
        Me.cconsult = New System.Windows.Forms.ComboBox()
        Me.ok = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me._z_0.Location = New System.Drawing.Point(12, 15)
        Me._z_0.Size = New System.Drawing.Size(100, 20)
        Me._z_0.Text = "Date"
        Me._z_1.Location = New System.Drawing.Point(12, 43)
        Me._z_1.Size = New System.Drawing.Size(100, 20)
        Me._z_1.Text = "Médecin"
        Me._z_2.Location = New System.Drawing.Point(12, 71)
        Me._z_2.Name = "_z_2"
        Me._z_2.Size = New System.Drawing.Size(100, 20)
        Me._z_2.Text = "Consultation"
        Me.tdate.Location = New System.Drawing.Point(118, 12)
        Me.tdate.Name = "tdate"
        Me.tdate.Size = New System.Drawing.Size(90, 20)
        Me.tdate.TabIndex = 0
        Me.cmedecin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmedecin.Location = New System.Drawing.Point(118, 40)
        Me.cmedecin.Name = "cmedecin"
        Me.cmedecin.Size = New System.Drawing.Size(260, 21)
        Me.cmedecin.TabIndex = 1
        Me.cconsult.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cconsult.Location = New System.Drawing.Point(118, 68)
        Me.cconsult.Name = "cconsult"
        Me.cconsult.Size = New System.Drawing.Size(260, 21)
        Me.cconsult.TabIndex = 2
        Me.ok.Location = New System.Drawing.Point(210, 102)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(80, 26)
        Me.ok.TabIndex = 3
        Me.ok.Text = "OK"
        Me.annule.Location = New System.Drawing.Point(298, 102)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(80, 26)
        Me.annule.TabIndex = 4
        Me.annule.Text = "Annuler"
        Me.AcceptButton = Me.ok
        Me.CancelButton = Me.annule
        Me.ClientSize = New System.Drawing.Size(390, 140)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me._z_0, Me._z_1, Me._z_2, Me.tdate, Me.cmedecin, Me.cconsult, Me.ok, Me.annule})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmadmin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Administration du document"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
