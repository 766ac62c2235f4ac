Module Globales
    ''' <summary>
    ''' The menu's INI file, setup2.fst in the program's folder.
    ''' </summary>
    Public Filenameini As String
    ''' <summary>
    ''' [form] items: the highest item number read.
    ''' </summary>
    Public g_items As Short
    ''' <summary>
    ''' Section of the entry whose speciality screen is shown.
    ''' </summary>
    Public g_rubrique As String
    Public g_objet As String
    ''' <summary>
    ''' True while the network drives are saved before an install and mapped again after it.
    ''' </summary>
    Public g_connect As Boolean

    Public Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Public Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Centers the form across the screen, a little above the middle (on 85% of its height).
    ''' </summary>
    Sub CenterForm(ByRef frm As Form)
        frm.Top = Screen.PrimaryScreen.Bounds.Height * 0.85 \ 2 - frm.Height \ 2
        frm.Left = Screen.PrimaryScreen.Bounds.Width \ 2 - frm.Width \ 2
    End Sub
End Module
