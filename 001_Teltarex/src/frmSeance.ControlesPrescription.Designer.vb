Partial Class frmSeance
    Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
    Public WithEvents cnomenclature As System.Windows.Forms.ComboBox
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents tDateFin As System.Windows.Forms.TextBox
    Public WithEvents tDateDeb As System.Windows.Forms.TextBox
    Public WithEvents tDateP As System.Windows.Forms.TextBox
    Public WithEvents tNumIdMed As System.Windows.Forms.TextBox
    Public WithEvents tTelMed As System.Windows.Forms.TextBox
    Public WithEvents tNbSeance As System.Windows.Forms.TextBox
    Public WithEvents cMedecin As System.Windows.Forms.ComboBox
    Public WithEvents BDetailsMed As System.Windows.Forms.Button
    Public WithEvents Label9 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents LabDate As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents FrPrescription As System.Windows.Forms.GroupBox
    Public WithEvents cserie As System.Windows.Forms.ComboBox
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents BImpaye As System.Windows.Forms.Button
    Public WithEvents ajoute As System.Windows.Forms.Button
    Public WithEvents BRbmt As System.Windows.Forms.Button
    Public WithEvents BSuivi As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents BFacture As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents BEffaceSeance As System.Windows.Forms.Button
    Public WithEvents CheckComp As System.Windows.Forms.CheckBox
    Public WithEvents lPreview As System.Windows.Forms.ListBox
    Public WithEvents CheckImpH As System.Windows.Forms.CheckBox
    Public WithEvents CheckPlageH As System.Windows.Forms.CheckBox
    Public WithEvents cAvant As System.Windows.Forms.ComboBox
    Public WithEvents cDuree As System.Windows.Forms.ComboBox
    Public WithEvents HoraireImp As System.Windows.Forms.DateTimePicker
    Public WithEvents PlageH As System.Windows.Forms.DateTimePicker
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents DateFixe As AxMSComCtl2.AxMonthView
    Public WithEvents _Jour_1 As System.Windows.Forms.CheckBox
    Public WithEvents _Jour_2 As System.Windows.Forms.CheckBox
    Public WithEvents _Jour_3 As System.Windows.Forms.CheckBox
    Public WithEvents _Jour_4 As System.Windows.Forms.CheckBox
    Public WithEvents _Jour_5 As System.Windows.Forms.CheckBox
    Public WithEvents _Jour_6 As System.Windows.Forms.CheckBox
    Public WithEvents _Jour_7 As System.Windows.Forms.CheckBox
    Public WithEvents _Jour_0 As System.Windows.Forms.CheckBox
    Public WithEvents Ferie As System.Windows.Forms.CheckBox
    Public WithEvents FrJours As System.Windows.Forms.GroupBox
    Public WithEvents _Filtre_2 As System.Windows.Forms.RadioButton
#End Region
End Class
