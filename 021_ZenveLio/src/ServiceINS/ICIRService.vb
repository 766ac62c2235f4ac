' Declares the same SOAP contract twice, once in ZenveLio.ServiceINS and once in ZenveLio. Each
' copy offers a card-based and a traits-based lookup, in blocking and Task-returning forms. Each
' blocking method uses XmlSerializer for messages and faults and declares an Erreur fault from
' urn:siram that is read as type_erreur, while each Task method shares its twin's Action. Both
' interfaces use the configuration name ServiceINS.ICIRService, so one configured endpoint fits
' either.
Imports System.CodeDom.Compiler
Imports System.ServiceModel
Imports ZenveLio.ServiceINS

Namespace ZenveLio.ServiceINS


    ''' <summary>
    ''' The Imports of ZenveLio.ServiceINS lets this copy use short type names, and CIRServiceClient
    ''' implements this copy rather than the one in ZenveLio.
    ''' </summary>
    <GeneratedCode("System.ServiceModel", "4.0.0.0")>
    <ServiceContract([Namespace]:="http://www.cnamts.fr/webservice", ConfigurationName:="ServiceINS.ICIRService")>
    Public Interface ICIRService

        ''' <summary>
        ''' A service fault whose detail is the Erreur element in urn:siram reaches the caller as
        ''' FaultException(Of type_erreur), while other faults arrive as a plain FaultException.
        ''' </summary>
        <OperationContract(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale",
            ReplyAction:="*")>
        <FaultContract(GetType(type_erreur), Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale", Name:="Erreur", [Namespace]:="urn:siram")>
        <XmlSerializerFormat(SupportFaults:=True)>
        Function rechercherInsAvecCarteVitale(request As rechercherInsAvecCarteVitale) As rechercherInsAvecCarteVitaleResponse

        ''' <summary>
        ''' Carries no fault or serializer attribute of its own. It shares the blocking method's
        ''' Action, so both send the same request message.
        ''' </summary>
        <OperationContract(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale",
            ReplyAction:="*")>
        Function rechercherInsAvecCarteVitaleAsync(ByVal request As rechercherInsAvecCarteVitale) As System.Threading.Tasks.Task(Of rechercherInsAvecCarteVitaleResponse)

        <OperationContract(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite",
            ReplyAction:="*")>
        <FaultContract(GetType(type_erreur), Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite", Name:="Erreur", [Namespace]:="urn:siram")>
        <XmlSerializerFormat(SupportFaults:=True)>
        Function rechercherInsAvecTraitsIdentite(request As rechercherInsAvecTraitsIdentite) As rechercherInsAvecTraitsIdentiteResponse

        <OperationContract(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite",
            ReplyAction:="*")>
        Function rechercherInsAvecTraitsIdentiteAsync(ByVal request As rechercherInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of rechercherInsAvecTraitsIdentiteResponse)

    End Interface
End Namespace

Namespace ZenveLio

    ''' <summary>
    ''' Same contract name, namespace and operations as the ServiceINS copy, with types qualified by
    ''' ServiceINS so both resolve to the same request, response and fault classes. Keeping the two
    ''' in step keeps them interchangeable against one endpoint.
    ''' </summary>
    <GeneratedCode("System.ServiceModel", "4.0.0.0")>
    <ServiceContract([Namespace]:="http://www.cnamts.fr/webservice", ConfigurationName:="ServiceINS.ICIRService")>
    Public Interface ICIRService

        <OperationContract(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale",
            ReplyAction:="*")>
        <FaultContract(GetType(ServiceINS.type_erreur), Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale", Name:="Erreur", [Namespace]:="urn:siram")>
        <XmlSerializerFormat(SupportFaults:=True)>
        Function rechercherInsAvecCarteVitale(ByVal request As ServiceINS.rechercherInsAvecCarteVitale) As ServiceINS.rechercherInsAvecCarteVitaleResponse

        <OperationContract(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale",
            ReplyAction:="*")>
        Function rechercherInsAvecCarteVitaleAsync(ByVal request As ServiceINS.rechercherInsAvecCarteVitale) As System.Threading.Tasks.Task(Of ServiceINS.rechercherInsAvecCarteVitaleResponse)

        <OperationContract(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite",
            ReplyAction:="*")>
        <FaultContract(GetType(ServiceINS.type_erreur), Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite", Name:="Erreur", [Namespace]:="urn:siram")>
        <XmlSerializerFormat(SupportFaults:=True)>
        Function rechercherInsAvecTraitsIdentite(ByVal request As ServiceINS.rechercherInsAvecTraitsIdentite) As ServiceINS.rechercherInsAvecTraitsIdentiteResponse

        <OperationContract(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite",
            ReplyAction:="*")>
        Function rechercherInsAvecTraitsIdentiteAsync(ByVal request As ServiceINS.rechercherInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of ServiceINS.rechercherInsAvecTraitsIdentiteResponse)

    End Interface
End Namespace
