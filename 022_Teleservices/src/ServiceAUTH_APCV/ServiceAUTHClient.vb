' Declares the XML shapes and the WCF contract for three app card calls: authenticate a user,
' restore a context and destroy a context. Each typed method of ServiceAUTHClient wraps its four
' parts (Security, ContexteLPS, MessageID and a body) into an unwrapped message contract. It sends
' that through the channel and returns only the body member of the reply. The endpoint address is
' fixed in the constructor. Faults and communication errors reach the caller unchanged.
Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.Xml.Serialization

' Client of the authentication service of the app card (ApCV) of SESAM-Vitale: authenticate the
' card's user, restore or destroy the context of the session.

Namespace ServiceAUTH_APCV

    ''' <summary>
    ''' XmlSerializer writes these members by name, so renaming one changes the text sent or
    ''' expected on the wire, whatever its numeric value.
    ''' </summary>
    Public Enum TypeCarteType
        D
        Ps
        Ps_Test
        Pass
    End Enum

    ''' <summary>
    ''' Part of the authenticate request: the professional's AMO specialty code and billing
    ''' identifier, each as a plain element.
    ''' </summary>
    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class ProfessionnelSanteType
        Public CodeSpecialiteAMO As String
        Public IdentifiantFacturation As String
    End Class

    ''' <summary>
    ''' Body of the authenticate call: Donnees travels as an opaque string beside the professional
    ''' who asks.
    ''' </summary>
    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class AuthentifierUtilisateurProximiteReqType
        Public Donnees As String
        Public ProfessionnelSante As ProfessionnelSanteType
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class ContexteApCVReqType
        Public Identifiant As String
    End Class

    ''' <summary>
    ''' Reply form of a context. DateFinValidite is a non-nullable Date, so if the element is
    ''' missing it keeps the default Date value rather than becoming Nothing.
    ''' </summary>
    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class ContexteApCVRepType
        Public Identifiant As String
        Public DateFinValidite As Date
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class IdentificationType
        Public numSerie As String
        Public type As TypeCarteType
    End Class

    ''' <summary>
    ''' The number is the element text and the key is the attribute cle; for example, cle "12" and
    ''' Value "1234" serialize as an element with cle="12" around 1234.
    ''' </summary>
    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class NIRType
        <XmlAttribute()> Public cle As String
        <XmlText()> Public Value As String
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class OrganismeAMOType
        Public codeRegime As String
        Public codeCaisse As String
        Public codeCentre As String
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class ContratAMOType
        Public NIRAssure As NIRType
        Public OrganismeAMO As OrganismeAMOType
    End Class

    ''' <summary>
    ''' The birth date stays text, so whatever format the service sends passes through unparsed;
    ''' rang is an attribute beside it.
    ''' </summary>
    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class DateNaissanceType
        <XmlAttribute()> Public rang As String
        <XmlText()> Public Value As String
    End Class

    ''' <summary>
    ''' NIRCertifie reuses NIRType, so its key is also carried as an attribute.
    ''' </summary>
    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class IdentiteAMOType
        Public NomFamille As String
        Public NomUsage As String
        Public Prenom As String
        Public DateNaissance As DateNaissanceType
        Public NIRCertifie As NIRType
        Public Qualite As String
        Public ContratAMO As ContratAMOType
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class CarteVitaleIndividuType
        Public IdentiteAMO As IdentiteAMOType
    End Class

    ''' <summary>
    ''' Two wrapper levels, Individu then CarteVitaleIndividu, lead to IdentiteAMO; each level can
    ''' be Nothing when its element is absent.
    ''' </summary>
    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class IndividuType
        Public CarteVitaleIndividu As CarteVitaleIndividuType
    End Class

    ''' <summary>
    ''' What the app card tells of its user and of the other beneficiaries (Individu).
    ''' </summary>
    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class ProfilApCVType
        Public Identification As IdentificationType
        Public Utilisateur As IndividuType
        ''' <summary>
        ''' XmlElement("Individu") makes the beneficiaries repeated Individu elements directly under
        ''' the profile, with no enclosing array element; when there are none, the field stays
        ''' Nothing.
        ''' </summary>
        <XmlElement("Individu")> Public Individu As IndividuType()
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class AuthentifierUtilisateurProximiteRepType
        Public ContexteApCV As ContexteApCVRepType
        Public ProfilApCV As ProfilApCVType
    End Class

    ''' <summary>
    ''' Carries no fields, so the restore body is an empty element.
    ''' </summary>
    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class RestituerContexteApCVReqType
    End Class

    ''' <summary>
    ''' The restore reply gives a status code beside the same context and profile shapes that
    ''' authentication returns.
    ''' </summary>
    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class RestituerContexteApCVRepType
        Public CodeStatut As CodeStatutRestituerContexteApCVType
        Public ContexteApCV As ContexteApCVRepType
        Public ProfilApCV As ProfilApCVType
    End Class

    ''' <summary>
    ''' Destroy names the context to end by its identifier alone.
    ''' </summary>
    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class DetruireContexteApCVReqType
        Public ContexteApCV As ContexteApCVReqType
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0")>
    Public Class DetruireContexteApCVRepType
        Public CodeStatut As CodeStatutDetruireContexteApCVType
    End Class

    ''' <summary>
    ''' IsWrapped False puts AuthentifierUtilisateurProximiteReq directly in the SOAP body, while
    ''' Security, ContexteLPS and MessageID become SOAP header blocks in their own namespaces.
    ''' </summary>
    <MessageContract(IsWrapped:=False)>
    Public Class authentifierUtilisateurProximiteRequest
        <MessageHeader([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")> Public Security As SecurityHeaderType
        <MessageHeader([Namespace]:="urn:siram:lps")> Public ContexteLPS As ContexteLPS
        <MessageHeader([Namespace]:="http://www.w3.org/2005/08/addressing")> Public MessageID As AttributedURIType
        <MessageBodyMember([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0", Order:=0)> Public AuthentifierUtilisateurProximiteReq As AuthentifierUtilisateurProximiteReqType

        ''' <summary>
        ''' Parameterless constructor, so the message contract can be built empty and filled member
        ''' by member.
        ''' </summary>
        Public Sub New()
        End Sub

        Public Sub New(ByVal Security As SecurityHeaderType, ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal req As AuthentifierUtilisateurProximiteReqType)
            Me.Security = Security
            Me.ContexteLPS = ContexteLPS
            Me.MessageID = MessageID
            Me.AuthentifierUtilisateurProximiteReq = req
        End Sub
    End Class

    <MessageContract(IsWrapped:=False)>
    Public Class authentifierUtilisateurProximiteResponse
        <MessageBodyMember([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0", Order:=0)> Public AuthentifierUtilisateurProximiteRep As AuthentifierUtilisateurProximiteRepType
    End Class

    ''' <summary>
    ''' Same three headers as authentication; only the body type changes.
    ''' </summary>
    <MessageContract(IsWrapped:=False)>
    Public Class restituerContexteApCVRequest
        <MessageHeader([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")> Public Security As SecurityHeaderType
        <MessageHeader([Namespace]:="urn:siram:lps")> Public ContexteLPS As ContexteLPS
        <MessageHeader([Namespace]:="http://www.w3.org/2005/08/addressing")> Public MessageID As AttributedURIType
        <MessageBodyMember([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0", Order:=0)> Public RestituerContexteApCVReq As RestituerContexteApCVReqType

        Public Sub New()
        End Sub

        Public Sub New(ByVal Security As SecurityHeaderType, ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal req As RestituerContexteApCVReqType)
            Me.Security = Security
            Me.ContexteLPS = ContexteLPS
            Me.MessageID = MessageID
            Me.RestituerContexteApCVReq = req
        End Sub
    End Class

    <MessageContract(IsWrapped:=False)>
    Public Class restituerContexteApCVResponse
        <MessageBodyMember([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0", Order:=0)> Public RestituerContexteApCVRep As RestituerContexteApCVRepType
    End Class

    ''' <summary>
    ''' Has no parameterized constructor, so the client fills it with an object initializer instead.
    ''' </summary>
    <MessageContract(IsWrapped:=False)>
    Public Class detruireContexteApCVRequest
        <MessageHeader([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")> Public Security As SecurityHeaderType
        <MessageHeader([Namespace]:="urn:siram:lps")> Public ContexteLPS As ContexteLPS
        <MessageHeader([Namespace]:="http://www.w3.org/2005/08/addressing")> Public MessageID As AttributedURIType
        <MessageBodyMember([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0", Order:=0)> Public DetruireContexteApCVReq As DetruireContexteApCVReqType
    End Class

    <MessageContract(IsWrapped:=False)>
    Public Class detruireContexteApCVResponse
        <MessageBodyMember([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0", Order:=0)> Public DetruireContexteApCVRep As DetruireContexteApCVRepType
    End Class

    ''' <summary>
    ''' ConfigurationName is the name by which WCF configuration can refer to this contract.
    ''' ReplyAction "*" accepts a reply with any action. XmlSerializerFormat with SupportFaults
    ''' makes the XmlSerializer handle the bodies, including faults.
    ''' </summary>
    <ServiceContract([Namespace]:="http://www.sesam-vitale.fr/apcv/auth/1/0", ConfigurationName:="ServiceAUTH_APCV.ServiceAUTH")>
    Public Interface ServiceAUTH
        ''' <summary>
        ''' Action is sent as the bare operation name, so it must match what the service dispatches
        ''' on exactly.
        ''' </summary>
        <OperationContract(Action:="authentifierUtilisateurProximite", ReplyAction:="*"), XmlSerializerFormat(SupportFaults:=True)>
        Function authentifierUtilisateurProximite(ByVal request As authentifierUtilisateurProximiteRequest) As authentifierUtilisateurProximiteResponse
        <OperationContract(Action:="restituerContexteApCV", ReplyAction:="*"), XmlSerializerFormat(SupportFaults:=True)>
        Function restituerContexteApCV(ByVal request As restituerContexteApCVRequest) As restituerContexteApCVResponse
        <OperationContract(Action:="detruireContexteApCV", ReplyAction:="*"), XmlSerializerFormat(SupportFaults:=True)>
        Function detruireContexteApCV(ByVal request As detruireContexteApCVRequest) As detruireContexteApCVResponse
    End Interface

    ''' <summary>
    ''' Typed front for ServiceAUTH: each method returns only the body member of the reply, never
    ''' the message envelope.
    ''' </summary>
    Public Class ServiceAUTHClient
        Inherits ClientBase(Of ServiceAUTH)

        Public Sub New()
            ' The binding comes from ClientsWeb.liaison with these two arguments, and the endpoint
            ' address is a constant, so changing the server means changing this line.
            MyBase.New(ClientsWeb.liaison("https://", True), New EndpointAddress("https://ias.apcv.sesam-vitale.fr/wssoap/apcv/auth/1/0"))
        End Sub

        Public Function authentifierUtilisateurProximite(ByVal Security As SecurityHeaderType, ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal req As AuthentifierUtilisateurProximiteReqType) As AuthentifierUtilisateurProximiteRepType
            ' The request is built through the four-argument constructor in this order: Security,
            ' ContexteLPS, MessageID, body.
            Return Channel.authentifierUtilisateurProximite(New authentifierUtilisateurProximiteRequest(Security, ContexteLPS, MessageID, req)).AuthentifierUtilisateurProximiteRep
        End Function

        Public Function restituerContexteApCV(ByVal Security As SecurityHeaderType, ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal req As RestituerContexteApCVReqType) As RestituerContexteApCVRepType
            Return Channel.restituerContexteApCV(New restituerContexteApCVRequest(Security, ContexteLPS, MessageID, req)).RestituerContexteApCVRep
        End Function

        Public Function detruireContexteApCV(ByVal Security As SecurityHeaderType, ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal req As DetruireContexteApCVReqType) As DetruireContexteApCVRepType
            ' Same effect as the constructors used by the other two methods, through an
            ' initializer because this request type has only its default constructor.
            Dim requete As New detruireContexteApCVRequest With {.Security = Security, .ContexteLPS = ContexteLPS, .MessageID = MessageID, .DetruireContexteApCVReq = req}
            Return Channel.detruireContexteApCV(requete).DetruireContexteApCVRep
        End Function
    End Class

End Namespace
