Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Class frmdefvar
    Inherits System.Windows.Forms.Form

    Public WithEvents lprix_ss As System.Windows.Forms.Label
    Public WithEvents Options As System.Windows.Forms.GroupBox
    Public WithEvents tout As System.Windows.Forms.GroupBox
    Public WithEvents choix As TextBoxArray
    Public WithEvents classe As RadioButtonArray
    Public WithEvents rmo As RadioButtonArray
End Class
