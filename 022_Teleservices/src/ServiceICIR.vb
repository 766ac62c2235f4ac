' Declares the XML request and response types for the two INSi identity searches, one from data
' read on a Vitale card and one from identity traits, and a WCF client that sends them. A caller
' fills a Beneficiaire or a TraitsDIdentite1, puts it with the LPS and BAM context headers and a
' message id into the matching request contract, and calls the client. The response contract hands
' back a Resultat holding the individual found and the report. The client takes its binding and
' endpoint from ClientsWeb, so every search goes to the address adresseLPS gives when the client
' is built.
Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.Xml.Serialization

' Client of the INSi identity search (rechercherInsAvecCarteVitale / rechercherInsAvecTraitsIdentite).

Namespace ServiceICIR

    <XmlType([Namespace]:="urn:oasis:names:tc:SAML:2.0:assertion")>
    Public Class AssertionType
        ''' <summary>
        ''' XmlAnyElement keeps whatever elements appear inside the assertion as raw XmlElement
        ''' nodes, with no typed model of their content.
        ''' </summary>
        <XmlAnyElement()> Public Any As Xml.XmlElement()
    End Class

    <XmlType([Namespace]:="http://www.cnamts.fr/INSiRecVit")>
    Public Class Matricule
        ''' <summary>
        ''' Shared by the card search (MatriculeIndividu, MatriculeOD) and by the result
        ''' (INSTrouve.IdIndividu), so changing its fields alters both what is sent and how the
        ''' reply is read.
        ''' </summary>
        Public NumIdentifiant As String
        Public Cle As String
    End Class

    ''' <summary>
    ''' The beneficiary as the Vitale card gives it.
    ''' </summary>
    <XmlType([Namespace]:="http://www.cnamts.fr/INSiRecVit")>
    Public Class Beneficiaire
        ''' <summary>
        ''' Inside this namespace the name Beneficiaire resolves to this class, not to the
        ''' root-level BAM Beneficiaire used by Couverture; dates and ranks stay strings, passed on
        ''' without parsing.
        ''' </summary>
        Public NomNaissance As String
        Public DateNaissance As String
        Public RangNaissance As String
        Public MatriculeIndividu As Matricule
        Public MatriculeOD As Matricule
    End Class

    ''' <summary>
    ''' Identity traits of a search without card.
    ''' </summary>
    <XmlType(TypeName:="TraitsDIdentite", [Namespace]:="http://www.cnamts.fr/INSiRecSans")>
    Public Class TraitsDIdentite1
        Public NomNaissance As String
        ''' <summary>
        ''' An array marked XmlElement writes each first name as its own repeated Prenom element,
        ''' with no enclosing list element.
        ''' </summary>
        <XmlElement("Prenom")> Public Prenom As String()
        Public Sexe As String
        Public DateNaissance As String
        Public LieuNaissance As String
    End Class

    <XmlType([Namespace]:="urn:siram")>
    Public Class type_erreur
        Public Code As String
        Public Libelle As String
    End Class

    ''' <summary>
    ''' Result of a search: the identity found (active INS, former INS, traits) and the report.
    ''' </summary>
    <XmlType([Namespace]:="http://www.cnamts.fr/INSiResultat")>
    Public Class Resultat
        Public INDIVIDU As IndividuTrouve
        Public CR As CompteRendu
    End Class

    <XmlType([Namespace]:="http://www.cnamts.fr/INSiResultat")>
    Public Class IndividuTrouve
        Public INSACTIF As INSTrouve
        ''' <summary>
        ''' Former INS values arrive as repeated INSHISTO elements directly under the individual.
        ''' </summary>
        <XmlElement("INSHISTO")> Public INSHISTO As INSTrouve()
        Public TIQ As TraitsTrouves
    End Class

    <XmlType([Namespace]:="http://www.cnamts.fr/INSiResultat")>
    Public Class INSTrouve
        Public IdIndividu As Matricule
        Public OID As String
    End Class

    <XmlType([Namespace]:="http://www.cnamts.fr/INSiResultat")>
    Public Class TraitsTrouves
        Public NomNaissance As String
        Public Prenom As String
        Public ListePrenom As String
        Public Sexe As String
        Public DateNaissance As String
        Public LieuNaissance As String
    End Class

    <XmlType([Namespace]:="http://www.cnamts.fr/INSiResultat")>
    Public Class CompteRendu
        Public CodeCR As String
        Public LibelleCR As String
    End Class

    ''' <summary>
    ''' Because IsWrapped is False, no wrapper element is written and the SOAP body holds the
    ''' RECINSVITALE element alone.
    ''' </summary>
    <MessageContract(WrapperName:="RECSANSVITALE", WrapperNamespace:="http://www.cnamts.fr/INSiRecVit", IsWrapped:=False)>
    Public Class rechercherInsAvecCarteVitale
        ''' <summary>
        ''' Assertion carries neither MessageHeader nor MessageBodyMember, so the message contract
        ''' leaves it out of the SOAP message, and XmlIgnore keeps the XML serializer off it as
        ''' well.
        ''' </summary>
        <XmlIgnore()> Public Assertion As AssertionType()
        ''' <summary>
        ''' Each header is written under the namespace given here, so ContexteLPS and ContexteBAM
        ''' appear as urn:siram:lps and urn:siram:bam elements.
        ''' </summary>
        <MessageHeader([Namespace]:="urn:siram:lps")> Public ContexteLPS As ContexteLPS
        <MessageHeader([Namespace]:="http://www.w3.org/2005/08/addressing")> Public MessageID As AttributedURIType
        <MessageHeader([Namespace]:="urn:siram:bam")> Public ContexteBAM As ContexteBAM
        <MessageBodyMember([Namespace]:="http://www.cnamts.fr/INSiRecVit", Order:=0)> Public RECINSVITALE As Beneficiaire

        Public Sub New()
        End Sub

        Public Sub New(ByVal Assertion As AssertionType(), ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal ContexteBAM As ContexteBAM, ByVal beneficiaire As Beneficiaire)
            Me.Assertion = Assertion
            Me.ContexteLPS = ContexteLPS
            Me.MessageID = MessageID
            Me.ContexteBAM = ContexteBAM
            Me.RECINSVITALE = beneficiaire
        End Sub
    End Class

    <MessageContract(IsWrapped:=False)>
    Public Class rechercherInsAvecCarteVitaleResponse
        <MessageBodyMember([Namespace]:="http://www.cnamts.fr/INSiResultat", Order:=0)> Public RESULTAT As Resultat
    End Class

    ''' <summary>
    ''' Same headers as the card search, but the body is the RECSANSVITALE traits element in the
    ''' search-without-card namespace.
    ''' </summary>
    <MessageContract(IsWrapped:=False)>
    Public Class rechercherInsAvecTraitsIdentite
        <XmlIgnore()> Public Assertion As AssertionType()
        <MessageHeader([Namespace]:="urn:siram:lps")> Public ContexteLPS As ContexteLPS
        <MessageHeader([Namespace]:="http://www.w3.org/2005/08/addressing")> Public MessageID As AttributedURIType
        <MessageHeader([Namespace]:="urn:siram:bam")> Public ContexteBAM As ContexteBAM
        <MessageBodyMember([Namespace]:="http://www.cnamts.fr/INSiRecSans", Order:=0)> Public RECSANSVITALE As TraitsDIdentite1

        Public Sub New()
        End Sub

        Public Sub New(ByVal Assertion As AssertionType(), ByVal ContexteLPS As ContexteLPS, ByVal MessageID As AttributedURIType, ByVal ContexteBAM As ContexteBAM, ByVal traits As TraitsDIdentite1)
            Me.Assertion = Assertion
            Me.ContexteLPS = ContexteLPS
            Me.MessageID = MessageID
            Me.ContexteBAM = ContexteBAM
            Me.RECSANSVITALE = traits
        End Sub
    End Class

    <MessageContract(IsWrapped:=False)>
    Public Class rechercherInsAvecTraitsIdentiteResponse
        <MessageBodyMember([Namespace]:="http://www.cnamts.fr/INSiResultat", Order:=0)> Public RESULTAT As Resultat
    End Class

    ''' <summary>
    ''' Each operation forwards the request to the channel that ClientBase opens on first use;
    ''' transport and SOAP faults surface as exceptions, not as a Resultat.
    ''' </summary>
    Public Class CIRServiceClient
        Inherits ClientBase(Of ICIRService)
        Implements ICIRService

        Public Sub New()
            ' adresseLPS is called twice, once for the binding and once for the endpoint, and both
            ' calls must give the same address; liaison picks HTTPS or plain HTTP from its prefix
            ' and SOAP 1.1, since soap12 is left False.
            MyBase.New(ClientsWeb.liaison(ClientsWeb.adresseLPS()), New EndpointAddress(ClientsWeb.adresseLPS()))
        End Sub

        Public Function rechercherInsAvecCarteVitale(ByVal request As rechercherInsAvecCarteVitale) As rechercherInsAvecCarteVitaleResponse Implements ICIRService.rechercherInsAvecCarteVitale
            Return Channel.rechercherInsAvecCarteVitale(request)
        End Function

        ''' <summary>
        ''' The Async variants return the channel's Task directly, so errors surface when the task
        ''' is awaited.
        ''' </summary>
        Public Function rechercherInsAvecCarteVitaleAsync(ByVal request As rechercherInsAvecCarteVitale) As Threading.Tasks.Task(Of rechercherInsAvecCarteVitaleResponse) Implements ICIRService.rechercherInsAvecCarteVitaleAsync
            Return Channel.rechercherInsAvecCarteVitaleAsync(request)
        End Function

        Public Function rechercherInsAvecTraitsIdentite(ByVal request As rechercherInsAvecTraitsIdentite) As rechercherInsAvecTraitsIdentiteResponse Implements ICIRService.rechercherInsAvecTraitsIdentite
            Return Channel.rechercherInsAvecTraitsIdentite(request)
        End Function

        Public Function rechercherInsAvecTraitsIdentiteAsync(ByVal request As rechercherInsAvecTraitsIdentite) As Threading.Tasks.Task(Of rechercherInsAvecTraitsIdentiteResponse) Implements ICIRService.rechercherInsAvecTraitsIdentiteAsync
            Return Channel.rechercherInsAvecTraitsIdentiteAsync(request)
        End Function
    End Class

End Namespace
