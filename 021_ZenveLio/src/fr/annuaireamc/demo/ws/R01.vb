' Client proxy for a SOAP search operation. R01ServicesService serializes an InputData request,
' made of a Requete header, an Adressage target and a Typage filter, and posts it to the endpoint
' URL read from application settings. It deserializes the reply into OutputData, which holds a
' Reponse, an EtatDemande status and an array of Resultat entries. Calls go either through the
' blocking search function or through searchAsync, whose completion OnsearchOperationCompleted
' turns into the searchCompleted event with a searchCompletedEventArgs. A private flag records
' whether default credentials were chosen by the caller or switched on automatically for a
' localhost endpoint, so that moving Url away from localhost undoes only the automatic choice.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace ZenveLio.fr.annuaireamc.demo.ws
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThrough(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="R01ServicesBinding", [Namespace]:="https://ws.demo.annuaireamc.fr/")>  _
    Partial Public Class R01ServicesService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate created on the first searchAsync call and reused for every later
        ''' one, so each asynchronous call routes back to OnsearchOperationCompleted without binding
        ''' a new delegate.
        ''' </summary>
        Private searchOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False while default credentials are in their automatic state, meaning never set or set
        ''' by the constructor for a localhost URL. It becomes True once the caller assigns
        ''' UseDefaultCredentials or when the starting URL was not local. The Url setter may switch
        ''' default credentials off only while this is False.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        ''' <summary>
        ''' Takes the endpoint from application settings, then decides how credentials start based
        ''' on whether that endpoint is local.
        ''' </summary>
        Public Sub New()
            MyBase.New
            ' Assigning through Me.Url rather than MyBase.Url runs the shadowed setter, so its
            ' credential rule also applies to this first assignment.
            Me.Url = My.MySettings.Default.ZenveLio_fr_annuaireamc_demo_ws_R01ServicesService
            ' For a localhost endpoint on port 1024 or above, default credentials are turned on
            ' automatically.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' The shadowed UseDefaultCredentials setter has just marked the flag True.
                ' Resetting it to False records that the choice was automatic, so a later Url
                ' change to a non-local address turns the credentials back off. Without this line,
                ' credentials would stay on after switching to a remote endpoint.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A non-local starting URL counts as an explicit choice, so later Url changes
                ' never alter UseDefaultCredentials on their own.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Hides the base Url so every assignment first checks whether automatically enabled
        ''' default credentials must be withdrawn.
        ''' </summary>
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' Credentials are cleared only when three things hold: the current URL is local,
                ' the setting is still automatic, and the new URL is not local. For example,
                ' starting at localhost port 8080 with the flag False, assigning a remote host
                ' turns UseDefaultCredentials off, while assigning localhost port 9090 leaves it
                ' on. AndAlso short-circuits, so the new value is parsed only when the first two
                ' tests pass.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit-choice flag stays False;
                    ' going through the shadowed setter would mark it True.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Hides the base property so any caller assignment, True or False, is remembered as
        ''' explicit and the Url setter never undoes it.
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
        
        ''' <summary>
        ''' Raised once per finished searchAsync call, carrying either the OutputData or the error
        ''' or cancellation of that call.
        ''' </summary>
        Public Event searchCompleted As searchCompletedEventHandler
        
        ''' <summary>
        ''' The attribute binds this method to the SOAP action and wraps the single parameter in a
        ''' literal, document-style request element in the service namespace. Parameter and return
        ''' elements are unqualified.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("https://ws.demo.annuaireamc.fr/#search", RequestNamespace:="https://ws.demo.annuaireamc.fr/", ResponseNamespace:="https://ws.demo.annuaireamc.fr/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function [search](<System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> ByVal paramsObj As InputData) As <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> OutputData
            ' Invoke blocks until the reply arrives; a SOAP fault or transport failure is thrown
            ' here as an exception instead of being returned.
            Dim results() As Object = Me.Invoke("search", New Object() {paramsObj})
            ' The single return value sits at index 0 of the deserialized results array.
            Return CType(results(0),OutputData)
        End Function
        
        ''' <summary>
        ''' Starts a call with no user state, so handlers receive Nothing as UserState.
        ''' </summary>
        Public Overloads Sub searchAsync(ByVal paramsObj As InputData)
            Me.searchAsync(paramsObj, Nothing)
        End Sub
        
        ''' <summary>
        ''' Starts the request and returns at once, with the result arriving later through
        ''' searchCompleted. userState is handed back in the event args and is the key CancelAsync
        ''' uses to pick the call.
        ''' </summary>
        Public Overloads Sub searchAsync(ByVal paramsObj As InputData, ByVal userState As Object)
            If (Me.searchOperationCompleted Is Nothing) Then
                Me.searchOperationCompleted = AddressOf Me.OnsearchOperationCompleted
            End If
            Me.InvokeAsync("search", New Object() {paramsObj}, Me.searchOperationCompleted, userState)
        End Sub
        
        ''' <summary>
        ''' Callback run when an asynchronous search ends; arg is the InvokeCompletedEventArgs built
        ''' by the base class.
        ''' </summary>
        Private Sub OnsearchOperationCompleted(ByVal arg As Object)
            ' With no subscriber attached, the outcome of the call, including any error, is
            ' dropped.
            If (Not (Me.searchCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Results, Error, Cancelled and UserState are copied into the typed args so that
                ' handlers can read Result as OutputData.
                RaiseEvent searchCompleted(Me, New searchCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Aborts the pending asynchronous call started with the same userState.
        ''' </summary>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' True only when the host is localhost, compared without regard to letter case, and the
        ''' port is 1024 or above. Nothing or the empty string gives False without any parsing.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL makes the Uri constructor throw UriFormatException,
            ' which then reaches whoever called the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.demo.annuaireamc.fr/")>  _
    Partial Public Class InputData
        Inherits Object
        
        ''' <summary>
        ''' Request body for search, holding the Requete header, the Adressage target and the Typage
        ''' filter.
        ''' </summary>
        Private requeteField As Requete
        
        Private adressageField As Adressage
        
        Private typageField As Typage
        
        ''' <summary>
        ''' IsNullable True makes a Nothing value go out as an empty element marked xsi:nil instead
        ''' of being left out of the request.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property requete() As Requete
            Get
                Return Me.requeteField
            End Get
            Set
                Me.requeteField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property adressage() As Adressage
            Get
                Return Me.adressageField
            End Get
            Set
                Me.adressageField = value
            End Set
        End Property
        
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.demo.annuaireamc.fr/")>  _
    Partial Public Class Requete
        Inherits Object
        
        ''' <summary>
        ''' Request header of five strings sent exactly as assigned. date_demande is not typed as a
        ''' date, so the caller must supply it already formatted.
        ''' </summary>
        Private versionField As String
        
        Private date_demandeField As String
        
        Private editeurField As String
        
        Private logicielField As String
        
        Private version_logicielField As String
        
        ''' <summary>
        ''' Without IsNullable, a property left at Nothing is omitted from the XML altogether; this
        ''' holds for every member of this class.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property version() As String
            Get
                Return Me.versionField
            End Get
            Set
                Me.versionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property date_demande() As String
            Get
                Return Me.date_demandeField
            End Get
            Set
                Me.date_demandeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property editeur() As String
            Get
                Return Me.editeurField
            End Get
            Set
                Me.editeurField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property logiciel() As String
            Get
                Return Me.logicielField
            End Get
            Set
                Me.logicielField = value
            End Set
        End Property
        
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.demo.annuaireamc.fr/")>  _
    Partial Public Class Resultat
        Inherits Object
        
        ''' <summary>
        ''' One entry of the reply's resultats array. All eleven fields are plain strings read from
        ''' unqualified child elements, and any element missing from the reply leaves its property
        ''' Nothing.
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
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property resultat() As String
            Get
                Return Me.resultatField
            End Get
            Set
                Me.resultatField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Here type_adresse is a single string, whereas the Typage filter sends an array of them.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property type_adresse() As String
            Get
                Return Me.type_adresseField
            End Get
            Set
                Me.type_adresseField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Shares its element name with the matching Adressage request field, but the value read
        ''' here comes from the reply.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_type_convention() As String
            Get
                Return Me.code_type_conventionField
            End Get
            Set
                Me.code_type_conventionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_csr() As String
            Get
                Return Me.code_csrField
            End Get
            Set
                Me.code_csrField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property libelle_csr() As String
            Get
                Return Me.libelle_csrField
            End Get
            Set
                Me.libelle_csrField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property libelle_reseau() As String
            Get
                Return Me.libelle_reseauField
            End Get
            Set
                Me.libelle_reseauField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property commentaire_ps() As String
            Get
                Return Me.commentaire_psField
            End Get
            Set
                Me.commentaire_psField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property nom_contact() As String
            Get
                Return Me.nom_contactField
            End Get
            Set
                Me.nom_contactField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property prenom_contact() As String
            Get
                Return Me.prenom_contactField
            End Get
            Set
                Me.prenom_contactField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property mail_contact() As String
            Get
                Return Me.mail_contactField
            End Get
            Set
                Me.mail_contactField = value
            End Set
        End Property
        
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.demo.annuaireamc.fr/")>  _
    Partial Public Class EtatDemande
        Inherits Object
        
        ''' <summary>
        ''' Status block of the reply. code_retour, type_ko, message and url_annuaire are kept as
        ''' raw strings that nothing here interprets, so callers must decide success from them.
        ''' </summary>
        Private code_retourField As String
        
        Private type_koField As String
        
        Private messageField As String
        
        Private url_annuaireField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_retour() As String
            Get
                Return Me.code_retourField
            End Get
            Set
                Me.code_retourField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property type_ko() As String
            Get
                Return Me.type_koField
            End Get
            Set
                Me.type_koField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property message() As String
            Get
                Return Me.messageField
            End Get
            Set
                Me.messageField = value
            End Set
        End Property
        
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.demo.annuaireamc.fr/")>  _
    Partial Public Class Reponse
        Inherits Object
        
        ''' <summary>
        ''' Reply header; date_reponse and duree_validite stay strings, so no date or duration
        ''' parsing happens during deserialization.
        ''' </summary>
        Private date_reponseField As String
        
        Private duree_validiteField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property date_reponse() As String
            Get
                Return Me.date_reponseField
            End Get
            Set
                Me.date_reponseField = value
            End Set
        End Property
        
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
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.demo.annuaireamc.fr/")>  _
    Partial Public Class OutputData
        Inherits Object
        
        ''' <summary>
        ''' Top-level reply returned by search and by searchCompletedEventArgs.Result.
        ''' </summary>
        Private reponseField As Reponse
        
        Private etat_demandeField As EtatDemande
        
        Private resultatsField() As Resultat
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property reponse() As Reponse
            Get
                Return Me.reponseField
            End Get
            Set
                Me.reponseField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property etat_demande() As EtatDemande
            Get
                Return Me.etat_demandeField
            End Get
            Set
                Me.etat_demandeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read from a resultats element whose children are each named item. If that element is
        ''' absent, the property stays Nothing, so callers must check it before looping.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true),  _
         System.Xml.Serialization.XmlArrayItemAttribute("item", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property resultats() As Resultat()
            Get
                Return Me.resultatsField
            End Get
            Set
                Me.resultatsField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.demo.annuaireamc.fr/")>  _
    Partial Public Class Typage
        Inherits Object
        
        ''' <summary>
        ''' Filter sent with the request as a type_adresse element holding one item child per
        ''' string.
        ''' </summary>
        Private type_adresseField() As String
        
        ''' <summary>
        ''' Because the array itself is nullable, a Nothing array is written as a nil type_adresse
        ''' element rather than omitted.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true),  _
         System.Xml.Serialization.XmlArrayItemAttribute("item", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=false)>  _
        Public Property type_adresse() As String()
            Get
                Return Me.type_adresseField
            End Get
            Set
                Me.type_adresseField = value
            End Set
        End Property
    End Class
    
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="https://ws.demo.annuaireamc.fr/")>  _
    Partial Public Class Adressage
        Inherits Object
        
        ''' <summary>
        ''' Target of the search: seven string codes sent unchanged. None is checked or padded here,
        ''' so each must already be in the form the service accepts.
        ''' </summary>
        Private numero_amcField As String
        
        Private code_type_conventionField As String
        
        Private code_csrField As String
        
        Private domaine_conventionnelField As String
        
        Private code_serviceField As String
        
        Private code_norme_serviceField As String
        
        Private version_norme_serviceField As String
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property numero_amc() As String
            Get
                Return Me.numero_amcField
            End Get
            Set
                Me.numero_amcField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_type_convention() As String
            Get
                Return Me.code_type_conventionField
            End Get
            Set
                Me.code_type_conventionField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_csr() As String
            Get
                Return Me.code_csrField
            End Get
            Set
                Me.code_csrField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property domaine_conventionnel() As String
            Get
                Return Me.domaine_conventionnelField
            End Get
            Set
                Me.domaine_conventionnelField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_service() As String
            Get
                Return Me.code_serviceField
            End Get
            Set
                Me.code_serviceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property code_norme_service() As String
            Get
                Return Me.code_norme_serviceField
            End Get
            Set
                Me.code_norme_serviceField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Partial Public Class searchCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw results array from the base invocation; index 0 holds the deserialized OutputData.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Declared Friend so that only code in this assembly, such as OnsearchOperationCompleted,
        ''' builds these args.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Reading Result first calls RaiseExceptionIfNecessary, which throws when the call failed
        ''' or was cancelled, so handlers should test Error and Cancelled before touching it.
        ''' </summary>
        Public ReadOnly Property Result() As OutputData
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),OutputData)
            End Get
        End Property
    End Class
    
End Namespace
