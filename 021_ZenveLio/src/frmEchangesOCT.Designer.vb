Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmEchangesOCT
	Inherits System.Windows.Forms.Form
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing AndAlso components IsNot Nothing Then components.Dispose()
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Grid1 As Fisigrille.Fisigrille
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command3 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Grid1 = New Fisigrille.Fisigrille()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Command3 = New System.Windows.Forms.Button()
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		Me.Label1.Location = New System.Drawing.Point(8, 8)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(700, 20)
		Me.Grid1.AllowUserToAddRows = False
		Me.Grid1.AllowUserToDeleteRows = False
		Me.Grid1.AllowUserToResizeRows = False
		Me.Grid1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.Grid1.Location = New System.Drawing.Point(8, 32)
		Me.Grid1.Name = "Grid1"
		Me.Grid1.ReadOnly = True
		Me.Grid1.RowHeadersVisible = False
		Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.Grid1.Size = New System.Drawing.Size(700, 320)
		Me.Grid1.TabIndex = 0
		Me.Grid1.Columns.Add("colLot", "Lot")
		Me.Grid1.Columns.Add("colDate", "Envoi")
		Me.Grid1.Columns.Add("colPrat", "Praticien")
		Me.Grid1.Columns.Add("colNb", "Factures")
		Me.Grid1.Columns.Add("colEtat", "Etat")
		Me.Grid1.Columns.Add("colTrait", "Traitement")
		Me.Grid1.Columns.Add("colSujet", "Sujet du message")
		Me.Command1.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
		Me.Command1.Location = New System.Drawing.Point(8, 360)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(180, 25)
		Me.Command1.TabIndex = 1
		Me.Command1.Text = "&Envoyer les lots en attente"
		Me.Command2.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
		Me.Command2.Location = New System.Drawing.Point(196, 360)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(180, 25)
		Me.Command2.TabIndex = 2
		Me.Command2.Text = "&Traiter les retours reçus"
		Me.Command3.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.Command3.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command3.Location = New System.Drawing.Point(618, 360)
		Me.Command3.Name = "Command3"
		Me.Command3.Size = New System.Drawing.Size(90, 25)
		Me.Command3.TabIndex = 3
		Me.Command3.Text = "&Fermer"
		Me.CancelButton = Me.Command3
		Me.ClientSize = New System.Drawing.Size(716, 393)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Grid1)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command3)
		Me.MinimizeBox = False
		Me.Name = "frmEchangesOCT"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Echanges avec les OCT"
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
End Class
End Namespace
