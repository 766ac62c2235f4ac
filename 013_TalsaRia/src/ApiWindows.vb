' Declares the ANSI kernel32 functions for reading and writing INI files and for finding the
' Windows directory, and wraps the directory call in a helper. DossierWindows passes a
' 255-character space buffer to GetWindowsDirectory, and Buffer2String then cuts the
' null-terminated result out of that buffer.
Option Strict Off
Option Explicit On
Module ApiWindows
    Private Declare Function GetWindowsDirectory Lib "kernel32" Alias "GetWindowsDirectoryA" (ByVal lpBuffer As String, ByVal nSize As Integer) As Integer
    Public Declare Function GetPrivateProfileString Lib "kernel32"  Alias "GetPrivateProfileStringA"(ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    ' Input strings only, passed as plain ANSI pointers: Mono cannot pass Nothing (the key removal
    ' in frmEditeurIni) through the copied-back strings that a bare ByVal String gives.
    Public Declare Function WritePrivateProfileString Lib "kernel32"  Alias "WritePrivateProfileStringA"(<Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpApplicationName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpString As String, <Runtime.InteropServices.MarshalAs(Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Returns "" when GetWindowsDirectory returns 0, meaning it failed; under Option Strict Off
    ''' any non-zero return counts as True.
    ''' </summary>
    Public Function DossierWindows() As String
        Dim Res As String = ""
        ' The API writes into this preallocated string in place, so its length must match the size
        ' passed in the call.
        Dim buffer As String = Space(255)
        If GetWindowsDirectory(buffer, 255) Then
            Res = Buffer2String(buffer)
        End If
        DossierWindows = Res
    End Function

    Public Function Buffer2String(ByRef buffer As String) As String
        Dim i As Integer
        Dim Res As String
        ' Text is cut at the first null character, e.g. "C:\WINDOWS" & Chr(0) & spaces gives
        ' "C:\WINDOWS"; a buffer with no null is returned whole, padding included.
        i = InStr(buffer, Chr(0))
        If i > 0 Then
            Res = Left(buffer, i - 1)
        Else
            Res = buffer
        End If
        Buffer2String = Res
    End Function

End Module
