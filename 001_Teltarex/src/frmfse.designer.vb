Partial Friend Class frmfse
    Inherits System.Windows.Forms.Form

    Public cidk(2) As System.Windows.Forms.ComboBox
    Public cprestation(5) As System.Windows.Forms.ComboBox

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form remplace la méthode Dispose pour nettoyer la liste des composants.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If components IsNot Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents t_message As System.Windows.Forms.TextBox
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents lmessage As System.Windows.Forms.GroupBox
    Public WithEvents _Prev_0 As System.Windows.Forms.CheckBox
    Public WithEvents _Prev_1 As System.Windows.Forms.CheckBox
    Public WithEvents _Prev_2 As System.Windows.Forms.CheckBox
    Public WithEvents _Prev_3 As System.Windows.Forms.CheckBox
    Public WithEvents _Prev_4 As System.Windows.Forms.CheckBox
    Public WithEvents _Prev_5 As System.Windows.Forms.CheckBox
    Public WithEvents _taux_0 As System.Windows.Forms.TextBox
    Public WithEvents _taux_1 As System.Windows.Forms.TextBox
    Public WithEvents _taux_2 As System.Windows.Forms.TextBox
    Public WithEvents _taux_3 As System.Windows.Forms.TextBox
    Public WithEvents _taux_4 As System.Windows.Forms.TextBox
    Public WithEvents _taux_5 As System.Windows.Forms.TextBox
    Public WithEvents _taux_6 As System.Windows.Forms.TextBox
    Public WithEvents _taux_7 As System.Windows.Forms.TextBox
    Public WithEvents _taux_8 As System.Windows.Forms.TextBox
    Public WithEvents _taux_9 As System.Windows.Forms.TextBox
    Public WithEvents _taux_10 As System.Windows.Forms.TextBox
    Public WithEvents _CFormuleAMCActe_9 As System.Windows.Forms.ComboBox
    Public WithEvents _CFormuleAMCActe_8 As System.Windows.Forms.ComboBox
    Public WithEvents _CFormuleAMCActe_7 As System.Windows.Forms.ComboBox
    Public WithEvents _CFormuleAMCActe_6 As System.Windows.Forms.ComboBox
    Public WithEvents _CQualif_5 As System.Windows.Forms.ComboBox
    Public WithEvents _CQualif_4 As System.Windows.Forms.ComboBox
    Public WithEvents _CQualif_3 As System.Windows.Forms.ComboBox
    Public WithEvents _CQualif_2 As System.Windows.Forms.ComboBox
    Public WithEvents _CQualif_1 As System.Windows.Forms.ComboBox
    Public WithEvents _CQualif_0 As System.Windows.Forms.ComboBox
    Public WithEvents _CFormuleAMCActe_5 As System.Windows.Forms.ComboBox
    Public WithEvents _CFormuleAMCActe_4 As System.Windows.Forms.ComboBox
    Public WithEvents _CFormuleAMCActe_3 As System.Windows.Forms.ComboBox
    Public WithEvents _CFormuleAMCActe_2 As System.Windows.Forms.ComboBox
    Public WithEvents _CFormuleAMCActe_1 As System.Windows.Forms.ComboBox
    Public WithEvents _CFormuleAMCActe_0 As System.Windows.Forms.ComboBox
    Public WithEvents _montant_rmbt_amo_5 As System.Windows.Forms.TextBox
    Public WithEvents _montant_rmbt_amo_4 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_5 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_4 As System.Windows.Forms.TextBox
    Public WithEvents _montant_5 As System.Windows.Forms.TextBox
    Public WithEvents _montant_4 As System.Windows.Forms.TextBox
    Public WithEvents _coeff_5 As System.Windows.Forms.TextBox
    Public WithEvents _coeff_4 As System.Windows.Forms.TextBox
    Public WithEvents _prix_unit_5 As System.Windows.Forms.TextBox
    Public WithEvents _montant_depassement_5 As System.Windows.Forms.TextBox
    Public WithEvents _Cprestation_5 As System.Windows.Forms.ComboBox
    Public WithEvents _montant_rmbt_amc_5 As System.Windows.Forms.TextBox
    Public WithEvents _cexo_tm_5 As System.Windows.Forms.ComboBox
    Public WithEvents _cexo_tm_7 As System.Windows.Forms.ComboBox
    Public WithEvents _cexo_tm_6 As System.Windows.Forms.ComboBox
    Public WithEvents _cexo_tm_4 As System.Windows.Forms.ComboBox
    Public WithEvents _cexo_tm_3 As System.Windows.Forms.ComboBox
    Public WithEvents _cexo_tm_2 As System.Windows.Forms.ComboBox
    Public WithEvents _cexo_tm_1 As System.Windows.Forms.ComboBox
    Public WithEvents _cexo_tm_10 As System.Windows.Forms.ComboBox
    Public WithEvents _cexo_tm_0 As System.Windows.Forms.ComboBox
    Public WithEvents _montant_amo_11 As System.Windows.Forms.TextBox
    Public WithEvents _montant_11 As System.Windows.Forms.TextBox
    Public WithEvents _montant_rmbt_amo_11 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_7 As System.Windows.Forms.TextBox
    Public WithEvents _montant_7 As System.Windows.Forms.TextBox
    Public WithEvents _montant_rmbt_amo_7 As System.Windows.Forms.TextBox
    Public WithEvents _montant_rmbt_amc_7 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_6 As System.Windows.Forms.TextBox
    Public WithEvents _montant_6 As System.Windows.Forms.TextBox
    Public WithEvents _montant_rmbt_amo_6 As System.Windows.Forms.TextBox
    Public WithEvents _montant_rmbt_amc_6 As System.Windows.Forms.TextBox
    Public WithEvents _montant_rmbt_amc_4 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_3 As System.Windows.Forms.TextBox
    Public WithEvents _montant_3 As System.Windows.Forms.TextBox
    Public WithEvents _montant_rmbt_amo_3 As System.Windows.Forms.TextBox
    Public WithEvents _montant_rmbt_amc_3 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_2 As System.Windows.Forms.TextBox
    Public WithEvents _montant_2 As System.Windows.Forms.TextBox
End Class
