' Stand-in for the DMP client library DMPLibrary.dll (not to be had here): the coded values of the
' health-document vocabularies (VIHF) and the reason of an access to the DMP. The services are in
' ServicesDMP.vb.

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

    ''' <summary>
    ''' Why the practitioner reaches the record: an ordinary consultation, or an emergency access
    ''' (bris de glace) for which a reason is sent.
    ''' </summary>
    Public Enum tPurposeOfUse
        UC1_SimpleConsultation = 0
        TREATMENT = 0
        EMERGENCY = 1
        BRIS_DE_GLACE = 1
    End Enum

End Namespace
