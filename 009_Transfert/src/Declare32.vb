''' <summary>
''' Exposes the ANSI Windows call that reads one value, by section and key, from an INI file.
''' </summary>
Module Declare32
    Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
End Module
