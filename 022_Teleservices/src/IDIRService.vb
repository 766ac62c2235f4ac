' A WCF contract for one identity-verification operation, as a blocking call and as a
' Task-returning call sharing one Action. Its message types come from the imported ServiceIDIR
' namespace. Unlike the lookup contract, it declares no typed fault. Any fault therefore reaches
' the caller as a general FaultException.
Option Strict Off
Option Explicit On

Imports System.Runtime.CompilerServices
Imports System.ServiceModel
Imports System.Threading.Tasks
Imports Teleservices.ServiceIDIR

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
 System.ServiceModel.ServiceContractAttribute(Namespace:="http://www.cnamts.fr/webservice", ConfigurationName:="IDIRService")>
Public Interface IDIRService

    ''' <summary>
    ''' Nine known types are registered here, batch, signature, manifest, envelope, addressing and
    ''' encryption types. XmlSerializer can then handle them where the message schema allows open or
    ''' base-typed content. A type missing from this list fails at serialization time.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceVerificationIdentiteCertifiee:1.0.0:verifierInsAvecTraitsIdentite", ReplyAction:="*"),
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(LotDemandes)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(SignaturePropertiesType)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ManifestType)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(NotUnderstoodType)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(Envelope)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(AgreementMethodType)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(ProblemActionType)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(EndpointReferenceType)),
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(EncryptedType))>
    Function verifierInsAvecTraitsIdentite(ByVal request As verifierInsAvecTraitsIdentite) As verifierInsAvecTraitsIdentiteResponse

    ''' <summary>
    ''' Relies on the blocking method above for its serializer settings and known types, with which
    ''' it shares the Action.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceVerificationIdentiteCertifiee:1.0.0:verifierInsAvecTraitsIdentite", ReplyAction:="*")>
    Function verifierInsAvecTraitsIdentiteAsync(ByVal request As verifierInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of verifierInsAvecTraitsIdentiteResponse)
End Interface
