Partial Class Frmparametre
    Inherits System.Windows.Forms.Form
#Region "Code généré par le Concepteur Windows Form "
    Public WithEvents _TBasOrdo_0 As System.Windows.Forms.TextBox
    Public WithEvents _cc_2 As System.Windows.Forms.TextBox
    Public WithEvents _c_61 As System.Windows.Forms.CheckBox
    Public WithEvents _c_22 As System.Windows.Forms.CheckBox
    Public WithEvents _c_23 As System.Windows.Forms.CheckBox
    Public WithEvents _c_31 As System.Windows.Forms.CheckBox
    Public WithEvents _c_2 As System.Windows.Forms.CheckBox
    Public WithEvents _c_34 As System.Windows.Forms.CheckBox
    Public WithEvents _c_52 As System.Windows.Forms.CheckBox
    Public WithEvents _c_57 As System.Windows.Forms.CheckBox
    Public WithEvents _c_65 As System.Windows.Forms.CheckBox
    Public WithEvents _c_49 As System.Windows.Forms.CheckBox
    Public WithEvents _c_74 As System.Windows.Forms.CheckBox
    Public WithEvents _x_5 As System.Windows.Forms.Label
    Public WithEvents SSFrame18 As System.Windows.Forms.GroupBox
    Public WithEvents SSFrame16 As System.Windows.Forms.GroupBox
    Public WithEvents _sstab1_TabPage13 As System.Windows.Forms.TabPage
    Public WithEvents _c_70 As System.Windows.Forms.CheckBox
    Public WithEvents _c_71 As System.Windows.Forms.CheckBox
    Public WithEvents _c_72 As System.Windows.Forms.CheckBox
    Public WithEvents _c_73 As System.Windows.Forms.CheckBox
    Public WithEvents SSFrame36 As System.Windows.Forms.GroupBox
    Public WithEvents _sstab1_TabPage14 As System.Windows.Forms.TabPage
    Public WithEvents sstab1 As System.Windows.Forms.TabControl
    Public WithEvents tout As System.Windows.Forms.GroupBox
    Public WithEvents message As System.Windows.Forms.GroupBox
    Public WithEvents c As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents cc As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents parcourir As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents trestorelog As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents tsauve As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents tsauvelog As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents xoff As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents yoff As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents Option1 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    Public WithEvents optttx As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
#End Region
End Class
