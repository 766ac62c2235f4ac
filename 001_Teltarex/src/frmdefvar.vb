Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmdefvar
    Inherits System.Windows.Forms.Form
    Private num_classe_var, num_type_var As Short

#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		
		'This call is required by the Windows Form Designer.
		InitializeComponent()
        ' Setting MdiParent makes this form a child window of FrmMdi, and a child is only seen
        ' while its parent is shown, so the parent is shown as well.
        Me.MdiParent = FrmMdi
        FrmMdi.Show()

    End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Managed components are released only on an explicit Dispose. Finalizer calls skip them
		' and go straight to the base class.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base class is always called, whatever the value of Disposing, so the window handle
		' is always released.
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents t_aide As System.Windows.Forms.PictureBox
	Public WithEvents cnom As System.Windows.Forms.ListBox
	Public WithEvents b_masque As System.Windows.Forms.Button
	Public WithEvents liste_variable As System.Windows.Forms.GroupBox
	Public WithEvents _classe_4 As System.Windows.Forms.RadioButton
	Public WithEvents _classe_9 As System.Windows.Forms.RadioButton
	Public WithEvents _classe_1 As System.Windows.Forms.RadioButton
	Public WithEvents _classe_2 As System.Windows.Forms.RadioButton
	Public WithEvents _classe_3 As System.Windows.Forms.RadioButton
#End Region 

    'numéro de séparation dans le dossier map
    Public n_data As Integer
    ' 1= admin sinon utilisateur
    Public ModeForm As Short
    'affectation par la fonction nom_bd_frm
    Const frm_efface As Boolean = True ' pour forcer Nom_bd_frm à ne pas compliquer le nunmberecord 
    Private NumFrmRetour As Short
    Private mem_session As Short
    Public KEcran As Double
    Public KEcranHorizontal As Double

    ''' <summary>
    ''' This stays Nothing until a recordset is assigned, so every use must check for Nothing first.
    ''' </summary>
    Dim var_ext As DAO.Recordset = Nothing

    Dim num_dossier As Short
    Dim num_sep_demo As Integer
    Dim flg_delete As Short
    Dim flg_valide As Short

    Dim flg_nouveau As Short
    ''' <summary>
    ''' This is declared without bounds and must be ReDim'd before any element is read or written.
    ''' </summary>
    Dim mem_n() As Integer
    Dim flg_maj_nouveau As Short
    ''' <summary>
    ''' This is a Boolean, while the other flags here are Short. Any code that compares flags
    ''' against numbers must allow for the difference.
    ''' </summary>
    Dim flg_masque As Boolean
End Class
