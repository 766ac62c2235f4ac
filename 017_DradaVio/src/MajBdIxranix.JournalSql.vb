' Writes an SQL Server warning with the connection string to Maj_SQL.txt in vardest, then opens
' that file through the shell; a helper tests whether a path exists. Option Compare Text makes
' string comparisons case-insensitive.
Option Compare Text
Imports System.Data.SqlClient
Imports System.Linq
Imports System.IO
Imports Microsoft.Win32
Partial Module MajBdIxranix

    Sub writelogSQL(ByRef txt As String)

        If txt = "" Then Exit Sub
        ' Deleting first makes Append start a fresh file, so only the latest message remains.
        If Dir$(vardest & "Maj_SQL.txt") <> "" Then Kill(vardest & "Maj_SQL.txt")
        'ouvrir le fichier Maj_SQL.txt
        FileOpen(1, Trim$(vardest & "Maj_SQL.txt"), OpenMode.Append, , OpenShare.Shared)
        PrintLine(1, vbCrLf & "ATTENTION BASE DE DONNEES SQL SERVER")
        PrintLine(1, vbCrLf & "Base de données : " & IxraNix.SQL_String)
        PrintLine(1, vbCrLf & txt)
        FileClose(1)
        Dim ouv As Object = fcDeclar.ShellExecute(majmdb.Handle.ToInt32, vbNullString, vardest & "Maj_SQL.txt", vbNullString, vardest, 1)
    End Sub
    'Fonctions générales

    Public Function FileExists(ByRef file As String) As Boolean
        If file = "" Then Return False
        ' Dir$ returns an empty string when no file matches.
        If Dir$(file) <> "" Then Return True Else Return False
    End Function


End Module
