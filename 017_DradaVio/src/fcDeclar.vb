' Holds the shared state of a run and the Win32 declarations the other modules call. fcMain sets
' the command-line values and the paths built from them before any install step reads them. The
' file counters and flags serve the copy script, and the rest are ANSI entry points for INI files,
' the registry, the shell and the keyboard.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Runtime.InteropServices

''' <summary>
''' Globals of the command line (read by fcMain) and the Windows functions the modules call
''' through this module.
''' </summary>
Module fcDeclar
    ' Arguments of the run
    Public argLogiciel As String = ""
    ''' <summary>
    ''' Kept without a trailing backslash; argDestinationDirWithAntislash adds one, and fcMain
    ''' builds both log file paths from that value.
    ''' </summary>
    Public argDestinationDir As String = ""
    Public argDestinationDirWithAntislash As String = ""
    ''' <summary>
    ''' Set when any argument after the second equals quick, compared without regard to case under
    ''' Option Compare Text.
    ''' </summary>
    Public quick As Boolean
    Public tcIni As String = ""
    Public VBLogFile As String = ""
    ''' <summary>
    ''' Starts as the program's folder; any other argument after the second replaces it, and the
    ''' last one wins.
    ''' </summary>
    Public pOrigineDir As String = ""
    Public lLogFile As String = ""
    ' Script of files (Copie.traiter_fichier)
    Public gNbFichiers As Integer
    Public gNbFichiersCopies As Integer
    Public gConfirmerCopie As Boolean
    ''' <summary>
    ''' True only when the run is started with -verif.
    ''' </summary>
    Public bModeTest As Boolean

    ' Fichiers INI
    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' Returns nDefault when the key is missing.
    ''' </summary>
    Public Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    ' Base de registre
    Public Structure SECURITY_ATTRIBUTES
        Dim nLength As Integer
        Dim lpSecurityDescriptor As Integer
        Dim bInheritHandle As Boolean
    End Structure
    ''' <summary>
    ''' Passing the structure and the result ByRef sends them as pointers; the new key handle comes
    ''' back in phkResult and is released with RegCloseKey.
    ''' </summary>
    Public Declare Function RegCreateKeyEx Lib "advapi32" Alias "RegCreateKeyExA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByVal Reserved As Integer, ByVal lpClass As String, ByVal dwOptions As Integer, ByVal samDesired As Integer, ByRef lpSecurityAttributes As SECURITY_ATTRIBUTES, ByRef phkResult As Integer, ByRef lpdwDisposition As Integer) As Integer
    Public Declare Function RegCreateKey Lib "advapi32" Alias "RegCreateKeyA" (ByVal hKey As Integer, ByVal lpSubKey As String, ByRef phkResult As Integer) As Integer
    Public Declare Function RegSetValueEx Lib "advapi32" Alias "RegSetValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal Reserved As Integer, ByVal dwType As Integer, ByVal lpData As String, ByVal cbData As Integer) As Integer
    ''' <summary>
    ''' lpcbData works both ways: it gives the buffer size on entry and returns the length written,
    ''' so the String has to be sized beforehand.
    ''' </summary>
    Public Declare Function RegQueryValueEx Lib "advapi32" Alias "RegQueryValueExA" (ByVal hKey As Integer, ByVal lpValueName As String, ByVal lpReserved As Integer, ByRef lpType As Integer, ByVal lpData As String, ByRef lpcbData As Integer) As Integer
    Public Declare Function RegCloseKey Lib "advapi32" (ByVal hKey As Integer) As Integer

    ' Shell et fichiers (ShellExecute reçoit vbNullString)
    <DllImport("shell32", EntryPoint:="ShellExecuteA", CharSet:=CharSet.Ansi)>
    Public Function ShellExecute(ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer
    End Function
    Public Declare Function SetFileAttributes Lib "kernel32" Alias "SetFileAttributesA" (ByVal lpFileName As String, ByVal dwFileAttributes As Integer) As Integer
    Public Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Function SHGetSpecialFolderPath Lib "shell32" Alias "SHGetSpecialFolderPathA" (ByVal hwndOwner As Integer, ByVal lpszPath As String, ByVal nFolder As Integer, ByVal fCreate As Integer) As Integer
    Public Declare Function GetWinPlatform Lib "VB5STKIT.DLL" () As Integer

    ' Clavier
    Public Const KEYEVENTF_KEYUP As Integer = &H2
    ''' <summary>
    ''' A key pressed with flags 0 stays down until a second call with KEYEVENTF_KEYUP releases it.
    ''' </summary>
    Public Declare Sub keybd Lib "user32" Alias "keybd_event" (ByVal bVk As Byte, ByVal bScan As Byte, ByVal dwFlags As Integer, ByVal dwExtraInfo As Integer)
End Module
