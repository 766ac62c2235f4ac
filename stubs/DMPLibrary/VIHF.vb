' Stand-in for the DMP client library DMPLibrary.dll (not to be had here): the coded values of the
' health-document vocabularies (VIHF) and the constants of its base service, as their callers use
' them. The DMP web services themselves are not part of this stand-in.

Namespace VIHF

    ''' <summary>
    ''' A coded value of a vocabulary (JDV) of the DMP: document type, role, CIM-10 code...
    ''' </summary>
    Public Class Role
        Public code As String = ""
        Public displayName As String = ""
        Public codeSystem As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal code As String, ByVal displayName As String, Optional ByVal codeSystem As String = "")
            Me.code = code
            Me.displayName = displayName
            Me.codeSystem = codeSystem
        End Sub
    End Class

End Namespace

Namespace ServicesDMP

    Public Class BaseService
        ''' <summary>
        ''' OIDs of the national health identifier (INS-NIR) in production and for test
        ''' identities; oidNIR is the one in use.
        ''' </summary>
        Public Shared oidNIR_Prod As String = "1.2.250.1.213.1.4.8"
        Public Shared oidNIR_Test As String = "1.2.250.1.213.1.4.10"
        Public Shared oidNIR As String = oidNIR_Prod
    End Class

End Namespace
