Option Compare Text
Option Strict Off

Imports System.Net
Imports System.Web.Script.Serialization

''' <summary>
''' Pro Santé Connect: the practitioner identifies himself in his browser (e-CPS), the answer comes
''' back to this machine (http://localhost:port/ of [PSC] in tcsoin.ini), and the claims of the
''' access token (SubjectNameID, sub...) are kept in dicAccessTokenPSC. statePSC is the state of
''' the session opened, "" when none is.
''' </summary>
Public Module accesPSC

    Public statePSC As String = ""
    Public dicAccessTokenPSC As Dictionary(Of String, Object) = Nothing

    Private Function adressePSC(ByVal point As String) As String
        Return ServiceCommon.adresseService("https://auth.bas.psc.esante.gouv.fr/auth/realms/esante-wallet/protocol/openid-connect/" & point)
    End Function

    ''' <summary>
    ''' Opens the identification page and waits (two minutes at most) for its answer; the code it
    ''' brings is exchanged for the tokens with the client identifier of [PSC] in tcsoin.ini.
    ''' </summary>
    Public Sub authentifierProSanteConnect_teltarex()
        dicAccessTokenPSC = Nothing
        Dim clientId As String = lireChaineIni("PSC", "clientId", tcecini)
        Dim retour As String = "http://localhost:" & GetPrivateProfileint("PSC", "port", 8180, tcecini) & "/"
        Dim etat As String = Guid.NewGuid().ToString("N")
        Try
            Using ecoute As New HttpListener()
                ecoute.Prefixes.Add(retour)
                ecoute.Start()
                ShellExecute(0, "Open", adressePSC("auth") & "?response_type=code&scope=openid%20scope_all&acr_values=eidas1&client_id=" & Uri.EscapeDataString(clientId) & "&redirect_uri=" & Uri.EscapeDataString(retour) & "&state=" & etat, "", "", 1)
                Dim attente As IAsyncResult = ecoute.BeginGetContext(Nothing, Nothing)
                If Not attente.AsyncWaitHandle.WaitOne(120000) Then Exit Sub
                Dim contexte As HttpListenerContext = ecoute.EndGetContext(attente)
                Dim code As String = contexte.Request.QueryString("code")
                Dim page() As Byte = Text.Encoding.UTF8.GetBytes("<html><body>Vous pouvez fermer cette page.</body></html>")
                contexte.Response.OutputStream.Write(page, 0, page.Length)
                contexte.Response.Close()
                If contexte.Request.QueryString("state") <> etat OrElse String.IsNullOrEmpty(code) Then Exit Sub
                Using web As New WebClient()
                    Dim formulaire As New Specialized.NameValueCollection From {{"grant_type", "authorization_code"}, {"code", code}, {"redirect_uri", retour}, {"client_id", clientId}, {"client_secret", lireChaineIni("PSC", "clientSecret", tcecini)}}
                    Dim reponse As String = Text.Encoding.UTF8.GetString(web.UploadValues(adressePSC("token"), formulaire))
                    dicAccessTokenPSC = lireJeton(New JavaScriptSerializer().Deserialize(Of Dictionary(Of String, Object))(reponse)("access_token"))
                    statePSC = etat
                End Using
            End Using
        Catch ex As Exception
            interneTeleservice.Log("Pro Santé Connect : " & ex.Message)
            MsgBox("Identification Pro Santé Connect impossible : " & ex.Message, MsgBoxStyle.Exclamation)
        End Try
    End Sub

    ''' <summary>
    ''' The claims of a token (JWT): its second part, base64url-encoded JSON.
    ''' </summary>
    Friend Function lireJeton(ByVal jeton As String) As Dictionary(Of String, Object)
        Dim charge As String = jeton.Split("."c)(1).Replace("-"c, "+"c).Replace("_"c, "/"c)
        charge = charge.PadRight(charge.Length + (4 - charge.Length Mod 4) Mod 4, "="c)
        Return New JavaScriptSerializer().Deserialize(Of Dictionary(Of String, Object))(Text.Encoding.UTF8.GetString(Convert.FromBase64String(charge)))
    End Function

End Module
