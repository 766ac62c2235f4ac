' Declares the ANSI kernel32 entry points the licence code uses to read and write INI-style
' profile files and to get the Windows directory. Strings are passed ByVal, so the marshaller
' converts them to ANSI buffers.
Imports System.Runtime.InteropServices

Module declare32
    Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" _
    (ByVal lpApplicationName As String, _
    ByVal lpKeyName As String, _
    ByVal lpString As String, _
    ByVal lpFileName As String) As Integer

    Declare Function GetPrivateProfileint Lib "kernel32" Alias "GetPrivateProfileIntA" _
   (ByVal lpApplicationName As String, _
   ByVal lpKeyName As String, _
   ByVal nDefault As Integer, _
   ByVal lpFileName As String) As Integer
    Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" _
      (ByVal lpBuffer As String, _
      ByVal nSize As Integer) As Integer
    ''' <summary>
    ''' Win32 copies the value into lpReturnedString, so the caller must pre-fill that string with
    ''' at least nSize characters; the return value is the number of characters copied, without the
    ''' terminating zero.
    ''' </summary>
    Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" _
       (ByVal lpApplicationName As String, _
       ByVal lpKeyName As String, _
       ByVal lpDefault As String, _
       ByVal lpReturnedString As String, _
       ByVal nSize As Integer, _
       ByVal lpFileName As String) As Integer
End Module
