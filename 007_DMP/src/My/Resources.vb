' Gives the DMP screens their button, state and logo pictures as read-only properties in two
' sizes: 20 by 20 for the small buttons and icons, and 50 by 60 for the large action buttons and
' logos.
Namespace My.Resources

    ''' <summary>
    ''' The pictures of the DMP screens (buttons, states, logos). Their art did not come with the
    ''' sources: each is a blank placeholder of its size.
    ''' </summary>
    Friend Module Resources

        ''' <summary>
        ''' Each getter builds a new Bitmap on every read, so two reads of the same property give
        ''' two distinct objects. A caller that reads one repeatedly allocates a bitmap each time
        ''' and must dispose of any bitmap it keeps.
        ''' </summary>
        Friend ReadOnly Property ARW02RT As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

        Friend ReadOnly Property BoutonAction_Alimenter20x20 As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

        ''' <summary>
        ''' This is one of the four 50 by 60 pictures, with BoutonDMPcompatible_noir50x60,
        ''' dmp_dalneria and dmp_fisi; every other property here is 20 by 20.
        ''' </summary>
        Friend ReadOnly Property BoutonAction_Alimenter_50x60 As Bitmap
            Get
                Return New Bitmap(50, 60)
            End Get
        End Property

        Friend ReadOnly Property BoutonAction_Consulter20x20 As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

        Friend ReadOnly Property BoutonDMP_PSautorise20x20 As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

        Friend ReadOnly Property BoutonDMP_PSnonAutorise20x20 As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

        Friend ReadOnly Property BoutonDMP_ferme_20x20 As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

        Friend ReadOnly Property BoutonDMP_nonCree20x20 As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

        Friend ReadOnly Property BoutonDMPcompatible_noir50x60 As Bitmap
            Get
                Return New Bitmap(50, 60)
            End Get
        End Property

        Friend ReadOnly Property BoutonGenerique_20x20 As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

        ''' <summary>
        ''' Invalid and valid, like update and update2, are separate properties that each return
        ''' their own new bitmap, so none shares an instance with another.
        ''' </summary>
        Friend ReadOnly Property Invalid As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

        Friend ReadOnly Property dmp_dalneria As Bitmap
            Get
                Return New Bitmap(50, 60)
            End Get
        End Property

        Friend ReadOnly Property dmp_fisi As Bitmap
            Get
                Return New Bitmap(50, 60)
            End Get
        End Property

        Friend ReadOnly Property ecran_recherche As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

        Friend ReadOnly Property loupe2 As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

        Friend ReadOnly Property update As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

        Friend ReadOnly Property update2 As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

        Friend ReadOnly Property valid As Bitmap
            Get
                Return New Bitmap(20, 20)
            End Get
        End Property

    End Module

End Namespace
