' Stand-in for the file, folder and drive list boxes of the VB6 compatibility library
' (Microsoft.VisualBasic.Compatibility.VB6.FileListBox, DirListBox, DriveListBox),
' written from their callers: working lists over the file system.
' A path keeps the form the program gave it (c:\dossier); the Windows file-name layer
' loaded at start maps it. Drives are the one-letter folders of WIN_DRIVE_ROOT when it is
' set, else the machine's own roots.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Friend Module Chemins
        Friend Function Separateur(ByVal p As String) As String
            If p.Contains("\") OrElse (p.Length >= 2 AndAlso p(1) = ":"c) Then Return "\"
            Return System.IO.Path.DirectorySeparatorChar
        End Function

        ' Without the closing separator, except for a root ("c:\", "/").
        Friend Function Normaliser(ByVal p As String) As String
            If p Is Nothing Then Return ""
            p = p.Trim()
            If p.Length = 2 AndAlso p(1) = ":"c Then Return p & "\"
            While p.Length > 1 AndAlso (p.EndsWith("\") OrElse p.EndsWith("/")) AndAlso Not (p.Length = 3 AndAlso p(1) = ":"c)
                p = p.Substring(0, p.Length - 1)
            End While
            Return p
        End Function

        Friend Function Joindre(ByVal dossier As String, ByVal nom As String) As String
            If dossier.EndsWith("\") OrElse dossier.EndsWith("/") Then Return dossier & nom
            Return dossier & Separateur(dossier) & nom
        End Function

        Friend Function Nom(ByVal chemin As String) As String
            Dim i As Integer = Math.Max(chemin.LastIndexOf("\"c), chemin.LastIndexOf("/"c))
            Return chemin.Substring(i + 1)
        End Function

        Friend Function Lecteurs() As List(Of String)
            Dim res As New List(Of String)
            Dim racine As String = Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT")
            If Not String.IsNullOrEmpty(racine) AndAlso Directory.Exists(racine) Then
                For Each d As String In Directory.GetDirectories(racine)
                    Dim n As String = Nom(d)
                    If n.Length = 1 AndAlso Char.IsLetter(n(0)) Then res.Add(n.ToLower() & ":")
                Next
                res.Sort()
            ElseIf System.IO.Path.DirectorySeparatorChar = "\"c Then
                For Each d As String In Environment.GetLogicalDrives()
                    res.Add(d.Substring(0, 2).ToLower())
                Next
            Else
                res.Add("/")
            End If
            Return res
        End Function
    End Module

    ''' <summary>The files of one folder that match a pattern ("*.txt;*.doc").</summary>
    Public Class FileListBox
        Inherits ListBox

        Private m_path As String = Normaliser(Directory.GetCurrentDirectory())
        Private m_pattern As String = "*.*"

        Public Property Archive As Boolean = True
        Public Property Hidden As Boolean = False
        Public Property Normal As Boolean = True
        Public Property [ReadOnly] As Boolean = True
        Public Property System As Boolean = False

        Public Sub New()
            MyBase.New()
            Sorted = False
        End Sub

        Public Property Path() As String
            Get
                Return m_path
            End Get
            Set(ByVal value As String)
                m_path = Normaliser(value)
                Charger()
            End Set
        End Property

        Public Property Pattern() As String
            Get
                Return m_pattern
            End Get
            Set(ByVal value As String)
                m_pattern = If(String.IsNullOrEmpty(value), "*.*", value)
                Charger()
            End Set
        End Property

        ' The selected file's name; set with a folder it changes the folder, with a wildcard the pattern.
        Public Property FileName() As String
            Get
                If SelectedIndex < 0 Then Return ""
                Return Items(SelectedIndex).ToString()
            End Get
            Set(ByVal value As String)
                Dim i As Integer = Math.Max(value.LastIndexOf("\"c), value.LastIndexOf("/"c))
                If i >= 0 Then
                    m_path = Normaliser(value.Substring(0, i + 1))
                    value = value.Substring(i + 1)
                End If
                If value.IndexOfAny(New Char() {"*"c, "?"c}) >= 0 Then
                    m_pattern = value
                    Charger()
                Else
                    Charger()
                    SelectedIndex = Trouver(value)
                End If
            End Set
        End Property

        Private Function Trouver(ByVal n As String) As Integer
            For i As Integer = 0 To Items.Count - 1
                If String.Equals(Items(i).ToString(), n, StringComparison.OrdinalIgnoreCase) Then Return i
            Next
            Return -1
        End Function

        Public Overrides Sub Refresh()
            Charger()
            MyBase.Refresh()
        End Sub

        Private Sub Charger()
            Dim noms As New List(Of String)
            Try
                For Each motif As String In m_pattern.Split(";"c)
                    motif = motif.Trim()
                    If motif = "" Then Continue For
                    For Each f As String In Directory.GetFiles(m_path, motif)
                        Dim n As String = Chemins.Nom(f)
                        If Retenu(f) AndAlso Not noms.Contains(n) Then noms.Add(n)
                    Next
                Next
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            Catch ex As ArgumentException
            End Try
            noms.Sort(StringComparer.OrdinalIgnoreCase)
            BeginUpdate()
            Items.Clear()
            For Each n As String In noms
                Items.Add(n)
            Next
            EndUpdate()
        End Sub

        Private Function Retenu(ByVal f As String) As Boolean
            Dim a As FileAttributes
            Try
                a = IO.File.GetAttributes(f)
            Catch
                Return True
            End Try
            If (a And FileAttributes.Hidden) <> 0 AndAlso Not Hidden Then Return False
            If (a And FileAttributes.System) <> 0 AndAlso Not System Then Return False
            If (a And FileAttributes.ReadOnly) <> 0 AndAlso Not [ReadOnly] Then Return False
            If (a And FileAttributes.Archive) <> 0 AndAlso Not Archive AndAlso Not Normal Then Return False
            Return True
        End Function

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            If Items.Count = 0 Then Charger()
        End Sub
    End Class

    ''' <summary>A folder tree as VB6 showed it: the folders from the root down to Path, then Path's subfolders.
    ''' DirList(-1) is Path, -2 its parent..., 0 to n-1 its subfolders.</summary>
    Public Class DirListBox
        Inherits ListBox

        Private m_path As String = Normaliser(Directory.GetCurrentDirectory())
        Private m_ancetres As New List(Of String)   ' from the root down to Path
        Private m_sousDossiers As New List(Of String)

        Public Event Change As EventHandler

        Public Sub New()
            MyBase.New()
            Charger()
        End Sub

        Public Property Path() As String
            Get
                Return m_path
            End Get
            Set(ByVal value As String)
                Dim p As String = Normaliser(value)
                If Not Directory.Exists(p) Then Throw New DirectoryNotFoundException("Chemin introuvable : " & value)
                Dim change As Boolean = Not String.Equals(p, m_path, StringComparison.OrdinalIgnoreCase)
                m_path = p
                Charger()
                If change Then OnChange(EventArgs.Empty)
            End Set
        End Property

        Protected Overridable Sub OnChange(ByVal e As EventArgs)
            RaiseEvent Change(Me, e)
        End Sub

        Public ReadOnly Property DirListCount() As Integer
            Get
                Return m_sousDossiers.Count
            End Get
        End Property

        Public Property DirListIndex() As Integer
            Get
                If SelectedIndex < 0 Then Return -1
                Return SelectedIndex - m_ancetres.Count
            End Get
            Set(ByVal value As Integer)
                SelectedIndex = value + m_ancetres.Count
            End Set
        End Property

        Public ReadOnly Property DirList(ByVal Index As Integer) As String
            Get
                If Index < 0 Then
                    Dim j As Integer = m_ancetres.Count + Index
                    If j < 0 Then Return ""
                    Return m_ancetres(j)
                End If
                If Index >= m_sousDossiers.Count Then Return ""
                Return m_sousDossiers(Index)
            End Get
        End Property

        Private Sub Charger()
            m_ancetres.Clear()
            m_sousDossiers.Clear()
            Dim sep As String = Separateur(m_path)
            Dim parties As String() = m_path.Split(New Char() {"\"c, "/"c}, StringSplitOptions.RemoveEmptyEntries)
            Dim courant As String
            Dim debut As Integer
            If m_path.Length >= 2 AndAlso m_path(1) = ":"c Then
                courant = parties(0) & "\"
                debut = 1
            Else
                courant = sep
                debut = 0
            End If
            m_ancetres.Add(courant)
            For i As Integer = debut To parties.Length - 1
                courant = Joindre(courant, parties(i))
                m_ancetres.Add(courant)
            Next
            Try
                Dim noms As New List(Of String)
                For Each d As String In Directory.GetDirectories(m_path)
                    noms.Add(Nom(d))
                Next
                noms.Sort(StringComparer.OrdinalIgnoreCase)
                For Each n As String In noms
                    m_sousDossiers.Add(Joindre(m_path, n))
                Next
            Catch ex As IOException
            Catch ex As UnauthorizedAccessException
            End Try
            BeginUpdate()
            Items.Clear()
            For i As Integer = 0 To m_ancetres.Count - 1
                Dim n As String = If(i = 0, m_ancetres(0), Nom(m_ancetres(i)))
                Items.Add(New String(" "c, 2 * i) & n)
            Next
            For Each d As String In m_sousDossiers
                Items.Add(New String(" "c, 2 * m_ancetres.Count) & Nom(d))
            Next
            SelectedIndex = m_ancetres.Count - 1
            EndUpdate()
        End Sub

        Public Overrides Sub Refresh()
            Charger()
            MyBase.Refresh()
        End Sub

        ' A double-click opens the folder, as in VB6.
        Protected Overrides Sub OnDoubleClick(ByVal e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedIndex >= 0 Then
                Try
                    Path = DirList(DirListIndex)
                Catch ex As IOException
                End Try
            End If
        End Sub
    End Class

    ''' <summary>The drives ("c:"); Drive reads the chosen one and, set with any path, picks its drive.</summary>
    Public Class DriveListBox
        Inherits ComboBox

        Public Sub New()
            MyBase.New()
            DropDownStyle = ComboBoxStyle.DropDownList
            For Each d As String In Lecteurs()
                ' Each entry here is only the lowercase drive letter and a colon, with no volume
                ' label, whereas the VB6 drive list box shows a local drive's label in brackets
                ' after the letter.
                Items.Add(d)
            Next
            Dim courant As String = Directory.GetCurrentDirectory()
            Dim i As Integer = Indice(courant)
            If i < 0 AndAlso Items.Count > 0 Then i = 0
            SelectedIndex = i
        End Sub

        Private Function Indice(ByVal chemin As String) As Integer
            If String.IsNullOrEmpty(chemin) Then Return -1
            For i As Integer = 0 To Items.Count - 1
                Dim d As String = Items(i).ToString()
                If d = "/" Then
                    If chemin.StartsWith("/") Then Return i
                ElseIf chemin.Length >= 1 AndAlso Char.ToLower(chemin(0)) = d(0) AndAlso (chemin.Length = 1 OrElse chemin(1) = ":"c) Then
                    Return i
                End If
            Next
            Return -1
        End Function

        Public Property Drive() As String
            Get
                If SelectedIndex < 0 Then Return ""
                Return Items(SelectedIndex).ToString()
            End Get
            Set(ByVal value As String)
                Dim i As Integer = Indice(value)
                If i < 0 Then Throw New IOException("Lecteur non disponible : " & value)
                SelectedIndex = i
            End Set
        End Property
    End Class

End Namespace
