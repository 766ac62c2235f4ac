' Declares the state and the controls of a Windows Forms window that is opened as an MDI child of
' FrmMdi. The constructor calls InitializeComponent, which creates and lays out the WithEvents
' controls, then attaches the form to FrmMdi and shows that parent. The arrays and the printer are
' fields shared by every method of the class for as long as the form exists. Dispose releases the
' designer's component container before the base form frees its window.
#Region " Imports "

Imports Microsoft.Win32
Imports System
Imports System.Windows.Forms
Imports System.Management
Imports System.Data.SqlClient

#End Region

Partial Class frmrecherche


    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' A VB6-compatible PowerPacks Printer, one per form instance; VB runs this initializer right
    ''' after MyBase.New and before InitializeComponent.
    ''' </summary>
    Dim printer As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer
    ''' <summary>
    ''' A VB array bound is its upper index, so this holds nine integers, indices 0 to 8.
    ''' </summary>
    Dim numero_enregistrement_dans_table_recherche(8) As Integer
    ''' <summary>
    ''' 62 entries, indices 0 to 61.
    ''' </summary>
    Dim tdocu(61) As TypeDocument
    Dim base_critere(3) As type_base_critere
    ''' <summary>
    ''' Starts as a 1×1×1 array, so only t(0,0,0) is valid; it needs a ReDim to grow, and ReDim
    ''' Preserve can only change the last dimension.
    ''' </summary>
    Dim t(,,) As Integer = New Integer(0, 0, 0) {}
    ''' <summary>
    ''' Four rows by three columns: 12 doubles, indexed (0..3, 0..2).
    ''' </summary>
    Dim tvar(3, 2) As Double

#Region "Code généré par le Concepteur Windows Form "
	<System.Diagnostics.DebuggerNonUserCode()>
	Public Sub New()
		MyBase.New()
		'Cet appel est requis par le Concepteur Windows Form.
		InitializeComponent()
		' WinForms throws an ArgumentException here if FrmMdi does not have IsMdiContainer set to
		' True.
		Me.MDIParent = FrmMdi
		FrmMdi.Show()
	End Sub
		'Form remplace la méthode Dispose pour nettoyer la liste des composants.
	<System.Diagnostics.DebuggerNonUserCode()>
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True only on an explicit Dispose call; from a finalizer, other managed
		' objects may already be gone, so components is left alone.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' Runs in both cases, so the base form always releases its handle and child controls.
		MyBase.Dispose(Disposing)
	End Sub
	''' <summary>
	''' WithEvents lets event handlers bind through Handles clauses; Public lets other forms reach
	''' these controls directly.
	''' </summary>
	Public WithEvents texte As System.Windows.Forms.RichTextBox
    Public WithEvents HasUserControl1 As HASUserControl
	Public WithEvents b_recherche As System.Windows.Forms.Button
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents lab_nb_pat As System.Windows.Forms.Label
	Public WithEvents z As System.Windows.Forms.GroupBox
	''' <summary>
	''' The _critere_ combo boxes and the _b_critere_ buttons share the numbers 1 to 7.
	''' </summary>
	Public WithEvents _critere_6 As System.Windows.Forms.ComboBox
	Public WithEvents _critere_5 As System.Windows.Forms.ComboBox
	Public WithEvents _critere_4 As System.Windows.Forms.ComboBox
	Public WithEvents _critere_7 As System.Windows.Forms.ComboBox
	Public WithEvents _critere_3 As System.Windows.Forms.ComboBox
	Public WithEvents _critere_2 As System.Windows.Forms.ComboBox
	Public WithEvents _critere_1 As System.Windows.Forms.ComboBox
	Public WithEvents _nom_0 As System.Windows.Forms.TextBox
	Public WithEvents _b_critere_7 As System.Windows.Forms.Button
	Public WithEvents _b_critere_6 As System.Windows.Forms.Button
	Public WithEvents _b_critere_5 As System.Windows.Forms.Button
	Public WithEvents _b_critere_4 As System.Windows.Forms.Button
	Public WithEvents _b_critere_3 As System.Windows.Forms.Button
	Public WithEvents _b_critere_2 As System.Windows.Forms.Button
	Public WithEvents _b_critere_1 As System.Windows.Forms.Button
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents bouton_doc_precedent As System.Windows.Forms.Button
	Public WithEvents bouton_doc_debut As System.Windows.Forms.Button
	Public WithEvents bouton_doc_suivant As System.Windows.Forms.Button
	Public WithEvents bouton_doc_fin As System.Windows.Forms.Button
	Public WithEvents _onglet_TabPage0 As System.Windows.Forms.TabPage
	Public WithEvents _tdate_3 As System.Windows.Forms.TextBox
	Public WithEvents _tdate_2 As System.Windows.Forms.TextBox
	Public WithEvents _x_4 As System.Windows.Forms.Label
	Public WithEvents _x_3 As System.Windows.Forms.Label
	Public WithEvents _y_7 As System.Windows.Forms.GroupBox
	Public WithEvents _tdate_0 As System.Windows.Forms.TextBox
	Public WithEvents _tdate_1 As System.Windows.Forms.TextBox
	Public WithEvents _x_1 As System.Windows.Forms.Label
	Public WithEvents _x_2 As System.Windows.Forms.Label
	Public WithEvents _y_6 As System.Windows.Forms.GroupBox
	Public WithEvents lpays As System.Windows.Forms.ListBox
	Public WithEvents _y_5 As System.Windows.Forms.GroupBox
	Public WithEvents _situation_3 As System.Windows.Forms.CheckBox
	Public WithEvents _situation_4 As System.Windows.Forms.CheckBox
	Public WithEvents _situation_5 As System.Windows.Forms.CheckBox
	Public WithEvents _situation_1 As System.Windows.Forms.CheckBox
	Public WithEvents _situation_2 As System.Windows.Forms.CheckBox
	Public WithEvents _y_4 As System.Windows.Forms.GroupBox
	Public WithEvents _nb_enfant_0 As System.Windows.Forms.TextBox
	Public WithEvents _nb_enfant_1 As System.Windows.Forms.TextBox
	Public WithEvents _x_12 As System.Windows.Forms.Label
	Public WithEvents _x_13 As System.Windows.Forms.Label
	Public WithEvents _x_14 As System.Windows.Forms.Label
	Public WithEvents _x_15 As System.Windows.Forms.Label
	Public WithEvents _y_1 As System.Windows.Forms.GroupBox
	Public WithEvents _age_0 As System.Windows.Forms.TextBox
	Public WithEvents _age_1 As System.Windows.Forms.TextBox
	Public WithEvents _age_2 As System.Windows.Forms.TextBox
	Public WithEvents _age_3 As System.Windows.Forms.TextBox
	Public WithEvents _x_10 As System.Windows.Forms.Label
	Public WithEvents _x_5 As System.Windows.Forms.Label
	Public WithEvents _x_6 As System.Windows.Forms.Label
	Public WithEvents _x_7 As System.Windows.Forms.Label
	Public WithEvents _x_8 As System.Windows.Forms.Label
	Public WithEvents _x_9 As System.Windows.Forms.Label
	Public WithEvents _y_2 As System.Windows.Forms.GroupBox
	Public WithEvents _sexe_2 As System.Windows.Forms.CheckBox
	Public WithEvents _sexe_1 As System.Windows.Forms.CheckBox
	Public WithEvents _y_0 As System.Windows.Forms.GroupBox
	Public WithEvents _nom_1 As System.Windows.Forms.TextBox
	Public WithEvents _lprofession_0 As System.Windows.Forms.ListBox
	Public WithEvents _lprofession_1 As System.Windows.Forms.ListBox
	Public WithEvents _x_16 As System.Windows.Forms.Label
	Public WithEvents _y_3 As System.Windows.Forms.GroupBox
	''' <summary>
	''' Declared apart from _situation_1 to _situation_5, this completes a set of six checkboxes
	''' numbered 0 to 5.
	''' </summary>
	Public WithEvents _situation_0 As System.Windows.Forms.CheckBox
#End Region

End Class
