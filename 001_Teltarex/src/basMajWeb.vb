''' <summary>
''' Holds one program-wide string field; the module has no logic.
''' </summary>
Module basMajWeb
    Public p_strTimeOutedIDEvents As String
End Module
