Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class gestionFSE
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
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents comboPrat As System.Windows.Forms.ComboBox
	Public WithEvents cPatient As System.Windows.Forms.TextBox
	Public WithEvents cNoSS As System.Windows.Forms.TextBox
	Public WithEvents cNoFSE As System.Windows.Forms.TextBox
	Public WithEvents cDateFSE As System.Windows.Forms.TextBox
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents ckFS1 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS2 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS3 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS4 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS5 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS6 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS7 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS8 As System.Windows.Forms.CheckBox
	Public WithEvents ckFS9 As System.Windows.Forms.CheckBox
	Public WithEvents ListeFS As Fisigrille.Fisigrille
	Public WithEvents bRecherche As System.Windows.Forms.Button
	Public WithEvents bDelete As System.Windows.Forms.Button
	Public WithEvents bImprimer As System.Windows.Forms.Button
	Public WithEvents btok As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Frame1 = New System.Windows.Forms.GroupBox()
		Me.Label1 = New System.Windows.Forms.Label()
		Me.Label2 = New System.Windows.Forms.Label()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.Label4 = New System.Windows.Forms.Label()
		Me.Label5 = New System.Windows.Forms.Label()
		Me.comboPrat = New System.Windows.Forms.ComboBox()
		Me.cPatient = New System.Windows.Forms.TextBox()
		Me.cNoSS = New System.Windows.Forms.TextBox()
		Me.cNoFSE = New System.Windows.Forms.TextBox()
		Me.cDateFSE = New System.Windows.Forms.TextBox()
		Me.Frame2 = New System.Windows.Forms.GroupBox()
		Me.ckFS1 = New System.Windows.Forms.CheckBox()
		Me.ckFS2 = New System.Windows.Forms.CheckBox()
		Me.ckFS3 = New System.Windows.Forms.CheckBox()
		Me.ckFS4 = New System.Windows.Forms.CheckBox()
		Me.ckFS5 = New System.Windows.Forms.CheckBox()
		Me.ckFS6 = New System.Windows.Forms.CheckBox()
		Me.ckFS7 = New System.Windows.Forms.CheckBox()
		Me.ckFS8 = New System.Windows.Forms.CheckBox()
		Me.ckFS9 = New System.Windows.Forms.CheckBox()
		Me.ListeFS = New Fisigrille.Fisigrille()
		Me.bRecherche = New System.Windows.Forms.Button()
		Me.bDelete = New System.Windows.Forms.Button()
		Me.bImprimer = New System.Windows.Forms.Button()
		Me.btok = New System.Windows.Forms.Button()
		CType(Me.ListeFS, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Frame1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.SuspendLayout()
		Me.Frame1.Controls.Add(Me.Label1)
		Me.Frame1.Controls.Add(Me.comboPrat)
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.cPatient)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.cNoSS)
		Me.Frame1.Controls.Add(Me.Label4)
		Me.Frame1.Controls.Add(Me.cNoFSE)
		Me.Frame1.Controls.Add(Me.Label5)
		Me.Frame1.Controls.Add(Me.cDateFSE)
		Me.Frame1.Location = New System.Drawing.Point(8, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Size = New System.Drawing.Size(360, 128)
		Me.Frame1.Text = "Recherche"
		Me.Label1.Location = New System.Drawing.Point(8, 20)
		Me.Label1.Size = New System.Drawing.Size(80, 18)
		Me.Label1.Text = "Praticien :"
		Me.comboPrat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.comboPrat.Location = New System.Drawing.Point(92, 17)
		Me.comboPrat.Name = "comboPrat"
		Me.comboPrat.Size = New System.Drawing.Size(258, 21)
		Me.comboPrat.TabIndex = 0
		Me.Label2.Location = New System.Drawing.Point(8, 44)
		Me.Label2.Size = New System.Drawing.Size(80, 18)
		Me.Label2.Text = "Patient :"
		Me.cPatient.Location = New System.Drawing.Point(92, 42)
		Me.cPatient.Name = "cPatient"
		Me.cPatient.Size = New System.Drawing.Size(258, 20)
		Me.cPatient.TabIndex = 1
		Me.Label3.Location = New System.Drawing.Point(8, 68)
		Me.Label3.Size = New System.Drawing.Size(80, 18)
		Me.Label3.Text = "N° sécu :"
		Me.cNoSS.Location = New System.Drawing.Point(92, 66)
		Me.cNoSS.Name = "cNoSS"
		Me.cNoSS.Size = New System.Drawing.Size(120, 20)
		Me.cNoSS.TabIndex = 2
		Me.Label4.Location = New System.Drawing.Point(8, 92)
		Me.Label4.Size = New System.Drawing.Size(80, 18)
		Me.Label4.Text = "N° facture :"
		Me.cNoFSE.Location = New System.Drawing.Point(92, 90)
		Me.cNoFSE.Name = "cNoFSE"
		Me.cNoFSE.Size = New System.Drawing.Size(80, 20)
		Me.cNoFSE.TabIndex = 3
		Me.Label5.Location = New System.Drawing.Point(184, 92)
		Me.Label5.Size = New System.Drawing.Size(56, 18)
		Me.Label5.Text = "Date FS :"
		Me.cDateFSE.Location = New System.Drawing.Point(244, 90)
		Me.cDateFSE.Name = "cDateFSE"
		Me.cDateFSE.Size = New System.Drawing.Size(106, 20)
		Me.cDateFSE.TabIndex = 4
		Me.Frame2.Controls.Add(Me.ckFS1)
		Me.Frame2.Controls.Add(Me.ckFS2)
		Me.Frame2.Controls.Add(Me.ckFS3)
		Me.Frame2.Controls.Add(Me.ckFS4)
		Me.Frame2.Controls.Add(Me.ckFS5)
		Me.Frame2.Controls.Add(Me.ckFS6)
		Me.Frame2.Controls.Add(Me.ckFS7)
		Me.Frame2.Controls.Add(Me.ckFS8)
		Me.Frame2.Controls.Add(Me.ckFS9)
		Me.Frame2.Location = New System.Drawing.Point(376, 4)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Size = New System.Drawing.Size(420, 128)
		Me.Frame2.Text = "Feuilles de soins"
		Me.ckFS1.Location = New System.Drawing.Point(10, 20)
		Me.ckFS1.Size = New System.Drawing.Size(130, 20)
		Me.ckFS1.Text = "Toutes"
		Me.ckFS2.Location = New System.Drawing.Point(10, 44)
		Me.ckFS2.Size = New System.Drawing.Size(130, 20)
		Me.ckFS2.Text = "Sécurisé/Sans Vit."
		Me.ckFS3.Location = New System.Drawing.Point(10, 68)
		Me.ckFS3.Size = New System.Drawing.Size(130, 20)
		Me.ckFS3.Text = "Non Sec./Dégradé"
		Me.ckFS4.Location = New System.Drawing.Point(10, 92)
		Me.ckFS4.Size = New System.Drawing.Size(130, 20)
		Me.ckFS4.Text = "Désynchronisé"
		Me.ckFS5.Location = New System.Drawing.Point(146, 20)
		Me.ckFS5.Size = New System.Drawing.Size(120, 20)
		Me.ckFS5.Text = "Non signées"
		Me.ckFS6.Location = New System.Drawing.Point(146, 44)
		Me.ckFS6.Size = New System.Drawing.Size(120, 20)
		Me.ckFS6.Text = "Signées"
		Me.ckFS7.Location = New System.Drawing.Point(262, 20)
		Me.ckFS7.Size = New System.Drawing.Size(152, 20)
		Me.ckFS7.Text = "Trans. en cours"
		Me.ckFS8.Location = New System.Drawing.Point(262, 44)
		Me.ckFS8.Size = New System.Drawing.Size(152, 20)
		Me.ckFS8.Text = "Transmises / Traitées"
		Me.ckFS9.Location = New System.Drawing.Point(262, 68)
		Me.ckFS9.Size = New System.Drawing.Size(152, 20)
		Me.ckFS9.Text = "Refusées / A traiter"
		Me.ListeFS.AllowUserToAddRows = False
		Me.ListeFS.AllowUserToDeleteRows = False
		Me.ListeFS.AllowUserToResizeRows = False
		Me.ListeFS.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.ListeFS.BackgroundColor = System.Drawing.SystemColors.ScrollBar
		Me.ListeFS.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.ListeFS.Location = New System.Drawing.Point(8, 138)
		Me.ListeFS.Name = "ListeFS"
		Me.ListeFS.ReadOnly = True
		Me.ListeFS.RowHeadersVisible = False
		Me.ListeFS.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.ListeFS.Size = New System.Drawing.Size(788, 292)
		Me.ListeFS.TabIndex = 5
		Me.bRecherche.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
		Me.bRecherche.Location = New System.Drawing.Point(8, 438)
		Me.bRecherche.Name = "bRecherche"
		Me.bRecherche.Size = New System.Drawing.Size(100, 25)
		Me.bRecherche.TabIndex = 6
		Me.bRecherche.Text = "&Rechercher"
		Me.bDelete.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
		Me.bDelete.Enabled = False
		Me.bDelete.Location = New System.Drawing.Point(116, 438)
		Me.bDelete.Name = "bDelete"
		Me.bDelete.Size = New System.Drawing.Size(160, 25)
		Me.bDelete.TabIndex = 7
		Me.bDelete.Text = "&Supprimer la facture"
		Me.bImprimer.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.bImprimer.Location = New System.Drawing.Point(598, 438)
		Me.bImprimer.Name = "bImprimer"
		Me.bImprimer.Size = New System.Drawing.Size(90, 25)
		Me.bImprimer.TabIndex = 8
		Me.bImprimer.Text = "&Imprimer"
		Me.btok.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
		Me.btok.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.btok.Location = New System.Drawing.Point(706, 438)
		Me.btok.Name = "btok"
		Me.btok.Size = New System.Drawing.Size(90, 25)
		Me.btok.TabIndex = 9
		Me.btok.Text = "&Fermer"
		Me.AcceptButton = Me.bRecherche
		Me.CancelButton = Me.btok
		Me.ClientSize = New System.Drawing.Size(804, 471)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Frame2)
		Me.Controls.Add(Me.ListeFS)
		Me.Controls.Add(Me.bRecherche)
		Me.Controls.Add(Me.bDelete)
		Me.Controls.Add(Me.bImprimer)
		Me.Controls.Add(Me.btok)
		Me.MinimizeBox = False
		Me.Name = "gestionFSE"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Gestion des feuilles de soins"
		CType(Me.ListeFS, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.ResumeLayout(False)
	End Sub
End Class
End Namespace
