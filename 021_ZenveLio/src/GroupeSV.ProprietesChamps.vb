Option Strict Off
Option Explicit On

Namespace ZenveLio

''' <summary>
''' The other names the library's code uses for a field of the group (Fields, Item,
''' ValeurDeLaZone, Idents, Etiq are all Champ), and the group types of the quotes.
''' </summary>
Partial Public Class GroupeSV

    Public Enum typeGroupe
        Devis1410 = 1410
        Devis1610 = 1610
        Devis1910 = 1910
    End Enum

    Public Property Fields(ByVal index_base0 As Integer) As String
        Get
            Return Champ(index_base0)
        End Get
        Set(ByVal value As String)
            Champ(index_base0) = value
        End Set
    End Property

    Public Property Item(ByVal index_base0 As Integer) As String
        Get
            Return Champ(index_base0)
        End Get
        Set(ByVal value As String)
            Champ(index_base0) = value
        End Set
    End Property

    Public ReadOnly Property ValeurDeLaZone(ByVal index_base0 As Integer) As String
        Get
            Return Champ(index_base0)
        End Get
    End Property

    Public ReadOnly Property Idents(ByVal index_base0 As Integer) As String
        Get
            Return Champ(index_base0)
        End Get
    End Property

    Public ReadOnly Property Etiq(ByVal index_base0 As Integer) As String
        Get
            Return Champ(index_base0)
        End Get
    End Property

End Class

End Namespace
