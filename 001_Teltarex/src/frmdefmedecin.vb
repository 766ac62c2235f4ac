' Designer-generated part of a Windows Forms form that declares its tooltip, two check boxes, a
' button and fields holding form state.
Imports System.Data.SqlClient
Imports CTRLTeltarex
Imports CTRLTeltarexDotnet
Imports System.Drawing.Printing
Imports Microsoft.Office.Interop
Imports TransCAM
Imports DorroRo.Core

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmdefmedecin
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' WithEvents lets methods with Handles clauses receive this control's events.
    ''' </summary>
    Friend WithEvents checkINS As System.Windows.Forms.CheckBox
    Friend WithEvents btInfos As Button
    Friend WithEvents cbDroitsServiceINS As CheckBox

    Public n_data As Integer
    Public ModeForm As Short
    ''' <summary>
    ''' A Const without a modifier is Private, and its value is fixed at compile time.
    ''' </summary>
    Const frm_efface As Boolean = True
    Private NumFrmRetour As Short
    Private mem_session As Short
    Public KEcran As Double
    Public KEcranHorizontal As Double
    Private mem_entete As String
    Private flg_relance As Boolean
    Private sExercice As String
    Private VersionTeltarexLoad As Integer

    Private bBloc As Boolean
End Class
