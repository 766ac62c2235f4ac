Partial Class frmbio
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        libelle = New System.Windows.Forms.Label(32) {}
        indexCVariableLoc = -1
        FlgMajEnr = False
        tooltipSaisie = New System.Windows.Forms.ToolTip()
        InitializeComponent()
        MdiParent = My.Forms.FrmMdi
        My.Forms.FrmMdi.Show()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents t_message As System.Windows.Forms.TextBox
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents lmessage As System.Windows.Forms.GroupBox
    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents cvariable As ComboBox
    Public WithEvents date_preleve As TextBox
    Public WithEvents bio_com As TextBox
    Public WithEvents _y_8 As Label
    Public WithEvents _x_3 As GroupBox
    Public WithEvents cnom As System.Windows.Forms.ComboBox
    Public WithEvents _saisie_32 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_21 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_10 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_0 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_1 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_2 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_3 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_4 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_5 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_6 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_7 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_8 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_9 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_20 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_19 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_18 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_17 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_16 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_15 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_14 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_13 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_12 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_31 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_30 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_29 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_28 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_27 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_26 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_25 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_24 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_23 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_22 As System.Windows.Forms.TextBox
    Public WithEvents _saisie_11 As System.Windows.Forms.TextBox
    Public WithEvents _unite_32 As System.Windows.Forms.Button
    Public WithEvents _libelle_32 As System.Windows.Forms.Label
    Public WithEvents _unite_21 As System.Windows.Forms.Button
    Public WithEvents _libelle_21 As System.Windows.Forms.Label
    Public WithEvents _unite_10 As System.Windows.Forms.Button
    Public WithEvents _libelle_10 As System.Windows.Forms.Label
    Public WithEvents _unite_0 As System.Windows.Forms.Button
    Public WithEvents _libelle_0 As System.Windows.Forms.Label
    Public WithEvents _unite_1 As System.Windows.Forms.Button
    Public WithEvents _libelle_1 As System.Windows.Forms.Label
    Public WithEvents _unite_2 As System.Windows.Forms.Button
    Public WithEvents _libelle_2 As System.Windows.Forms.Label
    Public WithEvents _unite_3 As System.Windows.Forms.Button
    Public WithEvents _libelle_3 As System.Windows.Forms.Label
    Public WithEvents _unite_4 As System.Windows.Forms.Button
    Public WithEvents _libelle_4 As System.Windows.Forms.Label
    Public WithEvents _unite_5 As System.Windows.Forms.Button
    Public WithEvents _libelle_5 As System.Windows.Forms.Label
    Public WithEvents _unite_6 As System.Windows.Forms.Button
    Public WithEvents _libelle_6 As System.Windows.Forms.Label
    Public WithEvents _unite_7 As System.Windows.Forms.Button
    Public WithEvents _libelle_7 As System.Windows.Forms.Label
    Public WithEvents _unite_8 As System.Windows.Forms.Button
    Public WithEvents _libelle_8 As System.Windows.Forms.Label
    Public WithEvents _unite_9 As System.Windows.Forms.Button
    Public WithEvents _libelle_9 As System.Windows.Forms.Label
    Public WithEvents _libelle_20 As System.Windows.Forms.Label
    Public WithEvents _unite_20 As System.Windows.Forms.Button
End Class
