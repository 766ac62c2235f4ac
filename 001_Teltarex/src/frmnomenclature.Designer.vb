Partial Friend Class frmnomenclature
    Inherits System.Windows.Forms.Form

    Private majEcran As Boolean = False
    Private flg_protection_consult As Boolean = False
    Public cprestation(5) As System.Windows.Forms.ComboBox

    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents TtexteActe As System.Windows.Forms.TextBox
    Public WithEvents remarque As System.Windows.Forms.Label
    Public WithEvents _zz_1 As System.Windows.Forms.GroupBox
    Public WithEvents _montant_rmbt_amo_12 As System.Windows.Forms.TextBox
    Public WithEvents _montant_rmbt_amc_12 As System.Windows.Forms.TextBox
    Public WithEvents Cnom As System.Windows.Forms.ComboBox
    Public WithEvents _montant_depassement_7 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_9 As System.Windows.Forms.TextBox
    Public WithEvents _montant_9 As System.Windows.Forms.TextBox
    Public WithEvents _nb_km_2 As System.Windows.Forms.TextBox
    Public WithEvents _cidk_2 As System.Windows.Forms.ComboBox
    Public WithEvents _montant_depassement_9 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_8 As System.Windows.Forms.TextBox
    Public WithEvents _montant_8 As System.Windows.Forms.TextBox
    Public WithEvents _nb_km_1 As System.Windows.Forms.TextBox
    Public WithEvents _cidk_1 As System.Windows.Forms.ComboBox
    Public WithEvents _montant_depassement_8 As System.Windows.Forms.TextBox
    Public WithEvents _montant_depassement_6 As System.Windows.Forms.TextBox
    Public WithEvents cidf As System.Windows.Forms.ComboBox
    Public WithEvents _cidk_0 As System.Windows.Forms.ComboBox
    Public WithEvents _nb_km_0 As System.Windows.Forms.TextBox
    Public WithEvents _montant_6 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_6 As System.Windows.Forms.TextBox
    Public WithEvents _montant_7 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_7 As System.Windows.Forms.TextBox
    Public WithEvents _montant_depassement_10 As System.Windows.Forms.TextBox
    Public WithEvents Ccomplement As System.Windows.Forms.ComboBox
    Public WithEvents _montant_10 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_10 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_5 As System.Windows.Forms.TextBox
    Public WithEvents _montant_5 As System.Windows.Forms.TextBox
    Public WithEvents _coeff_5 As System.Windows.Forms.TextBox
    Public WithEvents _Cprestation_5 As System.Windows.Forms.ComboBox
    Public WithEvents _montant_depassement_5 As System.Windows.Forms.TextBox
    Public WithEvents _montant_depassement_11 As System.Windows.Forms.TextBox
    Public WithEvents _montant_depassement_4 As System.Windows.Forms.TextBox
    Public WithEvents _montant_depassement_3 As System.Windows.Forms.TextBox
    Public WithEvents _montant_depassement_2 As System.Windows.Forms.TextBox
    Public WithEvents _montant_depassement_1 As System.Windows.Forms.TextBox
    Public WithEvents _montant_depassement_0 As System.Windows.Forms.TextBox
    Public WithEvents _Cprestation_1 As System.Windows.Forms.ComboBox
    Public WithEvents _coeff_1 As System.Windows.Forms.TextBox
    Public WithEvents _Cprestation_2 As System.Windows.Forms.ComboBox
    Public WithEvents _coeff_2 As System.Windows.Forms.TextBox
    Public WithEvents _Cprestation_3 As System.Windows.Forms.ComboBox
    Public WithEvents _coeff_3 As System.Windows.Forms.TextBox
    Public WithEvents _Cprestation_4 As System.Windows.Forms.ComboBox
    Public WithEvents _coeff_4 As System.Windows.Forms.TextBox
    Public WithEvents _Cprestation_0 As System.Windows.Forms.ComboBox
    Public WithEvents _coeff_0 As System.Windows.Forms.TextBox
    Public WithEvents _montant_0 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_0 As System.Windows.Forms.TextBox
    Public WithEvents _montant_1 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_1 As System.Windows.Forms.TextBox
    Public WithEvents _montant_2 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_2 As System.Windows.Forms.TextBox
    Public WithEvents _montant_3 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_3 As System.Windows.Forms.TextBox
    Public WithEvents _montant_4 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_4 As System.Windows.Forms.TextBox
    Public WithEvents _montant_11 As System.Windows.Forms.TextBox
    Public WithEvents _montant_amo_11 As System.Windows.Forms.TextBox
    Public WithEvents _Label2_5 As System.Windows.Forms.Label
    Public WithEvents _Label2_4 As System.Windows.Forms.Label
    Public WithEvents _Label2_3 As System.Windows.Forms.Label
    Public WithEvents _Label2_2 As System.Windows.Forms.Label
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents _LabNum_7 As System.Windows.Forms.Label
    Public WithEvents _LabNum_6 As System.Windows.Forms.Label
    Public WithEvents _LabNum_5 As System.Windows.Forms.Label
End Class
