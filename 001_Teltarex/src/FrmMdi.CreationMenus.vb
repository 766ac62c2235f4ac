' Sets up the main MDI window of the application and keeps its menus, status labels and child
' forms in step with shared state held in BasCommun and BasSysteme. creation_menus fills the
' defoutil and nommdi tables for three menu sets and enables or disables menu items by product
' version. MajStatut refreshes the practitioner, date and time labels. The Load handler creates
' the timer that the Resize handler later starts or stops, and it registers retour_qr_code as the
' QR reader's callback, which routes each read to the relevant child form. The menu click handlers
' either forward late-bound calls to the active child or adjust which items are enabled just
' before the menu opens.
Option Compare Text
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic
Imports System.Threading
Imports System
Imports Teleservices
Imports TeleService_Projet_ALADIN
Imports Teleservices.FseStructure
Imports Teleservices.FseBibliothequeFonction
Imports System.Windows.Forms

Partial Friend Class FrmMdi
    Inherits System.Windows.Forms.Form

#Region "Code généré par le Concepteur Windows Form "
    ''' <summary>
    ''' Declared WithEvents so that Handles clauses can bind to them; creation_menus switches many
    ''' of these items off depending on BasCommun.VersionTeltarex.
    ''' </summary>
    Public WithEvents menu_option As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_administratif_profession As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_administratif_impayé As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_administratif_CopieFiche As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_medical_antecedent As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_medical_interdit As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_medical_pathologie As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_medical_allergie As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_medical_physiologie As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_medical_blocnote As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_medical_resume As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_medical_maquette As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_medical_terrain As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_prescription_ordo As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_prescription_bio As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_prescription_image As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_prescription_para As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents Menu_prescription_site As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_document_courrier As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_document_bio As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_document_image As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_document_documentaire As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_outil_creation As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_outil_texte As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_outil_pensebete As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents menu_outil_glossaire As System.Windows.Forms.ToolStripMenuItem
#End Region

    ''' <summary>
    ''' Fills set i of the shared tables for i = 0, 1 and 2, each with 16 entries (0 to 15). Column
    ''' 0 holds the label with &amp; access-key markers. Column 1 holds the longer text, which in
    ''' sets 1 and 2 carries a key hint. Column 2 holds a digit string. An entry left empty, such as
    ''' entry 13 of set 0 or entry 9 of set 2, is empty in all three columns.
    ''' </summary>
    Sub creation_menus()

        Dim i As Short

        i = 0
        nommdi(i) = "Logiciel TELTAREX"
        defoutil(i, 0, 0) = "En têtes + Mots de passe"
        defoutil(i, 1, 0) = "Paramétrage"
        defoutil(i, 2, 0) = "Réparation des bases"
        defoutil(i, 3, 0) = "&Internet"
        defoutil(i, 4, 0) = "Création des variables"
        defoutil(i, 5, 0) = "Création des protocoles"
        defoutil(i, 6, 0) = "Création des courriers"
        defoutil(i, 7, 0) = "Base de médicaments"
        defoutil(i, 8, 0) = "&Traitement de texte"
        defoutil(i, 9, 0) = "Statistiques"
        defoutil(i, 10, 0) = "Sesam Vitale"
        defoutil(i, 11, 0) = "Recherche Multi-Critères"
        defoutil(i, 12, 0) = "&Retour"
        defoutil(i, 13, 0) = ""
        defoutil(i, 14, 0) = "Abrégé-&glossaires"
        defoutil(i, 15, 0) = "&Aide"

        defoutil(i, 0, 1) = "En têtes + Mots de passe"
        defoutil(i, 1, 1) = "Paramétrage"
        defoutil(i, 2, 1) = "Réparation des bases"
        defoutil(i, 3, 1) = "Internet"
        defoutil(i, 4, 1) = "Création des variables"
        defoutil(i, 5, 1) = "Création des protocoles"
        defoutil(i, 6, 1) = "Création des courriers"
        defoutil(i, 7, 1) = "Base de médicaments"
        defoutil(i, 8, 1) = "Traitement de texte"
        defoutil(i, 9, 1) = "Statistiques"
        defoutil(i, 10, 1) = "Sesam Vitale"
        defoutil(i, 11, 1) = "Recherche Multi-Critères"
        defoutil(i, 12, 1) = "Retour à l'écran d'orientation"
        defoutil(i, 13, 1) = ""
        defoutil(i, 14, 1) = "Abrégé-glossaires"
        defoutil(i, 15, 1) = "Aide"

        defoutil(i, 0, 2) = "1011110"
        defoutil(i, 1, 2) = "1011112"
        defoutil(i, 2, 2) = "1111111"
        defoutil(i, 3, 2) = "1001005"
        defoutil(i, 4, 2) = "1111004"
        defoutil(i, 5, 2) = "1101007"
        defoutil(i, 6, 2) = "1111003"
        defoutil(i, 7, 2) = "10110015"
        defoutil(i, 8, 2) = "11110012"
        defoutil(i, 9, 2) = "10010011"
        defoutil(i, 10, 2) = "1111118"
        defoutil(i, 11, 2) = "10010014"
        defoutil(i, 12, 2) = "11111113"
        defoutil(i, 13, 2) = ""
        defoutil(i, 14, 2) = "11110016"
        defoutil(i, 15, 2) = "11111110"

        i = 1
        nommdi(i) = "Consultation      "
        defoutil(i, 0, 0) = "&Etat civil"
        defoutil(i, 1, 0) = "&Antécédents"
        defoutil(i, 2, 0) = "&Préventions"
        defoutil(i, 3, 0) = "&Synthèse des consultations"
        defoutil(i, 4, 0) = "&Consultations"
        defoutil(i, 5, 0) = "&Protocoles"
        defoutil(i, 6, 0) = "&Prescriptions et Résultats"
        defoutil(i, 7, 0) = "&Courriers"
        defoutil(i, 8, 0) = "&Règlements"
        defoutil(i, 9, 0) = "&Internet"
        defoutil(i, 10, 0) = "&Agenda"
        defoutil(i, 11, 0) = "&Téléphone - Accès deuxième dossier"
        defoutil(i, 12, 0) = "&Fermeture du dossier"
        defoutil(i, 13, 0) = "Mémo"
        defoutil(i, 14, 0) = "Abrégé-glossaires"
        defoutil(i, 15, 0) = "&Aide"

        defoutil(i, 0, 1) = "Etat civil (Ctrl E)"
        ' In the auxiliary build, entries 1, 3 and 4 of set 1 get different column-1 texts, while
        ' their column-0 labels and digit strings stay the same.
        If BasCommun.FlgVersionAuxiliaire Then
            defoutil(i, 1, 1) = "Série et séances (Ctrl A)"
        Else
            defoutil(i, 1, 1) = "Antécédents (Ctrl A)"
        End If

        defoutil(i, 2, 1) = "Préventions (Ctrl T)"
        If BasCommun.FlgVersionAuxiliaire Then
            defoutil(i, 3, 1) = "Synthèse (Ctrl S)"
        Else
            defoutil(i, 3, 1) = "Synthèse des consultations (Ctrl S)"
        End If
        If BasCommun.FlgVersionAuxiliaire Then
            defoutil(i, 4, 1) = "Documentaires (Ctrl D)"
        Else
            defoutil(i, 4, 1) = "Consultations (Ctrl N)"
        End If

        defoutil(i, 5, 1) = "Protocoles (Ctrl P)"
        defoutil(i, 6, 1) = "Prescriptions et Résultats"
        defoutil(i, 7, 1) = "Courriers (Ctrl O)"
        defoutil(i, 8, 1) = "Règlements (Ctrl F)"
        defoutil(i, 9, 1) = "Internet"
        defoutil(i, 10, 1) = "Agenda (Ctrl G)"
        defoutil(i, 11, 1) = "Téléphone - Accès deuxième dossier (Ctrl Z) "
        defoutil(i, 12, 1) = "Fermeture du dossier (Ctrl Q)"
        defoutil(i, 13, 1) = "Mémo (F11)"
        defoutil(i, 14, 1) = "Abrégé-glossaires (F12)"
        defoutil(i, 15, 1) = "Aide (F1)"

        defoutil(i, 0, 2) = "1111110"
        defoutil(i, 1, 2) = "1011001"
        defoutil(i, 2, 2) = "1011006"
        defoutil(i, 3, 2) = "1011008"
        defoutil(i, 4, 2) = "1111112"
        defoutil(i, 5, 2) = "1001007"
        defoutil(i, 6, 2) = "1111004"
        defoutil(i, 7, 2) = "1111103"
        defoutil(i, 8, 2) = "1111115"
        defoutil(i, 9, 2) = "10010012"
        defoutil(i, 10, 2) = "1111119"
        defoutil(i, 11, 2) = "11010011"
        defoutil(i, 12, 2) = "11111113"
        defoutil(i, 13, 2) = "10110015"
        defoutil(i, 14, 2) = "11110016"
        defoutil(i, 15, 2) = "11111110"


        i = 2
        nommdi(i) = "Documents"
        defoutil(i, 0, 0) = "Prescription des médicaments"
        defoutil(i, 1, 0) = "Prescriptions de biologie"
        defoutil(i, 2, 0) = "Prescriptions d'imagerie"
        defoutil(i, 3, 0) = "Prescriptions paramédicales"
        defoutil(i, 4, 0) = "&Consultations"
        defoutil(i, 5, 0) = "Résultats de biologie"
        defoutil(i, 6, 0) = "Résultats d'imagerie"
        defoutil(i, 7, 0) = "&Documentaires"
        defoutil(i, 8, 0) = "&Règlements"
        defoutil(i, 9, 0) = ""
        defoutil(i, 10, 0) = "&Agenda"
        defoutil(i, 11, 0) = "&Téléphone"
        defoutil(i, 12, 0) = "&Retour"
        defoutil(i, 13, 0) = "Mémo"
        defoutil(i, 14, 0) = "Abrégé-glossaires"
        defoutil(i, 15, 0) = "&Aide"

        defoutil(i, 0, 1) = "Prescription des médicaments (Ctrl M)"
        defoutil(i, 1, 1) = "Prescriptions de biologie (Ctrl B)"
        defoutil(i, 2, 1) = "Prescriptions d'imagerie (Ctrl I)"
        defoutil(i, 3, 1) = "Prescriptions paramédicales (Ctrl K)"
        defoutil(i, 4, 1) = "Consultations (Ctrl N)"
        defoutil(i, 5, 1) = "Résultats de biologie (Ctrl L)"
        defoutil(i, 6, 1) = "Résultats d'imagerie (Ctrl R)"
        defoutil(i, 7, 1) = "Documentaires (Ctrl D)"
        defoutil(i, 8, 1) = "Règlements (Ctrl F)"
        defoutil(i, 9, 1) = ""
        defoutil(i, 10, 1) = "Agenda (Ctrl G)"
        defoutil(i, 11, 1) = "Téléphone (Ctrl Z)"
        defoutil(i, 12, 1) = "Retour menu principal (Ctrl Q)"
        defoutil(i, 13, 1) = "Mémo (F11)"
        defoutil(i, 14, 1) = "Abrégé-glossaires (F12)"
        defoutil(i, 15, 1) = "Aide (F1)"

        defoutil(i, 0, 2) = "1011000"
        defoutil(i, 1, 2) = "1011001"
        defoutil(i, 2, 2) = "1011002"
        defoutil(i, 3, 2) = "1011003"
        defoutil(i, 4, 2) = "1111114"
        defoutil(i, 5, 2) = "1111006"
        defoutil(i, 6, 2) = "1111007"
        defoutil(i, 7, 2) = "1001008"
        defoutil(i, 8, 2) = "1111115"
        defoutil(i, 9, 2) = ""
        defoutil(i, 10, 2) = "1111109"
        defoutil(i, 11, 2) = "11010011"
        defoutil(i, 12, 2) = "11111113"
        defoutil(i, 13, 2) = "10110015"
        defoutil(i, 14, 2) = "11110016"
        defoutil(i, 15, 2) = "11111110"


        ' Everything below only disables items and never re-enables any, so it relies on the items
        ' starting out enabled.
        menu_outil_boite.Visible = False

        ' Versions 2 and -1 skip the whole block and keep every item. Version 0 loses only
        ' maquette and documentaire plus the prescription/medical block. Version 1 loses maquette,
        ' documentaire, agenda, téléphone and texte. Any other value, for example 3, also loses
        ' the inner block at 256, which includes glossaire and the document items.
        If BasCommun.VersionTeltarex <> 2 And BasCommun.VersionTeltarex <> -1 Then

            menu_medical_maquette.Enabled = False
            menu_document_documentaire.Enabled = False

            If BasCommun.VersionTeltarex <> 0 Then menu_outil_agenda.Enabled = False
            If BasCommun.VersionTeltarex <> 0 Then menu_outil_telephone.Enabled = False
            If BasCommun.VersionTeltarex <> 0 Then menu_outil_texte.Enabled = False

            ' Nested inside the outer test, so this block runs for version 0 and for every version
            ' other than 1, 2 and -1.
            If BasCommun.VersionTeltarex <> 1 Then

                menu_prescription_bio.Enabled = False
                menu_prescription_para.Enabled = False
                menu_prescription_ordo.Enabled = False
                Menu_prescription_site.Enabled = False
                menu_prescription_image.Enabled = False
                menu_outil_pensebete.Enabled = False
                menu_medical_antecedent.Enabled = False
                menu_medical_pathologie.Enabled = False
                menu_medical_allergie.Enabled = False
                menu_medical_physiologie.Enabled = False
                menu_medical_terrain.Enabled = False
                menu_medical_interdit.Enabled = False
                menu_medical_resume.Enabled = False
                menu_medical_blocnote.Enabled = False
                menu_outil_creation.Enabled = False


                If BasCommun.VersionTeltarex <> 0 Then
                    menu_outil_glossaire.Enabled = False
                    menu_document_image.Enabled = False
                    menu_document_bio.Enabled = False
                    menu_document_courrier.Enabled = False
                    menu_outil_texte.Enabled = False
                    menu_outil_agenda.Enabled = False
                End If

            End If

        End If


        If BasCommun.Medecin.NumMedecin Mod 100 <> 0 Then menu_outil_creation.Enabled = False
        menu_outil_creation.Enabled = False

    End Sub

    ''' <summary>
    ''' Clears the check mark on the first seven items of the zoom submenu, then checks the item at
    ''' index NumSousMenuZoom - 1. For example, NumSousMenuZoom = 3 checks the third item, while 0
    ''' or a negative value leaves none checked. The submenu must have at least seven items, and
    ''' NumSousMenuZoom must not exceed its count, or the indexing throws.
    ''' </summary>
    Public Sub maj_menu_zoom()


        Dim i As Short

        i = 1
        Do While i <= 7
            CType(menu_fichier_zoom.DropDownItems(i - 1), ToolStripMenuItem).Checked = False
            i = i + 1
        Loop
        If NumSousMenuZoom > 0 Then CType(menu_fichier_zoom.DropDownItems(NumSousMenuZoom - 1), ToolStripMenuItem).Checked = True

    End Sub

    ''' <summary>
    ''' With On Error Resume Next, a failing step is skipped and the remaining labels are still
    ''' updated.
    ''' </summary>
    Sub MajStatut()
        Dim chaine As String
        On Error Resume Next

        chaine = BasCommun.Medecin.nom & " " & BasCommun.Medecin.prenom
        ' The situation number is appended only when flg_cps is set and the number is above 1. For
        ' example, situation 3 gives "Nom Prénom (3)", and situation 1 adds nothing.
        If BasCommun.Medecin.flg_cps Then
            If BasCommun.Medecin.NumSituation > 1 Then
                chaine = chaine & " (" & CStr(BasCommun.Medecin.NumSituation) & ")"
            End If
        End If
        ' Chr(34) is the double-quote character, so version 0 shows the name wrapped in quotes
        ' with a space on each side.
        If VersionTeltarex = 0 Then
            chaine = Chr(34) & " " & chaine & " " & Chr(34)
        End If

        TNomMedecin.Text = chaine

        With Tdate
            ' When the working date differs from the system date, both dates are shown, and each
            ' call swaps the colour between red and dark green. Repeated calls therefore make the
            ' label flash. When the dates match, the label shows the long date in black.
            If BasSysteme.sDateJour <> VB6.Format(BasSysteme.sDateSysteme, "dd/mm/yyyy") Then
                .Text = VB6.Format(BasSysteme.sDateJour, "dd/mm/yyyy") & " (" & VB6.Format(BasSysteme.sDateSysteme, "dd/mm/yyyy") & ")"
                If .ForeColor = System.Drawing.Color.Red Then
                    .ForeColor = System.Drawing.Color.DarkGreen
                Else
                    Tdate.ForeColor = System.Drawing.Color.Red
                End If
            Else
                Dim ChaineDate As String
                ChaineDate = VB6.Format(BasSysteme.sDateJour, "Dddd dd mmmm yyyy")
                ' Capitalises only the first character of the formatted long date and leaves the
                ' rest as the locale produced it.
                .Text = UCase(Strings.Left(ChaineDate, 1)) & Mid(ChaineDate, 2)
                .ForeColor = System.Drawing.Color.Black
            End If
        End With

        Theure.Text = Format(Now, "HH:mm")


    End Sub


    ''' <summary>
    ''' Runs the startup sequence: window sizing, menu visibility, state resets, toolbar wiring, the
    ''' MDI window list, and the QR reader. AjouteJournal marks its progress at several points.
    ''' </summary>
    Private Sub FrmMdi_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' The timer must exist before FrmMdi_Resize tests it. It is created stopped, and only the
        ' Resize handler starts it.
        time = New System.Windows.Forms.Timer
        time.Interval = 100
        time.Stop()
        ToolTipAPCV.AutoPopDelay = 1500
        Dim hauteurEcran As Integer
        Dim tailleMinimale As Size = New Size(1285, 550)
        Dim zoomMinimal As Double = Me.ClientSize.Height * 1.0 / tailleMinimale.Height
        ' Sizes the client area to the whole primary screen at the top-left corner before the
        ' maximize or test-size logic below adjusts the window.
        Me.ClientSize = New Size(Screen.PrimaryScreen.Bounds.Width, Screen.PrimaryScreen.Bounds.Height)
        Me.Location = New Point(0, 0)

        Call DebutFormLoad(Me, False)
        ' Published right after DebutFormLoad so that code reading frm_mdi_courante or
        ' FlgFrmMdiChargee finds this form.
        frm_mdi_courante = Me
        FlgFrmMdiChargee = True

        Cursor.Current = Cursors.WaitCursor

        ' Test mode turns the window into a normal 4:3 window at full screen height, centred
        ' horizontally. For example, a height of 768 px gives a width of about 1024 px and, on a
        ' 1920 px screen, a left edge of about 448 px, allowing for rounding in the twip
        ' conversions.
        If Parametres.Ecran.FlgForceQuartTiersPourTest Then
            hauteurEcran = CInt(ImprimanteUtil._PixelsToTwipsY(Me.Height))
            Me.WindowState = System.Windows.Forms.FormWindowState.Normal
            Me.Height = ImprimanteUtil._TwipsToPixelsY(hauteurEcran)
            Me.Width = ImprimanteUtil._TwipsToPixelsX(hauteurEcran * 4 / 3)
            Me.Top = 0
            Me.Left = ImprimanteUtil._TwipsToPixelsX((ImprimanteUtil._PixelsToTwipsX(Screen.PrimaryScreen.Bounds.Width) - ImprimanteUtil._PixelsToTwipsX(Me.Width)) / 2)
        Else
            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        End If
        AjouteJournal("FrmMdi_load milieu", True)
        ' Hides the top-level menus at startup, while the VSM and dashboard entries are forced
        ' visible.
        menu_fichier.Visible = False
        menu_edition.Visible = False
        menu_option.Visible = False
        menu_administratif.Visible = False
        menu_medical.Visible = False
        menu_prescription.Visible = False
        menu_document.Visible = False
        menu_outil.Visible = False
        menu_fenetre.Visible = False
        menu_document.Visible = False
        menu_export.Visible = False
        menu_stock.Visible = False
        ToolStripSeparatorVSM.Visible = True
        EnvoyerVoletDeSynthèseMédicaleVSMToolStripMenuItem.Visible = True
        TableauDeBordToolStripMenuItem.Visible = True
        AjouteJournal("FrmMdi_load milieu2", True)
        If flg_demo Then
            menu_aide_simu.Visible = True
        Else
            menu_aide_simu.Visible = False
        End If

        session = 1

        NumMenu = -1
        num_outil = -1
        NumFrmChildActive = -1

        ' Each toolbar item is cast to ToolStripButton, so the toolbar may contain only buttons; a
        ' separator or other item type would make the cast throw.
        For Each c As System.Windows.Forms.ToolStripButton In outils.Items
            AddHandler c.Click, AddressOf Me.outil_click
            AddHandler c.MouseMove, AddressOf Me.outil_MouseMove
            AddHandler c.MouseDown, AddressOf Me.outil_MouseDown
        Next

        Call DesactiveCroixFermee(Me)

        ' WinForms lists the open MDI children under menu_document from this point on.
        MainMenu1.MdiWindowListItem = menu_document


        Timer1.Enabled = True

        AjouteJournal("initMenuINS", True)
        initMenuDMT()
        ' The reader is created in automatic mode and synchronised with this form. Each read then
        ' calls back retour_qr_code, and cip starts empty.
        frmLectQrCode.frmQrCode = New frmLectQrCode
        frmLectQrCode.frmQrCode.type = frmLectQrCode.typeLecture.modeAuto
        frmLectQrCode.frmQrCode.locSync = Me
        frmLectQrCode.frmQrCode.EcouterLecteurQrCode(frmLectQrCode.frmQrCode.type)
        frmLectQrCode.frmQrCode.majIdPresc = AddressOf Me.retour_qr_code
        frmLectQrCode.frmQrCode.cip = ""

        AjouteJournal("FrmMdi_load fin", True)
    End Sub

    ''' <summary>
    ''' Dispatches a QR read by the name of the active MDI child and does nothing when there is no
    ''' child or the name matches none of the three. When the patient form is active, an open
    ''' frmiris anywhere in the application takes priority; otherwise the patient form calls
    ''' afficherAMC(True). The casts from ActiveMdiChild compile because Option Strict is Off and
    ''' rely on the name matching the form's type.
    ''' </summary>
    Sub retour_qr_code()
        Dim frm As frmfpatient
        If ActiveMdiChild Is Nothing Then
            Exit Sub
        End If
        If ActiveMdiChild.Name = "frmfpatient" Then
            For Each descendStructure As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                If descendStructure.Name = "frmiris" Then
                    Dim frmDeclenchee As frmiris = CType(descendStructure, frmiris)
                    frmDeclenchee.retour_qr_code()
                    Exit Sub
                End If
            Next
            frm = ActiveMdiChild
            frm.afficherAMC(True)
        ElseIf ActiveMdiChild.Name = "frmiris" Then
            Dim frm2 As frmiris
            frm2 = ActiveMdiChild
            frm2.retour_qr_code()
        ElseIf ActiveMdiChild.Name = "frmblocnote" Then
            Dim frm2 As frmblocnote
            frm2 = ActiveMdiChild
            frm2.retour_qr_code()
        End If
    End Sub

    Private Sub FrmMdi_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize

        ' When bpref(7) is set, every resize forces the window back to maximized and removes the
        ' title-bar buttons, so the user cannot restore or minimize it.
        If bpref(7) = True Then
            Me.WindowState = FormWindowState.Maximized
            Me.ControlBox = False
            Me.MinimizeBox = False
            Me.MaximizeBox = False
        Else

        End If

        ' The glossary and reminder windows receive -5 when the main window is minimized and -6
        ' otherwise, on every resize.
        If Me.WindowState = System.Windows.Forms.FormWindowState.Minimized Then
            frmglossaire.maj_glossaire(-5, 0)
            frmpensebete.maj_pensebete(-5)
        Else
            frmglossaire.maj_glossaire(-6, 0)
            frmpensebete.maj_pensebete(-6)
        End If
        If Me.WindowState = System.Windows.Forms.FormWindowState.Normal Then
            ' In the normal state, a negative position is pulled back to 1 so that the window's
            ' top-left corner stays on screen.
            If Me.Left < 0 Then Me.Left = 1
            If Me.Top < 0 Then Me.Top = 1
            If Me.ActiveMdiChild Is Nothing Then
            Else
                Me.ActiveMdiChild.Refresh()
            End If
        End If
        ' The timer runs only while the window is not minimized and childToShow is non-empty. The
        ' Nothing check covers a resize that occurs before the Load handler has created the timer.
        If time IsNot Nothing Then
            If Me.WindowState <> FormWindowState.Minimized And childToShow.Length > 0 Then
                time.Start()
            Else
                time.Stop()
            End If
        End If
    End Sub
    Public Sub menu_outil_administratif_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_administratif.Click

        On Error Resume Next

        ' Late-bound call on the active child, whose handler takes no argument or the click's
        ' two. With On Error Resume Next, a missing child or method does nothing.
        Dim frmActive As Object = ActiveMdiChild
        frmActive.administration_Click()
        If Err.Number <> 0 Then Err.Clear() : frmActive.administration_Click(Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' Recomputed each time the menu is clicked, so the copy entry reflects the current patient.
    ''' Copying is enabled only when the previous patient number is at least 2 and differs from the
    ''' current one. For example, previous 57 and current 12 enables it, while previous 1 disables
    ''' it.
    ''' </summary>
    Public Sub menu_administratif_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_administratif.Click

        If BasCommun.NumPatientPrecedent = BasCommun.patient.NumPatient Or BasCommun.NumPatientPrecedent < 2 Then
            menu_administratif_CopieFiche.Enabled = False
        Else
            menu_administratif_CopieFiche.Enabled = True
        End If
        ' Version 4 disables these two entries, and this handler never re-enables them.
        If BasCommun.VersionTeltarex = 4 Then
            menu_administratif_profession.Enabled = False
            menu_administratif_impayé.Enabled = False
        End If
    End Sub
    Public Sub menu_export_ag2035_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_export_ag2035.Click

        ' Late-bound call on the active child; if there is no child or it lacks export_ag2035, the
        ' error is ignored and the click does nothing.
        On Error Resume Next

        Dim frmActive As Object = ActiveMdiChild
        frmActive.export_ag2035()

    End Sub
    Public Sub menu_outil_agenda_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_outil_agenda.Click
        Call appel_frm_menu(210, False)
    End Sub
    Public Sub menu_aide_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles menu_aide.Click
    End Sub


End Class
