Option Compare Text

Namespace ZenveLio

''' <summary>
''' Versions of the SESAM-Vitale libraries shown by the diagnostics.
''' </summary>
Public Module modVersion

    Public Structure tVersionInfo
        Public v1 As Integer
        Public v2 As Integer
        Public v3 As Integer
        Public v4 As Integer
    End Structure

    ''' <summary>
    ''' File version of sFile; 0.0.0.0 when the file does not exist.
    ''' </summary>
    Public Function VersionInfo(ByVal sFile As String) As tVersionInfo
        If sFile = "" OrElse Not System.IO.File.Exists(sFile) Then Return New tVersionInfo
        Dim v As System.Diagnostics.FileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(sFile)
        VersionInfo.v1 = v.FileMajorPart
        VersionInfo.v2 = v.FileMinorPart
        VersionInfo.v3 = v.FileBuildPart
        VersionInfo.v4 = v.FilePrivatePart
    End Function

    Public Function VersionToString(ByVal v As tVersionInfo) As String
        Return v.v1 & "." & v.v2 & "." & v.v3 & "." & v.v4
    End Function

End Module

''' <summary>
''' What the diagnostics window hands to the diagnostics: the log file and the progress callback.
''' </summary>
Public Module interface_entree_debug

    Public Delegate Sub texteProgressionCallbackMethode(ByVal texte As String)

    Public Sub setFichierDiagnostic(ByVal fichier As String)
        mDiagnostic.DiagFichier = fichier
    End Sub

    Public Sub setTexteProgressionMethode(ByVal methode As texteProgressionCallbackMethode)
        mDiagnostic.texteProgressionMethode = methode
    End Sub

End Module

End Namespace
