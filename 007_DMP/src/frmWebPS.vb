Option Compare Text

''' <summary>
''' The window in which the DMP's web portal for practitioners opens (AccesDirect, when the INI
''' does not ask for an outside browser). No browser engine runs under Mono: the page opens in the
''' desktop's browser, through ShellExecute as the suite's other links.
''' </summary>
Public Class frmWebPS
    Inherits Form

    Public url As String = ""

    ' No parameters nor folder: null pointers (0). Also opens the documents of RechercheDocumentsDMP:
    ' Mono's Process.Start does not hand a document to the desktop.
    Friend Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As Integer, ByVal lpDirectory As Integer, ByVal nShowCmd As Integer) As Integer

    Public Sub New()
        Text = "DMP - Accès web professionnel de santé"
    End Sub

    ''' <summary>
    ''' Shows url.
    ''' </summary>
    Public Sub navigate(ByVal modal As Boolean)
        ShellExecute(0, "Open", url, 0, 0, 1)
    End Sub
End Class
