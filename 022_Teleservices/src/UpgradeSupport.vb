Imports Microsoft.VisualBasic.Compatibility.VB6

Public Module UpgradeSupport

    ''' <summary>
    ''' Every caller in the program shares this single engine instance.
    ''' </summary>
    Public DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngine()

End Module
