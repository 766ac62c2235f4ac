<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSeance
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
		Me.MdiParent = FrmMdi
		FrmMdi.Show
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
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
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents TtexteActe As System.Windows.Forms.TextBox
    Public WithEvents TmntActe As System.Windows.Forms.TextBox
#End Region

    Public ModeForm As Short
    Private Const frm_efface As Boolean = False
    Private NumFrmRetour As Short
    Public KEcran As Double
    Public KEcranHorizontal As Double
    Private flg_mode_consult As Boolean
    Private flg_mode_modif As Boolean
    Private flg_mode_ajout As Boolean
    Private flg_maj_bouton As Boolean
    Private BlocRefresh As Boolean
    Private flg_maj_ecran As Boolean
    Private lNumNomenCourant As Integer
    Private Const sPointeSeance As String = "Pointer séance"
    Private Const sDepointeSeance As String = "Dépointer séance"
    Private Const sNomNewSerie As String = "Nouvelle série"
    Private Const sDebNomSerie As String = "Série du "
    Private Const sLibelleSeanceEffectuee As String = "effectuée(s)"
    Private Const sLibelleSeancePlanifiee As String = "planifiée(s)"
    Private Const iMaxLenghtNomSerie As Short = 255
    Private Imprimante As Teleservices.ImprimanteUtil.TypeImprimante
End Class
