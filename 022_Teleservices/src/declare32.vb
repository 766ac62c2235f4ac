Option Compare Text

''' <summary>
''' The Windows declarations the parts share (INI files, Windows folders) and a few settings of the
''' care-sheet screens. The kernel32 functions bind to the Windows stand-in libkernel32.so.
''' </summary>
Public Module declare32

    ''' <summary>
    ''' Returns the number of characters copied into lpReturnedString, which must be preallocated
    ''' (Space(n)) with at least nSize characters.
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" _
        (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, _
         ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    Public Declare Function GetPrivateProfileint Lib "kernel32" Alias "GetPrivateProfileIntA" _
        (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, _
         ByVal lpFileName As String) As Integer

    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" _
        (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, _
         ByVal lpFileName As String) As Integer

    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" _
        (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    Private Declare Function GetSystemDirectory Lib "kernel32" Alias "GetSystemDirectoryA" _
        (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer

    ''' <summary>
    ''' The ordinary cursor, put back after a wait.
    ''' </summary>
    Public ReadOnly Property vbnormal As Cursor
        Get
            Return Cursors.Default
        End Get
    End Property

    ''' <summary>
    ''' Currency of the tariffs and of the payments: 0 francs, 1 euros. posteuro is the suffix of
    ''' the tariff tables of that currency ("e" for prixpreste).
    ''' </summary>
    Public devisetarif As Integer = 1
    Public devisepaiement As Integer = 1
    Public posteuro As String = "e"
    Public soinsdentaires As Boolean = False
    Public saisiedetaillee As Boolean = False
    Public choixatencours As Boolean = False

    ''' <summary>
    ''' A string setting of an INI file ("" when absent).
    ''' </summary>
    Friend Function lireChaineIni(ByVal section As String, ByVal cle As String, ByVal fichier As String) As String
        Dim buffer As String = Space(1024)
        Dim n As Integer = GetPrivateProfileString(section, cle, "", buffer, 1024, fichier)
        Return Left(buffer, n)
    End Function

    Public Function GetWindowsDir() As String
        Dim buffer As String = Space(260)
        Dim n As Integer = GetWindowsDirectory(buffer, 260)
        Return Left(buffer, n)
    End Function

    Public Function GetWindowsSystemDir() As String
        Dim buffer As String = Space(260)
        Dim n As Integer = GetSystemDirectory(buffer, 260)
        Return Left(buffer, n)
    End Function

End Module
