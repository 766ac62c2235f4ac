Partial Class frmdefssv
    Inherits System.Windows.Forms.Form
#Region "Code généré par le Concepteur Windows Form "
    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        'Cet appel est requis par le Concepteur Windows Form.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        Me.MdiParent = FrmMdi
        FrmMdi.Show()
    End Sub
    'La procédure substituée Dispose est requise pour le Concepteur Windows Form
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    Public WithEvents cspecialite As System.Windows.Forms.ComboBox
    Public WithEvents nom_specialite As System.Windows.Forms.TextBox
    Public WithEvents lprestation As System.Windows.Forms.ListBox
    Public WithEvents _z_4 As System.Windows.Forms.GroupBox
    Public WithEvents date_ssv_pr As System.Windows.Forms.TextBox
    Public WithEvents nuit_av As System.Windows.Forms.TextBox
    Public WithEvents dimanche_av As System.Windows.Forms.TextBox
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents S_date_av As System.Windows.Forms.GroupBox
    Public WithEvents dimanche_ap As System.Windows.Forms.TextBox
    Public WithEvents nuit_ap As System.Windows.Forms.TextBox
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents s_date_ap As System.Windows.Forms.GroupBox
    Public WithEvents _Label8_3 As System.Windows.Forms.Label
    Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
    Public WithEvents agree As CTRLTeltarex.Altysecheck
    Public WithEvents SSFrame5 As System.Windows.Forms.GroupBox
    Public WithEvents _ssv_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents _nom_1 As Label
    Public WithEvents _version_1 As Label
    Public WithEvents _tdate_1 As Label
    Public WithEvents _checksum_1 As Label
    Public WithEvents _Label3_14 As Label
    Public WithEvents _Label3_13 As Label
    Public WithEvents _Label3_12 As Label
    Public WithEvents _Label3_11 As Label
    Public WithEvents _logiciel_1 As System.Windows.Forms.GroupBox
    Public WithEvents _checksum_0 As Label
    Public WithEvents _tdate_0 As Label
    Public WithEvents _version_0 As Label
    Public WithEvents _nom_0 As Label
    Public WithEvents _Label3_10 As Label
    Public WithEvents _Label3_9 As Label
    Public WithEvents _Label3_8 As Label
    Public WithEvents _Label3_7 As Label
    Public WithEvents _logiciel_0 As System.Windows.Forms.GroupBox
    Public WithEvents File As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents clecteur As System.Windows.Forms.ComboBox
    Public WithEvents maj_soft As System.Windows.Forms.Button
    Public WithEvents marque As System.Windows.Forms.Label
    Public WithEvents ltype As System.Windows.Forms.Label
    Public WithEvents num_serie As System.Windows.Forms.Label
    Public WithEvents os As System.Windows.Forms.Label
    Public WithEvents _Label3_3 As Label
    Public WithEvents _Label3_4 As Label
    Public WithEvents _Label3_5 As Label
    Public WithEvents _Label3_6 As Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents BTest As System.Windows.Forms.Button
    Public WithEvents BConfig As System.Windows.Forms.Button
    Public WithEvents num_version_galss As Label
    Public WithEvents num_version_pss As Label
    Public WithEvents num_version_ssv As Label
    Public WithEvents lNumVersionBiblio As Label
    Public WithEvents lNumVersionTables As Label
    Public WithEvents lFichierScript As Label
    Public WithEvents lLibelleTables As Label
    Public WithEvents lVersionServeur As Label
    Public WithEvents LversionGestion As Label
    Public WithEvents LversionClient As Label
    Public WithEvents lVersionBiblioGalss As Label
    Public WithEvents _Label3_19 As Label
    Public WithEvents _Label3_20 As Label
    Public WithEvents _Label3_21 As Label
#End Region
End Class
