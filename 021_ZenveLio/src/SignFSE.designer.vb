Namespace ZenveLio
Partial Class SignFSE
    Inherits System.Windows.Forms.Form

    Public WithEvents cDateFSE As System.Windows.Forms.TextBox
    Public WithEvents comboPrat As System.Windows.Forms.ComboBox
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents Command1 As System.Windows.Forms.Button
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Frameactualites As System.Windows.Forms.GroupBox
    Public WithEvents Timerconnexion As System.Windows.Forms.Timer
    Public WithEvents PicChecked As System.Windows.Forms.PictureBox
    Public WithEvents bTLA7 As System.Windows.Forms.Button
    Public WithEvents bTLA2 As System.Windows.Forms.Button
    Public WithEvents bTLA4 As System.Windows.Forms.Button
    Public WithEvents bTLA5 As System.Windows.Forms.Button
    Public WithEvents bTLA8 As System.Windows.Forms.Button
    Public WithEvents bTLA1 As System.Windows.Forms.Button
    Public WithEvents bTLA3 As System.Windows.Forms.Button
    Public WithEvents bTLA6 As System.Windows.Forms.Button
    Public WithEvents bTrans As System.Windows.Forms.Button
    Public WithEvents btok As System.Windows.Forms.Button
    Public WithEvents bSigner As System.Windows.Forms.Button
    Public WithEvents bAuto As System.Windows.Forms.Button
    Public WithEvents bDelete As System.Windows.Forms.Button
    Public WithEvents bImpARL As System.Windows.Forms.Button
    Public WithEvents Timer1 As System.Windows.Forms.Timer
    Public WithEvents bEnvoi As System.Windows.Forms.Button
    Public WithEvents bRien As System.Windows.Forms.Button
    Public WithEvents bARL As System.Windows.Forms.Button
End Class
End Namespace
