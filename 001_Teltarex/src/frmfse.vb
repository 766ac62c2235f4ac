' Declares a Windows Forms form with its designer-created controls, including several
' VB6-compatibility control arrays, a print document with its preview dialog, two buttons and a
' tab page, plus column-index constants and public state that other code can read or set.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmfse
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    ''' <summary>
    ''' Each array groups several indexed controls under one name, so one event handler can serve
    ''' every member.
    ''' </summary>
    Public WithEvents SSFrame1 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents bparamformule As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents carnet As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents idf As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents l As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents nb_km As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents prix_unit As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents x As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents y As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents zz As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents PrintDocument1 As System.Drawing.Printing.PrintDocument
    Friend WithEvents CasParticuliersBt As System.Windows.Forms.Button
    Friend WithEvents btForcageMaternite As System.Windows.Forms.Button
    Friend WithEvents _ss_fse_TabPage5 As System.Windows.Forms.TabPage
#End Region

    Public flg_verrou As Boolean

    Private flg_efface As Boolean

    Public n_dataAT As Integer
    ''' <summary>
    ''' The columns are numbered 0 to 10 in order, so inserting a column means shifting every
    ''' constant after it.
    ''' </summary>
    Const id_col_date As Short = 0
    Const id_col_acte As Short = 1
    Const id_col_honoraire As Short = 2
    Const id_col_prix As Short = 3
    Const id_col_taux As Short = 4
    Const id_col_amo As Short = 5
    Const id_col_AMC As Short = 6
    Const id_col_exo As Short = 7
    Const id_col_prev As Short = 8
    Const id_col_qualif As Short = 9
    Const id_col_formule As Short = 10

    ''' <summary>
    ''' These coefficients hold 0 until something assigns them.
    ''' </summary>
    Public KEcran As Double
    Public KEcranHorizontal As Double

    ''' <summary>
    ''' Both flags start False and are public, so code outside this form can test or set them.
    ''' </summary>
    Public feuillechargee As Boolean
    Public enchargement As Boolean

End Class
