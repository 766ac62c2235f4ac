' Holds the construction part of a Windows Forms dialog: a few private state fields, a
' constructor, the Dispose override and the Public WithEvents fields for its buttons, labels, text
' boxes, check boxes, combo boxes, group boxes and tab page. Construction order matters:
' MyBase.New runs first, then the field initializers, then InitializeComponent. The control fields
' stay Nothing until InitializeComponent has run. Because the fields are Public, code outside the
' form can read and change these controls directly.
Imports Teleservices.ModuleISIS
Imports CTRLTeltarex.Fonctions
Imports Teleservices.TeleTrans
Imports DMPa.modDmp
Imports ZenveLio
Imports CTRLTeltarexDotnet.FrxCollectionManagerDotnet
Imports TLSi_AssertionLibrary2
Partial Friend Class frmiris
    Inherits System.Windows.Forms.Form

    ' paramètres du porte-document et medecin pour la fse par Teltarex3
    Dim lireQrCode As Boolean = False
    ''' <summary>
    ''' Created with every frmiris instance, since VB runs field initializers right after
    ''' MyBase.New, so this form exists before any control of frmiris does.
    ''' </summary>
    Dim frmMedecin As New FrmIMT
    Dim dateExpAld As String = ""
    Dim dateRefusAld As String = ""
    ''' <summary>
    ''' Starts at -1 rather than 0, so a 0 stored later can be told apart from the untouched initial
    ''' state.
    ''' </summary>
    Dim medecinAld As Integer = -1

''' <summary>
''' DebuggerNonUserCode makes the debugger step over this constructor.
''' </summary>
<System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        ' Must stay the first statement, because the field initializers above only run after it
        ' and before InitializeComponent.
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()

    End Sub
    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
<System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' True only for an explicit Dispose call, not finalization, so only then are other managed
        ' objects released.
        If Disposing Then
            ' Guards against a components container that was never created.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        ' Runs whether or not Disposing is set, so the base form always releases its own
        ' resources.
        MyBase.Dispose(Disposing)
    End Sub

    ''' <summary>
    ''' WithEvents lets handlers bind to these fields with Handles clauses, and assigning a new
    ''' control to a field moves those handlers to the new control.
    ''' </summary>
    Public WithEvents fse_papier As System.Windows.Forms.Button
    Public WithEvents fse_iris As System.Windows.Forms.Button
    Public WithEvents fse_secu As System.Windows.Forms.Button
    Public WithEvents fse_visite As System.Windows.Forms.Button
    Public WithEvents fse_desynchro As System.Windows.Forms.Button
    Public WithEvents LabGestion As System.Windows.Forms.Label
    Public WithEvents pas_cps As System.Windows.Forms.Label
    Public WithEvents pas_vitale As System.Windows.Forms.Label
    Public WithEvents SSFrame9 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' Names ending in a numeric suffix, like this one and the _cald_ combo boxes, are separate
    ''' fields, not elements of a control array.
    ''' </summary>
    Public WithEvents _droits_amo_0 As System.Windows.Forms.CheckBox
    Public WithEvents _droits_amc_0 As System.Windows.Forms.CheckBox
    Public WithEvents SSFrame12 As System.Windows.Forms.GroupBox
    Public WithEvents TNumCarteVitale As System.Windows.Forms.TextBox
    Public WithEvents Ttypecarte As System.Windows.Forms.TextBox
    Public WithEvents Tdatefincarte As System.Windows.Forms.TextBox
    Public WithEvents _zz_63 As System.Windows.Forms.Label
    Public WithEvents _zz_62 As System.Windows.Forms.Label
    Public WithEvents _zz_61 As System.Windows.Forms.Label
    Public WithEvents SSFrame17 As System.Windows.Forms.GroupBox
    Public WithEvents _Tsituation_0 As System.Windows.Forms.TextBox
    Public WithEvents t_num_ss_cle As System.Windows.Forms.TextBox
    Public WithEvents date_naiss As System.Windows.Forms.TextBox
    Public WithEvents t_rang As System.Windows.Forms.TextBox
    Public WithEvents cqualite As System.Windows.Forms.ComboBox
    Public WithEvents t_num_ss As System.Windows.Forms.TextBox
    Public WithEvents TNomAssure As System.Windows.Forms.TextBox
    Public WithEvents cald_ssv As System.Windows.Forms.ComboBox
    Public WithEvents cimmatriculation As System.Windows.Forms.ComboBox
    Public WithEvents TPrenomAssure As System.Windows.Forms.TextBox
    Public WithEvents regime_alsace As System.Windows.Forms.CheckBox
    Public WithEvents BtnSiecle As System.Windows.Forms.Button
    Public WithEvents Label20 As System.Windows.Forms.Label
    Public WithEvents _zz_73 As System.Windows.Forms.Label
    Public WithEvents _zz_72 As System.Windows.Forms.Label
    Public WithEvents _zz_71 As System.Windows.Forms.Label
    Public WithEvents _zz_70 As System.Windows.Forms.Label
    Public WithEvents _zz_69 As System.Windows.Forms.Label
    Public WithEvents _zz_68 As System.Windows.Forms.Label
    Public WithEvents _zz_67 As System.Windows.Forms.Label
    Public WithEvents _zz_66 As System.Windows.Forms.Label
    Public WithEvents _zz_65 As System.Windows.Forms.Label
    Public WithEvents _z_3 As System.Windows.Forms.GroupBox
    Public WithEvents t_code_couverture As System.Windows.Forms.TextBox
    Public WithEvents cgestion As System.Windows.Forms.ComboBox
    Public WithEvents libelle As System.Windows.Forms.TextBox
    Public WithEvents ccentre As System.Windows.Forms.ComboBox
    Public WithEvents ccaisse As System.Windows.Forms.ComboBox
    Public WithEvents cregime As System.Windows.Forms.ComboBox
    Public WithEvents _zz_77 As System.Windows.Forms.Label
    Public WithEvents _zz_76 As System.Windows.Forms.Label
    Public WithEvents _zz_75 As System.Windows.Forms.Label
    Public WithEvents _zz_74 As System.Windows.Forms.Label
    Public WithEvents Label21 As System.Windows.Forms.Label
    Public WithEvents _z_4 As System.Windows.Forms.GroupBox
    Public WithEvents _SSFrame1_0 As System.Windows.Forms.GroupBox
    ''' <summary>
    ''' TabPage that holds controls declared here. Which controls it holds is set where the form is
    ''' laid out.
    ''' </summary>
    Public WithEvents _tabSesam_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents _cald_0 As System.Windows.Forms.ComboBox
    Public WithEvents _cald_2 As System.Windows.Forms.ComboBox
    Public WithEvents _cald_1 As System.Windows.Forms.ComboBox

End Class
