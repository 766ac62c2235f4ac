Partial Class frmrecette
    Inherits System.Windows.Forms.Form

    Public WithEvents _zz_1 As System.Windows.Forms.Button
    Public WithEvents tout As System.Windows.Forms.Panel
End Class
