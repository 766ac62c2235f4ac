Option Strict Off
Option Explicit On
' Les lecteurs de Windows. Mono ne connaît pas les lettres de lecteur : DriveInfo y donne les points
' de montage et Path.GetPathRoot rend "" pour "c:\x". Avec la couche des noms de fichiers Windows
' (WIN_DRIVE_ROOT), le lecteur X: est le dossier x de WIN_DRIVE_ROOT, du type du disque qui le porte.
Module Lecteurs

    Public Class LecteurWindows
        Public Name As String
        Public DriveType As IO.DriveType
        Public IsReady As Boolean
        Public VolumeLabel As String
    End Class

    ''' <summary>Les lecteurs du poste ("C:\", "E:\"...), dans l'ordre des lettres.</summary>
    Function LecteursMachine() As List(Of LecteurWindows)
        Dim liste As New List(Of LecteurWindows)
        Dim racine As String = Environment.GetEnvironmentVariable("WIN_DRIVE_ROOT")
        If String.IsNullOrEmpty(racine) OrElse Not IO.Directory.Exists(racine) Then
            For Each d As IO.DriveInfo In IO.DriveInfo.GetDrives()
                liste.Add(New LecteurWindows With {.Name = d.Name, .DriveType = d.DriveType, .IsReady = d.IsReady, .VolumeLabel = If(d.IsReady, d.VolumeLabel, "")})
            Next
            Return liste
        End If
        For Each dossier As String In IO.Directory.GetDirectories(racine)
            Dim lettre As String = IO.Path.GetFileName(dossier)
            If lettre.Length <> 1 OrElse Not Char.IsLetter(lettre(0)) Then Continue For
            ' le disque qui porte le dossier : le point de montage le plus long qui le contient
            Dim disque As IO.DriveInfo = Nothing
            For Each d As IO.DriveInfo In IO.DriveInfo.GetDrives()
                If (dossier & "/").StartsWith(d.Name.TrimEnd("/"c) & "/") AndAlso (disque Is Nothing OrElse d.Name.Length > disque.Name.Length) Then disque = d
            Next
            liste.Add(New LecteurWindows With {.Name = lettre.ToUpper() & ":\", .DriveType = If(disque Is Nothing, IO.DriveType.Fixed, disque.DriveType), .IsReady = True, .VolumeLabel = ""})
        Next
        liste.Sort(Function(a, b) String.Compare(a.Name, b.Name))
        Return liste
    End Function

    ''' <summary>
    ''' La racine d'un chemin Windows : "c:\" pour "c:\sauve\bd", "\\serveur\partage" pour un chemin
    ''' réseau, "" pour un chemin relatif.
    ''' </summary>
    Function RacineChemin(ByVal chemin As String) As String
        If chemin.Length >= 2 AndAlso chemin(1) = ":"c Then
            If chemin.Length >= 3 AndAlso (chemin(2) = "\"c Or chemin(2) = "/"c) Then Return chemin.Substring(0, 3)
            Return chemin.Substring(0, 2)
        End If
        If chemin.StartsWith("\\") Then
            Dim parties() As String = chemin.Substring(2).Split("\"c)
            If parties.Length >= 2 Then Return "\\" & parties(0) & "\" & parties(1)
            Return chemin
        End If
        If chemin.StartsWith("\") Then Return "\"
        Return ""
    End Function

End Module
