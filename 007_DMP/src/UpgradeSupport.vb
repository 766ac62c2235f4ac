''' <summary>
''' Keeps one shared DAO engine instance, reachable throughout the assembly through a Friend field.
''' </summary>
Module UpgradeSupport
	Friend DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngineClass
End Module
