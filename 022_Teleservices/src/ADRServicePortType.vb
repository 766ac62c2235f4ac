' A WCF service contract with a single operation offered two ways: a blocking call and a
' Task-returning call. Both carry the same SOAP action, and ReplyAction "*" accepts a reply with
' any action.
Option Strict Off
Option Explicit On

Imports System.Runtime.CompilerServices
Imports System.ServiceModel
Imports System.Threading.Tasks

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(Namespace:="urn:service.web.WD.cnamts.fr", ConfigurationName:="ServiceADR.ADRServicePortType")>  _
Public Interface ADRServicePortType

    <System.ServiceModel.OperationContractAttribute(Action:="urn:adr:1.1.0:acquerirLesDroits", ReplyAction:="*"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function acquerirLesDroits(ByVal request As acquerirLesDroitsRequest) As acquerirLesDroitsResponse

    ''' <summary>
    ''' Paired with acquerirLesDroits by the Async suffix and the identical Action. The returned
    ''' Task completes with the same response type.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="urn:adr:1.1.0:acquerirLesDroits", ReplyAction:="*")>  _
    Function acquerirLesDroitsAsync(ByVal request As acquerirLesDroitsRequest) As System.Threading.Tasks.Task(Of acquerirLesDroitsResponse)
End Interface
