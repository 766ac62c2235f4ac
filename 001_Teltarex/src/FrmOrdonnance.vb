' Declares the designer-generated half of a Windows Forms form class: the child controls it wires
' with WithEvents, plus form-level state such as editing-state codes, screen and page scale
' factors, mouse tracking, print documents, timers and a background thread field. No method is
' defined here, so every field starts at its language default (zero, False or Nothing), except
' ToolTip1, which is created with the form, and the constants, which are fixed at compile time.
Imports System
Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Threading
Imports System.Collections.Generic
Imports System.Data.SqlClient

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility

Imports QRCoder

Imports Teleservices.Ordonnance.Ordonnance


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Friend Class FrmOrdonnance
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    ''' <summary>
    ''' Created with the form instance, unlike the WithEvents controls below, which stay Nothing
    ''' until assigned; assigning one attaches its Handles-clause event handlers.
    ''' </summary>
    Public ToolTip1 As New System.Windows.Forms.ToolTip
    Friend WithEvents TCodeCouleur As System.Windows.Forms.RichTextBox
    Friend WithEvents SSCodeCouleur As System.Windows.Forms.GroupBox
    Friend WithEvents BListeAtc As System.Windows.Forms.Button
    Friend WithEvents TOrdoEnV8 As System.Windows.Forms.TextBox
    Friend WithEvents FOption As System.Windows.Forms.GroupBox
    Friend WithEvents _SSResultat_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _SSResultat_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _SSResultat_2 As System.Windows.Forms.RadioButton
    Friend WithEvents _SSResultat_3 As System.Windows.Forms.RadioButton
    Friend WithEvents FPrescription As System.Windows.Forms.GroupBox
    Friend WithEvents _SSTri_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _SSTri_1 As System.Windows.Forms.RadioButton
    Friend WithEvents FTri As System.Windows.Forms.GroupBox
    Friend WithEvents _SSRecherche_0 As System.Windows.Forms.RadioButton
    Friend WithEvents _SSRecherche_1 As System.Windows.Forms.RadioButton
    Friend WithEvents _SSRecherche_2 As System.Windows.Forms.RadioButton
    Friend WithEvents _SSRecherche_3 As System.Windows.Forms.RadioButton
    Friend WithEvents FRecherche As System.Windows.Forms.GroupBox
    Friend WithEvents t_aide As System.Windows.Forms.PictureBox
    Friend WithEvents protection As protectionbouton
    Friend WithEvents BOptimiser As System.Windows.Forms.Button
    Friend WithEvents PrintDlg As System.Windows.Forms.PrintDialog
    Friend WithEvents PrintDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents ComboMentionNS As System.Windows.Forms.ComboBox
    Friend WithEvents ComboMentionsSpeciales As AdvancedCombobox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Administration As System.Windows.Forms.Button
    Friend WithEvents lblConsentement As System.Windows.Forms.Label
    Friend WithEvents btDetails As System.Windows.Forms.Button
    Friend WithEvents ProgressMaj As ZenveLio.ProgressBarText
    Friend WithEvents btMsSante As System.Windows.Forms.Button
    Friend WithEvents btGenerique As System.Windows.Forms.Button
    Friend WithEvents btAutre As System.Windows.Forms.Button
    Friend WithEvents btFrequence As System.Windows.Forms.Button

    '----Variable pour déplacer la poso
    Dim touttop As Integer
    Dim toutleft As Integer
    Dim IdLeft As Integer
    Dim IdTop As Integer
    Dim IdInter As Integer
    '----

    Public FlgSubstitutionDci As Boolean
    Public FlgSubstitutionMol As Boolean '//substitution molécule

    Public NumEnCours As Integer
    Public ModeForm As Short '2 Si saisie ordo 0 Si prescription ayant changé 1 Si ajout 6: si autre medecin, 7: saisie ordo2
    Public NumClasseDoc As Short '0 ordo 1 IP 2 ordospe 3 certif 4-5 cr 6 guide patient
    ''' <summary>
    ''' A constant True, so any test on it is settled at compile time; changing it needs a rebuild,
    ''' not a setting.
    ''' </summary>
    Private Const frm_efface As Boolean = True 'si faux trame d'ecriture sinon on considere l'ecran comme un brouillon
    Private NumFrmRetour As Short
    Private mem_session As Short 'pour savoir sy  ou no  on arrete la recup du langage
    Private Imprimante As Teleservices.ImprimanteUtil.TypeImprimante

    Public KEcran As Double
    Public KEcranHorizontal As Double
    Public Kfeuille As Double

    Private PtMouseUp As Short
    Private PtMouseDown As Short
    Private MemMouseDown As Cursor
    Private YMouseDown As Single

    ''' <summary>
    ''' Compared against the IdEtatFeuille constants below, whose values are 0, 1, 2 and 8 rather
    ''' than a continuous run, so test for equality with a named constant instead of using range
    ''' checks.
    ''' </summary>
    Private EtatFeuille As Short
    Const IdEtatFeuilleRepos As Short = 0
    Const IdEtatFeuilleSaisieNomMedicament As Short = 1
    Const IdEtatFeuillePret As Short = 2
    Const IdEtatFeuilleModif As Short = 8

    'palliatif dbl click intempestif sur label
    Private MemLnomLeft As Short
    Private MemLnomHeight As Short
    Private MemLnomWidth As Short

    ''' <summary>
    ''' Dynamic Short array that stays Nothing until ReDim sizes it; indexing it before then throws
    ''' a NullReferenceException.
    ''' </summary>
    Private TbRmo() As Short

    ''' <summary>
    ''' Typed Object rather than Boolean, so it starts as Nothing instead of False, and any
    ''' conversion of it happens at run time.
    ''' </summary>
    Private FlgTransfertPosologieMemoireEcran As Object

    Public FlgListeComplete As Boolean

    ''' <summary>
    ''' These four arrays hold controls as Object and stay Nothing until filled; calling control
    ''' members through them is late-bound, which needs Option Strict Off.
    ''' </summary>
    Private tcclasse() As Object 'combo array
    Private tssrecherche() As Object 'ss option array
    Private tssresultat() As Object
    Private tsstri() As Object 'ss controls

    ''' <summary>
    ''' VB6-compatible Printer object from the PowerPacks compatibility library; Nothing until one
    ''' is created.
    ''' </summary>
    Private Printer As Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer

    ''' <summary>
    ''' Boolean guards: code that sets one before changing text or buttons can check it in change
    ''' handlers and skip a repeated update.
    ''' </summary>
    Private bloqueChangeTextePosologie As Boolean
    Private bloqueMajBoutonsFrm As Boolean

    ' DMP
    Private PrintDocumentGeneral As PrintDocument
    ''' <summary>
    ''' Unlike PrintDoc, these two fields are not WithEvents, so handlers for their print events
    ''' have to be attached with AddHandler.
    ''' </summary>
    Private PrintDocumentDMP As PrintDocument
    Private tooltipOrdo As ToolTip
    ''' <summary>
    ''' Both timers are WithEvents, so Handles clauses on their Tick events attach when a timer is
    ''' assigned and detach when the field is set to Nothing.
    ''' </summary>
    Private WithEvents time As System.Windows.Forms.Timer
    Private WithEvents timeRafraichitApresFinOrdo As System.Windows.Forms.Timer

    Dim debutImpression As Boolean
    Dim impressionPourDMP As Boolean

    Dim hauteur_totale_ald As Single
    Dim hauteur_totale_non_ald As Single
    Dim pt_ald As Short
    Dim pt_nald As Short
    ''' <summary>
    ''' Nothing until a List is created; graphicsIndex is a Short, so it can reach index 32767 at
    ''' most before overflowing.
    ''' </summary>
    Dim graphicsList As List(Of Bitmap)
    Dim graphicsIndex As Short

    ''' <summary>
    ''' Public, so code outside the form can reach the thread; Nothing until a Thread is assigned.
    ''' </summary>
    Public envoiDMPThread As Thread

    Dim printDocName As String ' identifiant du document a imprimer

    Public estFlgLie As Boolean
    Public estFlgSuivant As Boolean
    Public dernierMedicament As Boolean

    Private Const MaxRenouvellementPoso As Short = 6

    Private itemDataOrdoAnc As List(Of String)

    ''' <summary>
    ''' Nothing ties these two lists together, so matching a button to its Y position by index only
    ''' works if entries are added and removed in step.
    ''' </summary>
    Private listeBtModification As List(Of PictureBox)
    Private listeYbtModification As List(Of Single)
    Private boutonPaint As Boolean

    ' Est-ce que la trame est en V2
    Private _nouvelleVersion As Boolean
    ' Callback pour rafraichir les ordonnances modificatives lors de la prise en compte par l'appelant
    Private refreshListeModif_callback As Teleservices.Structures_publiques_services.BasicCallbackMethode


End Class
