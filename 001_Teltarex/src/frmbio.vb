' Declares the fields of a Windows Forms form: designer-managed controls (a combo box, and a
' context menu with two items), tooltips, a list created empty, a DAO recordset, screen scale
' factors and paging limits of 11 variables per column, 33 per page and 3 pages, 99 in all. Option
' Strict Off lets the class use late binding and implicit narrowing conversions.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Drawing.Bitmap
Imports System.Windows.Forms.Form
Imports DAO.DBEngine
Imports System.Math
Imports Teleservices.GestionDeserreurs
Imports Teleservices.Services
Imports Teleservices.FctUtilesBD
Imports Teleservices.FctUtiles
Imports Teleservices.DocumentsManager
Imports Teleservices.CIndexClistBox
Imports System.Management
Imports System.Runtime.InteropServices.Marshal

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmbio
	Inherits System.Windows.Forms.Form
	' Demande d'analyse Bio ... => frm_bio.frm

	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	''' <summary>
	''' Because the field is WithEvents, its Handles clauses follow whichever ComboBox is assigned
	''' to it, so replacing the control rewires its handlers.
	''' </summary>
	Public WithEvents cvariableLoc As System.Windows.Forms.ComboBox
	Public WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
	Public WithEvents UnitéSuivanteToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents DefinirCommeUnitePrefereeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem

    Public n_data As Integer '!!!
    Public ModeForm As Short '!!!

    Private libelle() As Label  'tableau de label

    Const frm_efface As Boolean = True 'permet de gérer le retour FrmRetour
    Dim NumFrmRetour As Short
    ''' <summary>
    ''' Created along with the form, so the list is empty, not Nothing, before anything fills it.
    ''' </summary>
    Dim BioTab As New List(Of Teleservices.CommunBiologie.type_biologie)
    Dim mem_session As Short
    Dim Imprimante As Teleservices.ImprimanteUtil.TypeImprimante
    Public KEcran As Double
    Public KEcranHorizontal As Double

    Public indexCVariableLoc As Integer
    ''' <summary>
    ''' Starts as False until code sets it.
    ''' </summary>
    Private FlgMajEnr As Boolean


    ' ajout des pages
    ' on a choisi d'avoir 11 variables par ligne
    Const nb_var_colonne As Short = 11

    ' donc 33 variables par pages
    Const nb_var_page As Short = 33

    ' 3 pages max
    Const nb_page_max As Short = 3

    ' donc 99 variables au total
    Const nb_var_total As Double = 99


    Const longcombo_bio As Short = 20

    Dim num_page As Short
    Dim id_courbe As Short


    Dim nb_page_util As Short


    ''' <summary>
    ''' Holds Nothing until a recordset is assigned.
    ''' </summary>
    Dim bio_var As DAO.Recordset
    Private tooltipSaisie As ToolTip

    Private contextMenuSender As Object
End Class
