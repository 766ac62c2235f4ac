Partial Class frmdefssv
    Inherits System.Windows.Forms.Form

    Public WithEvents TTypeRegime As System.Windows.Forms.TextBox
    Public WithEvents _BAjouter_0 As System.Windows.Forms.Button
    Public WithEvents TNomRegime As System.Windows.Forms.TextBox
    Public WithEvents TCodeRegime As System.Windows.Forms.TextBox
    Public WithEvents Cregime As System.Windows.Forms.ComboBox
    Public WithEvents _BSupprimer_0 As System.Windows.Forms.Button
    Public WithEvents _Label15_2 As System.Windows.Forms.Label
    Public WithEvents _Label15_1 As System.Windows.Forms.Label
    Public WithEvents _Label15_0 As System.Windows.Forms.Label
    Public WithEvents SSFrame4 As System.Windows.Forms.GroupBox
    Public WithEvents _ssv_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents BSupprTLA As System.Windows.Forms.Button
    Public WithEvents GridTla As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents _Label15_17 As System.Windows.Forms.Label
    Public WithEvents _Label15_16 As System.Windows.Forms.Label
    Public WithEvents _Label15_15 As System.Windows.Forms.Label
    Public WithEvents _Label15_14 As System.Windows.Forms.Label
    Public WithEvents _Label15_13 As System.Windows.Forms.Label
    Public WithEvents _Label15_12 As System.Windows.Forms.Label
    Public WithEvents SSFrame9 As System.Windows.Forms.GroupBox
    Public WithEvents _ssv_TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents ssv As System.Windows.Forms.TabControl
    Public WithEvents enregistre As System.Windows.Forms.Button
    Public WithEvents retour As System.Windows.Forms.Button
    Public WithEvents imprime As System.Windows.Forms.Button
    Public WithEvents annule As System.Windows.Forms.Button
    Public WithEvents ajoute As System.Windows.Forms.Button
    Public WithEvents efface As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.Panel
    Public WithEvents Label15 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label8 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents checksum As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents logiciel As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents nom As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents tdate As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents version As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents x As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
End Class
