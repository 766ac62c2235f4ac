Partial Friend Class frmcompta
    Inherits System.Windows.Forms.Form
#Region "Treillis Windows Form Designer generated code "
	Public WithEvents date_paie As System.Windows.Forms.TextBox
	Public WithEvents pointage As System.Windows.Forms.Button
	Public WithEvents Liste As System.Windows.Forms.ListBox
	Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents tout As System.Windows.Forms.GroupBox
    Public WithEvents auto_Renamed As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Public WithEvents tdate As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
    Public WithEvents z As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents TexteRTF As CTRLTeltarex.RichTextBoxPrintCtrl
#End Region
End Class
