Namespace ZenveLio
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),
     System.ServiceModel.ServiceContractAttribute([Namespace]:="urn:service.web.WD.cnamts.fr", ConfigurationName:="ServiceADR.ADRServicePortType")>
    Public Interface ADRServicePortType

        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:adr:1.1.0:acquerirLesDroits", ReplyAction:="*")>
        <System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=True)>
        Function acquerirLesDroits(ByVal request As acquerirLesDroitsRequest) As acquerirLesDroitsResponse

        '''<remarks/>
        <System.ServiceModel.OperationContractAttribute(Action:="urn:adr:1.1.0:acquerirLesDroits", ReplyAction:="*")>
        Function acquerirLesDroitsAsync(ByVal request As acquerirLesDroitsRequest) As System.Threading.Tasks.Task(Of acquerirLesDroitsResponse)
    End Interface
End Namespace
