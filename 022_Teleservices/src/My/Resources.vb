Namespace My.Resources

    ''' <summary>
    ''' The pictures of the library. Their art did not come with the sources: each is a blank
    ''' placeholder of its size.
    ''' </summary>
    Friend Module Resources
        ''' <summary>
        ''' Heading of the printed receipt of a declaration of the doctor.
        ''' </summary>
        Friend ReadOnly Property DMTi_libelle_01 As Bitmap
            Get
                Return New Bitmap(300, 60)
            End Get
        End Property

        ''' <summary>
        ''' Background of the window of the QR code reader.
        ''' </summary>
        Friend ReadOnly Property lectQrCode As Bitmap
            Get
                Return New Bitmap(64, 64)
            End Get
        End Property
    End Module

End Namespace
