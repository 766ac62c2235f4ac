' Declares the client-side WCF contract for a service with two operations, TeledeclarerMT and
' LireMT. Each operation comes as a blocking method and a Task-returning twin sent under the same
' SOAP Action. Both blocking methods use XmlSerializer for messages and faults, and register
' type_identifiant and type_NIR as known types.
Option Strict Off
Option Explicit On

Imports System
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Xml.Serialization

Namespace ZenveLio
    ''' <summary>
    ''' Channels or clients built on this interface look up endpoint settings under the
    ''' configuration name ServiceIMT.DMTService. The contract Namespace sets the XML namespace of
    ''' the messages independently of the CLR namespace ZenveLio.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.ServiceContractAttribute([Namespace]:="http://www.InterRegimes.fr/DeclarationMedecinTraitant", ConfigurationName:="ServiceIMT.DMTService")>
    Public Interface DMTService

        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:2.1.0:TeledeclarerMT", ReplyAction:="*")>
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        <System.ServiceModel.ServiceKnownTypeAttribute(GetType(type_identifiant))>
        <System.ServiceModel.ServiceKnownTypeAttribute(GetType(type_NIR))>
        Function TeledeclarerMT(ByVal request As TeledeclarerMTRequest) As TeledeclarerMTResponse

        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:2.1.0:TeledeclarerMT", ReplyAction:="*")>
        Function TeledeclarerMTAsync(ByVal request As TeledeclarerMTRequest) As System.Threading.Tasks.Task(Of TeledeclarerMTResponse)

        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:3.0.0:LireMT", ReplyAction:="*")>
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        <System.ServiceModel.ServiceKnownTypeAttribute(GetType(type_identifiant))>
        <System.ServiceModel.ServiceKnownTypeAttribute(GetType(type_NIR))>
        Function LireMT(ByVal request As InfoMTRequest) As InfoMTResponse

        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:MT:3.0.0:LireMT", ReplyAction:="*")>
        Function LireMTAsync(ByVal request As InfoMTRequest) As System.Threading.Tasks.Task(Of InfoMTResponse)
    End Interface
End Namespace
