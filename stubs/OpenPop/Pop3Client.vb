' Stand-in for the patched OpenPop.NET library (POP3 client with an IMAP mode through an embedded
' IMAP client), with the members the tele-services and the communication module (Apicrypt
' reception) call; the mail protocols and messages are done by MailKit/MimeKit.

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
    ''' The base of the clients: Dispose releases the connection.
    ''' </summary>
    Public MustInherit Class Disposable
        Implements IDisposable
        Public MustOverride Sub Dispose() Implements IDisposable.Dispose
    End Class

    ''' <summary>
    ''' A POP3 client; with estIMAP set, it reads the messages of the folder its IMAP client has
    ''' opened instead. Messages are numbered from 1.
    ''' </summary>
    Public Class Pop3Client
        Inherits Disposable

        Public estIMAP As Boolean = False
        Public imapClient As Global.Joshi.Utils.Imap.Imap = Nothing
        ''' <summary>Set by the care-sheet engine (021 PopInterface.vb:30-32): trace wanted, the account, the trace file.</summary>
        Public modeDiagnostic As Boolean = False
        Public mailClient As String = ""
        Public DiagFichier As String = ""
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

        Public Function GetMessageHeaders(ByVal numero As Integer) As Global.OpenPop.Mime.Header.MessageHeader
            Return New Global.OpenPop.Mime.Header.MessageHeader(MimeKit.MimeMessage.Load(New IO.MemoryStream(GetMessageAsBytes(numero))))
        End Function

        Public Function GetMessage(ByVal numero As Integer) As Global.OpenPop.Mime.Message
            Return New Global.OpenPop.Mime.Message(GetMessageAsBytes(numero))
        End Function

        ''' <summary>The attachments of a message (021 PopInterface.vb:387).</summary>
        Public Function GetPiecesJointes(ByVal numero As Integer) As List(Of Global.OpenPop.Mime.MessagePart)
            Return GetMessage(numero).FindAllAttachments()
        End Function

        ''' <summary>
        ''' The message as received (RFC 822 bytes).
        ''' </summary>
        Public Function GetMessageAsBytes(ByVal numero As Integer) As Byte()
            If estIMAP Then Return imapClient.Octets(numero - 1)
            Using flux = pop.GetStream(numero - 1), copie As New IO.MemoryStream()
                flux.CopyTo(copie)
                Return copie.ToArray()
            End Using
        End Function

        ''' <summary>
        ''' Marks the message; the server deletes it when the session ends (Dispose).
        ''' </summary>
        Public Sub DeleteMessage(ByVal numero As Integer)
            If estIMAP Then imapClient.Supprimer(numero - 1) : Exit Sub
            pop.DeleteMessage(numero - 1)
        End Sub

        Public Overrides Sub Dispose()
            If pop.IsConnected Then pop.Disconnect(True)
            pop.Dispose()
            If imapClient IsNot Nothing Then imapClient.Dispose()
        End Sub
    End Class

End Namespace

Namespace OpenPop.Mime

    ''' <summary>
    ''' A received message; MessagePart.Body is the decoded body of a single-part message, Nothing
    ''' for a multipart one.
    ''' </summary>
    Public Class Message
        Public ReadOnly MessagePart As New MessagePart()
        Private ReadOnly pieces As New List(Of MessagePart)

        ''' <summary>The attachments, decoded, with their file name and Content-Description (021 PopInterface.vb:555).</summary>
        Public Function FindAllAttachments() As List(Of MessagePart)
            Return New List(Of MessagePart)(pieces)
        End Function

        Public Sub New(ByVal octets As Byte())
            Dim mime = MimeKit.MimeMessage.Load(New IO.MemoryStream(octets))
            For Each piece In mime.BodyParts.OfType(Of MimeKit.MimePart)()
                If Not piece.IsAttachment AndAlso piece.FileName Is Nothing Then Continue For
                Dim p As New MessagePart()
                p.FileName = If(piece.FileName, "(no name)")
                p.ContentDescription = piece.Headers(MimeKit.HeaderId.ContentDescription)
                Using corps As New IO.MemoryStream()
                    piece.Content.DecodeTo(corps)
                    p.Body = corps.ToArray()
                End Using
                pieces.Add(p)
            Next
            Dim partie = TryCast(mime.Body, MimeKit.MimePart)
            If partie IsNot Nothing AndAlso partie.Content IsNot Nothing Then
                Using corps As New IO.MemoryStream()
                    partie.Content.DecodeTo(corps)
                    MessagePart.Body = corps.ToArray()
                End Using
            End If
        End Sub
    End Class

    Public Class MessagePart
        Public Body As Byte()
        Public FileName As String = ""
        Public ContentDescription As String = ""
    End Class

End Namespace

Namespace OpenPop.Mime.Header

    Public Class RfcMailAddress
        Public ReadOnly Property Address As String

        Public Sub New(ByVal adresse As String)
            Address = adresse
        End Sub
    End Class

    ''' <summary>
    ''' The headers of a message.
    ''' </summary>
    Public Class MessageHeader
        Public ReadOnly Property Subject As String
        Public ReadOnly Property From As RfcMailAddress
        Public ReadOnly Property [To] As New List(Of RfcMailAddress)
        Public ReadOnly Property Cc As New List(Of RfcMailAddress)
        Public ReadOnly Property [Date] As String
        Public ReadOnly Property InReplyTo As New List(Of String)
        Public ReadOnly Property ContentType As System.Net.Mime.ContentType
        Public ReadOnly Property ContentDescription As String
        ''' <summary>Every header by name (021 PopInterface.vb:265 reads ACTION, REPORTING-MTA...).</summary>
        Public ReadOnly Property UnknownHeaders As New System.Collections.Specialized.NameValueCollection()
        ''' <summary>The message as received (021 PopInterface.vb:474).</summary>
        Public rawMessage As Byte()

        Friend Sub New(ByVal m As MimeKit.MimeMessage)
            For Each h In m.Headers
                UnknownHeaders.Add(h.Field.ToUpperInvariant(), h.Value)
            Next
            Using copie As New IO.MemoryStream()
                m.WriteTo(copie)
                rawMessage = copie.ToArray()
            End Using
            Subject = m.Subject
            From = New RfcMailAddress(m.From.Mailboxes.Select(Function(b) b.Address).FirstOrDefault())
            [To].AddRange(m.To.Mailboxes.Select(Function(b) New RfcMailAddress(b.Address)))
            Cc.AddRange(m.Cc.Mailboxes.Select(Function(b) New RfcMailAddress(b.Address)))
            [Date] = m.Headers(MimeKit.HeaderId.Date)
            If m.InReplyTo IsNot Nothing Then InReplyTo.Add(m.InReplyTo)
            ContentType = New System.Net.Mime.ContentType(m.Body.ContentType.MimeType)
            ContentDescription = m.Headers(MimeKit.HeaderId.ContentDescription)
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

        ''' <summary>
        ''' The message at this index of the open folder, as received.
        ''' </summary>
        Friend Function Octets(ByVal index As Integer) As Byte()
            Using copie As New IO.MemoryStream()
                dossier.GetMessage(index).WriteTo(copie)
                Return copie.ToArray()
            End Using
        End Function

        ''' <summary>
        ''' Marks the message deleted (the folder is opened read-write for it); the server removes it
        ''' when the folder is closed (Dispose).
        ''' </summary>
        Friend Sub Supprimer(ByVal index As Integer)
            If dossier.Access <> MailKit.FolderAccess.ReadWrite Then dossier.Open(MailKit.FolderAccess.ReadWrite)
            dossier.Store(index, New MailKit.StoreFlagsRequest(MailKit.StoreAction.Add, MailKit.MessageFlags.Deleted) With {.Silent = True})
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If dossier IsNot Nothing AndAlso dossier.Access = MailKit.FolderAccess.ReadWrite Then dossier.Close(True)
            If client.IsConnected Then client.Disconnect(True)
            client.Dispose()
        End Sub
    End Class

End Namespace
