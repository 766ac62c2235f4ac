Partial Class frmSeance
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSeance))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.tout = New System.Windows.Forms.Panel()
        Me.FrPrescription = New System.Windows.Forms.GroupBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.TtexteActe = New System.Windows.Forms.TextBox()
        Me.TmntActe = New System.Windows.Forms.TextBox()
        Me.cnomenclature = New System.Windows.Forms.ComboBox()
        Me.tDateFin = New System.Windows.Forms.TextBox()
        Me.tDateDeb = New System.Windows.Forms.TextBox()
        Me.tDateP = New System.Windows.Forms.TextBox()
        Me.tNumIdMed = New System.Windows.Forms.TextBox()
        Me.tTelMed = New System.Windows.Forms.TextBox()
        Me.tNbSeance = New System.Windows.Forms.TextBox()
        Me.cMedecin = New System.Windows.Forms.ComboBox()
        Me.BDetailsMed = New System.Windows.Forms.Button()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.LabDate = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cserie = New System.Windows.Forms.ComboBox()
        Me.efface = New System.Windows.Forms.Button()
        Me.BImpaye = New System.Windows.Forms.Button()
        Me.ajoute = New System.Windows.Forms.Button()
        Me.BRbmt = New System.Windows.Forms.Button()
        Me.BSuivi = New System.Windows.Forms.Button()
        Me.annule = New System.Windows.Forms.Button()
        Me.BFacture = New System.Windows.Forms.Button()
        Me.retour = New System.Windows.Forms.Button()
        Me.enregistre = New System.Windows.Forms.Button()
        Me.BEffaceSeance = New System.Windows.Forms.Button()
        Me.Onglet = New System.Windows.Forms.TabControl()
        Me._Onglet_TabPage0 = New System.Windows.Forms.TabPage()
        Me.FrPlannif = New System.Windows.Forms.GroupBox()
        Me.CheckComp = New System.Windows.Forms.CheckBox()
        Me.lPreview = New System.Windows.Forms.ListBox()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.CheckImpH = New System.Windows.Forms.CheckBox()
        Me.CheckPlageH = New System.Windows.Forms.CheckBox()
        Me.cAvant = New System.Windows.Forms.ComboBox()
        Me.cDuree = New System.Windows.Forms.ComboBox()
        Me.HoraireImp = New System.Windows.Forms.DateTimePicker()
        Me.PlageH = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.FrDate = New System.Windows.Forms.GroupBox()
        Me.DateFixe = New AxMSComCtl2.AxMonthView()
        Me.FrJours = New System.Windows.Forms.GroupBox()
        Me._Jour_1 = New System.Windows.Forms.CheckBox()
        Me._Jour_2 = New System.Windows.Forms.CheckBox()
        Me._Jour_3 = New System.Windows.Forms.CheckBox()
        Me._Jour_4 = New System.Windows.Forms.CheckBox()
        Me._Jour_5 = New System.Windows.Forms.CheckBox()
        Me._Jour_6 = New System.Windows.Forms.CheckBox()
        Me._Jour_7 = New System.Windows.Forms.CheckBox()
        Me._Jour_0 = New System.Windows.Forms.CheckBox()
        Me.Ferie = New System.Windows.Forms.CheckBox()
        Me._Filtre_2 = New System.Windows.Forms.RadioButton()
        Me._Filtre_1 = New System.Windows.Forms.RadioButton()
        Me.BAjoutSeance = New System.Windows.Forms.RadioButton()
        Me.BModifSeance = New System.Windows.Forms.RadioButton()
        Me._Onglet_TabPage1 = New System.Windows.Forms.TabPage()
        Me.FrListSeance = New System.Windows.Forms.GroupBox()
        Me.tNbTLA = New System.Windows.Forms.TextBox()
        Me.cExecutant = New System.Windows.Forms.ComboBox()
        Me.tNbPlanif = New System.Windows.Forms.TextBox()
        Me.tNbPointe = New System.Windows.Forms.TextBox()
        Me.lSeances = New AxMSFlexGridLib.AxMSFlexGrid()
        Me.CheckMaskSeance = New System.Windows.Forms.CheckBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabSPlanif = New System.Windows.Forms.Label()
        Me.LabSEff = New System.Windows.Forms.Label()
        Me.lmessage = New System.Windows.Forms.Panel()
        Me.TMessage = New System.Windows.Forms.TextBox()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.BNomen = New System.Windows.Forms.Button()
        Me.BPointe = New System.Windows.Forms.Button()
        Me.BCompActe = New System.Windows.Forms.Button()
        Me.BCloture = New System.Windows.Forms.Button()
        Me.CheckAfficheCloture = New System.Windows.Forms.CheckBox()
        Me.LabInfo = New System.Windows.Forms.Label()
        Me.Filtre = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.tout.SuspendLayout()
        Me.FrPrescription.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Onglet.SuspendLayout()
        Me._Onglet_TabPage0.SuspendLayout()
        Me.FrPlannif.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.FrDate.SuspendLayout()
        CType(Me.DateFixe, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.FrJours.SuspendLayout()
        Me._Onglet_TabPage1.SuspendLayout()
        Me.FrListSeance.SuspendLayout()
        CType(Me.lSeances, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.lmessage.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Filtre, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Timer1
        '
        Me.Timer1.Interval = 1
        '
        'tout
        '
        Me.tout.Controls.Add(Me.FrPrescription)
        Me.tout.Controls.Add(Me.cserie)
        Me.tout.Controls.Add(Me.efface)
        Me.tout.Controls.Add(Me.BImpaye)
        Me.tout.Controls.Add(Me.ajoute)
        Me.tout.Controls.Add(Me.BRbmt)
        Me.tout.Controls.Add(Me.BSuivi)
        Me.tout.Controls.Add(Me.annule)
        Me.tout.Controls.Add(Me.BFacture)
        Me.tout.Controls.Add(Me.retour)
        Me.tout.Controls.Add(Me.enregistre)
        Me.tout.Controls.Add(Me.BEffaceSeance)
        Me.tout.Controls.Add(Me.Onglet)
        Me.tout.Controls.Add(Me.lmessage)
        Me.tout.Controls.Add(Me.BNomen)
        Me.tout.Controls.Add(Me.BPointe)
        Me.tout.Controls.Add(Me.BCompActe)
        Me.tout.Controls.Add(Me.BCloture)
        Me.tout.Controls.Add(Me.CheckAfficheCloture)
        Me.tout.Controls.Add(Me.LabInfo)
        Me.tout.Location = New System.Drawing.Point(15, 7)
        Me.tout.Name = "tout"
        Me.tout.Size = New System.Drawing.Size(767, 480)
        Me.tout.TabIndex = 10
        Me.tout.Visible = False
        '
        'FrPrescription
        '
        Me.FrPrescription.BackColor = System.Drawing.SystemColors.Control
        Me.FrPrescription.Controls.Add(Me.Frame2)
        Me.FrPrescription.Controls.Add(Me.tDateFin)
        Me.FrPrescription.Controls.Add(Me.tDateDeb)
        Me.FrPrescription.Controls.Add(Me.tDateP)
        Me.FrPrescription.Controls.Add(Me.tNumIdMed)
        Me.FrPrescription.Controls.Add(Me.tTelMed)
        Me.FrPrescription.Controls.Add(Me.tNbSeance)
        Me.FrPrescription.Controls.Add(Me.cMedecin)
        Me.FrPrescription.Controls.Add(Me.BDetailsMed)
        Me.FrPrescription.Controls.Add(Me.Label9)
        Me.FrPrescription.Controls.Add(Me.Label8)
        Me.FrPrescription.Controls.Add(Me.Label7)
        Me.FrPrescription.Controls.Add(Me.LabDate)
        Me.FrPrescription.Controls.Add(Me.Label3)
        Me.FrPrescription.Controls.Add(Me.Label5)
        Me.FrPrescription.Controls.Add(Me.Label6)
        Me.FrPrescription.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FrPrescription.Location = New System.Drawing.Point(8, 48)
        Me.FrPrescription.Name = "FrPrescription"
        Me.FrPrescription.Padding = New System.Windows.Forms.Padding(0)
        Me.FrPrescription.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrPrescription.Size = New System.Drawing.Size(745, 113)
        Me.FrPrescription.TabIndex = 14
        Me.FrPrescription.TabStop = False
        Me.FrPrescription.Text = "Prescription"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.TtexteActe)
        Me.Frame2.Controls.Add(Me.TmntActe)
        Me.Frame2.Controls.Add(Me.cnomenclature)
        Me.Frame2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Frame2.Location = New System.Drawing.Point(8, 72)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(729, 41)
        Me.Frame2.TabIndex = 51
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "Cotation de l'acte"
        '
        'TtexteActe
        '
        Me.TtexteActe.AcceptsReturn = True
        Me.TtexteActe.BackColor = System.Drawing.SystemColors.Window
        Me.TtexteActe.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TtexteActe.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TtexteActe.Location = New System.Drawing.Point(320, 16)
        Me.TtexteActe.MaxLength = 255
        Me.TtexteActe.Name = "TtexteActe"
        Me.TtexteActe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TtexteActe.Size = New System.Drawing.Size(401, 20)
        Me.TtexteActe.TabIndex = 23
        '
        'TmntActe
        '
        Me.TmntActe.AcceptsReturn = True
        Me.TmntActe.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.TmntActe.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TmntActe.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TmntActe.Location = New System.Drawing.Point(264, 16)
        Me.TmntActe.MaxLength = 0
        Me.TmntActe.Name = "TmntActe"
        Me.TmntActe.ReadOnly = True
        Me.TmntActe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TmntActe.Size = New System.Drawing.Size(49, 20)
        Me.TmntActe.TabIndex = 76
        Me.TmntActe.TabStop = False
        '
        'cnomenclature
        '
        Me.cnomenclature.BackColor = System.Drawing.SystemColors.Window
        Me.cnomenclature.Cursor = System.Windows.Forms.Cursors.Default
        Me.cnomenclature.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cnomenclature.Location = New System.Drawing.Point(16, 16)
        Me.cnomenclature.Name = "cnomenclature"
        Me.cnomenclature.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cnomenclature.Size = New System.Drawing.Size(237, 21)
        Me.cnomenclature.TabIndex = 22
        Me.cnomenclature.Text = "cnomenclature"
        '
        'tDateFin
        '
        Me.tDateFin.AcceptsReturn = True
        Me.tDateFin.BackColor = System.Drawing.SystemColors.Window
        Me.tDateFin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tDateFin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tDateFin.Location = New System.Drawing.Point(504, 45)
        Me.tDateFin.MaxLength = 10
        Me.tDateFin.Name = "tDateFin"
        Me.tDateFin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tDateFin.Size = New System.Drawing.Size(81, 20)
        Me.tDateFin.TabIndex = 20
        '
        'tDateDeb
        '
        Me.tDateDeb.AcceptsReturn = True
        Me.tDateDeb.BackColor = System.Drawing.SystemColors.Window
        Me.tDateDeb.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tDateDeb.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tDateDeb.Location = New System.Drawing.Point(320, 45)
        Me.tDateDeb.MaxLength = 10
        Me.tDateDeb.Name = "tDateDeb"
        Me.tDateDeb.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tDateDeb.Size = New System.Drawing.Size(81, 20)
        Me.tDateDeb.TabIndex = 19
        '
        'tDateP
        '
        Me.tDateP.AcceptsReturn = True
        Me.tDateP.BackColor = System.Drawing.SystemColors.Window
        Me.tDateP.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tDateP.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tDateP.Location = New System.Drawing.Point(128, 45)
        Me.tDateP.MaxLength = 10
        Me.tDateP.Name = "tDateP"
        Me.tDateP.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tDateP.Size = New System.Drawing.Size(81, 20)
        Me.tDateP.TabIndex = 18
        '
        'tNumIdMed
        '
        Me.tNumIdMed.AcceptsReturn = True
        Me.tNumIdMed.BackColor = System.Drawing.SystemColors.Window
        Me.tNumIdMed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tNumIdMed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tNumIdMed.Location = New System.Drawing.Point(400, 16)
        Me.tNumIdMed.MaxLength = 0
        Me.tNumIdMed.Name = "tNumIdMed"
        Me.tNumIdMed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tNumIdMed.Size = New System.Drawing.Size(65, 20)
        Me.tNumIdMed.TabIndex = 16
        '
        'tTelMed
        '
        Me.tTelMed.AcceptsReturn = True
        Me.tTelMed.BackColor = System.Drawing.SystemColors.Window
        Me.tTelMed.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tTelMed.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tTelMed.Location = New System.Drawing.Point(504, 16)
        Me.tTelMed.MaxLength = 0
        Me.tTelMed.Name = "tTelMed"
        Me.tTelMed.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tTelMed.Size = New System.Drawing.Size(89, 20)
        Me.tTelMed.TabIndex = 17
        '
        'tNbSeance
        '
        Me.tNbSeance.AcceptsReturn = True
        Me.tNbSeance.BackColor = System.Drawing.Color.White
        Me.tNbSeance.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tNbSeance.ForeColor = System.Drawing.SystemColors.WindowText
        Me.tNbSeance.Location = New System.Drawing.Point(707, 45)
        Me.tNbSeance.MaxLength = 3
        Me.tNbSeance.Name = "tNbSeance"
        Me.tNbSeance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tNbSeance.Size = New System.Drawing.Size(30, 20)
        Me.tNbSeance.TabIndex = 21
        '
        'cMedecin
        '
        Me.cMedecin.BackColor = System.Drawing.SystemColors.Window
        Me.cMedecin.Cursor = System.Windows.Forms.Cursors.Default
        Me.cMedecin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cMedecin.Location = New System.Drawing.Point(128, 16)
        Me.cMedecin.Name = "cMedecin"
        Me.cMedecin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cMedecin.Size = New System.Drawing.Size(233, 21)
        Me.cMedecin.TabIndex = 15
        '
        'BDetailsMed
        '
        Me.BDetailsMed.Location = New System.Drawing.Point(608, 16)
        Me.BDetailsMed.Name = "BDetailsMed"
        Me.BDetailsMed.Size = New System.Drawing.Size(127, 20)
        Me.BDetailsMed.TabIndex = 24
        Me.BDetailsMed.Text = "Détail"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(592, 48)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(113, 17)
        Me.Label9.TabIndex = 50
        Me.Label9.Text = "Nombre de séances"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(424, 48)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(73, 17)
        Me.Label8.TabIndex = 49
        Me.Label8.Text = "Date de fin"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(224, 48)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(89, 17)
        Me.Label7.TabIndex = 48
        Me.Label7.Text = "Date de début"
        '
        'LabDate
        '
        Me.LabDate.BackColor = System.Drawing.SystemColors.Control
        Me.LabDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabDate.Location = New System.Drawing.Point(8, 48)
        Me.LabDate.Name = "LabDate"
        Me.LabDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabDate.Size = New System.Drawing.Size(121, 17)
        Me.LabDate.TabIndex = 28
        Me.LabDate.Text = "Date de prescription :"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(8, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(81, 17)
        Me.Label3.TabIndex = 27
        Me.Label3.Text = "Prescripteur"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(364, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(33, 17)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "N°PS"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(472, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(25, 17)
        Me.Label6.TabIndex = 25
        Me.Label6.Text = "Tél :"
        '
        'cserie
        '
        Me.cserie.BackColor = System.Drawing.Color.White
        Me.cserie.Cursor = System.Windows.Forms.Cursors.Default
        Me.cserie.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cserie.ForeColor = System.Drawing.Color.Blue
        Me.cserie.Location = New System.Drawing.Point(10, 7)
        Me.cserie.Name = "cserie"
        Me.cserie.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cserie.Size = New System.Drawing.Size(743, 21)
        Me.cserie.TabIndex = 0
        '
        'efface
        '
        Me.efface.Location = New System.Drawing.Point(384, 443)
        Me.efface.Name = "efface"
        Me.efface.Size = New System.Drawing.Size(121, 28)
        Me.efface.TabIndex = 7
        Me.efface.Text = "Effacer"
        '
        'BImpaye
        '
        Me.BImpaye.Location = New System.Drawing.Point(120, 419)
        Me.BImpaye.Name = "BImpaye"
        Me.BImpaye.Size = New System.Drawing.Size(97, 20)
        Me.BImpaye.TabIndex = 3
        Me.BImpaye.Text = "Impayé"
        '
        'ajoute
        '
        Me.ajoute.Location = New System.Drawing.Point(134, 443)
        Me.ajoute.Name = "ajoute"
        Me.ajoute.Size = New System.Drawing.Size(121, 28)
        Me.ajoute.TabIndex = 5
        Me.ajoute.Text = "Ajouter"
        '
        'BRbmt
        '
        Me.BRbmt.Location = New System.Drawing.Point(224, 419)
        Me.BRbmt.Name = "BRbmt"
        Me.BRbmt.Size = New System.Drawing.Size(97, 20)
        Me.BRbmt.TabIndex = 1
        Me.BRbmt.Text = "Rbmt"
        '
        'BSuivi
        '
        Me.BSuivi.Location = New System.Drawing.Point(432, 419)
        Me.BSuivi.Name = "BSuivi"
        Me.BSuivi.Size = New System.Drawing.Size(97, 20)
        Me.BSuivi.TabIndex = 2
        Me.BSuivi.Text = "Suivi"
        '
        'annule
        '
        Me.annule.Location = New System.Drawing.Point(8, 443)
        Me.annule.Name = "annule"
        Me.annule.Size = New System.Drawing.Size(121, 28)
        Me.annule.TabIndex = 4
        Me.annule.Text = "Annuler"
        '
        'BFacture
        '
        Me.BFacture.Location = New System.Drawing.Point(508, 443)
        Me.BFacture.Name = "BFacture"
        Me.BFacture.Size = New System.Drawing.Size(121, 28)
        Me.BFacture.TabIndex = 8
        Me.BFacture.Text = "Facture"
        '
        'retour
        '
        Me.retour.Location = New System.Drawing.Point(634, 444)
        Me.retour.Name = "retour"
        Me.retour.Size = New System.Drawing.Size(121, 28)
        Me.retour.TabIndex = 9
        Me.retour.Text = "Retour"
        '
        'enregistre
        '
        Me.enregistre.Location = New System.Drawing.Point(258, 443)
        Me.enregistre.Name = "enregistre"
        Me.enregistre.Size = New System.Drawing.Size(121, 28)
        Me.enregistre.TabIndex = 6
        Me.enregistre.Text = "Enregistrer"
        '
        'BEffaceSeance
        '
        Me.BEffaceSeance.Location = New System.Drawing.Point(640, 419)
        Me.BEffaceSeance.Name = "BEffaceSeance"
        Me.BEffaceSeance.Size = New System.Drawing.Size(97, 20)
        Me.BEffaceSeance.TabIndex = 13
        Me.BEffaceSeance.Text = "Effacer"
        '
        'Onglet
        '
        Me.Onglet.Controls.Add(Me._Onglet_TabPage0)
        Me.Onglet.Controls.Add(Me._Onglet_TabPage1)
        Me.Onglet.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.Onglet.ItemSize = New System.Drawing.Size(42, 18)
        Me.Onglet.Location = New System.Drawing.Point(8, 168)
        Me.Onglet.Name = "Onglet"
        Me.Onglet.SelectedIndex = 0
        Me.Onglet.Size = New System.Drawing.Size(747, 249)
        Me.Onglet.TabIndex = 29
        '
        '_Onglet_TabPage0
        '
        Me._Onglet_TabPage0.Controls.Add(Me.FrPlannif)
        Me._Onglet_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._Onglet_TabPage0.Name = "_Onglet_TabPage0"
        Me._Onglet_TabPage0.Size = New System.Drawing.Size(739, 223)
        Me._Onglet_TabPage0.TabIndex = 0
        Me._Onglet_TabPage0.Text = "Création et planification des séances"
        '
        'FrPlannif
        '
        Me.FrPlannif.BackColor = System.Drawing.SystemColors.Control
        Me.FrPlannif.Controls.Add(Me.CheckComp)
        Me.FrPlannif.Controls.Add(Me.lPreview)
        Me.FrPlannif.Controls.Add(Me.Frame1)
        Me.FrPlannif.Controls.Add(Me.FrDate)
        Me.FrPlannif.Controls.Add(Me.BAjoutSeance)
        Me.FrPlannif.Controls.Add(Me.BModifSeance)
        Me.FrPlannif.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrPlannif.Location = New System.Drawing.Point(8, 24)
        Me.FrPlannif.Name = "FrPlannif"
        Me.FrPlannif.Padding = New System.Windows.Forms.Padding(0)
        Me.FrPlannif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrPlannif.Size = New System.Drawing.Size(729, 217)
        Me.FrPlannif.TabIndex = 32
        Me.FrPlannif.TabStop = False
        '
        'CheckComp
        '
        Me.CheckComp.BackColor = System.Drawing.SystemColors.Control
        Me.CheckComp.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckComp.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckComp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckComp.Location = New System.Drawing.Point(368, 192)
        Me.CheckComp.Name = "CheckComp"
        Me.CheckComp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckComp.Size = New System.Drawing.Size(169, 13)
        Me.CheckComp.TabIndex = 81
        Me.CheckComp.Text = "Complément automatique"
        Me.CheckComp.UseVisualStyleBackColor = False
        '
        'lPreview
        '
        Me.lPreview.BackColor = System.Drawing.SystemColors.Window
        Me.lPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.lPreview.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lPreview.Location = New System.Drawing.Point(608, 32)
        Me.lPreview.Name = "lPreview"
        Me.lPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lPreview.Size = New System.Drawing.Size(113, 160)
        Me.lPreview.TabIndex = 45
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.CheckImpH)
        Me.Frame1.Controls.Add(Me.CheckPlageH)
        Me.Frame1.Controls.Add(Me.cAvant)
        Me.Frame1.Controls.Add(Me.cDuree)
        Me.Frame1.Controls.Add(Me.HoraireImp)
        Me.Frame1.Controls.Add(Me.PlageH)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Frame1.Location = New System.Drawing.Point(368, 24)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(240, 97)
        Me.Frame1.TabIndex = 36
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "Heure"
        '
        'CheckImpH
        '
        Me.CheckImpH.BackColor = System.Drawing.SystemColors.Control
        Me.CheckImpH.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckImpH.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckImpH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckImpH.Location = New System.Drawing.Point(24, 24)
        Me.CheckImpH.Name = "CheckImpH"
        Me.CheckImpH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckImpH.Size = New System.Drawing.Size(81, 13)
        Me.CheckImpH.TabIndex = 40
        Me.CheckImpH.Text = "Impérative"
        Me.CheckImpH.UseVisualStyleBackColor = False
        '
        'CheckPlageH
        '
        Me.CheckPlageH.BackColor = System.Drawing.SystemColors.Control
        Me.CheckPlageH.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.CheckPlageH.Cursor = System.Windows.Forms.Cursors.Default
        Me.CheckPlageH.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CheckPlageH.Location = New System.Drawing.Point(8, 48)
        Me.CheckPlageH.Name = "CheckPlageH"
        Me.CheckPlageH.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.CheckPlageH.Size = New System.Drawing.Size(97, 13)
        Me.CheckPlageH.TabIndex = 39
        Me.CheckPlageH.Text = "Plage horaire"
        Me.CheckPlageH.UseVisualStyleBackColor = False
        '
        'cAvant
        '
        Me.cAvant.BackColor = System.Drawing.SystemColors.Window
        Me.cAvant.Cursor = System.Windows.Forms.Cursors.Default
        Me.cAvant.Enabled = False
        Me.cAvant.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cAvant.Items.AddRange(New Object() {"Avant", "Après"})
        Me.cAvant.Location = New System.Drawing.Point(120, 45)
        Me.cAvant.Name = "cAvant"
        Me.cAvant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cAvant.Size = New System.Drawing.Size(57, 21)
        Me.cAvant.TabIndex = 38
        '
        'cDuree
        '
        Me.cDuree.BackColor = System.Drawing.SystemColors.Window
        Me.cDuree.Cursor = System.Windows.Forms.Cursors.Default
        Me.cDuree.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cDuree.Items.AddRange(New Object() {"15", "30"})
        Me.cDuree.Location = New System.Drawing.Point(120, 68)
        Me.cDuree.Name = "cDuree"
        Me.cDuree.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cDuree.Size = New System.Drawing.Size(57, 21)
        Me.cDuree.TabIndex = 37
        '
        'HoraireImp
        '
        Me.HoraireImp.Checked = False
        Me.HoraireImp.Location = New System.Drawing.Point(120, 24)
        Me.HoraireImp.Name = "HoraireImp"
        Me.HoraireImp.Size = New System.Drawing.Size(57, 20)
        Me.HoraireImp.TabIndex = 41
        '
        'PlageH
        '
        Me.PlageH.Checked = False
        Me.PlageH.Location = New System.Drawing.Point(178, 48)
        Me.PlageH.Name = "PlageH"
        Me.PlageH.Size = New System.Drawing.Size(57, 20)
        Me.PlageH.TabIndex = 42
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(72, 72)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(41, 17)
        Me.Label2.TabIndex = 44
        Me.Label2.Text = "Durée"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(178, 72)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(49, 17)
        Me.Label4.TabIndex = 43
        Me.Label4.Text = "minutes"
        '
        'FrDate
        '
        Me.FrDate.BackColor = System.Drawing.SystemColors.Control
        Me.FrDate.Controls.Add(Me.DateFixe)
        Me.FrDate.Controls.Add(Me.FrJours)
        Me.FrDate.Controls.Add(Me._Filtre_2)
        Me.FrDate.Controls.Add(Me._Filtre_1)
        Me.FrDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.FrDate.Location = New System.Drawing.Point(8, 8)
        Me.FrDate.Name = "FrDate"
        Me.FrDate.Padding = New System.Windows.Forms.Padding(0)
        Me.FrDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrDate.Size = New System.Drawing.Size(353, 201)
        Me.FrDate.TabIndex = 33
        Me.FrDate.TabStop = False
        Me.FrDate.Text = "Fréquence"
        '
        'DateFixe
        '
        Me.DateFixe.Location = New System.Drawing.Point(72, 40)
        Me.DateFixe.Name = "DateFixe"
        Me.DateFixe.OcxState = CType(resources.GetObject("DateFixe.OcxState"), System.Windows.Forms.AxHost.State)
        Me.DateFixe.Size = New System.Drawing.Size(179, 158)
        Me.DateFixe.TabIndex = 72
        '
        'FrJours
        '
        Me.FrJours.BackColor = System.Drawing.SystemColors.Control
        Me.FrJours.Controls.Add(Me._Jour_1)
        Me.FrJours.Controls.Add(Me._Jour_2)
        Me.FrJours.Controls.Add(Me._Jour_3)
        Me.FrJours.Controls.Add(Me._Jour_4)
        Me.FrJours.Controls.Add(Me._Jour_5)
        Me.FrJours.Controls.Add(Me._Jour_6)
        Me.FrJours.Controls.Add(Me._Jour_7)
        Me.FrJours.Controls.Add(Me._Jour_0)
        Me.FrJours.Controls.Add(Me.Ferie)
        Me.FrJours.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrJours.Location = New System.Drawing.Point(8, 72)
        Me.FrJours.Name = "FrJours"
        Me.FrJours.Padding = New System.Windows.Forms.Padding(0)
        Me.FrJours.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrJours.Size = New System.Drawing.Size(337, 89)
        Me.FrJours.TabIndex = 62
        Me.FrJours.TabStop = False
        '
        '_Jour_1
        '
        Me._Jour_1.Location = New System.Drawing.Point(48, 16)
        Me._Jour_1.Name = "_Jour_1"
        Me._Jour_1.Size = New System.Drawing.Size(49, 17)
        Me._Jour_1.TabIndex = 63
        '
        '_Jour_2
        '
        Me._Jour_2.Location = New System.Drawing.Point(104, 16)
        Me._Jour_2.Name = "_Jour_2"
        Me._Jour_2.Size = New System.Drawing.Size(49, 17)
        Me._Jour_2.TabIndex = 64
        '
        '_Jour_3
        '
        Me._Jour_3.Location = New System.Drawing.Point(168, 16)
        Me._Jour_3.Name = "_Jour_3"
        Me._Jour_3.Size = New System.Drawing.Size(65, 17)
        Me._Jour_3.TabIndex = 65
        '
        '_Jour_4
        '
        Me._Jour_4.Location = New System.Drawing.Point(48, 40)
        Me._Jour_4.Name = "_Jour_4"
        Me._Jour_4.Size = New System.Drawing.Size(49, 17)
        Me._Jour_4.TabIndex = 66
        '
        '_Jour_5
        '
        Me._Jour_5.Location = New System.Drawing.Point(104, 40)
        Me._Jour_5.Name = "_Jour_5"
        Me._Jour_5.Size = New System.Drawing.Size(65, 17)
        Me._Jour_5.TabIndex = 67
        '
        '_Jour_6
        '
        Me._Jour_6.Location = New System.Drawing.Point(168, 40)
        Me._Jour_6.Name = "_Jour_6"
        Me._Jour_6.Size = New System.Drawing.Size(57, 17)
        Me._Jour_6.TabIndex = 68
        '
        '_Jour_7
        '
        Me._Jour_7.Location = New System.Drawing.Point(240, 16)
        Me._Jour_7.Name = "_Jour_7"
        Me._Jour_7.Size = New System.Drawing.Size(65, 17)
        Me._Jour_7.TabIndex = 69
        '
        '_Jour_0
        '
        Me._Jour_0.Location = New System.Drawing.Point(48, 64)
        Me._Jour_0.Name = "_Jour_0"
        Me._Jour_0.Size = New System.Drawing.Size(81, 17)
        Me._Jour_0.TabIndex = 70
        '
        'Ferie
        '
        Me.Ferie.Location = New System.Drawing.Point(168, 64)
        Me.Ferie.Name = "Ferie"
        Me.Ferie.Size = New System.Drawing.Size(121, 17)
        Me.Ferie.TabIndex = 71
        '
        '_Filtre_2
        '
        Me._Filtre_2.BackColor = System.Drawing.SystemColors.Control
        Me._Filtre_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Filtre_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Filtre.SetIndex(Me._Filtre_2, CType(2, Short))
        Me._Filtre_2.Location = New System.Drawing.Point(184, 20)
        Me._Filtre_2.Name = "_Filtre_2"
        Me._Filtre_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Filtre_2.Size = New System.Drawing.Size(137, 17)
        Me._Filtre_2.TabIndex = 35
        Me._Filtre_2.TabStop = True
        Me._Filtre_2.Text = "Par jour de semaine"
        Me._Filtre_2.UseVisualStyleBackColor = False
        '
        '_Filtre_1
        '
        Me._Filtre_1.BackColor = System.Drawing.SystemColors.Control
        Me._Filtre_1.Checked = True
        Me._Filtre_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Filtre_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Filtre.SetIndex(Me._Filtre_1, CType(1, Short))
        Me._Filtre_1.Location = New System.Drawing.Point(40, 20)
        Me._Filtre_1.Name = "_Filtre_1"
        Me._Filtre_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Filtre_1.Size = New System.Drawing.Size(97, 17)
        Me._Filtre_1.TabIndex = 34
        Me._Filtre_1.TabStop = True
        Me._Filtre_1.Text = "Par date fixe"
        Me._Filtre_1.UseVisualStyleBackColor = False
        '
        'BAjoutSeance
        '
        Me.BAjoutSeance.Location = New System.Drawing.Point(368, 128)
        Me.BAjoutSeance.Name = "BAjoutSeance"
        Me.BAjoutSeance.Size = New System.Drawing.Size(239, 28)
        Me.BAjoutSeance.TabIndex = 46
        Me.BAjoutSeance.Text = "Ajout"
        '
        'BModifSeance
        '
        Me.BModifSeance.Location = New System.Drawing.Point(368, 160)
        Me.BModifSeance.Name = "BModifSeance"
        Me.BModifSeance.Size = New System.Drawing.Size(239, 28)
        Me.BModifSeance.TabIndex = 52
        Me.BModifSeance.Text = "Modif"
        '
        '_Onglet_TabPage1
        '
        Me._Onglet_TabPage1.Controls.Add(Me.FrListSeance)
        Me._Onglet_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._Onglet_TabPage1.Name = "_Onglet_TabPage1"
        Me._Onglet_TabPage1.Size = New System.Drawing.Size(739, 223)
        Me._Onglet_TabPage1.TabIndex = 1
        Me._Onglet_TabPage1.Text = "Liste des séances"
        '
        'FrListSeance
        '
        Me.FrListSeance.BackColor = System.Drawing.SystemColors.Control
        Me.FrListSeance.Controls.Add(Me.tNbTLA)
        Me.FrListSeance.Controls.Add(Me.cExecutant)
        Me.FrListSeance.Controls.Add(Me.tNbPlanif)
        Me.FrListSeance.Controls.Add(Me.tNbPointe)
        Me.FrListSeance.Controls.Add(Me.lSeances)
        Me.FrListSeance.Controls.Add(Me.CheckMaskSeance)
        Me.FrListSeance.Controls.Add(Me.Label12)
        Me.FrListSeance.Controls.Add(Me.Label11)
        Me.FrListSeance.Controls.Add(Me.Label10)
        Me.FrListSeance.Controls.Add(Me.Label1)
        Me.FrListSeance.Controls.Add(Me.LabSPlanif)
        Me.FrListSeance.Controls.Add(Me.LabSEff)
        Me.FrListSeance.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FrListSeance.Location = New System.Drawing.Point(8, 24)
        Me.FrListSeance.Name = "FrListSeance"
        Me.FrListSeance.Padding = New System.Windows.Forms.Padding(0)
        Me.FrListSeance.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrListSeance.Size = New System.Drawing.Size(729, 217)
        Me.FrListSeance.TabIndex = 30
        Me.FrListSeance.TabStop = False
        '
        'tNbTLA
        '
        Me.tNbTLA.AcceptsReturn = True
        Me.tNbTLA.BackColor = System.Drawing.Color.White
        Me.tNbTLA.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tNbTLA.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tNbTLA.Location = New System.Drawing.Point(288, 195)
        Me.tNbTLA.MaxLength = 10
        Me.tNbTLA.Name = "tNbTLA"
        Me.tNbTLA.ReadOnly = True
        Me.tNbTLA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tNbTLA.Size = New System.Drawing.Size(25, 20)
        Me.tNbTLA.TabIndex = 73
        '
        'cExecutant
        '
        Me.cExecutant.BackColor = System.Drawing.SystemColors.Window
        Me.cExecutant.Cursor = System.Windows.Forms.Cursors.Default
        Me.cExecutant.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cExecutant.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cExecutant.Location = New System.Drawing.Point(640, 192)
        Me.cExecutant.Name = "cExecutant"
        Me.cExecutant.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cExecutant.Size = New System.Drawing.Size(81, 21)
        Me.cExecutant.TabIndex = 59
        '
        'tNbPlanif
        '
        Me.tNbPlanif.AcceptsReturn = True
        Me.tNbPlanif.BackColor = System.Drawing.Color.White
        Me.tNbPlanif.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tNbPlanif.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tNbPlanif.Location = New System.Drawing.Point(192, 195)
        Me.tNbPlanif.MaxLength = 10
        Me.tNbPlanif.Name = "tNbPlanif"
        Me.tNbPlanif.ReadOnly = True
        Me.tNbPlanif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tNbPlanif.Size = New System.Drawing.Size(27, 20)
        Me.tNbPlanif.TabIndex = 54
        '
        'tNbPointe
        '
        Me.tNbPointe.AcceptsReturn = True
        Me.tNbPointe.BackColor = System.Drawing.Color.White
        Me.tNbPointe.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.tNbPointe.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.tNbPointe.Location = New System.Drawing.Point(66, 195)
        Me.tNbPointe.MaxLength = 10
        Me.tNbPointe.Name = "tNbPointe"
        Me.tNbPointe.ReadOnly = True
        Me.tNbPointe.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.tNbPointe.Size = New System.Drawing.Size(27, 20)
        Me.tNbPointe.TabIndex = 53
        '
        'lSeances
        '
        Me.lSeances.Location = New System.Drawing.Point(8, 16)
        Me.lSeances.Name = "lSeances"
        Me.lSeances.OcxState = CType(resources.GetObject("lSeances.OcxState"), System.Windows.Forms.AxHost.State)
        Me.lSeances.Size = New System.Drawing.Size(715, 177)
        Me.lSeances.TabIndex = 31
        '
        'CheckMaskSeance
        '
        Me.CheckMaskSeance.Location = New System.Drawing.Point(400, 196)
        Me.CheckMaskSeance.Name = "CheckMaskSeance"
        Me.CheckMaskSeance.Size = New System.Drawing.Size(161, 17)
        Me.CheckMaskSeance.TabIndex = 80
        Me.CheckMaskSeance.Text = "Masquer"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(8, 197)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(65, 17)
        Me.Label12.TabIndex = 79
        Me.Label12.Text = "Séances :"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(320, 197)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(73, 17)
        Me.Label11.TabIndex = 74
        Me.Label11.Text = "dans le TLA"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(568, 197)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(65, 17)
        Me.Label10.TabIndex = 60
        Me.Label10.Text = "Executant"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(168, 197)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(17, 17)
        Me.Label1.TabIndex = 57
        Me.Label1.Text = "sur"
        '
        'LabSPlanif
        '
        Me.LabSPlanif.BackColor = System.Drawing.SystemColors.Control
        Me.LabSPlanif.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabSPlanif.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabSPlanif.Location = New System.Drawing.Point(224, 197)
        Me.LabSPlanif.Name = "LabSPlanif"
        Me.LabSPlanif.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabSPlanif.Size = New System.Drawing.Size(65, 17)
        Me.LabSPlanif.TabIndex = 56
        Me.LabSPlanif.Text = sLibelleSeancePlanifiee
        '
        'LabSEff
        '
        Me.LabSEff.BackColor = System.Drawing.SystemColors.Control
        Me.LabSEff.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabSEff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabSEff.Location = New System.Drawing.Point(96, 197)
        Me.LabSEff.Name = "LabSEff"
        Me.LabSEff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabSEff.Size = New System.Drawing.Size(73, 17)
        Me.LabSEff.TabIndex = 55
        Me.LabSEff.Text = sLibelleSeanceEffectuee
        '
        'lmessage
        '
        Me.lmessage.Controls.Add(Me.TMessage)
        Me.lmessage.Controls.Add(Me.Image1)
        Me.lmessage.Location = New System.Drawing.Point(96, 74)
        Me.lmessage.Name = "lmessage"
        Me.lmessage.Size = New System.Drawing.Size(563, 71)
        Me.lmessage.TabIndex = 11
        Me.lmessage.Visible = False
        '
        'TMessage
        '
        Me.TMessage.AcceptsReturn = True
        Me.TMessage.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.TMessage.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.TMessage.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.TMessage.ForeColor = System.Drawing.SystemColors.WindowText
        Me.TMessage.Location = New System.Drawing.Point(67, 26)
        Me.TMessage.MaxLength = 0
        Me.TMessage.Name = "TMessage"
        Me.TMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TMessage.Size = New System.Drawing.Size(486, 13)
        Me.TMessage.TabIndex = 12
        Me.TMessage.Text = "Text1"
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(24, 16)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(32, 32)
        Me.Image1.TabIndex = 13
        Me.Image1.TabStop = False
        '
        'BNomen
        '
        Me.BNomen.Location = New System.Drawing.Point(16, 419)
        Me.BNomen.Name = "BNomen"
        Me.BNomen.Size = New System.Drawing.Size(97, 20)
        Me.BNomen.TabIndex = 47
        Me.BNomen.Text = "Nomen"
        '
        'BPointe
        '
        Me.BPointe.Location = New System.Drawing.Point(536, 419)
        Me.BPointe.Name = "BPointe"
        Me.BPointe.Size = New System.Drawing.Size(97, 20)
        Me.BPointe.TabIndex = 58
        Me.BPointe.Text = "Pointe"
        '
        'BCompActe
        '
        Me.BCompActe.Location = New System.Drawing.Point(328, 419)
        Me.BCompActe.Name = "BCompActe"
        Me.BCompActe.Size = New System.Drawing.Size(97, 20)
        Me.BCompActe.TabIndex = 75
        Me.BCompActe.Text = "Compacte"
        '
        'BCloture
        '
        Me.BCloture.Location = New System.Drawing.Point(616, 33)
        Me.BCloture.Name = "BCloture"
        Me.BCloture.Size = New System.Drawing.Size(129, 15)
        Me.BCloture.TabIndex = 77
        Me.BCloture.Text = "Cloture"
        '
        'CheckAfficheCloture
        '
        Me.CheckAfficheCloture.Location = New System.Drawing.Point(464, 32)
        Me.CheckAfficheCloture.Name = "CheckAfficheCloture"
        Me.CheckAfficheCloture.Size = New System.Drawing.Size(145, 17)
        Me.CheckAfficheCloture.TabIndex = 78
        Me.CheckAfficheCloture.Text = "CheckAfficheCloture"
        '
        'LabInfo
        '
        Me.LabInfo.BackColor = System.Drawing.SystemColors.Control
        Me.LabInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabInfo.ForeColor = System.Drawing.Color.Red
        Me.LabInfo.Location = New System.Drawing.Point(136, 33)
        Me.LabInfo.Name = "LabInfo"
        Me.LabInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabInfo.Size = New System.Drawing.Size(329, 15)
        Me.LabInfo.TabIndex = 61
        Me.LabInfo.Text = "Infos obligatoires"
        Me.LabInfo.Visible = False
        '
        'frmSeance
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(793, 492)
        Me.ControlBox = False
        Me.Controls.Add(Me.tout)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(-1, 82)
        Me.Name = "frmSeance"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.WindowsDefaultBounds
        Me.Text = "Série & Séances"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tout.ResumeLayout(False)
        Me.FrPrescription.ResumeLayout(False)
        Me.FrPrescription.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Onglet.ResumeLayout(False)
        Me._Onglet_TabPage0.ResumeLayout(False)
        Me.FrPlannif.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.FrDate.ResumeLayout(False)
        CType(Me.DateFixe, System.ComponentModel.ISupportInitialize).EndInit()
        Me.FrJours.ResumeLayout(False)
        Me._Onglet_TabPage1.ResumeLayout(False)
        Me.FrListSeance.ResumeLayout(False)
        Me.FrListSeance.PerformLayout()
        CType(Me.lSeances, System.ComponentModel.ISupportInitialize).EndInit()
        Me.lmessage.ResumeLayout(False)
        Me.lmessage.PerformLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Filtre, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
