Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.Xml
Imports System.Xml.Serialization

' Data contracts of the rights acquisition request (ADR) that AdrService.vb builds, which the first
' commit used without their generated file. The SOAP headers (ContexteLPS, ContexteBAM, MessageID,
' Security) are 022's (Teleservices); the contract itself is 022's ADRServicePortType, whose body is
' an XML element: the client below serialises the typed request into it.

Namespace ZenveLio
Namespace ServiceADR

    ''' <summary>Body of the request: reference date and the beneficiary whose rights are asked.</summary>
    <XmlType([Namespace]:="urn:ir:se_req_adr"), XmlRoot("Requete", [Namespace]:="urn:ir:se_req_adr")>
    Public Class Requete_SE_REQ_ADR
        Public DatedeReference As String
        Public BeneficiaireDeSoins As BeneficiaireDeSoins_SE_REQ_ADR
    End Class

    <XmlType([Namespace]:="urn:ir:se_req_adr")>
    Public Class BeneficiaireDeSoins_SE_REQ_ADR
        Public NIRcertifie As Matricule_SE_REQ_ADR
        Public DatedeNaissance As String
        Public SituationAdministrativeAMO As SituationAdministrativeAMO_SE_REQ_ADR
        Public Assure As Assure_SE_REQ_ADR
    End Class

    <XmlType([Namespace]:="urn:ir:se_req_adr")>
    Public Class SituationAdministrativeAMO_SE_REQ_ADR
        Public RangdeNaissance As String
    End Class

    ''' <summary>A NIR: 13 characters and its 2-digit key.</summary>
    <XmlType([Namespace]:="urn:ir:se_req_adr")>
    Public Class Matricule_SE_REQ_ADR
        Public Num As String
        Public Cle As String
    End Class

    <XmlType([Namespace]:="urn:ir:se_req_adr")>
    Public Class Assure_SE_REQ_ADR
        Public NIRassure As Matricule_SE_REQ_ADR
    End Class

    ''' <summary>The request with its headers, in the order AdrService passes them.</summary>
    Public Class acquerirLesDroitsRequest
        Public Security As Teleservices.SecurityHeaderType
        Public ContexteLPS As Teleservices.ContexteLPS
        Public MessageID As Teleservices.AttributedURIType
        Public ContexteBAM As Teleservices.ContexteBAM
        Public Requete As Requete_SE_REQ_ADR

        Public Sub New()
        End Sub

        Public Sub New(ByVal Security As Teleservices.SecurityHeaderType, ByVal ContexteLPS As Teleservices.ContexteLPS, ByVal MessageID As Teleservices.AttributedURIType, ByVal ContexteBAM As Teleservices.ContexteBAM, ByVal Requete As Requete_SE_REQ_ADR)
            Me.Security = Security
            Me.ContexteLPS = ContexteLPS
            Me.MessageID = MessageID
            Me.ContexteBAM = ContexteBAM
            Me.Requete = Requete
        End Sub

        ''' <summary>The body as the XML element 022's message carries.</summary>
        Public Function RequeteXml() As XmlElement
            Dim document As New XmlDocument()
            Using ecrivain As XmlWriter = document.CreateNavigator().AppendChild()
                Dim serialiseur As New XmlSerializer(GetType(Requete_SE_REQ_ADR))
                serialiseur.Serialize(ecrivain, Requete)
            End Using
            Return document.DocumentElement
        End Function
    End Class

    ''' <summary>The answer: the XML of the rights (read later from ADRResponse.xml).</summary>
    Public Class acquerirLesDroitsResponse
        Public Reponse As XmlElement

        Public Sub New()
        End Sub

        Public Sub New(ByVal Reponse As XmlElement)
            Me.Reponse = Reponse
        End Sub
    End Class

    ''' <summary>
    ''' Client of acquerirLesDroits on the LPS platform, over 022's contract. The security header is
    ''' added by the message inspector that common_service_initialization puts on Endpoint.
    ''' </summary>
    Public Class ADRServicePortTypeClient
        Inherits ClientBase(Of Teleservices.ADRServicePortType)

        Public Sub New()
            MyBase.New(Teleservices.ClientsWeb.liaison(Teleservices.ClientsWeb.adresseLPS()), New EndpointAddress(Teleservices.ClientsWeb.adresseLPS()))
        End Sub

        Public Function acquerirLesDroits(ByVal request As acquerirLesDroitsRequest) As acquerirLesDroitsResponse
            Dim message As New Teleservices.acquerirLesDroitsRequest()
            message.ContexteLPS = request.ContexteLPS
            message.ContexteBAM = request.ContexteBAM
            message.MessageID = request.MessageID
            message.Requete = request.RequeteXml()
            Dim retour As Teleservices.acquerirLesDroitsResponse = Channel.acquerirLesDroits(message)
            Return New acquerirLesDroitsResponse(If(retour Is Nothing, Nothing, retour.Reponse))
        End Function
    End Class

End Namespace
End Namespace
