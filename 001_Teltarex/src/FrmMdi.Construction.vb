' Builds the main MDI window. The constructor registers the new form in instanceMDI, applies the
' system dialog font and then runs InitializeComponent. Dispose frees the components container
' before the base form cleans itself up. The file and edit menu items are declared WithEvents, so
' handler methods declared with Handles on these fields attach to whatever item each field holds.
Partial Friend Class FrmMdi
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Field initializers run right after MyBase.New and before the rest of the constructor, so
    ''' this help form exists before InitializeComponent is called.
    ''' </summary>
    Dim aideFrm As New frmaide

    Dim menuInitialise As Boolean = False

    Friend childToShow As String = ""

    Dim ToolTipAPCV As New System.Windows.Forms.ToolTip

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        ' instanceMDI is set before InitializeComponent, so any code reached while the controls
        ' are being built can already find this form through it.
        instanceMDI = Me
        ' The font is set before InitializeComponent, so any Font that the designer code assigns
        ' there overrides this one.
        Me.Font = System.Drawing.SystemFonts.DialogFont
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Disposing is True for an explicit Dispose call and False from the finalizer, where other
        ' managed objects must not be touched.
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' The base call runs in both cases, so the form's window handle and child controls are
        ' still released.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' Because the field is WithEvents, assigning a new item to it moves the Handles-bound handlers
    ''' to that item.
    ''' </summary>
    Public WithEvents menu_fichier_nouveau As ToolStripMenuItem
    Public WithEvents menu_fichier_ouvrir As ToolStripMenuItem
    Public WithEvents menu_fichier_importer As ToolStripMenuItem
    Public WithEvents menu_fichier_enregistrer As ToolStripMenuItem
    Public WithEvents menu_fichier_enregistrer_sous As ToolStripMenuItem
    Public WithEvents menu_fichier_1 As ToolStripSeparator
    Public WithEvents menu_fichier_envoyer As ToolStripMenuItem
    Public WithEvents menu_fichier_2 As ToolStripSeparator
    Public WithEvents menu_fichier_apercu As ToolStripMenuItem
    Public WithEvents menu_fichier_config As ToolStripMenuItem
    ''' <summary>
    ''' The seven zoom entries, suffixed 1 to 7, are kept as separate fields rather than in an
    ''' array.
    ''' </summary>
    Public WithEvents _menu_fichier_zoom__1 As ToolStripMenuItem
    Public WithEvents _menu_fichier_zoom__2 As ToolStripMenuItem
    Public WithEvents _menu_fichier_zoom__3 As ToolStripMenuItem
    Public WithEvents _menu_fichier_zoom__4 As ToolStripMenuItem
    Public WithEvents _menu_fichier_zoom__5 As ToolStripMenuItem
    Public WithEvents _menu_fichier_zoom__6 As ToolStripMenuItem
    Public WithEvents _menu_fichier_zoom__7 As ToolStripMenuItem
    Public WithEvents menu_fichier_zoom As ToolStripMenuItem
    Public WithEvents menu_fichier_imprimer As ToolStripMenuItem
    Public WithEvents menu_fichier_3 As ToolStripSeparator
    Public WithEvents menu_fichier_retour As ToolStripMenuItem
    Public WithEvents menu_fichier_4 As ToolStripSeparator
    Public WithEvents menu_fichier_quitter As ToolStripMenuItem
    Public WithEvents menu_fichier As ToolStripMenuItem
    Public WithEvents menu_edition_annuler As ToolStripMenuItem
    Public WithEvents menu_edition_ajouter As ToolStripMenuItem
    Public WithEvents menu_edition_enregistrer As ToolStripMenuItem
    Public WithEvents menu_edition_alerte As ToolStripMenuItem
    Public WithEvents menu_edition_effacer As ToolStripMenuItem
    Public WithEvents menu_edition_masquer As ToolStripMenuItem
    Public WithEvents menu_edition_effacer_recherche As ToolStripMenuItem
    Public WithEvents menu_edition_1 As ToolStripSeparator
    Public WithEvents menu_edition_couper As ToolStripMenuItem
    Public WithEvents menu_edition_copier As ToolStripMenuItem
    Public WithEvents menu_edition_coller As ToolStripMenuItem
    Public WithEvents menu_edition_coller_special As ToolStripMenuItem
    Public WithEvents menu_edition_select_tout As ToolStripMenuItem
    Public WithEvents menu_edition_deselect_tout As ToolStripMenuItem
    Public WithEvents menu_edition_2 As ToolStripSeparator
    Public WithEvents menu_edition_gras As ToolStripMenuItem
    Public WithEvents menu_edition_italique As ToolStripMenuItem
    Public WithEvents menu_edition_souligne As ToolStripMenuItem
    Public WithEvents menu_edition_barre As ToolStripMenuItem
    Public WithEvents menu_edition_3 As ToolStripSeparator
    Public WithEvents menu_edition_hb_page As ToolStripMenuItem
    Public WithEvents menu_edition_normal_page As ToolStripMenuItem
    Public WithEvents menu_edition_4 As ToolStripSeparator
    Public WithEvents menu_edition_couleur As ToolStripMenuItem
    Public WithEvents menu_edition As ToolStripMenuItem
    ''' <summary>
    ''' Like every item declared here, this field is Public, so any code that holds the form can
    ''' read or change it.
    ''' </summary>
    Public WithEvents menu_option_listecomplete As ToolStripMenuItem
End Class
