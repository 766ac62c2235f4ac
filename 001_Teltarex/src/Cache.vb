''' <summary>
''' Plain data holder; no property checks its value, so empty or null paths are kept as set.
''' </summary>
Public Class Cache

    ''' <summary>
    ''' L'identification fichier dans la cache.
    ''' </summary>
    ''' <returns></returns>
    Public Property PathLocal As String

    ''' <summary>
    ''' L'identification fichier distant.
    ''' </summary>
    ''' <returns></returns>
    Public Property PathDistant As String

    ''' <summary>
    ''' Indique si On fait le ménage du cache
    ''' avant de télécharger les fichiers.
    ''' </summary>
    ''' <returns></returns>
    Public Property EmptyCache As Boolean

End Class
