Partial Class frmdocument
    Inherits System.Windows.Forms.Form

    Public WithEvents label_boite As Label
    Public WithEvents frame_poso As Panel
    Public WithEvents lnom As ListBox
    Public WithEvents tout As Panel
End Class
