' Path helpers shared by the stand-ins of this project (Scripting, Shell32).
Friend Module Chemins
    ' The part of a path after its last "\" or "/" (a trailing one is ignored).
    Function Nom(chemin As String) As String
        Dim c = chemin.TrimEnd("\"c, "/"c)
        Return c.Substring(c.LastIndexOfAny({"\"c, "/"c}) + 1)
    End Function

    ' The attribute bits as the Scripting Runtime numbers them (System.IO's Normal is 0 there).
    Function Attributs(chemin As String) As Integer
        Return CInt(IO.File.GetAttributes(chemin)) And &HC3F
    End Function
End Module
