' Stand-in for Windows' file names in Visual Basic's Dir and Kill: on Linux
' they split a path at '/' only and match names with regard to case, so
' "c:\teltarex\*.ini" was looked for as a name in the current folder. Here
' '\' becomes '/' (past the "\\" of a share; "\x", the root of the current
' drive, is "C:/x"), the file-name layer (libwinpath.so) finds the folder,
' and Dir matches the names without regard to case, as on Windows. A bare
' drive "Y:" is that drive's folder, as Windows takes it.
' Compiled into each Visual Basic project, whose own Dir and Kill it is then.
Friend Module WindowsFileNames
    Private dirTrouves As New System.Collections.Generic.Queue(Of String)

    Public Function Dir(ByVal PathName As String, Optional ByVal Attributes As FileAttribute = FileAttribute.Normal) As String
        dirTrouves.Clear()
        Dim chemin As String = NomLinux(PathName)
        If chemin Like "[A-Za-z]:" Then chemin &= "/"
        Dim dossier As String = If(chemin = "", "", System.IO.Path.GetDirectoryName(chemin))
        Dim modele As String = System.IO.Path.GetFileName(chemin)
        If dossier = "" Then dossier = "."
        ' As on Windows, a folder named with its final "\" lists first its "." and ".." to a caller that asks for folders
        ' (an empty folder is found so too); a drive's root has neither.
        If modele = "" AndAlso (Attributes And FileAttribute.Directory) <> 0 AndAlso System.IO.Directory.Exists(dossier) AndAlso Not chemin Like "[A-Za-z]:/" Then dirTrouves.Enqueue(".") : dirTrouves.Enqueue("..")
        If modele = "" Then modele = "*"
        If Not System.IO.Directory.Exists(dossier) Then Return ""
        Dim avecDossiers As Boolean = (Attributes And FileAttribute.Directory) <> 0
        Dim noms As New System.Collections.Generic.List(Of String)
        ' As on Windows, a pattern ending in ".*" also takes the names with no extension ("*.*"
        ' every name, a folder "99100001" too).
        Dim motif As String = modele.Replace("[", "[[]").Replace("#", "[#]").ToUpperInvariant()
        Dim sansExtension As String = If(motif.EndsWith(".*"), motif.Substring(0, motif.Length - 2), Nothing)
        For Each entree As String In System.IO.Directory.GetFileSystemEntries(dossier)
            Dim nom As String = System.IO.Path.GetFileName(entree)
            If Not (nom.ToUpperInvariant() Like motif OrElse (sansExtension IsNot Nothing AndAlso Not nom.Contains(".") AndAlso nom.ToUpperInvariant() Like sansExtension)) Then Continue For
            If System.IO.Directory.Exists(entree) AndAlso Not avecDossiers Then Continue For
            noms.Add(nom)
        Next
        For Each nom As String In noms
            dirTrouves.Enqueue(nom)
        Next
        Return Dir()
    End Function

    Public Function Dir() As String
        If dirTrouves.Count = 0 Then Return ""
        Return dirTrouves.Dequeue()
    End Function

    Public Sub Kill(ByVal PathName As String)
        FileSystem.Kill(NomLinux(PathName))
    End Sub

    ' VB's ChDrive knows no drive letters on Linux. Here the drive (first letter of Drive) becomes
    ' current: its root, unless the current folder is already on it (Windows keeps the folder of
    ' each drive). A missing drive fails as ChDir does.
    Public Sub ChDrive(ByVal Drive As String)
        If Drive = "" Then Return
        Dim courant As String = CurDir()
        ChDir(Drive.Substring(0, 1) & ":\")
        If (courant & "/").StartsWith(CurDir() & "/") Then ChDir(courant)
    End Sub

    Private Function NomLinux(ByVal PathName As String) As String
        If PathName Is Nothing Then Return PathName
        If PathName.StartsWith("\\") Then Return "\\" & PathName.Substring(2).Replace("\"c, "/"c)
        If PathName.StartsWith("\") Then PathName = "C:" & PathName
        Return PathName.Replace("\"c, "/"c)
    End Function

End Module
