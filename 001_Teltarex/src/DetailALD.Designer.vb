<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class DetailALD
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Public WithEvents ListView1 As System.Windows.Forms.ListView
    Public WithEvents Command1 As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ListView1 = New System.Windows.Forms.ListView()
        Me.Command1 = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.ListView1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.ListView1.Columns.Add("ALD", 160)
        Me.ListView1.Columns.Add("Code CIM 10", 260)
        Me.ListView1.Columns.Add("Début", 80)
        Me.ListView1.Columns.Add("Fin", 80)
        Me.ListView1.Columns.Add("Médecin", 140)
        Me.ListView1.FullRowSelect = True
        Me.ListView1.Location = New System.Drawing.Point(12, 12)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(740, 110)
        Me.ListView1.TabIndex = 0
        Me.ListView1.View = System.Windows.Forms.View.Details
        Me.Command1.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Command1.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Command1.Location = New System.Drawing.Point(662, 132)
        Me.Command1.Name = "Command1"
        Me.Command1.Size = New System.Drawing.Size(90, 25)
        Me.Command1.TabIndex = 1
        Me.Command1.Text = "&Fermer"
        Me.CancelButton = Me.Command1
        Me.ClientSize = New System.Drawing.Size(764, 169)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.Command1)
        Me.MinimizeBox = False
        Me.Name = "DetailALD"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Affections de longue durée"
        Me.ResumeLayout(False)
    End Sub
End Class
