' Runs a WebSocket server on a background thread and asks the first connected client for a
' signature as a Base64 PNG string. LireSignature starts the server. demanderSignature then sends
' a signatureRequest and blocks on the shared event res. messageReceived sets res once it has put
' a signaturePngBase64 value into the shared png field. connecte turns True only after startServer
' returns, and setup errors are swallowed.
Imports WebSocketsClientNetWpfTest
Imports System.Threading
Public Module KapLink
    Event SignatureRecue As StringCallbackMethode
    Dim res As AutoResetEvent = New AutoResetEvent(False)
    Dim connecte As Boolean = False
    Public KapLinkServerWebSocket As WebSocketServer
    Public png As String = ""
    Sub LireSignature()
        MainServerKapLink()
    End Sub

    Sub MainServerKapLink()
        Dim serverThread As Thread = New Thread(AddressOf StartWebSocketServer)
        serverThread.Start()
    End Sub
    Sub StartWebSocketServer()
        Try
            KapLinkServerWebSocket = New WebSocketServer(ServiceCommon.adresseService("192.168.1.125"), 45002)
            KapLinkServerWebSocket.messageReceivedHandler = AddressOf messageReceived
            KapLinkServerWebSocket.clientConnected = AddressOf clientConnected
            KapLinkServerWebSocket.startServer()
            connecte = True
        Catch ex As Exception

        End Try

    End Sub
    Sub clientConnected(ByVal sender As Object, ByRef Client As WebSocketClient)
    End Sub

    Function demanderSignature() As String
        If connecte = False Then Return ""
        If (KapLinkServerWebSocket.ClientCollection.Count = 0) Then Return ""
        ' Clearing the event and png before sending keeps a leftover signal or value from an
        ' earlier reply from being taken as this answer.
        res.Reset()
        png = ""
        Dim msg As String = ""
        msg = msg & "{"
        msg = msg & """messageType"": ""signatureRequest"","
        msg = msg & """displayText"": ""Devis"""
        msg = msg & "}" & vbCrLf
        KapLinkServerWebSocket.ClientCollection(0).EnvoyerMessage(msg)
        ' The wait is capped at 10000 ms; on timeout png is still empty, so an empty result means
        ' no signature.
        res.WaitOne(10000)
        Return png
    End Function
    Sub messageReceived(ByVal message As String)
        ' The reply is scanned as text, not parsed as JSON. Spaces are removed, and only a line
        ' that splits into exactly two parts on ':' is read. For example, "signaturePngBase64":
        ' "abc", yields abc.
        Dim S() = message.Split(Chr(10))
        png = ""
        For I As Integer = 0 To S.Length - 1
            S(I) = S(I).Replace(Chr(10), "")
            S(I) = S(I).Replace(" ", "")
            Dim s2() = S(I).Split(":")
            If s2.Length = 2 Then

                If s2(0).Contains("signaturePngBase64") Then
                    png = s2(1)
                    png = png.Replace("""", "")
                    png = png.Replace(" ", "")
                    png = png.Replace(",", "")
                    Exit For
                End If
            End If
        Next
        ' Only a non-empty signature releases the waiting demanderSignature.
        If (png.Length > 0) Then
            res.Set()
        End If
    End Sub




End Module
