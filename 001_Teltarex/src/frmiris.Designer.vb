Partial Class frmiris
    Inherits System.Windows.Forms.Form
#Disable Warning IDE1006 ' Naming Styles
    Public WithEvents commentaire As System.Windows.Forms.TextBox
    Public WithEvents SSALDPapier As System.Windows.Forms.CheckBox
    Public WithEvents _zz_5 As System.Windows.Forms.Label
    Public WithEvents _zz_24 As System.Windows.Forms.Label
    Public WithEvents x_ald As System.Windows.Forms.GroupBox
    Public WithEvents caccord As System.Windows.Forms.ComboBox
    Public WithEvents T_origine As System.Windows.Forms.TextBox
    Public WithEvents date_piece As System.Windows.Forms.TextBox
    Public WithEvents cnature As System.Windows.Forms.ComboBox
    Public WithEvents cLibExo As System.Windows.Forms.ComboBox
    Public WithEvents date_amo As System.Windows.Forms.TextBox
    Public WithEvents caisse_amo As System.Windows.Forms.ComboBox
    Public WithEvents _droits_amo_1 As System.Windows.Forms.CheckBox
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents l_origine As System.Windows.Forms.Label
    Public WithEvents l_date As System.Windows.Forms.Label
    Public WithEvents lnature As System.Windows.Forms.Label
    Public WithEvents l_exo As System.Windows.Forms.Label
    Public WithEvents _zz_11 As System.Windows.Forms.Label
    Public WithEvents _ancien_num_ss_0 As System.Windows.Forms.Label
    Public WithEvents _zz_1 As System.Windows.Forms.Label
    Public WithEvents _zz_15 As System.Windows.Forms.Label
    Public WithEvents lamo As System.Windows.Forms.GroupBox
    Public WithEvents TdatedebAMO As System.Windows.Forms.TextBox
    Public WithEvents TCodeServAMO As System.Windows.Forms.TextBox
    Public WithEvents TdatefinAMO As System.Windows.Forms.TextBox
    Public WithEvents SSServAMOPapier As System.Windows.Forms.CheckBox
    Public WithEvents _Label2_6 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents _z_0 As System.Windows.Forms.GroupBox
    Public WithEvents _SSFrame1_1 As System.Windows.Forms.GroupBox
    Public WithEvents _tabSesam_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents tident_cmu As System.Windows.Forms.TextBox
    Public WithEvents date_fin_cmu As System.Windows.Forms.TextBox
    Public WithEvents camc As System.Windows.Forms.ComboBox
    Public WithEvents _BForceCmuMutuelle_0 As System.Windows.Forms.Button
    Public WithEvents _BForceCmuMutuelle_1 As System.Windows.Forms.Button
    Public WithEvents _BForceCmuMutuelle_2 As System.Windows.Forms.Button
    Public WithEvents _zz_27 As System.Windows.Forms.Label
    Public WithEvents _zz_26 As System.Windows.Forms.Label
    Public WithEvents _zz_4 As System.Windows.Forms.Label
    Public WithEvents _z_5 As System.Windows.Forms.GroupBox
    Public WithEvents TcontratSP As System.Windows.Forms.TextBox
    Public WithEvents Tidhote As System.Windows.Forms.TextBox
    Public WithEvents Troutage As System.Windows.Forms.TextBox
    Public WithEvents Tdomaine As System.Windows.Forms.TextBox
    Public WithEvents TTypeContrat As System.Windows.Forms.TextBox
    Public WithEvents TdatedebutAMC As System.Windows.Forms.TextBox
    Public WithEvents TIdassure As System.Windows.Forms.TextBox
    Public WithEvents t_ident_mutuelle As System.Windows.Forms.TextBox
#Enable Warning IDE1006 ' Naming Styles
End Class
