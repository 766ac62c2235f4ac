Friend Partial Class frmdocument
    Inherits System.Windows.Forms.Form
#Region "Fenêtre Windows Form"
    Public WithEvents ordo_standard As System.Windows.Forms.ComboBox
    Public WithEvents _zz_0 As System.Windows.Forms.Panel
    Public WithEvents clasthe01 As System.Windows.Forms.ComboBox
    Public WithEvents tclasse As TextBox
    Public WithEvents anteriorite As System.Windows.Forms.Button
    Public WithEvents _recherche_1 As System.Windows.Forms.RadioButton
    Public WithEvents _recherche_0 As System.Windows.Forms.RadioButton
    Public WithEvents _zz_2 As System.Windows.Forms.Panel
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents pmesure As System.Windows.Forms.PictureBox
    Public WithEvents protection As protectionbouton
    Public WithEvents optimise As System.Windows.Forms.Button
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents renouvele_ordo As System.Windows.Forms.Button
    Public WithEvents _hr_0 As System.Windows.Forms.CheckBox
    Public WithEvents _hr_1 As System.Windows.Forms.CheckBox
    Public WithEvents standard As System.Windows.Forms.CheckBox
    Public WithEvents chronique As System.Windows.Forms.CheckBox
    Public WithEvents TMessage As System.Windows.Forms.TextBox
    Public WithEvents TDosage As System.Windows.Forms.TextBox
    Public WithEvents nposo As System.Windows.Forms.TextBox
    Public WithEvents nb_boite As System.Windows.Forms.TextBox
    Public WithEvents duree_poso As System.Windows.Forms.ComboBox
    Public WithEvents frequence_poso As System.Windows.Forms.ComboBox
    Public WithEvents unite_poso As System.Windows.Forms.ComboBox
    Public WithEvents nb_duree_poso As System.Windows.Forms.TextBox
    Public WithEvents nb_frequence_poso As System.Windows.Forms.TextBox
    Public WithEvents nb_unite_poso As System.Windows.Forms.TextBox
    Public WithEvents cposo As System.Windows.Forms.ComboBox
    Public WithEvents tpat As System.Windows.Forms.TextBox
    Public WithEvents tmed As System.Windows.Forms.TextBox
    Public WithEvents informations As System.Windows.Forms.Button
    Public WithEvents renouvele_poso As System.Windows.Forms.Button
    Public WithEvents chainage As System.Windows.Forms.Button
    Public WithEvents enr_poso As System.Windows.Forms.Button
    Public WithEvents nr As System.Windows.Forms.CheckBox
    Public WithEvents NS As System.Windows.Forms.CheckBox
    Public WithEvents tcontexte As System.Windows.Forms.TextBox
    Public WithEvents LDosage As Label
    Public WithEvents label_liste As Label
#End Region
End Class
