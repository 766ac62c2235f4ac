' A WCF contract for two lookups against one identity service: one from card data and one from
' identity traits. Their request and response types come from the imported ServiceICIR namespace.
' Each lookup exists as a blocking call and as a Task-returning call with the same Action. The
' blocking forms declare a fault contract whose detail is type_erreur, named "Erreur" in the
' "urn:siram" namespace. A matching SOAP fault therefore surfaces on the client as
' FaultException(Of type_erreur) instead of a generic FaultException.
Option Strict Off
Option Explicit On

Imports System.Runtime.CompilerServices
Imports System.ServiceModel
Imports System.Threading.Tasks
Imports Teleservices.ServiceICIR

<System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
 System.ServiceModel.ServiceContractAttribute(Namespace:="http://www.cnamts.fr/webservice", ConfigurationName:="ICIRService")>  _
Public Interface ICIRService

    ''' <summary>
    ''' The fault's Action repeats the operation's own action. If either string changes alone, the
    ''' client no longer recognises the typed fault.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(type_erreur), Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale", Name:="Erreur", Namespace:="urn:siram"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function rechercherInsAvecCarteVitale(ByVal request As rechercherInsAvecCarteVitale) As rechercherInsAvecCarteVitaleResponse

    ''' <summary>
    ''' The async form has no fault contract attribute of its own. It is paired with the blocking
    ''' method above by name and Action.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecCarteVitale", ReplyAction:="*")>  _
    Function rechercherInsAvecCarteVitaleAsync(ByVal request As rechercherInsAvecCarteVitale) As System.Threading.Tasks.Task(Of rechercherInsAvecCarteVitaleResponse)

    ''' <summary>
    ''' Same fault contract pattern as the card lookup. Only the action string and the request type
    ''' differ.
    ''' </summary>
    <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite", ReplyAction:="*"),  _
     System.ServiceModel.FaultContractAttribute(GetType(type_erreur), Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite", Name:="Erreur", Namespace:="urn:siram"),  _
     System.ServiceModel.XmlSerializerFormatAttribute(SupportFaults:=true)>  _
    Function rechercherInsAvecTraitsIdentite(ByVal request As rechercherInsAvecTraitsIdentite) As rechercherInsAvecTraitsIdentiteResponse

    <System.ServiceModel.OperationContractAttribute(Action:="urn:ServiceIdentiteCertifiee:1.0.0:rechercherInsAvecTraitsIdentite", ReplyAction:="*")>  _
    Function rechercherInsAvecTraitsIdentiteAsync(ByVal request As rechercherInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of rechercherInsAvecTraitsIdentiteResponse)
End Interface
