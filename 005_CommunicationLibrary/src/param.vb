' Declares the fields behind a Windows Forms dialog: its tooltip, file-open dialog, buttons, text
' boxes, labels, list view, column header and checkbox, plus two private fields.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class param
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Holds designer-created components that are not controls placed on the form.
	''' </summary>
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public Dialog1Open As System.Windows.Forms.OpenFileDialog
	''' <summary>
	''' WithEvents lets handlers in this partial class attach to these controls through Handles
	''' clauses.
	''' </summary>
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents Button2 As System.Windows.Forms.Button
	Friend WithEvents Button3 As System.Windows.Forms.Button
	Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
	Friend WithEvents ListView1 As System.Windows.Forms.ListView
	Friend WithEvents Email As System.Windows.Forms.ColumnHeader
	Friend WithEvents cbMSSanté As System.Windows.Forms.CheckBox
	Friend WithEvents btRecupMails As System.Windows.Forms.Button
	Friend WithEvents TextBox4 As System.Windows.Forms.TextBox
	Friend WithEvents Label39 As System.Windows.Forms.Label
	Friend WithEvents Label40 As System.Windows.Forms.Label
	Friend WithEvents btDalneriaIni As System.Windows.Forms.Button
	Friend WithEvents TextDalneriaIni As System.Windows.Forms.TextBox
	Friend WithEvents Label41 As System.Windows.Forms.Label
	''' <summary>
	''' Private, so only code inside this class can read or set it.
	''' </summary>
	Private enchargement As Boolean
	
	
	Private premfois As Short
End Class
