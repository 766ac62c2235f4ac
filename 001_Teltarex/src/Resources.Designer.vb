Option Strict On
Option Explicit On

Imports System


Namespace My.Resources

'''<summary>
'''  A strongly-typed resource class, for looking up localized strings, etc.
'''</summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "17.0.0.0"),  _
 Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
 Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
Public Module Resources
    
    Private resourceMan As Global.System.Resources.ResourceManager
    
    Private resourceCulture As Global.System.Globalization.CultureInfo
    
    '''<summary>
    '''  Returns the cached ResourceManager instance used by this class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
        Get
            If Object.ReferenceEquals(resourceMan, Nothing) Then
                Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Teltarex.Resources", GetType(Resources).Assembly)
                resourceMan = temp
            End If
            Return resourceMan
        End Get
    End Property
    
    '''<summary>
    '''  Overrides the current thread's CurrentUICulture property for all
    '''  resource lookups using this strongly typed resource class.
    '''</summary>
    <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
    Public Property Culture() As Global.System.Globalization.CultureInfo
        Get
            Return resourceCulture
        End Get
        Set
            resourceCulture = value
        End Set
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property _261() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("261", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property AlC() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AlC", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property AlD() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AlD", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property alert() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("alert", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property alert_orange() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("alert_orange", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property alert_red() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("alert_red", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property alert_small() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("alert_small", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property alert_yellow() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("alert_yellow", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property AlG() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AlG", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property AlJ() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("AlJ", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property TeltarexImg() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("TeltarexImg", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property anydesk() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("anydesk", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property ARW03UP() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ARW03UP", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property assistancePetit() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("assistancePetit", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property assistancePetitOrange() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("assistancePetitOrange", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property assistancePetitRouge() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("assistancePetitRouge", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property assistancePetitVert() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("assistancePetitVert", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property BALLOON() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("BALLOON", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property BoutonAction_Alimenter20x20() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("BoutonAction_Alimenter20x20", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property BoutonAction_Consulter20x20() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("BoutonAction_Consulter20x20", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property cd() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("cd", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property coul_t() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("coul_t", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property curseurBas() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("curseurBas", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property curseurHaut() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("curseurHaut", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property disquette_petit() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("disquette_petit", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property executant_ordo() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("executant_ordo", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property executant_ordo2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("executant_ordo2", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property image_duree2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("image_duree2", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property imti_desactive() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("imti_desactive", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property imti_error() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("imti_error", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property IMTi_gris() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("IMTi_gris", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property IMTi_interrogation() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("IMTi_interrogation", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property IMTi1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("IMTi1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property insi() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("insi", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property insi2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("insi2", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property loupe() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("loupe", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property loupe2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("loupe2", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property miseajour1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("miseajour1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property miseajour2() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("miseajour2", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property miseajour3() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("miseajour3", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property miseajourErreur1() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("miseajourErreur1", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property miseajourgris() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("miseajourgris", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property miseajourOrig() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("miseajourOrig", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property paperplane_78358() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("paperplane_78358", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property ProSanteConnect_PICTO_COULEURS() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ProSanteConnect_PICTO_COULEURS", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property ProSanteConnect_PICTO_COULEURS_moyen() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ProSanteConnect_PICTO_COULEURS_moyen", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property ProSanteConnect_PICTO_COULEURS_petit() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("ProSanteConnect_PICTO_COULEURS_petit", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property R() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("R", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property recupere() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("recupere", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property teamviewer() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("teamviewer", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property valide() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("valide", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property vitale_icone() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("vitale_icone", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property Write() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("Write", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
    
    '''<summary>
    '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
    '''</summary>
    Public ReadOnly Property x_office_calendar_petit() As System.Drawing.Bitmap
        Get
            Dim obj As Object = ResourceManager.GetObject("x-office-calendar_petit", resourceCulture)
            Return CType(obj,System.Drawing.Bitmap)
        End Get
    End Property
End Module
End Namespace
