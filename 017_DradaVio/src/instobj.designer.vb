Partial Class instobj
    Inherits System.Windows.Forms.Form

    Public WithEvents Check1 As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents CheckOM As Microsoft.VisualBasic.Compatibility.VB6.CheckBoxArray
    Public WithEvents Frame5 As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Public WithEvents Option1 As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
End Class
