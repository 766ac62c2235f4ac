''' <summary>
''' Check box of the forms; all it is asked for is a CheckBox's.
''' </summary>
Public Class Altysecheck
    Inherits CheckBox
End Class
