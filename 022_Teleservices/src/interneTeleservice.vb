' Appends a dated, timed line to teleservices.log in the application folder, then always closes
' file number 1 and echoes the line to debug output, even after an error.
Option Compare Text
Module interneTeleservice
    Public Sub Log(ByRef msg As String)
        On Error GoTo erreur
        Dim st As String
        st = My.Application.Info.DirectoryPath
        If Right(st, 1) <> "\" Then st = st & "\"
        st = st & "teleservices.log"
        FileOpen(1, st, OpenMode.Append)
        PrintLine(1, Today & " " & TimeOfDay & " : " & msg)
erreur:
        FileClose(1)
        Debug.Print(Today & " " & TimeOfDay & " :  " & msg)
    End Sub
End Module
