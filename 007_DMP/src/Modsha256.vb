Option Compare Text

Module Modsha256

    ''' <summary>
    ''' SHA-256 of the text's bytes (the text is ASCII: letters and digits), as 64 lowercase
    ''' hexadecimal digits.
    ''' </summary>
    Public Function SHA256(ByVal texte As String) As String
        Using algo As Security.Cryptography.SHA256 = Security.Cryptography.SHA256.Create()
            Dim hache As Byte() = algo.ComputeHash(Text.Encoding.ASCII.GetBytes(texte))
            Return BitConverter.ToString(hache).Replace("-", "").ToLowerInvariant()
        End Using
    End Function

End Module
