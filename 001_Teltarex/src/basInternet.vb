' Decodes a Base64 attachment and saves it as one file directly inside a given folder; the module
' also holds mail server and connection settings.
Option Compare Text

Module basInternet
    Private Const sUnlockCodeMail = "MAIL_UNLOCK_CODE_PLACEHOLDER"
    Public Declare Function GetTickCount Lib "kernel32.dll" () As Integer
    Public bInternetLAN As Boolean
    
    Public sNomConnexion As String

    Private sNomServerPOP As String
    Private sNomUserPOP As String
    Private sMDPPOP As String
    Private sEMAIL_TELTAREX As String
    Private sNomServerSMTP As String

    Private iSmtpPort As Short
    Private bSmtpSsl As Boolean
    Private bSmtpTls As Boolean
    Private iPopPort As Short
    Private bPopSsl As Boolean

    Public bPasDeconnecterInternet As Boolean
    Public LptConnexion As Integer

    Public Sub create_file(ByRef sDataFile As String, ByVal sDataFileBase64 As String, ByVal sNomFichier As String, ByRef s_mail As String, ByVal sdir As String)
        Dim iFile As Short

        sDataFile = Teleservices.SMTPUtil.Base64Decode(sDataFileBase64, False)
        If sDataFile <> "" Then
            ' s_mail is returned even when the check below rejects the name and nothing is
            ' written.
            s_mail = sdir & "\" & sNomFichier
            Dim sDossierComplet As String = System.IO.Path.GetFullPath(sdir & "\")
            Dim sFichierComplet As String = System.IO.Path.GetFullPath(s_mail)
            ' Rejects names that resolve outside the folder or into a subfolder: with sdir C:\in,
            ' ..\x.txt becomes C:\x.txt and fails the prefix test, while sub\x.txt leaves a
            ' backslash after the prefix.
            If Not sFichierComplet.StartsWith(sDossierComplet, StringComparison.OrdinalIgnoreCase) _
                OrElse sFichierComplet.Length <= sDossierComplet.Length _
                OrElse sFichierComplet.IndexOf("\"c, sDossierComplet.Length) >= 0 Then
                Exit Sub
            End If
            ' Deleting first keeps a shorter payload from leaving old bytes behind, since binary
            ' mode does not truncate.
            Call BasFichier.EffaceFichier(s_mail)
            iFile = FreeFile()
            FileOpen(iFile, s_mail, OpenMode.Binary, OpenAccess.Write)
            FilePut(iFile, sDataFile)
            FileClose(iFile)
        End If
    End Sub
End Module
