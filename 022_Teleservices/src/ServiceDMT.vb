' Defines the XML shapes and a WCF client for two doctor services on the LPS platform. LireMT
' sends SI_REQMT inside InfoMTRequest and gets back SI_INFOMT. TeledeclarerMT sends
' type_teledeclarerMT and gets type_teledeclarerMTResponse. Every request also carries
' ContexteLPS, ContexteBAM, Security and MessageID headers. The root DMTServiceClient forwards
' each message as it is through its channel. The ServiceDMT subclass adds an overload that builds
' the declaration request from its parts and returns only the body.
Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.Xml.Serialization

' Client of the doctor (médecin traitant) services: reading the declared doctor (LireMT, IMT) and
' declaring one (TeledeclarerMT, DMT).

#Region "IMT: LireMT"

''' <summary>
''' Request of the declared doctor of a beneficiary.
''' </summary>
<XmlType([Namespace]:="urn:ir:si_reqmt")>
Public Class SI_REQMT_SI_REQMT
    Public BENEFICIAIRE As Beneficiaire_SI_REQMT
    Public Temps As Date
    ''' <summary>
    ''' By the XmlSerializer Specified pattern, Temps is written only when TempsSpecified is True;
    ''' leave the flag False and the time element is left out.
    ''' </summary>
    <XmlIgnore()> Public TempsSpecified As Boolean
End Class

''' <summary>
''' Both Nir and NirOD use the same matricule shape; the birth date and rank stay text.
''' </summary>
<XmlType([Namespace]:="urn:ir:si_reqmt")>
Public Class Beneficiaire_SI_REQMT
    Public Nir As Matricule_SI_REQMT
    Public NirOD As Matricule_SI_REQMT
    Public DateNai As String
    Public RangNai As String
    Public COUVERTURE As Couverture_SI_REQMT
End Class

<XmlType([Namespace]:="urn:ir:si_reqmt")>
Public Class Matricule_SI_REQMT
    Public Num As String
    Public Cle As String
End Class

<XmlType([Namespace]:="urn:ir:si_reqmt")>
Public Class Couverture_SI_REQMT
    Public GrandRegime As String
    Public Organisme As String
    Public EntiteGestion As String
End Class

''' <summary>
''' Answer of LireMT: the beneficiary and its declared doctor (IMT), the message and the time.
''' </summary>
<XmlType([Namespace]:="urn:ir:si_infomt")>
Public Class SI_INFOMT_SI_INFOMT
    Public Beneficiaire As Beneficiaire_SI_INFOMT
    Public Message As Message_SI_INFOMT
    ''' <summary>
    ''' Unlike the request, Temps has no Specified flag, so a missing element leaves the default
    ''' Date value.
    ''' </summary>
    Public Temps As Date
End Class

<XmlType([Namespace]:="urn:ir:si_infomt")>
Public Class Beneficiaire_SI_INFOMT
    ''' <summary>
    ''' NirOD reuses the request's matricule class, so its Num and Cle children are read in that
    ''' class's namespace, not in si_infomt.
    ''' </summary>
    Public NirOD As Matricule_SI_REQMT
    Public DateNai As String
    Public RangNai As String
    Public IMT As MedecinTraitant_SI_INFOMT
End Class

<XmlType([Namespace]:="urn:ir:si_infomt")>
Public Class MedecinTraitant_SI_INFOMT
    Public Identifiant As Identifiant_SI_INFOMT
    Public NomUsage As String
    Public Prenom As String
    Public Adresse As Adresse_SI_INFOMT
End Class

''' <summary>
''' Identifier of the doctor; its type says which (ADELI, RPPS, PSAM).
''' </summary>
<XmlType([Namespace]:="urn:ir:si_infomt")>
Public Class Identifiant_SI_INFOMT
    ''' <summary>
    ''' type is an attribute and the identifier itself is the element text; the attribute value is
    ''' the only thing that tells an ADELI, RPPS or PSAM number apart.
    ''' </summary>
    <XmlAttribute()> Public type As String
    <XmlText()> Public Value As String
End Class

<XmlType([Namespace]:="urn:ir:si_infomt")>
Public Class Adresse_SI_INFOMT
    Public Complement As String
    Public NumeroVoie As String
    Public IndiceRepetition As String
    Public TypeVoie As String
    Public NomVoie As String
    Public CodePostal As String
    Public Commune As String
    Public CodePays As String
End Class

<XmlType([Namespace]:="urn:ir:si_infomt")>
Public Class Message_SI_INFOMT
    Public Code As String
    Public Libelle As String
End Class

''' <summary>
''' Header order is ContexteLPS, Security, ContexteBAM, MessageID, unlike TeledeclarerMTRequest.
''' Since the four header types differ, mixing up constructor arguments fails to compile instead of
''' swapping headers.
''' </summary>
<MessageContract(IsWrapped:=False)>
Public Class InfoMTRequest
    <MessageHeader([Namespace]:="urn:siram:lps")> Public ContexteLPS As ContexteLPS
    <MessageHeader([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")> Public Security As SecurityHeaderType
    <MessageHeader([Namespace]:="urn:siram:bam")> Public ContexteBAM As ContexteBAM
    <MessageHeader([Namespace]:="http://www.w3.org/2005/08/addressing")> Public MessageID As AttributedURIType
    ''' <summary>
    ''' Unwrapped, so SI_REQMT is the direct child of the SOAP body.
    ''' </summary>
    <MessageBodyMember([Namespace]:="urn:ir:si_reqmt", Order:=0)> Public SI_REQMT As SI_REQMT_SI_REQMT

    Public Sub New()
    End Sub

    Public Sub New(ByVal ContexteLPS As ContexteLPS, ByVal Security As SecurityHeaderType, ByVal ContexteBAM As ContexteBAM, ByVal MessageID As AttributedURIType, ByVal SI_REQMT As SI_REQMT_SI_REQMT)
        Me.ContexteLPS = ContexteLPS
        Me.Security = Security
        Me.ContexteBAM = ContexteBAM
        Me.MessageID = MessageID
        Me.SI_REQMT = SI_REQMT
    End Sub
End Class

<MessageContract(IsWrapped:=False)>
Public Class InfoMTResponse
    <MessageBodyMember([Namespace]:="urn:ir:si_infomt", Order:=0)> Public SI_INFOMT As SI_INFOMT_SI_INFOMT
End Class

#End Region

#Region "DMT: TeledeclarerMT"

' Identifier types the contract names as known types.
Public Class type_identifiant
End Class
Public Class type_NIR
End Class

<MessageContract(IsWrapped:=False)>
Public Class TeledeclarerMTRequest
    <MessageHeader([Namespace]:="urn:siram:lps")> Public ContexteLPS As ContexteLPS
    <MessageHeader([Namespace]:="urn:siram:bam")> Public ContexteBAM As ContexteBAM
    <MessageHeader([Namespace]:="http://docs.oasis-open.org/wss/2004/01/oasis-200401-wss-wssecurity-secext-1.0.xsd")> Public Security As SecurityHeaderType
    <MessageHeader([Namespace]:="http://www.w3.org/2005/08/addressing")> Public MessageID As AttributedURIType
    ''' <summary>
    ''' The body type lives in the ServiceDMT namespace declared further down, and it is serialized
    ''' under the declaration namespace.
    ''' </summary>
    <MessageBodyMember([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant", Order:=0)> Public teledeclarerMT As ServiceDMT.type_teledeclarerMT

    Public Sub New()
    End Sub

    Public Sub New(ByVal ContexteLPS As ContexteLPS, ByVal ContexteBAM As ContexteBAM, ByVal Security As SecurityHeaderType, ByVal MessageID As AttributedURIType, ByVal teledeclarerMT As ServiceDMT.type_teledeclarerMT)
        Me.ContexteLPS = ContexteLPS
        Me.ContexteBAM = ContexteBAM
        Me.Security = Security
        Me.MessageID = MessageID
        Me.teledeclarerMT = teledeclarerMT
    End Sub
End Class

<MessageContract(IsWrapped:=False)>
Public Class TeledeclarerMTResponse
    <MessageBodyMember([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant", Order:=0)> Public teledeclarerMTResponse As ServiceDMT.type_teledeclarerMTResponse
End Class

#End Region

''' <summary>
''' Client of LireMT and TeledeclarerMT on the LPS platform.
''' </summary>
Public Class DMTServiceClient
    Inherits ClientBase(Of DMTService)
    Implements DMTService

    Public Sub New()
        ' Both the binding and the endpoint address come from ClientsWeb.adresseLPS(), which is
        ' called twice for each client built.
        MyBase.New(ClientsWeb.liaison(ClientsWeb.adresseLPS()), New EndpointAddress(ClientsWeb.adresseLPS()))
    End Sub

    ''' <summary>
    ''' This method and the three below forward the message unchanged to the channel, so faults and
    ''' communication errors reach the caller; the Async forms return the channel's task.
    ''' </summary>
    Public Function TeledeclarerMT(ByVal request As TeledeclarerMTRequest) As TeledeclarerMTResponse Implements DMTService.TeledeclarerMT
        Return Channel.TeledeclarerMT(request)
    End Function

    Public Function TeledeclarerMTAsync(ByVal request As TeledeclarerMTRequest) As Threading.Tasks.Task(Of TeledeclarerMTResponse) Implements DMTService.TeledeclarerMTAsync
        Return Channel.TeledeclarerMTAsync(request)
    End Function

    Public Function LireMT(ByVal request As InfoMTRequest) As InfoMTResponse Implements DMTService.LireMT
        Return Channel.LireMT(request)
    End Function

    Public Function LireMTAsync(ByVal request As InfoMTRequest) As Threading.Tasks.Task(Of InfoMTResponse) Implements DMTService.LireMTAsync
        Return Channel.LireMTAsync(request)
    End Function
End Class

Namespace ServiceDMT

    ''' <summary>
    ''' The same client, with the declaration taking its headers and body as parameters.
    ''' </summary>
    Public Class DMTServiceClient
        Inherits Global.Teleservices.DMTServiceClient

        ''' <summary>
        ''' Overloads keeps the inherited TeledeclarerMT(request) callable next to this one. The
        ''' request is built with headers in the order ContexteLPS, ContexteBAM, Security,
        ''' MessageID, and only the teledeclarerMTResponse body is returned.
        ''' </summary>
        Public Overloads Function TeledeclarerMT(ByVal ContexteLPS As ContexteLPS, ByVal ContexteBAM As ContexteBAM, ByVal Security As SecurityHeaderType, ByVal MessageID As AttributedURIType, ByVal declaration As type_teledeclarerMT) As type_teledeclarerMTResponse
            Return MyBase.TeledeclarerMT(New TeledeclarerMTRequest(ContexteLPS, ContexteBAM, Security, MessageID, declaration)).teledeclarerMTResponse
        End Function
    End Class

    <XmlType([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>
    Public Class type_teledeclarerMT
        Public donneesVitale As type_donnees_vitale
        Public donneesCPS As type_donnees_CPS
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_donnees_vitale
        Public carte As type_support_carte
        ''' <summary>
        ''' beneficiaire and contratAMO sit beside the card support in the same Vitale namespace.
        ''' </summary>
        Public beneficiaire As type_beneficiaire
        Public contratAMO As type_contratAMO
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_support_carte
        Public nature As type_nature
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_beneficiaire
        Public identite As type_identite
        Public porteur As String
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_identite
        Public nomDetaille As type_nomDetaille
        Public dateNaissance As type_naissance
        Public NIRcertifie As type_NIRcertifie
    End Class

    ''' <summary>
    ''' The birth date stays text with its rank as an attribute, matching the ApCV shape.
    ''' </summary>
    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_naissance
        <XmlAttribute()> Public rang As String
        <XmlText()> Public Value As String
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_NIRcertifie
        <XmlAttribute()> Public cle As String
        ''' <summary>
        ''' DataType "date" writes only the calendar date, with no time part, and only when
        ''' dateCertificationSpecified is True.
        ''' </summary>
        <XmlAttribute(DataType:="date")> Public dateCertification As Date
        <XmlIgnore()> Public dateCertificationSpecified As Boolean
        <XmlText()> Public Value As String
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_nomDetaille
        Public nomFamille As String
        Public nomUsuel As String
        Public nomUsage As String
        Public prenom As String
        Public civilite As long_civilite
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_contratAMO
        Public matriculeAssure As type_NIR_cle_required
        Public organismeAMO As type_organisme
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_NIR_cle_required
        <XmlAttribute()> Public cle As String
        <XmlText()> Public Value As String
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_organisme
        Public codeRegime As String
        Public codeCaisse As String
        Public codeCentre As String
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_donnees_CPS
        ''' <summary>
        ''' The billing identifier is reached through porteur, situationExercice and
        ''' situationFacturation, one object per level; each must be set for it to be sent.
        ''' </summary>
        Public porteur As type_porteur
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_porteur
        Public nomPatronymique As String
        Public prenomUsuel As String
        Public situationExercice As type_situationExercice
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_situationExercice
        Public situationFacturation As type_situationFacturation
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_situationFacturation
        Public identifiantFacturation As type_identifiantType
    End Class

    <XmlType([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Class type_identifiantType
        ''' <summary>
        ''' The key is an attribute and the identifier is the element text, as for the NIR types.
        ''' </summary>
        <XmlAttribute()> Public cle As String
        <XmlText()> Public Value As String
    End Class

    ''' <summary>
    ''' Answer of the declaration: the organism that registered it, its number and the time.
    ''' </summary>
    <XmlType([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>
    Public Class type_teledeclarerMTResponse
        Public REPMTRAIT As type_repMTRAIT
    End Class

    <XmlType([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>
    Public Class type_repMTRAIT
        Public Declaration As type_declaration
        ''' <summary>
        ''' No Specified flag, so a missing Temps leaves the default Date value.
        ''' </summary>
        Public Temps As Date
    End Class

    <XmlType([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>
    Public Class type_declaration
        ''' <summary>
        ''' The declaration number sits beside the organism that registered it; GrandRegime,
        ''' Organisme and Nom are plain text.
        ''' </summary>
        Public Organisme As type_organismeDeclaration
        Public Numero As String
    End Class

    <XmlType([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant")>
    Public Class type_organismeDeclaration
        Public GrandRegime As String
        Public Organisme As String
        Public Nom As String
    End Class

End Namespace
