''' <summary>
''' One DAO engine instance, created once when the module is first used and shared by all callers.
''' </summary>
Module UpgradeSupport
    'local variable to hold the DBEngine instance
    Friend DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngineClass
End Module
