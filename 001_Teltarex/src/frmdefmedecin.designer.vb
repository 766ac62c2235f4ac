Partial Class frmdefmedecin
    Inherits System.Windows.Forms.Form

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()

        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        MdiParent = FrmMdi
        FrmMdi.Show()
    End Sub

    'La méthode substituée Dispose du formulaire pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'REMARQUE : la procédure suivante est requise par le Concepteur Windows Form
    'Elle peut être modifiée à l'aide du Concepteur Windows Form.  
    'Ne la modifiez pas à l'aide de l'éditeur de code.
    Public WithEvents texte As CTRLTeltarex.RichTextBoxPrintCtrl
    Public WithEvents l_en_tete As System.Windows.Forms.GroupBox
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents Tnumsituation2 As System.Windows.Forms.TextBox
    Public WithEvents _TNumIdFacture_1 As System.Windows.Forms.TextBox
    Public WithEvents initiales_rempla As System.Windows.Forms.TextBox
    Public WithEvents code_rempla As System.Windows.Forms.TextBox
    Public WithEvents crempla As System.Windows.Forms.ComboBox
    Public WithEvents nom_rempla As System.Windows.Forms.TextBox
    Public WithEvents prenom_rempla As System.Windows.Forms.TextBox
    Public WithEvents prescripteur_ratp_rempla As System.Windows.Forms.CheckBox
    Public WithEvents annule_remplacant As System.Windows.Forms.CheckBox
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents _Label4_1 As System.Windows.Forms.Label
    Public WithEvents _z_4 As System.Windows.Forms.Label
    Public WithEvents _z_5 As System.Windows.Forms.Label
    Public WithEvents _z_9 As System.Windows.Forms.Label
    Public WithEvents _z_8 As System.Windows.Forms.Label
    Public WithEvents _zzz_1 As System.Windows.Forms.GroupBox
    Public WithEvents cnom As System.Windows.Forms.ComboBox
    Public WithEvents prenom As System.Windows.Forms.TextBox
    Public WithEvents TSiren As System.Windows.Forms.TextBox
    Public WithEvents prescripteur_ratp As System.Windows.Forms.CheckBox
    Public WithEvents SAnnuleMedecin As System.Windows.Forms.CheckBox
    Public WithEvents Tnumsituation As System.Windows.Forms.TextBox
    Public WithEvents TLibsituation As System.Windows.Forms.TextBox
    Public WithEvents TCaisse As System.Windows.Forms.TextBox
    Public WithEvents TNumIdentification As System.Windows.Forms.TextBox
    Public WithEvents _TNumIdFacture_0 As System.Windows.Forms.TextBox
    Public WithEvents SSAutorisationCpe As System.Windows.Forms.CheckBox
    Public WithEvents ctarif As System.Windows.Forms.ComboBox
    Public WithEvents Cconvention As System.Windows.Forms.ComboBox
    Public WithEvents _code_1 As System.Windows.Forms.TextBox
    Public WithEvents Cspecialite As System.Windows.Forms.ComboBox
    Public WithEvents _code_0 As System.Windows.Forms.TextBox
    Public WithEvents initiales As System.Windows.Forms.TextBox
    Public WithEvents adr As System.Windows.Forms.TextBox
    Public WithEvents nom As System.Windows.Forms.TextBox
    Public WithEvents tDateDeb As System.Windows.Forms.TextBox
    Public WithEvents SSNouvelleInstall As System.Windows.Forms.CheckBox
    Public WithEvents SSSousMedicalise As System.Windows.Forms.CheckBox
    Public WithEvents labtdate As System.Windows.Forms.Label
    Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
    Public WithEvents SSOptionCoordination As System.Windows.Forms.CheckBox
    Public WithEvents _z_1 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents LabSitu As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents _Label4_0 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents l_code_compta As System.Windows.Forms.Label
    Public WithEvents lspecialite As System.Windows.Forms.Label
    Public WithEvents _z_6 As System.Windows.Forms.Label
    Public WithEvents _z_3 As System.Windows.Forms.Label
    Public WithEvents _z_2 As System.Windows.Forms.Label
End Class
