' Stand-in for the patched OpenPop.NET library (POP3 client with an IMAP mode through an embedded
' IMAP client), with the members the tele-services call; the mail protocols are done by MailKit.

Imports System.Net.Security
Imports System.Security.Cryptography.X509Certificates

Namespace OpenPop.Pop3

    Public Enum AuthenticationMethod
        Auto
        UsernameAndPassword
        Apop
        CramMd5
    End Enum

    ''' <summary>
    ''' A POP3 client; with estIMAP set, it counts the messages of the folder its IMAP client has
    ''' opened instead.
    ''' </summary>
    Public Class Pop3Client
        Implements IDisposable

        Public estIMAP As Boolean = False
        Public imapClient As Global.Joshi.Utils.Imap.Imap = Nothing
        Private ReadOnly pop As New MailKit.Net.Pop3.Pop3Client()

        Public Sub Connect(ByVal hote As String, ByVal port As Integer, ByVal useSsl As Boolean, ByVal delaiLecture As Integer, ByVal delaiEcriture As Integer, ByVal validation As RemoteCertificateValidationCallback)
            If estIMAP Then Exit Sub
            pop.Timeout = Math.Max(delaiLecture, delaiEcriture)
            pop.ServerCertificateValidationCallback = validation
            pop.Connect(hote, port, useSsl)
        End Sub

        Public Sub Authenticate(ByVal utilisateur As String, ByVal motDePasse As String, Optional ByVal methode As AuthenticationMethod = AuthenticationMethod.Auto)
            If Not estIMAP Then pop.Authenticate(utilisateur, motDePasse)
        End Sub

        Public Function GetMessageCount() As Integer
            If estIMAP Then Return imapClient.NombreMessages()
            Return pop.GetMessageCount()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If pop.IsConnected Then pop.Disconnect(True)
            pop.Dispose()
            If imapClient IsNot Nothing Then imapClient.Dispose()
        End Sub
    End Class

End Namespace

Namespace Joshi.Utils.Imap

    ''' <summary>
    ''' IMAP client authenticated by the certificates given (and the user's password).
    ''' </summary>
    Public Class Imap
        Implements IDisposable

        Public certificats As X509Certificate2Collection = Nothing
        Private ReadOnly client As New MailKit.Net.Imap.ImapClient()
        Private dossier As MailKit.IMailFolder = Nothing

        Public Sub Login(ByVal hote As String, ByVal port As UShort, ByVal utilisateur As String, ByVal motDePasse As String, ByVal sansSsl As Boolean)
            If certificats IsNot Nothing Then
                For Each c As X509Certificate2 In certificats
                    If c IsNot Nothing Then
                        If client.ClientCertificates Is Nothing Then client.ClientCertificates = New X509CertificateCollection()
                        client.ClientCertificates.Add(c)
                    End If
                Next
            End If
            client.Connect(hote, port, If(sansSsl, MailKit.Security.SecureSocketOptions.None, MailKit.Security.SecureSocketOptions.Auto))
            client.Authenticate(utilisateur, motDePasse)
        End Sub

        Public Function ListFolders() As List(Of String)
            Return client.GetFolders(client.PersonalNamespaces(0)).Select(Function(f) f.FullName).ToList()
        End Function

        ''' <summary>
        ''' Opens the folder read-only (EXAMINE).
        ''' </summary>
        Public Sub ExamineFolder(ByVal nom As String)
            dossier = If(nom.ToUpperInvariant() = "INBOX", client.Inbox, client.GetFolder(nom))
            dossier.Open(MailKit.FolderAccess.ReadOnly)
        End Sub

        Friend Function NombreMessages() As Integer
            If dossier Is Nothing Then Return 0
            Return dossier.Count
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            If client.IsConnected Then client.Disconnect(True)
            client.Dispose()
        End Sub
    End Class

End Namespace
