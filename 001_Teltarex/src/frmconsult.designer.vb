<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmconsult
#Region "Code généré par le Concepteur Windows Form "
	Inherits System.Windows.Forms.Form

	Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents lmessage As System.Windows.Forms.GroupBox
    Public WithEvents lcode As System.Windows.Forms.ListBox
    Public WithEvents Label2 As System.Windows.Forms.Label

    Public WithEvents scode As System.Windows.Forms.GroupBox
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents post_it As System.Windows.Forms.TextBox
    Public WithEvents _z_0 As System.Windows.Forms.GroupBox

    Public WithEvents cnom As System.Windows.Forms.ComboBox
    Public WithEvents observation As System.Windows.Forms.TextBox
    Public WithEvents diagnostics As System.Windows.Forms.TextBox
    Public WithEvents b_code As System.Windows.Forms.ComboBox
    Public WithEvents edition_ordonnance As CTRLTeltarex.Altysecheck
    Public WithEvents edition_feuille As CTRLTeltarex.Altysecheck
    Public WithEvents Lb_code As System.Windows.Forms.Label

    Public WithEvents _z_2 As System.Windows.Forms.GroupBox
    Public WithEvents _z_1 As System.Windows.Forms.GroupBox

    Public WithEvents ledition As System.Windows.Forms.ListBox
    Public WithEvents _z_3 As System.Windows.Forms.GroupBox

    Public WithEvents _v_5 As System.Windows.Forms.TextBox
    Public WithEvents _v_4 As System.Windows.Forms.TextBox
    Public WithEvents _v_3 As System.Windows.Forms.TextBox
    Public WithEvents _v_2 As System.Windows.Forms.TextBox
    Public WithEvents _v_1 As System.Windows.Forms.TextBox
    Public WithEvents _v_0 As System.Windows.Forms.TextBox
    Public WithEvents _v_6 As System.Windows.Forms.TextBox
    Public WithEvents _v_7 As System.Windows.Forms.TextBox
    Public WithEvents _v_8 As System.Windows.Forms.TextBox
    Public WithEvents _unite_8 As System.Windows.Forms.Label
    Public WithEvents _unite_7 As System.Windows.Forms.Label
    Public WithEvents _unite_6 As System.Windows.Forms.Label
    Public WithEvents _libelle_8 As System.Windows.Forms.Label
    Public WithEvents _libelle_7 As System.Windows.Forms.Label
    Public WithEvents _libelle_6 As System.Windows.Forms.Label
    Public WithEvents _unite_5 As System.Windows.Forms.Label
    Public WithEvents _unite_4 As System.Windows.Forms.Label
    Public WithEvents _unite_3 As System.Windows.Forms.Label
    Public WithEvents _unite_2 As System.Windows.Forms.Label
    Public WithEvents _unite_1 As System.Windows.Forms.Label
    Public WithEvents _unite_0 As System.Windows.Forms.Label
    Public WithEvents _libelle_5 As System.Windows.Forms.Label
    Public WithEvents _libelle_4 As System.Windows.Forms.Label
    Public WithEvents _libelle_3 As System.Windows.Forms.Label
    Public WithEvents _libelle_2 As System.Windows.Forms.Label
    Public WithEvents _libelle_1 As System.Windows.Forms.Label
    Public WithEvents _libelle_0 As System.Windows.Forms.Label
    Public WithEvents s_variable As System.Windows.Forms.GroupBox
    Public WithEvents bouton_doc As System.Windows.Forms.TextBox
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents b_nomenNGAP As System.Windows.Forms.Button
    Public WithEvents bouton_doc_fin As System.Windows.Forms.Button
    Public WithEvents bouton_doc_suivant As System.Windows.Forms.Button
    Public WithEvents bouton_doc_debut As System.Windows.Forms.Button
    Public WithEvents bouton_doc_precedent As System.Windows.Forms.Button
    Public WithEvents edition As System.Windows.Forms.Button
    Public WithEvents b_fse As System.Windows.Forms.Button
    Public WithEvents ajoute As System.Windows.Forms.Button
    Public WithEvents protocole As System.Windows.Forms.Button
    Public WithEvents carnet As System.Windows.Forms.Button
    Public WithEvents administration As System.Windows.Forms.Button
    Public WithEvents Anteriorite As System.Windows.Forms.Button
    Public WithEvents b_nomenCCAM As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents lmaquette As System.Windows.Forms.ListBox
    Public WithEvents s_protocole As System.Windows.Forms.GroupBox
    Public WithEvents bExecutant As System.Windows.Forms.Button
    Public WithEvents _choix_0 As CTRLTeltarex.Altysecheck
    Public WithEvents SSngap As System.Windows.Forms.CheckBox
    Public WithEvents SSccam As System.Windows.Forms.CheckBox
    Public WithEvents FrBascule As System.Windows.Forms.GroupBox
    Public WithEvents cnomenCCAM As System.Windows.Forms.ComboBox
    Public WithEvents montant As System.Windows.Forms.TextBox
    Public WithEvents cnomenclature As System.Windows.Forms.ComboBox
    Public WithEvents consult_precedente As System.Windows.Forms.ComboBox
    Public WithEvents _choix_5 As CTRLTeltarex.Altysecheck
    Public WithEvents _choix_4 As CTRLTeltarex.Altysecheck
    Public WithEvents _choix_3 As CTRLTeltarex.Altysecheck
    Public WithEvents _choix_2 As CTRLTeltarex.Altysecheck
    Public WithEvents _choix_1 As CTRLTeltarex.Altysecheck
    Public WithEvents bdepasse As System.Windows.Forms.Button
    Public WithEvents _zzz_3 As System.Windows.Forms.Label

    Public WithEvents ltiers As System.Windows.Forms.Label
    Public WithEvents _zzz_2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label


    Public WithEvents lfse As System.Windows.Forms.GroupBox

    Public WithEvents tout As System.Windows.Forms.GroupBox
    Public WithEvents v As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Protection As protectionbouton

    Public WithEvents btSigner As System.Windows.Forms.Button
    Public WithEvents btDetailAld As System.Windows.Forms.Button
    Friend WithEvents Bt_DMP As Button
    Public WithEvents WebView21 As Microsoft.Web.WebView2.WinForms.WebView2


#End Region

    Private Const nb_var_mini_protocole As Short = 6
    Public n_data As Integer
    Public ModeForm As Short
    Public n_nomenccam As Integer
    Public n_nomenclature As Integer
    Public bBloc As Boolean
    Private Const frm_efface As Boolean = False
    Private NumFrmRetour As Short
    Private mem_session As Short
    Private Imprimante As Teleservices.ImprimanteUtil.TypeImprimante
    Public KEcran As Double
    Public KEcranHorizontal As Double
    Private titre_pense_bete As String
    Private mem_post_it As String
    Private id_courbe As Short
    Private nomemclature_ss() As Integer
    Private nom_medecin As String
    Private gen_var As DAO.Recordset
    Public bform_active As Boolean
    Public Shared FlgTestPrescription As Boolean
    Private touttop As Short
    Private toutleft As Short
End Class
