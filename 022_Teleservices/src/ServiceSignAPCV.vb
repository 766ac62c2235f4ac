' Declares the XML types of the request that has the app card sign an invoice, and a WCF client
' for it. A caller fills a SignerVitaleReqType with the card context, the invoice data as bytes
' and a readable summary of the invoice. ServiceSIGNClient.signerVitale sends it with the
' WS-Security, LPS context and message-id headers and returns a status code and the signature.
' Unlike the INSi clients, this one uses SOAP 1.2 with WS-Addressing and an endpoint set in its
' constructor.
Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.Xml.Serialization

' Client of the signature service of the app card (ApCV): an invoice signed for the card's user
' within the context of an authentication.

Namespace ServiceSignAPCV

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0")>
    Public Class ContexteApCVReqType
        Public Identifiant As String
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0")>
    Public Class NIRType
        ''' <summary>
        ''' The key is written as the cle attribute and the number as the element's text.
        ''' </summary>
        <XmlAttribute()> Public cle As String
        <XmlText()> Public Value As String
    End Class

    Public Enum TypeFactureType
        D
        T
    End Enum

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0")>
    Public Class FactureType
        Public NIRAssure As NIRType
        ''' <summary>
        ''' Written as element text holding the enum member name, D or T.
        ''' </summary>
        Public type As TypeFactureType
        ''' <summary>
        ''' Byte arrays go out as base64 text; a Nothing array leaves its element out.
        ''' </summary>
        <XmlElement(DataType:="base64Binary")> Public DonneeFSE As Byte()
        <XmlElement(DataType:="base64Binary")> Public DonneeDRE As Byte()
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0")>
    Public Class OrganismeAMOType
        Public codeRegime As String
        Public codeCaisse As String
        Public codeCentre As String
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0")>
    Public Class OrganismeAMCType
        Public numeroAMC As String
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0")>
    Public Class BeneficiaireType
        Public NIRCertifie As NIRType
        Public NomFamille As String
        Public NomUsage As String
        Public Prenom As String
        Public OrganismeAMO As OrganismeAMOType
        Public OrganismeAMC As OrganismeAMCType
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0")>
    Public Class ProfessionnelSanteType
        Public IdNatPS As String
        Public IdentifiantFacturation As String
        Public Nom As String
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0")>
    Public Class PrestationType
        Public CodeActe As String
        ''' <summary>
        ''' Amounts are strings, so their format is whatever the caller writes. DataType date writes
        ''' DateExecution as a date only, with the time dropped; being a value type, it is always
        ''' written, as 0001-01-01 when never set.
        ''' </summary>
        Public Montant As String
        <XmlElement(DataType:="date")> Public DateExecution As Date
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0")>
    Public Class ResumeType
        Public NumeroFacture As String
        <XmlElement(DataType:="date")> Public DateFacture As Date
        Public MontantTotalFacture As String
        Public MontantPaye As String
        ''' <summary>
        ''' Written as a ListePrestation element holding one Prestation element per entry.
        ''' </summary>
        <XmlArrayItem("Prestation")> Public ListePrestation As PrestationType()
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0")>
    Public Class ResumeFactureType
        Public Beneficiaire As BeneficiaireType
        Public ProfessionnelSante As ProfessionnelSanteType
        ''' <summary>
        ''' The brackets let the keyword Resume serve as a field name; the element is still named
        ''' Resume.
        ''' </summary>
        Public [Resume] As ResumeType
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0")>
    Public Class SignerVitaleReqType
        Public ContexteApCV As ContexteApCVReqType
        Public Facture As FactureType
        Public ResumeFacture As ResumeFactureType
    End Class

    Public Enum CodeStatutSignerVitaleType
        ''' <summary>
        ''' XmlEnum maps the reply's digits 0 to 4 onto Item0 to Item4; any other value makes
        ''' deserialization throw, and a missing CodeStatut leaves Item0, the same as a received 0.
        ''' </summary>
        <XmlEnum("0")> Item0
        <XmlEnum("1")> Item1
        <XmlEnum("2")> Item2
        <XmlEnum("3")> Item3
        <XmlEnum("4")> Item4
    End Enum

    ''' <summary>
    ''' The signature of the invoice, to join to the care sheet.
    ''' </summary>
    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0")>
    Public Class SignatureFactureType
        ''' <summary>
        ''' Only Signature is read from the reply; the XmlIgnore members below never touch the
        ''' message.
        ''' </summary>
        <XmlElement(DataType:="base64Binary")> Public Signature As Byte()
        ''' <summary>The hash occurrence and the signatures of the FSE and of the DRE, as the care-sheet engine (021, Stockage.vb) adds them to the invoice.</summary>
        <XmlIgnore()> Public occurrence As String
        <XmlIgnore()> Public SignatureFSE As Byte()
        <XmlIgnore()> Public SignatureDRE As Byte()
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0")>
    Public Class SignerVitaleRepType
        Public CodeStatut As CodeStatutSignerVitaleType
        Public SignatureFacture As SignatureFactureType
    End Class

    <MessageContract(IsWrapped:=False)>
    Public Class signerVitaleRequest
        ''' <summary>
        ''' The message has three headers, Security, ContexteLPS and MessageID, and no BAM context
        ''' header.
        ''' </summary>
        <MessageHeader([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")> Public Security As SecurityHeaderType
        <MessageHeader([Namespace]:="urn:siram:lps")> Public ContexteLPS As ContexteLPS
        <MessageHeader([Namespace]:="http://www.w3.org/2005/08/addressing")> Public MessageID As AttributedURIType
        <MessageBodyMember([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0", Order:=0)> Public SignerVitaleReq As SignerVitaleReqType
    End Class

    <MessageContract(IsWrapped:=False)>
    Public Class signerVitaleResponse
        <MessageBodyMember([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0", Order:=0)> Public SignerVitaleRep As SignerVitaleRepType
    End Class

    <ServiceContract([Namespace]:="http://www.sesam-vitale.fr/apcv/sign/1/0", ConfigurationName:="ServiceSignAPCV.ServiceSIGN")>
    Public Interface ServiceSIGN
        ''' <summary>
        ''' ReplyAction * accepts a reply with any action, and XmlSerializerFormat has the XML
        ''' serializer handle bodies and, through SupportFaults, faults.
        ''' </summary>
        <OperationContract(Action:="signerVitale", ReplyAction:="*"), XmlSerializerFormat(SupportFaults:=True)>
        Function signerVitale(ByVal request As signerVitaleRequest) As signerVitaleResponse
    End Interface

    Public Class ServiceSIGNClient
        Inherits ClientBase(Of ServiceSIGN)

        Public Sub New()
            ' liaison gets only the scheme, which is enough for it to pick the HTTPS transport,
            ' and True selects SOAP 1.2 with WS-Addressing 1.0; this endpoint does not go through
            ' adresseService.
            MyBase.New(ClientsWeb.liaison("https://", True), New EndpointAddress("https://ias.apcv.sesam-vitale.fr/wssoap/apcv/sign/1/0"))
        End Sub

        ''' <summary>
        ''' Builds the message contract from the three headers and the body, sends it synchronously
        ''' and returns only the reply body; faults surface as exceptions.
        ''' </summary>
        Public Function signerVitale(ByVal Security As SecurityHeaderType, ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal req As SignerVitaleReqType) As SignerVitaleRepType
            Dim requete As New signerVitaleRequest With {.Security = Security, .ContexteLPS = ContexteLPS, .MessageID = MessageID, .SignerVitaleReq = req}
            Return Channel.signerVitale(requete).SignerVitaleRep
        End Function
    End Class

End Namespace
