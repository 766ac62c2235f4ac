<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class TableauDeBordTeltarex
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then components.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Friend WithEvents ltableau As System.Windows.Forms.ListView
    Friend WithEvents colLibelle As System.Windows.Forms.ColumnHeader
    Friend WithEvents colValeur As System.Windows.Forms.ColumnHeader
    Friend WithEvents ok As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.ltableau = New System.Windows.Forms.ListView()
        Me.colLibelle = New System.Windows.Forms.ColumnHeader()
        Me.colValeur = New System.Windows.Forms.ColumnHeader()
        Me.ok = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        Me.colLibelle.Text = ""
        Me.colLibelle.Width = 300
        Me.colValeur.Text = ""
        Me.colValeur.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.colValeur.Width = 120
        Me.ltableau.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.colLibelle, Me.colValeur})
        Me.ltableau.FullRowSelect = True
        Me.ltableau.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.None
        Me.ltableau.Location = New System.Drawing.Point(12, 12)
        Me.ltableau.Name = "ltableau"
        Me.ltableau.Size = New System.Drawing.Size(440, 160)
        Me.ltableau.TabIndex = 0
        Me.ltableau.View = System.Windows.Forms.View.Details
        Me.ok.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.ok.Location = New System.Drawing.Point(372, 180)
        Me.ok.Name = "ok"
        Me.ok.Size = New System.Drawing.Size(80, 26)
        Me.ok.TabIndex = 1
        Me.ok.Text = "OK"
        Me.AcceptButton = Me.ok
        Me.ClientSize = New System.Drawing.Size(464, 218)
        Me.Controls.Add(Me.ltableau)
        Me.Controls.Add(Me.ok)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "TableauDeBordTeltarex"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Tableau de bord"
        Me.ResumeLayout(False)
    End Sub
End Class
