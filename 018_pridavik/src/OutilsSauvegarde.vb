Option Strict Off
Option Explicit On
Module OutilsSauvegarde

    ' Fichier ini des paramètres de sauvegarde (premier argument, tcsoin.ini par défaut)
    Public Filenameini As String

    ' Fichier zip dans lequel le shell copie en ce moment (backupzip, compression)
    Public fichierzipencours As String = ""

    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function GetPrivateProfileint Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer
    Public Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    ''' <summary>
    ''' Attente de vdelai passages de la boucle des messages (même unité que delaiattente).
    ''' </summary>
    Sub attend(ByVal vdelai As Integer)
        Dim i As Integer
        For i = 1 To vdelai
            System.Windows.Forms.Application.DoEvents()
        Next
    End Sub

    ''' <summary>
    ''' Vrai tant que le shell écrit encore dans le fichier zip : il le tient ouvert et on ne peut
    ''' pas l'ouvrir seul.
    ''' </summary>
    Function copieencours() As Boolean
        If fichierzipencours = "" Then Return False
        Try
            Using f As New IO.FileStream(fichierzipencours, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.None)
            End Using
            Return False
        Catch ex As IO.IOException
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Valeur de la clé de la section [options], "" si elle est absente.
    ''' </summary>
    Function lireoption(ByVal vcle As String, ByVal vtaille As Integer) As String
        Dim vdir As String = Space(vtaille)
        Dim vlenght As Integer = GetPrivateProfileString("options", vcle, "", vdir, vtaille, Filenameini)
        Return Trim(Microsoft.VisualBasic.Left(vdir, vlenght))
    End Function

    ''' <summary>
    ''' Les fichiers et dossiers d'une liste séparée par des virgules (ou des points-virgules),
    ''' sans séparateur final.
    ''' </summary>
    Function elementsliste(ByVal vliste As String) As List(Of String)
        Dim res As New List(Of String)
        For Each v As String In Split(Replace(vliste, ";", ","), ",")
            v = Trim(v)
            Do While Len(v) > 3 And (Right(v, 1) = "\" Or Right(v, 1) = "/")
                v = Microsoft.VisualBasic.Left(v, Len(v) - 1)
            Loop
            If v <> "" Then res.Add(v)
        Next
        Return res
    End Function

    ''' <summary>Position du dernier séparateur ("\" ou "/") d'un chemin, 0 s'il n'y en a pas.</summary>
    Function dernierseparateur(ByVal vchemin As String) As Integer
        Return Math.Max(InStrRev(vchemin, "\"), InStrRev(vchemin, "/"))
    End Function

    ''' <summary>
    ''' Le robocopy que Windows lancerait : celui du dossier du programme, sinon celui du dossier
    ''' système ; "" s'il n'y en a pas.
    ''' </summary>
    Function cheminrobocopy() As String
        Dim vchemin As String = IO.Path.Combine(My.Application.Info.DirectoryPath, "robocopy.exe")
        If IO.File.Exists(vchemin) Then Return vchemin
        Dim vdir As String = Space(260)
        Dim vlen As Integer = GetSystemDirectory(vdir, 260)
        If vlen > 0 Then
            vchemin = Microsoft.VisualBasic.Left(vdir, vlen) & "\robocopy.exe"
            If IO.File.Exists(vchemin) Then Return vchemin
        End If
        Return ""
    End Function

End Module
