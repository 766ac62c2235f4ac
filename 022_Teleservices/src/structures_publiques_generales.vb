Option Compare Text

''' <summary>
''' Settings and types every part shares: the INI files of the care-sheet engine, the card reader
''' resources, the name of the host application, and the practitioners and messages the host
''' hands over.
''' </summary>
Public Module structures_publiques_generales

    ''' <summary>
    ''' Full names of the care-sheet engine's INI files (tcsoin.ini, fisisv32.ini), set by the host.
    ''' </summary>
    Public tcecini As String = "tcsoin.ini"
    Public fisisv32ini As String = "fisisv32.ini"
    ''' <summary>
    ''' Transmission protocol ([ParamEnv] protocole): 1 rss.ini, 2 and 3 fisisv32.ini (3 with the
    ''' "WS_" sections).
    ''' </summary>
    Public iprotocole As Short = 2
    ''' <summary>
    ''' 1 while the software is being approved: every service goes to its qualification address.
    ''' </summary>
    Public encoursagrement As Integer = 0
    Public G_modedemonstration As Boolean = False

    ''' <summary>
    ''' Reader resources of the CPS and Vitale cards.
    ''' </summary>
    Public G_resCPS As String = ""
    Public G_resVitale As String = ""

    ''' <summary>
    ''' Name of the host application ("TELTAREX", "IXRANIX"...) and of its maker.
    ''' </summary>
    Public nomApplication As String = ""
    Public nomEditeur As String = ""
    Public siteinternet As String = ""

    ''' <summary>
    ''' Options of every recordset opened on the shared bases.
    ''' </summary>
    Public dbOptions As DAO.RecordsetOptionEnum = 0

    ''' <summary>
    ''' The LOINC base of the biology results.
    ''' </summary>
    Public db_Loinc As DAO.Database = Nothing
    Public NomCompletBaseLoinc As String = ""

    ''' <summary>
    ''' Document types of the DMP (JDV_J66), loaded once by the DMP screens.
    ''' </summary>
    Public typesDoc As DMPLibrary.VIHF.Role() = Nothing

    Public Function getTypeDocFromCode(ByVal code As String) As DMPLibrary.VIHF.Role
        If typesDoc Is Nothing Then Return Nothing
        For Each r As DMPLibrary.VIHF.Role In typesDoc
            If r IsNot Nothing AndAlso r.code = code Then Return r
        Next
        Return Nothing
    End Function

    Public Class infoPraticien
        Public idPS As String = ""
        Public nomPs As String = ""
        Public prenomPs As String = ""
        Public rppsPs As String = ""
        Public identifiantFacturationPs As String = ""
        Public specialite As String = ""
        Public finess As String = ""
    End Class

    ''' <summary>
    ''' A message received by the communication module.
    ''' </summary>
    Public Class messageRecuCommun
        Public numMess As Integer
        Public sujet As String = ""
        Public repertoire As String = ""
    End Class

End Module
