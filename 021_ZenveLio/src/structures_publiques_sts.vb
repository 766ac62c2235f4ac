Option Compare Text

Imports Teleservices.Structures_publiques_services

Namespace ZenveLio

''' <summary>
''' The STS service (complementary share computed by the AMC's module): its results, the ACS choice
''' of the beneficiary, and the GIE convention records imported from CSV.
''' </summary>
Public Module structures_publiques_sts

    ''' <summary>
    ''' Blocks returned by the last STS call, STS_Resultats(1) to STS_Resultats(STS_NbResultats).
    ''' </summary>
    Public STS_Resultats() As SSVBloc
    Public STS_NbResultats As Integer
    Public STS_DernierNoPresta As Integer
    Public utilisationSTS As Boolean
    Public w_sts As String = ""
    Public wcontratcompm As String = ""

    ''' <summary>
    ''' ACS contract chosen for the beneficiary (with or without the mutualist top, and the
    ''' Alsace-Moselle cases).
    ''' </summary>
    Public Enum ACStypechoixenum
        ACS_aucun_choix
        ACS_A
        ACS_B
        ACS_C
        ACS_A_TOPM
        ACS_B_TOPM
        ACS_C_TOPM
        avecAlsace_TopM
        avecAlsace_tp_coordonne
        avecMoselle_TopM
        avecMoselle_tp_coordonne
        sansAlsaceEtMoselle_TopM
        sansAlsaceEtMoselle_tp_coordonne
        nonConcerneLTD
    End Enum

    ''' <summary>
    ''' One convention of the GIE file (one line of mutuelles4).
    ''' </summary>
    Public Class frecord
        Public wnumcontrat As String = ""
        Public widentsignataire As String = ""
        Public wlibellesignataire As String = ""
        Public wlibelleorganisme As String = ""
        Public wtypeconvention As String = ""
        Public wroutage As String = ""
        Public wdomaine As String = ""
        Public whote As String = ""
        Public wcriteresecondaire As String = ""
        Public woper As String = ""
        Public waiguillageSTS As String = ""
        Public wDREannul As String = ""
        Public wDREmodif As String = ""
        Public wconventiongroupee As String = ""
        Public wdesactivationsts As String = ""
        Public wattestationpapier As String = ""
        Public wtypeaccord As String = ""
        Public wtypecontrat As String = ""
    End Class

    ''' <summary>
    ''' One grouping of the GIE file (one line of mutregroup).
    ''' </summary>
    Public Class frecordc
        Public wcritsec As String = ""
        Public wtypconv As String = ""
        Public wAMC As String = ""
        Public wlibelleOC As String = ""
        Public wLibelletyp As String = ""
        Public worgsignataire As String = ""
        Public wlibelleOS As String = ""
        Public waction As String = ""
        Public wActionAlt As String = ""
    End Class

    ''' <summary>
    ''' A line of the imported file the user kept (index into wrecord or wrecordc, from 1).
    ''' </summary>
    Public Class ligneSelectionnesCSV
        Public index As Integer
        Public ajout As Boolean
        Public numMutuelle As String = ""
    End Class

    Public wrecord() As frecord
    Public wrecordc() As frecordc
    Public nblignesw As Integer

End Module

End Namespace
