''' <summary>
''' Declares ANSI Windows calls for reading and writing INI profiles and for finding and showing
''' windows. appshow uses the window calls. It scans the task list counted by fu32_TaskList for the
''' first entry whose caption contains the given text. It then finds that window by class and
''' caption, hides it, and shows it again with the requested state.
''' </summary>
Module outils

    Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, ByVal lpFileName As String) As Integer
    Declare Function GetPrivateProfileInt Lib "kernel32" Alias "GetPrivateProfileIntA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal nDefault As Integer, ByVal lpFileName As String) As Integer
    Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

    Declare Function FindWindow Lib "user32" Alias "FindWindowA" (ByVal lpClassName As String, ByVal lpWindowName As String) As Integer

    Declare Function ShowWindow Lib "user32" Alias "ShowWindow" (ByVal hWnd As Integer, ByVal nCmdShow As Integer) As Integer

    Sub appshow(ByRef vnameapp As String, ByRef vstate As Short)

        Dim I As Integer
        Dim vcpt As Object
        Dim NNbre As Integer
        Dim ChaineW As String = ""
        Dim ChaineL As String = ""
        Dim vhwd As Object

        ' Any failing call is skipped silently, so a window that is not found ends the routine
        ' without raising an error.
        On Error Resume Next

        NNbre = fu32_TaskList()
        For I = 1 To NNbre
            ' InStr returns a position above zero on a match, so the first containing caption
            ' wins; an empty vnameapp matches at position 1 and takes the first entry.
            If InStr(fisuti32DLL.fu32_TabTaskList(I).pAppCaption, vnameapp) Then
                ChaineL = Trim(fisuti32DLL.fu32_TabTaskList(I).pAppClass)
                ChaineW = Trim(fisuti32DLL.fu32_TabTaskList(I).pAppCaption)
                Exit For
            End If
        Next

        ' ChaineL stays empty when no caption matched or the list had no entries, and then no
        ' window call is made.
        If ChaineL <> "" Then
            vhwd = FindWindow(ChaineL, ChaineW)
            ' State 0 hides the window; the second call then applies vstate.
            vcpt = ShowWindow(CInt(vhwd), 0)
            vcpt = ShowWindow(CInt(vhwd), CInt(vstate))

        End If

    End Sub

End Module
