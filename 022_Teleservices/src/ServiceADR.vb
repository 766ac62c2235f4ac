Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.Xml.Serialization

' Messages of the rights acquisition (ADR) contract ADRServicePortType; the rights themselves are
' read by the care-sheet engine from the answer it keeps.

<MessageContract(IsWrapped:=False)>
Public Class acquerirLesDroitsRequest
    <MessageHeader([Namespace]:="urn:siram:lps")> Public ContexteLPS As ContexteLPS
    <MessageHeader([Namespace]:="urn:siram:bam")> Public ContexteBAM As ContexteBAM
    <MessageHeader([Namespace]:="http://www.w3.org/2005/08/addressing")> Public MessageID As AttributedURIType
    <MessageBodyMember([Namespace]:="urn:adr", Order:=0)> Public Requete As Xml.XmlElement
End Class

<MessageContract(IsWrapped:=False)>
Public Class acquerirLesDroitsResponse
    <MessageBodyMember([Namespace]:="urn:adr", Order:=0)> Public Reponse As Xml.XmlElement
End Class
