' Stand-in for Pro Santé Connect, the health practitioners' sign-in service (OpenID Connect), an
' outside service that cannot be had here. start.sh and test.sh start it on loopback:
'     mono ServeurPSC.exe [prefix]        (default http://127.0.0.1:18034/)
' and the programs' .config point the service's addresses there. The practitioner's own sign-in (his
' e-CPS) is the service's part: the one who signs in is the practitioner of praticien.xml beside the
' program. It checks no password and signs nothing (the program reads the token's claims only):
'   GET  auth?redirect_uri=...&state=...  sends the browser back to redirect_uri with a new code and
'                                         the same state
'   POST token (code=...)                 gives for a code, once, an access_token: a JWT (alg none)
'                                         whose claims are praticien.xml's attributes
'   GET  logout                           ends the session: a page that says so
Public Module ServeurPSC

    Private praticien As New Dictionary(Of String, Object)
    Private ReadOnly codes As New HashSet(Of String)

    Public Sub Main(ByVal args As String())
        Dim prefixe As String = If(args.Length > 0, args(0), "http://127.0.0.1:18034/")
        For Each a As XAttribute In XElement.Load(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "praticien.xml")).Attributes()
            praticien(a.Name.LocalName) = a.Value
        Next
        Dim ecoute As New HttpListener()
        ecoute.Prefixes.Add(prefixe)
        Try
            ecoute.Start()
        Catch ex As Exception
            ' Another instance already answers at this address.
            Console.Error.WriteLine("ServeurPSC " & prefixe & " : " & ex.Message)
            Return
        End Try
        Do
            Traiter(ecoute.GetContext())
        Loop
    End Sub

    Private Sub Traiter(ByVal contexte As HttpListenerContext)
        Dim requete As HttpListenerRequest = contexte.Request
        Select Case requete.Url.Segments(requete.Url.Segments.Length - 1)
            Case "auth"
                Dim code As String = Guid.NewGuid().ToString("N")
                codes.Add(code)
                Dim retour As String = requete.QueryString("redirect_uri")
                contexte.Response.Redirect(retour & If(retour.Contains("?"), "&", "?") & "code=" & code & "&state=" & Uri.EscapeDataString(requete.QueryString("state")))
                contexte.Response.Close()
            Case "token"
                Dim formulaire = Web.HttpUtility.ParseQueryString(New StreamReader(requete.InputStream).ReadToEnd())
                If codes.Remove(If(formulaire("code"), "")) Then
                    Repondre(contexte, 200, "application/json", "{""access_token"":""" & Base64Url("{""alg"":""none"",""typ"":""JWT""}") & "." & Base64Url(New Web.Script.Serialization.JavaScriptSerializer().Serialize(praticien)) & ".""," & """token_type"":""Bearer""}")
                Else
                    Repondre(contexte, 400, "application/json", "{""error"":""invalid_grant""}")
                End If
            Case "logout"
                Repondre(contexte, 200, "text/html", "<html><body>Vous êtes déconnecté de Pro Santé Connect.</body></html>")
            Case Else
                Repondre(contexte, 404, "text/plain", "Inconnu : " & requete.Url.AbsolutePath)
        End Select
    End Sub

    Private Function Base64Url(ByVal texte As String) As String
        Return Convert.ToBase64String(Text.Encoding.UTF8.GetBytes(texte)).TrimEnd("="c).Replace("+"c, "-"c).Replace("/"c, "_"c)
    End Function

    Private Sub Repondre(ByVal contexte As HttpListenerContext, ByVal statut As Integer, ByVal type As String, ByVal corps As String)
        Dim octets() As Byte = Text.Encoding.UTF8.GetBytes(corps)
        contexte.Response.StatusCode = statut
        contexte.Response.ContentType = type & "; charset=utf-8"
        contexte.Response.OutputStream.Write(octets, 0, octets.Length)
        contexte.Response.Close()
    End Sub

End Module
