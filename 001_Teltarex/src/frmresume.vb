Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Globalization.CultureInfo
Imports System.Threading
Imports Teltarex.modExcel
Imports Teltarex.modFinalAction
Imports Microsoft.VisualBasic.PowerPacks.Printing.Compatibility

Imports Teleservices
Imports Teleservices.ImprimanteUtil
Imports CONVAL
Imports Teleservices.ImprimanteUtil.TypeImprimante
Imports Teltarex.modComptesRendus
Partial Friend Class frmresume
    Inherits System.Windows.Forms.Form

    Private printer As New VB6.Printer
    Private checkPrint As Integer
    Private id_couleur_resume_actif As Color = System.Drawing.Color.Blue
    Public n_data As Integer

    Public ModeForm As Short   ' 1- classique 2:maquette  3: dessin 4: toute l'info
    Const frm_efface As Boolean = True
    Private NumFrmRetour As Short ' numero du formulaire de retour
    Private mem_session As Short ' etat de la session lors de l'appel de la forme
    Private Imprimante As ImprimanteUtil.TypeImprimante
    Public KEcran As Double
    Public KEcranHorizontal As Double
    Private n_dossier As Short ' numero du dossier lors appel forme
    Private mem_par As Short   ' paragraphe memorise
    Private nb_selection As Short ' nombre de selection
    Private num_selection As Short ' numero  de la selection passage forme
    Private f_resume As Short ' fichier de resume echographie
    Private rubrique As DAO.Recordset = Nothing   ' table des rubriques a examiner
    Private [var] As DAO.Recordset = Nothing    ' table resultat d une selection sur la variable
    ''' <summary>
    ''' Both tdossier and tdossier1 are Integer arrays, because the single As clause applies to each
    ''' name.
    ''' </summary>
    Private tdossier(), tdossier1() As Integer ' tableau de resume
    Public ldossierrtfnumpar As Integer ' lignes chargees dans rtf
    Public ldossierrtfcurpar As Integer ' ligne courante du rtf
    Public ldossierrtfSelTopar As Integer
    Public ldossierrtfpars As Integer()

    Private Const sItemReglementEnAttente As String = "Règlement en attente"
    Private debutImpression As Boolean = True
    Private cj As Teleservices.RtfPrinter

    ''' <summary>
    ''' With Just My Code enabled, the debugger steps over this constructor, including
    ''' InitializeComponent.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        InitializeComponent()
        ' Opens as an MDI child of FrmMdi. The parent is shown here so the child has a visible
        ' container to appear in, even when FrmMdi was not displayed yet.
        MdiParent = My.Forms.FrmMdi
        My.Forms.FrmMdi.Show()
    End Sub

End Class
