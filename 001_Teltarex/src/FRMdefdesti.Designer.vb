<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmdefdesti
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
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
    Public WithEvents cnom As System.Windows.Forms.ComboBox
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents lmodele As System.Windows.Forms.ListBox
    Public WithEvents _b_masque_1 As System.Windows.Forms.Button
    Public WithEvents _x_4 As System.Windows.Forms.GroupBox
    Public WithEvents lrubrique As System.Windows.Forms.ListBox
    Public WithEvents _b_masque_0 As System.Windows.Forms.Button
    Public WithEvents _x_0 As System.Windows.Forms.GroupBox
    Public WithEvents ctitre As System.Windows.Forms.ComboBox
    Public WithEvents tfax As System.Windows.Forms.TextBox
    Public WithEvents temail As System.Windows.Forms.TextBox
    Public WithEvents tcomm As System.Windows.Forms.TextBox
    Public WithEvents tperso As System.Windows.Forms.TextBox
    Public WithEvents tburo As System.Windows.Forms.TextBox
    Public WithEvents tadr2 As System.Windows.Forms.TextBox
    Public WithEvents tnom As System.Windows.Forms.TextBox
    Public WithEvents tprenom As System.Windows.Forms.TextBox
    Public WithEvents _z_7 As System.Windows.Forms.Label
    Public WithEvents _z_6 As System.Windows.Forms.Label
    Public WithEvents _z_2 As System.Windows.Forms.Label
    Public WithEvents _z_3 As System.Windows.Forms.Label
    Public WithEvents _z_5 As System.Windows.Forms.Label
    Public WithEvents _z_4 As System.Windows.Forms.Label
    Public WithEvents _z_0 As System.Windows.Forms.Label
    Public WithEvents _z_1 As System.Windows.Forms.Label
    Public WithEvents _x_3 As System.Windows.Forms.GroupBox
    Public WithEvents protection As Teltarex.protectionbouton
    Public WithEvents bouton_doc_precedent As System.Windows.Forms.Button
    Public WithEvents bouton_doc_debut As System.Windows.Forms.Button
    Public WithEvents bouton_doc_suivant As System.Windows.Forms.Button
    Public WithEvents bouton_doc_fin As System.Windows.Forms.Button
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents masque As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents ajoute As System.Windows.Forms.Button
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.Panel
    Public WithEvents l_caption As System.Windows.Forms.Label
    'Remarque : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmdefdesti))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.tout = New System.Windows.Forms.Panel()
        Me.cnom = New System.Windows.Forms.ComboBox()
        Me.t_aide = New System.Windows.Forms.PictureBox()
        Me._x_4 = New System.Windows.Forms.GroupBox()
        Me.lmodele = New System.Windows.Forms.ListBox()
        Me._b_masque_1 = New System.Windows.Forms.Button()
        Me._x_0 = New System.Windows.Forms.GroupBox()
        Me.lrubrique = New System.Windows.Forms.ListBox()
        Me._b_masque_0 = New System.Windows.Forms.Button()
        Me._x_3 = New System.Windows.Forms.GroupBox()
        Me.tbRPPS = New System.Windows.Forms.TextBox()
        Me._z_8 = New System.Windows.Forms.Label()
        Me.btRechercher = New System.Windows.Forms.Button()
        Me.ctitre = New System.Windows.Forms.ComboBox()
        Me.tfax = New System.Windows.Forms.TextBox()
        Me.temail = New System.Windows.Forms.TextBox()
        Me.tcomm = New System.Windows.Forms.TextBox()
        Me.tperso = New System.Windows.Forms.TextBox()
        Me.tburo = New System.Windows.Forms.TextBox()
        Me.tadr2 = New System.Windows.Forms.TextBox()
        Me.tnom = New System.Windows.Forms.TextBox()
        Me.tprenom = New System.Windows.Forms.TextBox()
        Me._z_7 = New System.Windows.Forms.Label()
        Me._z_6 = New System.Windows.Forms.Label()
        Me._z_2 = New System.Windows.Forms.Label()
        Me._z_3 = New System.Windows.Forms.Label()
        Me._z_5 = New System.Windows.Forms.Label()
        Me._z_4 = New System.Windows.Forms.Label()
        Me._z_0 = New System.Windows.Forms.Label()
        Me._z_1 = New System.Windows.Forms.Label()
        Me.protection = New Teltarex.protectionbouton()
        Me.bouton_doc_precedent = New System.Windows.Forms.Button()
        Me.bouton_doc_debut = New System.Windows.Forms.Button()
        Me.bouton_doc_suivant = New System.Windows.Forms.Button()
        Me.bouton_doc_fin = New System.Windows.Forms.Button()
        Me.enregistre = New System.Windows.Forms.Button()
        Me.retour = New System.Windows.Forms.Button()
        Me.masque = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.ajoute = New System.Windows.Forms.Button()
        Me.efface = New System.Windows.Forms.Button()
        Me.l_caption = New System.Windows.Forms.Label()
        Me.btRafraichir = New System.Windows.Forms.Button()
        Me.tout.SuspendLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._x_4.SuspendLayout()
        Me._x_0.SuspendLayout()
        Me._x_3.SuspendLayout()
        Me.SuspendLayout()
        '
        'tout
        '
        Me.tout.Controls.Add(Me.cnom)
        Me.tout.Controls.Add(Me.t_aide)
        Me.tout.Controls.Add(Me._x_4)
        Me.tout.Controls.Add(Me._x_0)
        Me.tout.Controls.Add(Me._x_3)
        Me.tout.Controls.Add(Me.protection)
        Me.tout.Controls.Add(Me.bouton_doc_precedent)
        Me.tout.Controls.Add(Me.bouton_doc_debut)
        Me.tout.Controls.Add(Me.bouton_doc_suivant)
        Me.tout.Controls.Add(Me.bouton_doc_fin)
        Me.tout.Controls.Add(Me.enregistre)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.masque)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.Location = New System.Drawing.Point(6, 33)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(767, 480)
        Me.tout.TabIndex = 23
        '
        'cnom
        '
        Me.cnom.BackColor = System.Drawing.SystemColors.Window
        Me.cnom.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnom.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cnom.Location = New System.Drawing.Point(10, 9)
        Me.cnom.Name = "cnom"
        Me.cnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnom.Size = New System.Drawing.Size(567, 21)
        Me.cnom.TabIndex = 0
        '
        't_aide
        '
        Me.t_aide.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.t_aide.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.t_aide.Cursor = System.Windows.Forms.Cursors.Default
        Me.t_aide.ForeColor = System.Drawing.Color.FromArgb(CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.t_aide.Location = New System.Drawing.Point(42, -4)
        Me.t_aide.Name = "t_aide"
        Me.t_aide.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.t_aide.Size = New System.Drawing.Size(111, 57)
        Me.t_aide.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.t_aide.TabIndex = 32
        Me.t_aide.TabStop = False
        Me.t_aide.Visible = False
        '
        '_x_4
        '
        Me._x_4.Controls.Add(Me.lmodele)
        Me._x_4.Controls.Add(Me._b_masque_1)
        Me._x_4.Location = New System.Drawing.Point(547, 33)
        Me._x_4.Name = "_x_4"
        Me._x_4.Size = New System.Drawing.Size(208, 403)
        Me._x_4.TabIndex = 31
        Me._x_4.TabStop = False
        '
        'lmodele
        '
        Me.lmodele.BackColor = System.Drawing.SystemColors.Window
        Me.lmodele.Cursor = System.Windows.Forms.Cursors.Default
        Me.lmodele.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lmodele.Location = New System.Drawing.Point(8, 17)
        Me.lmodele.Name = "lmodele"
        Me.lmodele.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lmodele.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lmodele.Size = New System.Drawing.Size(194, 355)
        Me.lmodele.TabIndex = 11
        '
        '_b_masque_1
        '
        Me._b_masque_1.Location = New System.Drawing.Point(12, 377)
        Me._b_masque_1.Name = "_b_masque_1"
        Me._b_masque_1.Size = New System.Drawing.Size(189, 20)
        Me._b_masque_1.TabIndex = 37
        Me._b_masque_1.Text = "Afficher les Var. Annulées"
        '
        '_x_0
        '
        Me._x_0.Controls.Add(Me.lrubrique)
        Me._x_0.Controls.Add(Me._b_masque_0)
        Me._x_0.Location = New System.Drawing.Point(334, 33)
        Me._x_0.Name = "_x_0"
        Me._x_0.Size = New System.Drawing.Size(208, 403)
        Me._x_0.TabIndex = 27
        Me._x_0.TabStop = False
        '
        'lrubrique
        '
        Me.lrubrique.BackColor = System.Drawing.SystemColors.Window
        Me.lrubrique.Cursor = System.Windows.Forms.Cursors.Default
        Me.lrubrique.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lrubrique.Location = New System.Drawing.Point(8, 18)
        Me.lrubrique.Name = "lrubrique"
        Me.lrubrique.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lrubrique.SelectionMode = System.Windows.Forms.SelectionMode.MultiSimple
        Me.lrubrique.Size = New System.Drawing.Size(194, 355)
        Me.lrubrique.TabIndex = 10
        '
        '_b_masque_0
        '
        Me._b_masque_0.Location = New System.Drawing.Point(9, 378)
        Me._b_masque_0.Name = "_b_masque_0"
        Me._b_masque_0.Size = New System.Drawing.Size(189, 20)
        Me._b_masque_0.TabIndex = 36
        Me._b_masque_0.Text = "Afficher les Var. Annulées"
        '
        '_x_3
        '
        Me._x_3.Controls.Add(Me.btRafraichir)
        Me._x_3.Controls.Add(Me.tbRPPS)
        Me._x_3.Controls.Add(Me._z_8)
        Me._x_3.Controls.Add(Me.btRechercher)
        Me._x_3.Controls.Add(Me.ctitre)
        Me._x_3.Controls.Add(Me.tfax)
        Me._x_3.Controls.Add(Me.temail)
        Me._x_3.Controls.Add(Me.tcomm)
        Me._x_3.Controls.Add(Me.tperso)
        Me._x_3.Controls.Add(Me.tburo)
        Me._x_3.Controls.Add(Me.tadr2)
        Me._x_3.Controls.Add(Me.tnom)
        Me._x_3.Controls.Add(Me.tprenom)
        Me._x_3.Controls.Add(Me._z_7)
        Me._x_3.Controls.Add(Me._z_6)
        Me._x_3.Controls.Add(Me._z_2)
        Me._x_3.Controls.Add(Me._z_3)
        Me._x_3.Controls.Add(Me._z_5)
        Me._x_3.Controls.Add(Me._z_4)
        Me._x_3.Controls.Add(Me._z_0)
        Me._x_3.Controls.Add(Me._z_1)
        Me._x_3.Location = New System.Drawing.Point(7, 33)
        Me._x_3.Name = "_x_3"
        Me._x_3.Size = New System.Drawing.Size(321, 403)
        Me._x_3.TabIndex = 24
        Me._x_3.TabStop = False
        '
        'tbRPPS
        '
        Me.tbRPPS.AcceptsReturn = True
        Me.tbRPPS.BackColor = System.Drawing.SystemColors.Window
        Me.tbRPPS.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tbRPPS.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tbRPPS.Location = New System.Drawing.Point(72, 278)
        Me.tbRPPS.MaxLength = 0
        Me.tbRPPS.Name = "tbRPPS"
        Me.tbRPPS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tbRPPS.Size = New System.Drawing.Size(240, 20)
        Me.tbRPPS.TabIndex = 213
        '
        '_z_8
        '
        Me._z_8.AutoSize = True
        Me._z_8.BackColor = System.Drawing.SystemColors.Control
        Me._z_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_8.Location = New System.Drawing.Point(11, 281)
        Me._z_8.Name = "_z_8"
        Me._z_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_8.Size = New System.Drawing.Size(59, 13)
        Me._z_8.TabIndex = 214
        Me._z_8.Text = "Identifiant :"
        '
        'btRechercher
        '
        Me.btRechercher.BackColor = System.Drawing.SystemColors.Control
        Me.btRechercher.Cursor = System.Windows.Forms.Cursors.Default
        Me.btRechercher.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btRechercher.Image = My.Resources.Resources.loupe2
        Me.btRechercher.Location = New System.Drawing.Point(-4, 5)
        Me.btRechercher.Name = "btRechercher"
        Me.btRechercher.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btRechercher.Size = New System.Drawing.Size(42, 28)
        Me.btRechercher.TabIndex = 212
        Me.btRechercher.UseVisualStyleBackColor = False
        '
        'ctitre
        '
        Me.ctitre.BackColor = System.Drawing.SystemColors.Window
        Me.ctitre.Cursor = System.Windows.Forms.Cursors.Default
        Me.ctitre.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ctitre.Location = New System.Drawing.Point(74, 20)
        Me.ctitre.Name = "ctitre"
        Me.ctitre.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ctitre.Size = New System.Drawing.Size(240, 21)
        Me.ctitre.Sorted = True
        Me.ctitre.TabIndex = 1
        Me.ctitre.Text = ""
        '
        'tfax
        '
        Me.tfax.AcceptsReturn = True
        Me.tfax.BackColor = System.Drawing.SystemColors.Window
        Me.tfax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tfax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tfax.Location = New System.Drawing.Point(72, 252)
        Me.tfax.MaxLength = 0
        Me.tfax.Name = "tfax"
        Me.tfax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tfax.Size = New System.Drawing.Size(240, 20)
        Me.tfax.TabIndex = 8
        Me.tfax.Text = "tburo"
        '
        'temail
        '
        Me.temail.AcceptsReturn = True
        Me.temail.BackColor = System.Drawing.SystemColors.Window
        Me.temail.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.temail.ForeColor = System.Drawing.SystemColors.WindowText
        Me.temail.Location = New System.Drawing.Point(72, 226)
        Me.temail.MaxLength = 0
        Me.temail.Name = "temail"
        Me.temail.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.temail.Size = New System.Drawing.Size(240, 20)
        Me.temail.TabIndex = 7
        Me.temail.Text = "tburo"
        '
        'tcomm
        '
        Me.tcomm.AcceptsReturn = True
        Me.tcomm.BackColor = System.Drawing.SystemColors.Window
        Me.tcomm.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tcomm.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tcomm.Location = New System.Drawing.Point(9, 304)
        Me.tcomm.MaxLength = 0
        Me.tcomm.Multiline = True
        Me.tcomm.Name = "tcomm"
        Me.tcomm.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tcomm.Size = New System.Drawing.Size(304, 87)
        Me.tcomm.TabIndex = 9
        Me.tcomm.Text = ""
        '
        'tperso
        '
        Me.tperso.AcceptsReturn = True
        Me.tperso.BackColor = System.Drawing.SystemColors.Window
        Me.tperso.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tperso.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tperso.Location = New System.Drawing.Point(72, 201)
        Me.tperso.MaxLength = 0
        Me.tperso.Name = "tperso"
        Me.tperso.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tperso.Size = New System.Drawing.Size(240, 20)
        Me.tperso.TabIndex = 6
        Me.tperso.Text = ""
        '
        'tburo
        '
        Me.tburo.AcceptsReturn = True
        Me.tburo.BackColor = System.Drawing.SystemColors.Window
        Me.tburo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tburo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tburo.Location = New System.Drawing.Point(72, 174)
        Me.tburo.MaxLength = 0
        Me.tburo.Name = "tburo"
        Me.tburo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tburo.Size = New System.Drawing.Size(240, 20)
        Me.tburo.TabIndex = 5
        Me.tburo.Text = ""
        '
        'tadr2
        '
        Me.tadr2.AcceptsReturn = True
        Me.tadr2.BackColor = System.Drawing.SystemColors.Window
        Me.tadr2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tadr2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tadr2.Location = New System.Drawing.Point(72, 99)
        Me.tadr2.MaxLength = 0
        Me.tadr2.Multiline = True
        Me.tadr2.Name = "tadr2"
        Me.tadr2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tadr2.Size = New System.Drawing.Size(240, 68)
        Me.tadr2.TabIndex = 4
        Me.tadr2.Text = ""
        '
        'tnom
        '
        Me.tnom.AcceptsReturn = True
        Me.tnom.BackColor = System.Drawing.SystemColors.Window
        Me.tnom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tnom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tnom.Location = New System.Drawing.Point(73, 47)
        Me.tnom.MaxLength = 0
        Me.tnom.Name = "tnom"
        Me.tnom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tnom.Size = New System.Drawing.Size(240, 20)
        Me.tnom.TabIndex = 2
        '
        'tprenom
        '
        Me.tprenom.AcceptsReturn = True
        Me.tprenom.BackColor = System.Drawing.SystemColors.Window
        Me.tprenom.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tprenom.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tprenom.Location = New System.Drawing.Point(72, 73)
        Me.tprenom.MaxLength = 0
        Me.tprenom.Name = "tprenom"
        Me.tprenom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tprenom.Size = New System.Drawing.Size(240, 20)
        Me.tprenom.TabIndex = 3
        '
        '_z_7
        '
        Me._z_7.AutoSize = True
        Me._z_7.BackColor = System.Drawing.SystemColors.Control
        Me._z_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_7.Location = New System.Drawing.Point(37, 20)
        Me._z_7.Name = "_z_7"
        Me._z_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_7.Size = New System.Drawing.Size(34, 13)
        Me._z_7.TabIndex = 35
        Me._z_7.Text = "Titre :"
        '
        '_z_6
        '
        Me._z_6.AutoSize = True
        Me._z_6.BackColor = System.Drawing.SystemColors.Control
        Me._z_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_6.Location = New System.Drawing.Point(11, 255)
        Me._z_6.Name = "_z_6"
        Me._z_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_6.Size = New System.Drawing.Size(60, 13)
        Me._z_6.TabIndex = 34
        Me._z_6.Text = "Télécopie :"
        '
        '_z_2
        '
        Me._z_2.AutoSize = True
        Me._z_2.BackColor = System.Drawing.SystemColors.Control
        Me._z_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_2.Location = New System.Drawing.Point(30, 229)
        Me._z_2.Name = "_z_2"
        Me._z_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_2.Size = New System.Drawing.Size(38, 13)
        Me._z_2.TabIndex = 33
        Me._z_2.Text = "Email :"
        '
        '_z_3
        '
        Me._z_3.AutoSize = True
        Me._z_3.BackColor = System.Drawing.SystemColors.Control
        Me._z_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_3.Location = New System.Drawing.Point(10, 203)
        Me._z_3.Name = "_z_3"
        Me._z_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_3.Size = New System.Drawing.Size(60, 13)
        Me._z_3.TabIndex = 30
        Me._z_3.Text = "Tel. perso :"
        '
        '_z_5
        '
        Me._z_5.AutoSize = True
        Me._z_5.BackColor = System.Drawing.SystemColors.Control
        Me._z_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_5.Location = New System.Drawing.Point(10, 179)
        Me._z_5.Name = "_z_5"
        Me._z_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_5.Size = New System.Drawing.Size(62, 13)
        Me._z_5.TabIndex = 29
        Me._z_5.Text = "Tel. public :"
        '
        '_z_4
        '
        Me._z_4.AutoSize = True
        Me._z_4.BackColor = System.Drawing.SystemColors.Control
        Me._z_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_4.Location = New System.Drawing.Point(19, 99)
        Me._z_4.Name = "_z_4"
        Me._z_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_4.Size = New System.Drawing.Size(51, 13)
        Me._z_4.TabIndex = 28
        Me._z_4.Text = "Adresse :"
        '
        '_z_0
        '
        Me._z_0.AutoSize = True
        Me._z_0.BackColor = System.Drawing.SystemColors.Control
        Me._z_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._z_0.Location = New System.Drawing.Point(31, 47)
        Me._z_0.Name = "_z_0"
        Me._z_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_0.Size = New System.Drawing.Size(38, 13)
        Me._z_0.TabIndex = 26
        Me._z_0.Text = "Nom : "
        '
        '_z_1
        '
        Me._z_1.AutoSize = True
        Me._z_1.BackColor = System.Drawing.SystemColors.Control
        Me._z_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._z_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._z_1.Location = New System.Drawing.Point(21, 73)
        Me._z_1.Name = "_z_1"
        Me._z_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._z_1.Size = New System.Drawing.Size(49, 13)
        Me._z_1.TabIndex = 25
        Me._z_1.Text = "Prénom :"
        '
        'protection
        '
        Me.protection.BackColor = System.Drawing.Color.Gray
        Me.protection.BackgroundImage = CType(resources.GetObject("protection.BackgroundImage"), System.Drawing.Image)
        Me.protection.Location = New System.Drawing.Point(653, 9)
        Me.protection.Name = "protection"
        Me.protection.Size = New System.Drawing.Size(33, 25)
        Me.protection.TabIndex = 14
        Me.protection.value = 0
        '
        'bouton_doc_precedent
        '
        Me.bouton_doc_precedent.Location = New System.Drawing.Point(621, 9)
        Me.bouton_doc_precedent.Name = "bouton_doc_precedent"
        Me.bouton_doc_precedent.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_precedent.TabIndex = 13
        Me.bouton_doc_precedent.Text = "<"
        '
        'bouton_doc_debut
        '
        Me.bouton_doc_debut.Location = New System.Drawing.Point(588, 9)
        Me.bouton_doc_debut.Name = "bouton_doc_debut"
        Me.bouton_doc_debut.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_debut.TabIndex = 12
        Me.bouton_doc_debut.Text = "<<"
        '
        'bouton_doc_suivant
        '
        Me.bouton_doc_suivant.Location = New System.Drawing.Point(686, 9)
        Me.bouton_doc_suivant.Name = "bouton_doc_suivant"
        Me.bouton_doc_suivant.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_suivant.TabIndex = 15
        Me.bouton_doc_suivant.Text = ">"
        '
        'bouton_doc_fin
        '
        Me.bouton_doc_fin.Location = New System.Drawing.Point(719, 9)
        Me.bouton_doc_fin.Name = "bouton_doc_fin"
        Me.bouton_doc_fin.Size = New System.Drawing.Size(33, 25)
        Me.bouton_doc_fin.TabIndex = 16
        Me.bouton_doc_fin.Text = ">>"
        '
        'enregistre
        '
        Me.enregistre.Location = New System.Drawing.Point(263, 444)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.Size = New System.Drawing.Size(113, 28)
        Me.enregistre.TabIndex = 19
        Me.enregistre.Text = "Enregistrer"
        '
        'retour
        '
        Me.retour.Location = New System.Drawing.Point(643, 444)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(113, 28)
        Me.retour.TabIndex = 22
        Me.retour.Text = "Retour"
        '
        'masque
        '
        Me.masque.Location = New System.Drawing.Point(517, 444)
        Me.masque.Name = "masque"
        Me.masque.Size = New System.Drawing.Size(113, 28)
        Me.masque.TabIndex = 21
        Me.masque.Text = "Masquer"
        '
        'annule
        '
        Me.annule.Location = New System.Drawing.Point(10, 444)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(113, 28)
        Me.annule.TabIndex = 17
        Me.annule.Text = "Annuler"
        '
        'ajoute
        '
        Me.ajoute.Location = New System.Drawing.Point(137, 444)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.Size = New System.Drawing.Size(113, 28)
        Me.ajoute.TabIndex = 18
        Me.ajoute.Text = "Ajouter"
        '
        'efface
        '
        Me.efface.Location = New System.Drawing.Point(390, 444)
        Me.efface.Name = "efface"
        Me.efface.Size = New System.Drawing.Size(113, 28)
        Me.efface.TabIndex = 20
        Me.efface.Text = "Effacer"
        '
        'l_caption
        '
        Me.l_caption.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.l_caption.Cursor = System.Windows.Forms.Cursors.Default
        Me.l_caption.ForeColor = System.Drawing.Color.White
        Me.l_caption.Location = New System.Drawing.Point(3, 9)
        Me.l_caption.Name = "l_caption"
        Me.l_caption.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.l_caption.Size = New System.Drawing.Size(802, 21)
        Me.l_caption.TabIndex = 38
        Me.l_caption.Text = "Label3"
        Me.l_caption.Visible = False
        '
        'btRafraichir
        '
        Me.btRafraichir.BackColor = System.Drawing.SystemColors.Control
        Me.btRafraichir.Cursor = System.Windows.Forms.Cursors.Default
        Me.btRafraichir.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btRafraichir.Image = My.Resources.Resources.miseajourgris
        Me.btRafraichir.Location = New System.Drawing.Point(-4, 32)
        Me.btRafraichir.Name = "btRafraichir"
        Me.btRafraichir.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btRafraichir.Size = New System.Drawing.Size(29, 28)
        Me.btRafraichir.TabIndex = 215
        Me.btRafraichir.UseVisualStyleBackColor = False
        '
        'frmdefdesti
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(860, 566)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Controls.Add(Me.l_caption)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(21, 65)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmdefdesti"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Répertoire des correspondants"
        Me.tout.ResumeLayout(False)
        Me.tout.PerformLayout()
        CType(Me.t_aide, System.ComponentModel.ISupportInitialize).EndInit()
        Me._x_4.ResumeLayout(False)
        Me._x_0.ResumeLayout(False)
        Me._x_3.ResumeLayout(False)
        Me._x_3.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents btRechercher As Button
    Public WithEvents tbRPPS As TextBox
    Public WithEvents _z_8 As Label
    Public WithEvents btRafraichir As Button
#End Region
End Class
