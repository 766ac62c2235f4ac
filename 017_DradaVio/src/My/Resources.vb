Namespace My.Resources

    ''' <summary>
    ''' The pictures of the installer. Their art did not come with the sources: each is a blank
    ''' placeholder.
    ''' </summary>
    Friend Module Resources
        ''' <summary>
        ''' Logo shown on the progress windows when the product is TELTAREX.
        ''' </summary>
        Friend ReadOnly Property Teltarex_logo_couleur As Bitmap
            Get
                Return New Bitmap(488, 60)
            End Get
        End Property
    End Module

End Namespace
