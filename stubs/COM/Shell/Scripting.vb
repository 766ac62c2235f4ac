' Stand-in for the Scripting.FileSystemObject COM class (Scripting Runtime) with its Folder, File,
' Drive and TextStream objects and the constants this code names, written from its callers, over
' System.IO. Names are cut at "\" as well as "/", since the callers give Windows paths.
Namespace Scripting

    Public Enum IOMode
        ForReading = 1
        ForWriting = 2
        ForAppending = 8
    End Enum

    Public Enum Tristate
        TristateFalse = 0
    End Enum

    ''' <summary>The file attribute bits, under the name the type library gives them.</summary>
    Public Enum __MIDL___MIDL_itf_scrrun_0000_0000_0001
        Archive = 32
    End Enum

    <Runtime.InteropServices.ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject

        Public Function FolderExists(folderSpec As String) As Boolean
            Return Directory.Exists(folderSpec)
        End Function

        Public Function DriveExists(driveSpec As String) As Boolean
            Return Directory.Exists(driveSpec)
        End Function

        Public Function GetFolder(folderPath As String) As Folder
            If Not Directory.Exists(folderPath) Then Throw New DirectoryNotFoundException("Path not found: " & folderPath)
            Return New Folder(folderPath)
        End Function

        Public Function GetFile(filePath As String) As File
            If Not IO.File.Exists(filePath) Then Throw New FileNotFoundException("File not found", filePath)
            Return New File(filePath)
        End Function

        Public Function GetDrive(driveSpec As String) As Drive
            If Not Directory.Exists(driveSpec) Then Throw New DriveNotFoundException("Device unavailable: " & driveSpec)
            Return New Drive(driveSpec)
        End Function

        ''' <summary>
        ''' Returns nothing here, whereas the Scripting Runtime's CreateFolder returns the new
        ''' Folder.
        ''' </summary>
        Public Sub CreateFolder(path As String)
            If Directory.Exists(path) Then Throw New IOException("File already exists: " & path)
            Directory.CreateDirectory(path)
        End Sub

        ''' <summary>
        ''' force is never read, and the last part of the path is taken literally, whereas the
        ''' Scripting Runtime's DeleteFolder expands * and ? there.
        ''' </summary>
        Public Sub DeleteFolder(folderSpec As String, Optional force As Boolean = False)
            If Not Directory.Exists(folderSpec) Then Throw New DirectoryNotFoundException("Path not found: " & folderSpec)
            Directory.Delete(folderSpec, True)
        End Sub

        ''' <summary>Deletes a file, or every file matching * and ? in the last part; none found is an error.</summary>
        Public Sub DeleteFile(fileSpec As String, Optional force As Boolean = False)
            Dim fichiers As String()
            Dim motif = Nom(fileSpec)
            If motif.IndexOfAny({"*"c, "?"c}) >= 0 Then
                Dim dossier = fileSpec.Substring(0, fileSpec.Length - motif.Length)
                fichiers = Directory.GetFiles(If(dossier = "", ".", dossier), motif)
            ElseIf IO.File.Exists(fileSpec) Then
                fichiers = {fileSpec}
            Else
                fichiers = {}
            End If
            If fichiers.Length = 0 Then Throw New FileNotFoundException("File not found", fileSpec)
            For Each f In fichiers
                Dim a = IO.File.GetAttributes(f)
                If (a And FileAttributes.ReadOnly) <> 0 Then
                    If Not force Then Throw New UnauthorizedAccessException("Permission denied: " & f)
                    IO.File.SetAttributes(f, a And Not FileAttributes.ReadOnly)
                End If
                IO.File.Delete(f)
            Next
        End Sub

        ''' <summary>
        ''' Unlike the Scripting Runtime's CopyFile, wildcards in the source aren't expanded, and a
        ''' destination ending in a separator isn't taken as a folder to copy into, so both
        ''' arguments must name files.
        ''' </summary>
        Public Sub CopyFile(source As String, destination As String, Optional overWriteFiles As Boolean = True)
            IO.File.Copy(source, destination, overWriteFiles)
        End Sub

        ''' <summary>Moves a file; as Windows does, spaces and dots that end the new name are dropped.</summary>
        Public Sub MoveFile(source As String, destination As String)
            ' Neither wildcards nor a folder destination ending in a separator are handled here,
            ' though the Scripting Runtime's MoveFile handles both.
            Dim cible = destination.TrimEnd(" "c, "."c)
            If cible = source Then
                If Not IO.File.Exists(source) Then Throw New FileNotFoundException("File not found", source)
                Return
            End If
            IO.File.Move(source, cible)
        End Sub

        Public Function OpenTextFile(fileName As String, Optional ioMode As IOMode = IOMode.ForReading, Optional create As Boolean = False, Optional format As Tristate = Tristate.TristateFalse) As TextStream
            Dim mode As FileMode
            Select Case ioMode
                Case IOMode.ForReading : Return New TextStream(New FileStream(fileName, FileMode.Open, FileAccess.Read))
                Case IOMode.ForWriting : mode = If(create, FileMode.Create, FileMode.Truncate)
                Case Else : mode = If(create, FileMode.Append, FileMode.Open)
            End Select
            Dim flux As New FileStream(fileName, mode, FileAccess.Write)
            flux.Seek(0, SeekOrigin.End)
            Return New TextStream(flux)
        End Function
    End Class

    Public Class TextStream
        Private ReadOnly _flux As Stream

        Friend Sub New(flux As Stream)
            _flux = flux
        End Sub

        Public Sub Close()
            _flux.Close()
        End Sub
    End Class

    Public Class Folder
        Private ReadOnly _chemin As String

        Friend Sub New(chemin As String)
            _chemin = chemin
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Nom(_chemin)
            End Get
        End Property

        Public ReadOnly Property Files As List(Of File)
            Get
                Dim liste As New List(Of File)
                For Each f In Directory.GetFiles(_chemin)
                    liste.Add(New File(f))
                Next
                Return liste
            End Get
        End Property

        Public ReadOnly Property SubFolders As List(Of Folder)
            Get
                Dim liste As New List(Of Folder)
                For Each d In Directory.GetDirectories(_chemin)
                    liste.Add(New Folder(d))
                Next
                Return liste
            End Get
        End Property

        Public ReadOnly Property Attributes As Integer
            Get
                Return Attributs(_chemin)
            End Get
        End Property

        Public ReadOnly Property DateLastModified As Date
            Get
                Return Directory.GetLastWriteTime(_chemin)
            End Get
        End Property

        ''' <summary>Bytes in all the files of the folder and of its subfolders.</summary>
        Public ReadOnly Property Size As Double
            Get
                Dim total As Double = 0
                For Each f In Directory.GetFiles(_chemin, "*", SearchOption.AllDirectories)
                    total += New FileInfo(f).Length
                Next
                Return total
            End Get
        End Property
    End Class

    Public Class File
        Private ReadOnly _chemin As String

        Friend Sub New(chemin As String)
            _chemin = chemin
        End Sub

        Public ReadOnly Property Name As String
            Get
                Return Nom(_chemin)
            End Get
        End Property

        Public ReadOnly Property Attributes As Integer
            Get
                Return Attributs(_chemin)
            End Get
        End Property

        Public ReadOnly Property Size As Double
            Get
                Return New FileInfo(_chemin).Length
            End Get
        End Property

        Public ReadOnly Property DateCreated As Date
            Get
                Return IO.File.GetCreationTime(_chemin)
            End Get
        End Property

        Public ReadOnly Property DateLastModified As Date
            Get
                Return IO.File.GetLastWriteTime(_chemin)
            End Get
        End Property

        Public ReadOnly Property DateLastAccessed As Date
            Get
                Return IO.File.GetLastAccessTime(_chemin)
            End Get
        End Property

        ''' <summary>The kind of file, from its extension ("Fichier TXT").</summary>
        Public ReadOnly Property Type As String
            Get
                ' The Scripting Runtime gives the shell's registered description of the type, but
                ' this one only reads the extension: "a.tar.gz" gives "Fichier GZ", and a name
                ' without a dot gives "Fichier".
                Dim n = Name, point = n.LastIndexOf("."c)
                Return If(point < 0, "Fichier", "Fichier " & n.Substring(point + 1).ToUpperInvariant())
            End Get
        End Property
    End Class

    ''' <summary>The disk holding a path; a drive letter X: stands for %WIN_DRIVE_ROOT%/x.</summary>
    Public Class Drive
        Private ReadOnly _disque As DriveInfo

        Friend Sub New(spec As String)
            Dim chemin = spec
            Dim racine = Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT")
            If spec.Length >= 2 AndAlso spec(1) = ":"c AndAlso Not String.IsNullOrEmpty(racine) Then
                chemin = Path.Combine(racine, Char.ToLowerInvariant(spec(0)))
            End If
            chemin = Path.GetFullPath(chemin)
            ' The mounted disk whose root is the longest start of the path.
            For Each d In DriveInfo.GetDrives()
                Dim r = d.RootDirectory.FullName
                If chemin.StartsWith(r, StringComparison.Ordinal) AndAlso (_disque Is Nothing OrElse r.Length > _disque.RootDirectory.FullName.Length) Then _disque = d
            Next
        End Sub

        Public ReadOnly Property AvailableSpace As Double
            Get
                Return _disque.AvailableFreeSpace
            End Get
        End Property

        Public ReadOnly Property FreeSpace As Double
            Get
                Return _disque.TotalFreeSpace
            End Get
        End Property

        Public ReadOnly Property TotalSize As Double
            Get
                Return _disque.TotalSize
            End Get
        End Property
    End Class
End Namespace
