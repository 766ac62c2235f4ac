<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmcompta_fse
#Region "Windows Form Designer generated code "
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
	Public WithEvents TMessage As System.Windows.Forms.Label
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
	Public WithEvents lmessage As System.Windows.Forms.Panel
	Public WithEvents BCtrlSSV As System.Windows.Forms.Button
	Public WithEvents _bouton_9 As System.Windows.Forms.Button
	Public WithEvents BCreationFichier As System.Windows.Forms.Button
	Public WithEvents BCreationLot As System.Windows.Forms.Button
	Public WithEvents _bouton_8 As System.Windows.Forms.Button
	Public WithEvents imprime As System.Windows.Forms.Button
	Public WithEvents termine As System.Windows.Forms.Button
	Public WithEvents _bouton_5 As System.Windows.Forms.Button
	Public WithEvents _bouton_6 As System.Windows.Forms.Button
	Public WithEvents _bouton_4 As System.Windows.Forms.Button
	Public WithEvents _bouton_2 As System.Windows.Forms.Button
	Public WithEvents _bouton_3 As System.Windows.Forms.Button
	Public WithEvents _bouton_1 As System.Windows.Forms.Button
	Public WithEvents _bouton_0 As System.Windows.Forms.Button
	Public WithEvents _bouton_7 As System.Windows.Forms.Button
	Public WithEvents _bouton_10 As System.Windows.Forms.Button
	Public WithEvents _bouton_11 As System.Windows.Forms.Button
	Public WithEvents _bouton_12 As System.Windows.Forms.Button
	Public WithEvents _bouton_13 As System.Windows.Forms.Button
	Public WithEvents _z_0 As System.Windows.Forms.GroupBox
	Public WithEvents t_aide As System.Windows.Forms.PictureBox
	Public WithEvents _tdate_1 As System.Windows.Forms.TextBox
	Public WithEvents _tdate_0 As System.Windows.Forms.TextBox
	Public WithEvents fisc As System.Windows.Forms.CheckBox
	Public WithEvents _auto_3 As System.Windows.Forms.Button
	Public WithEvents _auto_2 As System.Windows.Forms.Button
	Public WithEvents _auto_1 As System.Windows.Forms.Button
	Public WithEvents _auto_0 As System.Windows.Forms.Button
	Public WithEvents _zz_1 As System.Windows.Forms.Label
	Public WithEvents _zz_0 As System.Windows.Forms.Label
	Public WithEvents _z_2 As System.Windows.Forms.GroupBox
	Public WithEvents BImprimeListe As System.Windows.Forms.Button
	Public WithEvents lmedecin As System.Windows.Forms.ListBox
	Public WithEvents _z_1 As System.Windows.Forms.GroupBox
	Public WithEvents _tdate_3 As System.Windows.Forms.TextBox
	Public WithEvents _tdate_2 As System.Windows.Forms.TextBox
	Public WithEvents _zz_3 As System.Windows.Forms.Label
	Public WithEvents _zz_2 As System.Windows.Forms.Label
	Public WithEvents SSDates As System.Windows.Forms.GroupBox
	Public WithEvents BFsePapier As System.Windows.Forms.Button
	Public WithEvents BLotDreReconstitue As System.Windows.Forms.Button
	Public WithEvents BLotFsePapier As System.Windows.Forms.Button
	Public WithEvents BDrePapier As System.Windows.Forms.Button
	Public WithEvents BLotDrePapier As System.Windows.Forms.Button
	Public WithEvents BLotFseReconstitue As System.Windows.Forms.Button
	Public WithEvents BFseARefaire As System.Windows.Forms.Button
	Public WithEvents BEffaceFichierFse As System.Windows.Forms.Button
	Public WithEvents SSAnomalie As System.Windows.Forms.GroupBox
	Public WithEvents plan As System.Windows.Forms.TreeView
	Public WithEvents BChargePdt As System.Windows.Forms.Button
	Public WithEvents BEffaceFacture As System.Windows.Forms.Button
	Public WithEvents texte As System.Windows.Forms.TextBox
	Public WithEvents tout As System.Windows.Forms.Panel
    Public WithEvents tdate As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmcompta_fse))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.lmessage = New System.Windows.Forms.Panel()
        Me.TMessage = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.tout = New System.Windows.Forms.Panel()
        Me.BCtrlSSV = New System.Windows.Forms.Button()
        Me._bouton_9 = New System.Windows.Forms.Button()
        Me.BCreationFichier = New System.Windows.Forms.Button()
        Me.BCreationLot = New System.Windows.Forms.Button()
        Me._bouton_8 = New System.Windows.Forms.Button()
        Me._z_0 = New System.Windows.Forms.GroupBox()
        Me.imprime = New System.Windows.Forms.Button()
        Me.termine = New System.Windows.Forms.Button()
        Me._bouton_5 = New System.Windows.Forms.Button()
        Me._bouton_6 = New System.Windows.Forms.Button()
        Me._bouton_4 = New System.Windows.Forms.Button()
        Me._bouton_2 = New System.Windows.Forms.Button()
        Me._bouton_3 = New System.Windows.Forms.Button()
        Me._bouton_1 = New System.Windows.Forms.Button()
        Me._bouton_0 = New System.Windows.Forms.Button()
        Me._bouton_7 = New System.Windows.Forms.Button()
        Me._bouton_10 = New System.Windows.Forms.Button()
        Me._bouton_11 = New System.Windows.Forms.Button()
        Me._bouton_12 = New System.Windows.Forms.Button()
        Me._bouton_13 = New System.Windows.Forms.Button()
        Me.t_aide = New System.Windows.Forms.PictureBox()
        Me._z_2 = New System.Windows.Forms.GroupBox()
        Me._tdate_1 = New System.Windows.Forms.TextBox()
        Me._tdate_0 = New System.Windows.Forms.TextBox()
        Me.fisc = New System.Windows.Forms.CheckBox()
        Me._auto_3 = New System.Windows.Forms.Button()
        Me._auto_2 = New System.Windows.Forms.Button()
        Me._auto_1 = New System.Windows.Forms.Button()
        Me._auto_0 = New System.Windows.Forms.Button()
        Me._zz_1 = New System.Windows.Forms.Label()
        Me._zz_0 = New System.Windows.Forms.Label()
        Me.BImprimeListe = New System.Windows.Forms.Button()
        Me._z_1 = New System.Windows.Forms.GroupBox()
        Me.lmedecin = New System.Windows.Forms.ListBox()
        Me.SSDates = New System.Windows.Forms.GroupBox()
        Me._tdate_3 = New System.Windows.Forms.TextBox()
        Me._tdate_2 = New System.Windows.Forms.TextBox()
        Me._zz_3 = New System.Windows.Forms.Label()
        Me._zz_2 = New System.Windows.Forms.Label()
        Me.SSAnomalie = New System.Windows.Forms.GroupBox()
        Me.BFsePapier = New System.Windows.Forms.Button()
        Me.BLotDreReconstitue = New System.Windows.Forms.Button()
        Me.BLotFsePapier = New System.Windows.Forms.Button()
        Me.BDrePapier = New System.Windows.Forms.Button()
        Me.BLotDrePapier = New System.Windows.Forms.Button()
        Me.BLotFseReconstitue = New System.Windows.Forms.Button()
        Me.BFseARefaire = New System.Windows.Forms.Button()
        Me.BEffaceFichierFse = New System.Windows.Forms.Button()
        Me.plan = New System.Windows.Forms.TreeView()
        Me.BChargePdt = New System.Windows.Forms.Button()
        Me.BEffaceFacture = New System.Windows.Forms.Button()
        Me.texte = New System.Windows.Forms.TextBox()
        Me.tdate = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.lmessage.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tout.SuspendLayout()
        Me._z_0.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._z_2.SuspendLayout()
        Me._z_1.SuspendLayout()
        Me.SSDates.SuspendLayout()
        Me.SSAnomalie.SuspendLayout()
        CType(Me.tdate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lmessage
        '
        Me.lmessage.BackColor = System.Drawing.SystemColors.Control
        Me.lmessage.Controls.Add(Me.TMessage)
        Me.lmessage.Controls.Add(Me.Image1)
        Me.lmessage.Location = New System.Drawing.Point(104, 126)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Size = New System.Drawing.Size(563, 71)
        Me.lmessage.TabIndex = 25
        Me.lmessage.Visible = False
        '
        'TMessage
        '
        Me.TMessage.BackColor = System.Drawing.Color.Transparent
        Me.TMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.TMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.TMessage.Location = New System.Drawing.Point(68, 24)
        Me.TMessage.Name = "TMessage"
        Me.TMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TMessage.Size = New System.Drawing.Size(471, 17)
        Me.TMessage.TabIndex = 26
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(24, 16)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.TabIndex = 27
        Me.Image1.TabStop = False
        '
        'tout
        '
        Me.tout.BackColor = System.Drawing.SystemColors.Control
        Me.tout.Controls.Add(Me.BCtrlSSV)
        Me.tout.Controls.Add(Me._bouton_9)
        Me.tout.Controls.Add(Me.BCreationFichier)
        Me.tout.Controls.Add(Me.BCreationLot)
        Me.tout.Controls.Add(Me._bouton_8)
        Me.tout.Controls.Add(Me._z_0)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me._z_2)
        Me.tout.Controls.Add(Me.BImprimeListe)
        Me.tout.Controls.Add(Me._z_1)
        Me.tout.Controls.Add(Me.SSDates)
        Me.tout.Controls.Add(Me.SSAnomalie)
        Me.tout.Controls.Add(Me.plan)
        Me.tout.Controls.Add(Me.BChargePdt)
        Me.tout.Controls.Add(Me.BEffaceFacture)
        Me.tout.Controls.Add(Me.texte)
        Me.tout.Location = New System.Drawing.Point(8, 10)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(756, 526)
        Me.tout.TabIndex = 18
        Me.tout.Visible = False
        '
        'BCtrlSSV
        '
        Me.BCtrlSSV.Location = New System.Drawing.Point(104, 496)
        Me.BCtrlSSV.Name = "BCtrlSSV"
        Me.BCtrlSSV.Size = New System.Drawing.Size(76, 21)
        Me.BCtrlSSV.TabIndex = 45
        Me.BCtrlSSV.Text = "Ctrl General"
        Me.BCtrlSSV.Visible = False
        '
        '_bouton_9
        '
        Me._bouton_9.Location = New System.Drawing.Point(0, 498)
        Me._bouton_9.Name = "_bouton_9"
        Me._bouton_9.Size = New System.Drawing.Size(100, 19)
        Me._bouton_9.TabIndex = 31
        Me._bouton_9.Text = "Etat des fichiers arl"
        Me._bouton_9.Visible = False
        '
        'BCreationFichier
        '
        Me.BCreationFichier.Location = New System.Drawing.Point(264, 496)
        Me.BCreationFichier.Name = "BCreationFichier"
        Me.BCreationFichier.Size = New System.Drawing.Size(100, 21)
        Me.BCreationFichier.TabIndex = 34
        Me.BCreationFichier.Text = "Création Fichier"
        Me.BCreationFichier.Visible = False
        '
        'BCreationLot
        '
        Me.BCreationLot.Location = New System.Drawing.Point(368, 496)
        Me.BCreationLot.Name = "BCreationLot"
        Me.BCreationLot.Size = New System.Drawing.Size(100, 21)
        Me.BCreationLot.TabIndex = 33
        Me.BCreationLot.Text = "Création Lot"
        Me.BCreationLot.Visible = False
        '
        '_bouton_8
        '
        Me._bouton_8.Location = New System.Drawing.Point(0, 480)
        Me._bouton_8.Name = "_bouton_8"
        Me._bouton_8.Size = New System.Drawing.Size(100, 19)
        Me._bouton_8.TabIndex = 30
        Me._bouton_8.Text = "Etat des fichiers rsp"
        Me._bouton_8.Visible = False
        '
        '_z_0
        '
        Me._z_0.Controls.Add(Me.imprime)
        Me._z_0.Controls.Add(Me.termine)
        Me._z_0.Controls.Add(Me._bouton_5)
        Me._z_0.Controls.Add(Me._bouton_6)
        Me._z_0.Controls.Add(Me._bouton_4)
        Me._z_0.Controls.Add(Me._bouton_2)
        Me._z_0.Controls.Add(Me._bouton_3)
        Me._z_0.Controls.Add(Me._bouton_1)
        Me._z_0.Controls.Add(Me._bouton_0)
        Me._z_0.Controls.Add(Me._bouton_7)
        Me._z_0.Controls.Add(Me._bouton_10)
        Me._z_0.Controls.Add(Me._bouton_11)
        Me._z_0.Controls.Add(Me._bouton_12)
        Me._z_0.Controls.Add(Me._bouton_13)
        Me._z_0.Location = New System.Drawing.Point(568, 205)
        Me._z_0.Name = "_z_0"
        Me._z_0.Size = New System.Drawing.Size(189, 303)
        Me._z_0.TabIndex = 22
        Me._z_0.TabStop = False
        '
        'imprime
        '
        Me.imprime.BackColor = System.Drawing.SystemColors.Control
        Me.imprime.Cursor = System.Windows.Forms.Cursors.Default
        Me.imprime.ForeColor = System.Drawing.SystemColors.ControlText
        Me.imprime.Location = New System.Drawing.Point(11, 280)
        Me.imprime.Name = "imprime"
        Me.imprime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.imprime.Size = New System.Drawing.Size(80, 20)
        Me.imprime.TabIndex = 16
        Me.imprime.Text = "Imprimer"
        Me.imprime.UseVisualStyleBackColor = False
        '
        'termine
        '
        Me.termine.BackColor = System.Drawing.SystemColors.Control
        Me.termine.Cursor = System.Windows.Forms.Cursors.Default
        Me.termine.ForeColor = System.Drawing.SystemColors.ControlText
        Me.termine.Location = New System.Drawing.Point(99, 280)
        Me.termine.Name = "termine"
        Me.termine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.termine.Size = New System.Drawing.Size(80, 20)
        Me.termine.TabIndex = 17
        Me.termine.Text = "Retour"
        Me.termine.UseVisualStyleBackColor = False
        '
        '_bouton_5
        '
        Me._bouton_5.Location = New System.Drawing.Point(12, 53)
        Me._bouton_5.Name = "_bouton_5"
        Me._bouton_5.Size = New System.Drawing.Size(167, 19)
        Me._bouton_5.TabIndex = 10
        Me._bouton_5.Text = "Anomalies à traiter"
        '
        '_bouton_6
        '
        Me._bouton_6.Location = New System.Drawing.Point(12, 142)
        Me._bouton_6.Name = "_bouton_6"
        Me._bouton_6.Size = New System.Drawing.Size(167, 19)
        Me._bouton_6.TabIndex = 11
        Me._bouton_6.Text = "Gestion des FSE"
        '
        '_bouton_4
        '
        Me._bouton_4.Location = New System.Drawing.Point(12, 10)
        Me._bouton_4.Name = "_bouton_4"
        Me._bouton_4.Size = New System.Drawing.Size(167, 19)
        Me._bouton_4.TabIndex = 8
        Me._bouton_4.Text = "Transmission vers le centre"
        '
        '_bouton_2
        '
        Me._bouton_2.Location = New System.Drawing.Point(12, 119)
        Me._bouton_2.Name = "_bouton_2"
        Me._bouton_2.Size = New System.Drawing.Size(167, 19)
        Me._bouton_2.TabIndex = 13
        Me._bouton_2.Text = "Etat des FSE/DRE"
        '
        '_bouton_3
        '
        Me._bouton_3.Location = New System.Drawing.Point(12, 31)
        Me._bouton_3.Name = "_bouton_3"
        Me._bouton_3.Size = New System.Drawing.Size(167, 19)
        Me._bouton_3.TabIndex = 9
        Me._bouton_3.Text = "Archivage des FSE et RSP"
        '
        '_bouton_1
        '
        Me._bouton_1.Location = New System.Drawing.Point(12, 97)
        Me._bouton_1.Name = "_bouton_1"
        Me._bouton_1.Size = New System.Drawing.Size(167, 19)
        Me._bouton_1.TabIndex = 12
        Me._bouton_1.Text = "Etats des LOTS"
        '
        '_bouton_0
        '
        Me._bouton_0.Location = New System.Drawing.Point(12, 75)
        Me._bouton_0.Name = "_bouton_0"
        Me._bouton_0.Size = New System.Drawing.Size(167, 19)
        Me._bouton_0.TabIndex = 28
        Me._bouton_0.Text = "Etat des Règlements"
        Me._bouton_0.Visible = False
        '
        '_bouton_7
        '
        Me._bouton_7.Location = New System.Drawing.Point(12, 164)
        Me._bouton_7.Name = "_bouton_7"
        Me._bouton_7.Size = New System.Drawing.Size(167, 19)
        Me._bouton_7.TabIndex = 29
        Me._bouton_7.Text = "Suivi des Tiers Payant"
        '
        '_bouton_10
        '
        Me._bouton_10.Location = New System.Drawing.Point(12, 185)
        Me._bouton_10.Name = "_bouton_10"
        Me._bouton_10.Size = New System.Drawing.Size(167, 19)
        Me._bouton_10.TabIndex = 32
        Me._bouton_10.Text = "Etat des messages de service"
        '
        '_bouton_11
        '
        Me._bouton_11.Location = New System.Drawing.Point(12, 207)
        Me._bouton_11.Name = "_bouton_11"
        Me._bouton_11.Size = New System.Drawing.Size(167, 19)
        Me._bouton_11.TabIndex = 39
        Me._bouton_11.Text = "Afficher les archives"
        Me._bouton_11.Visible = False
        '
        '_bouton_12
        '
        Me._bouton_12.Location = New System.Drawing.Point(12, 230)
        Me._bouton_12.Name = "_bouton_12"
        Me._bouton_12.Size = New System.Drawing.Size(167, 19)
        Me._bouton_12.TabIndex = 49
        Me._bouton_12.Text = "Bordereau de transmission"
        Me._bouton_12.Visible = False
        '
        '_bouton_13
        '
        Me._bouton_13.Location = New System.Drawing.Point(12, 255)
        Me._bouton_13.Name = "_bouton_13"
        Me._bouton_13.Size = New System.Drawing.Size(167, 19)
        Me._bouton_13.TabIndex = 53
        Me._bouton_13.Text = "Sécuriser les FSE/DRE"
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(2, 64)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 24
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        '_z_2
        '
        Me._z_2.Controls.Add(Me._tdate_1)
        Me._z_2.Controls.Add(Me._tdate_0)
        Me._z_2.Controls.Add(Me.fisc)
        Me._z_2.Controls.Add(Me._auto_3)
        Me._z_2.Controls.Add(Me._auto_2)
        Me._z_2.Controls.Add(Me._auto_1)
        Me._z_2.Controls.Add(Me._auto_0)
        Me._z_2.Controls.Add(Me._zz_1)
        Me._z_2.Controls.Add(Me._zz_0)
        Me._z_2.Location = New System.Drawing.Point(328, 44)
        Me._z_2.Name = "_z_2"
        Me._z_2.Size = New System.Drawing.Size(189, 139)
        Me._z_2.TabIndex = 19
        Me._z_2.TabStop = False
        Me._z_2.Visible = False
        '
        '_tdate_1
        '
        Me._tdate_1.AcceptsReturn = True
        Me._tdate_1.BackColor = System.Drawing.SystemColors.Window
        Me._tdate_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tdate_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tdate.SetIndex(Me._tdate_1, CType(1, Short))
        Me._tdate_1.Location = New System.Drawing.Point(88, 40)
        Me._tdate_1.MaxLength = 0
        Me._tdate_1.Name = "_tdate_1"
        Me._tdate_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tdate_1.Size = New System.Drawing.Size(91, 20)
        Me._tdate_1.TabIndex = 1
        Me._tdate_1.Text = "tdate(1)"
        '
        '_tdate_0
        '
        Me._tdate_0.AcceptsReturn = True
        Me._tdate_0.BackColor = System.Drawing.SystemColors.Window
        Me._tdate_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tdate_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tdate.SetIndex(Me._tdate_0, CType(0, Short))
        Me._tdate_0.Location = New System.Drawing.Point(88, 14)
        Me._tdate_0.MaxLength = 0
        Me._tdate_0.Name = "_tdate_0"
        Me._tdate_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tdate_0.Size = New System.Drawing.Size(91, 20)
        Me._tdate_0.TabIndex = 0
        Me._tdate_0.Text = "tdate(0)"
        '
        'fisc
        '
        Me.fisc.Location = New System.Drawing.Point(15, 117)
        Me.fisc.Name = "fisc"
        Me.fisc.Size = New System.Drawing.Size(172, 16)
        Me.fisc.TabIndex = 6
        Me.fisc.Text = "Impression pour le fisc"
        '
        '_auto_3
        '
        Me._auto_3.Location = New System.Drawing.Point(100, 94)
        Me._auto_3.Name = "_auto_3"
        Me._auto_3.Size = New System.Drawing.Size(79, 15)
        Me._auto_3.TabIndex = 5
        Me._auto_3.Text = "Année"
        '
        '_auto_2
        '
        Me._auto_2.Location = New System.Drawing.Point(12, 94)
        Me._auto_2.Name = "_auto_2"
        Me._auto_2.Size = New System.Drawing.Size(79, 15)
        Me._auto_2.TabIndex = 4
        Me._auto_2.Text = "Mois"
        '
        '_auto_1
        '
        Me._auto_1.Location = New System.Drawing.Point(100, 72)
        Me._auto_1.Name = "_auto_1"
        Me._auto_1.Size = New System.Drawing.Size(79, 15)
        Me._auto_1.TabIndex = 3
        Me._auto_1.Text = "Semaine"
        '
        '_auto_0
        '
        Me._auto_0.Location = New System.Drawing.Point(12, 72)
        Me._auto_0.Name = "_auto_0"
        Me._auto_0.Size = New System.Drawing.Size(79, 15)
        Me._auto_0.TabIndex = 2
        Me._auto_0.Text = "Aujourd'hui"
        '
        '_zz_1
        '
        Me._zz_1.AutoSize = True
        Me._zz_1.BackColor = System.Drawing.Color.Transparent
        Me._zz_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zz_1.Location = New System.Drawing.Point(24, 44)
        Me._zz_1.Name = "_zz_1"
        Me._zz_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_1.Size = New System.Drawing.Size(65, 13)
        Me._zz_1.TabIndex = 21
        Me._zz_1.Text = "Date de fin :"
        '
        '_zz_0
        '
        Me._zz_0.AutoSize = True
        Me._zz_0.BackColor = System.Drawing.Color.Transparent
        Me._zz_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zz_0.Location = New System.Drawing.Point(10, 20)
        Me._zz_0.Name = "_zz_0"
        Me._zz_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_0.Size = New System.Drawing.Size(81, 13)
        Me._zz_0.TabIndex = 20
        Me._zz_0.Text = "Date de début :"
        '
        'BImprimeListe
        '
        Me.BImprimeListe.Location = New System.Drawing.Point(424, 208)
        Me.BImprimeListe.Name = "BImprimeListe"
        Me.BImprimeListe.Size = New System.Drawing.Size(132, 21)
        Me.BImprimeListe.TabIndex = 27
        Me.BImprimeListe.Text = "Imprimer la Liste"
        '
        '_z_1
        '
        Me._z_1.Controls.Add(Me.lmedecin)
        Me._z_1.Location = New System.Drawing.Point(184, 32)
        Me._z_1.Name = "_z_1"
        Me._z_1.Size = New System.Drawing.Size(189, 152)
        Me._z_1.TabIndex = 23
        Me._z_1.TabStop = False
        Me._z_1.Visible = False
        '
        'lmedecin
        '
        Me.lmedecin.BackColor = System.Drawing.SystemColors.Window
        Me.lmedecin.Cursor = System.Windows.Forms.Cursors.Default
        Me.lmedecin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lmedecin.Location = New System.Drawing.Point(8, 12)
        Me.lmedecin.Name = "lmedecin"
        Me.lmedecin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lmedecin.Size = New System.Drawing.Size(173, 134)
        Me.lmedecin.Sorted = True
        Me.lmedecin.TabIndex = 7
        '
        'SSDates
        '
        Me.SSDates.Controls.Add(Me._tdate_3)
        Me.SSDates.Controls.Add(Me._tdate_2)
        Me.SSDates.Controls.Add(Me._zz_3)
        Me.SSDates.Controls.Add(Me._zz_2)
        Me.SSDates.Location = New System.Drawing.Point(16, 232)
        Me.SSDates.Name = "SSDates"
        Me.SSDates.Size = New System.Drawing.Size(369, 37)
        Me.SSDates.TabIndex = 40
        Me.SSDates.TabStop = False
        Me.SSDates.Visible = False
        '
        '_tdate_3
        '
        Me._tdate_3.AcceptsReturn = True
        Me._tdate_3.BackColor = System.Drawing.SystemColors.Window
        Me._tdate_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tdate_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tdate.SetIndex(Me._tdate_3, CType(3, Short))
        Me._tdate_3.Location = New System.Drawing.Point(272, 10)
        Me._tdate_3.MaxLength = 0
        Me._tdate_3.Name = "_tdate_3"
        Me._tdate_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tdate_3.Size = New System.Drawing.Size(91, 20)
        Me._tdate_3.TabIndex = 42
        '
        '_tdate_2
        '
        Me._tdate_2.AcceptsReturn = True
        Me._tdate_2.BackColor = System.Drawing.SystemColors.Window
        Me._tdate_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._tdate_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tdate.SetIndex(Me._tdate_2, CType(2, Short))
        Me._tdate_2.Location = New System.Drawing.Point(144, 10)
        Me._tdate_2.MaxLength = 0
        Me._tdate_2.Name = "_tdate_2"
        Me._tdate_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._tdate_2.Size = New System.Drawing.Size(91, 20)
        Me._tdate_2.TabIndex = 41
        '
        '_zz_3
        '
        Me._zz_3.AutoSize = True
        Me._zz_3.BackColor = System.Drawing.SystemColors.Control
        Me._zz_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zz_3.Location = New System.Drawing.Point(24, 14)
        Me._zz_3.Name = "_zz_3"
        Me._zz_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_3.Size = New System.Drawing.Size(117, 13)
        Me._zz_3.TabIndex = 44
        Me._zz_3.Text = "Afficher les archives du"
        '
        '_zz_2
        '
        Me._zz_2.AutoSize = True
        Me._zz_2.BackColor = System.Drawing.SystemColors.Control
        Me._zz_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._zz_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._zz_2.Location = New System.Drawing.Point(248, 14)
        Me._zz_2.Name = "_zz_2"
        Me._zz_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._zz_2.Size = New System.Drawing.Size(19, 13)
        Me._zz_2.TabIndex = 43
        Me._zz_2.Text = "au"
        '
        'SSAnomalie
        '
        Me.SSAnomalie.Controls.Add(Me.BFsePapier)
        Me.SSAnomalie.Controls.Add(Me.BLotDreReconstitue)
        Me.SSAnomalie.Controls.Add(Me.BLotFsePapier)
        Me.SSAnomalie.Controls.Add(Me.BDrePapier)
        Me.SSAnomalie.Controls.Add(Me.BLotDrePapier)
        Me.SSAnomalie.Controls.Add(Me.BLotFseReconstitue)
        Me.SSAnomalie.Controls.Add(Me.BFseARefaire)
        Me.SSAnomalie.Controls.Add(Me.BEffaceFichierFse)
        Me.SSAnomalie.Location = New System.Drawing.Point(560, 24)
        Me.SSAnomalie.Name = "SSAnomalie"
        Me.SSAnomalie.Size = New System.Drawing.Size(189, 98)
        Me.SSAnomalie.TabIndex = 35
        Me.SSAnomalie.TabStop = False
        Me.SSAnomalie.Visible = False
        '
        'BFsePapier
        '
        Me.BFsePapier.Location = New System.Drawing.Point(4, 56)
        Me.BFsePapier.Name = "BFsePapier"
        Me.BFsePapier.Size = New System.Drawing.Size(182, 22)
        Me.BFsePapier.TabIndex = 37
        Me.BFsePapier.Text = "Fse => mode papier"
        '
        'BLotDreReconstitue
        '
        Me.BLotDreReconstitue.Location = New System.Drawing.Point(4, 22)
        Me.BLotDreReconstitue.Name = "BLotDreReconstitue"
        Me.BLotDreReconstitue.Size = New System.Drawing.Size(182, 22)
        Me.BLotDreReconstitue.TabIndex = 36
        Me.BLotDreReconstitue.Text = "Lot de Dre à reconstituer"
        '
        'BLotFsePapier
        '
        Me.BLotFsePapier.Location = New System.Drawing.Point(16, 56)
        Me.BLotFsePapier.Name = "BLotFsePapier"
        Me.BLotFsePapier.Size = New System.Drawing.Size(161, 22)
        Me.BLotFsePapier.TabIndex = 38
        Me.BLotFsePapier.Text = "Toutes les Fse  => mode papier"
        '
        'BDrePapier
        '
        Me.BDrePapier.Location = New System.Drawing.Point(16, 56)
        Me.BDrePapier.Name = "BDrePapier"
        Me.BDrePapier.Size = New System.Drawing.Size(161, 22)
        Me.BDrePapier.TabIndex = 47
        Me.BDrePapier.Text = "Dre => mode papier"
        '
        'BLotDrePapier
        '
        Me.BLotDrePapier.Location = New System.Drawing.Point(16, 56)
        Me.BLotDrePapier.Name = "BLotDrePapier"
        Me.BLotDrePapier.Size = New System.Drawing.Size(161, 22)
        Me.BLotDrePapier.TabIndex = 48
        Me.BLotDrePapier.Text = "Toutes les Dre  => mode papier"
        '
        'BLotFseReconstitue
        '
        Me.BLotFseReconstitue.Location = New System.Drawing.Point(16, 22)
        Me.BLotFseReconstitue.Name = "BLotFseReconstitue"
        Me.BLotFseReconstitue.Size = New System.Drawing.Size(161, 22)
        Me.BLotFseReconstitue.TabIndex = 46
        Me.BLotFseReconstitue.Text = "Lot de Fse à reconstituer"
        '
        'BFseARefaire
        '
        Me.BFseARefaire.Location = New System.Drawing.Point(16, 22)
        Me.BFseARefaire.Name = "BFseARefaire"
        Me.BFseARefaire.Size = New System.Drawing.Size(161, 22)
        Me.BFseARefaire.TabIndex = 50
        Me.BFseARefaire.Text = "Fse => A refaire"
        '
        'BEffaceFichierFse
        '
        Me.BEffaceFichierFse.Location = New System.Drawing.Point(16, 56)
        Me.BEffaceFichierFse.Name = "BEffaceFichierFse"
        Me.BEffaceFichierFse.Size = New System.Drawing.Size(161, 22)
        Me.BEffaceFichierFse.TabIndex = 54
        Me.BEffaceFichierFse.Text = "Suppression Fichier FSE"
        Me.BEffaceFichierFse.Visible = False
        '
        'plan
        '
        Me.plan.Location = New System.Drawing.Point(18, 8)
        Me.plan.Name = "plan"
        Me.plan.Size = New System.Drawing.Size(741, 197)
        Me.plan.TabIndex = 14
        '
        'BChargePdt
        '
        Me.BChargePdt.Location = New System.Drawing.Point(472, 496)
        Me.BChargePdt.Name = "BChargePdt"
        Me.BChargePdt.Size = New System.Drawing.Size(92, 21)
        Me.BChargePdt.TabIndex = 51
        Me.BChargePdt.Text = "Charge FSE TLA"
        Me.BChargePdt.Visible = False
        '
        'BEffaceFacture
        '
        Me.BEffaceFacture.Location = New System.Drawing.Point(16, 208)
        Me.BEffaceFacture.Name = "BEffaceFacture"
        Me.BEffaceFacture.Size = New System.Drawing.Size(132, 22)
        Me.BEffaceFacture.TabIndex = 52
        Me.BEffaceFacture.Text = "Effacer la facture"
        Me.BEffaceFacture.Visible = False
        '
        'texte
        '
        Me.texte.AcceptsReturn = True
        Me.texte.BackColor = System.Drawing.SystemColors.Window
        Me.texte.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.texte.Font = New System.Drawing.Font("Courier New", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.texte.ForeColor = System.Drawing.SystemColors.WindowText
        Me.texte.Location = New System.Drawing.Point(16, 232)
        Me.texte.MaxLength = 0
        Me.texte.Multiline = True
        Me.texte.Name = "texte"
        Me.texte.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.texte.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.texte.Size = New System.Drawing.Size(546, 267)
        Me.texte.TabIndex = 15
        Me.texte.Text = "Text1"
        Me.texte.WordWrap = False
        '
        'TreeView1
        '
        Me.TreeView1.Location = New System.Drawing.Point(777, 240)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(14, 12)
        Me.TreeView1.TabIndex = 26
        Me.TreeView1.Visible = False
        '
        'frmcompta_fse
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.ControlBox = False
        Me.Controls.Add(Me.TreeView1)
        Me.Controls.Add(Me.lmessage)
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(8, 105)
        Me.Name = "frmcompta_fse"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Feuilles de soins électroniques (FSE) : Envoi - Reception - Gestion"
        Me.lmessage.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        Me._z_0.ResumeLayout(False)
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._z_2.ResumeLayout(False)
        Me._z_2.PerformLayout()
        Me._z_1.ResumeLayout(False)
        Me.SSDates.ResumeLayout(False)
        Me.SSDates.PerformLayout()
        Me.SSAnomalie.ResumeLayout(False)
        CType(Me.tdate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
#End Region 
End Class
