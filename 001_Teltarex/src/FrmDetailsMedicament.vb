''' <summary>
''' Declares a public class that has no members or logic of its own here.
''' </summary>
Public Class FrmDetailsMedicament

End Class
