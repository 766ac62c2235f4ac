Partial Class FrmOrdonnance
    Inherits System.Windows.Forms.Form

    Public WithEvents _CClasse_3 As System.Windows.Forms.ComboBox
    Public WithEvents _CClasse_2 As System.Windows.Forms.ComboBox
    Public WithEvents _CClasse_1 As System.Windows.Forms.ComboBox
    Public WithEvents _CClasse_0 As System.Windows.Forms.ComboBox
    Public WithEvents FClasse As System.Windows.Forms.GroupBox
    Public WithEvents Ldateprescription As System.Windows.Forms.Label
    Public WithEvents Tout As System.Windows.Forms.GroupBox
    Public WithEvents pmesure As System.Windows.Forms.PictureBox
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents TMessage As System.Windows.Forms.Label
    Public WithEvents LMessage As System.Windows.Forms.Panel
    Public WithEvents CClasse As Microsoft.VisualBasic.Compatibility.VB6.ComboBoxArray
End Class
