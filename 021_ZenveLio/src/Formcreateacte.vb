' Declares part of a Windows Forms dialog class. The constructor builds the controls through
' InitializeComponent, and Dispose releases the designer's component container before the base
' form cleans up. Fields hold a check box, a tab page, three labels, three combo boxes, six DAO
' recordsets and several Boolean flags.
Option Strict Off
Option Explicit On

Namespace ZenveLio
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class Formcreateacte
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	'Form remplace la méthode Dispose pour nettoyer la liste des composants.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			' The container stays Nothing if no component needed it, so this check avoids a null
			' reference on Dispose.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base call runs whether or not Disposing is set, so the form's own resources are
		' released on both paths.
		MyBase.Dispose(Disposing)
	End Sub
	'Requise par le Concepteur Windows Form
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Friend WithEvents CheckEXCLUPS As System.Windows.Forms.CheckBox
	Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
	Friend WithEvents Label20 As System.Windows.Forms.Label
	Friend WithEvents Label19 As System.Windows.Forms.Label
	Friend WithEvents Label18 As System.Windows.Forms.Label
	Friend WithEvents ComboBox3 As System.Windows.Forms.ComboBox
	Friend WithEvents ComboBox2 As System.Windows.Forms.ComboBox
	Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
#End Region 

	Dim rspd As DAO.Recordset
	Dim rspe As DAO.Recordset
	Dim rsts As DAO.Recordset
	Dim rspr As DAO.Recordset
	Dim rspq As DAO.Recordset
	Dim rsps As DAO.Recordset
	Dim enquite As Boolean
	Dim enchargement As Boolean
	Dim modifie, modifiet, modifien, modifiec, modifiez As Boolean

End Class
End Namespace
