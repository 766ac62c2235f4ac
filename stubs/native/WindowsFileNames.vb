' Stand-in for Windows' file names in Visual Basic's Dir and Kill: on Linux
' they split a path at '/' only, so "c:\teltarex\*.ini" was looked for as a
' name in the current folder. Here '\' becomes '/' (past the "\\" of a share;
' "\x", the root of the current drive, is "C:/x") before Visual Basic's own
' Dir and Kill run, and the file-name layer (libwinpath.so) does the rest.
' Compiled into each Visual Basic project, whose own Dir and Kill it is then.
Friend Module WindowsFileNames

    Public Function Dir(ByVal PathName As String, Optional ByVal Attributes As FileAttribute = FileAttribute.Normal) As String
        Return FileSystem.Dir(NomLinux(PathName), Attributes)
    End Function

    Public Function Dir() As String
        Return FileSystem.Dir()
    End Function

    Public Sub Kill(ByVal PathName As String)
        FileSystem.Kill(NomLinux(PathName))
    End Sub

    Private Function NomLinux(ByVal PathName As String) As String
        If PathName Is Nothing Then Return PathName
        If PathName.StartsWith("\\") Then Return "\\" & PathName.Substring(2).Replace("\"c, "/"c)
        If PathName.StartsWith("\") Then PathName = "C:" & PathName
        Return PathName.Replace("\"c, "/"c)
    End Function

End Module
