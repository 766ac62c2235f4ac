Partial Class frmSeance
    Inherits System.Windows.Forms.Form

    Public WithEvents _Filtre_1 As System.Windows.Forms.RadioButton
    Public WithEvents FrDate As System.Windows.Forms.GroupBox
    Public WithEvents BAjoutSeance As System.Windows.Forms.RadioButton
    Public WithEvents BModifSeance As System.Windows.Forms.RadioButton
    Public WithEvents FrPlannif As System.Windows.Forms.GroupBox
    Public WithEvents _Onglet_TabPage0 As System.Windows.Forms.TabPage
    Public WithEvents tNbTLA As System.Windows.Forms.TextBox
    Public WithEvents cExecutant As System.Windows.Forms.ComboBox
    Public WithEvents tNbPlanif As System.Windows.Forms.TextBox
    Public WithEvents tNbPointe As System.Windows.Forms.TextBox
    Public WithEvents lSeances As AxMSFlexGridLib.AxMSFlexGrid
    Public WithEvents CheckMaskSeance As System.Windows.Forms.CheckBox
    Public WithEvents Label12 As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label10 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents LabSPlanif As System.Windows.Forms.Label
    Public WithEvents LabSEff As System.Windows.Forms.Label
    Public WithEvents FrListSeance As System.Windows.Forms.GroupBox
    Public WithEvents _Onglet_TabPage1 As System.Windows.Forms.TabPage
    Public WithEvents Onglet As System.Windows.Forms.TabControl
    Public WithEvents TMessage As System.Windows.Forms.TextBox
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
    Public WithEvents lmessage As System.Windows.Forms.Panel
    Public WithEvents BNomen As System.Windows.Forms.Button
    Public WithEvents BPointe As System.Windows.Forms.Button
    Public WithEvents BCompActe As System.Windows.Forms.Button
    Public WithEvents BCloture As System.Windows.Forms.Button
    Public WithEvents CheckAfficheCloture As System.Windows.Forms.CheckBox
    Public WithEvents LabInfo As System.Windows.Forms.Label
    Public WithEvents tout As System.Windows.Forms.Panel
    Public WithEvents Filtre As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
End Class
