' Declares the fields for one part of a partial Windows Forms class. These are the controls the
' class uses, including combo boxes, labels, a tab page with a list view, a check box and a
' button, plus form state: a mode code, two scaling values of type Double, printer and
' document-class values, and fixed folder and file names. Declaring controls WithEvents lets the
' class's handlers bind to their events through Handles clauses.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports Microsoft.VisualBasic
Imports Teleservices
Imports System.Windows.Forms
Imports Teleservices.ImprimanteUtil
Imports System.IO
Imports Microsoft.VisualBasic.PowerPacks


<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Frmparametre
#Region "Declarations"
	Inherits System.Windows.Forms.Form
	
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbParcoursDefaut As System.Windows.Forms.ComboBox
    Friend WithEvents Label21 As Label
    Friend WithEvents cbFreqMajAutoAnnuaire As ComboBox
    Friend WithEvents Label22 As Label
    Friend WithEvents lblFreqVSM As Label
    Friend WithEvents cbFreqVSM As ComboBox
    Friend WithEvents cbPatientsVSM As ComboBox
    Friend WithEvents lblPatientsVSM As Label
    Friend WithEvents cbAffMajAutoVSM As ComboBox
    Friend WithEvents lblAffMajAutoVSM As Label
    Friend WithEvents GroupBox7 As GroupBox
    Friend WithEvents btMAJTousVSM As Button
    Friend WithEvents tabMsSanté As TabPage
    Friend WithEvents ListView1 As ListView
    Friend WithEvents Email As ColumnHeader
    Friend WithEvents cbMSSanté As CheckBox
    '------------------------------------
    Public n_data As Integer
    Public ModeForm As Short 'co ou cr ou mm ou in ou vu ou so ou hz

    Private Const frm_efface As Boolean = True

    Private NumFrmRetour As Short
    Private mem_session As Short
    Public KEcran As Double
    Public KEcranHorizontal As Double

    '----------paramètres bottins--------------
    Dim Imprimante As TypeImprimante
    Dim NumClasseDoc As Short
    '-----------------Télé-déclaration----------
    Private calcul_code_ftp As String
    ''' <summary>
    ''' These Const names are fixed when the code is built, so they cannot be changed while the
    ''' program runs.
    ''' </summary>
    Private Const disk_perso As String = "disk_perso"
    Private Const repertoire_reception As String = "recu"
    Private Const repertoire_envoi As String = "envoi"
    Private Const FichierATelecharger As String = "fenmenia.zip"

    ''' <summary>
    ''' The VB6 compatibility RadioButtonArray groups radio buttons under one index, in the way a
    ''' VB6 control array does.
    ''' </summary>
    Private OptionsLancement As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
#End Region

End Class
