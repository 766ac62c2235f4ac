' Declares the request and response types of the INSi check that an INS matches stored identity
' traits, and a WCF client that sends them. A caller builds an Individu, whose fields start as
' empty strings and created sub-objects. It puts that Individu in a Requete inside the
' verifierInsAvecTraitsIdentite contract, together with the LPS and BAM headers, and reads back an
' array of CrUnitaire reports. Binding and endpoint come from ClientsWeb, as they do for the
' search client.
Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.Xml.Serialization

' Client of the INSi identity check (verifierInsAvecTraitsIdentite).

Namespace ServiceIDIR

    <XmlType([Namespace]:="urn:oasis:names:tc:SAML:2.0:assertion")>
    Public Class AssertionType
        <XmlAnyElement()> Public Any As Xml.XmlElement()
    End Class

    <XmlType([Namespace]:="http://www.cnamts.fr/INSiVerif")>
    Public Class IdIndividu
        ''' <summary>
        ''' Starting from empty strings makes the XML serializer write every element, empty when
        ''' unset, where a Nothing string would be left out entirely.
        ''' </summary>
        Public NumIdentifiant As String = ""
        Public Cle As String = ""
    End Class

    <XmlType([Namespace]:="http://www.cnamts.fr/INSiVerif")>
    Public Class INS
        ''' <summary>
        ''' Created with its parent, so INSFourni.IdIndividu can be filled without a null check.
        ''' </summary>
        Public IdIndividu As New IdIndividu
        Public OID As String = ""
    End Class

    <XmlType([Namespace]:="http://www.cnamts.fr/INSiVerif")>
    Public Class TraitsIdentite
        Public NomNaissance As String = ""
        Public ListePrenom As String = ""
        Public Sexe As String = ""
        Public DateNaissance As String = ""
        Public LieuNaissance As String = ""
    End Class

    ''' <summary>
    ''' The stored identity to check: its INS and its traits.
    ''' </summary>
    <XmlType([Namespace]:="http://www.cnamts.fr/INSiVerif")>
    Public Class Individu
        Public INSFourni As New INS
        Public TraitsIdentiteIndividu As New TraitsIdentite
    End Class

    <XmlType([Namespace]:="http://www.cnamts.fr/INSiVerif")>
    Public Class Requete
        ''' <summary>
        ''' Not initialised: left Nothing, the element is omitted and the request carries no
        ''' individual.
        ''' </summary>
        Public IndividuVerifie As Individu
    End Class

    ''' <summary>
    ''' Report of one check: its Code ("00" when the identity is confirmed) and Libelle.
    ''' </summary>
    <XmlType([Namespace]:="http://www.cnamts.fr/INSiVerif")>
    Public Class CrUnitaire
        Public Cr As CompteRendu
    End Class

    <XmlType([Namespace]:="http://www.cnamts.fr/INSiVerif")>
    Public Class CompteRendu
        Public Code As String
        Public Libelle As String
    End Class

    ' Types of the security and addressing specifications the contract names as known types.
    Public Class LotDemandes
    End Class
    Public Class SignaturePropertiesType
    End Class
    Public Class ManifestType
    End Class
    Public Class NotUnderstoodType
    End Class
    Public Class Envelope
    End Class
    Public Class AgreementMethodType
    End Class
    Public Class ProblemActionType
    End Class
    Public Class EndpointReferenceType
    End Class
    Public Class EncryptedType
    End Class

    <MessageContract(IsWrapped:=False)>
    Public Class verifierInsAvecTraitsIdentite
        ''' <summary>
        ''' As in the search contracts, Assertion has no message attribute, so it is not written
        ''' into the message.
        ''' </summary>
        <XmlIgnore()> Public Assertion As AssertionType()
        <MessageHeader([Namespace]:="urn:siram:lps")> Public ContexteLPS As ContexteLPS
        <MessageHeader([Namespace]:="http://www.w3.org/2005/08/addressing")> Public MessageID As AttributedURIType
        <MessageHeader([Namespace]:="urn:siram:bam")> Public ContexteBAM As ContexteBAM
        <MessageBodyMember([Namespace]:="http://www.cnamts.fr/INSiVerif", Order:=0)> Public Requete As Requete

        Public Sub New()
        End Sub

        Public Sub New(ByVal Assertion As AssertionType(), ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal ContexteBAM As ContexteBAM, ByVal Requete As Requete)
            Me.Assertion = Assertion
            Me.ContexteLPS = ContexteLPS
            Me.MessageID = MessageID
            Me.ContexteBAM = ContexteBAM
            Me.Requete = Requete
        End Sub
    End Class

    <MessageContract(IsWrapped:=False)>
    Public Class verifierInsAvecTraitsIdentiteResponse
        ''' <summary>
        ''' The reports arrive as repeated CrUnitaire elements directly in the body, each becoming
        ''' one entry of the array; callers read Cr.Code of each entry.
        ''' </summary>
        <MessageBodyMember([Namespace]:="http://www.cnamts.fr/INSiVerif", Order:=0), XmlElement("CrUnitaire")> Public CrUnitaire As CrUnitaire()
    End Class

    Public Class DIRServiceClient
        Inherits ClientBase(Of IDIRService)
        Implements IDIRService

        Public Sub New()
            ' Built the same way as the search client, so the choice adresseLPS makes between
            ' qualification and production applies here too.
            MyBase.New(ClientsWeb.liaison(ClientsWeb.adresseLPS()), New EndpointAddress(ClientsWeb.adresseLPS()))
        End Sub

        Public Function verifierInsAvecTraitsIdentite(ByVal request As verifierInsAvecTraitsIdentite) As verifierInsAvecTraitsIdentiteResponse Implements IDIRService.verifierInsAvecTraitsIdentite
            Return Channel.verifierInsAvecTraitsIdentite(request)
        End Function

        Public Function verifierInsAvecTraitsIdentiteAsync(ByVal request As verifierInsAvecTraitsIdentite) As Threading.Tasks.Task(Of verifierInsAvecTraitsIdentiteResponse) Implements IDIRService.verifierInsAvecTraitsIdentiteAsync
            Return Channel.verifierInsAvecTraitsIdentiteAsync(request)
        End Function
    End Class

End Namespace
