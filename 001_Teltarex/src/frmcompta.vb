Option Strict Off
Option Explicit On
Imports System.Drawing
Imports CTRLTeltarex
Imports System.Drawing.Printing
Imports System.Windows.Forms

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmcompta
    Inherits System.Windows.Forms.Form
#Enable Warning BC42105 ' La fonction ne retourne pas une valeur sur tous les chemins de code
#Enable Warning BC42105 ' La fonction ne retourne pas une valeur sur tous les chemins de code
#Enable Warning BC42105 ' La fonction ne retourne pas une valeur sur tous les chemins de code
#Enable Warning BC42105 ' La fonction ne retourne pas une valeur sur tous les chemins de code
#Enable Warning BC42105 ' La fonction ne retourne pas une valeur sur tous les chemins de code

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Places the form inside FrmMdi. FrmMdi must be an MDI container, or this assignment
        ' throws.
        Me.MdiParent = FrmMdi
        ' Shows the main window so this child form has a visible container.
        FrmMdi.Show()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Managed components are released only on an explicit Dispose. The base call below runs in
        ' both cases.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents CheckDetailHonoraire As System.Windows.Forms.CheckBox
    Public WithEvents _bouton_7 As System.Windows.Forms.Button
    Public WithEvents _bouton_1 As System.Windows.Forms.Button
    Public WithEvents _bouton_0 As System.Windows.Forms.Button
    Public WithEvents _bouton_3 As System.Windows.Forms.Button
    Public WithEvents _SSTab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents _bouton_8 As System.Windows.Forms.Button
    Public WithEvents _bouton_5 As System.Windows.Forms.Button
    Public WithEvents _bouton_2 As System.Windows.Forms.Button
    Public WithEvents _bouton_6 As System.Windows.Forms.Button
    Public WithEvents _SSTab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents _bouton_4 As System.Windows.Forms.Button
    Public WithEvents _bouton_9 As System.Windows.Forms.Button
    Public WithEvents _SSTab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents _tdate_1 As System.Windows.Forms.TextBox
    Public WithEvents _tdate_0 As System.Windows.Forms.TextBox
    Public WithEvents fisc As System.Windows.Forms.CheckBox
    Public WithEvents _auto_3 As System.Windows.Forms.Button
    Public WithEvents _auto_2 As System.Windows.Forms.Button
    Public WithEvents _auto_1 As System.Windows.Forms.Button
    Public WithEvents _auto_0 As System.Windows.Forms.Button
    Public WithEvents _auto_5 As System.Windows.Forms.Button
    Public WithEvents _auto_4 As System.Windows.Forms.Button
    Public WithEvents _zz_1 As System.Windows.Forms.Label
    Public WithEvents _zz_0 As System.Windows.Forms.Label
    Public WithEvents _z_2 As System.Windows.Forms.GroupBox
    Public WithEvents lmedecin As System.Windows.Forms.ListBox
    Public WithEvents _z_1 As System.Windows.Forms.GroupBox
#End Region

    Dim checkPrint As Integer
    Public n_data As Integer
    Public ModeForm As Short
    Const frm_efface As Boolean = True
    Dim NumFrmRetour As Short
    Dim mem_session As Short
    Dim Imprimante As Teleservices.ImprimanteUtil.TypeImprimante
    Public KEcran As Double
    Public KEcranHorizontal As Double
    Dim n_recette As Integer
    Dim n_paiement As Integer
    ''' <summary>
    ''' VB array bounds are inclusive. tnom holds 16 entries (0 to 15), Tmontant holds 11 (0 to 10)
    ''' and s holds 6 (0 to 5).
    ''' </summary>
    Dim tnom(15) As type_nomenclature
    Dim Tmontant(10) As type_montant
    Dim s(5) As String

    Dim pt As Short
    ''' <summary>
    ''' Totals are Single, which keeps about 7 significant digits. For example, 123456.78 is stored
    ''' as 123456.78125, so cents are only approximate on large sums.
    ''' </summary>
    Dim montant_recette As Single
    Dim montant_paiement As Single
    Dim montant_attente As Single

    Dim mem_width As Double


    Friend WithEvents PrintDocument1 As PrintDocument

    Dim Flg_tiers As Boolean
    Dim printListe As Boolean


End Class
