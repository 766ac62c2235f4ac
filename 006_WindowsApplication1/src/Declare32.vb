''' <summary>
''' Declares ANSI entry points of the Windows profile API, used to read and write keys and sections
''' of INI files, and the SetupAPI call that opens a device information set for a device class GUID.
''' Other modules call them directly as module-level functions.
''' </summary>
Module declare32
    ''' <summary>
    ''' Copies the value into the buffer the caller passes as lpReturnedString and returns the
    ''' number of characters copied, so callers keep Left(buffer, result).
    ''' </summary>
    Public Declare Function GetPrivateProfileString Lib "kernel32" _
    Alias "GetPrivateProfileStringA" _
    (ByVal lpApplicationName As String, _
     ByVal lpKeyName As String, _
     ByVal lpDefault As String, _
     ByVal lpReturnedString As String, _
     ByVal nSize As Integer, _
     ByVal lpFileName As String) As Integer


    Public Declare Function GetPrivateProfileint Lib "kernel32" _
    Alias "GetPrivateProfileIntA" _
    (ByVal lpApplicationName As String, _
     ByVal lpKeyName As String, _
     ByVal nDefault As Integer, _
     ByVal lpFileName As String) As Integer

    Public Declare Function WritePrivateProfileString Lib "kernel32" _
     Alias "WritePrivateProfileStringA" _
     (ByVal lpApplicationName As String, _
     ByVal lpKeyName As String, _
     ByVal lpString As String, _
     ByVal lpFileName As String) As Integer


    Public Declare Function WritePrivateProfileSection Lib "kernel32" _
    Alias "WritePrivateProfileSectionA" _
    (ByVal lpAppName As String, _
     ByVal lpString As IntPtr, _
     ByVal lpFileName As String) As Boolean

    Public Declare Function SetupDiGetClassDevs Lib "setupapi" _
        Alias "SetupDiGetClassDevsA" _
    (ByRef classGuid As Guid, _
        ByVal lpString As IntPtr, _
        ByVal hwndParent As IntPtr, _
        ByVal flags As Integer) As IntPtr

End Module
