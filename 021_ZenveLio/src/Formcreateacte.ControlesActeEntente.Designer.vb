Namespace ZenveLio
Partial Class Formcreateacte
    Inherits System.Windows.Forms.Form

    Public WithEvents Option4 As System.Windows.Forms.RadioButton
    Public WithEvents Option3 As System.Windows.Forms.RadioButton
    Public WithEvents Frame8 As System.Windows.Forms.GroupBox
    Public WithEvents Check28 As System.Windows.Forms.CheckBox
    Public WithEvents Combogfd As System.Windows.Forms.ComboBox
    Public WithEvents Combogfg As System.Windows.Forms.ComboBox
    Public WithEvents Combonomenc As System.Windows.Forms.ComboBox
    Public WithEvents Label17 As System.Windows.Forms.Label
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents Framecategorie As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage3 As System.Windows.Forms.TabPage
    Public WithEvents Check22 As System.Windows.Forms.CheckBox
    Public WithEvents Check21 As System.Windows.Forms.CheckBox
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents Check23 As System.Windows.Forms.CheckBox
    Public WithEvents Check24 As System.Windows.Forms.CheckBox
    Public WithEvents Check25 As System.Windows.Forms.CheckBox
    Public WithEvents Check26 As System.Windows.Forms.CheckBox
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents _SSTab1_TabPage4 As System.Windows.Forms.TabPage
    Public WithEvents Check27 As System.Windows.Forms.CheckBox
    Public WithEvents Checksmg As System.Windows.Forms.CheckBox
    Public WithEvents _SSTab1_TabPage5 As System.Windows.Forms.TabPage
    Public WithEvents SSTab1 As System.Windows.Forms.TabControl
    Public WithEvents Text3 As System.Windows.Forms.TextBox
    Public WithEvents Text6 As System.Windows.Forms.TextBox
    Public WithEvents Text2 As System.Windows.Forms.TextBox
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Command2 As System.Windows.Forms.Button
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
End Class
End Namespace
