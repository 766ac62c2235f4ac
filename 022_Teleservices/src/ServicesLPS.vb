Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Xml.Serialization

' Client side of the web services of the health insurance (LPS platform: INSi, IMT, DMT, ADR) and
' of SESAM-Vitale (ApCV): the SOAP headers every call carries and the binding of the clients. The
' address of each client comes from ServiceCommon.adresseService, so a run may point it at this
' machine.

''' <summary>
''' WS-Addressing message id.
''' </summary>
<XmlType([Namespace]:="http://www.w3.org/2005/08/addressing")>
Public Class AttributedURIType
    <XmlText()> Public Value As String
End Class

''' <summary>
''' WS-Security header; the assertions are put in it by the message inspector of the CPS card.
''' </summary>
<XmlType([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")>
Public Class SecurityHeaderType
    <XmlAnyElement()> Public Any As Xml.XmlElement()
End Class

''' <summary>
''' Context of the calling software (LPS): approval id, version, instance.
''' </summary>
<XmlType([Namespace]:="urn:siram:lps")>
Public Class ContexteLPS
    Public Id As String
    Public Temps As Date
    Public Emetteur As String
    Public LPS As LOGICIEL
    <XmlAttribute()> Public Nature As String
    <XmlAttribute()> Public Version As String
End Class

<XmlType([Namespace]:="urn:siram:lps")>
Public Class LOGICIEL
    Public IDAM As IdentiteStringRef
    Public Version As String
    Public Instance As String
    Public Nom As String
End Class

<XmlType([Namespace]:="urn:siram:lps")>
Public Class IdentiteStringRef
    <XmlAttribute()> Public R As String
    <XmlText()> Public Value As String
End Class

''' <summary>
''' Context of the insured person the call is about (BAM): coverage, insured, beneficiary.
''' </summary>
<XmlType([Namespace]:="urn:siram:bam")>
Public Class ContexteBAM
    Public Id As String
    Public Temps As Date
    Public Emetteur As String
    Public COUVERTURE As Couverture
    <XmlAttribute()> Public Version As String
End Class

<XmlType([Namespace]:="urn:siram:bam")>
Public Class Couverture
    Public GrandRegime As String
    Public Organisme As String
    Public CodeCentre As String
    Public ASSURE As Assure
    Public BENEFICIAIRE As Beneficiaire
End Class

<XmlType([Namespace]:="urn:siram:bam")>
Public Class Assure
    Public Id As NIR
End Class

<XmlType([Namespace]:="urn:siram:bam")>
Public Class NIR
    Public Num As String
    Public Cle As String
End Class

<XmlType([Namespace]:="urn:siram:bam")>
Public Class Beneficiaire
    Public DateNai As String
    Public Rang As String
    Public Nir As NIRCertifie
End Class

<XmlType([Namespace]:="urn:siram:bam")>
Public Class NIRCertifie
    Public Num As String
    Public Cle As String
    Public DateCertification As String
    <XmlIgnore()> Public DateCertificationSpecified As Boolean
End Class

''' <summary>
''' Binding of the clients: SOAP over HTTPS (HTTP when the address is http, as a local stand-in
''' of the servers is).
''' </summary>
Public Module ClientsWeb
    Public Function liaison(ByVal adresse As String, Optional ByVal soap12 As Boolean = False) As Binding
        Dim encodage As New TextMessageEncodingBindingElement(If(soap12, MessageVersion.Soap12WSAddressing10, MessageVersion.Soap11), Text.Encoding.UTF8)
        Dim transport As HttpTransportBindingElement
        If adresse.StartsWith("https", StringComparison.OrdinalIgnoreCase) Then
            transport = New HttpsTransportBindingElement()
        Else
            transport = New HttpTransportBindingElement()
        End If
        transport.MaxReceivedMessageSize = 64 * 1024 * 1024
        Return New CustomBinding(encodage, transport)
    End Function

    ''' <summary>
    ''' The address of the LPS platform (qualification while approving or with a test card).
    ''' </summary>
    Public Function adresseLPS() As String
        If encoursagrement = 1 Or carte_de_test Then Return ServiceCommon.adresseService("https://qualiflps.services-ps.ameli.fr/lps")
        Return ServiceCommon.adresseService("https://services-ps.ameli.fr/lps")
    End Function
End Module
