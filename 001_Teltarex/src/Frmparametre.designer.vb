Partial Class Frmparametre
    Inherits System.Windows.Forms.Form

    Dim tdocu(100) As BasCommun.TypeDocument
    Dim t_base(7) As Object
    Dim cimprimante(4) As Object
    Dim police(4) As Object
    Dim taille(4) As Object
    Dim qualite(4) As Object
    Dim marge(7) As Object
    Dim marge_bas(7) As Object
    Dim marge_droite(7) As Object
    Dim marge_haut(7) As Object
    Dim marge_gauche(7) As Object
    Dim trestore(5) As Object
    Dim configOCTForm As New ZenveLio.frmConfigOCT

    <System.Diagnostics.DebuggerNonUserCode()>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        MdiParent = My.Forms.FrmMdi
        My.Forms.FrmMdi.Show()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Public WithEvents t_aide As System.Windows.Forms.PictureBox
    Public WithEvents _x_30 As System.Windows.Forms.Label
    Public WithEvents _t_base_1 As System.Windows.Forms.TextBox
    Public WithEvents _t_base_0 As System.Windows.Forms.TextBox
    Public WithEvents _t_base_5 As System.Windows.Forms.TextBox
    Public WithEvents t_mem_min As System.Windows.Forms.TextBox
    Public WithEvents _t_base_6 As System.Windows.Forms.TextBox
    Public WithEvents _t_base_7 As System.Windows.Forms.TextBox
    Public WithEvents t_chemin As System.Windows.Forms.TextBox
    Public WithEvents t_pgm As System.Windows.Forms.TextBox
    Public WithEvents txt_licence As System.Windows.Forms.TextBox
    Public WithEvents _x_18 As System.Windows.Forms.Label
    Public WithEvents _x_11 As System.Windows.Forms.Label
    Public WithEvents _x_10 As System.Windows.Forms.Label
    Public WithEvents t_date As System.Windows.Forms.Label
    Public WithEvents t_version As System.Windows.Forms.Label
    Public WithEvents _x_8 As System.Windows.Forms.Label
    Public WithEvents _x_20 As System.Windows.Forms.Label
    Public WithEvents SSFrame15 As System.Windows.Forms.GroupBox
    Public WithEvents modif_chemin As System.Windows.Forms.Button
    Public WithEvents _parcourir_6 As System.Windows.Forms.Button
    Public WithEvents _parcourir_5 As System.Windows.Forms.Button
    Public WithEvents _parcourir_1 As System.Windows.Forms.Button
    Public WithEvents _parcourir_0 As System.Windows.Forms.Button
    Public WithEvents s_journal As System.Windows.Forms.CheckBox
    Public WithEvents _parcourir_7 As System.Windows.Forms.Button
    Public WithEvents _x_1 As System.Windows.Forms.Label
    Public WithEvents _x_2 As System.Windows.Forms.Label
    Public WithEvents _x_15 As System.Windows.Forms.Label
    Public WithEvents _x_13 As System.Windows.Forms.Label
    Public WithEvents _x_73 As System.Windows.Forms.Label
    Public WithEvents _x_19 As System.Windows.Forms.Label
    Public WithEvents _sstab1_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents _c_59 As System.Windows.Forms.CheckBox
    Public WithEvents _trestore_0 As System.Windows.Forms.TextBox
    Public WithEvents _trestore_1 As System.Windows.Forms.TextBox
    Public WithEvents _trestore_2 As System.Windows.Forms.TextBox
    Public WithEvents _trestore_3 As System.Windows.Forms.TextBox
    Public WithEvents _trestore_4 As System.Windows.Forms.TextBox
    Public WithEvents _trestorelog_4 As System.Windows.Forms.TextBox
    Public WithEvents _trestorelog_3 As System.Windows.Forms.TextBox
    Public WithEvents _trestorelog_2 As System.Windows.Forms.TextBox
    Public WithEvents _trestorelog_1 As System.Windows.Forms.TextBox
    Public WithEvents _trestorelog_0 As System.Windows.Forms.TextBox
    Public WithEvents _trestore_5 As System.Windows.Forms.TextBox
    Public WithEvents _trestorelog_5 As System.Windows.Forms.TextBox
    Public WithEvents _x_32 As System.Windows.Forms.Label
    Public WithEvents _x_34 As System.Windows.Forms.Label
    Public WithEvents SSFrame2 As System.Windows.Forms.GroupBox
    Public WithEvents _tsauve_0 As System.Windows.Forms.TextBox
    Public WithEvents _tsauve_1 As System.Windows.Forms.TextBox
    Public WithEvents _tsauve_2 As System.Windows.Forms.TextBox
    Public WithEvents _tsauve_3 As System.Windows.Forms.TextBox
    Public WithEvents _tsauve_4 As System.Windows.Forms.TextBox
    Public WithEvents _tsauvelog_4 As System.Windows.Forms.TextBox
    Public WithEvents _tsauvelog_3 As System.Windows.Forms.TextBox
    Public WithEvents _tsauvelog_2 As System.Windows.Forms.TextBox
    Public WithEvents _tsauvelog_1 As System.Windows.Forms.TextBox
    Public WithEvents _tsauvelog_0 As System.Windows.Forms.TextBox
    Public WithEvents _tsauve_5 As System.Windows.Forms.TextBox
    Public WithEvents _tsauvelog_5 As System.Windows.Forms.TextBox
    Public WithEvents _x_31 As System.Windows.Forms.Label
    Public WithEvents _x_33 As System.Windows.Forms.Label
    Public WithEvents SSFrame1 As System.Windows.Forms.GroupBox
    Public WithEvents _sstab1_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents _c_63 As System.Windows.Forms.CheckBox
    Public WithEvents _c_62 As System.Windows.Forms.CheckBox
    Public WithEvents _c_26 As System.Windows.Forms.CheckBox
    Public WithEvents WinSocket As System.Windows.Forms.CheckBox
    Public WithEvents _c_21 As System.Windows.Forms.CheckBox
    Public WithEvents _c_13 As System.Windows.Forms.CheckBox
    Public WithEvents multi_utilisateur As System.Windows.Forms.CheckBox
    Public WithEvents txt_time_out As System.Windows.Forms.TextBox
    Public WithEvents _sstab1_TabPage2 As System.Windows.Forms.TabPage
    Public WithEvents xoff_feuille_soins As System.Windows.Forms.TextBox
End Class
