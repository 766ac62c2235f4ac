' Keeps one shared DAO engine, created once, which every getEngine call returns.
Imports Microsoft.VisualBasic.Compatibility.VB6

Public Module UpgradeSupport

    Public DAODBEngine_definst As DAO.DBEngine = New DAO.DBEngine()

    Public Function getEngine() As DAO.DBEngine
        Return DAODBEngine_definst
    End Function

End Module
