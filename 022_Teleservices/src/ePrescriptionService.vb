' Declares the messages and the WCF client for three operations of the electronic prescription
' service: create, consult by number, and search. Each call goes from ePrescriptionPortTypeClient
' through its channel. The channel serializes the request class with XmlSerializer into SOAP
' headers (the two contexts and a message ID) and a bare body, then reads the reply into the
' matching response class. The prescription classes are shared: consultation and search return
' PRESCRIPTION_SE_CREEREPRESCR objects, and the modification and execution lines reuse the
' medicine and device line classes. Public field names and their order define the XML elements, so
' renaming or reordering a field changes what is sent and read.
Option Strict Off
Option Explicit On

Imports System.ServiceModel
Imports System.Xml.Serialization

' Client of the electronic prescription service (creation, consultation, search of a patient's
' prescriptions) on the LPS platform, written from what Teltarex (001) builds and reads. The
' *Specified flags tell the serializer to send the value before them.

Namespace ePrescriptionService

    ''' <summary>
    ''' Fields are written as elements in declaration order, and fields left Nothing are left out of
    ''' the XML. XmlElement on the array sends each prescription as a repeated PRESCRIPTION element
    ''' with no wrapping list element, so an empty array sends none.
    ''' </summary>
    Public Class SE_CREEREPRESCR_SE_CREEREPRESCR
        Public VersionNorme As String
        Public PATIENT As PATIENT_SE_CREEREPRESCR
        Public PRESCRIPTEUR As PRESCRIPTEUR_SE_CREEREPRESCR
        Public EXECUTANT As EXECUTANT_SE_CREEREPRESCR
        <XmlElement("PRESCRIPTION")> Public PRESCRIPTION As PRESCRIPTION_SE_CREEREPRESCR()
    End Class

    Public Class PATIENT_SE_CREEREPRESCR
        Public DateNai As String
        Public Prenom As String
        ''' <summary>
        ''' A Decimal cannot be Nothing, so the weight goes out only with PoidsSpecified True. When
        ''' reading, the serializer sets the flag if the element is present. Example: Poids = 72.5
        ''' with PoidsSpecified False sends no Poids element at all.
        ''' </summary>
        Public Poids As Decimal
        <XmlIgnore()> Public PoidsSpecified As Boolean
        Public Taille As String
    End Class

    Public Class PRESCRIPTEUR_SE_CREEREPRESCR
        Public Specialite As String
    End Class

    ''' <summary>
    ''' The pharmacy or the practitioner who carries out (or modified) the prescription.
    ''' </summary>
    Public Class EXECUTANT_SE_CREEREPRESCR
        Public Nom As String
        Public Prenom As String
        Public IdentifiantRPPS As String
        Public Specialite As String
    End Class

    Public Class PRESCRIPTION_SE_CREEREPRESCR
        Public Numero As String
        ''' <summary>
        ''' Without DateSpecified, a Date never set would still be written, as the minimum date.
        ''' With the flag False, the element is omitted.
        ''' </summary>
        Public [Date] As Date
        <XmlIgnore()> Public DateSpecified As Boolean
        Public Type As String
        Public SousType As String
        ''' <summary>
        ''' NbLignes has no Specified flag, so it is always sent, as 0 when never set.
        ''' </summary>
        Public NbLignes As Integer
        Public Consentement As Boolean
        <XmlIgnore()> Public ConsentementSpecified As Boolean
        Public Domicile As Boolean
        <XmlIgnore()> Public DomicileSpecified As Boolean
        Public Urgence As Boolean
        <XmlIgnore()> Public UrgenceSpecified As Boolean
        ''' <summary>
        ''' The element name comes from this field (CONTENUPRESCRIPTION), not from the class name
        ''' CONTENUEPRESCRIPTION.
        ''' </summary>
        Public CONTENUPRESCRIPTION As CONTENUEPRESCRIPTION
    End Class

    Public Class CONTENUEPRESCRIPTION
        ''' <summary>
        ''' A prescription can carry both kinds of line. Each array gives repeated elements without
        ''' a container: medicines first, then devices, following the field order.
        ''' </summary>
        <XmlElement("LIGMEDICAMENTEUX")> Public LIGMEDICAMENTEUX As LIGMEDICAMENTEUX_SE_CREEREPRESCR()
        <XmlElement("LIGDISPOSITIFMEDICAL")> Public LIGDISPOSITIFMEDICAL As LIGDISPOSITIFMEDICAL_SE_CREEREPRESCR()
    End Class

    ''' <summary>
    ''' A medicine line. Id (line number in the service's answers) and QteUnite (quantity given)
    ''' come back in the modifications and executions.
    ''' </summary>
    Public Class LIGMEDICAMENTEUX_SE_CREEREPRESCR
        Public NumLigne As Integer
        ''' <summary>
        ''' Id is sent only with IdSpecified True. NumLigne, an Integer with no flag, is always
        ''' sent.
        ''' </summary>
        Public Id As Integer
        <XmlIgnore()> Public IdSpecified As Boolean
        Public TypeEltPrescrit As String
        Public CIP As String
        Public Specialite As String
        Public Molecules As String
        Public IdMVN As String
        Public Medicabase As String
        Public CommentairePM As String
        Public Duree As String
        Public NbConditionnement As String
        Public Posologie As String
        Public QteUnite As String
        ''' <summary>
        ''' Always sent, as 0 when not set.
        ''' </summary>
        Public NbRenouv As Integer
        Public EstEnRapportALD As Boolean
        <XmlIgnore()> Public EstEnRapportALDSpecified As Boolean
        Public EstEnRapportPrev As Boolean
        <XmlIgnore()> Public EstEnRapportPrevSpecified As Boolean
        Public EstEnRapportAccident As Boolean
        <XmlIgnore()> Public EstEnRapportAccidentSpecified As Boolean
        Public EstNonRemb As Boolean
        <XmlIgnore()> Public EstNonRembSpecified As Boolean
        Public EstNonSub As Boolean
        <XmlIgnore()> Public EstNonSubSpecified As Boolean
        Public MotifNonSub As String
        Public EstHorsAMM As Boolean
        <XmlIgnore()> Public EstHorsAMMSpecified As Boolean
        Public RTU As Boolean
        <XmlIgnore()> Public RTUSpecified As Boolean
        Public TrtAntiBio As Boolean
        <XmlIgnore()> Public TrtAntiBioSpecified As Boolean
    End Class

    Public Class LIGDISPOSITIFMEDICAL_SE_CREEREPRESCR
        Public NumLigne As Integer
        Public Id As Integer
        <XmlIgnore()> Public IdSpecified As Boolean
        Public CodeREF13 As String
        Public CodeACL As String
        Public CodeLPP As String
        Public LibelleLPPLibre As String
        Public LibelleMarque As String
        Public DureeLocationLPP As String
        Public NbConditionnement As String
        Public NbRenouv As Integer
        Public EstEnRapportALD As Boolean
        <XmlIgnore()> Public EstEnRapportALDSpecified As Boolean
        Public EstEnRapportPrev As Boolean
        <XmlIgnore()> Public EstEnRapportPrevSpecified As Boolean
        Public EstEnRapportAccident As Boolean
        <XmlIgnore()> Public EstEnRapportAccidentSpecified As Boolean
        Public EstNonRemb As Boolean
        <XmlIgnore()> Public EstNonRembSpecified As Boolean
    End Class

    ''' <summary>
    ''' A prescription as the service returns it (consultation, search).
    ''' </summary>
    Public Class INFOPRESCRIPTION_SE_ARCONSEPRESCR
        Public PRESCRIPTION As PRESCRIPTION_SE_CREEREPRESCR
    End Class

    ''' <summary>
    ''' The modifications one executant made, each with its lines (motive, note, new line).
    ''' </summary>
    Public Class INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF
        Public EXECUTANT As EXECUTANT_SE_CREEREPRESCR
        ''' <summary>
        ''' The = {} initialiser gives a new instance an empty array, so code that builds one can
        ''' loop over it without a null check.
        ''' </summary>
        <XmlElement("MODIFICATION")> Public MODIFICATION As MODIFICATION_SE_ARCONSEPRESCR() = {}
    End Class

    Public Class MODIFICATION_SE_ARCONSEPRESCR
        Public [Date] As Date
        <XmlElement("LIGMODIFICATION")> Public LIGMODIFICATION As LIGMODIFICATION_SE_ARCONSEPRESCR() = {}
    End Class

    Public Class LIGMODIFICATION_SE_ARCONSEPRESCR
        Public CodeMotif As String
        Public CodeSousMotif As String
        Public Note As String
        ''' <summary>
        ''' Both line kinds are fields here, and whichever one is Nothing is left out of the XML.
        ''' </summary>
        Public LIGMEDICAMENTEUX As LIGMEDICAMENTEUX_SE_CREEREPRESCR
        Public LIGDISPOSITIFMEDICAL As LIGDISPOSITIFMEDICAL_SE_CREEREPRESCR
    End Class

    ''' <summary>
    ''' The deliveries one executant made, each with the lines delivered.
    ''' </summary>
    Public Class INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC
        Public EXECUTANT As EXECUTANT_SE_CREEREPRESCR
        <XmlElement("EXECUTION")> Public EXECUTION As EXECUTION_SE_ARCONSEPRESCR() = {}
    End Class

    Public Class EXECUTION_SE_ARCONSEPRESCR
        Public [Date] As Date
        <XmlElement("LIGEXECUTION")> Public LIGEXECUTION As LIGEXECUTION_SE_ARCONSEPRESCR() = {}
    End Class

    Public Class LIGEXECUTION_SE_ARCONSEPRESCR
        Public Note As String
        Public LIGMEDICAMENTEUX As LIGMEDICAMENTEUX_SE_CREEREPRESCR
        Public LIGDISPOSITIFMEDICAL As LIGDISPOSITIFMEDICAL_SE_CREEREPRESCR
    End Class

    ''' <summary>
    ''' IsWrapped False puts the body member straight into the SOAP body with no operation wrapper
    ''' element. The three headers go into the SOAP header, each in its own namespace.
    ''' </summary>
    <MessageContract(IsWrapped:=False)>
    Public Class creerEPrescriptionRequest
        <MessageHeader([Namespace]:="urn:siram:lps")> Public ContexteLPS As ContexteLPS
        <MessageHeader([Namespace]:="urn:siram:bam")> Public ContexteBAM As ContexteBAM
        ''' <summary>
        ''' MessageID goes into the WS-Addressing namespace as the message identifier header.
        ''' </summary>
        <MessageHeader([Namespace]:="http://www.w3.org/2005/08/addressing")> Public MessageID As AttributedURIType
        ''' <summary>
        ''' Order fixes the position of body members in the SOAP body.
        ''' </summary>
        <MessageBodyMember([Namespace]:="urn:eprescription", Order:=0)> Public SE_CREEREPRESCR As SE_CREEREPRESCR_SE_CREEREPRESCR
    End Class

    ''' <summary>
    ''' The number the service registered the prescription under.
    ''' </summary>
    <MessageContract(IsWrapped:=False)>
    Public Class creerEPrescriptionResponse
        <MessageBodyMember([Namespace]:="urn:eprescription", Order:=0)> Public Numero As String
    End Class

    <MessageContract(IsWrapped:=False)>
    Public Class consulterEPrescriptionRequest
        <MessageHeader([Namespace]:="urn:siram:lps")> Public ContexteLPS As ContexteLPS
        <MessageHeader([Namespace]:="urn:siram:bam")> Public ContexteBAM As ContexteBAM
        <MessageHeader([Namespace]:="http://www.w3.org/2005/08/addressing")> Public MessageID As AttributedURIType
        <MessageBodyMember([Namespace]:="urn:eprescription", Order:=0)> Public Numero As String
    End Class

    <MessageContract(IsWrapped:=False)>
    Public Class consulterEPrescriptionResponse
        <MessageBodyMember([Namespace]:="urn:eprescription", Order:=0)> Public INFOPRESCRIPTION As INFOPRESCRIPTION_SE_ARCONSEPRESCR
        ''' <summary>
        ''' The body holds, in Order 0, 1, 2: the prescription, then one INFOMODIFICATION per
        ''' executant that modified it, then one INFOEXECUTION per executant that delivered it. Each
        ''' list is a run of repeated elements without a container.
        ''' </summary>
        <MessageBodyMember([Namespace]:="urn:eprescription", Order:=1), XmlElement("INFOMODIFICATION")> Public INFOMODIFICATION As INFOMODIFICATION_SE_ARCONSEPRESCR_INF_MODIF()
        <MessageBodyMember([Namespace]:="urn:eprescription", Order:=2), XmlElement("INFOEXECUTION")> Public INFOEXECUTION As INFOEXECUTION_SE_ARCONSEPRESCR_INF_EXEC()
    End Class

    ''' <summary>
    ''' The prescriptions of one type (PRODUITS_SANTE...) of the patient named in the BAM context.
    ''' </summary>
    <MessageContract(IsWrapped:=False)>
    Public Class rechercherEPrescriptionsRequest
        <MessageHeader([Namespace]:="urn:siram:lps")> Public ContexteLPS As ContexteLPS
        <MessageHeader([Namespace]:="urn:siram:bam")> Public ContexteBAM As ContexteBAM
        <MessageHeader([Namespace]:="http://www.w3.org/2005/08/addressing")> Public MessageID As AttributedURIType
        <MessageBodyMember([Namespace]:="urn:eprescription", Order:=0)> Public Type As String
    End Class

    <MessageContract(IsWrapped:=False)>
    Public Class rechercherEPrescriptionsResponse
        ''' <summary>
        ''' Each prescription found comes back as a repeated INFOPRESCRIPTION element with no list
        ''' wrapper.
        ''' </summary>
        <MessageBodyMember([Namespace]:="urn:eprescription", Order:=0), XmlElement("INFOPRESCRIPTION")> Public INFOPRESCRIPTION As INFOPRESCRIPTION_SE_ARCONSEPRESCR()
    End Class

    ''' <summary>
    ''' ConfigurationName is the contract name used to look up endpoint configuration. The client
    ''' constructor, however, passes its binding and address in code.
    ''' </summary>
    <ServiceContract([Namespace]:="urn:eprescription", ConfigurationName:="ePrescriptionService.ePrescriptionPortType")>
    Public Interface ePrescriptionPortType
        ''' <summary>
        ''' ReplyAction "*" accepts a reply whatever its action. XmlSerializerFormat makes the
        ''' message classes above go through XmlSerializer, and SupportFaults lets SOAP faults be
        ''' read the same way.
        ''' </summary>
        <OperationContract(Action:="urn:eprescription:creerEPrescription", ReplyAction:="*"), XmlSerializerFormat(SupportFaults:=True)>
        Function creerEPrescription(ByVal request As creerEPrescriptionRequest) As creerEPrescriptionResponse
        <OperationContract(Action:="urn:eprescription:consulterEPrescription", ReplyAction:="*"), XmlSerializerFormat(SupportFaults:=True)>
        Function consulterEPrescription(ByVal request As consulterEPrescriptionRequest) As consulterEPrescriptionResponse
        <OperationContract(Action:="urn:eprescription:rechercherEPrescriptions", ReplyAction:="*"), XmlSerializerFormat(SupportFaults:=True)>
        Function rechercherEPrescriptions(ByVal request As rechercherEPrescriptionsRequest) As rechercherEPrescriptionsResponse
    End Interface

    ''' <summary>
    ''' Every call goes through ClientBase's Channel, so a SOAP fault or a transport error reaches
    ''' the caller as an exception. The caller owns the client, and closing it releases the channel.
    ''' </summary>
    Public Class ePrescriptionPortTypeClient
        Inherits ClientBase(Of ePrescriptionPortType)
        Implements ePrescriptionPortType

        Public Sub New()
            ' adresseLPS() is called twice: once to build the binding through ClientsWeb.liaison,
            ' and once as the endpoint address. Both stay fixed for the life of this client.
            MyBase.New(ClientsWeb.liaison(ClientsWeb.adresseLPS()), New EndpointAddress(ClientsWeb.adresseLPS()))
        End Sub

        Public Function creerEPrescription(ByVal request As creerEPrescriptionRequest) As creerEPrescriptionResponse Implements ePrescriptionPortType.creerEPrescription
            ' Blocks until the reply arrives or the binding's timeout runs out.
            Return Channel.creerEPrescription(request)
        End Function

        Public Function consulterEPrescription(ByVal request As consulterEPrescriptionRequest) As consulterEPrescriptionResponse Implements ePrescriptionPortType.consulterEPrescription
            Return Channel.consulterEPrescription(request)
        End Function

        Public Function rechercherEPrescriptions(ByVal request As rechercherEPrescriptionsRequest) As rechercherEPrescriptionsResponse Implements ePrescriptionPortType.rechercherEPrescriptions
            Return Channel.rechercherEPrescriptions(request)
        End Function
    End Class

End Namespace
