Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class ftableausuivitierspayants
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
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents Check2 As System.Windows.Forms.CheckBox
	Public WithEvents Check3 As System.Windows.Forms.CheckBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Text1 As System.Windows.Forms.TextBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents Text3 As System.Windows.Forms.TextBox
	Public WithEvents Text4 As System.Windows.Forms.TextBox
	Public WithEvents Grid1 As Fisigrille.Fisigrille
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	Public WithEvents Command3 As System.Windows.Forms.Button
	Public WithEvents Command4 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Check1 = New System.Windows.Forms.CheckBox()
		Me.Check2 = New System.Windows.Forms.CheckBox()
		Me.Check3 = New System.Windows.Forms.CheckBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Text1 = New System.Windows.Forms.TextBox()
		Me.Text2 = New System.Windows.Forms.TextBox()
		Me.Text3 = New System.Windows.Forms.TextBox()
		Me.Text4 = New System.Windows.Forms.TextBox()
		Me.Grid1 = New Fisigrille.Fisigrille()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.Command1 = New System.Windows.Forms.Button()
		Me.Command2 = New System.Windows.Forms.Button()
		Me.Command3 = New System.Windows.Forms.Button()
		Me.Command4 = New System.Windows.Forms.Button()
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		Me.Frame1.Controls.Add(Me.Check1)
		Me.Frame1.Controls.Add(Me.Check2)
		Me.Frame1.Controls.Add(Me.Check3)
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.Text1)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.Text2)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.Text3)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.Controls.Add(Me.Text4)
		Me.Frame1.Location = New System.Drawing.Point(8, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Size = New System.Drawing.Size(708, 74)
		Me.Frame1.Text = "Sélection"
		Me.Check1.Location = New System.Drawing.Point(10, 18)
		Me.Check1.Size = New System.Drawing.Size(140, 20)
		Me.Check1.Text = "Tous les praticiens"
		Me.Check2.Checked = True
		Me.Check2.Location = New System.Drawing.Point(156, 18)
		Me.Check2.Size = New System.Drawing.Size(60, 20)
		Me.Check2.Text = "AMO"
		Me.Check3.Checked = True
		Me.Check3.Location = New System.Drawing.Point(222, 18)
		Me.Check3.Size = New System.Drawing.Size(60, 20)
		Me.Check3.Text = "AMC"
		Me.Label1.Location = New System.Drawing.Point(300, 20)
		Me.Label1.Size = New System.Drawing.Size(40, 18)
		Me.Label1.Text = "Du :"
		Me.Text1.Location = New System.Drawing.Point(342, 17)
		Me.Text1.Name = "Text1"
		Me.Text1.Size = New System.Drawing.Size(80, 20)
		Me.Label2.Location = New System.Drawing.Point(432, 20)
		Me.Label2.Size = New System.Drawing.Size(30, 18)
		Me.Label2.Text = "au :"
		Me.Text2.Location = New System.Drawing.Point(464, 17)
		Me.Text2.Name = "Text2"
		Me.Text2.Size = New System.Drawing.Size(80, 20)
		Me.Label3.Location = New System.Drawing.Point(10, 46)
		Me.Label3.Size = New System.Drawing.Size(60, 18)
		Me.Label3.Text = "Patient :"
		Me.Text3.Location = New System.Drawing.Point(74, 43)
		Me.Text3.Name = "Text3"
		Me.Text3.Size = New System.Drawing.Size(208, 20)
		Me.Label4.Location = New System.Drawing.Point(300, 46)
		Me.Label4.Size = New System.Drawing.Size(70, 18)
		Me.Label4.Text = "N° facture :"
		Me.Text4.Location = New System.Drawing.Point(372, 43)
		Me.Text4.Name = "Text4"
		Me.Text4.Size = New System.Drawing.Size(80, 20)
		Me.Grid1.AllowUserToAddRows = False
		Me.Grid1.AllowUserToDeleteRows = False
		Me.Grid1.AllowUserToResizeRows = False
		Me.Grid1.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.Grid1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
		Me.Grid1.Location = New System.Drawing.Point(8, 84)
		Me.Grid1.Name = "Grid1"
		Me.Grid1.ReadOnly = True
		Me.Grid1.RowHeadersVisible = False
		Me.Grid1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.Grid1.Size = New System.Drawing.Size(708, 300)
		Me.Grid1.TabIndex = 1
		Me.Grid1.Columns.Add("colFse", "Facture")
		Me.Grid1.Columns.Add("colDate", "Date des actes")
		Me.Grid1.Columns.Add("colPatient", "Patient")
		Me.Grid1.Columns.Add("colTiers", "Tiers payant")
		Me.Grid1.Columns.Add("colTotal", "Total")
		Me.Grid1.Columns.Add("colDu", "Dû")
		Me.Grid1.Columns.Add("colPaye", "Payé")
		Me.Grid1.Columns.Add("colReste", "Reste dû")
		Me.Label5.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
		Me.Label5.Location = New System.Drawing.Point(8, 392)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(300, 20)
		Me.Command1.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.Command1.Location = New System.Drawing.Point(326, 390)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(90, 25)
		Me.Command1.TabIndex = 2
		Me.Command1.Text = "&Actualiser"
		Me.Command2.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.Command2.Enabled = False
		Me.Command2.Location = New System.Drawing.Point(424, 390)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(96, 25)
		Me.Command2.TabIndex = 3
		Me.Command2.Text = "&Paiement reçu"
		Me.Command3.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.Command3.Location = New System.Drawing.Point(528, 390)
		Me.Command3.Name = "Command3"
		Me.Command3.Size = New System.Drawing.Size(90, 25)
		Me.Command3.TabIndex = 4
		Me.Command3.Text = "&Imprimer"
		Me.Command4.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.Command4.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command4.Location = New System.Drawing.Point(626, 390)
		Me.Command4.Name = "Command4"
		Me.Command4.Size = New System.Drawing.Size(90, 25)
		Me.Command4.TabIndex = 5
		Me.Command4.Text = "&Fermer"
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command4
		Me.ClientSize = New System.Drawing.Size(724, 423)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Grid1)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.Controls.Add(Me.Command3)
		Me.Controls.Add(Me.Command4)
		Me.MinimizeBox = False
		Me.Name = "ftableausuivitierspayants"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Tableau de suivi des tiers payants"
		CType(Me.Grid1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.ResumeLayout(False)
	End Sub
End Class
End Namespace
