' Defines a SOAP client over System.Web.Services and the XML-serialized message classes for one
' search call. A caller fills InputData with a Requete header, an Adressage target and a Typage
' filter, and passes it to R01ServicesService.search or searchAsync. It reads back OutputData,
' which holds a Reponse, an EtatDemande status and an array of Resultat entries. The synchronous
' path returns OutputData directly, while the asynchronous path hands the raw result array to
' searchCompletedEventArgs, whose Result property unwraps it. Url and UseDefaultCredentials share
' a flag, so credentials switched on automatically for a local endpoint are dropped when the URL
' moves elsewhere.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ZenveLio.fr.annuaireamc.test.ws
    
    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.test.annuaireamc.fr/")>  _
    Public Class Reponse
        
        ''' <summary>
        ''' Held as a String with no parsing, so whatever text the reply carries is exposed
        ''' unchanged, and a missing element leaves the property Nothing.
        ''' </summary>
        Private date_reponseField As String
        
        Private duree_validiteField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property date_reponse() As String
            Get
                Return Me.date_reponseField
            End Get
            Set
                Me.date_reponseField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property duree_validite() As String
            Get
                Return Me.duree_validiteField
            End Get
            Set
                Me.duree_validiteField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.test.annuaireamc.fr/")>  _
    Public Class OutputData
        
        ''' <summary>
        ''' Reference-typed members marked IsNullable:=true serialize a Nothing value as an element
        ''' flagged xsi:nil instead of leaving the element out, and a nil element reads back as
        ''' Nothing.
        ''' </summary>
        Private reponseField As Reponse
        
        Private etat_demandeField As EtatDemande
        
        ''' <summary>
        ''' The array is written as one wrapper element named after the property, with each entry as
        ''' an unqualified item child. The wrapper is nillable, so a Nothing array gives a nil
        ''' wrapper and an empty array gives an empty one. IsNullable:=false on the items means
        ''' Nothing entries are not written.
        ''' </summary>
        Private resultatsField() As Resultat
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property reponse() As Reponse
            Get
                Return Me.reponseField
            End Get
            Set
                Me.reponseField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property etat_demande() As EtatDemande
            Get
                Return Me.etat_demandeField
            End Get
            Set
                Me.etat_demandeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("item", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false),  _
         System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property resultats() As Resultat()
            Get
                Return Me.resultatsField
            End Get
            Set
                Me.resultatsField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.test.annuaireamc.fr/")>  _
    Public Class Typage
        
        ''' <summary>
        ''' Same wrapped-array layout as the results list: each String becomes an item child, and a
        ''' Nothing entry is left out of the XML.
        ''' </summary>
        Private type_adresseField() As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("item", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false),  _
         System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property type_adresse() As String()
            Get
                Return Me.type_adresseField
            End Get
            Set
                Me.type_adresseField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.test.annuaireamc.fr/")>  _
    Public Class Adressage
        
        ''' <summary>
        ''' Each field is exposed through a property marked Unqualified, so its child element is
        ''' written without the type's XML namespace. A String left as Nothing produces no element
        ''' at all, because these elements are not nillable.
        ''' </summary>
        Private numero_amcField As String
        
        Private code_type_conventionField As String
        
        Private code_csrField As String
        
        Private domaine_conventionnelField As String
        
        Private code_serviceField As String
        
        Private code_norme_serviceField As String
        
        Private version_norme_serviceField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property numero_amc() As String
            Get
                Return Me.numero_amcField
            End Get
            Set
                Me.numero_amcField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_type_convention() As String
            Get
                Return Me.code_type_conventionField
            End Get
            Set
                Me.code_type_conventionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_csr() As String
            Get
                Return Me.code_csrField
            End Get
            Set
                Me.code_csrField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property domaine_conventionnel() As String
            Get
                Return Me.domaine_conventionnelField
            End Get
            Set
                Me.domaine_conventionnelField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_service() As String
            Get
                Return Me.code_serviceField
            End Get
            Set
                Me.code_serviceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_norme_service() As String
            Get
                Return Me.code_norme_serviceField
            End Get
            Set
                Me.code_norme_serviceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property version_norme_service() As String
            Get
                Return Me.version_norme_serviceField
            End Get
            Set
                Me.version_norme_serviceField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class searchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw return values collected by the asynchronous invoke; the SOAP return value sits at
        ''' index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend, so only code in this assembly builds these arguments. The exception, cancelled
        ''' and userState values go to the base class, which performs the completion checks.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As OutputData
            Get
                ' Throws before touching the results when the call failed or was cancelled. The
                ' base check raises a TargetInvocationException wrapping Error, or an
                ' InvalidOperationException when Cancelled is set, so handlers should test Error
                ' and Cancelled before reading Result.
                Me.RaiseExceptionIfNecessary
                ' Only reached on success. CType targets the OutputData declared in this same
                ' namespace and raises InvalidCastException if the element holds any other type.
                Return CType(Me.results(0),OutputData)
            End Get
        End Property
    End Class
End Namespace

Namespace ZenveLio.fr.annuaireamc.ws
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="R01ServicesBinding", [Namespace]:="https://ws.annuaireamc.fr/")>  _
    Public Class R01ServicesService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate created on the first searchAsync call and reused for every later
        ''' call, so every asynchronous search reports back through OnsearchOperationCompleted.
        ''' </summary>
        Private searchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while UseDefaultCredentials was switched on automatically for a local URL;
        ''' True once a caller assigns it or the constructor sees a non-local endpoint. The Url
        ''' setter reads it before dropping credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from the application settings. Assigning through Me.Url runs the
            ' shadowing setter below, which compares against the base class's previous URL.
            Me.Url = My.MySettings.Default.ZenveLio_dr_annuaireamc_ws_R01ServicesService
            ' For a URL on localhost at port 1024 or above, the current user's default credentials
            ' are switched on.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Must follow the line above. That assignment goes through the shadowing property,
                ' which sets the flag to True, so the flag is reset here to mark the credentials
                ' as automatic and let a later Url change undo them.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' Any other endpoint marks the credential choice as explicit, so the Url setter
                ' never changes UseDefaultCredentials on its own for this instance.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so URL changes pass through the credential rule. Assignments made
        ''' through a variable typed as the base class use the base property and skip this setter.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are dropped only when all three conditions hold: the current URL is
                ' local, the credentials were set automatically, and the new URL is not local.
                ' Example: built with localhost on port 8080 and then set to a remote host,
                ' UseDefaultCredentials becomes False. Had a caller assigned UseDefaultCredentials
                ' first, it would stay as set.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the flag keeps its value. A later move
                    ' back to a local URL does not switch credentials on again.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shadows the base property so any assignment, even of the current value, marks the choice
        ''' as explicit and stops the Url setter from changing it.
        ''' </summary>
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event searchCompleted As searchCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://ws.annuaireamc.fr/#search", RequestNamespace:="https://ws.annuaireamc.fr/", ResponseNamespace:="https://ws.annuaireamc.fr/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function search(<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal paramsObj As InputData) As <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> OutputData
            ' Sends paramsObj as the single wrapped, literal SOAP body part and blocks until the
            ' reply arrives. A SOAP fault or transport failure surfaces as an exception from
            ' Invoke, not as a return value.
            Dim results() As Object = Me.Invoke("search", New Object() {paramsObj})
            ' Index 0 holds the deserialized return element.
            Return CType(results(0),OutputData)
        End Function
        
        '''<remarks/>
        Public Overloads Sub searchAsync(ByVal paramsObj As InputData)
            ' Overload without a user state; the completion event then carries Nothing as
            ' UserState.
            Me.searchAsync(paramsObj, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub searchAsync(ByVal paramsObj As InputData, ByVal userState As Object)
            ' Lazily builds the completion delegate so all later calls share one instance.
            If (Me.searchOperationCompleted Is Nothing) Then
                Me.searchOperationCompleted = AddressOf Me.OnsearchOperationCompleted
            End If
            ' Starts the call without blocking. The base class posts completion to
            ' searchOperationCompleted through the synchronization context captured here, so under
            ' Windows Forms the handler runs on the thread that started the search. userState
            ' identifies the call for CancelAsync and is handed back in the event arguments.
            Me.InvokeAsync("search", New Object() {paramsObj}, Me.searchOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Adapts the base class's generic completion arguments into the typed
        ''' searchCompletedEventArgs.
        ''' </summary>
        Private Sub OnsearchOperationCompleted(ByVal arg As Object)
            ' searchCompletedEvent is the hidden backing field of the searchCompleted event. It is
            ' Nothing while no handler is attached, and in that case the outcome, including any
            ' error, is dropped.
            If (Not (Me.searchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are passed on unchanged. Unwrapping and
                ' raising the error happen only when a handler reads Result.
                RaiseEvent searchCompleted(Me, New searchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call started with the same userState. That call then completes
            ' with Cancelled set, so reading Result throws.
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Decides whether a URL points at a server on this machine. It returns True only when the
        ''' host is localhost, compared ordinally and ignoring case, and the port is 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or the String.Empty instance counts as not local, so the constructor and Url
            ' setter can pass an unset URL.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The text must be an absolute, well-formed URI here; otherwise the System.Uri
            ' constructor throws UriFormatException, which propagates out of the Url setter or
            ' constructor.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.annuaireamc.fr/")>  _
    Public Class InputData
        
        ''' <summary>
        ''' The request is built from three parts, all nillable, so leaving one as Nothing sends an
        ''' explicit nil element rather than omitting it.
        ''' </summary>
        Private requeteField As Requete
        
        Private adressageField As Adressage
        
        ''' <summary>
        ''' Address-type list sent as item children inside a nillable wrapper; see Typage.
        ''' </summary>
        Private typageField As Typage
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property requete() As Requete
            Get
                Return Me.requeteField
            End Get
            Set
                Me.requeteField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property adressage() As Adressage
            Get
                Return Me.adressageField
            End Get
            Set
                Me.adressageField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property typage() As Typage
            Get
                Return Me.typageField
            End Get
            Set
                Me.typageField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.annuaireamc.fr/")>  _
    Public Class Requete
        
        ''' <summary>
        ''' Header strings of the request. The client neither validates nor defaults them, so any
        ''' field left Nothing is simply absent from the XML.
        ''' </summary>
        Private versionField As String
        
        ''' <summary>
        ''' The date is carried as free text, in whatever format the caller writes.
        ''' </summary>
        Private date_demandeField As String
        
        Private editeurField As String
        
        Private logicielField As String
        
        Private version_logicielField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property date_demande() As String
            Get
                Return Me.date_demandeField
            End Get
            Set
                Me.date_demandeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property editeur() As String
            Get
                Return Me.editeurField
            End Get
            Set
                Me.editeurField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property logiciel() As String
            Get
                Return Me.logicielField
            End Get
            Set
                Me.logicielField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property version_logiciel() As String
            Get
                Return Me.version_logicielField
            End Get
            Set
                Me.version_logicielField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.annuaireamc.fr/")>  _
    Public Class Resultat
        
        ''' <summary>
        ''' One entry of the response list. All eleven fields are optional strings, so any element
        ''' missing from the reply leaves its property Nothing.
        ''' </summary>
        Private resultatField As String
        
        Private type_adresseField As String
        
        Private code_type_conventionField As String
        
        Private code_csrField As String
        
        Private libelle_csrField As String
        
        Private libelle_reseauField As String
        
        Private commentaire_psField As String
        
        Private nom_contactField As String
        
        Private prenom_contactField As String
        
        Private mail_contactField As String
        
        Private telephone_contactField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property resultat() As String
            Get
                Return Me.resultatField
            End Get
            Set
                Me.resultatField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property type_adresse() As String
            Get
                Return Me.type_adresseField
            End Get
            Set
                Me.type_adresseField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_type_convention() As String
            Get
                Return Me.code_type_conventionField
            End Get
            Set
                Me.code_type_conventionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_csr() As String
            Get
                Return Me.code_csrField
            End Get
            Set
                Me.code_csrField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property libelle_csr() As String
            Get
                Return Me.libelle_csrField
            End Get
            Set
                Me.libelle_csrField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property libelle_reseau() As String
            Get
                Return Me.libelle_reseauField
            End Get
            Set
                Me.libelle_reseauField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property commentaire_ps() As String
            Get
                Return Me.commentaire_psField
            End Get
            Set
                Me.commentaire_psField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nom_contact() As String
            Get
                Return Me.nom_contactField
            End Get
            Set
                Me.nom_contactField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property prenom_contact() As String
            Get
                Return Me.prenom_contactField
            End Get
            Set
                Me.prenom_contactField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property mail_contact() As String
            Get
                Return Me.mail_contactField
            End Get
            Set
                Me.mail_contactField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property telephone_contact() As String
            Get
                Return Me.telephone_contactField
            End Get
            Set
                Me.telephone_contactField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.annuaireamc.fr/")>  _
    Public Class EtatDemande
        
        ''' <summary>
        ''' Status strings of the reply. The client interprets none of them: search returns normally
        ''' whatever they contain, and any check of the outcome is up to the caller.
        ''' </summary>
        Private code_retourField As String
        
        Private type_koField As String
        
        Private messageField As String
        
        Private url_annuaireField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_retour() As String
            Get
                Return Me.code_retourField
            End Get
            Set
                Me.code_retourField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property type_ko() As String
            Get
                Return Me.type_koField
            End Get
            Set
                Me.type_koField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property url_annuaire() As String
            Get
                Return Me.url_annuaireField
            End Get
            Set
                Me.url_annuaireField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.annuaireamc.fr/")>  _
    Public Class Reponse
        
        ''' <summary>
        ''' Same members as the Reponse at the top but bound to this namespace's XML namespace. The
        ''' two are distinct types, and a value of one cannot be assigned to the other.
        ''' </summary>
        Private date_reponseField As String
        
        Private duree_validiteField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property date_reponse() As String
            Get
                Return Me.date_reponseField
            End Get
            Set
                Me.date_reponseField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property duree_validite() As String
            Get
                Return Me.duree_validiteField
            End Get
            Set
                Me.duree_validiteField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.annuaireamc.fr/")>  _
    Public Class OutputData
        
        ''' <summary>
        ''' This OutputData is the type returned by R01ServicesService.search and unwrapped by the
        ''' searchCompletedEventArgs below.
        ''' </summary>
        Private reponseField As Reponse
        
        Private etat_demandeField As EtatDemande
        
        ''' <summary>
        ''' Check for Nothing before looping. An absent or nil wrapper element leaves the array
        ''' Nothing, while an empty wrapper yields a zero-length array.
        ''' </summary>
        Private resultatsField() As Resultat
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property reponse() As Reponse
            Get
                Return Me.reponseField
            End Get
            Set
                Me.reponseField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property etat_demande() As EtatDemande
            Get
                Return Me.etat_demandeField
            End Get
            Set
                Me.etat_demandeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("item", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false),  _
         System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property resultats() As Resultat()
            Get
                Return Me.resultatsField
            End Get
            Set
                Me.resultatsField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.annuaireamc.fr/")>  _
    Public Class Typage
        
        ''' <summary>
        ''' Address-type filter of the request, sent as a nillable wrapper whose children are each
        ''' named item.
        ''' </summary>
        Private type_adresseField() As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("item", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false),  _
         System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property type_adresse() As String()
            Get
                Return Me.type_adresseField
            End Get
            Set
                Me.type_adresseField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <Serializable(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.annuaireamc.fr/")>  _
    Public Class Adressage
        
        ''' <summary>
        ''' Addressing fields of the request. As in the other message classes, a field left Nothing
        ''' is omitted from the XML rather than sent empty.
        ''' </summary>
        Private numero_amcField As String
        
        Private code_type_conventionField As String
        
        Private code_csrField As String
        
        Private domaine_conventionnelField As String
        
        Private code_serviceField As String
        
        Private code_norme_serviceField As String
        
        Private version_norme_serviceField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property numero_amc() As String
            Get
                Return Me.numero_amcField
            End Get
            Set
                Me.numero_amcField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_type_convention() As String
            Get
                Return Me.code_type_conventionField
            End Get
            Set
                Me.code_type_conventionField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_csr() As String
            Get
                Return Me.code_csrField
            End Get
            Set
                Me.code_csrField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property domaine_conventionnel() As String
            Get
                Return Me.domaine_conventionnelField
            End Get
            Set
                Me.domaine_conventionnelField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_service() As String
            Get
                Return Me.code_serviceField
            End Get
            Set
                Me.code_serviceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_norme_service() As String
            Get
                Return Me.code_norme_serviceField
            End Get
            Set
                Me.code_norme_serviceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property version_norme_service() As String
            Get
                Return Me.version_norme_serviceField
            End Get
            Set
                Me.version_norme_serviceField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class searchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the invoke results; only index 0 is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Built only by OnsearchOperationCompleted, which forwards the base completion values
        ''' unchanged.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As OutputData
            Get
                ' Throws first when Error or Cancelled is set, so the cast below runs only for a
                ' completed call.
                Me.RaiseExceptionIfNecessary
                ' The target is this namespace's OutputData, the same type search returns
                ' synchronously.
                Return CType(Me.results(0),OutputData)
            End Get
        End Property
    End Class
End Namespace
