Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic
Imports System.Drawing
Imports System
Imports CTRLALTYSE.FichierNet
Imports Teleservices
Imports Teleservices.BasiconeService
Imports Teleservices.TeleservicesDataBase
Imports QRCoder
Imports CTRLTeltarexDotnet
Imports Teltarex.Teleservices.Structures_publiques_services
Imports Teltarex.Teleservices.InteropDMPuserControl.DonnéesDMP
Imports System.Threading
Imports System.Drawing.Printing
Imports Teltarex.Teleservices.BasiconeService
Imports Teltarex.Teleservices.Printer

<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmdocument
Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		' Field initializers run right after this call and before InitializeComponent. These
		' include the lists, the VB6 Printer and the boolean defaults, so they are already set
		' when the designer code runs.
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		FormPrete = True
		' Assigning MdiParent throws ArgumentException unless FrmMdi has IsMdiContainer set. This
		' assignment has to follow InitializeComponent so that the controls already exist when the
		' form becomes a child.
		Me.MDIParent = FrmMdi
		FrmMdi.Show
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' The component container is released only on an explicit Dispose. On the finalizer path
		' (Disposing False), managed objects are left alone.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' This always runs, whichever path is taken, so the base form releases its handle and
		' child controls.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents ascenseur As System.Windows.Forms.VScrollBar
	Public WithEvents feuille As System.Windows.Forms.PictureBox
	Public WithEvents t_aide As System.Windows.Forms.PictureBox
	Public WithEvents memo As System.Windows.Forms.TextBox
    Public WithEvents tnom As System.Windows.Forms.TextBox
    Public WithEvents ordo_anc As ColoredCombobox
	Friend WithEvents lblConsentement As System.Windows.Forms.Label
#End Region


	Public n_data As Integer
	Public classe As Short
	Public f_distri As String
	'UPGRADE_NOTE: La déclaration de type de clasthe0 a été modifiée de Integer en Short. Cliquez ici pour plus d'informations.
	Public clasthe0 As Short
	Public FlgListeComplete As Boolean
	Public FlgSubstitutionDci As Boolean
	Public FlgSubstitutionMol As Boolean
	Public FlgHomeopathie As Boolean
	Public NumClasseDoc As Short

    'Gere si on ouvre le formulaire de profil en saisie ou en lecture depuis la Gestion Document
    'ModeForm = 0 : mode Lecture
    'ModeForm = 1 : mode Saisie
    Public ModeForm As Short

    Const frm_efface As Boolean = True

	Dim NumFrmRetour As Short
	Dim mem_session As Short

    Dim Imprimante As Teleservices.ImprimanteUtil.TypeImprimante

	Public KEcran As Double 'Coef d'eclellage par rapp a 800x600
	Public KEcranHorizontal As Double 'Coef d'eclellage horizontal
	Const longcombo_classe As Short = 1000
	Const nb_med_ordo_max As Short = 30

	Const longueur_lnom As Short = 21

    Const Classe1Homeo As Short = 236

    Dim num_outil As Short
    Dim NomMenu As String
	Dim flg_une_page As Boolean

	Dim cpt_recherche As Short
	Dim date_ordo As Date


	'1 - Pointeurs sur table
	Dim ct0 As DAO.Recordset

	Dim ct1 As DAO.Recordset

	Dim Frequence As DAO.Recordset
	Dim Posologie As DAO.Recordset
	Dim unite As DAO.Recordset
	Dim Duree As DAO.Recordset
	Dim produit As DAO.Recordset
	Dim forme As DAO.Recordset
	Dim composition As DAO.Recordset
	Dim Abstract As DAO.Recordset
	Dim iamtxt As DAO.Recordset
	Dim iamint As DAO.Recordset
	Dim iamgra As DAO.Recordset
	Dim iamcla As DAO.Recordset
	Dim terint As DAO.Recordset
	Dim substance As DAO.Recordset
	Dim labo As DAO.Recordset
	Dim remb As DAO.Recordset
	Dim libelle As DAO.Recordset
	Dim rmo As DAO.Recordset
	Dim equivalence As DAO.Recordset
	Dim med As DAO.Recordset

	'2 - Definition des types
	Const id_pt_ald As Short = -1
	Const id_pt_modif As Short = -2
	Const id_pt_poubelle As Short = -3
	Const id_pt_deb_tedi As Short = -4 'Type de depart du tableau d'edition
	Const id_pt_fin_tedi As Short = -5 'Type de fin du tableau d'edition
    Const id_pt_titre As Short = -6 'Pointeur sur Titre de la liste

	''' <summary>
	''' The upper bound is 61, so there are 62 entries, indexes 0 to 61.
	''' </summary>
	Dim tdocu(61) As BasCommun.TypeDocument

    Dim itemDataOrdoAnc As New List(Of String)

    Dim listeBtModification As New List(Of PictureBox)
    Dim listeYbtModification As New List(Of Single)
    Dim boutonPaint As Boolean = False
	'Tableaux des donnees traitees pour l' Export
	Public Shared infoPrescription As Teleservices.ePrescriptionService.INFOPRESCRIPTION_SE_ARCONSEPRESCR
	''' <summary>
	''' Shared like infoPrescription, so all open instances of the form use the same array.
	''' </summary>
	Public Shared INFOMODIFICATION() As Teleservices.ePrescriptionService.INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF
	''' <summary>
	''' Shared like infoPrescription, so all open instances of the form use the same array.
	''' </summary>
	Public Shared INFOEXECUTION() As Teleservices.ePrescriptionService.INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC

	'Objet contenant tous les documents objets dynamiques du sous répertoire Edition
	Dim tedi(30) As BasCommun.TypeEditionDocument

	Dim nb_ald As Short
	Dim top_ald As Single
	Dim top_nald As Single
	Dim top_titre As Single
	Dim hauteur_titre As Single
	Dim nom_docu As String

	Dim num_med As Integer
	Dim num_med_class As Integer

	Dim nb_poso As Short
	Dim poso As String
	Dim a_unite_poso, a_quart_poso As String
	Dim renouv_poso As Short
	Dim Italic As Short
	Dim edimemy As Single
	Dim vct1 As Integer
	Dim flg_clasthe As Boolean
	Dim pt_tempo As Short

	'Pour CByzance
	Dim num_destinataire_patient As Short
	Dim tnom_en_cours As String
	Dim mem_mouse_general As System.Windows.Forms.Cursor
	'Mémorise le type de distribution choisi
	Dim tb_distri(10) As Short

	Dim pt_mouse_down As Short

	'Gère les messages utilisateurs
	Dim FlgTMessage As Boolean

	Dim flgmod1 As Short 'état du mode saisie 1 à repos à 2 à pret
	''' <summary>
	''' The possible states of flgmod1 are 0 idle, 1 entry, 2 ready and 8 modification. Compare
	''' against these constants rather than literals.
	''' </summary>
	Const id_flgmod1_repos As Short = 0
	Const id_flgmod1_saisie As Short = 1
	Const id_flgmod1_pret As Short = 2
	Const id_flgmod1_modif As Short = 8
	Dim mem_rmed As String
	''' <summary>
	''' The upper bound is 100, so there are 101 entries, indexes 0 to 100.
	''' </summary>
	Dim tb_rmo(100) As Short
	Dim mem_left As Short
	Dim mem_height As Short
	Dim mem_width As Short
	Dim Bloc As Boolean
	Dim FlgOrdoEnregistree As Boolean
	Dim duplicata As Boolean
	Dim hauteur_nald As Single
	Dim hauteur_ald As Single
	Dim hauteurBasPage As Single
	Dim hauteurSeparateurAld As Single
	Dim FlgImprime As Boolean

    ''' <summary>
    ''' One VB6-compatible Printer object is created per form instance when the form is constructed.
    ''' </summary>
    Dim printer As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer

    Dim feuille_titre As String = ""
    Dim feuille_libelleOrdo As String = ""
    Dim feuille_font As Font
    Dim feuille_y As Integer = 0


    ''' <summary>
    ''' This stays Nothing until a print run creates it. Check it before use.
    ''' </summary>
    Dim PrintDocumentGeneral As PrintDocument = Nothing
    ''' <summary>
    ''' Like PrintDocumentGeneral, this stays Nothing until a print run creates it.
    ''' </summary>
    Dim PrintDocumentDMP As PrintDocument = Nothing

    ''' <summary>
    ''' This starts True, so the first page drawn by a print run is treated as the beginning of the
    ''' document.
    ''' </summary>
    Dim debutImpression As Boolean = True
    Dim impressionPourDMP As Boolean = False
    Dim hauteur_totale_ald As Single
    Dim hauteur_totale_non_ald As Single
    Dim pt_ald As Short
    Dim pt_nald As Short
    Private graphicsList As New List(Of Bitmap)
    ''' <summary>
    ''' A Short index into graphicsList can only address the first 32767 bitmaps.
    ''' </summary>
    Private graphicsIndex As Short = 0
    ''' <summary>
    ''' Code running on this thread must go through Invoke to touch the form's controls, because
    ''' WinForms controls belong to the UI thread.
    ''' </summary>
    Public envoiDMPThread As Thread
    Dim printDocName As String  'Utiliser dans l impression du  Bandeau type DMP

    Public consentementConsultationEPrescriptionDocument As Boolean 'permet de savoir si le patient a autorisee le consentement a l'affichage ePrescription

    Private refreshListeModif_callback As BasicCallbackMethode


End Class
