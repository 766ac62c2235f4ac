<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class fmajcomp
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents ListView1 As System.Windows.Forms.ListView
    Public WithEvents Command2 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Text1 = New System.Windows.Forms.TextBox()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Command2 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 20)
        Me.Label1.Text = "N° de contrat :"
        Me.Text1.Location = New System.Drawing.Point(132, 12)
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(120, 20)
        Me.Text1.TabIndex = 0
        Me.Command1.Location = New System.Drawing.Point(262, 10)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(90, 25)
        Me.Command1.TabIndex = 1
        Me.Command1.Text = "&Rechercher"
        Me.ListView1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        For Each titre As String In {"Contrat", "Signataire", "Libellé signataire", "Organisme", "Type", "Type prestation", "Prestation", "Aiguillage STS", "Critère secondaire"}
            Me.ListView1.Columns.Add(titre, 90)
        Next
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(12, 44)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(840, 300)
        Me.ListView1.TabIndex = 2
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.Command2.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command2.Location = New System.Drawing.Point(762, 354)
        Me.Command2.Name = "Command2"
        Me.Command2.Size = New System.Drawing.Size(90, 25)
        Me.Command2.TabIndex = 3
        Me.Command2.Text = "&Fermer"
        Me.AcceptButton = Me.Command1
        Me.CancelButton = Me.Command2
        Me.ClientSize = New System.Drawing.Size(864, 391)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.Command1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Command2)
        Me.MinimizeBox = False
        Me.Name = "fmajcomp"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Conventions complémentaires"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
End Class
