Option Compare Text

''' <summary>
''' The national health identifier (INS) on paper: its DataMatrix.
''' </summary>
Public Module accesINS

    ''' <summary>
    ''' The DataMatrix of the text, as an image of about taille millimetres drawn at x, y by the
    ''' caller; Nothing when the text cannot be encoded.
    ''' </summary>
    Public Function RenderDataMatrix(ByVal texte As String, ByVal x As Integer, ByVal y As Integer, ByVal taille As Integer) As Image
        If String.IsNullOrEmpty(texte) Then Return Nothing
        Try
            Dim ecrivain As New ZXing.BarcodeWriter()
            ecrivain.Format = ZXing.BarcodeFormat.DATA_MATRIX
            ecrivain.Options = New ZXing.Common.EncodingOptions With {.Width = taille * 12, .Height = taille * 12, .Margin = 0}
            Return ecrivain.Write(texte)
        Catch ex As Exception
            interneTeleservice.Log("RenderDataMatrix : " & ex.Message)
            Return Nothing
        End Try
    End Function

End Module
