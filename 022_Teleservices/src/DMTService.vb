' A WCF service contract with two operations, each declared once as a blocking call and once as a
' Task-returning call under the same Action string. The two operations use different action
' strings, so the service tells the requests apart by action and not by body. The blocking forms
' use XmlSerializer with fault support and register type_identifiant and type_NIR as known types.
' Values of those types can then be serialized where the message declares a more general type.
Option Strict Off
Option Explicit On

Imports System.Runtime.CompilerServices
Imports System.ServiceModel
Imports System.Threading.Tasks

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(Namespace:="http://www.InterRegimes.fr/DeclarationMedecinTraitant", ConfigurationName:="ServiceIMT.DMTService")>  _
Public Interface DMTService

    ''' <summary>
    ''' The known-type list must stay in step with the one on LireMT whenever either operation gains
    ''' a derived type. Otherwise the serializer rejects a value of a type it was not told about.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:2.1.0:TeledeclarerMT", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(type_identifiant)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(type_NIR))>  _
    Function TeledeclarerMT(ByVal request As TeledeclarerMTRequest) As TeledeclarerMTResponse

    <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:2.1.0:TeledeclarerMT", ReplyAction:="*")>  _
    Function TeledeclarerMTAsync(ByVal request As TeledeclarerMTRequest) As System.Threading.Tasks.Task(Of TeledeclarerMTResponse)

    ''' <summary>
    ''' The action string differs from TeledeclarerMT's in both operation name and numbering. A
    ''' client bound to one action cannot reach the other operation by mistake.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:3.0.0:LireMT", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(type_identifiant)),  _
     System.ServiceModel.ServiceKnownTypeAttribute(GetType(type_NIR))>  _
    Function LireMT(ByVal request As InfoMTRequest) As InfoMTResponse

    <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:3.0.0:LireMT", ReplyAction:="*")>  _
    Function LireMTAsync(ByVal request As InfoMTRequest) As System.Threading.Tasks.Task(Of InfoMTResponse)
End Interface
