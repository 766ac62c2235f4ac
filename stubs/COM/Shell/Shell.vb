' Stand-in for the Windows shell's automation object, CreateObject("Shell.Application"), written from
' its callers (late-bound): Namespace(folder or .zip file).CopyHere(item) copies files into a folder,
' adds files and folders to a zip archive, and takes items out of one (System.IO.Compression).
' Unlike Windows it copies at once, before CopyHere returns.
Imports System.IO.Compression

Namespace Shell32

    <Runtime.InteropServices.ProgId("Shell.Application")>
    Public Class Shell
        ''' <summary>The folder or zip archive at that path, or Nothing when there is none.</summary>
        Public Function [Namespace](vDir As Object) As Folder
            Dim chemin = CStr(vDir)
            If Directory.Exists(chemin) Then Return New Folder(chemin, False)
            If IO.File.Exists(chemin) Then Return New Folder(chemin, True)
            Return Nothing
        End Function
    End Class

    Public Class Folder
        Private ReadOnly _chemin As String
        Private ReadOnly _archive As Boolean

        Friend Sub New(chemin As String, archive As Boolean)
            _chemin = chemin : _archive = archive
        End Sub

        ''' <summary>The files and folders directly inside (for an archive, its top level).</summary>
        Public Function Items() As FolderItems
            Dim liste As New List(Of FolderItem)
            If _archive Then
                Dim noms As New List(Of String)
                Using zip = ZipFile.OpenRead(_chemin)
                    For Each e In zip.Entries
                        Dim premier = e.FullName.Split("/"c)(0)
                        If premier <> "" AndAlso Not noms.Contains(premier) Then noms.Add(premier)
                    Next
                End Using
                For Each n In noms
                    liste.Add(New FolderItem(_chemin, n))
                Next
            Else
                For Each p In Directory.GetFileSystemEntries(_chemin)
                    liste.Add(New FolderItem(p, Nothing))
                Next
            End If
            Return New FolderItems(liste)
        End Function

        ''' <summary>
        ''' Copies in a path (file or folder), a FolderItem or FolderItems; the options (answers to
        ''' the shell's questions) change nothing, files already there are replaced.
        ''' </summary>
        Public Sub CopyHere(vItem As Object, Optional vOptions As Object = Nothing)
            Dim elements As New List(Of FolderItem)
            If TypeOf vItem Is FolderItems Then
                elements.AddRange(DirectCast(vItem, FolderItems).Liste)
            ElseIf TypeOf vItem Is FolderItem Then
                elements.Add(DirectCast(vItem, FolderItem))
            Else
                elements.Add(New FolderItem(CStr(vItem), Nothing))
            End If
            For Each e In elements
                If _archive Then Ajouter(e) Else Extraire(e)
            Next
        End Sub

        ' Into the archive: a file under its name, a folder with all it holds under its name.
        Private Sub Ajouter(element As FolderItem)
            If element.Entree IsNot Nothing Then Throw New NotSupportedException("CopyHere from one archive into another")
            Using zip = ZipFile.Open(_chemin, ZipArchiveMode.Update)
                Dim source = element.Path
                Dim nomSource = Nom(source)
                If Directory.Exists(source) Then
                    For Each f In Directory.GetFiles(source, "*", SearchOption.AllDirectories)
                        Dim relatif = f.Substring(source.TrimEnd("\"c, "/"c).Length + 1).Replace("\"c, "/"c)
                        Remplacer(zip, nomSource & "/" & relatif, f)
                    Next
                Else
                    Remplacer(zip, nomSource, source)
                End If
            End Using
        End Sub

        Private Shared Sub Remplacer(zip As ZipArchive, nom As String, fichier As String)
            Dim ancienne = zip.GetEntry(nom)
            If ancienne IsNot Nothing Then ancienne.Delete()
            zip.CreateEntryFromFile(fichier, nom)
        End Sub

        ' Into the folder: a file or folder copied, or what an archive's item holds taken out of it.
        Private Sub Extraire(element As FolderItem)
            If element.Entree Is Nothing Then
                Copier(element.Path, Path.Combine(_chemin, Nom(element.Path)))
                Return
            End If
            Using zip = ZipFile.OpenRead(element.Archive)
                For Each e In zip.Entries
                    If e.FullName = element.Entree OrElse e.FullName.StartsWith(element.Entree & "/") Then
                        Dim cible = Path.Combine(_chemin, e.FullName)
                        If e.FullName.EndsWith("/") Then
                            Directory.CreateDirectory(cible)
                        Else
                            Directory.CreateDirectory(Path.GetDirectoryName(cible))
                            e.ExtractToFile(cible, True)
                        End If
                    End If
                Next
            End Using
        End Sub

        Private Shared Sub Copier(source As String, cible As String)
            If Directory.Exists(source) Then
                Directory.CreateDirectory(cible)
                For Each p In Directory.GetFileSystemEntries(source)
                    Copier(p, Path.Combine(cible, Nom(p)))
                Next
            Else
                IO.File.Copy(source, cible, True)
            End If
        End Sub
    End Class

    Public Class FolderItems
        Implements IEnumerable

        Friend ReadOnly Liste As List(Of FolderItem)

        Friend Sub New(liste As List(Of FolderItem))
            Me.Liste = liste
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return Liste.Count
            End Get
        End Property

        Public Function Item(index As Object) As FolderItem
            Return Liste(CInt(index))
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return Liste.GetEnumerator()
        End Function
    End Class

    ''' <summary>A file or folder on disk, or an entry (file or folder) at the top of an archive.</summary>
    Public Class FolderItem
        Friend ReadOnly Archive As String
        Friend ReadOnly Entree As String

        Friend Sub New(chemin As String, entree As String)
            If entree Is Nothing Then Path = chemin Else Archive = chemin : Me.Entree = entree : Path = chemin & "\" & entree
        End Sub

        Public ReadOnly Property Path As String

        Public ReadOnly Property Name As String
            Get
                Return If(Entree, Nom(Path))
            End Get
        End Property
    End Class
End Namespace
