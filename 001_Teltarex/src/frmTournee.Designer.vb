<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmTournee
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.MdiParent = FrmMdi
		FrmMdi.Show
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents BSupprime As System.Windows.Forms.Button
	Public WithEvents retour As System.Windows.Forms.Button
	Public WithEvents BChargeTLA As System.Windows.Forms.Button
	Public WithEvents annule As System.Windows.Forms.Button
	Public WithEvents BAjoute As System.Windows.Forms.Button
	Public WithEvents BImprime As System.Windows.Forms.Button
    Public WithEvents lPatTournee As System.Windows.Forms.ListBox
    Public WithEvents lSeance2 As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents BDelSeancePat As System.Windows.Forms.Button
    Public WithEvents BTLA As System.Windows.Forms.Button
    Public WithEvents FrSeanceB As System.Windows.Forms.GroupBox
    Public WithEvents cExecutant As System.Windows.Forms.ComboBox
    Public WithEvents lPatTLA As System.Windows.Forms.ListBox
    Public WithEvents FrPatTLA As System.Windows.Forms.GroupBox
    Public WithEvents lSeance1 As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents BAddAllSeance As System.Windows.Forms.Button
    Public WithEvents BAddSeance As System.Windows.Forms.Button
    Public WithEvents FrSeanceH As System.Windows.Forms.GroupBox
    Public WithEvents tnom As System.Windows.Forms.TextBox
    Public WithEvents lnom As System.Windows.Forms.ListBox
    Public WithEvents BAddPat As System.Windows.Forms.Button
    Public WithEvents BNewPat As System.Windows.Forms.Button
    Public WithEvents FrPatient As System.Windows.Forms.GroupBox
    Public WithEvents cTournee As System.Windows.Forms.ComboBox
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents TMessage As System.Windows.Forms.Label
    Public WithEvents lmessage As System.Windows.Forms.GroupBox
    Public WithEvents DateDeb As AxMSComCtl2.AxDTPicker
    Public WithEvents DateFin As AxMSComCtl2.AxDTPicker
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _x_0 As System.Windows.Forms.GroupBox
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents BPointeAll As System.Windows.Forms.Button
    Public WithEvents BPointeSeance As System.Windows.Forms.Button
    Public WithEvents BButton As System.Windows.Forms.Button
    Public WithEvents SSCommand2 As System.Windows.Forms.Button
    Public WithEvents SSCommand4 As System.Windows.Forms.Button
    Public WithEvents BButton7 As System.Windows.Forms.Button
    Public WithEvents SSCommand7 As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.Panel
    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form. 
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTournee))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
		Me.tout = New System.Windows.Forms.Panel
		Me.BSupprime = New System.Windows.Forms.Button
		Me.retour = New System.Windows.Forms.Button
		Me.BChargeTLA = New System.Windows.Forms.Button
		Me.annule = New System.Windows.Forms.Button
		Me.BAjoute = New System.Windows.Forms.Button
		Me.BImprime = New System.Windows.Forms.Button
		Me._x_0 = New System.Windows.Forms.GroupBox
		Me.FrSeanceB = New System.Windows.Forms.GroupBox
		Me.lPatTournee = New System.Windows.Forms.ListBox
		Me.lSeance2 = New AxMSFlexGridLib.AxMSFlexGrid
		Me.BDelSeancePat = New System.Windows.Forms.Button
		Me.BTLA = New System.Windows.Forms.Button
		Me.cExecutant = New System.Windows.Forms.ComboBox
		Me.FrPatTLA = New System.Windows.Forms.GroupBox
		Me.lPatTLA = New System.Windows.Forms.ListBox
		Me.FrSeanceH = New System.Windows.Forms.GroupBox
		Me.lSeance1 = New AxMSFlexGridLib.AxMSFlexGrid
		Me.BAddAllSeance = New System.Windows.Forms.Button
		Me.BAddSeance = New System.Windows.Forms.Button
		Me.FrPatient = New System.Windows.Forms.GroupBox
		Me.tnom = New System.Windows.Forms.TextBox
		Me.lnom = New System.Windows.Forms.ListBox
		Me.BAddPat = New System.Windows.Forms.Button
		Me.BNewPat = New System.Windows.Forms.Button
		Me.cTournee = New System.Windows.Forms.ComboBox
		Me.lmessage = New System.Windows.Forms.GroupBox
		Me.Image1 = New System.Windows.Forms.PictureBox
		Me.TMessage = New System.Windows.Forms.Label
		Me.DateDeb = New AxMSComCtl2.AxDTPicker
		Me.DateFin = New AxMSComCtl2.AxDTPicker
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.t_aide = New System.Windows.Forms.PictureBox
		Me.BPointeAll = New System.Windows.Forms.Button
		Me.BPointeSeance = New System.Windows.Forms.Button
		Me.BButton = New System.Windows.Forms.Button
		Me.SSCommand2 = New System.Windows.Forms.Button
		Me.SSCommand4 = New System.Windows.Forms.Button
		Me.BButton7 = New System.Windows.Forms.Button
		Me.SSCommand7 = New System.Windows.Forms.Button
		Me._x_0.SuspendLayout()
		Me.FrSeanceB.SuspendLayout()
		CType(Me.lSeance2, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.lSeance1, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DateDeb, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.DateFin, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'tout
		'
		Me.tout.Controls.Add(Me.BSupprime)
		Me.tout.Controls.Add(Me.retour)
		Me.tout.Controls.Add(Me.BChargeTLA)
		Me.tout.Controls.Add(Me.annule)
		Me.tout.Controls.Add(Me.BAjoute)
		Me.tout.Controls.Add(Me.BImprime)
		Me.tout.Controls.Add(Me._x_0)
		Me.tout.Controls.Add(Me.t_aide)
		Me.tout.Controls.Add(Me.BPointeAll)
		Me.tout.Controls.Add(Me.BPointeSeance)
		Me.tout.Controls.Add(Me.BButton)
		Me.tout.Controls.Add(Me.SSCommand2)
		Me.tout.Controls.Add(Me.SSCommand4)
		Me.tout.Controls.Add(Me.BButton7)
		Me.tout.Controls.Add(Me.SSCommand7)
		Me.tout.Location = New System.Drawing.Point(15, 8)
		Me.tout.Name = "tout"
		Me.tout.Size = New System.Drawing.Size(767, 480)
		Me.tout.TabIndex = 6
		Me.tout.Visible = False
		'
		'BSupprime
		'
		Me.BSupprime.Location = New System.Drawing.Point(264, 449)
		Me.BSupprime.Name = "BSupprime"
		Me.BSupprime.Text = "Supprimer"
		Me.BSupprime.Size = New System.Drawing.Size(113, 28)
		Me.BSupprime.TabIndex = 2
		'
		'retour
		'
		Me.retour.Location = New System.Drawing.Point(643, 449)
		Me.retour.Name = "retour"
		Me.retour.Text = "Retour"
		Me.retour.Size = New System.Drawing.Size(113, 28)
		Me.retour.TabIndex = 5
		'
		'BChargeTLA
		'
		Me.BChargeTLA.Location = New System.Drawing.Point(517, 449)
		Me.BChargeTLA.Name = "BChargeTLA"
		Me.BChargeTLA.Text = "Charger TLA"
		Me.BChargeTLA.Size = New System.Drawing.Size(113, 28)
		Me.BChargeTLA.TabIndex = 4
		'
		'annule
		'
		Me.annule.Location = New System.Drawing.Point(10, 449)
		Me.annule.Name = "annule"
		Me.annule.Text = "Annuler"
		Me.annule.Size = New System.Drawing.Size(113, 28)
		Me.annule.TabIndex = 0
		'
		'BAjoute
		'
		Me.BAjoute.Location = New System.Drawing.Point(137, 449)
		Me.BAjoute.Name = "BAjoute"
		Me.BAjoute.Text = "Ajouter tournée"
		Me.BAjoute.Size = New System.Drawing.Size(113, 28)
		Me.BAjoute.TabIndex = 1
		'
		'BImprime
		'
		Me.BImprime.Location = New System.Drawing.Point(390, 449)
		Me.BImprime.Name = "BImprime"
		Me.BImprime.Text = "Imprimer"
		Me.BImprime.Size = New System.Drawing.Size(113, 28)
		Me.BImprime.TabIndex = 3
		'
		'_x_0
		'
		Me._x_0.Controls.Add(Me.lmessage)
		Me._x_0.Controls.Add(Me.FrSeanceB)
		Me._x_0.Controls.Add(Me.cExecutant)
		Me._x_0.Controls.Add(Me.FrPatTLA)
		Me._x_0.Controls.Add(Me.FrSeanceH)
		Me._x_0.Controls.Add(Me.FrPatient)
		Me._x_0.Controls.Add(Me.cTournee)
		Me._x_0.Controls.Add(Me.DateDeb)
		Me._x_0.Controls.Add(Me.DateFin)
		Me._x_0.Controls.Add(Me.Label3)
		Me._x_0.Controls.Add(Me.Label2)
		Me._x_0.Controls.Add(Me.Label1)
		Me._x_0.Location = New System.Drawing.Point(8, 8)
		Me._x_0.Name = "_x_0"
		Me._x_0.Size = New System.Drawing.Size(752, 423)
		Me._x_0.TabIndex = 8
		Me._x_0.TabStop = False
		'
		'FrSeanceB
		'
		Me.FrSeanceB.BackColor = System.Drawing.SystemColors.Control
		Me.FrSeanceB.Controls.Add(Me.lPatTournee)
		Me.FrSeanceB.Controls.Add(Me.lSeance2)
		Me.FrSeanceB.Controls.Add(Me.BDelSeancePat)
		Me.FrSeanceB.Controls.Add(Me.BTLA)
		Me.FrSeanceB.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.FrSeanceB.Location = New System.Drawing.Point(336, 48)
		Me.FrSeanceB.Name = "FrSeanceB"
		Me.FrSeanceB.Padding = New System.Windows.Forms.Padding(0)
		Me.FrSeanceB.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrSeanceB.Size = New System.Drawing.Size(409, 345)
		Me.FrSeanceB.TabIndex = 9
		Me.FrSeanceB.TabStop = False
		Me.FrSeanceB.Text = "Patients concernés par la tournée"
		'
		'lPatTournee
		'
		Me.lPatTournee.BackColor = System.Drawing.Color.White
		Me.lPatTournee.Cursor = System.Windows.Forms.Cursors.Default
		Me.lPatTournee.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lPatTournee.Location = New System.Drawing.Point(8, 216)
		Me.lPatTournee.Name = "lPatTournee"
		Me.lPatTournee.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lPatTournee.Size = New System.Drawing.Size(393, 95)
		Me.lPatTournee.Sorted = True
		Me.lPatTournee.TabIndex = 39
		'
		'lSeance2
		'
		Me.lSeance2.Location = New System.Drawing.Point(8, 16)
		Me.lSeance2.Name = "lSeance2"
		Me.lSeance2.OcxState = CType(resources.GetObject("lSeance2.OcxState"), System.Windows.Forms.AxHost.State)
		Me.lSeance2.Size = New System.Drawing.Size(395, 193)
		Me.lSeance2.TabIndex = 10
		'
		'BDelSeancePat
		'
		Me.BDelSeancePat.Location = New System.Drawing.Point(8, 320)
		Me.BDelSeancePat.Name = "BDelSeancePat"
		Me.BDelSeancePat.Text = "Effacer"
		Me.BDelSeancePat.Size = New System.Drawing.Size(140, 20)
		Me.BDelSeancePat.TabIndex = 33
		'
		'BTLA
		'
		Me.BTLA.Location = New System.Drawing.Point(192, 320)
		Me.BTLA.Name = "BTLA"
		Me.BTLA.Text = "Séance à charger dans le TLA"
		Me.BTLA.Size = New System.Drawing.Size(204, 20)
		Me.BTLA.TabIndex = 34
		'
		'cExecutant
		'
		Me.cExecutant.BackColor = System.Drawing.SystemColors.Window
		Me.cExecutant.Cursor = System.Windows.Forms.Cursors.Default
		Me.cExecutant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cExecutant.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cExecutant.Location = New System.Drawing.Point(648, 397)
		Me.cExecutant.Name = "cExecutant"
		Me.cExecutant.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cExecutant.Size = New System.Drawing.Size(91, 21)
		Me.cExecutant.TabIndex = 31
		'
		'FrPatTLA
		'
		Me.FrPatTLA.BackColor = System.Drawing.SystemColors.Control
		Me.FrPatTLA.Controls.Add(Me.lPatTLA)
		Me.FrPatTLA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.FrPatTLA.Location = New System.Drawing.Point(392, 304)
		Me.FrPatTLA.Name = "FrPatTLA"
		Me.FrPatTLA.Padding = New System.Windows.Forms.Padding(0)
		Me.FrPatTLA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrPatTLA.Size = New System.Drawing.Size(233, 81)
		Me.FrPatTLA.TabIndex = 22
		Me.FrPatTLA.TabStop = False
		Me.FrPatTLA.Text = "Patients >> TLA"
		'
		'lPatTLA
		'
		Me.lPatTLA.BackColor = System.Drawing.Color.White
		Me.lPatTLA.Cursor = System.Windows.Forms.Cursors.Default
		Me.lPatTLA.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lPatTLA.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lPatTLA.ItemHeight = 14
		Me.lPatTLA.Location = New System.Drawing.Point(8, 24)
		Me.lPatTLA.Name = "lPatTLA"
		Me.lPatTLA.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lPatTLA.Size = New System.Drawing.Size(209, 46)
		Me.lPatTLA.Sorted = True
		Me.lPatTLA.TabIndex = 23
		'
		'FrSeanceH
		'
		Me.FrSeanceH.BackColor = System.Drawing.SystemColors.Control
		Me.FrSeanceH.Controls.Add(Me.lSeance1)
		Me.FrSeanceH.Controls.Add(Me.BAddAllSeance)
		Me.FrSeanceH.Controls.Add(Me.BAddSeance)
		Me.FrSeanceH.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.FrSeanceH.Location = New System.Drawing.Point(8, 48)
		Me.FrSeanceH.Name = "FrSeanceH"
		Me.FrSeanceH.Padding = New System.Windows.Forms.Padding(0)
		Me.FrSeanceH.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrSeanceH.Size = New System.Drawing.Size(321, 201)
		Me.FrSeanceH.TabIndex = 15
		Me.FrSeanceH.TabStop = False
		Me.FrSeanceH.Text = "Séances déjà prévues à sélectionner"
		'
		'lSeance1
		'
		Me.lSeance1.Location = New System.Drawing.Point(8, 16)
		Me.lSeance1.Name = "lSeance1"
		Me.lSeance1.OcxState = CType(resources.GetObject("lSeance1.OcxState"), System.Windows.Forms.AxHost.State)
		Me.lSeance1.Size = New System.Drawing.Size(307, 153)
		Me.lSeance1.TabIndex = 16
		'
		'BAddAllSeance
		'
		Me.BAddAllSeance.Location = New System.Drawing.Point(16, 176)
		Me.BAddAllSeance.Name = "BAddAllSeance"
		Me.BAddAllSeance.Text = "> Tout Ajouter >"
		Me.BAddAllSeance.Size = New System.Drawing.Size(140, 20)
		Me.BAddAllSeance.TabIndex = 36
		'
		'BAddSeance
		'
		Me.BAddSeance.Location = New System.Drawing.Point(168, 176)
		Me.BAddSeance.Name = "BAddSeance"
		Me.BAddSeance.Text = "> Ajouter >"
		Me.BAddSeance.Size = New System.Drawing.Size(140, 20)
		Me.BAddSeance.TabIndex = 37
		'
		'FrPatient
		'
		Me.FrPatient.BackColor = System.Drawing.SystemColors.Control
		Me.FrPatient.Controls.Add(Me.tnom)
		Me.FrPatient.Controls.Add(Me.lnom)
		Me.FrPatient.Controls.Add(Me.BAddPat)
		Me.FrPatient.Controls.Add(Me.BNewPat)
		Me.FrPatient.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.FrPatient.Location = New System.Drawing.Point(8, 248)
		Me.FrPatient.Name = "FrPatient"
		Me.FrPatient.Padding = New System.Windows.Forms.Padding(0)
		Me.FrPatient.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FrPatient.Size = New System.Drawing.Size(321, 169)
		Me.FrPatient.TabIndex = 11
		Me.FrPatient.TabStop = False
		Me.FrPatient.Text = "Patient à ajouter dans la tournée"
		'
		'tnom
		'
		Me.tnom.AcceptsReturn = True
		Me.tnom.BackColor = System.Drawing.SystemColors.Window
		Me.tnom.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.tnom.ForeColor = System.Drawing.Color.Black
		Me.tnom.Location = New System.Drawing.Point(6, 20)
		Me.tnom.MaxLength = 0
		Me.tnom.Name = "tnom"
		Me.tnom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.tnom.ScrollBars = System.Windows.Forms.ScrollBars.Both
		Me.tnom.Size = New System.Drawing.Size(217, 24)
		Me.tnom.TabIndex = 13
		Me.tnom.WordWrap = False
		'
		'lnom
		'
		Me.lnom.BackColor = System.Drawing.Color.White
		Me.lnom.Cursor = System.Windows.Forms.Cursors.Default
		Me.lnom.ForeColor = System.Drawing.SystemColors.WindowText
		Me.lnom.Location = New System.Drawing.Point(8, 51)
		Me.lnom.Name = "lnom"
		Me.lnom.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lnom.Size = New System.Drawing.Size(305, 95)
		Me.lnom.Sorted = True
		Me.lnom.TabIndex = 12
		'
		'BAddPat
		'
		Me.BAddPat.Location = New System.Drawing.Point(88, 147)
		Me.BAddPat.Name = "BAddPat"
		Me.BAddPat.Text = "Ajout pat"
		Me.BAddPat.Size = New System.Drawing.Size(140, 20)
		Me.BAddPat.TabIndex = 38
		'
		'BNewPat
		'
		Me.BNewPat.Location = New System.Drawing.Point(232, 20)
		Me.BNewPat.Name = "BNewPat"
		Me.BNewPat.Text = "Créer pat"
		Me.BNewPat.Size = New System.Drawing.Size(76, 20)
		Me.BNewPat.TabIndex = 40
		'
		'cTournee
		'
		Me.cTournee.BackColor = System.Drawing.SystemColors.Window
		Me.cTournee.Cursor = System.Windows.Forms.Cursors.Default
		Me.cTournee.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cTournee.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cTournee.Location = New System.Drawing.Point(344, 24)
		Me.cTournee.Name = "cTournee"
		Me.cTournee.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cTournee.Size = New System.Drawing.Size(403, 21)
		Me.cTournee.TabIndex = 14
		'
		'lmessage
		'
		Me.lmessage.Controls.Add(Me.Image1)
		Me.lmessage.Controls.Add(Me.TMessage)
		Me.lmessage.Location = New System.Drawing.Point(112, 120)
		Me.lmessage.Name = "lmessage"
		Me.lmessage.Size = New System.Drawing.Size(563, 71)
		Me.lmessage.TabIndex = 17
		Me.lmessage.TabStop = False
		Me.lmessage.Visible = False
		'
		'Image1
		'
		Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
		Me.Image1.Location = New System.Drawing.Point(16, 16)
		Me.Image1.Name = "Image1"
		Me.Image1.Size = New System.Drawing.Size(32, 32)
		Me.Image1.TabIndex = 0
		Me.Image1.TabStop = False
		'
		'TMessage
		'
		Me.TMessage.BackColor = System.Drawing.SystemColors.Control
		Me.TMessage.Cursor = System.Windows.Forms.Cursors.Default
		Me.TMessage.ForeColor = System.Drawing.SystemColors.ControlText
		Me.TMessage.Location = New System.Drawing.Point(48, 26)
		Me.TMessage.Name = "TMessage"
		Me.TMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.TMessage.Size = New System.Drawing.Size(471, 17)
		Me.TMessage.TabIndex = 18
		Me.TMessage.Text = "Teltarex recherche les séances"
		'
		'DateDeb
		'
		Me.DateDeb.Location = New System.Drawing.Point(88, 24)
		Me.DateDeb.Name = "DateDeb"
		Me.DateDeb.OcxState = CType(resources.GetObject("DateDeb.OcxState"), System.Windows.Forms.AxHost.State)
		Me.DateDeb.Size = New System.Drawing.Size(81, 17)
		Me.DateDeb.TabIndex = 27
		'
		'DateFin
		'
		Me.DateFin.Location = New System.Drawing.Point(240, 24)
		Me.DateFin.Name = "DateFin"
		Me.DateFin.OcxState = CType(resources.GetObject("DateFin.OcxState"), System.Windows.Forms.AxHost.State)
		Me.DateFin.Size = New System.Drawing.Size(81, 17)
		Me.DateFin.TabIndex = 28
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(568, 400)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(65, 17)
		Me.Label3.TabIndex = 32
		Me.Label3.Text = "Executant"
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(176, 24)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(57, 17)
		Me.Label2.TabIndex = 30
		Me.Label2.Text = "Date fin :"
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(8, 24)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(73, 17)
		Me.Label1.TabIndex = 29
		Me.Label1.Text = "Date début :"
		'
		't_aide
		'
		Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
		Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
		Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.t_aide.Location = New System.Drawing.Point(14, 16)
		Me.t_aide.Name = "t_aide"
		Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.t_aide.Size = New System.Drawing.Size(111, 57)
		Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
		Me.t_aide.TabIndex = 7
		Me.t_aide.Visible = False
		'
		'BPointeAll
		'
		Me.BPointeAll.Location = New System.Drawing.Point(544, 432)
		Me.BPointeAll.Name = "BPointeAll"
		Me.BPointeAll.Text = "Tout pointer"
		Me.BPointeAll.Size = New System.Drawing.Size(97, 15)
		Me.BPointeAll.TabIndex = 19
		'
		'BPointeSeance
		'
		Me.BPointeSeance.Location = New System.Drawing.Point(648, 432)
		Me.BPointeSeance.Name = "BPointeSeance"
		Me.BPointeSeance.Text = sPointeSeance
		Me.BPointeSeance.Size = New System.Drawing.Size(97, 15)
		Me.BPointeSeance.TabIndex = 20
		'
		'BButton
		'
		Me.BButton.Location = New System.Drawing.Point(440, 432)
		Me.BButton.Name = "BButton"
		Me.BButton.Text = ""
		Me.BButton.Size = New System.Drawing.Size(97, 15)
		Me.BButton.TabIndex = 21
		'
		'SSCommand2
		'
		Me.SSCommand2.Location = New System.Drawing.Point(120, 432)
		Me.SSCommand2.Name = "SSCommand2"
		Me.SSCommand2.Text = ""
		Me.SSCommand2.Size = New System.Drawing.Size(97, 15)
		Me.SSCommand2.TabIndex = 24
		'
		'SSCommand4
		'
		Me.SSCommand4.Location = New System.Drawing.Point(232, 432)
		Me.SSCommand4.Name = "SSCommand4"
		Me.SSCommand4.Text = ""
		Me.SSCommand4.Size = New System.Drawing.Size(97, 15)
		Me.SSCommand4.TabIndex = 25
		'
		'BButton7
		'
		Me.BButton7.Location = New System.Drawing.Point(336, 432)
		Me.BButton7.Name = "BButton7"
		Me.BButton7.Text = ""
		Me.BButton7.Size = New System.Drawing.Size(97, 15)
		Me.BButton7.TabIndex = 26
		'
		'SSCommand7
		'
		Me.SSCommand7.Location = New System.Drawing.Point(16, 432)
		Me.SSCommand7.Name = "SSCommand7"
		Me.SSCommand7.Text = ""
		Me.SSCommand7.Size = New System.Drawing.Size(97, 15)
		Me.SSCommand7.TabIndex = 35
		'
		'frmTournee
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.ClientSize = New System.Drawing.Size(791, 573)
		Me.ControlBox = False
		Me.Controls.Add(Me.tout)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.SystemColors.WindowText
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(-13, 79)
		Me.Name = "frmTournee"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
		Me.Text = "Pointage rapide des séances effectuées      "
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.FrSeanceB.ResumeLayout(False)
		CType(Me.lSeance2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.FrSeanceH.ResumeLayout(False)
		CType(Me.lSeance1, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DateDeb, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.DateFin, System.ComponentModel.ISupportInitialize).EndInit()
		Me._x_0.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
