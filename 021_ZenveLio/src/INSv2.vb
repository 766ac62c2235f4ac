' Defines an XML-serializable record of five identity properties that raises PropertyChanged on
' every set, a WCF client with two INS lookups, and several enums that carry XML values. A caller
' either passes a prebuilt request wrapper or uses the overload that takes the message parts
' separately. That overload fills a wrapper and routes it through the interface method, which
' hands it to the ClientBase channel. The synchronous parts-based overloads return only the
' reply's RESULTAT, while the asynchronous ones return a Task of the whole response. The client
' keeps no fields of its own.
Option Strict Off
Option Explicit On

Imports System
Imports System.ServiceModel
Imports System.ServiceModel.Channels
Imports System.Xml.Serialization

Namespace ZenveLio
    ''' <summary>
    ''' Serialized as the XML type TraitsDIdentite in the INSiRecSans namespace, so the CLR name
    ''' with its trailing 1 never appears on the wire. The Order values on the properties fix the
    ''' element sequence NomNaissance, Prenom, Sexe, DateNaissance, LieuNaissance. The client below
    ''' takes ServiceINS.TraitsDIdentite1, which is a distinct type in another namespace, not this
    ''' class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
 System.SerializableAttribute(),
 System.Diagnostics.DebuggerStepThroughAttribute(),
 System.ComponentModel.DesignerCategoryAttribute("code"),
 System.Xml.Serialization.XmlTypeAttribute(TypeName:="TraitsDIdentite", [Namespace]:="http://www.cnamts.fr/INSiRecSans")>
    Public Class TraitsDIdentite1
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged

        Private nomNaissanceField As String

        ''' <summary>
        ''' Backs Prenom, which carries a plain XmlElement, so each entry is written as its own
        ''' sibling Prenom element with no wrapper element, and Nothing writes no Prenom element at
        ''' all.
        ''' </summary>
        Private prenomField() As String

        Private sexeField As String

        ''' <summary>
        ''' Held as text, so no date type or format check applies and whatever string is set is
        ''' serialized unchanged.
        ''' </summary>
        Private dateNaissanceField As String

        Private lieuNaissanceField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>
        Public Property NomNaissance() As String
            Get
                Return Me.nomNaissanceField
            End Get
            Set
                Me.nomNaissanceField = value
                ' Every setter follows this pattern: it stores the value first and then notifies,
                ' so handlers that read the property see the new value. The event fires even when
                ' the value set equals the old one.
                Me.RaisePropertyChanged("NomNaissance")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Prenom", Order:=1)>
        Public Property Prenom() As String()
            Get
                Return Me.prenomField
            End Get
            Set
                Me.prenomField = value
                ' Only replacing the whole array raises the event. The getter hands out the stored
                ' array itself, so writing into one of its elements changes this object without
                ' any notification.
                Me.RaisePropertyChanged("Prenom")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>
        Public Property Sexe() As String
            Get
                Return Me.sexeField
            End Get
            Set
                Me.sexeField = value
                Me.RaisePropertyChanged("Sexe")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>
        Public Property DateNaissance() As String
            Get
                Return Me.dateNaissanceField
            End Get
            Set
                Me.dateNaissanceField = value
                Me.RaisePropertyChanged("DateNaissance")
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>
        Public Property LieuNaissance() As String
            Get
                Return Me.lieuNaissanceField
            End Get
            Set
                Me.lieuNaissanceField = value
                Me.RaisePropertyChanged("LieuNaissance")
            End Set
        End Property

        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' VB's RaiseEvent does nothing when no handler is attached, so the setters work
            ' without subscribers. Being Protected, this lets derived classes notify for their own
            ' properties.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class

    ''' <summary>
    ''' Typed WCF proxy over ServiceINS.ICIRService, where ClientBase supplies the channel and each
    ''' interface member forwards to it unchanged. All calls on one instance share that channel, so
    ''' after it faults the instance cannot be reused and a new client is needed.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>
    Public Class CIRServiceClient
        Inherits System.ServiceModel.ClientBase(Of ServiceINS.ICIRService)
        Implements ServiceINS.ICIRService

        ''' <summary>
        ''' Takes the endpoint for the contract ServiceINS.ICIRService from application
        ''' configuration, which must then hold exactly one endpoint for that contract.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Selects the configured endpoint by name, which is needed when several endpoints share
        ''' the contract.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub

        ''' <summary>
        ''' Keeps the named endpoint's binding and behaviours but sends to remoteAddress instead of
        ''' the configured address.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub

        ''' <summary>
        ''' Bypasses configuration entirely, because both the binding and the address are supplied
        ''' in code.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub

        ''' <summary>
        ''' Advanced browsability hides the wrapper-taking members from IntelliSense by default,
        ''' which steers callers toward the overloads that take the message parts.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function rechercherInsAvecCarteVitale(ByVal request As ServiceINS.rechercherInsAvecCarteVitale) As ServiceINS.rechercherInsAvecCarteVitaleResponse Implements ServiceINS.ICIRService.rechercherInsAvecCarteVitale
            Return MyBase.Channel.rechercherInsAvecCarteVitale(request)
        End Function

        ''' <summary>
        ''' Takes the message parts separately and returns only RESULTAT. The five arguments are
        ''' copied onto a fresh request wrapper without checks, so a Nothing argument is passed on
        ''' as Nothing in that member.
        ''' </summary>
        Public Function rechercherInsAvecCarteVitale(ByVal Security() As ServiceINS.AssertionType, ByVal ContexteLPS As ServiceINS.ContexteLPS, ByVal MessageID As ServiceINS.AttributedURIType, ByVal ContexteBAM As ServiceINS.ContexteBAM, ByVal RECVITALE As ServiceINS.Beneficiaire) As ServiceINS.Resultat
            Dim inValue As ServiceINS.rechercherInsAvecCarteVitale = New ServiceINS.rechercherInsAvecCarteVitale()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.ContexteBAM = ContexteBAM
            inValue.RECVITALE = RECVITALE
            ' Casting to the interface routes the call through the wrapper-taking implementation
            ' above, which forwards to the channel. A SOAP fault surfaces here as an exception,
            ' and nothing is returned.
            Dim retVal As ServiceINS.rechercherInsAvecCarteVitaleResponse = CType(Me, ServiceINS.ICIRService).rechercherInsAvecCarteVitale(inValue)
            Return retVal.RESULTAT
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function rechercherInsAvecCarteVitaleAsync(ByVal request As ServiceINS.rechercherInsAvecCarteVitale) As System.Threading.Tasks.Task(Of ServiceINS.rechercherInsAvecCarteVitaleResponse) Implements ServiceINS.ICIRService.rechercherInsAvecCarteVitaleAsync
            Return MyBase.Channel.rechercherInsAvecCarteVitaleAsync(request)
        End Function

        ''' <summary>
        ''' Unlike the synchronous overload, the Task yields the whole response wrapper, so callers
        ''' read RESULTAT themselves after awaiting. The wrapper is filled before the call starts.
        ''' </summary>
        Public Function rechercherInsAvecCarteVitaleAsync(ByVal Security() As ServiceINS.AssertionType, ByVal ContexteLPS As ServiceINS.ContexteLPS, ByVal MessageID As ServiceINS.AttributedURIType, ByVal ContexteBAM As ServiceINS.ContexteBAM, ByVal RECVITALE As ServiceINS.Beneficiaire) As System.Threading.Tasks.Task(Of ServiceINS.rechercherInsAvecCarteVitaleResponse)
            Dim inValue As ServiceINS.rechercherInsAvecCarteVitale = New ServiceINS.rechercherInsAvecCarteVitale()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.ContexteBAM = ContexteBAM
            inValue.RECVITALE = RECVITALE
            Return CType(Me, ServiceINS.ICIRService).rechercherInsAvecCarteVitaleAsync(inValue)
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function rechercherInsAvecTraitsIdentite(ByVal request As ServiceINS.rechercherInsAvecTraitsIdentite) As ServiceINS.rechercherInsAvecTraitsIdentiteResponse Implements ServiceINS.ICIRService.rechercherInsAvecTraitsIdentite
            Return MyBase.Channel.rechercherInsAvecTraitsIdentite(request)
        End Function

        ''' <summary>
        ''' Same flow as the card-based overload, except that the fifth part is a
        ''' ServiceINS.TraitsDIdentite1 sent as RECSANSVITALE instead of a Beneficiaire sent as
        ''' RECVITALE.
        ''' </summary>
        Public Function rechercherInsAvecTraitsIdentite(ByVal Security() As ServiceINS.AssertionType, ByVal ContexteLPS As ServiceINS.ContexteLPS, ByVal MessageID As ServiceINS.AttributedURIType, ByVal ContexteBAM As ServiceINS.ContexteBAM, ByVal RECSANSVITALE As ServiceINS.TraitsDIdentite1) As ServiceINS.Resultat
            Dim inValue As ServiceINS.rechercherInsAvecTraitsIdentite = New ServiceINS.rechercherInsAvecTraitsIdentite()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.ContexteBAM = ContexteBAM
            inValue.RECSANSVITALE = RECSANSVITALE
            Dim retVal As ServiceINS.rechercherInsAvecTraitsIdentiteResponse = CType(Me, ServiceINS.ICIRService).rechercherInsAvecTraitsIdentite(inValue)
            Return retVal.RESULTAT
        End Function

        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>
        Public Function rechercherInsAvecTraitsIdentiteAsync(ByVal request As ServiceINS.rechercherInsAvecTraitsIdentite) As System.Threading.Tasks.Task(Of ServiceINS.rechercherInsAvecTraitsIdentiteResponse) Implements ServiceINS.ICIRService.rechercherInsAvecTraitsIdentiteAsync
            Return MyBase.Channel.rechercherInsAvecTraitsIdentiteAsync(request)
        End Function

        ''' <summary>
        ''' Asynchronous counterpart of the traits-based lookup; as with the card-based one, the
        ''' Task yields the full response rather than RESULTAT.
        ''' </summary>
        Public Function rechercherInsAvecTraitsIdentiteAsync(ByVal Security() As ServiceINS.AssertionType, ByVal ContexteLPS As ServiceINS.ContexteLPS, ByVal MessageID As ServiceINS.AttributedURIType, ByVal ContexteBAM As ServiceINS.ContexteBAM, ByVal RECSANSVITALE As ServiceINS.TraitsDIdentite1) As System.Threading.Tasks.Task(Of ServiceINS.rechercherInsAvecTraitsIdentiteResponse)
            Dim inValue As ServiceINS.rechercherInsAvecTraitsIdentite = New ServiceINS.rechercherInsAvecTraitsIdentite()
            inValue.Security = Security
            inValue.ContexteLPS = ContexteLPS
            inValue.MessageID = MessageID
            inValue.ContexteBAM = ContexteBAM
            inValue.RECSANSVITALE = RECSANSVITALE
            Return CType(Me, ServiceINS.ICIRService).rechercherInsAvecTraitsIdentiteAsync(inValue)
        End Function
    End Class
End Namespace

Namespace ZenveLio
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Enum type_nature
        '''<remarks/>
        R

        '''<remarks/>
        T

        '''<remarks/>
        S

        '''<remarks/>
        M

        '''<remarks/>
        V

        '''<remarks/>
        W

        '''<remarks/>
        Q

        '''<remarks/>
        D
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Enum long_civilite
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("1")>
        Item1

        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("2")>
        Item2

        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("3")>
        Item3
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Enum type_modeUseSecure
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("1")>
        Item1

        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("2")>
        Item2
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Enum type_type_carte
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("1")>
        Item1

        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("2")>
        Item2
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.sesam-vitale.fr/XMLschemas/Vitale")>
    Public Enum type_version_masque
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("0D")>
        Item0D

        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("0E")>
        Item0E
    End Enum

    ''' <summary>
    ''' The XmlEnum value ##any: maps Item to a wildcard element rather than a fixed name, and
    ''' IncludeInSchema False keeps this enum out of exported schemas. Underlying values follow
    ''' declaration order, from Item 0 through X509Data 7, so inserting or moving a member shifts
    ''' every later value.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2000/09/xmldsig#", IncludeInSchema:=False)>
    Public Enum ItemsChoiceType2
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("##any:")>
        Item

        '''<remarks/>
        KeyName

        '''<remarks/>
        KeyValue

        '''<remarks/>
        MgmtData

        '''<remarks/>
        PGPData

        '''<remarks/>
        RetrievalMethod

        '''<remarks/>
        SPKIData

        '''<remarks/>
        X509Data
    End Enum

End Namespace

Namespace ZenveLio.ServiceINS
    ''' <summary>
    ''' Same members in the same order as ZenveLio.ItemsChoiceType2, so their numeric values
    ''' line up, but the two are separate types.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),
     System.SerializableAttribute(),
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://www.w3.org/2000/09/xmldsig#", IncludeInSchema:=False)>
    Public Enum ItemsChoiceType2
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("##any:")>
        Item

        '''<remarks/>
        KeyName

        '''<remarks/>
        KeyValue

        '''<remarks/>
        MgmtData

        '''<remarks/>
        PGPData

        '''<remarks/>
        RetrievalMethod

        '''<remarks/>
        SPKIData

        '''<remarks/>
        X509Data
    End Enum

End Namespace
