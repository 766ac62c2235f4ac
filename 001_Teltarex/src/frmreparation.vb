' Windows Forms designer declarations for an MDI child form: its controls, a VB6-compatible
' printer, and fields for form mode, screen scale factors, eight base names and message headers.
' The constructor builds the controls, then attaches the form to the application's MDI form and
' shows that parent. Dispose releases the designer's component container before the base cleanup.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmreparation
    Inherits System.Windows.Forms.Form

    'Requise par le Concepteur Windows Form
    Private components As System.ComponentModel.IContainer

    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents TMessage As System.Windows.Forms.TextBox
    Public WithEvents ProgressBar As System.Windows.Forms.ProgressBar
    Public WithEvents t_table As System.Windows.Forms.TextBox
    Public WithEvents lcompteur As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' The eight _r_base_ check boxes are numbered 0 to 7, the same indices that r_base and t_base
    ''' span.
    ''' </summary>
    Public WithEvents _r_base_2 As System.Windows.Forms.CheckBox
    Public WithEvents _r_base_3 As System.Windows.Forms.CheckBox
    Public WithEvents _r_base_4 As System.Windows.Forms.CheckBox
    Public WithEvents _r_base_0 As System.Windows.Forms.CheckBox
    Public WithEvents _r_base_1 As System.Windows.Forms.CheckBox
    Public WithEvents _r_base_5 As System.Windows.Forms.CheckBox
    Public WithEvents _r_base_6 As System.Windows.Forms.CheckBox
    Public WithEvents _r_base_7 As System.Windows.Forms.CheckBox
    Public WithEvents BtnSelectBases As System.Windows.Forms.Button
    Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
    Public WithEvents BChainage As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents BStructuration As System.Windows.Forms.Button
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents BCompactage As System.Windows.Forms.Button
    Public WithEvents maj_liste As System.Windows.Forms.Button
    Public WithEvents T_warning As CTRLTeltarex.RichTextBoxPrintCtrl
    Public WithEvents r_complet As System.Windows.Forms.CheckBox
    Public WithEvents btn_deverrouiller As System.Windows.Forms.Button
    Public WithEvents BCompresseBase As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' WithEvents lets Handles clauses on this class catch events raised by any box in the array.
    ''' </summary>
    Public WithEvents r_base As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray

    ''' <summary>
    ''' One printer object is created per form instance, as the form is constructed.
    ''' </summary>
    Dim printer As New Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6.Printer

    Public n_data As Integer
    Public ModeForm As Short
    Const frm_efface As Boolean = True
    Dim NumFrmRetour As Short
    Dim mem_session As Short        '( idem formulaire récupération
    Dim Imprimante As Teleservices.ImprimanteUtil.TypeImprimante
    Public KEcran As Double, KEcranHorizontal As Double
    ''' <summary>
    ''' An upper bound of 7 gives eight strings, indices 0 through 7.
    ''' </summary>
    Dim t_base(7) As String
    Dim flg_annule As Boolean
    Dim s_sep As String
    Dim flg_ctrl_medecin_recette As Boolean
    Dim flg_warning_complet As Boolean

    Public entete_message As String
    Public entete_warning As String

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Setting MdiParent throws if FrmMdi is not an MDI container; accessing My.Forms.FrmMdi
        ' creates its default instance if needed.
        Me.MdiParent = My.Forms.FrmMdi
        My.Forms.FrmMdi.Show()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is False when called from the finalizer, so the managed components are skipped
        ' then.
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases to free the form's own resources.
        MyBase.Dispose(Disposing)
    End Sub

End Class
