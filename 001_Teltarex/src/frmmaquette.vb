Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmmaquette
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip

    '                   fiche d' affichage et de saisi d' une maquette
    Public n_data As Integer 'numero de prtocole traité entrant via la maquette
    Dim n_feuillet_maq As Integer 'essai maquette muti feuillet
    Dim n_feuillet As Integer 'numéro de feuillet saisi
    ''' <summary>
    ''' Page numbers are Short. The page count here is only nb_page_max, which is 3, well inside
    ''' that range.
    ''' </summary>
    Dim n_page As Short 'numéro de page saisi
    Dim num_page_max As Short
    Dim num_champ As Short
    Dim num_champ_max As Short
    Dim num_dernier_maquette As Integer
    Dim ts_com_dossier As String
    Dim flag_click_dossier As Short
    Dim flag_click_feuillet As Short
    Dim memdate As String
    Dim id_courbe As Short
    Dim num_maq_feuillet_precedent As Integer
    Dim num_maq_dossier_precedent As Integer
    Dim mem_session As Short
    Dim nom_maquette As String
    Dim nom_feuillet As String
    Dim num_sep_demo As Short
    ''' <summary>
    ''' These are DAO Recordsets, one per table. Each one stays open until Close is called on it or
    ''' the object is released.
    ''' </summary>
    Dim maquette As DAO.Recordset 'Recordset variable associée a une table
    Dim bio_base As DAO.Recordset 'table bio_complement 'récupération des informations pour Teltarex bio
    Dim var_base As DAO.Recordset 'table vardos 'récupération des informations du dossier
    Dim para_base As DAO.Recordset 'table para pour modes
    Dim image_base As DAO.Recordset 'table résultat a examiner
    Dim var As DAO.Recordset 'table résultat a examiner
    Private NumFrmRetour As Short
    Public ModeForm As Short
    Const frm_efface As Boolean = True 'essai
    ''' <summary>
    ''' The nine file-level slots match the nine boxes _saisie_0 to _saisie_8 and their labels
    ''' _libelle_0 to _libelle_8.
    ''' </summary>
    Const nb_var_dossier As Short = 9
    ''' <summary>
    ''' The 27 page-level slots match _saisie_9 to _saisie_35, which is 35 - 9 + 1 = 27 boxes.
    ''' </summary>
    Const nb_var_page_feuillet As Short = 27
    Const nb_page_max As Short = 3
    ''' <summary>
    ''' nb_var_total must stay equal to nb_var_dossier plus nb_var_page_feuillet times nb_page_max:
    ''' 9 + 27 * 3 = 90. If one of these four constants changes, the others have to change with it,
    ''' or the sum no longer holds.
    ''' </summary>
    Const nb_var_total As Integer = 90
    ''' <summary>
    ''' This is the number of fields on one screen, the file-level fields plus one page's fields: 9
    ''' + 27 = 36. It matches the 36 entry boxes _saisie_0 to _saisie_35 and the 36 labels
    ''' _libelle_0 to _libelle_35.
    ''' </summary>
    Const nb_var_page_0 As Integer = 36
    Const nb_var_examen As Short = 8
    Public KEcran As Double
    Public KEcranHorizontal As Double
End Class
