Option Strict Off
Option Explicit On

Imports CTRLTeltarexDotnet
Imports System.Management
Imports System.Data.SqlClient
Imports ZenveLio

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmiris
	Inherits System.Windows.Forms.Form
	
	'******************************************************************************
	'******************************************************************************
	'---------  déclaration d'objet pour l'utilisation de la couverture  ---------
	'objet servant pour RechercheParcours
	'gestion contient la couverture de base du dossier
	Dim gestion As DAO.Recordset
	'regime contient la couverture de base du dossier
	Dim regime As DAO.Recordset
	
	'*************************************************************
	'************** déclaration de variables pour gérer les idx des couverture de base (gestion et regime) *********************
	Dim num_caisse As Integer
	''' <summary>
	''' num_regime and num_centre, like num_caisse, are class fields, so they hold 0 from the moment
	''' the form is created until code assigns them.
	''' </summary>
	Dim num_regime As Integer
	Dim num_centre As Integer
	
	Dim flg_verrou As Boolean
	
	
	''' <summary>
	''' This is a Short, so it holds -32768 to 32767 and starts at 0 before anything is stored in
	''' it.
	''' </summary>
	Dim memPatientSsv_mode_fse As Short
	
	''' <summary>
	''' These are matched as whole strings, accents included. A change in wording here has to be
	''' made in the same way in any text they are compared with, or no match is found.
	''' </summary>
	Const sPieceAMC_vitale As String = "Carte Vitale"
	Const sPieceAMC_attestation As String = "Attestation AMC papier"
	Const sPieceAMC_aucune As String = "Pas de pièce présentée"
	Const sPieceAMC_charge_AMC As String = "Prise en charge AMC"
	Const sPieceAMC_serveur As String = "Consultation d'un serveur de droits"
	
	'---------  définition des identifiants des tabSesam  ---------
	Const id_tabSSV As Short = 0
	''' <summary>
	''' These values follow the page numbers 0 to 4 of _tabSesam_TabPage0 to _tabSesam_TabPage4.
	''' TabControl page indexes start at 0 and follow the order in which pages are added, so moving
	''' a page in the designer makes these constants point at a different page.
	''' </summary>
	Const id_tabALDAMO As Short = 1
	Const id_tabAMC As Short = 2
	Const id_tabref As Short = 3
	Const id_tabconf As Short = 4
	
	''' <summary>
	''' Like gestion and regime, this holds Nothing until a recordset is assigned, so reading a
	''' field before that raises NullReferenceException.
	''' </summary>
	Dim centreAMC As DAO.Recordset
	
	'KEcran : Rapport entre les dimensions du formulaire en cours et celles pour lesquelles il a été conçu
	Public KEcran As Double
    ''' <summary>
    ''' This is the horizontal counterpart of KEcran. For example, a form designed 800 pixels wide
    ''' and shown 1200 wide gives 1200 / 800 = 1.5, and designed widths and lefts are multiplied by
    ''' that ratio.
    ''' </summary>
    Public KEcranHorizontal As Double

    ''' <summary>
    ''' Checks against the three values are text comparisons, so spelling has to match exactly.
    ''' Until a caller sets it the field is Nothing, and an = test treats Nothing like "", so it
    ''' matches none of the three.
    ''' </summary>
    Public action As String 'Valeur possible: "new_enr","visu","modif"

    Public NomOnglet As String 'Pour stocker le nom du fomulaire appelant. Utilisé dans GereNiveauVerrouillage 

    ''' <summary>
    ''' A String field starts as Nothing, and VB's = treats Nothing as equal to "". A form closed
    ''' before anything is written here therefore reads as empty, which the note above ties to
    ''' confirming.
    ''' </summary>
    Public retour As String 'permet la communication avec le formulaire appelant. Si vide en sortant -> confirmer
	'Indique si l'utilisateur veut lire son QRCode au cours de la creation du dossier
	
	'Formulaire de saisie du Médecin traitant
	
	'Formualire de Declaration Medecin Traitant
	Public frmDeclaration As Teleservices.DMTinterface
	
	'Pour remonter la date de declaration de l'avif (avec ou sans aff l'amc)
	'Pour remonter le medecin declare ALD

#Region "Windows Form Designer generated code "
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	
	Public ToolTip1 As System.Windows.Forms.ToolTip
#End Region 
End Class
