' Stand-in for the small WebSocket server library the signature pad (KapLink) talks to: a server on
' an address and port, the clients connected to it, the messages they send; the WebSocket protocol
' is done by websocket-sharp.

Namespace WebSocketsClientNetWpfTest

    ''' <summary>
    ''' Wraps a websocket-sharp server on "/": each connection gets a Session, whose OnOpen adds a
    ''' WebSocketClient to ClientCollection under a lock and calls clientConnected, whose OnMessage
    ''' passes the text to messageReceivedHandler, and whose OnClose removes that client;
    ''' EnvoyerMessage sends back through the client's own session.
    ''' </summary>
    Public Delegate Sub MessageReceivedHandler(ByVal message As String)
    Public Delegate Sub ClientConnectedHandler(ByVal sender As Object, ByRef client As WebSocketClient)

    Public Class WebSocketServer
        Public messageReceivedHandler As MessageReceivedHandler
        Public clientConnected As ClientConnectedHandler
        Public ReadOnly ClientCollection As New List(Of WebSocketClient)
        Private ReadOnly serveur As WebSocketSharp.Server.WebSocketServer

        Public Sub New(ByVal adresse As String, ByVal port As Integer)
            serveur = New WebSocketSharp.Server.WebSocketServer(Net.IPAddress.Parse(adresse), port, False)
            serveur.AddWebSocketService(Of Session)("/", Function() New Session(Me))
        End Sub

        Public Sub startServer()
            serveur.Start()
        End Sub

        Public Sub stopServer()
            serveur.Stop()
        End Sub

        Private Class Session
            Inherits WebSocketSharp.Server.WebSocketBehavior
            Private ReadOnly parent As WebSocketServer
            Private client As WebSocketClient

            Public Sub New(ByVal parent As WebSocketServer)
                Me.parent = parent
            End Sub

            Protected Overrides Sub OnOpen()
                client = New WebSocketClient(Me)
                SyncLock parent.ClientCollection
                    parent.ClientCollection.Add(client)
                End SyncLock
                If parent.clientConnected IsNot Nothing Then parent.clientConnected(parent, client)
            End Sub

            Protected Overrides Sub OnMessage(ByVal e As WebSocketSharp.MessageEventArgs)
                If parent.messageReceivedHandler IsNot Nothing Then parent.messageReceivedHandler(e.Data)
            End Sub

            Protected Overrides Sub OnClose(ByVal e As WebSocketSharp.CloseEventArgs)
                SyncLock parent.ClientCollection
                    parent.ClientCollection.Remove(client)
                End SyncLock
            End Sub

            Friend Sub Envoyer(ByVal message As String)
                Send(message)
            End Sub
        End Class


        Friend Shared Sub EnvoyerA(ByVal session As Object, ByVal message As String)
            DirectCast(session, Session).Envoyer(message)
        End Sub
    End Class

    Public Class WebSocketClient
        Private ReadOnly session As Object
        Friend Sub New(ByVal session As Object)
            Me.session = session
        End Sub

        Public Sub EnvoyerMessage(ByVal message As String)
            WebSocketServer.EnvoyerA(session, message)
        End Sub
    End Class

End Namespace
