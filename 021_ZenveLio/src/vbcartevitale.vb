' Declares public module-level fields of the partial module vbcartevitale, which any code in the
' program can read and set without creating an instance.
Imports ZenveLio.VitaleManagerClass
Imports ZenveLio.TeleservicesBase
Imports Teleservices.Structures_publiques_services
Imports Teleservices.Tables_de_Reference
Imports Teleservices
Imports Fisigrille
Namespace ZenveLio
Partial Module vbcartevitale

    ''' <summary>
    ''' These Booleans start False until some code assigns them.
    ''' </summary>
    Public cetaitunecmu As Boolean
    Public cetaitcmusortant As Boolean
    Public datefinmaterniteancienne As String
    Public lecturemanuellevitale As Boolean
    ''' <summary>
    ''' Created when the module initializes, so it starts empty rather than Nothing.
    ''' </summary>
    Public listeIdentifiantsLibelleVitale As New List(Of Short)

    Public oldnum As String
    Public oldnompre As String
    ''' <summary>
    ''' Starts as Nothing until assigned.
    ''' </summary>
    Public assurecomp131 As SSVBloc

    Public identvit As String
    Public tbv As String
    Public indbvit As Short
    Public timerlongvit As Integer
    Public timercourtvit As Integer

    ''' <summary>
    ''' Heure de la lecture vitale.
    ''' </summary>
    Public datelecturevitale As DateTime

End Module
End Namespace
